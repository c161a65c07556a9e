Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagementProxyService
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.Demographics
Imports DemographicsView = TALMEBEX.Demographics.Demographics

''' <summary>
''' The presenter bases (015) as the real screens rest on them, opened from the shell's nodes: the
''' save when the unit of work is left, and the rights of a unit.
''' </summary>
''' <remarks>
''' A save stopped by validation with its message and a save through the shell's Save reaching the
''' server are in DemographicsTests (EachRuleOfTheDemographicsShowsItsMessageAndStopsTheSave,
''' DemographicsOfALoadedVendorAreEditedAndSavedWithTheirAddressesAndContacts); a jump raising its
''' node topic is in OwnersTests (OwnerVendors' vendor link) and SearchTests (the Alerts links).
''' </remarks>
Public Class VMViewModuleTests

    Private Shared ReadOnly FreshWay101 As New Guid("82000000-0000-0000-0000-000000000001")
    Private Shared ReadOnly KentCountyWic As New Guid("10000000-0000-0000-0000-000000000001")

    <Fact>
    Public Sub ChangesAreKeptWithinTheUnitOfWorkAndSavedWhenTheUserLeavesItWithYes()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        root.Services.Get(Of IVendorManagementDataModuleServices)(True).GetVendor(FreshWay101)
        Dim view = DirectCast(Open(shell, "nodeVendorDemographics"), DemographicsView)
        Enter(view, "txtVendorAliasName", "FreshWay Newark Central")

        ' Another screen of the vendor keeps the change without asking.
        Using boxes As New MessageBoxAnswers()
            Open(shell, "nodeOperations")
            Assert.Empty(boxes.Texts)
        End Using
        Assert.NotEqual("FreshWay Newark Central", StoredAlias(root))

        ' Leaving the vendor's screens asks, and Yes sends the vendor to the server.
        Using boxes As New MessageBoxAnswers(DialogResult.Yes)
            Open(shell, "nodeOwnerInformation")
            Assert.Equal(1, boxes.Texts.Count)
        End Using
        Assert.Equal("FreshWay Newark Central", StoredAlias(root))
        shell.Close()
    End Sub

    ''' <summary>
    ''' A screen whose changes fail its checks is not left for another screen of the unit of work:
    ''' its messages are shown and it stays, so the record can be completed.
    ''' </summary>
    <Fact>
    Public Sub AScreenWhoseChangesFailItsChecksStaysOpenWithinTheUnitOfWork()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        root.Services.Get(Of IVendorManagementDataModuleServices)(True).GetVendor(FreshWay101)
        Dim view = DirectCast(Open(shell, "nodeVendorDemographics"), DemographicsView)
        Enter(view, "txtVendorAliasName", " freshway MARKET #101 ")

        Using boxes As New MessageBoxAnswers(DialogResult.OK)
            Assert.Same(view, Open(shell, "nodeOperations"))
            Assert.Equal("Alias Name cannot be the same as Vendor Name.", boxes.Texts.Single().Trim())
        End Using
        Enter(view, "txtVendorAliasName", "FreshWay Newark")
        Using boxes As New MessageBoxAnswers(DialogResult.No)
            Assert.IsType(Of TALMEBEX.VendorOperations.Operations)(Open(shell, "nodeOperations"))
            shell.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AUnitTheUserHoldsNoRightsToGivesNoAccess()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        root.Services.Get(Of IVendorManagementDataModuleServices)(True).GetVendor(FreshWay101)
        Dim view = DirectCast(Open(shell, "nodeVendorDemographics"), DemographicsView)
        Dim presenter = DirectCast(GetType(DemographicsView).GetField("_presenter", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(view), DemographicsPresenter)

        ' The demo user's rights (014 Data\security.xml) list no unit "Chains".
        Assert.Null(presenter.GetAccess("Chains", KentCountyWic))
        Assert.Null(presenter.GetAccessForVM("Chains"))
        Assert.True(presenter.GetAccess("Demographics", KentCountyWic).CanAccess)
        ' "Appeal Log" may be viewed but not executed.
        Assert.False(presenter.GetAccessForVM("Appeal Log").CanEdit)
        Assert.Equal(Level.None, presenter.GetExecutePermissionLevel("Appeal Log"))
        Assert.Equal(Level.State, presenter.GetExecutePermissionLevel("Demographics"))
        shell.Close()
    End Sub

#Region "Helpers"

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function StoredAlias(ByVal root As WorkItem) As String
        Return root.Services.Get(Of IVendorManagementProxyService)(True).GetVendor(FreshWay101).VendorList(0).AliasName
    End Function

    ''' <summary>
    ''' Sets the control's value and leaves it, so its binding writes the value to the record.
    ''' </summary>
    Private Shared Sub Enter(ByVal view As Form, ByVal name As String, ByVal value As String)
        Dim control As Control = Find(Of Control)(view, name)
        control.Text = value
        For Each binding As Binding In control.DataBindings
            binding.WriteValue()
        Next
        Application.DoEvents()
    End Sub

#End Region

End Class
