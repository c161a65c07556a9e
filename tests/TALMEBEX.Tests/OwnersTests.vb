Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagementProxyService
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports TALMEBEX.VendorManagement.Owners
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

''' <summary>
''' The owner screens (001) as the shell opens them from their nodes, on the in-process server's
''' seed: owners FreshWay Holdings Inc, Corner Pantry LLC, Maria Alvarez, Green Valley Farms
''' Partnership and the deactivated Harbor Street Partners; FreshWay's vendors 10001 and 10002 form
''' chain 11, Maria Alvarez's vendors 10004 and 10007 belong to no chain.
''' </summary>
Public Class OwnersTests

    Private Shared ReadOnly FreshWay As New Guid("81000000-0000-0000-0000-000000000001")

    <Fact>
    Public Sub OwnerInformationAddsAnOwnerThatIsSavedAndThenDeactivated()
        Dim errors As New ThreadErrors()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim view = DirectCast(Open(shell, "nodeOwnerInformation"), Owner)
        Assert.Equal("FreshWay Holdings Inc", view.CurrentItem.Name)

        NavigatorClick(view.NavigatorControl, "Add")
        Assert.True(view.CurrentItem.isNew)
        Enter(view, "txtName", " freshway HOLDINGS inc")
        Assert.Contains("9006", Messages(shell))
        Using boxes As New MessageBoxAnswers(DialogResult.OK)
            Assert.False(Save(root))
            Assert.StartsWith("Name must be unique.", boxes.Texts.Single())
        End Using

        Enter(view, "txtName", "Delmar Fresh Co")
        Enter(view, "cboOwnershipType", "LLC ")
        Enter(view, "txtBusinessPhoneNumber", "3025550299")
        Assert.Empty(Messages(shell))
        Assert.True(Save(root))
        Dim stored = StoredOwners(root).Single(Function(o) o.Name = "Delmar Fresh Co")
        Assert.Equal("LLC", stored.OwnershipTypeCd.Trim())
        Assert.Equal("302", stored.BusinessAreaCode)
        Assert.Equal("5550299", stored.BusPhoneNr)
        Assert.Equal("A", stored.Status)
        Assert.Equal(stored.ID, view.CurrentItem.ID)

        ' Deactivated and saved, the owner leaves the list of active owners; Show All shows it.
        NavigatorClick(view.NavigatorControl, "Edit")
        Find(Of CheckBox)(view, "chkDeactivate").Checked = True
        Application.DoEvents()
        Assert.True(Save(root))
        Assert.Equal("I", StoredOwners(root).Single(Function(o) o.ID = stored.ID).Status)
        Assert.DoesNotContain("Delmar Fresh Co", OwnerNames(view.NavigatorControl))
        Find(Of CheckBox)(view, "chkShowAll").Checked = True
        Application.DoEvents()
        Assert.Contains("Delmar Fresh Co", OwnerNames(view.NavigatorControl))
        shell.Close()
        errors.Dispose()
        Assert.Empty(errors.Items)
    End Sub

    <Fact>
    Public Sub OwnerContactsLooksUpTheZipCodeKeepsAddressesInUseAndSavesContactsAndAddresses()
        Dim errors As New ThreadErrors()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim view = DirectCast(Open(shell, "nodeOwnerContacts"), OwnerContacts)
        Assert.Equal(FreshWay, view.CurrentOwner.ID)
        Assert.Equal("P", view.CurrentAddress.AddressTypeCd.Trim())

        NavigatorClick(view.NavigatorControl, "Edit")
        ' A ZIP code that is not a number finds nothing, as an unknown one does.
        Find(Of TextBox)(view, "txtZipCode").Focus()
        Enter(view, "txtZipCode", "1993.")
        Find(Of TextBox)(view, "txtZipPlus4").Focus()
        Application.DoEvents()
        Assert.Equal(String.Empty, view.CurrentAddress.City)

        ' A ZIP code of several cities asks for one (each time the ZIP code box is left, as the
        ' focus moves in this test); its only county and state are filled in.
        Dim chooser As New ChooserAnswer("Wyoming")
        Find(Of TextBox)(view, "txtZipCode").Focus()
        Enter(view, "txtZipCode", "19934")
        Find(Of TextBox)(view, "txtZipPlus4").Focus()
        Application.DoEvents()
        Assert.Equal("Wyoming", view.CurrentAddress.City)
        Assert.Equal("Kent", view.CurrentAddress.CountyNm)
        Assert.Equal("DE", view.CurrentAddress.State.Trim())

        ' Helen Brooks's contact uses the physical address: it stays.
        Using boxes As New MessageBoxAnswers(DialogResult.OK)
            NavigatorClick(view.NavigatorControl, "Delete")
            Assert.Equal("May not delete Owner Address while contacts are related to it by the Address Type.", boxes.Texts.Single())
        End Using
        Assert.Equal(2, view.CurrentOwner.cOwnerAddressList.Count)

        Find(Of Button)(view, "btnAddRow").PerformClick()
        Application.DoEvents()
        Assert.True(view.CurrentContact.isNew)
        Dim grid = Find(Of DataGridView)(view, "grdContact")
        Dim row As DataGridViewRow = grid.Rows(view.CurrentOwner.cOwnerContactList.IndexOf(view.CurrentContact))
        ' The new contact's Type editor shows no type, not the first of the active types.
        grid.CurrentCell = row.Cells("grdContactTypeCd")
        grid.BeginEdit(False)
        Assert.Equal(String.Empty, grid.EditingControl.Text)
        grid.CancelEdit()
        row.Cells("grdFirstName").Value = "Sam"
        row.Cells("grdAddressTypeCd").Value = "M   "
        Application.DoEvents()
        Assert.Empty(Messages(shell))
        Assert.True(Save(root))
        Dim stored = StoredOwners(root).Single(Function(o) o.ID = FreshWay)
        Assert.Equal("Wyoming", stored.OwnerAddressList.Single(Function(a) a.AddressTypeCd.Trim() = "P").City)
        Assert.Equal("M", stored.OwnerContactList.Single(Function(c) c.FirstName = "Sam").AddressTypeCd.Trim())

        ' Once the contact row is removed, the mailing address may go too.
        NavigatorClick(view.NavigatorControl, "Edit")
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "Sam").Cells(0)
        Using boxes As New MessageBoxAnswers(DialogResult.Yes, DialogResult.Yes)
            Find(Of Button)(view, "btnRemoveRow").PerformClick()
            Application.DoEvents()
            NavigatorClick(view.NavigatorControl, ">")
            Assert.Equal("M", view.CurrentAddress.AddressTypeCd.Trim())
            NavigatorClick(view.NavigatorControl, "Delete")
            Assert.Equal(2, boxes.Texts.Count)
        End Using
        Assert.True(Save(root))
        stored = StoredOwners(root).Single(Function(o) o.ID = FreshWay)
        Assert.Equal("P", stored.OwnerAddressList.Single().AddressTypeCd.Trim())
        Assert.Equal("Helen", stored.OwnerContactList.Single().FirstName)
        shell.Close()
        chooser.Dispose()
        errors.Dispose()
        Assert.Empty(errors.Items)
    End Sub

    ''' <summary>
    ''' A new contact's Type editor shows no type, and Tab stores none, after another contact's
    ''' type was changed and its editor opened again (the types have no blank item).
    ''' </summary>
    <Fact>
    Public Sub ANewContactsTypeStaysEmptyAfterAnotherContactsTypeWasChanged()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim chooser As New ChooserAnswer("Newark")
        Dim view = DirectCast(Open(shell, "nodeOwnerContacts"), OwnerContacts)
        NavigatorClick(view.NavigatorControl, "Edit")
        Dim grid = Find(Of DataGridView)(view, "grdContact")
        grid.Focus()
        grid.CurrentCell = grid.Rows(0).Cells("grdContactTypeCd")
        grid.BeginEdit(False)
        Press(grid, Keys.Down)
        grid.EndEdit()
        grid.BeginEdit(False)
        grid.CancelEdit()
        Assert.Equal(String.Empty, TypeShownInANewRow(view, grid))
        Assert.True(String.IsNullOrEmpty(view.CurrentContact.ContactTypeCd))
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
        chooser.Dispose()
    End Sub

    ''' <summary>
    ''' The Title editor of a contact scrolled out of view is hidden, and a key typed in it brings
    ''' the contact back into view first, so what is typed is seen in its own row.
    ''' </summary>
    <Fact>
    Public Sub AContactsTitleEditorIsHiddenWhileScrolledAwayAndATypedKeyBringsItBack()
        InContactsOfThreeRows("grdContactTitle",
            Sub(grid)
                grid.BeginEdit(True)
                Dim editor As Control = grid.EditingControl
                editor.Focus()
                TurnTheWheelDown(grid)
                Assert.False(editor.Visible)
                Press(editor, Keys.B)
                Assert.True(grid.GetCellDisplayRectangle(grid.CurrentCell.ColumnIndex, 0, False).Contains(editor.Location))
                Assert.True(editor.Visible)
                Assert.Equal("b", editor.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Once the contacts left after Remove Row all fit the grid, it shows them from the first: the
    ''' contact above the rows the wheel scrolled to is not hidden as if it were removed.
    ''' </summary>
    <Fact>
    Public Sub AfterRemoveRowTheContactsLeftAreShownFromTheFirst()
        InContactsOfThreeRows("grdContactTitle",
            Sub(grid)
                TurnTheWheelDown(grid)
                grid.CurrentCell = grid.Rows(2).Cells("grdContactTitle")
                Using New MessageBoxAnswers(DialogResult.Yes)
                    Find(Of Button)(grid.FindForm(), "btnRemoveRow").PerformClick()
                End Using
                Assert.Equal(0, grid.HitTest(grid.RowHeadersWidth + 1, grid.ColumnHeadersHeight + 1).RowIndex)
            End Sub)
    End Sub

    ''' <summary>
    ''' A click on the contacts' scroll bar leaves the focus in the Title editor, so the keys stay
    ''' with the contact being edited.
    ''' </summary>
    <Fact>
    Public Sub AClickOnTheContactsScrollBarLeavesTheFocusInTheEditor()
        InContactsOfThreeRows("grdContactTitle",
            Sub(grid)
                grid.BeginEdit(True)
                grid.EditingControl.Focus()
                Click(grid.Controls.OfType(Of VScrollBar)().Single())
                Assert.True(grid.EditingControl.Focused)
            End Sub)
    End Sub

    ''' <summary>
    ''' Owner Contacts of FreshWay Holdings Inc in Edit, its first address with Ann and Bob added
    ''' (three contacts, two shown), the first contact's cell of the column current in the focused
    ''' grid: the action is given the grid.
    ''' </summary>
    Private Shared Sub InContactsOfThreeRows(ByVal columnName As String, ByVal action As Action(Of DataGridView))
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim owner = root.Services.Get(Of Context)(True).Data.cVendorOwnerList.Single(Function(o) o.Name = "FreshWay Holdings Inc")
        For Each name As String In {"Ann", "Bob"}
            owner.cOwnerContactList.Add(New cOwnerContact With {.ID = Guid.NewGuid(), .VOwn_id = owner.ID, .FirstName = name, .LastName = "Lee", _
                                                                .AddressTypeCd = owner.cOwnerContactList(0).AddressTypeCd})
        Next
        Dim chooser As New ChooserAnswer("Newark")
        Dim view = DirectCast(Open(shell, "nodeOwnerContacts"), OwnerContacts)
        NavigatorClick(view.NavigatorControl, "Edit")
        Dim grid = Find(Of DataGridView)(view, "grdContact")
        grid.Focus()
        grid.CurrentCell = grid.Rows(0).Cells(columnName)
        action(grid)
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
        chooser.Dispose()
    End Sub

    ''' <summary>
    ''' After an owner with an address, an owner without one shows no address and offers none to
    ''' edit or delete.
    ''' </summary>
    <Fact>
    Public Sub AnOwnerWithoutAddressesShowsEmptyAddressFields()
        Dim errors As New ThreadErrors()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        root.Services.Get(Of Context)(True).Data.cVendorOwnerList.Single(Function(o) o.Name = "Corner Pantry LLC").cOwnerAddressList.Clear()
        Dim view = DirectCast(Open(shell, "nodeOwnerContacts"), OwnerContacts)
        Assert.Equal("900 Commerce Drive", Find(Of TextBox)(view, "txtAddressLine1").Text)

        NavigatorClick(Find(Of NavigatorUserControl)(view, "bngPrimary"), ">")
        Assert.Equal("Corner Pantry LLC", view.CurrentOwner.Name)
        Assert.Equal({"", "", "", ""}, {"txtAddressLine1", "txtCity", "cboState", "cboCounty"}.Select(Function(name) Find(Of Control)(view, name).Text).ToArray())
        Assert.False(view.NavigatorControl.NavigatorEditIsEnabled)
        Assert.False(view.NavigatorControl.NavigatorDeleteIsEnabled)
        shell.Close()
        errors.Dispose()
        Assert.Empty(errors.Items)
    End Sub

    <Fact>
    Public Sub OwnerVendorsListsChainsAndVendorsAndItsVendorLinkOpensTheVendor()
        Dim errors As New ThreadErrors()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim view = DirectCast(Open(shell, "nodeOwnerLists"), OwnerVendors)
        Dim chains = Find(Of DataGridView)(view, "grdChainList")
        Assert.Equal({"11", "FreshWay Markets", "Active", "2"}, _
                     {"grdChainVendor_FFChainID", "grdChainVendor_Name", "txtStatus", "txtNumberOfVendors"}.Select(Function(c) CStr(chains.Rows(0).Cells(c).FormattedValue)).ToArray())

        ' The chain's screen is not part of the program.
        chains.CurrentCell = chains.Rows(0).Cells("grdChainVendor_FFChainID")
        ContentClick(chains, chains.CurrentCell)
        Assert.Equal("There is no screen for nodeChainInformation.", Find(Of StatusStrip)(shell, "ssStatus").Items("lblStatus").Text)

        NavigatorClick(view.NavigatorControl, ">")
        NavigatorClick(view.NavigatorControl, ">")
        Assert.Equal("Maria Alvarez", view.CurrentOwner.Name)
        Dim vendors = Find(Of DataGridView)(view, "grdNonChainVendors")
        Assert.Equal({"10004", "10007"}, vendors.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("grdVendor_FFVendorID").FormattedValue)).ToArray())

        vendors.CurrentCell = vendors.Rows(1).Cells("grdVendor_FFVendorID")
        ContentClick(vendors, vendors.CurrentCell)
        Assert.Equal(10007, root.Services.Get(Of IVendorManagementDataModuleServices)(True).Vendor.FFVendorID)
        Assert.Equal("Demographics", shell.MainWorkspace.Controls(0).GetType().Name)
        shell.Close()
        errors.Dispose()
        Assert.Empty(errors.Items)
    End Sub

    ''' <summary>
    ''' OwnerPresenter.Validate and the owner's own rules, each entered on FreshWay Holdings Inc as
    ''' the user types it: the message is shown, navigation is locked and the save is refused; the
    ''' previous value clears it.
    ''' </summary>
    <Fact>
    Public Sub EachOwnerRuleShowsItsMessageAndStopsTheSave()
        Dim errors As New ThreadErrors()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim view = DirectCast(Open(shell, "nodeOwnerInformation"), Owner)
        Dim owners = view.NavigatorControl.BindingSource.List.Cast(Of cVendorOwner)().ToList()
        owners.Single(Function(o) o.Name = "Corner Pantry LLC").AliasName = "Corner Pantry"
        NavigatorClick(view.NavigatorControl, "Edit")

        Dim rules = New String()() { _
            New String() {"txtName", " corner PANTRY llc ", "9006", "FreshWay Holdings Inc"}, _
            New String() {"txtName", " ", "9001", "FreshWay Holdings Inc"}, _
            New String() {"txtVendorOwnerAliasName", "CORNER pantry ", "20001", ""}, _
            New String() {"txtVendorOwnerAliasName", "maria alvarez", "20002", ""}, _
            New String() {"txtBusinessPhoneNumber", "302555", "9055", "3025550201"}, _
            New String() {"txtEmailAddress", "owner@", "9033", "owner@[10.0.0.1]"}}
        For Each rule In rules
            Enter(view, rule(0), rule(1))
            Assert.Equal({rule(2)}, Messages(shell))
            Assert.False(view.NavigatorControl.EnableNavigation)
            Using boxes As New MessageBoxAnswers(DialogResult.OK)
                Assert.False(Save(root))
                Assert.Equal(1, boxes.Texts.Count)
            End Using
            Enter(view, rule(0), rule(3))
            Assert.Empty(Messages(shell))
        Next
        Assert.Equal("FreshWay Holdings Inc", StoredOwners(root).Single(Function(o) o.ID = FreshWay).Name)
        ' Corner Pantry's alias was never saved: closing asks, and No drops it.
        Using boxes As New MessageBoxAnswers(DialogResult.No)
            shell.Close()
            Assert.Equal(1, boxes.Texts.Count)
        End Using
        errors.Dispose()
        Assert.Empty(errors.Items)
    End Sub

    ''' <summary>
    ''' A new owner saved at once, before anything is typed, is refused with its required fields.
    ''' </summary>
    <Fact>
    Public Sub ANewOwnerSavedAtOnceIsRefusedWithItsRequiredFields()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim view = DirectCast(Open(shell, "nodeOwnerInformation"), Owner)
        Dim count As Integer = StoredOwners(root).Length

        NavigatorClick(view.NavigatorControl, "Add")
        Assert.Equal({"9001", "9001", "9001"}, Messages(shell))
        Using boxes As New MessageBoxAnswers(DialogResult.OK, DialogResult.No)
            Assert.False(Save(root))
            Assert.StartsWith("Name is required.", boxes.Texts.Single())
            shell.Close()
        End Using
        Assert.Equal(count, StoredOwners(root).Length)
    End Sub

    ''' <summary>
    ''' After Edit, a move shows the next owner in browse mode: none of its fields, Deactivate
    ''' included, can be changed until Edit.
    ''' </summary>
    <Fact>
    Public Sub AnOwnerMovedToAfterEditCannotBeChangedUntilEdit()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim view = DirectCast(Open(shell, "nodeOwnerInformation"), Owner)
        NavigatorClick(view.NavigatorControl, "Edit")
        Assert.True(Find(Of CheckBox)(view, "chkDeactivate").Enabled)

        NavigatorClick(view.NavigatorControl, ">")
        Assert.Equal("Corner Pantry LLC", view.CurrentItem.Name)
        Assert.False(Find(Of CheckBox)(view, "chkDeactivate").Enabled)
        Assert.True(Find(Of TextBox)(view, "txtName").ReadOnly)
        shell.Close()
    End Sub

    ''' <summary>
    ''' Chains with the same number that follow each other are listed once, also when the number
    ''' passes 255, and a save keeps the chains' status and order.
    ''' </summary>
    <Fact>
    Public Sub AdjacentChainsWithOneNumberAreListedOnceWithTheirStatusAlsoAfterASave()
        Dim program As New ProgramFixture()
        Dim seed As String = File.ReadAllText(Path.Combine(Path.GetDirectoryName(New Uri(GetType(OwnersTests).Assembly.CodeBase).LocalPath), "VendorManagementSeed.xml"))
        ' Chain 12's vendor goes to FreshWay, and both of FreshWay's chains get number 300.
        seed = seed.Replace("FFChainID=""11""", "FFChainID=""300""").Replace("FFChainID=""12""", "FFChainID=""300""")
        seed = seed.Replace("<Vendor ID=""82000000-0000-0000-0000-000000000003"" LA_ID=""10000000-0000-0000-0000-000000000001"" VOwn_ID=""81000000-0000-0000-0000-000000000002""", _
                            "<Vendor ID=""82000000-0000-0000-0000-000000000003"" LA_ID=""10000000-0000-0000-0000-000000000001"" VOwn_ID=""81000000-0000-0000-0000-000000000001""")
        Dim seedFile As String = Path.GetTempFileName()
        File.WriteAllText(seedFile, seed)
        Dim server As New VendorManagementServer(seedFile)
        Assert.Equal(2, server.GetOwners("Address Type").VendorOwnerList.Single(Function(o) o.ID = FreshWay).OwnerChainListList.Length)

        Dim context As Context = program.Root.Services.Get(Of Context)(True)
        context.ProxyService = server
        Dim chains = context.Data.cVendorOwnerList.Single(Function(o) o.ID = FreshWay).cOwnerChainListList
        Assert.Equal("FreshWay Markets", chains.Single().Name)
        Assert.Equal("Active", chains.Single().StatusName)

        context.Data.cVendorOwnerList.Single(Function(o) o.ID = FreshWay).Comment = "Two chains"
        context.Save()
        chains = context.Data.cVendorOwnerList.Single(Function(o) o.ID = FreshWay).cOwnerChainListList
        Assert.Equal("FreshWay Markets", chains.Single().Name)
        Assert.Equal("Active", chains.Single().StatusName)
        File.Delete(seedFile)
    End Sub

    ''' <summary>
    ''' With every owner deactivated and Show All off, the screens open on an empty owner list.
    ''' </summary>
    <Fact>
    Public Sub TheOwnerScreensOpenOnAnEmptyListOfActiveOwners()
        Dim errors As New ThreadErrors()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim context As Context = root.Services.Get(Of Context)(True)
        For Each owner As cVendorOwner In context.Data.cVendorOwnerList
            owner.Deactivate = True
        Next
        context.Save()

        Dim contacts = DirectCast(Open(shell, "nodeOwnerContacts"), OwnerContacts)
        Assert.Null(contacts.CurrentOwner)
        Assert.False(contacts.NavigatorControl.NavigatorAddIsEnabled)
        Dim owners = DirectCast(Open(shell, "nodeOwnerInformation"), Owner)
        Assert.Null(owners.CurrentItem)
        Dim vendors = DirectCast(Open(shell, "nodeOwnerLists"), OwnerVendors)
        Assert.Null(vendors.CurrentOwner)
        shell.Close()
        errors.Dispose()
        Assert.Empty(errors.Items)
    End Sub

#Region "Helpers"

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' The owners as the server keeps them.
    ''' </summary>
    Private Shared Function StoredOwners(ByVal root As WorkItem) As TALMEBEX.Services.VendorManagement.BusinessObjects.VendorOwner()
        Return root.Services.Get(Of IVendorManagementProxyService)(True).GetOwners("Address Type").VendorOwnerList
    End Function

    Private Shared Function OwnerNames(ByVal navigator As NavigatorUserControl) As String()
        Return navigator.BindingSource.List.Cast(Of cVendorOwner)().Select(Function(o) o.Name).ToArray()
    End Function

    ''' <summary>
    ''' The shell's message list, the codes only.
    ''' </summary>
    Private Shared Function Messages(ByVal shell As TALMEBEX.Shell.ShellForm) As String()
        Return Find(Of ListBox)(shell, "lstMessages").Items.Cast(Of String)().Select(Function(m) m.Split(" "c)(0)).ToArray()
    End Function

    Private Shared Sub NavigatorClick(ByVal navigator As NavigatorUserControl, ByVal text As String)
        navigator.baseNavigator.Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = text).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the control's value and leaves it, so its binding writes the value to the record.
    ''' </summary>
    Private Shared Sub Enter(ByVal view As Form, ByVal name As String, ByVal value As String)
        Dim control As Control = Find(Of Control)(view, name)
        If TypeOf control Is ComboBox Then
            DirectCast(control, ComboBox).SelectedValue = value
        Else
            control.Text = value
        End If
        For Each binding As Binding In control.DataBindings
            binding.WriteValue()
        Next
        Application.DoEvents()
    End Sub

    Private Shared Sub ContentClick(ByVal grid As DataGridView, ByVal cell As DataGridViewCell)
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(grid, New Object() {New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex)})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The shell's Save; True when the screen saved.
    ''' </summary>
    Private Shared Function Save(ByVal root As WorkItem) As Boolean
        Dim e As New EventArgs(Of Boolean)(False)
        root.EventTopics("Save").Fire(Nothing, e, root, PublicationScope.Global)
        Application.DoEvents()
        Return e.Data
    End Function

    ''' <summary>
    ''' The exceptions the screens' event handlers throw while it is in use (the message loop
    ''' reports them instead of letting them through).
    ''' </summary>
    Private Class ThreadErrors
        Implements IDisposable

        Public ReadOnly Items As New List(Of Exception)
        Private ReadOnly _handler As Threading.ThreadExceptionEventHandler = Sub(sender, e) Items.Add(e.Exception)

        Public Sub New()
            AddHandler Application.ThreadException, _handler
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveHandler Application.ThreadException, _handler
        End Sub

    End Class

    ''' <summary>
    ''' Picks the item shown with this text in the city, county or state chooser while in use.
    ''' </summary>
    Private Class ChooserAnswer
        Implements IDisposable

        Private ReadOnly _text As String
        Private ReadOnly _timer As New Timer()

        Public Sub New(ByVal text As String)
            _text = text
            _timer.Interval = 50
            AddHandler _timer.Tick, AddressOf OnTick
            _timer.Start()
        End Sub

        Private Sub OnTick(ByVal sender As Object, ByVal e As System.EventArgs)
            For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                Dim found As Control() = dialog.Controls.Find("lstChoices", True)
                If found.Length = 0 Then Continue For
                Dim list As ListBox = DirectCast(found(0), ListBox)
                list.SelectedIndex = Enumerable.Range(0, list.Items.Count).First(Function(i) list.GetItemText(list.Items(i)) = _text)
                DirectCast(dialog.Controls.Find("btnOK", True)(0), Button).PerformClick()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub

    End Class

#End Region

End Class
