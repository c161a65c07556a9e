Imports TALMEBEX.VendorManagement.Search.Interface
Imports System.Runtime.CompilerServices
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.VendorManagement.Search.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Enums
Imports TALMEBEX.Infrastructure.Control
Imports System.Reflection
Imports System.Collections.Concurrent
Imports System.Threading.Tasks
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.ObjectBuilder

Public Class VendorList
    Inherits BaseClass_Form
    Implements IVendorList

    Private _presenter As VendorListPresenter
    Private _asyncCallsList As New ConcurrentDictionary(Of Int16, Boolean)
    Private _currentSortColumn As String
    Private _currentSortOrder As SortOrder
    Private _currentSortOrderComp As System.ComponentModel.ListSortDirection
    Private RSRScreenArray As New List(Of String)
    Private dtmStartDate As DateTime
    Private dtmEndDate As DateTime
    ''' <summary>
    ''' Presenter for this object
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As VendorListPresenter
        Set(ByVal value As VendorListPresenter)
            _presenter = value
            ' The injected presenter gets this form as its view.
            _presenter.View = Me
        End Set
    End Property


    ''' <summary>
    ''' Default constructor for this class.  Needed by the Designer
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' A top-level form cannot be added to another control's Controls, so this form is hosted
        ' as a child.
        TopLevel = False  ' This is the sole modification - we want it started as a control.
        InitializeComponent()
    End Sub 'New


    ''' <summary>
    ''' Adds extra processing on load
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        ' Refresh is not forced here, so a list the presenter already holds is bound without
        ' reloading.
        LoadGrid(False)
    End Sub

    Private Sub control_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtVendorID.Validated
    End Sub

    Private Sub grdSearchResults_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSearchResults.CellContentClick
        ' A RowIndex of -1 is the column header row.
        If e.RowIndex > -1 Then
            Dim blnValidate As Boolean = False

            'flag IsEbtFoodDelivery for grdSearchResults_CellContentClick indicates enabling/disabling of RSR search link in list page
            Dim IsEbtFoodDelivery As Boolean = _presenter.DataService.IsEbtFoodDelivery()

            ' The date range is validated only with food delivery on. Otherwise no dates are sent.
            If IsEbtFoodDelivery Then
                blnValidate = _presenter.Validate(dtmStartDate, dtmEndDate)
            Else
                blnValidate = True
            End If

            If blnValidate Then
                If Not (grdSearchResults.CurrentRow Is Nothing) Then
                    ' The row is a DataRowView only when BindList built a DataView.
                    If TypeOf (grdSearchResults.CurrentRow.DataBoundItem) Is DataRowView Then
                        Dim myRowView As DataRowView = DirectCast(Me.grdSearchResults.CurrentRow.DataBoundItem, DataRowView)

                        If Not myRowView Is Nothing Then
                            If (e.ColumnIndex = grdVendorID.Index) Then
                                If IsEbtFoodDelivery Then
                                    ' ID and LA_ID are Guid columns built by BindList.
                                    OnVendorLinkClick(myRowView.Row.Item("ID"), myRowView.Row.Item("LA_ID"), dtmStartDate, dtmEndDate, IsEbtFoodDelivery)
                                Else
                                    ' Nothing for a DateTime parameter passes DateTime.MinValue.
                                    OnVendorLinkClick(myRowView.Row.Item("ID"), myRowView.Row.Item("LA_ID"), Nothing, Nothing, IsEbtFoodDelivery)
                                End If  'IsEbtFoodDelivery
                            End If
                            If (e.ColumnIndex = Me.colRSR.Index) Then
                                ' Default RSR Tree Load
                                Cursor = Cursors.WaitCursor
                                _presenter.LoadVendorRSRScreenNode(myRowView.Row.Item("ID"), myRowView.Row.Item("LA_ID"), dtmStartDate, dtmEndDate)
                                Cursor = Cursors.Default
                            End If
                        End If
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub OnList(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadGrid(True)
    End Sub

    ''' <summary>
    ''' Loads the grid
    ''' </summary>
    ''' <param name="refreshVal"></param>
    ''' <remarks></remarks>
    Private Sub LoadGrid(ByVal refreshVal As Boolean)
        If refreshVal Then
            ' Force a dateset iteration
            _presenter.ListSearch = Nothing
            ' Stays disabled until a bind finishes. LoadGrid and LoadValuesafterAsync re-enable
            ' it.
            Me.btnRefresh.Enabled = False
            grdSearchResults.DataSource = Nothing
            _presenter.Criteria.VendorIDListSearch = ""
            ' Removing the flag lets the next LoadListSearch start a new load. TryRemove needs a
            ' ByRef Boolean, so the current value is read first only to fill it.
            If _asyncCallsList.ContainsKey(1) Then
                Dim blnTempResult As Boolean = _asyncCallsList(1)
                _asyncCallsList.TryRemove(1, blnTempResult) ' Reset the indicator
            End If

        End If

        If Not _presenter.ListSearch Is Nothing Then

            ResetGridGlyphs()

            If Not (_presenter.ListSearch Is Nothing) Then
                If Not (grdSearchResults Is Nothing) Then
                    BindList()
                End If
            End If

            'No data
            ReadValues()
            SetGridGlyphs()

            Me.btnRefresh.Enabled = True
        Else
            ' Kick off async load
            _presenter.Criteria.VendorIDListSearch = ""
            Me.LoadListSearch()
        End If

        'Column visibility based on ebtFoodDelivery flag
        If Not _presenter.DataService Is Nothing Then
            If _presenter.DataService.IsEbtFoodDelivery() Then
                colRSR.Visible = True
                ' RSR is a link column. Grd_Header_Sort ignores clicks on its header.
                colRSR.SortMode = DataGridViewColumnSortMode.NotSortable
            Else
                ' Without the RSR column, the label and grid are widened from 725 to 779 and
                ' moved.
                lblResultsString.Size = New Size(779, 20)
                lblResultsString.Location = New Point(7, 111)
                grdSearchResults.Location = New Point(7, 130)
                grdSearchResults.Size = New Size(779, 330)
            End If
        End If


    End Sub 'LoadGrid

    ''' <summary>
    ''' Binds a list to a grid
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BindList()
        Dim dt As DataTable = New DataTable
        Dim dv As DataView = New DataView
        If _presenter.ListSearch.Count > 0 Then
            ' Column types are taken from item 0, so every item must share that type. The loop
            ' below also casts each item to cSearchVendorDataset.
            Dim mypropertyInfo As System.Reflection.PropertyInfo() = (_presenter.ListSearch.Item(0)).[GetType]().GetProperties()
            Dim colls As New List(Of String)
            For Each myPropInfo As PropertyInfo In mypropertyInfo

                ' Only these five properties become columns. The visible columns bind to
                ' PaddedFFVendorID, StoreName and Name. The click handler reads ID and LA_ID, so
                ' dropping either breaks the links.
                If myPropInfo.Name = "PaddedFFVendorID" OrElse myPropInfo.Name = "StoreName" OrElse myPropInfo.Name = "Name" OrElse _
                   myPropInfo.Name = "ID" OrElse myPropInfo.Name = "LA_ID" Then
                    Dim typeName As String = myPropInfo.PropertyType.Name.ToString
                    ' PropertyType.Name is "Nullable`1" for every nullable type, and a DataColumn
                    ' cannot be typed as Nullable(Of T). Nullables therefore default to String,
                    ' and the checks below narrow Int32, DateTime and DateTimeOffset back to their
                    ' base types. Any other nullable, such as Guid?, stays a String column.
                    If typeName.StartsWith("Nullable`1") Then
                        typeName = "String"
                    End If
                    If (myPropInfo.PropertyType.FullName.StartsWith("System.Nullable`1[[System.Int32")) Then
                        typeName = "Int32"
                    End If
                    If (myPropInfo.PropertyType.FullName.StartsWith("System.Nullable`1[[System.DateTime")) Then
                        typeName = "DateTime"
                    End If
                    If (myPropInfo.PropertyType.FullName.StartsWith("System.Nullable`1[[System.DateTimeOffset")) Then
                        typeName = "DateTimeOffset"
                    End If
                    ' Only short names in the System namespace resolve this way. For example, Guid
                    ' becomes "System.Guid".
                    typeName = "System." + typeName
                    Dim tp As Type = Type.[GetType](typeName)
                    ' Hashtable lives in System.Collections, so the composed name does not
                    ' resolve. Such a property gets an untyped column, which defaults to String.
                    If typeName <> "System.Hashtable" Then
                        dt.Columns.Add(myPropInfo.Name, tp)
                        colls.Add(myPropInfo.Name)
                    Else
                        dt.Columns.Add(myPropInfo.Name)
                        colls.Add(myPropInfo.Name)
                    End If
                End If
            Next
            For Each l As cSearchVendorDataset In _presenter.ListSearch
                ' DataRow values are positional, so getValues must return them in the same order
                ' the columns were added.
                Dim values As Object() = getValues(colls, l)
                dt.Rows.Add(values)
            Next
            dv = dt.DefaultView
            ' Binding a DataView gives the grid a sortable source, which grdSearchResults.Sort
            ' needs.
            grdSearchResults.DataSource = dv
        Else
            ' With no items the empty list is bound directly. There are no rows, so header sorting
            ' and link clicks do nothing.
            grdSearchResults.DataSource = _presenter.ListSearch
        End If
    End Sub

    ''' <summary>
    ''' Gets the values of each property
    ''' </summary>
    ''' <param name="columns"></param>
    ''' <param name="instance"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getValues(ByVal columns As List(Of String), ByVal instance As Object) As Object()
        Dim propValues(columns.Count - 1) As Object
        Dim index As Int16 = 0
        For index = 0 To propValues.Length - 1
            ' Each name must be a public property of the instance. An empty list gives an empty
            ' array and the loop does not run.
            Dim value As Object = instance.GetType().GetProperty(columns.Item(index)).GetValue(instance, Nothing)
            propValues(index) = value
        Next
        Return propValues
    End Function

    ''' <summary>
    ''' What to do when the form is shown
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Me.txtVendorID.Focus()
    End Sub

    Private Sub OnVendorLinkClick(ByVal ID As Guid, ByVal LA_ID As Guid, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal IsEBT As Boolean)
        Cursor = Cursors.WaitCursor
        _presenter.LoadVendorScreenNode(ID, LA_ID, StartDate, EndDate, IsEBT)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prepare the Bindings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareBindings()
    End Sub

    ''' <summary>
    ''' Prepares the controls
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PrepareControls() Implements IVendorList.PrepareControls
        If Not txtVendorID Is Nothing Then
            ' Replaces the designer's MaxLength of 6.
            txtVendorID.MaxLength = _presenter.VendorIDLength
        End If

        'Default the end date
        dtmEndDate = DateTime.Now
        ' Both dates are taken once, here, so the end date does not advance while the panel stays
        ' open.
        _presenter.Criteria.StatusAsOfDateList = DateTime.Now

        'Default the start date
        dtmStartDate = _presenter.DataService.ARFCutoffDate

        GetActiveStatus()

        PrepareBindings()

        ' Set grid style
        grdSearchResults.SetGridStyle()

        grdSearchResults.AllowUserToOrderColumns = False
    End Sub

    ''' <summary>
    ''' Get the Record Status Code of Active
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetActiveStatus()

        Dim myRecStatusCode As New cVendorStatusCode
        Dim mylist As ClientList(Of cVendorStatusCode) = _presenter.VendorStatusList(False)

        'Find the active status
        myRecStatusCode = mylist.FindFirstInTheList(New Hashtable From {{"VendorStatusCd", "A"}})

        If Not myRecStatusCode Is Nothing Then
            _presenter.Criteria.StatusCodeIDList = myRecStatusCode.ID.ToString
        End If
    End Sub

    ''' <summary>
    ''' Reads all the values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadValues()
        If Not MyBase.Controls Is Nothing Then

            For Each bControl As Control In MyBase.Controls
                ' Only the first binding of each direct child of the form is re-read.
                If (bControl.DataBindings.Count > 0) Then
                    bControl.DataBindings(0).ReadValue()
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Sorts the Grid by header.
    ''' </summary>
    ''' <param name="sender">DataGrid</param>
    ''' <param name="e">Event Arguments</param>
    ''' <remarks></remarks>
    Public Sub Grd_Header_Sort(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSearchResults.ColumnHeaderMouseClick

        ' If there are no rows, no sort
        If Me.grdSearchResults.Rows.Count > 0 Then
            ' If you are sorting the same column
            If e.ColumnIndex <> colRSR.Index Then
                ' This compares the column Name, not DataPropertyName. _currentSortColumn is set
                ' by ResetGridGlyphs before any rows exist, so it is never Nothing here. A repeat
                ' click on the same column toggles the order; a new column starts ascending.
                If Me._currentSortColumn.Equals(grdSearchResults.Columns(e.ColumnIndex).Name) Then
                    ' If last sorting was in Ascending Order then set the sorting to Descending Order
                    If Me._currentSortOrder = SortOrder.Ascending Then
                        _currentSortOrder = SortOrder.Descending
                        _currentSortOrderComp = System.ComponentModel.ListSortDirection.Descending
                        ' If last sorting was in Descending Order then set the sorting to Ascending Order
                    Else
                        _currentSortOrder = SortOrder.Ascending
                        _currentSortOrderComp = System.ComponentModel.ListSortDirection.Ascending
                    End If
                Else
                    _currentSortColumn = grdSearchResults.Columns(e.ColumnIndex).Name
                    _currentSortOrder = SortOrder.Ascending
                    _currentSortOrderComp = System.ComponentModel.ListSortDirection.Ascending
                End If

                If Not Me.grdSearchResults.DataSource Is Nothing Then
                    If Not _presenter.ListSearch Is Nothing Then
                        ' Perform the sort in grid and the class
                        Me.grdSearchResults.Sort(Me.grdSearchResults.Columns(e.ColumnIndex), _currentSortOrderComp)
                        ' Keeps the presenter's list in the same order as the grid, keyed by the
                        ' bound property name.
                        _presenter.ListSearch.SortList(grdSearchResults.Columns(e.ColumnIndex).DataPropertyName, _currentSortOrderComp)
                        grdSearchResults.Refresh()
                    End If
                End If

                ReadValues()
                Me.SetGridGlyphs()
            End If
        End If
    End Sub 'Grd_Header_Sort

    ''' <summary>
    ''' Reset the column so we are not showing the sort glyph
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetGridGlyphs()

        If Not (grdSearchResults Is Nothing) Then
            Dim myColumn As DataGridViewColumn
            For Each myColumn In grdSearchResults.Columns
                myColumn.HeaderCell.SortGlyphDirection = SortOrder.None
            Next
        End If

        ' Set the default sort: Vendor ID - Ascending
        _currentSortColumn = "grdVendorID"
        _currentSortOrder = SortOrder.Ascending
        _currentSortOrderComp = System.ComponentModel.ListSortDirection.Ascending
        _presenter.Criteria.SortOrder = "i"
    End Sub

    ''' <summary>
    ''' Set the correct sort glyph for the column that is sorted
    ''' Note: we need this because Windows will set the glyph when we sort
    ''' Note: By default we *CANNOT SHOW THE SAME SORT* for the vendor list
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGridGlyphs()

        ' Reset the column so we are not showing the sort glyph
        If Not (grdSearchResults Is Nothing) Then
            Dim myColumn As DataGridViewColumn
            For Each myColumn In grdSearchResults.Columns
                myColumn.HeaderCell.SortGlyphDirection = SortOrder.None
            Next

            'Put the glyph for our current sort order on the current sort column
            grdSearchResults.Columns(_currentSortColumn).HeaderCell.SortGlyphDirection = _currentSortOrder
        End If
    End Sub

    ''' <summary>
    ''' Load the List Search
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadListSearch()

        Dim myClientList As ClientList(Of cSearchVendorDataset)

        ' The key 1 entry marks a list load as started, so only one load runs until a refresh
        ' removes it. The continuation runs even when the body skips the load, and then rebinds
        ' whatever ListSearch already holds.
        Task.Factory.StartNew(Sub()
                                  If Not _asyncCallsList.ContainsKey(1) Then
                                      _asyncCallsList.TryAdd(1, False)
                                      myClientList = _presenter.Criteria.LoadListSearchAsync()
                                      ' Set from the pool thread. A header sort that arrives
                                      ' before the rebind reads this list.
                                      _presenter.ListSearch = myClientList   ' buffer this in case a sort happens before the call is complete 
                                  End If
                              End Sub).ContinueWith(Sub(t As Task)
                                                        If t.IsFaulted Then Me.Invoke(Sub() MessageBox.Show(t.Exception.GetBaseException().Message))
                                                        OncompletedAsync()
                                                    End Sub)
    End Sub

    ''' <summary>
    ''' On Completion of ASync call
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OncompletedAsync()
        ' The continuation runs on a pool thread, so grid and button updates are marshalled to the
        ' UI thread. Invoke needs the form's window handle to exist.
        Me.Invoke(Sub()
                      LoadValuesafterAsync()
                  End Sub)

    End Sub

    ''' <summary>
    ''' Loads Values After Task completes
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadValuesafterAsync()
        ResetGridGlyphs()
        If Not (_presenter.ListSearch Is Nothing) Then
            If Not (grdSearchResults Is Nothing) Then
                BindList()
                If Not grdSearchResults.DataSource Is Nothing AndAlso Not grdSearchResults.Rows Is Nothing AndAlso grdSearchResults.Rows.Count > 0 AndAlso grdSearchResults.Columns.Count > 0 Then
                    ' This matches the Vendor ID ascending glyph set by ResetGridGlyphs.
                    grdSearchResults.Sort(grdVendorID, ComponentModel.ListSortDirection.Ascending)
                    grdSearchResults.Refresh()
                End If
            End If
        End If

        'No data            
        ReadValues()
        SetGridGlyphs()
        btnRefresh.Enabled = True
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Try
            If Not String.IsNullOrEmpty(txtVendorID.Text.ToString) Then
                Dim VendorDataSet As cSearchVendorDataset = Nothing
                Dim VendorListSearch As ClientList(Of cSearchVendorDataset) = Nothing
                Dim blnValidate As Boolean = False

                'flag IsEbtFoodDelivery for loading vendor screen on clicking loadbutton
                Dim IsEbtFoodDelivery As Boolean = _presenter.DataService.IsEbtFoodDelivery()
                ' This filter stays set after the load. LoadGrid clears it before a full list load
                ' so the list is not limited to the last typed ID.
                _presenter.Criteria.VendorIDListSearch = txtVendorID.Text.Trim.ToString

                VendorListSearch = _presenter.Criteria.LoadList
                If Not VendorListSearch Is Nothing AndAlso VendorListSearch.Count > 0 Then
                    ' Only the first Active match is opened. A vendor found only with another
                    ' status is reported as not existing.
                    VendorDataSet = VendorListSearch.FindFirstInTheList("StatusCodeDc", "Active")
                    If Not VendorDataSet Is Nothing Then
                        'Call Load trees
                        If IsEbtFoodDelivery Then
                            blnValidate = _presenter.Validate(dtmStartDate, dtmEndDate)
                        Else
                            blnValidate = True
                        End If
                        If blnValidate Then
                            If IsEbtFoodDelivery Then
                                Me.OnVendorLinkClick(VendorDataSet.ID, VendorDataSet.LA_ID, dtmStartDate, dtmEndDate, IsEbtFoodDelivery)
                            Else
                                Me.OnVendorLinkClick(VendorDataSet.ID, VendorDataSet.LA_ID, Nothing, Nothing, IsEbtFoodDelivery)
                            End If
                        Else
                            'Alerting user, that vendoer not found
                            MessageBox.Show("Vendor does not exist")
                        End If
                    Else
                        'Alerting user, that vendoer not found
                        MessageBox.Show("Vendor does not exist")
                    End If
                Else
                    'Alerting user, that vendoer not found
                    MessageBox.Show("Vendor does not exist")
                End If
            Else
                'Alerting user, that vendoer not found
                MessageBox.Show("Vendor does not exist")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub
End Class
