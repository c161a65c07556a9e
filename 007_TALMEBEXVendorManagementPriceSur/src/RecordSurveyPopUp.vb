' Hosts a form, placed inside another window, where one survey vendor's product prices are entered
' in a filtered grid, and prints a comparison of those prices against peer group prices. The
' presenter injected through Presenter drives setup. PrepareControls wraps the context's vendor in
' a one-item list bound to bsSurveyVendor, and chains bsSurveyProduct to that vendor's
' FilteredSurveyProductList so the grid follows it. Grid edits, vendor changes and closing all
' call the presenter's Validate and set the grid's RowValid flag, and the form may close only when
' Validate reports NewWithValue. The nested PriceCompareReport turns the filtered products into an
' off-screen DataGridView of formatted strings and pages it through a PrintDocument, 24 rows at a
' time.
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.IO

Imports Microsoft.Practices.ObjectBuilder

Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Layout.Views
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.ComboList
Imports TALMEBEX.Infrastructure.Control

Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.Interface.BusinessEntities

Imports TALMEBEX.VMViewModule

Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.UIOutputImageController.Interface.BusinessEntities

Partial Public Class RecordSurveyPopUp
    Implements IRecordSurveyPopup

#Region "Class-level Fields"
    ''' <summary>
    ''' Set once through the Presenter property; nearly every method below dereferences it, so the
    ''' view cannot load, validate or close before injection.
    ''' </summary>
    Private _presenter As RecordSurveyPopupPresenter
#End Region

    Public Sub New()
        ' TopLevel must be False before a form can be placed inside another control; OnLoad then
        ' reaches the hosting window through ParentForm.
        Me.TopLevel = False
        Me.InitializeComponent()
    End Sub


