''' <summary>
''' Values the presenter bases share between screens.
''' </summary>
Public Class Constants

    ''' <summary>
    ''' State one screen leaves for another: the rights a screen found for its unit, whether it is
    ''' read-only, and whether the user may work on its actions and violations. A popup reads what
    ''' the screen that opened it set.
    ''' </summary>
    Public Class Presenter

        Private Shared _actionsCanExecute As Boolean
        Private Shared _violationsCanExecute As Boolean
        Private Shared _isReadOnly As Boolean
        Private Shared _unitAccess As Infrastructure.Interface.IUnitAccess

        Public Shared Property ActionsCanExecute() As Boolean
            Get
                Return _actionsCanExecute
            End Get
            Set(ByVal value As Boolean)
                _actionsCanExecute = value
            End Set
        End Property

        Public Shared Property ViolationsCanExecute() As Boolean
            Get
                Return _violationsCanExecute
            End Get
            Set(ByVal value As Boolean)
                _violationsCanExecute = value
            End Set
        End Property

        Public Shared Property IsReadOnly() As Boolean
            Get
                Return _isReadOnly
            End Get
            Set(ByVal value As Boolean)
                _isReadOnly = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing stands for no access.
        ''' </summary>
        Public Shared Property UnitAccess() As Infrastructure.Interface.IUnitAccess
            Get
                Return _unitAccess
            End Get
            Set(ByVal value As Infrastructure.Interface.IUnitAccess)
                _unitAccess = value
            End Set
        End Property

    End Class

End Class
