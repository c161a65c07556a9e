' Vendor search screen hosted inside another container. Its text boxes, combos and date pickers
' are data-bound to the presenter's Criteria object. The Search button runs Criteria.Search and
' binds the returned list to the grid, and links in the grid open the vendor or RSR screens
' through the presenter. The presenter also keeps a copy of the last criteria, sort column and
' sort direction in its Search* properties, written by SaveSearchCriteria and by header clicks, so
' OnLoad can restore them with PopulateSearchCriteria and replay the search when SearchBtnClick is
' set. Sorting is done by the search itself: a header click turns the column and direction into a
' one-letter Criteria.SortOrder code, searches again, then draws the header glyph.
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.VendorManagement.Search.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Practices.ObjectBuilder


''' <summary>
''' Implements IBasic so the presenter can call PrepareControls through the interface rather than
''' through the form type.
''' </summary>
Public Class Basic
    Inherits BaseClass_Form
    Implements IBasic

    ''' <summary>
    ''' Set only through the Presenter property; every handler dereferences it, so the form cannot
    ''' work until the presenter has been injected.
    ''' </summary>
    Dim _presenter As BasicPresenter

#Region "Fields"
    ''' <summary>
    ''' Filled in PrepareControls from the presenter for the previous tree node.
    ''' </summary>
    Private unitOfWork As String
    ' Keep track of the name and tag of the tree node
    ' of the previous screen
    Private prevNodeName As String = ""
    Private prevNodetag As String = ""
    ''' <summary>
    ''' Column name and direction of the current sort; they drive SetCriteriaSort, the header toggle
    ''' and the glyph, and are restored from the presenter on return visits.
    ''' </summary>
    Private _currentSortColumn As String
    Private _currentSortOrder As System.Windows.Forms.SortOrder

#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        ' A form must not be top level to be added as a child control of another container, which
        ' is how this screen is shown.
        Me.TopLevel = False
        InitializeComponent()
    End Sub

#End Region

#Region "Properties"
    <CreateNew()> _
    Public WriteOnly Property Presenter() As BasicPresenter
        Set(ByVal value As BasicPresenter)
            _presenter = value
            ' Pointing the presenter back at this form links the pair both ways; CreateNew has
            ' ObjectBuilder build a fresh presenter for the view.
            _presenter.View = Me
        End Set
    End Property

#End Region

#Region "Control Events"
    ' Send validation messages to the presenter
    Private Sub control_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtSnapID.Validated, txtCity.Validated, _
        txtVendorName.Validated, txtZipCode.Validated, _
        txtVendorID.Validated, _
        cboAgency.Validated, cboStatus.Validated, _
        dtmStatusAsof.Validated, cboOwner.Validated, _
        cboChain.Validated

        ' Runs after any criteria control passes validation, so an error message can disappear as
        ' soon as the user corrects the input.
        OnControlValidated()
    End Sub

    ' This method fires on a cell click, but only loads a 
    ' new screen when the user clicks on the vendor id link
    Private Sub grdSearchResults_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSearchResults.CellContentClick
        ' RowIndex is -1 for the header row, so header clicks do nothing here and are left to
        ' Grd_Header_Sort.
        If e.RowIndex > -1 Then
            Dim isValid As Boolean = False

            'Validate date range as applicable
            Dim enableRSRFields As Boolean = _presenter.DataService.IsEbtFoodDelivery
            ' Only EBT food delivery shows the RSR date range, so the date pair is checked only
            ' then; otherwise the click always proceeds.
            If enableRSRFields Then
                isValid = _presenter.Validate(Me.dtmStartDate.NullableValue, Me.dtmEndDate.NullableValue)
            Else
                isValid = True
            End If

            If isValid Then
                If e.ColumnIndex = Me.grdVendorID.Index Then
                    ' Vendor link

                    If enableRSRFields Then
                        'Pass the RSR window date range to the vendor maintenance screen when necesary
                        OnVendorLinkClick(Me.dtmStartDate.NullableValue, Me.dtmEndDate.NullableValue, enableRSRFields, prevNodeName, prevNodetag)
                    Else
                        ' Nothing passed to a DateTime parameter becomes DateTime.MinValue, so
                        ' outside EBT food delivery the vendor screen receives MinValue for both
                        ' dates.
                        OnVendorLinkClick(Nothing, Nothing, enableRSRFields, prevNodeName, prevNodetag)
                    End If
                End If
                ' RSR link
                If e.ColumnIndex = Me.colRSR.Index Then

                    Dim SearchRow As cSearchVendorDataset = CType(grdSearchResults.CurrentRow.DataBoundItem, cSearchVendorDataset)

                    Me.Cursor = Cursors.WaitCursor
                    ' The RSR screen gets the same date pair that was just validated above, plus
                    ' the previous tree node name and tag.
                    Me._presenter.LoadVendorRSRScreen(SearchRow.ID, SearchRow.LA_ID, dtmStartDate.NullableValue, dtmEndDate.NullableValue, _
                                                      prevNodeName, prevNodetag)
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub

#End Region

#Region "Form Events"
    ''' <summary>
    ''' Clears the error display only when errors are currently shown and the whole criteria object
    ''' now passes; a partly corrected form keeps its message.
    ''' </summary>
    Private Sub OnControlValidated()
        ' isvalid : not need to validate the start date and end date
        If _presenter.HasValidationErrors AndAlso _presenter.Criteria.IsValid Then
            _presenter.DisplayError(False)
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The presenter is notified before the base OnLoad raises the Load event and before the
        ' DataService checks below run.
        _presenter.OnViewReady()

        MyBase.OnLoad(e)

        ' Hide the "State list" button if the user has
        ' no execute permission for it
        Dim lvl As Level
        lvl = _presenter.GetExecutePermissionLevel("VM Store List")
        ' Any level other than None shows the button; it still stays disabled until a search
        ' returns rows.
        btnStateList.Visible = lvl <> Level.None

        Me.lblSnapID.Text = _presenter.AEligFoodStampsFDPIRDisplay

        ' Assuming presenter is initialized
        If Not _presenter.DataService Is Nothing Then
            ' EBT food delivery shows the RSR group and column and defaults the window to run from
            ' the ARF cutoff date up to now. The RSR column is made not sortable, matching
            ' Grd_Header_Sort, which ignores clicks on it and has no sort code for it.
            If _presenter.DataService.IsEbtFoodDelivery Then
                grpRSR.Visible = True
                colRSR.Visible = True
                colRSR.SortMode = DataGridViewColumnSortMode.NotSortable
                dtmEndDate.NullableValue = Date.Now()

                dtmStartDate.NullableValue = _presenter.DataService.ARFCutoffDate()
            Else
                ' Without the RSR group, the results label and grid move up to y=171 and y=190,
                ' and the grid is sized 779 by 260 to use the freed space.
                Me.lblResultsString.Size = New System.Drawing.Size(779, 20)
                Me.lblResultsString.Location = New System.Drawing.Point(11, 171)
                Me.grdSearchResults.Location = New System.Drawing.Point(11, 190)
                Me.grdSearchResults.Size = New System.Drawing.Size(779, 260)
            End If

            ' On a return visit after a search, saved criteria are restored after the defaults
            ' above, so saved RSR dates replace them. The search is replayed through the button so
            ' glyphs and buttons are set as on a real click.
            If _presenter.SearchBtnClick = True Then
                Me.PopulateSearchCriteria()
                btnSearch.PerformClick()
            End If
        End If
    End Sub

#End Region

#Region "Buttons"
    Private Sub OnSearch(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Me.Cursor = Cursors.WaitCursor

        ' Criteria are saved and SearchBtnClick is set before validation, so even an invalid set
        ' is remembered and replayed on the next visit.
        SaveSearchCriteria()


        _presenter.SearchBtnClick = True

        ' Is the filter criteria valid?
        If _presenter.Criteria.IsValid Then
            ' Order matters: ResetGridGlyphs sets Criteria.SortOrder (vendor ID descending, or the
            ' saved code) before Search sends it, and SetGridGlyphs draws the glyph only after the
            ' grid holds the new data.
            ResetGridGlyphs()
            Me.Search()
            ReadValues()
            SetGridGlyphs()
        Else
            ' Not valid; set grid to null
            Me.grdSearchResults.DataSource = Nothing
            _presenter.DisplayError(True)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shared by the Search button and header sorting, and it does not validate the criteria
    ''' itself. A null or empty result shows the no-results message and still becomes the grid
    ''' source, which clears the old rows.
    ''' </summary>
    Private Sub Search()
        ' Clear previous error
        _presenter.DisplayError(False)

        ' Make the search call
        Dim sr As ClientList(Of cSearchVendorDataset)
        sr = _presenter.Criteria.Search()

        ' If no results are found, display message
        If sr Is Nothing OrElse sr.Count <= 0 Then
            _presenter.DisplayNoResultsMessage()
        End If

        ' Set datasource for search results grid
        grdSearchResults.DataSource = sr

        ' The print buttons are enabled here and disabled only in OnClear, so a later empty search
        ' leaves them as they were.
        If sr IsNot Nothing AndAlso sr.Count > 0 Then
            btnList.Enabled = True
            btnStateList.Enabled = True
        End If

        'get data from grid
        ReadValues()
    End Sub

    ''' <summary>
    ''' Reverse of SaveSearchCriteria: copies the presenter's saved values into Criteria and the
    ''' date pickers. DateTime.MinValue, an empty Guid and Nothing strings mean nothing was saved.
    ''' These are the values OnClear leaves behind, since assigning Nothing to a DateTime or Guid
    ''' gives its default.
    ''' </summary>
    Private Sub PopulateSearchCriteria()

        If _presenter.SearchStatusEndDt.Equals(DateTime.MinValue) = False Then
            dtmEndDate.NullableValue = _presenter.SearchStatusEndDt
        End If

        If _presenter.SearchStatusStartDt.Equals(DateTime.MinValue) = False Then
            dtmStartDate.NullableValue = _presenter.SearchStatusStartDt
        End If

        If _presenter.SearchChain.Equals(New Guid) = False Then
            _presenter.Criteria.ChainGuid = _presenter.SearchChain
        End If

        If Not _presenter.SearchCity Is Nothing Then
            _presenter.Criteria.City = _presenter.SearchCity
        End If

        If _presenter.SearchLA.Equals(New Guid) = False Then
            _presenter.Criteria.LocalAgencyGuid = _presenter.SearchLA
        End If

        If _presenter.SearchOwner.Equals(New Guid) = False Then
            _presenter.Criteria.OwnerGuid = _presenter.SearchOwner
        End If

        If Not _presenter.SearchSnap Is Nothing Then
            _presenter.Criteria.FoodStampId = _presenter.SearchSnap
        End If

        If _presenter.SearchStatusasofDate.Equals(DateTime.MinValue) = False Then
            _presenter.Criteria.StatusAsOfDate = _presenter.SearchStatusasofDate
        End If

        If Not _presenter.SearchVendorID Is Nothing Then
            _presenter.Criteria.VendorID = _presenter.SearchVendorID
        End If

        If Not _presenter.SearchVendorName Is Nothing Then
            _presenter.Criteria.VendorName = _presenter.SearchVendorName
        End If

        If Not _presenter.SearchZipCode Is Nothing Then
            _presenter.Criteria.ZipCode = _presenter.SearchZipCode
        End If

        ' The sort code goes to Criteria, while the column name and direction go to the fields
        ' used by SetGridGlyphs and by the toggle in Grd_Header_Sort.
        If _presenter.SearchSortOrder <> String.Empty Then
            _presenter.Criteria.SortOrder = _presenter.SearchSortOrder
        End If

        If _presenter.SearchSortColumn <> String.Empty Then
            _currentSortColumn = _presenter.SearchSortColumn
        End If

        If _presenter.SearchSortColumnOrder <> String.Empty Then
            _currentSortOrder = _presenter.SearchSortColumnOrder
        End If

    End Sub

    ''' <summary>
    ''' Copies the current Criteria into the presenter so the search survives leaving the screen.
    ''' Dates are saved only when the pickers hold a value, so an emptied picker keeps the date
    ''' saved earlier.
    ''' </summary>
    Private Sub SaveSearchCriteria()

        If Not dtmEndDate.NullableValue Is Nothing Then
            _presenter.SearchStatusEndDt = dtmEndDate.NullableValue
        End If

        If Not dtmStartDate.NullableValue Is Nothing Then
            _presenter.SearchStatusStartDt = dtmStartDate.NullableValue
        End If

        _presenter.SearchChain = _presenter.Criteria.ChainGuid

        _presenter.SearchCity = _presenter.Criteria.City

        _presenter.SearchLA = _presenter.Criteria.LocalAgencyGuid

        _presenter.SearchOwner = _presenter.Criteria.OwnerGuid

        _presenter.SearchSnap = _presenter.Criteria.FoodStampId

        ' Status IDs are stored as an array by splitting the comma list; setSearchActiveStatus
        ' joins them back with commas on the next load.
        If Not cboStatus.SelectedValues.Equals(String.Empty) Then
            _presenter.SearchStatus = _presenter.Criteria.StatusCodeIDs.Split(","c)
        End If


        If Not dtmStatusAsof.NullableValue Is Nothing Then
            _presenter.SearchStatusasofDate = _presenter.Criteria.StatusAsOfDate.Value
        End If

        _presenter.SearchVendorID = _presenter.Criteria.VendorID

        _presenter.SearchVendorName = _presenter.Criteria.VendorName

        _presenter.SearchZipCode = _presenter.Criteria.ZipCode


    End Sub

    ''' <summary>
    ''' Returns the screen to its first-visit state: Criteria is cleared, the status filter goes
    ''' back to the Active code, and ReadValues pushes the cleared values into the bound controls.
    ''' The saved presenter values are wiped last, so a later load takes the first-visit path in
    ''' PrepareStatus and OnLoad.
    ''' </summary>
    Private Sub OnClear(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        'Set the flag back to false when clear is clicked

        Me.Cursor = Cursors.WaitCursor

        _presenter.DisplayError(False)
        grdSearchResults.DataSource = Nothing
        ResetGridGlyphs()
        _presenter.Criteria.Clear()
        SetActiveStatuses()
        ReadValues()
        btnList.Enabled = False
        btnStateList.Enabled = False

        Me.Cursor = Cursors.Default

        Me.txtVendorID.Focus()


        _presenter.SearchBtnClick = False
        _presenter.SearchStatusEndDt = Nothing
        _presenter.SearchStatusStartDt = Nothing
        _presenter.SearchChain = Nothing
        _presenter.SearchCity = Nothing
        _presenter.SearchLA = Nothing
        _presenter.SearchOwner = Nothing
        _presenter.SearchSnap = Nothing
        _presenter.SearchStatus = Nothing
        _presenter.SearchStatusasofDate = Nothing
        _presenter.SearchVendorID = Nothing
        _presenter.SearchVendorName = Nothing
        _presenter.SearchZipCode = Nothing
        _presenter.SearchSortOrder = Nothing
        _presenter.SearchSortColumnOrder = Nothing
        _presenter.SearchSortColumnOrder = Nothing

    End Sub

    Private Sub OnList(ByVal sender As Object, ByVal e As EventArgs) Handles btnList.Click
        _presenter.PrintStoreList()
    End Sub

    Private Sub OnStateList(ByVal sender As Object, ByVal e As EventArgs) Handles btnStateList.Click
        _presenter.PrintStoreListforState()
    End Sub


    ''' <summary>
    ''' Focus is set once the form is shown, because a control can take focus only when it is
    ''' visible.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' give vendorid textbox focus 
        Me.txtVendorID.Focus()
    End Sub

    ''' <summary>
    ''' Callers outside EBT food delivery pass MinValue for both dates. A missing current row, or a
    ''' bound item that is not a cSearchVendorDataset, makes the click do nothing.
    ''' </summary>
    Private Sub OnVendorLinkClick(ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal IsEBT As Boolean, ByVal nodename As String, ByVal nodeTag As String)
        If Me.grdSearchResults.CurrentRow IsNot Nothing Then

            Dim SearchRow As cSearchVendorDataset = TryCast(grdSearchResults.CurrentRow.DataBoundItem, cSearchVendorDataset)
            If SearchRow IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                _presenter.LoadVendorScreen(SearchRow.ID, SearchRow.LA_ID, StartDate, EndDate, IsEBT, nodename, nodeTag)
                Me.Cursor = Cursors.Default
            End If

        End If
    End Sub
