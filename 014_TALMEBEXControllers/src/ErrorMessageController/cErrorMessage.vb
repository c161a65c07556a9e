Imports System.Windows.Forms

Namespace ErrorMessageController.Interface.BusinessEntities

    ''' <summary>
    ''' A message shown to the user. PublicErrorDc may hold placeholders {0}, {1} ... that callers fill
    ''' with String.Format. MessageBoxType 16 (or none) marks an error that blocks a save; other values
    ''' are warnings or information.
    ''' </summary>
    <Serializable()> _
    Public Class cErrorMessage

        Private _publicErrorCd As Integer
        Private _publicErrorDc As String
        Private _messageBoxType As Nullable(Of Integer)
        Private _messageboxIcon As MessageBoxIcon

        Public Property PublicErrorCd() As Integer
            Get
                Return _publicErrorCd
            End Get
            Set(ByVal value As Integer)
                _publicErrorCd = value
            End Set
        End Property

        Public Property PublicErrorDc() As String
            Get
                Return _publicErrorDc
            End Get
            Set(ByVal value As String)
                _publicErrorDc = value
            End Set
        End Property

        Public Property MessageBoxType() As Nullable(Of Integer)
            Get
                Return _messageBoxType
            End Get
            Set(ByVal value As Nullable(Of Integer))
                _messageBoxType = value
            End Set
        End Property

        Public Property MessageboxIcon() As MessageBoxIcon
            Get
                Return _messageboxIcon
            End Get
            Set(ByVal value As MessageBoxIcon)
                _messageboxIcon = value
            End Set
        End Property

    End Class

End Namespace