#Region "Private Properties"
    ''' <summary>
    ''' Returns Nothing when bsSurveyProduct has no current item, for example when the category
    ''' filter leaves no rows.
    ''' </summary>
    Private ReadOnly Property CurrentSurveyProduct() As cSurveyProduct
        Get
            Return DirectCast(bsSurveyProduct.Current, cSurveyProduct)
        End Get
    End Property

    ''' <summary>
    ''' Once PrepareBindingSources has run, bsSurveyVendor holds a one-item list, so this returns
    ''' the context's survey vendor; it reads bsSurveyVendor and so cannot be used after
    ''' PrepareToClose sets that field to Nothing.
    ''' </summary>
    Private ReadOnly Property CurrentSurveyVendor() As cSurveyVendor
        Get
            Return DirectCast(bsSurveyVendor.Current, cSurveyVendor)
        End Get
    End Property
#End Region


#Region "Private Methods"
    ''' <summary>
    ''' Finds the latest modified date and user among the survey products and the survey vendor.
    ''' </summary>
    Private Function GetLastModifiedValues() As IDictionary
        ' Starting from an empty user and DateTime.MinValue lets any real modification date win
        ' the first comparison.
        Dim user As String = String.Empty
        Dim modified As DateTime = DateTime.MinValue

        ' Find the last modified date and user of the variable products.
        For Each product As cSurveyProduct In Me.bsSurveyProduct
            ' The comparison is strict, so on a tie the earlier entry keeps the slot; products are
            ' scanned before the vendor, so the vendor wins only when it is strictly newer than
            ' every qualifying product.
            If product.ModifyDt > modified Then
                ' An entry with no user name is skipped even when it is the newest, so the date
                ' and user returned always come from the same record.
                If Not product.ModifiedUserName Is Nothing Then
                    modified = product.ModifyDt
                    user = product.ModifiedUserName
                End If
            End If
        Next product

        ' Find the last modified date and user of the survey vendor.
        For Each vendor As cSurveyVendor In Me.bsSurveyVendor
            If vendor.ModifyDt > modified Then
                If Not vendor.ModifiedUserName Is Nothing Then
                    modified = vendor.ModifyDt
                    user = vendor.ModifiedUserName
                End If
            End If
        Next vendor

        ' Build the hash table to be displayed.
        Dim values As New Hashtable
        ' Both keys are always added with non-null strings, User possibly empty, which is what
        ' PopulateLatestLabels checks for before filling its labels.
        values.Add("User", user)
        ' MinValue here means no record qualified, and the Date entry is then an empty string;
        ' otherwise, for example, a product modified after the vendor supplies both its user name
        ' and its date formatted month/day/year.
        If modified > DateTime.MinValue Then
            values.Add("Date", modified.ToString("MM/dd/yyyy"))
        Else
            values.Add("Date", String.Empty)
        End If

        Return values
    End Function

    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        ' Push changes back to the BE objects.
        _presenter.Context.SurveyVendor = CurrentSurveyVendor
        ' The vendor is stored on the context before the write-back so the presenter works on the
        ' grid's current vendor object; the same vendor is then passed to UpdateSurveyProducts.
        _presenter.WriteCurrentValueToSource()

        ' Reflect the changes on the surveyProducts.
        _presenter.UpdateSurveyProducts(CurrentSurveyVendor)

        ' Close raises OnClosing, which may still cancel; the write-back above has already
        ' happened by then, so a cancelled close does not undo it.
        Me.Close()
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Validate the currently selected surveyProduct.
            Dim surveyProduct As cSurveyProduct = Nothing
            ' A RowEditing of -1 takes the product from the current row, and EndEdit commits any
            ' pending cell edit before Validate runs; any other value is used as an index into
            ' Rows.
            If (Me.grdSurveyProduct.RowEditing = -1) Then
                If Not Me.grdSurveyProduct.CurrentRow Is Nothing Then
                    If Not Me.grdSurveyProduct.CurrentRow.DataBoundItem Is Nothing Then
                        surveyProduct = DirectCast(Me.grdSurveyProduct.CurrentRow.DataBoundItem, cSurveyProduct)
                    End If
                End If

                Me.grdSurveyProduct.EndEdit()
            Else
                ' Get the edited surveyProduct from the row being edited.
                surveyProduct = DirectCast(Me.grdSurveyProduct.Rows(Me.grdSurveyProduct.RowEditing).DataBoundItem, cSurveyProduct)
            End If
            ' Validate returns a Byte compared against eValidValues; only NewWithValue lets the
            ' form close below, while ChangesHaveBeenMade marks the row valid yet still cancels
            ' the close.
            Dim valid As Byte = Me._presenter.Validate(Me.CurrentSurveyVendor, surveyProduct)

            ' Only toggle disable if current cell is located in row being validated.
            Dim M As DataGridViewCell
            'Sometimes the current cell is null while the current cell index is
            '0 because the row is null. When the timing is right, entering a bogus
            'value in the price cell then causes an ArgumentOutOfRangeException
            '("Index was out of range. Must be non-negative and less than the size of the collection.").
            M = Me.grdSurveyProduct.CurrentCell
            ' The M check guards the read of CurrentCell.RowIndex; when the row being edited is
            ' not the current cell's row, RowValid is left unchanged.
            If (Me.grdSurveyProduct.RowEditing = -1) OrElse _
            ((M IsNot Nothing) AndAlso (Me.grdSurveyProduct.RowEditing = Me.grdSurveyProduct.CurrentCell.RowIndex)) Then

                ' ===== SPECIAL CASE: ALL SURVEY PRODUCTS MUST HAVE A NON-NULL PRICE =====
                If valid = eValidValues.NewWithValue OrElse valid = eValidValues.ChangesHaveBeenMade Then
                    Me.grdSurveyProduct.RowValid = True
                Else
                    Me.grdSurveyProduct.RowValid = False
                End If
            End If

            ' Validation passes.
            If (valid = eValidValues.NewWithValue) Then
                ' Reset nonCVVResponse to zero.
                Me.CurrentSurveyVendor.NonCVVProductResponses = 0

                ' Set the responses.
                For Each product As cSurveyProduct In Me.CurrentSurveyVendor.cSurveyProductList
                    ' Set the nonCVVResponse.
                    If product.PriceAmt IsNot Nothing Then
                        ' The count is rebuilt from the vendor's full cSurveyProductList, not the
                        ' filtered rows in the grid: a product counts only when it has a price and
                        ' its cvv is set to False. For example, three priced products with cvv
                        ' False, True and Nothing give 1.
                        If Not product.cvv Is Nothing Then

                            If (product.cvv.Value = False) Then
                                Me.CurrentSurveyVendor.NonCVVProductResponses = Me.CurrentSurveyVendor.NonCVVProductResponses + 1
                            End If
                        End If
                    End If
                Next product

                ' Update the workItem so the current control is disposed.
                Me._presenter.OnCloseView()

                ' Do not close when the grid has no rowProducts displayed, otherwise
                ' changes made to the records in the Survey Info (1st) tab will be
                ' lost. This can happen when no price is entered for any of the
                ' displayed rows and the checkbox "Update all associated chains in
                ' this survey" is checked.
                If (Me.grdSurveyProduct.Rows.Count = 0) Then
                    ' OnCloseView has already run at this point, so it runs even when the close is
                    ' then cancelled for an empty grid.
                    e.Cancel = True
                End If
                ' Do not allow close when validation DOES NOT pass.
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            ' Any exception raised while picking or validating the product, such as an
            ' out-of-range RowEditing index, keeps the form open instead of propagating.
            e.Cancel = True
        End Try
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        'Turning off the Maximize or Close button of the popup window.
        Me.ParentForm.ControlBox = False

        ' Make the presenter initialize its instance variables NOW before market methods are called.
        Me._presenter.OnViewReady()

        ' The base OnLoad runs after OnViewReady. The global read-only flag is applied next, and
        ' Setsecurity in OnShown runs later and can override it in either direction.
        MyBase.OnLoad(e)

        If TALMEBEX.VMViewModule.Constants.Presenter.IsReadOnly Then
            Me.MakeReadOnly(True)
        End If
    End Sub
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' Security is applied on Shown, after Load, so the unit access returned for the vendor's
        ' LaGuid decides editability last.
        Setsecurity()
    End Sub

    Private Sub Setsecurity()
        Dim MyUnitAaccess As IUnitAccess = Nothing
        ' Without a current vendor nothing changes. When an access object comes back, editing
        ' follows CanEdit; when none does, only the grid's ReadOnly is cleared and the Enabled
        ' states set earlier stay as they are.
        If Not CurrentSurveyVendor Is Nothing Then
            MyUnitAaccess = _presenter.Setsecurity(CurrentSurveyVendor.LaGuid)
            If Not MyUnitAaccess Is Nothing Then
                Me.MakeReadOnly(Not MyUnitAaccess.CanEdit)
            Else
                grdSurveyProduct.ReadOnly = False
            End If
        End If
    End Sub


    Private Sub OnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' MayPrint gates the whole report; the peer group number is checked next because the
        ' report header is built from it.
        If Me._presenter.MayPrint() Then

            If String.IsNullOrEmpty(CurrentSurveyVendor.PeerGroupNumberAsString) Then
                MessageBox.Show("May not print report for vendor whose Peer Group Number is not assigned.", "Vendor Price Survey Comparison", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim Report As New PriceCompareReport
            Report.Data = Me.CurrentSurveyVendor.FilteredSurveyProductList
            For Each MyData As cSurveyProduct In Report.Data
                ' Products lacking DetailProductPG but having a ContainerPeerGroup get it fetched
                ' from the context by DP_ID and PG_ID and assigned onto the product; products with
                ' neither keep Nothing and print with a zero peer group price.
                If (MyData.DetailProductPG Is Nothing) AndAlso (MyData.ContainerPeerGroup IsNot Nothing) Then

                    Dim id As Guid = MyData.DP_ID
                    Dim PG_ID As Guid = MyData.PG_ID
                    MyData.DetailProductPG = Me._presenter.Context.GetDetailProductPG(id, PG_ID)


                End If
            Next

            Report.PeerGroupNumber = "Peer Group " & CurrentSurveyVendor.PeerGroupNumberAsString
            Report.VendorName = Me.CurrentSurveyVendor.PaddedFFVendorID & " " & Me.CurrentSurveyVendor.VendorName
            ' WorkItem must be set before PrintUiOutput, because the report loads its header and
            ' footer images through a service on it.
            Report.WorkItem = Me._presenter.WorkItem
            Report.PrintUiOutput()
        Else
            MessageBox.Show("May not print report until all errors are resolved.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub grdSurveyProduct_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles grdSurveyProduct.CellValidating
        If (e.ColumnIndex = Me.grdPrice.Index) Then
            If Not (Me.grdSurveyProduct.EditingControl Is Nothing) Then
                ' Cancelling keeps the cursor in the price cell. Text that is non-empty after
                ' trimming and not numeric is rejected: "abc" is held back, "12.5" passes, and an
                ' all-blank entry is allowed so a price can be cleared.
                e.Cancel = (Not (IsNumeric(Me.grdSurveyProduct.EditingControl.Text.ToUpper)) And Me.grdSurveyProduct.EditingControl.Text.Trim.Length <> 0)
            End If
        End If
    End Sub
    Private Sub OnSurveyGridCellShowControl(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdSurveyProduct.EditingControlShowing
        If Not (Me.grdSurveyProduct.EditingControl Is Nothing) Then
            ' The grid reuses its TextBox editing control across text columns, so the accepted
            ' input is reset each time a cell enters edit mode: price cells get numeric input with
            ' an integer length of 4 through extbase, and all other cells get alpha.
            If (TypeOf Me.grdSurveyProduct.EditingControl Is TextBox) Then
                Dim tb As TextBox = DirectCast(Me.grdSurveyProduct.EditingControl, TextBox)
                ' ===== SPECIAL CASE: PRICE CELL IS TYPE DECIMAL WITH PRECISION OF 4 AND SCALE OF 2 =====
                If (Me.grdSurveyProduct.CurrentCell.ColumnIndex = Me.grdPrice.Index) Then
                    extbase.SetValueType(tb, AcceptedType.ToNumber)
                    extbase.SetIntegerLength(tb, 4)
                Else
                    extbase.SetValueType(tb, AcceptedType.alpha)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles the list changed event for the survey products, and sets the row valid flag
    ''' of the grid based on whether the current row is OK to edit.
    ''' </summary>
    ''' <param name="sender">The object which initiated the event.</param>
    ''' <param name="e">The arguments object containing info about which row was the subject of the event.</param>
    Private Sub OnSurveyProduct_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsSurveyProduct.ListChanged
        ' Only ItemChanged triggers validation; adds, removes and resets of the product list leave
        ' RowValid and the category filter alone.
        If (e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged) Then
            ' Validate the currently selected surveyProduct.
            Dim surveyProduct As cSurveyProduct = Nothing
            If (Me.grdSurveyProduct.RowEditing = -1) Then
                If Not Me.grdSurveyProduct.CurrentRow Is Nothing Then
                    If Not Me.grdSurveyProduct.CurrentRow.DataBoundItem Is Nothing Then
                        surveyProduct = DirectCast(Me.grdSurveyProduct.CurrentRow.DataBoundItem, cSurveyProduct)
                    End If
                End If
            Else
                ' Get the edited surveyProduct from the row being edited.
                surveyProduct = DirectCast(Me.grdSurveyProduct.Rows(Me.grdSurveyProduct.RowEditing).DataBoundItem, cSurveyProduct)
            End If
            Dim valid As Byte = Me._presenter.Validate(Me.CurrentSurveyVendor, surveyProduct)

            ' Only toggle disable if current cell is located in row being validated.
            Dim MyCell As DataGridViewCell = Me.grdSurveyProduct.CurrentCell


            If (Me.grdSurveyProduct.RowEditing = -1) OrElse _
            ((MyCell IsNot Nothing) AndAlso (Me.grdSurveyProduct.RowEditing = Me.grdSurveyProduct.CurrentCell.RowIndex)) Then
                ' ===== SPECIAL CASE: ALL SURVEY PRODUCTS MUST HAVE A NON-NULL PRICE =====
                If valid = eValidValues.NewWithValue OrElse valid = eValidValues.ChangesHaveBeenMade Then

                    Me.grdSurveyProduct.RowValid = True
                Else
                    Me.grdSurveyProduct.RowValid = False
                End If
                ' The category filter is enabled only while the row is valid, and it is touched
                ' only when RowValid itself was recomputed above.
                Me.cboCategory.Enabled = Me.grdSurveyProduct.RowValid
            End If
        End If
    End Sub
    Private Sub OnSurveyVendor_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsSurveyVendor.CurrentItemChanged

        ' Validate the currently selected surveyProduct.
        Dim surveyProduct As cSurveyProduct = Nothing
        If (Me.grdSurveyProduct.RowEditing = -1) Then
            If Not Me.grdSurveyProduct.CurrentRow Is Nothing Then
                If Not Me.grdSurveyProduct.CurrentRow.DataBoundItem Is Nothing Then
                    surveyProduct = DirectCast(Me.grdSurveyProduct.CurrentRow.DataBoundItem, cSurveyProduct)
                End If
            End If
        Else
            ' Get the edited surveyProduct from the row being edited.
            surveyProduct = DirectCast(Me.grdSurveyProduct.Rows(Me.grdSurveyProduct.RowEditing).DataBoundItem, cSurveyProduct)
        End If
        ' Runs the same validation as the list-change handler whenever the vendor's current item
        ' changes, but leaves the Enabled state of cboCategory as it was.
        Dim valid As Byte = Me._presenter.Validate(Me.CurrentSurveyVendor, surveyProduct)

        ' Only toggle disable if current cell is located in row being validated.
        Dim MyCell As DataGridViewCell = Me.grdSurveyProduct.CurrentCell


        If (Me.grdSurveyProduct.RowEditing = -1) OrElse _
        ((MyCell IsNot Nothing) AndAlso (Me.grdSurveyProduct.RowEditing = Me.grdSurveyProduct.CurrentCell.RowIndex)) Then
            ' ===== SPECIAL CASE: ALL SURVEY PRODUCTS MUST HAVE A NON-NULL PRICE =====
            If valid = eValidValues.NewWithValue OrElse valid = eValidValues.ChangesHaveBeenMade Then

                Me.grdSurveyProduct.RowValid = True
            Else
                Me.grdSurveyProduct.RowValid = False
            End If

        End If
    End Sub
    Private Sub PrepareBindingSources()

        Dim MySurveyVendor As cSurveyVendor = Me._presenter.Context.SurveyVendor
        Dim MySurvey As cPriceSurvey = Me._presenter.Context.PriceSurvey

        ' The vendor is wrapped in a one-item ClientList so bsSurveyVendor has a list whose
        ' current item is that vendor; PrepareGrid later chains bsSurveyProduct onto it.
        Dim MyList As New ClientList(Of cSurveyVendor)
        MyList.Add(MySurveyVendor)
        Me.bsSurveyVendor.DataSource = MyList

        ' Has to be called afterwards.
        Me._presenter.InitializeSurveyProducts()
    End Sub
    ''' <summary>
    ''' Populates the displayed labels with latest modified date and user login
    ''' of the survey being edited.
    ''' </summary>
    ''' <param name="values">The hashtable of shown values.</param>
    Private Sub PopulateLatestLabels(ByVal values As Hashtable)
        ' The labels change only when both keys hold values; GetLastModifiedValues always supplies
        ' both, so on that path both labels are set, even to empty text.
        If Not (IsNothing(values)) Then
            If Not (IsNothing(values("User"))) Then
                If Not (IsNothing(values("Date"))) Then
                    Me.lblModifiedDate.Text = values("Date").ToString
                    Me.lblModifiedUser.Text = values("User").ToString
                End If
            End If
        End If
    End Sub

    Private Sub PrepareCboCategory()
        With Me.cboCategory
            ' MyList and MyActiveList receive two GetFoodCategories results that differ only in
            ' the first argument. The ID value must be a Guid, because FilterSurveyProducts casts
            ' SelectedValue with DirectCast.
            .MyList = Me._presenter.GetFoodCategories(False, True)
            .MyActiveList = Me._presenter.GetFoodCategories(True, True)
            .DisplayMember = "CategoryDisplayNumberAndName"
            .ValueMember = "ID"
        End With
    End Sub
    Private Sub PrepareControlBindings()
        ' Set the formatted received date field.
        dtmReceivedDate.DataBindings.Add(New WicBinding("NullableValue", Me.bsSurveyVendor, "ReceivedDt", True, DataSourceUpdateMode.Never))
        ' Set the formatted entered date field.
        dtmEnteredDate.DataBindings.Add(New WicBinding("NullableValue", Me.bsSurveyVendor, "Completeddt", True, DataSourceUpdateMode.Never))

        ' Vendor and agency labels are copied once rather than bound, so they do not follow later
        ' changes to the vendor; this needs bsSurveyVendor populated first.
        Me.lblVendorName.Text = Me.CurrentSurveyVendor.PaddedFFVendorID & " " & Me.CurrentSurveyVendor.VendorName
        Me.lblLocalAgencyName.Text = Me.CurrentSurveyVendor.LaName

        ' This binding keeps the default update mode, so toggling the checkbox writes
        ' UpdateAssociatedChainVendors on the vendor.
        Me.chkUpdatedAllAssociatedChains.DataBindings.Add(New WicBinding("Checked", Me.bsSurveyVendor, "UpdateAssociatedChainVendors"))
    End Sub
    Private Sub IRecordSurveyPopup_PrepareControls() Implements IRecordSurveyPopup.PrepareControls
        ' Order matters: the binding sources must exist before the control bindings read
        ' CurrentSurveyVendor, and PrepareGrid binds bsSurveyProduct, which GetLastModifiedValues
        ' then enumerates to fill the labels.
        Me.PrepareBindingSources()
        Me.PrepareControlBindings()

        Me.PrepareCboCategory()
        Me.PrepareGrid()
        Me.PopulateLatestLabels(Me.GetLastModifiedValues)
        ' Print is offered only when IsEbtFoodDelivery is true.
        Me.btnPrint.Visible = Me._presenter.IsEbtFoodDelivery()


        ' The chain checkbox is enabled only for a vendor with a non-empty Chain_ID; MakeReadOnly
        ' applies the same rule when unlocking.
        Me.chkUpdatedAllAssociatedChains.Enabled = (Not (Me.CurrentSurveyVendor) Is Nothing) AndAlso (Me.CurrentSurveyVendor.Chain_ID <> Guid.Empty)

    End Sub
    Private Sub IRecordSurveyPopup_DisplayStatus(ByVal text As String) Implements IRecordSurveyPopup.DisplayStatus
        Me.lblBaseStatus.Text = text
    End Sub
    Private Sub IRecordSurveyPopup_PrepareToClose() Implements IRecordSurveyPopup.PrepareToClose
        If (Me.bsSurveyProduct IsNot Nothing) Then
            ' Turning off change events and setting these WithEvents fields to Nothing detaches
            ' the ListChanged and CurrentItemChanged handlers, so no validation runs during
            ' teardown. After this, CurrentSurveyProduct and CurrentSurveyVendor would dereference
            ' Nothing, so no code that reads them may run afterwards.
            Me.bsSurveyProduct.RaiseListChangedEvents = False
            Me.bsSurveyProduct = Nothing
        End If

        If (Me.bsSurveyVendor IsNot Nothing) Then
            Me.bsSurveyVendor.RaiseListChangedEvents = False
            Me.bsSurveyVendor = Nothing
        End If
    End Sub

    Private Sub PrepareGrid()
        ' Do not allow adds or deletes.
        Me.grdSurveyProduct.AllowUserToAddRows = False
        Me.grdSurveyProduct.AllowUserToDeleteRows = False

        ' A cell opens for editing only on a keystroke or F2, not merely by being selected.
        Me.grdSurveyProduct.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        ' ===== SPECIAL CASE: SURVEY PRODUCT QTY AND UOM ARE HIDDEN FOR EBT FOOD DELIVERY =====
        With Me.grdQty
            .DataPropertyName = "Quantity"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Width = 60
            ' #,###.# shows thousands separators and at most one decimal, so 1234.56 displays as
            ' 1,234.6.
            .DefaultCellStyle.Format = "#,###.#"
            ' For EBT food delivery, the hidden Qty (60) and Uom (70) columns free 130 pixels,
            ' which the wider description (+75) and category (+55) columns take up.
            .Visible = Not Me._presenter.IsEbtFoodDelivery()
        End With
        ' ===== SPECIAL CASE: CONTAINER SIZE CODE DROPDOWN NEVER SHOWS ANYTHING =====
        With Me.grdUom
            .DataPropertyName = "ContainerSizeCd"
            .Width = 70
            .DataSource = Me._presenter.SizeContainerCodes(False, True)
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
            ' With DisplayStyle Nothing, no dropdown button is drawn in these cells.
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            .Visible = Not Me._presenter.IsEbtFoodDelivery()
        End With

        With Me.grdDescription
            .DataPropertyName = "Description"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 200
            ' ===== SPECIAL CASE: NO QTY OR UOM FOR EBT FOOD DELIVERY SO INCREASE WIDTH OF DESCRIPTION =====
            If Me._presenter.IsEbtFoodDelivery() Then
                .Width = 275
            End If
        End With

        With Me.grdUpc
            .DataPropertyName = "UPC"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 120
        End With

        With Me.grdCategory
            .DataPropertyName = "Category"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 100
            ' ===== SPECIAL CASE: NO QTY OR UOM FOR EBT FOOD DELIVERY SO INCREASE WIDTH OF CATEGORY =====
            If Me._presenter.IsEbtFoodDelivery() Then
                .Width = 155
            End If
        End With

        With Me.grdPrice
            .DataPropertyName = "Price"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        With Me.grdModified
            .DataPropertyName = "ModifyDt"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Format = "MM/dd/yyyy"
        End With

        With Me.grdExternal
            .DataPropertyName = "ExternalString"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Dim MyUnitAccess = TALMEBEX.VMViewModule.Constants.Presenter.UnitAccess

        Me.grdSurveyProduct.SetGridStyle()
        ' bsSurveyProduct is chained to bsSurveyVendor with FilteredSurveyProductList as its
        ' DataMember, so the grid lists the current vendor's filtered products; the grid is bound
        ' last, after all its columns are configured.
        Me.bsSurveyProduct.DataSource = Me.bsSurveyVendor
        Me.bsSurveyProduct.DataMember = "FilteredSurveyProductList"
        Me.grdSurveyProduct.DataSource = Me.bsSurveyProduct
    End Sub

    Private Sub FilterSurveyProducts()
        ' Guid.Empty is passed to the presenter when no category is selected.
        Dim MydefaultSelectedcboCategory As Guid = Guid.Empty
        If Me.cboCategory.SelectedValue IsNot Nothing Then
            MydefaultSelectedcboCategory = DirectCast(Me.cboCategory.SelectedValue, Guid)
        End If

        Me._presenter.FIlterSurveyProducts(Me.CurrentSurveyVendor, MydefaultSelectedcboCategory)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' CreateNew has ObjectBuilder build a fresh presenter for this view and inject it here; the
    ''' setter also points the presenter's View back at this form.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As RecordSurveyPopupPresenter
        Set(ByVal value As RecordSurveyPopupPresenter)
            Me._presenter = value
            Me._presenter.View = Me
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' True disables the dates, the chain checkbox and the grid and drops them from the tab order,
    ''' while cboCategory and the buttons stay usable. False unlocks them, but the chain checkbox
    ''' still needs a vendor with a non-empty Chain_ID.
    ''' </summary>
    Private Sub MakeReadOnly(ByVal value As Boolean)
        Me.dtmReceivedDate.TabStop = Not value
        Me.dtmReceivedDate.Enabled = Not value

        Me.dtmEnteredDate.TabStop = Not value
        Me.dtmEnteredDate.Enabled = Not value

        Me.chkUpdatedAllAssociatedChains.TabStop = Not value
        Me.chkUpdatedAllAssociatedChains.Enabled = Not value AndAlso (Not (Me.CurrentSurveyVendor) Is Nothing) AndAlso (Me.CurrentSurveyVendor.Chain_ID <> Guid.Empty)

        Me.grdSurveyProduct.TabStop = Not value
        Me.grdSurveyProduct.Enabled = Not value
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub onFilterSelected(ByVal sender As Object, ByVal e As EventArgs) Handles cboCategory.SelectionChangeCommitted
        Me.FilterSurveyProducts()
        ' Refreshing the CurrencyManager makes the grid re-read the vendor's filtered list after
        ' the presenter has refiltered it.
        Me.bsSurveyProduct.CurrencyManager.Refresh()
    End Sub
#End Region

#Region "Private Class - PriceCompareReport"
    ''' <summary>
    ''' The caller sets Data, PeerGroupNumber, VendorName and WorkItem, then calls PrintUiOutput,
    ''' which fills _grid in PrepareData and starts the PrintDocument. BeginPrint resets paging, and
    ''' each PrintPage draws the header, the footer, the column titles and up to _nRowsPerPage rows.
    ''' </summary>
    Friend Class PriceCompareReport
        Friend Data As ClientList(Of cSurveyProduct)
        Private _footerImage As cUIOutputImage
        Private _headerImage As cUIOutputImage
        Private WithEvents _printDocument As New PrintDocument
        ''' <summary>
        ''' Index of the next _grid row to print; it persists between PrintPage calls so each page
        ''' continues where the last one stopped, and as a Short it counts up to 32,767.
        ''' </summary>
        Private _nRowPos As Short
        ''' <summary>
        ''' Set in BeginPrint from the row count; PrintPage compares the page counter against it to
        ''' decide HasMorePages.
        ''' </summary>
        Private _totalNoOfPages As Double = 1
        ''' <summary>
        ''' Rows printed per page, and also the divisor for the page count in BeginPrint.
        ''' </summary>
        Private _nRowsPerPage As Short = 24
        Private _iCurrentPage As Integer = 1
        ''' <summary>
        ''' Off-screen grid built by PrepareData and used only as a table of formatted strings; it
        ''' is never shown.
        ''' </summary>
        Private _grid As DataGridView

        ''' <summary>
        ''' Placeholder texts that the caller replaces before printing.
        ''' </summary>
        Friend PeerGroupNumber As String = "Peer group number"
        Friend VendorName As String = "Vendor name"
        Friend WorkItem As Microsoft.Practices.CompositeUI.WorkItem

        Private Sub BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _printDocument.BeginPrint
            ' Both counters are reset because PrintPage advances them from page to page.
            _nRowPos = 0
            _iCurrentPage = 1
            ' Page count is rows, less the grid's empty new row that is not printed, divided by
            ' _nRowsPerPage, rounded up. For example, 50 rows at 24
            ' per page gives 3 pages. An empty grid would give 0, so it is raised to 1 below so
            ' the footer never reads "of 0".
            _totalNoOfPages = Convert.ToInt32(Math.Ceiling(Convert.ToDouble(_grid.Rows.Count - 1) / _nRowsPerPage))
            If _totalNoOfPages = 0 Then _totalNoOfPages = 1
        End Sub
        ''' <summary>
        ''' The shorter overloads default to no left offset and right (Far) alignment.
        ''' </summary>
        Private Sub DrawBodyText(ByVal nStart As Integer, ByVal nWidth As Short, ByVal nTop As Short, ByVal CellValue As String, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Call DrawBodyText(nStart, nWidth, nTop, CellValue, e, 0)
        End Sub
        Private Sub DrawBodyText(ByVal nStart As Integer, ByVal nWidth As Short, ByVal nTop As Short,
                                     ByVal CellValue As String, ByVal e As System.Drawing.Printing.PrintPageEventArgs,
                                     ByVal leftOffset As Short)
            Call DrawBodyText(nStart, nWidth, nTop, CellValue, e, leftOffset, StringAlignment.Far)
        End Sub
        Private Sub DrawBodyText(ByVal nStart As Integer, ByVal nWidth As Short, ByVal nTop As Short,
                                     ByVal CellValue As String, ByVal e As System.Drawing.Printing.PrintPageEventArgs,
                                     ByVal leftOffset As Short, ByVal alignment As StringAlignment)
            Dim nHeight As Short = 20

            Dim MyFont As New Font("Arial", 7)
            Dim MyBrush As New SolidBrush(Color.Black)
            ' The cell rectangle is shifted left by leftOffset: for VendorPrice, nStart 375 with
            ' an offset of 20 draws into x 355 to 425.
            Dim MyRectangleF As New System.Drawing.RectangleF(nStart - leftOffset, nTop, nWidth, nHeight)
            Dim MyStringFormat As New StringFormat

            MyStringFormat.Alignment = alignment
            ' NoWrap with word-ellipsis trimming keeps each value on one 20-unit line and cuts
            ' overlong text with an ellipsis.
            MyStringFormat.Trimming = StringTrimming.EllipsisWord
            MyStringFormat.FormatFlags = StringFormatFlags.NoWrap

            ' Empty cells arrive as Nothing and print as blank.
            If (CellValue Is Nothing) Then
                CellValue = String.Empty
            End If
            e.Graphics.DrawString(CellValue.ToString(), MyFont, MyBrush, MyRectangleF, MyStringFormat)
            MyStringFormat.Dispose()
            MyBrush.Dispose()
            MyFont.Dispose()
        End Sub
        Private Sub DrawFooter(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal iCurrentPage As Integer)
            Call DrawFooterImage(e)
            Call DrawFooterPages(e, iCurrentPage)
        End Sub
        Private Sub DrawFooterImage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            ' Subtracting the hard margin offsets the print Graphics origin, which sits at the
            ' printable area, so the image lands 325 units from the page's left edge.
            Dim myLeftMargin As Single = 325 - e.PageSettings.HardMarginX
            Dim myTopMargin As Single = 925
            Dim myWidth As Single = 200
            Dim myHeight As Single = 50
            Dim MyImage As System.Drawing.Image = FooterImage
            If (Not (MyImage Is Nothing)) Then
                e.Graphics.DrawImage(MyImage, myLeftMargin, myTopMargin, myWidth, myHeight)
                ' FooterImage decodes a new Image on every call, so the caller disposes it after
                ' drawing.
                MyImage.Dispose()
            End If
        End Sub
        Private Sub DrawFooterPages(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal currentPage As Integer)
            Dim sf As New StringFormat
            ' Produces text such as "Page 2 of 3", right-aligned in a box spanning x 100 to 750.
            Dim sPages As String = String.Format("Page {0} of {1}", currentPage.ToString, _totalNoOfPages.ToString)
            sf = New StringFormat
            sf.Alignment = StringAlignment.Far
            Dim MyFont As New Font("Arial", 10, FontStyle.Regular)
            Dim MyBrush As New SolidBrush(Color.Black)
            Dim MyRectangle As New Rectangle(100, 970, 650, 16)
            e.Graphics.DrawString(sPages, MyFont, MyBrush, MyRectangle, sf)
        End Sub
        ''' <summary>
        ''' Header lines stack downward: the title at 100, the date at 120, the vendor name at 136
        ''' and the peer group at 152, each less the hard top margin, with the 75 by 75 image at the
        ''' top left.
        ''' </summary>
        Private Sub DrawHeader(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Call DrawHeaderImage(e)
            Call DrawHeaderTitle(e)
            Call DrawHeaderDate(e)
            Call DrawHeaderVendorName(e)
            Call DrawHeaderPeerGroupName(e)
        End Sub
        Private Sub DrawHeaderDate(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Dim sf As New StringFormat
            Dim myLeftMargin As Single = e.PageSettings.HardMarginX
            Dim myTopMargin As Single = 120 - e.PageSettings.HardMarginY
            Dim myWidth As Single = e.PageSettings.PrintableArea.Width
            Dim myHeight As Single = 16
            Dim MyRectangle As New Rectangle(myLeftMargin, myTopMargin, myWidth, myHeight)
            sf = New StringFormat
            sf.Alignment = StringAlignment.Center
            Dim MyFont As New Font("Arial", 10, FontStyle.Regular)
            Dim MyBrush As New SolidBrush(Color.Black)
            ' ToLongDateString follows the current culture.
            e.Graphics.DrawString(Now.ToLongDateString, MyFont, MyBrush, MyRectangle, sf)
        End Sub
        Private Sub DrawHeaderTitle(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Dim sf As New StringFormat
            Dim myLeftMargin As Single = e.PageSettings.HardMarginX
            Dim myTopMargin As Single = 100 - e.PageSettings.HardMarginY
            Dim myWidth As Single = e.PageSettings.PrintableArea.Width
            Dim myHeight As Single = 20
            Dim MyRectangle As New Rectangle(myLeftMargin, myTopMargin, myWidth, myHeight)
            sf = New StringFormat
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            Dim MyFont As New Font("Arial", 12, FontStyle.Bold)
            Dim MyBrush As New SolidBrush(Color.Black)
            e.Graphics.DrawString("Vendor Price Survey Comparison", MyFont, MyBrush, MyRectangle, sf)
        End Sub
        Private Sub DrawHeaderImage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Dim myLeftMargin As Single = 100 - e.PageSettings.HardMarginX
            Dim myTopMargin As Single = 100 - e.PageSettings.HardMarginY
            Dim myWidth As Single = 75
            Dim myHeight As Single = 75
            Dim MyImage As System.Drawing.Image = HeaderImage
            If (Not (MyImage Is Nothing)) Then
                e.Graphics.DrawImage(MyImage, myLeftMargin, myTopMargin, myWidth, myHeight)
                MyImage.Dispose()
            End If
        End Sub
        Private Sub DrawHeaderPeerGroupName(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Dim sf As New StringFormat
            Dim myLeftMargin As Single = e.PageSettings.HardMarginX
            Dim myTopMargin As Single = 152 - e.PageSettings.HardMarginY
            Dim myWidth As Single = e.PageSettings.PrintableArea.Width
            Dim myHeight As Single = 16
            Dim MyRectangle As New Rectangle(myLeftMargin, myTopMargin, myWidth, myHeight)
            sf = New StringFormat
            sf.Alignment = StringAlignment.Center
            Dim MyFont As New Font("Arial", 10, FontStyle.Regular)
            Dim MyBrush As New SolidBrush(Color.Black)
            e.Graphics.DrawString(PeerGroupNumber, MyFont, MyBrush, MyRectangle, sf)
        End Sub
        ''' <summary>
        ''' Column titles are centered by default; the Description title passes Near instead.
        ''' </summary>
        Private Sub DrawHeaderText(ByVal nStart As Integer, ByVal nWidth As Short, ByVal HeaderName As String, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Call DrawHeaderText(nStart, nWidth, HeaderName, e, StringAlignment.Center)
        End Sub
        Private Sub DrawHeaderText(ByVal nStart As Integer, ByVal nWidth As Short, ByVal HeaderName As String, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal alignment As StringAlignment)
            Dim nHeight As Short = 24
            ' After QueryPageSettings, MarginBounds.Top is 100, so the titles sit in a 24-unit box
            ' at 200, bottom-aligned so every title ends on the same line.
            Dim nTop As Short = e.MarginBounds.Top + 100
            Dim MyFont As New Font("Arial", 7, FontStyle.Bold)
            Dim MyBrush As New SolidBrush(Color.Black)
            Dim MyRectangleF As New System.Drawing.RectangleF(nStart, nTop, nWidth, nHeight)
            Dim MyStringFormat As New StringFormat
            MyStringFormat.Alignment = alignment
            MyStringFormat.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(HeaderName.ToString.Trim(), MyFont, MyBrush, MyRectangleF, MyStringFormat)
        End Sub
        Private Sub DrawHeaderVendorName(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Dim sf As New StringFormat
            Dim myLeftMargin As Single = e.PageSettings.HardMarginX
            Dim myTopMargin As Single = 136 - e.PageSettings.HardMarginY
            Dim myWidth As Single = e.PageSettings.PrintableArea.Width
            Dim myHeight As Single = 16
            Dim MyRectangle As New Rectangle(myLeftMargin, myTopMargin, myWidth, myHeight)
            sf = New StringFormat
            sf.Alignment = StringAlignment.Center
            Dim MyFont As New Font("Arial", 10, FontStyle.Regular)
            Dim MyBrush As New SolidBrush(Color.Black)
            e.Graphics.DrawString(VendorName, MyFont, MyBrush, MyRectangle, sf)
        End Sub
        Private ReadOnly Property FooterImage() As System.Drawing.Image
            Get
                ' Images load on first use. If loading fails or finds nothing, the field stays
                ' Nothing and each later access calls PrepareImages again.
                If (_footerImage Is Nothing) Then
                    Call PrepareImages()
                End If
                If (Not (_footerImage Is Nothing)) AndAlso _footerImage.OutputImage IsNot Nothing Then
                    ' A new Image is decoded from the stored bytes on every call, and the caller
                    ' owns it.
                    Return Image.FromStream(New MemoryStream(_footerImage.OutputImage))
                Else
                    Return Nothing
                End If
            End Get
        End Property
        Private ReadOnly Property HeaderImage() As System.Drawing.Image
            Get
                If (_headerImage Is Nothing) Then
                    Call PrepareImages()
                End If
                ' Same as FooterImage: a fresh Image on each call, disposed by the caller.
                If (Not (_headerImage Is Nothing)) AndAlso _headerImage.OutputImage IsNot Nothing Then
                    Return Image.FromStream(New MemoryStream(_headerImage.OutputImage))
                Else
                    Return Nothing
                End If
            End Get
        End Property
        Private Sub PrepareData()


            ' A fresh grid is built on each call, so repeated calls never mix rows; the columns
            ' are added by name because the code below and PrintPage look cells up by those names.
            _grid = New DataGridView
            _grid.Rows.Clear()
            _grid.Columns.Clear()

            _grid.Columns.Add("Description", "UPC Detail Product")
            _grid.Columns.Add("VendorPrice", "Vendor Price")
            _grid.Columns.Add("PGPrice", "Peer Group Price")
            _grid.Columns.Add("Difference", "Difference")
            _grid.Columns.Add("PGStdDev", "Peer Group Std Dev Amt")
            _grid.Columns.Add("VendorStdDev", "Vendor Std Dev")

            Dim MyVendorPrice As Decimal
            Dim MyPGPrice As Decimal
            Dim MyDifference As Decimal
            Dim MyPgStdDev As Decimal
            Dim MyVendorStdDev As Decimal

            Dim MyTotVendorPrice As Decimal = 0
            Dim MyTotPGPrice As Decimal = 0
            Dim MyTotDifference As Decimal = 0
            Dim MyTotPgStdDev As Decimal = 0
            Dim MyTotVendorStdDev As Decimal = 0
            Dim rowIndex As Integer
            For Each item As cSurveyProduct In Me.Data
                ' Only products with a price become rows; unpriced products are left out of both
                ' the rows and the totals.
                If (item.PriceAmt.HasValue) Then

                    rowIndex = _grid.Rows.Add()

                    If item.PriceAmt.HasValue Then
                        MyVendorPrice = item.PriceAmt
                    End If
                    If Not item.DetailProductPG Is Nothing Then
                        ' Without peer group detail, the peer group price and the difference both
                        ' print as zero.
                        MyPGPrice = item.DetailProductPG.PriceAmt
                    Else
                        MyPGPrice = 0
                    End If


                    If item.PriceAmt.HasValue AndAlso (Not item.DetailProductPG Is Nothing) Then
                        MyDifference = item.PriceAmt.Value - item.DetailProductPG.PriceAmt
                    Else
                        MyDifference = 0
                    End If

                    If Not item.DetailProductPG Is Nothing Then
                        If item.DetailProductPG.StandardDeviation.HasValue Then
                            'Use the value from the DP_PG table rather than the surveyProduct object
                            MyPgStdDev = item.DetailProductPG.StandardDeviation.Value
                        Else
                            MyPgStdDev = 0
                        End If
                    Else
                        MyPgStdDev = 0
                    End If

                    ' Compute Vendor Standard Deviation
                    ' Standard deviation = (Vendor Price - peer Group Price)/Peer Group Std Dev
                    If Not (MyPgStdDev = 0) Then
                        ' The vendor std dev is the difference divided by the peer group standard
                        ' deviation: a vendor price of 2.50, a peer group price of 2.00 and a std
                        ' dev of 0.25 give a difference of 0.50 and 2.00000. A zero std dev yields
                        ' 0 instead of a division.
                        MyVendorStdDev = MyDifference / MyPgStdDev
                    Else
                        MyVendorStdDev = 0
                    End If
                    ' Totals add each printed row's values; the std dev totals are accumulated
                    ' too, but the total row leaves their cells blank.
                    MyTotVendorPrice = MyTotVendorPrice + MyVendorPrice
                    MyTotPGPrice = MyTotPGPrice + MyPGPrice
                    MyTotDifference = MyTotDifference + MyDifference
                    MyTotPgStdDev = MyTotPgStdDev + MyPgStdDev
                    MyTotVendorStdDev = MyTotVendorStdDev + MyVendorStdDev

                    _grid.Rows(rowIndex).Cells("Description").Value = item.UPC & " " & item.Description
                    ' c uses the current culture's currency format, the peer group columns show
                    ' five decimals (2 prints as $2.00000), and the ratio uses ##.00000, so 0.5
                    ' prints as .50000.
                    _grid.Rows(rowIndex).Cells("VendorPrice").Value = MyVendorPrice.ToString("c")
                    _grid.Rows(rowIndex).Cells("PGPrice").Value = MyPGPrice.ToString("$##0.00000")
                    _grid.Rows(rowIndex).Cells("Difference").Value = MyDifference.ToString("$##0.00")
                    _grid.Rows(rowIndex).Cells("PGStdDev").Value = MyPgStdDev.ToString("$##0.00000")
                    _grid.Rows(rowIndex).Cells("VendorStdDev").Value = MyVendorStdDev.ToString("##.00000")


                End If
            Next
            ' A blank spacer row separates the data from the Survey Total row, and both count
            ' toward the page total in BeginPrint.
            rowIndex = _grid.Rows.Add()

            _grid.Rows(rowIndex).Cells("Description").Value = ""
            _grid.Rows(rowIndex).Cells("VendorPrice").Value = ""
            _grid.Rows(rowIndex).Cells("PGPrice").Value = ""
            _grid.Rows(rowIndex).Cells("Difference").Value = ""
            _grid.Rows(rowIndex).Cells("PGStdDev").Value = ""
            _grid.Rows(rowIndex).Cells("VendorStdDev").Value = ""

            rowIndex = _grid.Rows.Add()
            _grid.Rows(rowIndex).Cells("Description").Value = "Survey Total"
            _grid.Rows(rowIndex).Cells("VendorPrice").Value = MyTotVendorPrice.ToString("c")
            _grid.Rows(rowIndex).Cells("PGPrice").Value = MyTotPGPrice.ToString("$##0.00000")
            _grid.Rows(rowIndex).Cells("Difference").Value = MyTotDifference.ToString("$##0.00")
            _grid.Rows(rowIndex).Cells("PGStdDev").Value = ""
            _grid.Rows(rowIndex).Cells("VendorStdDev").Value = ""

        End Sub
        Private Sub PrepareImages()
            Try
                ' The image list comes from the image service on WorkItem, so WorkItem must be set
                ' first; any failure is swallowed and the report prints without images.
                Dim config As ClientList(Of cUIOutputImage) = Me.WorkItem.Services.Get(Of TALMEBEX.UIOutputImageController.Interface.Services.IUIOutputImageService)(True).GetUIOutputImages

                Dim userFilters As New Hashtable
                userFilters.Add("ImageTypeCd", "CLNS") 'CLNS is header
                _headerImage = config.FindFirstInTheList(userFilters)

                userFilters.Clear()
                userFilters.Add("ImageTypeCd", "BRST")
                ' userFilters is cleared first so that only the footer's type code applies to this
                ' second lookup.
                _footerImage = config.FindFirstInTheList(userFilters)

            Catch Ex As Exception
            End Try
        End Sub
        Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _printDocument.PrintPage
            ' draw grid lines as guides
            Dim p As Pen = New Pen(Color.White, 1)
            e.Graphics.DrawLine(p, 117, 50, 117, 759)

            Dim s As String = "Grid"
            Dim font As New Font("Arial", 10, FontStyle.Bold)
            Dim size As SizeF = e.Graphics.MeasureString(s, font)
            Dim nTop As Short = CType(e.MarginBounds.Top + size.Height + 15, Short)
            Dim nBottom As Long = 0
            ' print headers and footers
            Call DrawHeader(e)
            ' The header and footer are drawn on every page, before the rows.
            Call DrawFooter(e, _iCurrentPage)

            ' ====== WIDTHS ======
            Dim qtyColWidth As Short = 75
            ' There are six column slots, left to right, starting at 75, 375, 445, 515, 585 and
            ' 655; the first is 300 wide and the rest 70, so each slot ends where the next begins.
            Dim descColWidth As Short = 375
            Dim uomColWidth As Short = 445
            Dim upcColWidth As Short = 515
            Dim catColWidth As Short = 585
            Dim priceColWidth As Short = 655
            Dim qtyWidth As Short = 300
            Dim descWidth As Short = 70
            Dim uomWidth As Short = 70
            Dim upcWidth As Short = 70
            Dim catWidth As Short = 70
            Dim priceWidth As Short = 70
            ' Rows start 140 units below the top margin, because each row first steps down 15
            ' units.
            nTop = e.MarginBounds.Top + 125

            For Each column As DataGridViewColumn In _grid.Columns
                Select Case column.Name
                    Case "Description"
                        Call Me.DrawHeaderText(qtyColWidth, qtyWidth, column.HeaderText.ToString(), e, StringAlignment.Near)
                    Case "VendorPrice"
                        Call Me.DrawHeaderText(descColWidth, descWidth, column.HeaderText.ToString, e)

                    Case "PGPrice"
                        Call Me.DrawHeaderText(uomColWidth, uomWidth, column.HeaderText.ToString, e)

                    Case "Difference"
                        Call Me.DrawHeaderText(upcColWidth, upcWidth, column.HeaderText.ToString, e)

                    Case "PGStdDev"
                        Call Me.DrawHeaderText(catColWidth, catWidth, column.HeaderText.ToString, e)

                    Case "VendorStdDev"
                        Call Me.DrawHeaderText(priceColWidth, priceWidth, column.HeaderText.ToString, e)
                End Select
            Next column

            ' The loop stops after _nRowsPerPage rows or at the last row; Count - 1 leaves out the
            ' grid's trailing new-row placeholder. For example, 50 priced products plus the spacer
            ' and total give 52 printed rows over 3 pages of 24, 24 and 4.
            While nBottom < _nRowsPerPage And _nRowPos < _grid.Rows.Count - 1
                nTop = nTop + 15
                Dim row As DataGridViewRow = _grid.Rows(_nRowPos)
                For Each cell As DataGridViewCell In row.Cells
                    Dim column As DataGridViewColumn = cell.OwningColumn
                    If (column.Name = "Description") Then
                        ' Body cells use the same slots as the titles; Description is left-aligned
                        ' with no offset, while the numeric columns are right-aligned and shifted
                        ' left by 10 or 20.
                        Call DrawBodyText(qtyColWidth, qtyWidth, nTop, cell.Value, e, 0, StringAlignment.Near)
                    End If

                    If (column.Name = "VendorPrice") Then
                        Call DrawBodyText(descColWidth, descWidth, nTop, cell.Value, e, 20)
                    End If

                    If (column.Name = "PGPrice") Then
                        Call DrawBodyText(uomColWidth, uomWidth, nTop, cell.Value, e, 10)
                    End If

                    If (column.Name = "Difference") Then
                        Call DrawBodyText(upcColWidth, upcWidth, nTop, cell.Value, e, 20)
                    End If

                    If (column.Name = "PGStdDev") Then
                        Call DrawBodyText(catColWidth, catWidth, nTop, cell.Value, e, 10)
                    End If
                    If (column.Name = "VendorStdDev") Then
                        Call DrawBodyText(priceColWidth, priceWidth, nTop, cell.Value, e, 10)
                    End If
                Next cell
                ' next row
                _nRowPos += CType(1, Short)

                ' detect page end
                nBottom += 1
            End While

            ' detect end of document
            _iCurrentPage += 1
            ' Whether more pages follow is decided by comparing the page counter with the total
            ' from BeginPrint, not by checking for rows left.
            e.HasMorePages = (_iCurrentPage <= _totalNoOfPages)
        End Sub
        Friend Sub PrintUiOutput()
            Dim MyGrid As New DataGridView
            ' PrepareData must run before Print, because BeginPrint sizes the page count from
            ' _grid. Print then raises QueryPageSettings, BeginPrint and PrintPage using the
            ' document's default printer settings, with no dialog.
            PrepareData()
            _printDocument.Print()
        End Sub
        Private Sub QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles _printDocument.QueryPageSettings
            e.PageSettings.Margins.Top = e.PageSettings.HardMarginY
            e.PageSettings.Margins.Bottom = (e.PageSettings.HardMarginY + e.PageSettings.PrintableArea.Height)
            ' The margins end at 100 on every side, one inch in the hundredths-of-an-inch units
            ' PageSettings uses; PrintPage and DrawHeaderText place rows and titles relative to
            ' the resulting MarginBounds.Top.
            e.PageSettings.Margins.Top = 100
            e.PageSettings.Margins.Bottom = 100
            e.PageSettings.Margins.Right = 100
            e.PageSettings.Margins.Left = 100

            Dim PageHeight As Single = e.PageSettings.PrintableArea.Height
        End Sub


    End Class
#End Region

End Class
