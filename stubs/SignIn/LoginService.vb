' Stand-in for the sign-in service of the program's platform (TALMEBEX.LoginController).
' It signs nobody in and checks no licence: a fixed demo staff person counts as signed in for the
' whole run, with one session id per run. User names for the audit columns come from the staff
' list the program ships (Data\users.xml beside the assembly).
Imports System.IO
Imports System.Reflection
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Global.TALMEBEX.LoginController.Interface.Services

    ''' <summary>
    ''' Who is signed in.
    ''' </summary>
    Public Interface ILoginService

        ''' <summary>
        ''' The signed-in staff person's ID.
        ''' </summary>
        Function GetStfpID() As Guid

        ''' <summary>
        ''' The id of this sign-in session.
        ''' </summary>
        Function GetSessionID() As Guid

        ''' <summary>
        ''' User names by staff person ID.
        ''' </summary>
        Function GetUserNames() As Dictionary(Of Guid, String)

        ''' <summary>
        ''' The signed-in user's settings (LAID: the user's local agency).
        ''' </summary>
        Function GetUserApplicationSetting() As cUserApplicationSettings

    End Interface

End Namespace

Namespace Global.TALMEBEX.LoginController.Services

    ''' <summary>
    ''' Every instance, registered or made with New, answers for the same signed-in staff person and
    ''' session.
    ''' </summary>
    Public Class LoginService
        Implements TALMEBEX.LoginController.Interface.Services.ILoginService

        ''' <summary>
        ''' The demo staff person (user "demo.user" of Data\users.xml).
        ''' </summary>
        Public Shared ReadOnly DemoStaffPersonID As New Guid("50000000-0000-0000-0000-000000000001")

        ''' <summary>
        ''' The demo staff person's local agency (agency 01 of Data\localagencies.xml).
        ''' </summary>
        Public Shared ReadOnly DemoLocalAgencyID As New Guid("10000000-0000-0000-0000-000000000001")

        Private Shared ReadOnly _sessionId As Guid = Guid.NewGuid()
        Private Shared ReadOnly _lock As New Object
        Private Shared _userNames As Dictionary(Of Guid, String)

        Public Function GetStfpID() As Guid Implements TALMEBEX.LoginController.Interface.Services.ILoginService.GetStfpID
            Return DemoStaffPersonID
        End Function

        Public Function GetSessionID() As Guid Implements TALMEBEX.LoginController.Interface.Services.ILoginService.GetSessionID
            Return _sessionId
        End Function

        ''' <summary>
        ''' Read once from Data\users.xml; each caller gets its own copy.
        ''' </summary>
        Public Function GetUserNames() As Dictionary(Of Guid, String) Implements TALMEBEX.LoginController.Interface.Services.ILoginService.GetUserNames
            SyncLock _lock
                If _userNames Is Nothing Then
                    Dim file As String = Path.Combine(Path.GetDirectoryName(New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath), "Data", "users.xml")
                    _userNames = XDocument.Load(file).Root.Elements("staffPerson").ToDictionary(Function(s) New Guid(s.Attribute("id").Value), Function(s) s.Attribute("userId").Value)
                End If
                Return New Dictionary(Of Guid, String)(_userNames)
            End SyncLock
        End Function

        Public Function GetUserApplicationSetting() As cUserApplicationSettings Implements TALMEBEX.LoginController.Interface.Services.ILoginService.GetUserApplicationSetting
            Return New cUserApplicationSettings With {.LAID = DemoLocalAgencyID}
        End Function

    End Class

End Namespace
