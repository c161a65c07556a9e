Namespace [Interface]

    ''' <summary>
    ''' The rights of the logged-in user on one unit (screen or function). Nothing stands for no access.
    ''' </summary>
    Public Interface IUnitAccess
        ReadOnly Property CanAccess() As Boolean
        ReadOnly Property CanAdd() As Boolean
        ReadOnly Property CanEdit() As Boolean
        ReadOnly Property CanDelete() As Boolean
        ReadOnly Property CanExecute() As Boolean
    End Interface

    ''' <summary>
    ''' How far a permission reaches: not at all, the user's own records, the user's local agency,
    ''' dependent records, or the whole state.
    ''' </summary>
    Public Enum Level
        None = 0
        Self
        UserLevel
        AgencyLevel
        Dependent
        State
    End Enum

End Namespace
