Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.SecurityController.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VMViewModule

''' <summary>
''' The presenter bases as the vendor screens rest on them: the save cycle when a screen is closed,
''' the rights of a unit and the jumps to other screens.
''' </summary>
''' <remarks>
''' No screen part (001-007, 011) is in the build yet, so VendorScreenPresenter stands in for a
''' vendor screen's presenter; when the parts join, these tests should go through a real one (for
''' example 011 DemographicsPresenter for the save, 001 OwnerVendorsPresenter for the jump).
''' </remarks>
Public Class VMViewModuleTests

    Private Shared ReadOnly VendorId As New Guid("82000000-0000-0000-0000-000000000001")

    <Fact>
    Public Sub ClosingKeepsChangesInTheUnitOfWorkAndSavesThemWhenLeavingIt()
        Dim program As New ProgramFixture()
        program.DataService.GetVendor(VendorId)
        Dim firstScreen As VendorScreenPresenter = OpenScreen(program.Root, "Vendors")
        program.DataService.Vendor.StoreName = "FreshWay Market #101 North"
        Assert.True(firstScreen.Validate(program.DataService.Vendor))

        ' Moving to another vendor screen keeps the change without asking.
        Using boxes As New MessageBoxAnswers()
            Assert.True(CloseScreens(program.Root, "Vendors"))
            Assert.Empty(boxes.Texts)
        End Using
        Assert.Equal("FreshWay Market #101", program.Server.GetVendor(VendorId).VendorList(0).StoreName)

        ' Leaving the vendor's screens asks, and Yes sends the vendor to the server.
        OpenScreen(program.Root, "Vendors")
        Using boxes As New MessageBoxAnswers(DialogResult.Yes)
            Assert.True(CloseScreens(program.Root, "Owners"))
            Assert.Equal(1, boxes.Texts.Count)
        End Using
        Assert.Equal("FreshWay Market #101 North", program.Server.GetVendor(VendorId).VendorList(0).StoreName)
    End Sub

    <Fact>
    Public Sub SaveIsRefusedWithTheMessageWhileValidationHasBlockingMessages()
        Dim program As New ProgramFixture()
        Dim messages As New TopicListener()
        program.Root.Items.Add(messages)
        program.DataService.GetVendor(VendorId)
        Dim screen As VendorScreenPresenter = OpenScreen(program.Root, "Vendors")
        program.DataService.Vendor.StoreName = String.Empty

        Assert.False(screen.Validate(program.DataService.Vendor))
        Assert.Equal("Vendor Name is required.", messages.Messages.Single().PublicErrorDc)

        Using boxes As New MessageBoxAnswers(DialogResult.Yes, DialogResult.OK)
            Assert.False(CloseScreens(program.Root, "Owners"))
            Assert.Equal(2, boxes.Texts.Count)
            Assert.Contains("Vendor Name is required.", boxes.Texts(1))
        End Using
        Assert.Equal("FreshWay Market #101", program.Server.GetVendor(VendorId).VendorList(0).StoreName)
    End Sub

    <Fact>
    Public Sub RightsAreDeniedOnUnitsAndAgenciesOutsideTheUsersRights()
        Dim program As New ProgramFixture()
        Dim ownAgency As New Guid("10000000-0000-0000-0000-000000000002")
        Dim otherAgency As New Guid("10000000-0000-0000-0000-000000000001")
        ' jsmith holds only the unit "VM", for records of the own agency.
        Dim screenWorkItem As WorkItem = program.Root.WorkItems.AddNew(Of WorkItem)()
        screenWorkItem.Services.Add(Of ISecurityService)(New SecurityService(New SignedInAs(New Guid("50000000-0000-0000-0000-000000000002"), ownAgency)))
        Dim screen As VendorScreenPresenter = screenWorkItem.Items.AddNew(Of VendorScreenPresenter)()

        Assert.Null(screen.GetAccess("Demographics", ownAgency))
        Assert.Null(screen.GetAccess("VM", otherAgency))
        Dim access As IUnitAccess = screen.GetAccess("VM", ownAgency)
        Assert.True(access.CanEdit)
        Assert.False(access.CanAdd)
    End Sub

    <Fact>
    Public Sub AJumpAsksForTheNodeWithTheRecordsId()
        Dim program As New ProgramFixture()
        Dim jumps As New TopicListener()
        program.Root.Items.Add(jumps)
        Dim screen As VendorScreenPresenter = OpenScreen(program.Root, "Owners")
        Dim chainId As Guid = Guid.NewGuid()

        screen.LoadChainScreen(chainId)

        Assert.Equal("nodeChainInformation", jumps.Jump.NodeName)
        Assert.Equal("Guid", jumps.Jump.Key)
        Assert.Equal(chainId, jumps.Jump.Value)
    End Sub

    ''' <summary>
    ''' Builds a screen's presenter as the shell opens a screen of the unit of work.
    ''' </summary>
    Private Shared Function OpenScreen(ByVal root As WorkItem, ByVal unitOfWork As String) As VendorScreenPresenter
        root.State("NextUnitOfWork") = unitOfWork
        Dim screen As VendorScreenPresenter = root.Items.AddNew(Of VendorScreenPresenter)()
        screen.View = New Object()
        Return screen
    End Function

    ''' <summary>
    ''' Asks the open screens to close as the shell does before opening a screen of the unit of work;
    ''' True when they closed.
    ''' </summary>
    Private Shared Function CloseScreens(ByVal root As WorkItem, ByVal nextUnitOfWork As String) As Boolean
        root.State("NextUnitOfWork") = nextUnitOfWork
        Dim closing As New EventArgs(Of Boolean)(True)
        root.EventTopics("CloseYourView").Fire(Nothing, closing, root, PublicationScope.Global)
        Return closing.Data
    End Function

    ''' <summary>
    ''' Stands in for a vendor screen's presenter: it validates the vendor as the screens do and jumps
    ''' to a chain as the owner vendors screen does.
    ''' </summary>
    Public Class VendorScreenPresenter
        Inherits VMPresenter(Of Object)

        Friend Function Validate(ByVal vendor As cVendor) As Boolean
            Dim results As New ValidationResults()
            Dim isValid As Boolean = True
            ValidateWicObject(results, vendor, vendor, isValid)
            ShowValidationResults(results)
            Return isValid
        End Function

        Friend Sub LoadChainScreen(ByVal chainId As Guid)
            OnSimulateNodeClick("nodeChainInformation", "Guid", chainId)
        End Sub

    End Class

    ''' <summary>
    ''' Listens to the shell's topics.
    ''' </summary>
    Public Class TopicListener

        Public Messages As ClientList(Of cErrorMessage)
        Public Jump As NodeClickInfo

        <EventSubscription("ShowMessages")> _
        Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
            Messages = e.Data
        End Sub

        <EventSubscription("SimulateNodeClick")> _
        Public Sub OnSimulateNodeClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Jump = NodeClickEventArgs.Convert(e).NodeClickInfo
        End Sub

    End Class

    ''' <summary>
    ''' A staff person signed in, for the security service.
    ''' </summary>
    Private Class SignedInAs
        Implements ILoginService

        Private ReadOnly _staffPersonId As Guid
        Private ReadOnly _localAgencyId As Guid

        Public Sub New(ByVal staffPersonId As Guid, ByVal localAgencyId As Guid)
            _staffPersonId = staffPersonId
            _localAgencyId = localAgencyId
        End Sub

        Public Function GetStfpID() As Guid Implements ILoginService.GetStfpID
            Return _staffPersonId
        End Function

        Public Function GetSessionID() As Guid Implements ILoginService.GetSessionID
            Return Guid.Empty
        End Function

        Public Function GetUserNames() As Dictionary(Of Guid, String) Implements ILoginService.GetUserNames
            Return New Dictionary(Of Guid, String)
        End Function

        Public Function GetUserApplicationSetting() As cUserApplicationSettings Implements ILoginService.GetUserApplicationSetting
            Return New cUserApplicationSettings With {.LAID = _localAgencyId}
        End Function

    End Class

    ''' <summary>
    ''' Answers the message boxes shown while it is in use, in order, and keeps their texts. A box
    ''' beyond the answers given is cancelled.
    ''' </summary>
    Private Class MessageBoxAnswers
        Implements IDisposable

        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly _answers As Queue(Of DialogResult)
        Private ReadOnly _timer As New Timer()

        Public Sub New(ByVal ParamArray answers As DialogResult())
            _answers = New Queue(Of DialogResult)(answers)
            _timer.Interval = 50
            AddHandler _timer.Tick, AddressOf OnTick
            _timer.Start()
        End Sub

        Private Sub OnTick(ByVal sender As Object, ByVal e As System.EventArgs)
            For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not box.GetType().FullName.Contains("MessageBox") Then Continue For
                ' Mono's message box keeps its text in this field.
                Dim textField As Reflection.FieldInfo = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(If(textField Is Nothing, box.Text, CStr(textField.GetValue(box))))
                box.DialogResult = If(_answers.Count > 0, _answers.Dequeue(), DialogResult.Cancel)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub

    End Class

End Class
