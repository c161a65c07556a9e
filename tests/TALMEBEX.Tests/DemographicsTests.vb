Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports TALMEBEX.VendorManagementProxyService
Imports TALMEBEX.Demographics
Imports DemographicsView = TALMEBEX.Demographics.Demographics
Imports TALMEBEX.VMViewModule

''' <summary>
''' The vendor demographics screen (011) and its city, county and state choosers, as the shell
''' opens them, on the in-process server's seed: FreshWay Market #101 (10001) is active, with a
''' physical and a mailing address, a primary and a secondary contact on the physical address,
''' and both a chain (whose addresses include a billing one) and an owner.
''' </summary>
Public Class DemographicsTests

    ''' <summary>
    ''' Fixed keys of seeded records. The tests pass them to GetVendor and compare them with the
    ''' agency box's SelectedValue and the stored LA_ID, so they must equal the keys the in-process
    ''' server seeds.
    ''' </summary>
    Private Shared ReadOnly FreshWay101 As New Guid("82000000-0000-0000-0000-000000000001")
    ''' <summary>
    ''' Agency keys are compared as Guid values with cboLocalAgency.SelectedValue, so the box's
    ''' values must be the agencies' Guid ids, not their display texts.
    ''' </summary>
    Private Shared ReadOnly KentCountyWic As New Guid("10000000-0000-0000-0000-000000000001")
    ''' <summary>
    ''' Assigned to VOwn_ID in the rules test to trigger the rule against changing an active
    ''' vendor's owner.
    ''' </summary>
    Private Shared ReadOnly CornerPantryOwner As New Guid("81000000-0000-0000-0000-000000000002")
    Private Shared ReadOnly FreshWay102 As New Guid("82000000-0000-0000-0000-000000000002")
    Private Shared ReadOnly SunriseGrocery As New Guid("82000000-0000-0000-0000-000000000004")
    Private Shared ReadOnly NewCastleCountyWic As New Guid("10000000-0000-0000-0000-000000000002")
    Private Shared ReadOnly SussexCountyWic As New Guid("10000000-0000-0000-0000-000000000003")

    ''' <summary>
    ''' Until a vendor is loaded, a click on the Demographics node opens no screen, and the shell
    ''' says so in its status bar.
    ''' </summary>
    <Fact>
    Public Sub DemographicsOpenOnlyOnceAVendorIsLoaded()
        ' Each test builds its own root WorkItem. Services and event topics are looked up through
        ' it, so no shell or data state carries over between tests.
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim tree = Find(Of TreeView)(shell, "tvNavigation")
        Dim node As TreeNode = tree.Nodes.Find("nodeVendorDemographics", True)(0)
        ' OnNodeMouseClick is protected, so reflection invokes it. That raises NodeMouseClick as a
        ' left click with one click at 0,0 would, without showing the form or moving the mouse.
        GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tree, New Object() {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
        ' The click added no control to the main workspace, so no screen opened.
        Assert.Equal(0, shell.MainWorkspace.Controls.Count)
        Assert.Equal("Demographics shows a vendor: load one in Vendor Search first.", Find(Of StatusStrip)(shell, "ssStatus").Items("lblStatus").Text)
        ' Loading the vendor into the data service is what lets the same node open the screen
        ' afterwards.
        DataService(root).GetVendor(FreshWay101)
        Assert.Equal("FreshWay Market #101", Find(Of TextBox)(Open(Of DemographicsView)(shell, "nodeVendorDemographics"), "txtVendorName").Text)
        shell.Close()
    End Sub

    <Fact>
    Public Sub DemographicsOfALoadedVendorAreEditedAndSavedWithTheirAddressesAndContacts()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        ' The vendor is loaded before Open, because the screen shows the data service's current
        ' vendor.
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        Assert.Equal("FreshWay Market #101", Find(Of TextBox)(view, "txtVendorName").Text)
        Assert.Equal(KentCountyWic, Find(Of WICComboBox)(view, "cboLocalAgency").SelectedValue)
        Assert.True(Find(Of TextBox)(view, "txtVendorID").ReadOnly)
        ' Address and contact type codes come padded with spaces (the combos take values such as
        ' "P   "), so they are trimmed before comparing.
        Assert.Equal("P", view.CurrentAddress.AddressTypeCd.Trim())

        ' The vendor's fields, and a ZIP code of one city, county and state filling the address.
        Enter(view, "txtVendorAliasName", "FreshWay Newark Central")
        ' Edit on the address navigator makes the current address editable before its ZIP code is
        ' typed.
        NavigatorClick(view, "Edit")
        Enter(view, "txtZipCode", "19901")
        ' Enter only writes the bindings. The ZIP lookup that fills city, county and state runs on
        ' Validated, which has to be raised separately.
        Validated(Find(Of TextBox)(view, "txtZipCode"))
        Assert.Equal("Dover", view.CurrentAddress.City)
        Assert.Equal("Kent", view.CurrentAddress.CountyNm)
        Assert.Equal("DE", view.CurrentAddress.State.Trim())

        ' A contact row is added; until it is complete no other row can be.
        Find(Of Button)(view, "btnAddRow").PerformClick()
        ' DoEvents lets queued messages from the new row run before CurrentContact is read.
        Application.DoEvents()
        Dim contact As cVendorContact = view.CurrentContact
        Assert.True(contact.isNew)
        ' While the new contact row is incomplete, Add Row stays disabled. The assertion after the
        ' last cell shows it enabled again.
        Assert.False(Find(Of Button)(view, "btnAddRow").Enabled)
        Dim grid = Find(Of DataGridView)(view, "grdContactInformation")
        SetCell(grid, "grdFirstName", "Rita")
        SetCell(grid, "grdLastName", "Moss")
        ' The padded value "B   " is passed because SelectedValue matches a combo item by
        ' equality, so an unpadded "B" would not select it.
        SetCell(grid, "grdContactTypeCd", "B   ")
        SetCell(grid, "grdBusinessPhoneNumber", "(302) 555-0177")
        ' The fax cell is still put through an edit and EndEdit, with an empty text.
        SetCell(grid, "grdBusinessFaxNumber", String.Empty)
        SetCell(grid, "grdAddressTypeCd", "M   ")
        ' An empty message list means validation reported nothing for the completed row.
        Assert.Equal(New String() {}, Texts(shell))
        Assert.True(Find(Of Button)(view, "btnAddRow").Enabled)

        ' Save returns True only when the screen reports that it saved.
        Assert.True(Save(root))
        ' The record is read back through the proxy service, not the data module. This checks what
        ' the server stored.
        Dim stored = Server(root).GetVendor(FreshWay101).VendorList(0)
        Assert.Equal("FreshWay Newark Central", stored.AliasName)
        Assert.Equal("Dover", stored.VendorAddressList.Single(Function(a) a.AddressTypeCd.Trim() = "P").City)
        Assert.Equal("M", stored.VendorContactList.Single(Function(c) c.FirstName = "Rita").AddressTypeCd.Trim())
        shell.Close()
    End Sub

    ''' <summary>
    ''' A save rebinds the address many times; the bindings it replaces leave the screen, so a second
    ''' save in one visit has no more of them to show than the first, and takes no longer.
    ''' </summary>
    <Fact>
    Public Sub ASecondSaveInOneVisitLeavesNoMoreAddressBindingsThanTheFirst()
        ' A save rebinds the address controls.
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        Dim counts As New List(Of Integer)
        For Each aliasName As String In New String() {"FreshWay One", "FreshWay Two"}
            NavigatorClick(view, "Edit")
            Enter(view, "txtVendorAliasName", aliasName)
            Assert.True(Save(root))
            ' The binding count of the manager behind txtAddressLine1's first binding is recorded
            ' after each save. Equal counts mean the second save replaced bindings rather than
            ' adding to them.
            counts.Add(Find(Of TextBox)(view, "txtAddressLine1").DataBindings(0).BindingManagerBase.Bindings.Count)
        Next
        Assert.Equal(counts(0), counts(1))
        shell.Close()
    End Sub

    <Fact>
    Public Sub AContactWhoseEmailIsClearedIsSaved()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        NavigatorClick(view, "Edit")
        Dim grid = Find(Of DataGridView)(view, "grdContactInformation")
        ' SetCell acts on CurrentRow, so the current cell is moved to the first row to edit that
        ' contact's email.
        grid.CurrentCell = grid.Rows(0).Cells("grdFirstName")
        SetCell(grid, "grdEmailAddress", String.Empty)
        Assert.Equal(New String() {}, Texts(shell))
        Assert.True(Save(root))
        ' IsNullOrEmpty accepts either a null or an empty stored email.
        Assert.True(String.IsNullOrEmpty(Server(root).GetVendor(FreshWay101).VendorList(0).VendorContactList.Single(Function(c) c.FirstName = "Gina").EmailAddress))
        shell.Close()
    End Sub

    <Fact>
    Public Sub AMaskedBoxClickedAfterAContactCellHasTheFocus()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        NavigatorClick(view, "Edit")
        Dim grid = Find(Of DataGridView)(view, "grdContactInformation")
        grid.Focus()
        ' The second row's first-name cell is made current and opened for editing, so the grid's
        ' editor holds the focus when the masked box is clicked.
        grid.CurrentCell = grid.Rows(1).Cells("grdFirstName")
        ' BeginEdit(True) selects the cell's text and gives the editing control the focus.
        grid.BeginEdit(True)
        Application.DoEvents()
        Dim storeNumber = Find(Of MaskedTextBox)(view, "txtGeneralStoreNumber")
        ' Click here simulates a mouse click on the masked box.
        Click(storeNumber)
        Assert.True(storeNumber.Focused)
        shell.Close()
    End Sub

    <Fact>
    Public Sub AContactsPhoneEditCancelledWithEscapeClosesItsBoxAndTheNextEditIsKept()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        Find(Of Button)(view, "btnAddRow").PerformClick()
        Application.DoEvents()
        Dim grid = Find(Of DataGridView)(view, "grdContactInformation")
        SetCell(grid, "grdFirstName", "Rita")
        SetCell(grid, "grdLastName", "Moss")
        grid.CurrentCell = grid.CurrentRow.Cells("grdBusinessPhoneNumber")
        ' The cell value before the edit is kept, so the test can check that Escape restores it.
        Dim before As Object = grid.CurrentCell.Value
        grid.BeginEdit(True)
        Dim box As Control = grid.EditingControl
        box.Text = "1"
        ' This builds a Windows key-down message (0x100) for Escape and sends it through
        ' PreProcessMessage, where the grid's key handling cancels the edit.
        Dim escape As Message = Message.Create(box.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero)
        box.PreProcessMessage(escape)
        Application.DoEvents()
        ' The editor box is hidden, so the edit has closed.
        Assert.False(box.Visible)
        Assert.Equal(before, grid.CurrentCell.Value)

        ' The phone cell is edited again after the cancel, and the new value must be stored.
        SetCell(grid, "grdBusinessPhoneNumber", "(302) 555-0111")
        Assert.Equal("(302) 555-0111", grid.CurrentCell.Value)
        ' The unsaved new row is still on the screen, so closing may show a message box. It is
        ' answered No.
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
    End Sub

    <Fact>
    Public Sub APhoneTypedInAContactsCellReplacesTheAreaCodeItShowsSelected()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim grid = EditNewContactsPhone(shell, root)
        ' The phone editor opens showing an area code and an empty mask. The digits typed next
        ' replace the shown area code because it is selected.
        Assert.Equal("(302)    -", grid.EditingControl.Text)
        For Each digit As Char In "3025550999"
            ' Each digit character maps to its Keys value through its character code. For example,
            ' '3' has code 51, which is Keys.D3.
            Press(grid, CType(AscW(digit), Keys))
        Next
        ' Tab ends the edit, committing the formatted number to the cell.
        Press(grid, Keys.Tab)
        Assert.Equal("(302) 555-0999", grid.CurrentRow.Cells("grdBusinessPhoneNumber").Value)
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
    End Sub

    <Fact>
    Public Sub HomeAndEndInAContactsPhoneCellStayInItsBox()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim grid = EditNewContactsPhone(shell, root)
        ' Home and End are handled inside the phone box, so the current cell stays in the phone
        ' column instead of moving along the row.
        Press(grid, Keys.Home)
        Assert.Equal("grdBusinessPhoneNumber", grid.CurrentCell.OwningColumn.Name)
        Press(grid, Keys.End)
        Assert.Equal("grdBusinessPhoneNumber", grid.CurrentCell.OwningColumn.Name)
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A new contact's Type editor, opened after another row's type was edited, shows no type, and
    ''' Tab out of it stores none.
    ''' </summary>
    <Fact>
    Public Sub ANewContactsTypeShowsAndStoresNoTypeAfterAnotherRowsTypeWasEdited()
        InContactsType(1,
            Sub(grid)
                Dim view = DirectCast(grid.FindForm(), DemographicsView)
                ' The Type edit on the second row is ended before the new row's Type is checked.
                grid.EndEdit()
                Assert.Equal(String.Empty, TypeShownInANewRow(view, grid))
                Assert.True(String.IsNullOrEmpty(view.CurrentContact.ContactTypeCd))
            End Sub)
    End Sub

    ''' <summary>
    ''' Up and Down in a contact's Type editor with its list closed change only that contact's type,
    ''' and Alt+Down opens the list, the grid staying on its row.
    ''' </summary>
    <Fact>
    Public Sub UpAndDownInAContactsClosedTypeListChangeOnlyThatRowAndAltDownOpensIt()
        InContactsType(0,
            Sub(grid)
                Dim list As ComboBox = DirectCast(grid.EditingControl, ComboBox)
                ' The selected index before Down is kept to show that Down moves the selection by
                ' exactly one.
                Dim shown As Integer = list.SelectedIndex
                Press(grid, Keys.Down)
                ' The current cell is still the Type column of the first row, so Down changed the
                ' value rather than the row.
                Assert.Equal(New Drawing.Point(grid.Columns("grdContactTypeCd").Index, 0), grid.CurrentCellAddress)
                Assert.Equal(shown + 1, list.SelectedIndex)
                ' Alt+Down opens the list and must not move to the next row.
                Press(grid, Keys.Alt Or Keys.Down)
                Assert.Equal(0, grid.CurrentCellAddress.Y)
                Assert.True(list.DroppedDown)
                ' The list is closed again so that closing the shell does not meet an open
                ' drop-down.
                list.DroppedDown = False
            End Sub)
    End Sub

    ''' <summary>
    ''' End in a contact's Type editor with its list closed moves to the row's last cell, as the
    ''' grid's End does, and leaves the type as it was.
    ''' </summary>
    <Fact>
    Public Sub EndInAContactsClosedTypeListMovesAndKeepsTheType()
        InContactsType(1,
            Sub(grid)
                ' The second row's type is kept to check that End leaves it as it was.
                Dim type As Object = grid.CurrentCell.Value
                Press(grid, Keys.End)
                ' The last column of the contacts grid is the address type.
                Assert.Equal("grdAddressTypeCd", grid.CurrentCell.OwningColumn.Name)
                Assert.Equal(type, grid.Rows(1).Cells("grdContactTypeCd").Value)
            End Sub)
    End Sub

    ''' <summary>
    ''' After Escape in a contact's text or phone cell the grid has the focus again, so it takes the
    ''' keys, and so does it after Alt+Down in a Title editor. Down in an open phone editor moves to
    ''' the next contact, as in a text cell.
    ''' </summary>
    <Fact>
    Public Sub AfterEscapeOrAltDownInAContactsCellTheGridKeepsTheKeys()
        InContactsType(0,
            Sub(grid)
                ' Escape in an open text editor must end the edit and hand the focus back to the
                ' grid itself.
                grid.CurrentCell = grid.Rows(0).Cells("grdLastName")
                grid.BeginEdit(True)
                grid.EditingControl.Focus()
                Press(grid, Keys.Escape)
                Assert.False(grid.IsCurrentCellInEditMode)
                Assert.True(grid.Focused)
                grid.CurrentCell = grid.Rows(0).Cells("grdBusinessPhoneNumber")
                ' Down from the phone cell moves to the next row, as it does from a text cell.
                Press(grid, Keys.Down)
                Assert.Equal(1, grid.CurrentCellAddress.Y)
                Press(grid, Keys.Escape)
                Assert.True(grid.Focused)
                grid.CurrentCell = grid.Rows(0).Cells("grdContactTitle")
                ' Alt+Down on the Title cell opens its editor. The focus must stay within the grid
                ' so that the following Down moves to the next row.
                Press(grid, Keys.Alt Or Keys.Down)
                Assert.True(grid.ContainsFocus)
                Press(grid, Keys.Down)
                Assert.Equal(1, grid.CurrentCellAddress.Y)
            End Sub)
    End Sub

    ''' <summary>
    ''' After Remove Row on the first of three contacts, what was typed in it goes with it, and the
    ''' next contact takes its place: it is the current contact, edited in its own row, what is typed
    ''' goes into it, and the next Remove Row removes it.
    ''' </summary>
    <Fact>
    Public Sub AfterRemoveRowTheNextContactIsCurrentAndEditedInItsOwnRow()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Dim grid = EditNewContactsPhone(shell, root)
        Dim view = DirectCast(grid.FindForm(), DemographicsView)
        ' The first contact's first name is made current. Pressing Q starts an edit there, and
        ' that typed text should be lost when the row is removed.
        grid.CurrentCell = grid.Rows(0).Cells("grdFirstName")
        Press(grid, Keys.Q)
        ' Two Yes answers, one for each of the two Remove Row confirmations below.
        Using New MessageBoxAnswers(DialogResult.Yes, DialogResult.Yes)
            Find(Of Button)(view, "btnRemoveRow").PerformClick()
            ' After the removal, the current cell is the first-name cell of the first row again,
            ' now holding the next contact.
            Assert.Equal(New Drawing.Point(grid.Columns("grdFirstName").Index, 0), grid.CurrentCellAddress)
            Assert.Equal("Paul", view.CurrentContact.FirstName)
            Assert.Equal("Paul", grid.EditingControl.Text)
            ' The editing control lies inside the first row's cell, so the edit is in the
            ' contact's own row and not where the removed row was.
            Assert.True(grid.GetCellDisplayRectangle(grid.CurrentCellAddress.X, 0, False).Contains(grid.EditingControl.Location))
            ' Typing X replaces the selected first name with a lowercase x, as the next assertion
            ' shows.
            Press(grid, Keys.X)
            grid.EndEdit()
            ' The contact list holds the renamed contact and the added one, in that order.
            Assert.Equal({"x", "Rita"}, view.CurrentVendor.cVendorContactList.Select(Function(c) c.FirstName).ToArray())
            Find(Of Button)(view, "btnRemoveRow").PerformClick()
        End Using
        ' The second removal took the renamed contact, leaving only the added one.
        Assert.Equal({"Rita"}, view.CurrentVendor.cVendorContactList.Select(Function(c) c.FirstName).ToArray())
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Vendor 10001's Demographics with the Type cell of its contact row being edited; the shell is
    ''' closed afterwards without saving.
    ''' </summary>
    Private Shared Sub InContactsType(ByVal row As Integer, ByVal test As Action(Of DataGridView))
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        Dim grid = Find(Of DataGridView)(view, "grdContactInformation")
        ' The grid gets the focus first, so the Type editor opened next receives the keys the test
        ' sends.
        grid.Focus()
        grid.CurrentCell = grid.Rows(row).Cells("grdContactTypeCd")
        ' BeginEdit(False) opens the Type editor without selecting its text.
        grid.BeginEdit(False)
        ' The test body runs with that cell in edit mode. Closing afterwards answers No to any box
        ' shown.
        test(grid)
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Vendor 10001's Demographics with a contact row added, named, and its phone cell being edited.
    ''' </summary>
    Private Shared Function EditNewContactsPhone(ByVal shell As TALMEBEX.Shell.ShellForm, ByVal root As WorkItem) As DataGridView
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        ' The added row stays the current row, so SetCell and CurrentRow below address it.
        Find(Of Button)(view, "btnAddRow").PerformClick()
        Application.DoEvents()
        Dim grid = Find(Of DataGridView)(view, "grdContactInformation")
        SetCell(grid, "grdFirstName", "Rita")
        SetCell(grid, "grdLastName", "Moss")
        grid.Focus()
        ' The phone cell of the new row becomes current with the grid focused. Callers then work
        ' with its editor.
        grid.CurrentCell = grid.CurrentRow.Cells("grdBusinessPhoneNumber")
        Return grid
    End Function

    <Fact>
    Public Sub AnAddressOfTheChainIsShownReadOnlyAndAnAddressGoesOnlyWhenNoContactUsesItsType()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        Dim onFile = Find(Of CheckedListBox)(view, "chkListAddressOnFile")
        ' Before the add, Billing is not checked among the addresses on file.
        Assert.False(onFile.GetItemChecked(onFile.Items.IndexOf("Billing")))

        NavigatorClick(view, "Add")
        ' A billing-type address set to use the chain's address ("C   "). The message list must
        ' stay empty.
        Enter(view, "cboAddressType", "B   ")
        Enter(view, "cboAddressToUse", "C   ")
        Assert.Empty(Messages(shell))
        Assert.True(Save(root))

        ' Once saved, the billing address shows the chain's, read-only.
        Assert.Equal("B", view.CurrentAddress.AddressTypeCd.Trim())
        ' After the save, the address text boxes show the chain's billing address and suite.
        Assert.Equal("900 Commerce Drive", Find(Of TextBox)(view, "txtAddressLine1").Text)
        Assert.Equal("300", Find(Of TextBox)(view, "txtSuite").Text)
        Assert.True(onFile.GetItemChecked(onFile.Items.IndexOf("Billing")))
        NavigatorClick(view, "Edit")
        ' The chain's address lines are read-only in edit mode, while the location description
        ' stays editable.
        Assert.True(Find(Of TextBox)(view, "txtAddressLine1").ReadOnly)
        Assert.False(Find(Of TextBox)(view, "txtLocationDesc").ReadOnly)
        Assert.True(Save(root))

        ' No contact uses the billing type: it goes, after a confirmation.
        Using boxes As New MessageBoxAnswers(DialogResult.Yes)
            NavigatorClick(view, "Delete")
            ' Deleting an address whose type no contact uses asks for confirmation. Yes lets it
            ' go.
            Assert.Equal("Are you sure you want to delete this Vendor Address?", boxes.Texts.Single())
        End Using
        ' Only the vendor's two other addresses remain, and Billing is unchecked again.
        Assert.Equal(2, view.CurrentVendor.cVendorAddressList.Count)
        Assert.False(onFile.GetItemChecked(onFile.Items.IndexOf("Billing")))
        Assert.True(Save(root))
        ' The proxy returns the addresses as an array, hence Length. The server also has two after
        ' the save.
        Assert.Equal(2, Server(root).GetVendor(FreshWay101).VendorList(0).VendorAddressList.Length)

        ' Both contacts use the physical address: it stays.
        NavigatorClick(view, "<")
        Assert.Equal("P", view.CurrentAddress.AddressTypeCd.Trim())
        ' OK answers the refusal. The address stays because contacts use its type.
        Using boxes As New MessageBoxAnswers(DialogResult.OK)
            NavigatorClick(view, "Delete")
            Assert.Equal("The address cannot be deleted while a contact uses its address type.", boxes.Texts.Single())
        End Using
        Assert.Equal(2, view.CurrentVendor.cVendorAddressList.Count)

        ' A contact row goes after a confirmation.
        Dim grid = Find(Of DataGridView)(view, "grdContactInformation")
        ' The row is found by its first-name cell value, and its cell is made current so Remove
        ' Row acts on it.
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("grdFirstName").Value) = "Paul").Cells("grdFirstName")
        Using boxes As New MessageBoxAnswers(DialogResult.Yes)
            Find(Of Button)(view, "btnRemoveRow").PerformClick()
            Application.DoEvents()
            Assert.Equal("Are you sure you want to delete this Vendor Contact?", boxes.Texts.Single())
        End Using
        Assert.True(Save(root))
        ' After the save, the server holds a single contact.
        Assert.Equal("Gina", Server(root).GetVendor(FreshWay101).VendorList(0).VendorContactList.Single().FirstName)
        shell.Close()
    End Sub

    <Fact>
    Public Sub TheNewVendorCommandOpensANewVendorThatIsSavedAndFoundByTheSearch()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        ' Vendor Search is opened before the tool bar's New Vendor button is clicked.
        Open(Of Form)(shell, "nodeVendorSearch")
        ToolBarItem(shell, "tsbNewVendor").PerformClick()
        Application.DoEvents()
        ' The screen the command opened is found among the main workspace's controls.
        Dim view = shell.MainWorkspace.Controls.OfType(Of DemographicsView)().Single()
        Assert.True(view.CurrentVendor.isNew)
        ' A new vendor's ID is editable. After the save it is read-only, as the assertion below
        ' shows.
        Assert.False(Find(Of TextBox)(view, "txtVendorID").ReadOnly)

        Enter(view, "txtVendorID", "10008")
        Enter(view, "txtVendorName", "Test Mart")
        Enter(view, "cboLocalAgency", KentCountyWic)
        Enter(view, "txtGeneralStoreNumber", "(302) 555-1234")
        Enter(view, "txtLARetailCoordinatorPh", "(302) 555-1235")
        ' Messages compares codes only. With the vendor fields filled in, exactly one message code
        ' remains in the list.
        Assert.Equal(New String() {"29557"}, Messages(shell))

        NavigatorClick(view, "Add")
        Enter(view, "cboAddressType", "P   ")
        Enter(view, "cboAddressToUse", "V   ")
        Enter(view, "txtAddressLine1", "9 Main Street")
        ' The ZIP code's city is asked for through the chooser, which picks the given city.
        Using New ChooserAnswer("Camden")
            Enter(view, "txtZipCode", "19934")
            Validated(Find(Of TextBox)(view, "txtZipCode"))
        End Using
        Assert.Equal(New String() {"29558"}, Messages(shell))

        Find(Of Button)(view, "btnAddRow").PerformClick()
        Application.DoEvents()
        Dim grid = Find(Of DataGridView)(view, "grdContactInformation")
        SetCell(grid, "grdFirstName", "Ann")
        SetCell(grid, "grdLastName", "Lee")
        SetCell(grid, "grdContactTypeCd", "P   ")
        SetCell(grid, "grdBusinessPhoneNumber", "(302) 555-0188")
        SetCell(grid, "grdBusinessFaxNumber", String.Empty)
        SetCell(grid, "grdAddressTypeCd", "P   ")
        Assert.Equal(New String() {}, Texts(shell))
        ' The save succeeds with a primary contact on a physical address.
        Assert.True(Save(root))
        Assert.True(Find(Of TextBox)(view, "txtVendorID").ReadOnly)

        ' The search finds it by its number, whatever its status.
        Dim search = Open(Of Form)(shell, "nodeVendorSearch")
        ' The status filter and the as-of date are cleared, so the search matches the vendor
        ' whatever its status.
        Find(Of WICCheckBoxComboBox)(search, "cboStatus").SelectedValues = String.Empty
        Find(Of WICDateTimePicker)(search, "dtmStatusAsof").NullableValue = Nothing
        Find(Of TextBox)(search, "txtVendorID").Text = "10008"
        ' The search controls are never left, so each binding is written by hand to put the
        ' criteria into the search's data.
        For Each control As Control In New Control() {Find(Of Control)(search, "cboStatus"), Find(Of Control)(search, "dtmStatusAsof"), Find(Of Control)(search, "txtVendorID")}
            For Each binding As Binding In control.DataBindings
                binding.WriteValue()
            Next
        Next
        Find(Of Button)(search, "btnSearch").PerformClick()
        Application.DoEvents()
        ' Single: the search must return exactly one row, the new vendor.
        Dim row As DataGridViewRow = Find(Of DataGridView)(search, "grdSearchResults").Rows.Cast(Of DataGridViewRow)().Single()
        Assert.Equal("Test Mart", row.Cells("grdVendorName").Value)
        Assert.Equal("Camden", row.Cells("grdCity").Value)
        shell.Close()
    End Sub

    <Fact>
    Public Sub ChoosingTheLocalAgencyOfANewVendorFillsInThatAgencysCoordinator()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        Open(Of Form)(shell, "nodeVendorSearch")
        ToolBarItem(shell, "tsbNewVendor").PerformClick()
        Application.DoEvents()
        Dim view = shell.MainWorkspace.Controls.OfType(Of DemographicsView)().Single()
        Dim agency = Find(Of WICComboBox)(view, "cboLocalAgency")

        ' Picked as the user does, in the box, which is not left in between.
        agency.Focus()
        agency.SelectedValue = KentCountyWic
        Application.DoEvents()
        Assert.Equal("Dana Whitfield", Find(Of TextBox)(view, "txtRetailCoordinator").Text)
        agency.SelectedValue = NewCastleCountyWic
        Application.DoEvents()
        Assert.Equal("Luis Romero", Find(Of TextBox)(view, "txtRetailCoordinator").Text)
        ' The new vendor's LA_ID follows the last agency picked.
        Assert.Equal(NewCastleCountyWic, view.CurrentVendor.LA_ID)
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AVendorOfAnAgencyOfAnotherUserShowsItsAgencyWhichIsKeptWhenSaved()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(SunriseGrocery)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        Dim agency = Find(Of WICComboBox)(view, "cboLocalAgency")
        Assert.Equal(SussexCountyWic, agency.SelectedValue)
        ' The agency is shown by its text in the box even though the vendor's agency is not the
        ' current user's.
        Assert.Equal("03 - Sussex County WIC", agency.Text)

        Enter(view, "txtVendorAliasName", "Sunrise Georgetown")
        ' An edit elsewhere on the screen does not reset the agency selection.
        Assert.Equal(SussexCountyWic, agency.SelectedValue)
        Assert.True(Save(root))
        ' The saved vendor keeps its agency on the server.
        Assert.Equal(SussexCountyWic, Server(root).GetVendor(SunriseGrocery).VendorList(0).LA_ID)
        shell.Close()
    End Sub

    <Fact>
    Public Sub Vendor10002ShowsTheStateAndCountyOfItsZipCode()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay102)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        Assert.Equal("19803", view.CurrentAddress.ZipCode)
        ' The state and county boxes show names, filled from the loaded address's ZIP code.
        Assert.Equal("Delaware", Find(Of WICComboBox)(view, "cboState").Text)
        Assert.Equal("New Castle", Find(Of WICComboBox)(view, "cboCounty").Text)
        shell.Close()
    End Sub

    <Fact>
    Public Sub AZipCodeOfSeveralCitiesCountiesOrStatesAsksForOneAndAChooserLeftWithoutAPickKeepsTheValue()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        NavigatorClick(view, "Edit")

        ' One city is taken as it is; the county and the state are asked for, in that order.
        Using chooser As New ChooserAnswer("Montgomery", "Tennessee")
            Enter(view, "txtZipCode", "42223")
            Validated(Find(Of TextBox)(view, "txtZipCode"))
            ' Titles records each chooser's title as it is answered, which proves the order.
            Assert.Equal(New String() {"Choose County", "Choose State"}, chooser.Titles.ToArray())
        End Using
        Assert.Equal("Fort Campbell", view.CurrentAddress.City)
        Assert.Equal("Montgomery", view.CurrentAddress.CountyNm)
        ' The address stores the state's code, and the state box's SelectedValue is that code.
        Assert.Equal("TN", view.CurrentAddress.State)
        Assert.Equal("TN", Find(Of WICComboBox)(view, "cboState").SelectedValue)

        ' Cancelled, the city chooser leaves the city as it was; the county and state are filled.
        Using chooser As New ChooserAnswer(Nothing)
            Enter(view, "txtZipCode", "19702")
            Validated(Find(Of TextBox)(view, "txtZipCode"))
            Assert.Equal(New String() {"Choose City"}, chooser.Titles.ToArray())
        End Using
        ' The city chooser was cancelled, so the city keeps its earlier value, while county and
        ' state are filled from the new ZIP code.
        Assert.Equal("Fort Campbell", view.CurrentAddress.City)
        Assert.Equal("New Castle", view.CurrentAddress.CountyNm)
        Assert.Equal("DE", view.CurrentAddress.State)

        ' A pasted ZIP code that is not a number finds nothing, as an unknown one does.
        Enter(view, "txtZipCode", "1970A")
        Validated(Find(Of TextBox)(view, "txtZipCode"))
        Assert.Equal(String.Empty, view.CurrentAddress.City)
        Using New MessageBoxAnswers(DialogResult.No)
            shell.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EachRuleOfTheDemographicsShowsItsMessageAndStopsTheSave()
        Dim root As New WorkItem()
        Dim shell = StartShell(root)
        DataService(root).GetVendor(FreshWay101)
        Dim view = Open(Of DemographicsView)(shell, "nodeVendorDemographics")
        Dim vendor As cVendor = view.CurrentVendor
        Dim owner As Nullable(Of Guid) = vendor.VOwn_ID
        Dim physical As cVendorAddress = vendor.cVendorAddressList.Single(Function(a) a.AddressTypeCd.Trim() = "P")
        Dim gina As cVendorContact = vendor.cVendorContactList.Single(Function(c) c.FirstName = "Gina")
        ' The loaded vendor first validates cleanly, so each rule below starts from a valid
        ' vendor.
        Assert.True(PresenterOf(view).Validate(vendor, view.CurrentAddress))

        AssertRule(root, shell, view, "Vendor ID must be unique.", _
                   Sub() vendor.FFVendorID = 10002, Sub() vendor.FFVendorID = 10001)
        ' Differing only in case and surrounding spaces still counts as the same name, so the
        ' comparison ignores both.
        AssertRule(root, shell, view, "Alias Name cannot be the same as Vendor Name.", _
                   Sub() vendor.AliasName = " freshway MARKET #101 ", Sub() vendor.AliasName = "FreshWay Newark")
        AssertRule(root, shell, view, "Name is already used by another vendor.", _
                   Sub() vendor.AliasName = "Corner Pantry Dover", Sub() vendor.AliasName = "FreshWay Newark")
        ' The owner is restored from the value saved before the break, which may be Nothing.
        AssertRule(root, shell, view, "The owner cannot be changed while the vendor is active. Select a reason and enter the details first.", _
                   Sub() vendor.VOwn_ID = CornerPantryOwner, Sub() vendor.VOwn_ID = owner)
        AssertRule(root, shell, view, "A primary contact with a physical Contact Address is required.", _
                   Sub() gina.ContactTypeCd = "E   ", Sub() gina.ContactTypeCd = "P   ")
        ' Without a physical address the contacts' address type is not on file either.
        AssertRule(root, shell, view, "A Physical Address is required.", _
                   Sub() vendor.cVendorAddressList.Remove(physical), Sub() vendor.cVendorAddressList.Insert(0, physical), False)
        shell.Close()
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Breaks the vendor, checks that validation shows the rule's message (alone, unless told
    ''' otherwise) and that the save is refused with it, then mends the vendor again.
    ''' </summary>
    Private Shared Sub AssertRule(ByVal root As WorkItem, ByVal shell As TALMEBEX.Shell.ShellForm, ByVal view As DemographicsView, ByVal message As String, _
                                  ByVal break As Action, ByVal mend As Action, Optional ByVal alone As Boolean = True)
        Dim presenter As DemographicsPresenter = PresenterOf(view)
        ' Each rule is broken on the bound objects directly. Validate is then called on the
        ' presenter without going through the controls.
        break()
        Assert.False(presenter.Validate(view.CurrentVendor, view.CurrentAddress))
        If alone Then
            ' When alone, the message list must hold exactly this one text.
            Assert.Equal(message, Texts(shell).Single())
        Else
            Assert.Contains(message, Texts(shell))
        End If
        Using boxes As New MessageBoxAnswers(DialogResult.OK)
            ' The shell's Save must refuse. OK closes the box it shows, and the box's text must
            ' include the rule's message.
            Assert.False(Save(root))
            Assert.Contains(message, boxes.Texts.Single())
        End Using
        mend()
        ' After the mend, validation passes and the message list is empty, so Validate clears the
        ' messages from the earlier run.
        Assert.True(presenter.Validate(view.CurrentVendor, view.CurrentAddress))
        Assert.Empty(Texts(shell))
    End Sub

    Private Shared Function DataService(ByVal root As WorkItem) As IVendorManagementDataModuleServices
        ' Get with True raises an error instead of returning Nothing when the service is not
        ' registered.
        Return root.Services.Get(Of IVendorManagementDataModuleServices)(True)
    End Function

    Private Shared Function Server(ByVal root As WorkItem) As IVendorManagementProxyService
        Return root.Services.Get(Of IVendorManagementProxyService)(True)
    End Function

    ''' <summary>
    ''' The button of the shell's tool bar with this name.
    ''' </summary>
    Private Shared Function ToolBarItem(ByVal shell As Form, ByVal name As String) As ToolStripItem
        ' A depth-first walk over the control tree with an explicit stack. Tool strip items are
        ' not controls, so Controls.Find cannot reach them.
        Dim stack As New Stack(Of Control)()
        stack.Push(shell)
        While stack.Count > 0
            Dim control As Control = stack.Pop()
            Dim strip As ToolStrip = TryCast(control, ToolStrip)
            ' The first ToolStrip found that has an item of that name supplies it.
            If strip IsNot Nothing AndAlso strip.Items.ContainsKey(name) Then Return strip.Items(name)
            For Each child As Control In control.Controls
                stack.Push(child)
            Next
        End While
        ' Nothing when no tool strip in the tree has the item.
        Return Nothing
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' The search covers all descendants. The first match is taken, and a name with no match
        ' fails with an index error.
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function PresenterOf(ByVal view As DemographicsView) As DemographicsPresenter
        ' The presenter is read from the view's private _presenter field through reflection.
        Return DirectCast(GetType(DemographicsView).GetField("_presenter", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(view), DemographicsPresenter)
    End Function

    ''' <summary>
    ''' The shell's message list, the codes only.
    ''' </summary>
    Private Shared Function Messages(ByVal shell As TALMEBEX.Shell.ShellForm) As String()
        ' Each entry is taken to begin with its code followed by a space. The code is the text
        ' before the first space, so "A1 text" gives "A1".
        Return Find(Of ListBox)(shell, "lstMessages").Items.Cast(Of String)().Select(Function(m) m.Split(" "c)(0)).ToArray()
    End Function

    ''' <summary>
    ''' The shell's message list, the texts only.
    ''' </summary>
    Private Shared Function Texts(ByVal shell As TALMEBEX.Shell.ShellForm) As String()
        ' The text follows the first double space in an entry, so "A1  Field is required." gives
        ' "Field is required.".
        Return Find(Of ListBox)(shell, "lstMessages").Items.Cast(Of String)().Select(Function(m) m.Substring(m.IndexOf("  ") + 2)).ToArray()
    End Function

    Private Shared Sub NavigatorClick(ByVal view As DemographicsView, ByVal text As String)
        ' The navigator button is chosen by its caption, and exactly one must match. DoEvents then
        ' lets the click's effects run.
        Find(Of NavigatorUserControl)(view, "AddressNavigator").baseNavigator.Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = text).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the control's value and leaves it, so its binding writes the value to the record.
    ''' </summary>
    Private Shared Sub Enter(ByVal view As Form, ByVal name As String, ByVal value As Object)
        Dim control As Control = Find(Of Control)(view, name)
        ' Combos are set through SelectedValue, so value-bound combos take the key rather than a
        ' display text.
        If TypeOf control Is ComboBox Then
            DirectCast(control, ComboBox).SelectedValue = value
        Else
            control.Text = CStr(value)
        End If
        ' The focus never leaves the control, so each binding is written by hand to push the value
        ' into the record.
        For Each binding As Binding In control.DataBindings
            binding.WriteValue()
        Next
        Application.DoEvents()
    End Sub

    Private Shared Sub Validated(ByVal control As Control)
        ' OnValidated is protected, so reflection raises the Validated event. This runs handlers
        ' that the test's direct Text assignment does not trigger.
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Types (or picks) the value in the current row's cell of the column and ends the edit.
    ''' </summary>
    Private Shared Sub SetCell(ByVal grid As DataGridView, ByVal columnName As String, ByVal value As Object)
        ' The column's cell in the current row becomes current and is opened with its text
        ' selected.
        grid.CurrentCell = grid.CurrentRow.Cells(columnName)
        grid.BeginEdit(True)
        Dim editor As Control = grid.EditingControl
        ' Combo editors are set by SelectedValue, so padded codes must be given exactly. Other
        ' editors are set by Text.
        If TypeOf editor Is ComboBox Then
            DirectCast(editor, ComboBox).SelectedValue = value
        Else
            editor.Text = CStr(value)
        End If
        ' EndEdit commits the editor's value to the cell and its bound contact.
        grid.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The shell's Save; True when the screen saved.
    ''' </summary>
    Private Shared Function Save(ByVal root As WorkItem) As Boolean
        ' The flag starts False. A screen handling the topic sets Data to True when it saves, so
        ' False also results when nothing handles it.
        Dim e As New EventArgs(Of Boolean)(False)
        ' Fired with global scope, so subscribers in any work item under the root receive it.
        root.EventTopics("Save").Fire(Nothing, e, root, PublicationScope.Global)
        Application.DoEvents()
        Return e.Data
    End Function

    ''' <summary>
    ''' Answers the choosers shown while it is in use, in order: picks the item shown with the text
    ''' given, or cancels for Nothing; keeps the choosers' titles.
    ''' </summary>
    Private Class ChooserAnswer
        Implements IDisposable

        ''' <summary>
        ''' Titles of the choosers answered, in the order they appeared.
        ''' </summary>
        Public ReadOnly Titles As New List(Of String)
        Private ReadOnly _answers As Queue(Of String)
        ''' <summary>
        ''' A Windows Forms timer still ticks while a chooser's modal loop runs, which lets it
        ''' answer the chooser from the same thread.
        ''' </summary>
        Private ReadOnly _timer As New Timer()

        Public Sub New(ByVal ParamArray answers As String())
            ' A null answers array (from passing a lone Nothing) becomes a single Nothing, meaning
            ' cancel once.
            _answers = New Queue(Of String)(If(answers, New String() {Nothing}))
            _timer.Interval = 50
            AddHandler _timer.Tick, AddressOf OnTick
            _timer.Start()
        End Sub

        Private Sub OnTick(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The open forms are copied to a list first, because clicking OK or Cancel closes the
            ' dialog and changes OpenForms during the loop.
            For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                Dim found As Control() = dialog.Controls.Find("lstChoices", True)
                ' Any open form containing an lstChoices control is treated as a chooser.
                If found.Length = 0 Then Continue For
                Titles.Add(dialog.Text)
                ' Once the queue is empty, each further chooser is cancelled.
                Dim answer As String = If(_answers.Count > 0, _answers.Dequeue(), Nothing)
                If answer Is Nothing Then
                    DirectCast(dialog.Controls.Find("btnCancel", True)(0), Button).PerformClick()
                Else
                    Dim list As ListBox = DirectCast(found(0), ListBox)
                    ' The item whose shown text equals the answer is selected. First fails if no
                    ' item has that text.
                    list.SelectedIndex = Enumerable.Range(0, list.Items.Count).First(Function(i) list.GetItemText(list.Items(i)) = answer)
                    DirectCast(dialog.Controls.Find("btnOK", True)(0), Button).PerformClick()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The timer is stopped so that choosers shown after the block are no longer answered.
            _timer.Stop()
            _timer.Dispose()
        End Sub

    End Class

#End Region

End Class
