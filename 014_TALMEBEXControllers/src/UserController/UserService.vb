Imports TALMEBEX.UserController.Interface.BusinessEntities
Imports TALMEBEX.UserController.Interface.Services

Namespace UserController.Interface.BusinessEntities

    ''' <summary>
    ''' A staff person who uses the program.
    ''' </summary>
    <Serializable()> _
    Public Class cStaffPerson

        Private _userID As String

        ''' <summary>
        ''' The user name the staff person signs in with.
        ''' </summary>
        Public Property UserID() As String
            Get
                Return _userID
            End Get
            Set(ByVal value As String)
                _userID = value
            End Set
        End Property

    End Class

End Namespace

Namespace UserController.Interface.Services

    Public Interface IUserService

        ''' <summary>
        ''' The staff person with this ID, or Nothing.
        ''' </summary>
        Function GetUserNameByStaffPersonID(ByVal staffPersonId As Guid) As cStaffPerson

    End Interface

End Namespace

Namespace UserController.Services

    ''' <summary>
    ''' Staff persons read from Data\users.xml.
    ''' </summary>
    Public Class UserService
        Implements IUserService

        Private ReadOnly _dataFolder As String

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding users.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = dataFolder
        End Sub

        Public Function GetUserNameByStaffPersonID(ByVal staffPersonId As Guid) As cStaffPerson Implements IUserService.GetUserNameByStaffPersonID
            Dim row As XElement = ReferenceData.Load(_dataFolder, "users.xml").Elements("staffPerson").FirstOrDefault(Function(s) ReferenceData.Guid(s, "id") = staffPersonId)
            If row Is Nothing Then
                Return Nothing
            End If
            Return New cStaffPerson With {.UserID = ReferenceData.Text(row, "userId")}
        End Function

    End Class

End Namespace
