Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.SecurityController.Interface.Services

Namespace SecurityController.Interface.Services

    ''' <summary>
    ''' The signed-in user's rights on the program's units (screens and functions).
    ''' </summary>
    Public Interface ISecurityService

        ''' <summary>
        ''' How far the user's right to change the unit's data reaches; None for a unit the user
        ''' has no rights on.
        ''' </summary>
        Function GetUpdatePermissionLevel(ByVal viewName As String) As Level

        ''' <summary>
        ''' How far the user's right to see the unit's data reaches; None for a unit the user has
        ''' no rights on.
        ''' </summary>
        Function GetViewPermissionLevel(ByVal viewName As String) As Level

        ''' <summary>
        ''' The user's rights on the unit for records of the local agency laId, or Nothing when the
        ''' user has no access to them. Guid.Empty stands for records not yet given an agency.
        ''' </summary>
        Function GetUnitPermission(ByVal unitName As String, ByVal laId As Guid) As IUnitAccess

    End Interface

End Namespace

Namespace SecurityController.Services

    ''' <summary>
    ''' Rights read from Data\security.xml for the staff person the login service names. A view
    ''' level of State or Dependent reaches every agency, AgencyLevel the user's own and assigned
    ''' agencies (Data\users.xml), Self and UserLevel the user's own agency only.
    ''' </summary>
    Public Class SecurityService
        Implements ISecurityService

        Private ReadOnly _dataFolder As String
        Private ReadOnly _loginService As ILoginService

        Public Sub New(ByVal loginService As ILoginService)
            Me.New(Nothing, loginService)
        End Sub

        ''' <param name="dataFolder">Folder holding security.xml and users.xml; Nothing for the Data folder beside the assembly.</param>
        ''' <param name="loginService">Tells who is signed in.</param>
        Public Sub New(ByVal dataFolder As String, ByVal loginService As ILoginService)
            _dataFolder = dataFolder
            _loginService = loginService
        End Sub

        Public Function GetUpdatePermissionLevel(ByVal viewName As String) As Level Implements ISecurityService.GetUpdatePermissionLevel
            Return LevelOf(UnitRow(viewName), "updateLevel")
        End Function

        Public Function GetViewPermissionLevel(ByVal viewName As String) As Level Implements ISecurityService.GetViewPermissionLevel
            Return LevelOf(UnitRow(viewName), "viewLevel")
        End Function

        Public Function GetUnitPermission(ByVal unitName As String, ByVal laId As Guid) As IUnitAccess Implements ISecurityService.GetUnitPermission
            Dim unit As XElement = UnitRow(unitName)
            If unit Is Nothing Then
                Return Nothing
            End If

            Dim inScope As Boolean
            Select Case LevelOf(unit, "viewLevel")
                Case Level.State, Level.Dependent
                    inScope = True
                Case Level.AgencyLevel
                    inScope = laId = Guid.Empty OrElse MyAgencies().Contains(laId)
                Case Level.Self, Level.UserLevel
                    inScope = laId = Guid.Empty OrElse laId = ReferenceData.Guid(StaffPersonRow(), "laId")
                Case Else
                    inScope = False
            End Select
            If Not inScope Then
                Return Nothing
            End If

            Return New UnitAccess(Flag(unit, "access"), Flag(unit, "add"), Flag(unit, "edit"), Flag(unit, "delete"), Flag(unit, "execute"))
        End Function

        ''' <summary>
        ''' The signed-in user's entry for the unit, or Nothing.
        ''' </summary>
        Private Function UnitRow(ByVal unitName As String) As XElement
            Dim staffPersonId As String = _loginService.GetStfpID().ToString()
            Dim rights As XElement = ReferenceData.Load(_dataFolder, "security.xml").Elements("staffPerson").FirstOrDefault(Function(s) String.Equals(ReferenceData.Text(s, "id"), staffPersonId, StringComparison.OrdinalIgnoreCase))
            If rights Is Nothing Then
                Return Nothing
            End If
            Return rights.Elements("unit").FirstOrDefault(Function(u) String.Equals(ReferenceData.Text(u, "name"), unitName, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function StaffPersonRow() As XElement
            Dim staffPersonId As String = _loginService.GetStfpID().ToString()
            Return ReferenceData.Load(_dataFolder, "users.xml").Elements("staffPerson").First(Function(s) String.Equals(ReferenceData.Text(s, "id"), staffPersonId, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function MyAgencies() As HashSet(Of Guid)
            Dim user As XElement = StaffPersonRow()
            Dim agencies As New HashSet(Of Guid)(user.Elements("agency").Select(Function(a) ReferenceData.Guid(a, "id")))
            agencies.Add(ReferenceData.Guid(user, "laId"))
            Return agencies
        End Function

        Private Shared Function LevelOf(ByVal unit As XElement, ByVal attributeName As String) As Level
            If unit Is Nothing Then
                Return Level.None
            End If
            Return CType([Enum].Parse(GetType(Level), ReferenceData.Text(unit, attributeName)), Level)
        End Function

        Private Shared Function Flag(ByVal unit As XElement, ByVal attributeName As String) As Boolean
            Return ReferenceData.NullableBoolean(unit, attributeName).GetValueOrDefault()
        End Function

        ''' <summary>
        ''' The rights on one unit.
        ''' </summary>
        Private Class UnitAccess
            Implements IUnitAccess

            Private ReadOnly _canAccess As Boolean
            Private ReadOnly _canAdd As Boolean
            Private ReadOnly _canEdit As Boolean
            Private ReadOnly _canDelete As Boolean
            Private ReadOnly _canExecute As Boolean

            Public Sub New(ByVal canAccess As Boolean, ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean, ByVal canExecute As Boolean)
                _canAccess = canAccess
                _canAdd = canAdd
                _canEdit = canEdit
                _canDelete = canDelete
                _canExecute = canExecute
            End Sub

            Public ReadOnly Property CanAccess() As Boolean Implements IUnitAccess.CanAccess
                Get
                    Return _canAccess
                End Get
            End Property

            Public ReadOnly Property CanAdd() As Boolean Implements IUnitAccess.CanAdd
                Get
                    Return _canAdd
                End Get
            End Property

            Public ReadOnly Property CanEdit() As Boolean Implements IUnitAccess.CanEdit
                Get
                    Return _canEdit
                End Get
            End Property

            Public ReadOnly Property CanDelete() As Boolean Implements IUnitAccess.CanDelete
                Get
                    Return _canDelete
                End Get
            End Property

            Public ReadOnly Property CanExecute() As Boolean Implements IUnitAccess.CanExecute
                Get
                    Return _canExecute
                End Get
            End Property

        End Class

    End Class

End Namespace