#End Region

#Region "Other Methods"
    Private Sub PopulateLookupLists()
        PrepareLocalAgency()
        PrepareOwner()
        PrepareStatus()
        PrepareChain()
    End Sub

    Private Sub PrepareBindings()
        ' Each WicBinding ties a control property to a Criteria property; ReadValues later
        ' refreshes only the first binding of each control.
        txtVendorID.DataBindings.Add(New WicBinding("Text", _presenter.Criteria, "VendorID"))
        txtVendorName.DataBindings.Add(New WicBinding("Text", _presenter.Criteria, "VendorName"))
        txtCity.DataBindings.Add(New WicBinding("Text", _presenter.Criteria, "City"))
        txtZipCode.DataBindings.Add(New WicBinding("Text", _presenter.Criteria, "ZipCode"))
        txtSnapID.DataBindings.Add(New WicBinding("Text", _presenter.Criteria, "FoodStampId"))

        cboStatus.DataBindings.Add(New WicBinding("SelectedValues", _presenter.Criteria, "StatusCodeIDs"))
        dtmStatusAsof.DataBindings.Add(New WicBinding("NullableValue", _presenter.Criteria, "StatusAsOfDate"))
        cboAgency.DataBindings.Add(New WicBinding("SelectedValue", _presenter.Criteria, "LocalAgencyGuid"))
        cboOwner.DataBindings.Add(New WicBinding("SelectedValue", _presenter.Criteria, "OwnerGuid"))
        cboChain.DataBindings.Add(New WicBinding("SelectedValue", _presenter.Criteria, "ChainGuid"))
        ' The results label is bound as well, so its text comes from Criteria.ResultsString rather
        ' than from the grid.
        lblResultsString.DataBindings.Add(New WicBinding("Text", _presenter.Criteria, "ResultsString"))
    End Sub

    Friend Sub PrepareControls() Implements IBasic.PrepareControls

        'Get previous node
        Dim node As New TreeNode

        ' The previous tree node comes from the root work item's shared state; its name and tag
        ' are handed on to the vendor and RSR screens opened from the grid.
        If Not _presenter.WorkItem.RootWorkItem.State("treePrevScreenNode") Is Nothing Then
            prevNodeName = _presenter.WorkItem.RootWorkItem.State("treePrevScreenNode").Name
            prevNodetag = _presenter.WorkItem.RootWorkItem.State("treePrevScreenNode").tag

            node = _presenter.WorkItem.RootWorkItem.State("treePrevScreenNode")
            unitOfWork = _presenter.GetUnitOfWork(node)
        End If

        ' Status-as-of defaults to now only when Criteria has no date, so a date already set is
        ' kept.
        If Not _presenter.Criteria.StatusAsOfDate.HasValue Then
            _presenter.Criteria.StatusAsOfDate = DateTime.Now
        End If

        ' Lookups are filled before the bindings are added, so each combo already holds its list
        ' when its SelectedValue binding is created.
        Me.PopulateLookupLists()
        Me.PrepareBindings()

        ' Apply some default formatting to the grid
        Me.grdSearchResults.SetGridStyle()
        Me.grdSearchResults.AllowUserToOrderColumns = False

        ' The vendor ID length limit comes from the data service, keeping the text box in step
        ' with the ID format.
        txtVendorID.MaxLength = _presenter.DataService.GetVendorIdLength()
    End Sub

    Private Sub PrepareLocalAgency()
        With Me.cboAgency
            .ValueMember = "ID"
            .DisplayMember = "LocalAgency_FFID_Name"
            .DataSource = Me._presenter.LocalAgencies(True)
        End With
    End Sub

    Private Sub PrepareOwner()
        With Me.cboOwner
            .ValueMember = "ID"
            .DisplayMember = "Name"
            .DataSource = Me._presenter.VendorOwners(False, True)
        End With
    End Sub

    Private Sub PrepareStatus()
        Dim statusList As ClientList(Of cVendorStatusCode)

        ' The list is fetched once here and passed on, so SetActiveStatuses can search it without
        ' loading it again.
        statusList = _presenter.VendorStatusList(False)

        ' Default to active only on first time page gets loaded 
        If _presenter.SearchBtnClick = False Then
            SetActiveStatuses(statusList)
        Else
            setSearchActiveStatus()
        End If

        With Me.cboStatus
            .MaxDropDownItems = 10
            .ValueMember = "ID"
            .DisplayMember = "StatusCodeDc"
            .ValueSeparator = ", "
            .DataSource = statusList
        End With
    End Sub

    ''' <summary>
    ''' Joins the saved status IDs with commas, for example {"3","7"} becomes "3,7". With nothing
    ''' saved, the filter becomes an empty string.
    ''' </summary>
    Private Sub setSearchActiveStatus()
        Dim IDs As String = String.Empty
        If Not _presenter.SearchStatus Is Nothing Then
            For Each id As String In _presenter.SearchStatus
                If IDs.Length > 0 Then
                    IDs += "," & id.ToString
                Else
                    IDs = id.ToString
                End If
            Next id
        End If
        ' Populate the control
        _presenter.Criteria.StatusCodeIDs = IDs
    End Sub

    ''' <summary>
    ''' The optional list lets PrepareStatus reuse the list it already fetched; OnClear passes none,
    ''' so a fresh list is loaded.
    ''' </summary>
    Private Sub SetActiveStatuses(Optional ByVal vendorStatusList As ClientList(Of cVendorStatusCode) = Nothing)
        If vendorStatusList Is Nothing Then
            vendorStatusList = _presenter.VendorStatusList(False)
        End If

        Dim IDs As String = String.Empty

        For Each item As cVendorStatusCode In vendorStatusList
            ' Use the ID of the status whose code is "A"
            If item.VendorStatusCd.Trim.Equals("A") Then
                IDs = item.ID.ToString
            End If
        Next

        ' Populate the control
        _presenter.Criteria.StatusCodeIDs = IDs
    End Sub

    Private Sub PrepareChain()
        With Me.cboChain
            .ValueMember = "ID"
            .DisplayMember = "Name"
            .DataSource = Me._presenter.VendorChains(False, True)
        End With
    End Sub

    ''' <summary>
    ''' Only direct children of the form are visited, and only the first binding of each, so bound
    ''' controls nested inside containers are not refreshed here.
    ''' </summary>
    Private Sub ReadValues()
        ' Copy values from the view controls to the UI 
        ' elements of their bound business entities
        For Each c As Control In Me.Controls
            If c.DataBindings.Count > 0 Then
                c.DataBindings.Item(0).ReadValue()
            End If
        Next c
    End Sub

    ' handles the filter criteria sort order selection
    Public Sub Grd_Header_Sort(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSearchResults.ColumnHeaderMouseClick

        ' Ignored when the grid has no rows and for the RSR column, which has no sort code.
        If grdSearchResults.Rows.Count > 0 AndAlso e.ColumnIndex <> Me.colRSR.Index Then
            ' when we select the same column header, toggle between ascending and 
            ' descending sort order
            If _currentSortColumn.Equals(Me.grdSearchResults.Columns(e.ColumnIndex).Name) = True Then
                If _currentSortOrder = Windows.Forms.SortOrder.Ascending Then
                    _currentSortOrder = Windows.Forms.SortOrder.Descending
                Else
                    _currentSortOrder = Windows.Forms.SortOrder.Ascending
                End If
                ' when we select a different column header, set the new sort order to descending
            Else
                _currentSortColumn = Me.grdSearchResults.Columns(e.ColumnIndex).Name
                _currentSortOrder = Windows.Forms.SortOrder.Descending
            End If

            ' The sort is saved to the presenter before searching, so a return visit restores both
            ' the sort sent with the search and the header glyph.
            SetCriteriaSort(_currentSortColumn, _currentSortOrder)

            ' save the search criteria
            _presenter.SearchSortOrder = _presenter.Criteria.SortOrder
            _presenter.SearchSortColumn = _currentSortColumn
            _presenter.SearchSortColumnOrder = _currentSortOrder

            ' we need to keep the call to search after the code that populates
            ' the QueryCriteria.SortOrder property otherwise sorting grid and
            ' filter criteria won't be in sync
            Search()

            ' set the search button glyph
            SetGridGlyphs()

        End If

    End Sub
    ''' <summary>
    ''' Maps a grid column name to the one-letter sort code sent with the search: upper case for
    ''' ascending and lower case for descending, so grdVendorName ascending gives "N". An unknown
    ''' column name updates the fields but leaves Criteria.SortOrder unchanged.
    ''' </summary>
    Private Sub SetCriteriaSort(ByVal column As String, ByVal Order As SortOrder)

        _currentSortColumn = column
        _currentSortOrder = Order

        Select Case column
            Case "grdVendorID"
                If Order = Windows.Forms.SortOrder.Ascending Then
                    _presenter.Criteria.SortOrder = "I"
                Else
                    _presenter.Criteria.SortOrder = "i"
                End If

            Case "grdVendorName"
                If Order = Windows.Forms.SortOrder.Ascending Then
                    _presenter.Criteria.SortOrder = "N"
                Else
                    _presenter.Criteria.SortOrder = "n"
                End If

            Case "grdAddress"
                If Order = Windows.Forms.SortOrder.Ascending Then
                    _presenter.Criteria.SortOrder = "A"
                Else
                    _presenter.Criteria.SortOrder = "a"
                End If

            Case "grdCity"
                If Order = Windows.Forms.SortOrder.Ascending Then
                    _presenter.Criteria.SortOrder = "C"
                Else
                    _presenter.Criteria.SortOrder = "c"
                End If

            Case "grdStatus"
                If Order = Windows.Forms.SortOrder.Ascending Then
                    _presenter.Criteria.SortOrder = "S"
                Else
                    _presenter.Criteria.SortOrder = "s"
                End If

            Case "gridAgencyName"
                If Order = Windows.Forms.SortOrder.Ascending Then
                    _presenter.Criteria.SortOrder = "L"
                Else
                    _presenter.Criteria.SortOrder = "l"
                End If


        End Select
    End Sub

    ''' <summary>
    ''' Clears every header glyph, then picks the sort for the coming search: vendor ID descending
    ''' ("i") when there was no earlier search or no saved sort, otherwise the saved sort code.
    ''' </summary>
    Private Sub ResetGridGlyphs()
        For Each column As DataGridViewColumn In Me.grdSearchResults.Columns
            column.HeaderCell.SortGlyphDirection = Windows.Forms.SortOrder.None
        Next
        ' make sure the search button glyph is set for first clicks

        If _presenter.SearchBtnClick = False OrElse _presenter.SearchSortOrder = String.Empty Then
            _currentSortColumn = "grdVendorID"
            _currentSortOrder = Windows.Forms.SortOrder.Descending
            SetCriteriaSort(_currentSortColumn, _currentSortOrder)
        Else
            _presenter.Criteria.SortOrder = _presenter.SearchSortOrder
        End If

    End Sub

    ''' <summary>
    ''' Draws a single glyph, using the saved column and direction over the current fields when both
    ''' are set; the saved name must match a grid column name.
    ''' </summary>
    Private Sub SetGridGlyphs()
        'reset previous glyph 
        For Each column As DataGridViewColumn In Me.grdSearchResults.Columns
            column.HeaderCell.SortGlyphDirection = Windows.Forms.SortOrder.None
        Next

        If _presenter.SearchSortColumnOrder <> String.Empty AndAlso _presenter.SearchSortColumn <> String.Empty Then
            Me.grdSearchResults.Columns(_presenter.SearchSortColumn).HeaderCell.SortGlyphDirection = _presenter.SearchSortColumnOrder
        Else
            Me.grdSearchResults.Columns(_currentSortColumn).HeaderCell.SortGlyphDirection = _currentSortOrder
        End If

    End Sub

#End Region

    Private Sub btnSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.GotFocus
        Dim searchText As String
        searchText = String.Empty
    End Sub
End Class
