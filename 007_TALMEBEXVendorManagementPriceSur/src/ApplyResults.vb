' Lets the user pick a price survey and one of its survey results, review that result's details in
' a grid, and write the chosen details' prices into cContainerPeerGroup records. Three binding
' sources are chained master to detail: surveys, then results, then details. A position change in
' either of the first two rebuilds the grid through PopulateGrid, which filters details by
' category and collapses each PCon_ID, PG_ID and CPG_ID combination into its newest row. Applying
' prices checks the effective date and inclusion, asks for confirmation, updates or creates one
' peer group record per included detail and saves through the presenter. Presenter must be set
' before PrepareControls or BindAll, since nearly every member dereferences it.
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface

Public Class ApplyResults
    Implements IApplyResults

    ''' <summary>
    ''' When this is Guid.Empty no category filter applies and PopulateGrid keeps every detail; any
    ''' other value keeps only details whose CategoryGuid matches.
    ''' </summary>
    Private _categoryFilter As Guid = Guid.Empty
    Private _currentSurveyResultId As System.Guid
    ''' <summary>
    ''' Written only through the property, which dtmEffectiveDt binds with
    ''' DataSourceUpdateMode.Never, and read by the apply-prices validation and by ApplyPrices.
    ''' </summary>
    Private _effectiveDt As Date?
    ''' <summary>
    ''' Set only around the presenter's OnViewReady and the base OnLoad.
    ''' </summary>
    Private _isLoading As Boolean = False
    Private _presenter As ApplyResultsPresenter
    ''' <summary>
    ''' Shared between ApplyPrices, PopulateGrid and the KeepAlive thread they start: the thread
    ''' keeps polling the session while this stays True, and either side may clear it.
    ''' </summary>
    Private isAlive As Boolean = False

    Sub New()

        ' This call is required by the Windows Form Designer.
        Me.TopLevel = False
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The whole loop and the save run on the UI thread while a background thread keeps checking
    ''' the session; the Finally clears the flag even when a detail or DoSave throws, so the polling
    ''' thread stops after its next wake-up.
    ''' </summary>
    Private Sub ApplyPrices()
        isAlive = True
        Dim keepThreadAlive As System.Threading.Thread = New System.Threading.Thread(AddressOf KeepAlive)
        keepThreadAlive.IsBackground = True
        keepThreadAlive.Start()
        Try
            ' Walks the current result's full detail list, not the grouped list bound to the grid,
            ' so a detail's Include value counts here even when the category filter or grouping
            ' keeps it out of view.
            For Each detail As cSurveyResultsDetail In CurrentSurveyResult.cSurveyResultsDetailList
                If detail.Include Then
                    ApplyPrices(detail)
                End If
            Next
            ' Nothing is saved until every included detail has been applied to the in-memory peer
            ' group records.
            _presenter.DoSave()
        Finally
            isAlive = False
        End Try
    End Sub

    ''' <summary>
    ''' EffectiveDt must have a value here, which the click handler checks before confirming, and
    ''' AvgPriceAmt must have a value too, since .Value on an empty Nullable throws
    ''' InvalidOperationException.
    ''' </summary>
    Private Sub ApplyPrices(ByVal detail As cSurveyResultsDetail)
        'Get relevant cpg
        Dim cpg As cContainerPeerGroup = _presenter.GetContainerPeerGroup(detail.PG_ID, detail.PCon_ID, EffectiveDt.Value)
        ' No record exists yet for this peer group and container at the effective date, so a new
        ' one is built and added to the presenter's data, where DoSave picks it up.
        If cpg Is Nothing Then 'Add a new one
            cpg = New cContainerPeerGroup
            cpg.ID = Guid.NewGuid
            cpg.PG_ID = detail.PG_ID
            cpg.PCon_ID = detail.PCon_ID
            cpg.InsertDt = Now
            cpg.InsertStfpID = Nothing
            cpg.ModifyDt = Now
            cpg.ModifyStfpID = Nothing
            _presenter.Data.cContainerPeerGroupList.Add(cpg)
            ' The detail's previous CPG_ID is kept in OLDCPG_ID before the detail is re-pointed at
            ' the new record.
            detail.OLDCPG_ID = detail.CPG_ID
            detail.CPG_ID = cpg.ID
        End If
        'Assign new price information
        cpg.EffectiveDt = EffectiveDt.Value
        cpg.PriceAmt = detail.AvgPriceAmt.Value
        cpg.StandardDeviation = detail.StandardDeviation
        cpg.Factor = detail.Factor

        ' Overrides take precedence: the survey average and deviation are written first and
        ' replaced only when an override is present, so a detail with OverridePriceAmt set and no
        ' OverrideStandardDeviation ends with the override price and the survey deviation.
        If Not detail.OverridePriceAmt Is Nothing Then
            cpg.PriceAmt = detail.OverridePriceAmt.Value
        End If
        If Not detail.OverrideStandardDeviation Is Nothing Then
            cpg.StandardDeviation = detail.OverrideStandardDeviation.Value
        End If
    End Sub

    ''' <summary>
    ''' Binds both navigators and then rebuilds the grid for whatever survey and result are current.
    ''' </summary>
    Private Sub IApplyResults_BindAll() Implements IApplyResults.BindAll
        bsPriceSurvey.DataSource = _presenter.Data
        bngPrimary.BindingSource = bsPriceSurvey
        NavigatorControl.BindingSource = bsSurveyResult
        PopulateGrid()
    End Sub
    Private Sub IApplyResults_BindAll(ByVal mainViewedGuid As System.Nullable(Of System.Guid)) Implements IApplyResults.BindAll
        IApplyResults_BindAll()
        ' When mainViewedGuid is Nothing the lifted comparison yields Nothing, which If treats as
        ' False, so only the plain binding above happens.
        If mainViewedGuid <> Guid.Empty Then
            Dim index As Integer = 0
            ' Position is found by counting, so the survey that matches third gets index 2; the
            ' first match wins and selects that survey's last result.
            For Each cps As cPriceSurvey In _presenter.Data.cPriceSurveyList
                If cps.ID = mainViewedGuid Then
                    bsPriceSurvey.Position = index
                    bsSurveyResult.MoveLast()
                    Exit Sub
                End If
                index += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Turns off list-change notifications before releasing each binding source, so tearing down
    ''' the view does not fire further grid updates.
    ''' </summary>
    Private Sub IApplyResults_PrepareToClose() Implements IApplyResults.PrepareToClose
        If Not bsSurveyResultsDetail Is Nothing Then
            bsSurveyResultsDetail.RaiseListChangedEvents = False

            bsSurveyResultsDetail = Nothing
        End If
        If Not bsSurveyResult Is Nothing Then
            bsSurveyResult.RaiseListChangedEvents = False

            bsSurveyResult = Nothing
        End If
        If Not bsPriceSurvey Is Nothing Then
            bsPriceSurvey.RaiseListChangedEvents = False

            bsPriceSurvey = Nothing
        End If
    End Sub

    Private Sub btnApplyPrices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyPrices.Click
        Dim btn As MessageBoxButtons = MessageBoxButtons.OK
        ' Validation runs in order: a missing date, then a date before tomorrow, then no included
        ' rows; the first failure shows its message and stops before any confirmation.
        If Not EffectiveDt.HasValue Then
            MessageBox.Show("Effective Date must have a value for this operation.", "Applying Prices", btn, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Only dates from tomorrow onward pass: on day D, an effective date of D is rejected and D
        ' plus one is accepted.
        If MyConvert.Nullable(Of Date)(EffectiveDt) < Date.Today.AddDays(1) Then
            MessageBox.Show("Effective Date must be greater than Today for this operation.", "Applying Prices", btn, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Not IsOneIncluded() Then
            MessageBox.Show("There must be at least one detail included for this operation.", "Applying Prices", btn, MessageBoxIcon.Information)
            Exit Sub
        End If


        ' The confirmation text comes from the error message service by its number, not from a
        ' literal string.
        Dim errorSvc As IErrorMessageService = _presenter.WorkItem.Services.Get(Of IErrorMessageService)()
        Dim result As DialogResult = MessageBox.Show(errorSvc.GetErrorMessage(29806).PublicErrorDc, "Save Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result.Equals(DialogResult.Yes) Then
            ApplyPrices()
        End If

    End Sub

    ''' <summary>
    ''' Marks every row currently in the grid's list; rows hidden by the category filter or grouping
    ''' keep their previous Include value.
    ''' </summary>
    Private Sub btnIncludeAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncludeAll.Click
        For Each detail As cSurveyResultsDetail In bsSurveyResultsDetail.List
            detail.Include = True
        Next
        ' The entities are changed directly rather than through the binding source, so the grid is
        ' refreshed to show the new check states.
        grdDetail.Refresh()
    End Sub

    Private Sub btnIncludeNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncludeNone.Click
        For Each detail As cSurveyResultsDetail In bsSurveyResultsDetail.List
            detail.Include = False
        Next
        grdDetail.Refresh()
    End Sub

    ''' <summary>
    ''' Setting this switches navigation on or off in the secondary navigator.
    ''' </summary>
    Private WriteOnly Property CanNavigate() As Boolean
        Set(ByVal value As Boolean)
            NavigatorControl.EnableNavigation = value
        End Set
    End Property

    Public Property CategoryFilter() As System.Guid
        Get
            Return _categoryFilter
        End Get
        Set(ByVal value As System.Guid)
            ' The grid is rebuilt only when the value really changes; cboCategory writes this
            ' property through the binding set up in PrepareCboCategory.
            If Not value.Equals(_categoryFilter) Then
                _categoryFilter = value
                PopulateGrid()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the current survey's ID; when there is no current survey no value is returned
    ''' explicitly.
    ''' </summary>
    Private Function IApplyResults_CurrentMainViewedGuid() As System.Guid Implements IApplyResults.CurrentMainViewedGuid
        If Not CurrentPriceSurvey Is Nothing Then Return CurrentPriceSurvey.ID
    End Function

    Private ReadOnly Property CurrentPriceSurvey() As cPriceSurvey
        Get
            ' BindingSource.Current returns Nothing when the source is empty.
            Return bsPriceSurvey.Current
        End Get
    End Property

    Private ReadOnly Property CurrentSurveyResult() As cSurveyResult
        Get
            ' Mono reports position changes while the survey's result list is being replaced, when
            ' the position is not yet inside the new list.
            If bsSurveyResult.Position < 0 OrElse bsSurveyResult.Position >= bsSurveyResult.Count Then Return Nothing
            ' The range check above guarantees a valid position, so Current is the selected
            ' result.
            Return bsSurveyResult.Current
        End Get
    End Property

    Public Property EffectiveDt() As Date?
        Get
            Return _effectiveDt
        End Get
        Set(ByVal value As Date?)
            _effectiveDt = value
        End Set
    End Property

    ''' <summary>
    ''' Handling DataError, even with an empty body, stops the DataGridView from showing its default
    ''' error dialog when a cell value fails to convert.
    ''' </summary>
    Private Sub grdDetail_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdDetail.DataError

    End Sub

    ''' <summary>
    ''' Configures the editing text box each time a cell edit starts: price columns take decimals
    ''' with four integer digits, the override deviation takes decimals with two, and every other
    ''' column takes text.
    ''' </summary>
    Private Sub grdDetail_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdDetail.EditingControlShowing
        Dim txtbox As TextBox = CType(grdDetail.EditingControl, TextBox)
        Dim colIndex As Integer = grdDetail.CurrentCell.ColumnIndex
        If colIndex = grdSurveyPrice.Index OrElse colIndex = grdOverridePrice.Index Then
            extbase.SetValueType(txtbox, TALMEBEX.Infrastructure.Control.AcceptedType.DecimalType)
            extbase.SetIntegerLength(txtbox, 4)
        ElseIf colIndex = grdOverrideSD.Index Then
            extbase.SetValueType(txtbox, TALMEBEX.Infrastructure.Control.AcceptedType.DecimalType)
            extbase.SetIntegerLength(txtbox, 2)
        Else
            extbase.SetValueType(txtbox, TALMEBEX.Infrastructure.Control.AcceptedType.StringType)
        End If
    End Sub

    ''' <summary>
    ''' Looks only at rows in the grid's list and stops at the first included one.
    ''' </summary>
    Private Function IsOneIncluded() As Boolean
        Dim toReturn As Boolean = False
        For Each detail As cSurveyResultsDetail In bsSurveyResultsDetail.List
            If detail.Include Then
                toReturn = True
                Exit For
            End If
        Next
        Return toReturn
    End Function

    ''' <summary>
    ''' Apply Prices is enabled only when the view is not read-only, the user may run Calculate and
    ''' Apply Prices, may edit, and the current result has at least one detail. The include buttons
    ''' and effective date depend on details alone.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IApplyResults.MakeReadOnly
        Dim hasDetails As Boolean = False

        If Not CurrentSurveyResult Is Nothing Then
            hasDetails = (CurrentSurveyResult.cSurveyResultsDetailList.Count > 0)
        End If
        ' The apply button is enabled only when every condition holds; read-only mode, a missing
        ' right or no details each disable it.
        btnApplyPrices.Enabled = If(value OrElse Not MayProcess() OrElse Not _canEdit, False, hasDetails)
        btnApplyPrices.TabStop = If(value, False, hasDetails)
        btnIncludeAll.Enabled = hasDetails
        btnIncludeAll.TabStop = hasDetails
        btnIncludeNone.Enabled = hasDetails
        btnIncludeNone.TabStop = hasDetails

        dtmEffectiveDt.ReadOnly = Not hasDetails
        dtmEffectiveDt.TabStop = hasDetails

        extbase.SetRequired(lblEffectiveDate, Not value)

        grdInclude.ReadOnly = value

        grdOverridePrice.ReadOnly = value

        grdOverrideSD.ReadOnly = value

        grdDetail.TabStop = Not value
        ' Descriptive and historical columns stay read-only in every mode; only Include and the
        ' two override columns follow the value passed in.
        grdDescription.ReadOnly = True
        grdLastDate.ReadOnly = True
        grdLastMax.ReadOnly = True
        grdLastPrice.ReadOnly = True
        grdPeerGroupNumber.ReadOnly = True
        grdSampleCount.ReadOnly = True
        grdSurveyMax.ReadOnly = True
    End Sub

    Private Function MayProcess() As Boolean
        ' Rights are looked up by the fixed unit name, separately from the view-level rights used
        ' in SetSecurity.
        Dim access As IUnitAccess = _presenter.GetAccessForVM("Calculate and Apply Prices")
        Return access.CanExecute
    End Function
    ''' <summary>
    ''' The loading flag is raised only for the presenter's OnViewReady and the base load.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        _isLoading = True
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        _isLoading = False
        Me.bngPrimary.cboNavigator.Size = New Size(300, 25)

    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid for the current result: fills lazily loaded details, applies the
    ''' category filter, groups the rows, and binds one row per group.
    ''' </summary>
    Private Sub PopulateGrid()
        ' The binding sources report position changes (Mono does) while the designer code
        ' initializes them and when the form is shown, before the view binds its data; there is
        ' nothing to show yet.
        If _presenter Is Nothing OrElse bsPriceSurvey.DataSource Is Nothing Then Return
        Dim surveyResultsDetailListFiltered As ClientList(Of cSurveyResultsDetail) = New ClientList(Of cSurveyResultsDetail)
        Dim surveyResultsDetailListAveraged As ClientList(Of cSurveyResultsDetail) = New ClientList(Of cSurveyResultsDetail)
        ' Populating details can go back to the presenter, so the session-polling thread runs
        ' while the grid is rebuilt.
        Dim keepThreadAlive As System.Threading.Thread = New System.Threading.Thread(AddressOf KeepAlive)
        isAlive = True
        keepThreadAlive.IsBackground = True
        keepThreadAlive.Start()
        ' The grid is detached first and reattached below only when rows exist, so an empty result
        ' leaves it with no data source.
        grdDetail.DataSource = Nothing

        If Not CurrentSurveyResult Is Nothing Then
            Dim surveyResultsDetailList As ClientList(Of cSurveyResultsDetail) = CurrentSurveyResult.cSurveyResultsDetailList
            If Not surveyResultsDetailList Is Nothing Then
                For Each detail As cSurveyResultsDetail In surveyResultsDetailList
                    ' Details are filled by the presenter only once, on the first rebuild that
                    ' reaches them; later rebuilds reuse the stored values.
                    If Not detail.HasBeenPopulatedAfterRetrieval Then
                        _presenter.PopulateSurveyResultDetail(detail)
                    End If
                    ' A detail passes when no filter is set or its CategoryGuid equals the filter.
                    If CategoryFilter.Equals(Guid.Empty) OrElse CategoryFilter.Equals(detail.CategoryGuid) Then
                        surveyResultsDetailListFiltered.Add(detail)
                    End If
                Next
            End If

            Dim averageSampleHash As Hashtable = New Hashtable
            'The query gives us a grouping of the detail list by pcon, pg, cpg
            '  We use the anonymous type here so we can group by more than one field.
            Dim query = From x As cSurveyResultsDetail In surveyResultsDetailListFiltered _
                Where x.PCon_ID.ToString <> "" AndAlso x.PCon_ID.ToString <> Guid.Empty.ToString _
                Group x By x.PCon_ID, x.PG_ID, x.CPG_ID Into newgroup = Group

            ' Only the grouped detail sequences are kept; each becomes one grid row.
            Dim results As List(Of IEnumerable(Of cSurveyResultsDetail)) = (From i In query Select i.newgroup).ToList

            ' For example, three details in one group with Sample values 2, 3 and Nothing sum to
            ' 5, because Sum over Integer? skips Nothing values. The detail with the latest
            ' LastDate is then shown with AverageSample 5.
            For Each grouping As IEnumerable(Of cSurveyResultsDetail) In results
                'For each grouping, total the samples of the grouping
                Dim totalSampleValueForGroup As Integer = (From x1 In grouping Select CType(x1.Sample, Integer?)).Sum
                'then Use that existing item as the first of the grouping to be added to our flattened list for the grid
                Dim newer As cSurveyResultsDetail = (From x In grouping Order By x.LastDate Descending).First
                ' The total is written onto the chosen entity itself, so it persists on that
                ' detail after the grid is rebuilt again.
                newer.AverageSample = totalSampleValueForGroup
                surveyResultsDetailListAveraged.Add(newer)
            Next
        
            surveyResultsDetailListFiltered.SortList("SortString", ListSortDirection.Ascending)  'ComponentModel can help us sort
            surveyResultsDetailListAveraged.SortList("SortString", ListSortDirection.Ascending)  'ComponentModel can help us sort

        End If
        'Bind the grid!
        Dim colAveraged As ClientList(Of cSurveyResultsDetail) = New ClientList(Of cSurveyResultsDetail)
        ' The list has no cSurveyResultsDetailList member: the framework drops such a DataMember when
        ' the DataSource is replaced, Mono does not.
        bsSurveyResultsDetail.DataMember = String.Empty
        ' The detail source is re-pointed from the result chain built in PrepareBindingSources to
        ' the flat grouped list; the DataMember cleared above keeps it from looking for a member
        ' that list lacks.
        bsSurveyResultsDetail.DataSource = surveyResultsDetailListAveraged

        If Not bsSurveyResultsDetail Is Nothing AndAlso bsSurveyResultsDetail.Count <> 0 Then
            grdDetail.DataSource = bsSurveyResultsDetail
        End If
        ' Forcing a metadata reset makes the grid re-read the columns of the newly assigned list.
        bsSurveyResultsDetail.ResetBindings(True)
        ' Button and column states are recalculated because the number of details may have
        ' changed.
        MakeReadOnly(False)
        isAlive = False
    End Sub

    ''' <summary>
    ''' Each DataMember is set before its DataSource so each source resolves its list through the
    ''' chain: data set to surveys, the survey source to results, and the result source to details.
    ''' </summary>
    Private Sub PrepareBindingSources()
        bsPriceSurvey.DataMember = "cPriceSurveyList"
        bsSurveyResult.DataMember = "cSurveyResultList"
        bsSurveyResultsDetail.DataMember = "cSurveyResultsDetailList"

        Dim _psds As cPriceSurveyDatasetEntity = _presenter.Data
        ' Peer groups are arranged by the presenter only when both the current and previous peer
        ' group lists are empty, so repeated preparation does not arrange them again.
        If (_psds.CurrentContainerPeerGroupList.Count <= 0) AndAlso (_psds.PreviousContainerPeerGroupList.Count <= 0) Then
            _presenter.ArrangeContainerPeerGroups()
        End If
        bsPriceSurvey.DataSource = _psds
        bsSurveyResult.DataSource = bsPriceSurvey
        bsSurveyResultsDetail.DataSource = bsSurveyResult
    End Sub

    Private Sub PrepareCboCategory()
        With cboCategory
            ' MyList gets the categories from the first call and MyActiveList those from the
            ' second; they differ only in the first argument.
            .MyList = _presenter.GetFoodCategories(False, True)
            .MyActiveList = _presenter.GetFoodCategories(True, True)
            .DisplayMember = "CategoryDisplayNumberAndName"
            .ValueMember = "ID"
            .DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me, "CategoryFilter"))
        End With
    End Sub

    Private Sub PrepareControlBindings()

        ' With DataSourceUpdateMode.Never the control displays EffectiveDt but does not write
        ' edits back through this binding.
        Me.dtmEffectiveDt.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("NullableValue", Me, "EffectiveDt", True, DataSourceUpdateMode.Never))

    End Sub

    ''' <summary>
    ''' Order matters: binding sources must exist before the navigators, bindings and grid attach to
    ''' them, and MakeReadOnly needs the current result the sources expose.
    ''' </summary>
    Private Sub IApplyResults_PrepareControls() Implements IApplyResults.PrepareControls
        PrepareBindingSources()
        PrepareNavigator1()
        PrepareNavigator2()
        PrepareControlBindings()
        PrepareCboCategory()
        PrepareGrid()
   
        MakeReadOnly(False)
        ' Moving forward and back raises PositionChanged, and so PopulateGrid, when the list has
        ' more than one survey; with a single survey both moves leave the position unchanged.
        If bsPriceSurvey.Count > 0 Then
            bsPriceSurvey.MoveNext()
            bsPriceSurvey.MovePrevious()
        End If
    End Sub

    ''' <summary>
    ''' Percent pricing widens the description column and hides the three standard deviation
    ''' columns; the other columns keep fixed widths and formats.
    ''' </summary>
    Private Sub PrepareGrid()
        With grdDetail
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .SetGridStyle()
            .DataSource = bsSurveyResultsDetail
            With grdDescription
                If _presenter.IsPercentPricing Then
                    .Width = 238
                Else
                    .Width = 130
                End If
                .DataPropertyName = "Description"
            End With
            With grdPeerGroupNumber
                .Width = 26
                .DataPropertyName = "PeerGroupNumber"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            With grdLastDate
                .Width = 65
                .DataPropertyName = "LastDate"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            With grdLastPrice
                .Width = 66
                .DataPropertyName = "LastPrice"
                .DefaultCellStyle.Format = "$#,###.00000"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With grdLastSD
                If _presenter.IsPercentPricing Then
                    .Visible = False
                Else
                    .Visible = True
                End If
                .Width = 53
                .DataPropertyName = "LastStdDev"
                .DefaultCellStyle.Format = "$##.000"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With grdLastMax
                .Width = 62
                .DataPropertyName = "LastMaxPrice"
                .DefaultCellStyle.Format = "$#,###.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With grdSampleCount
                .Width = 53
                .DataPropertyName = "AverageSample"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            With grdSurveyPrice
                .Width = 68
                .DataPropertyName = "AvgPriceAmt"
                .DefaultCellStyle.Format = "$#,###.00000"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Price entry is capped at ten characters, matching the override price column.
                .MaxInputLength = 10
            End With
            With grdSurvSD
                If _presenter.IsPercentPricing Then
                    .Visible = False
                Else
                    .Visible = True
                End If
                .Width = 55
                .DataPropertyName = "StandardDeviation"
                .DefaultCellStyle.Format = "$##.000"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With grdSurveyMax
                .Width = 64
                .DataPropertyName = "SurveyMaxPrice"
                .DefaultCellStyle.Format = "$#,###.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With grdOverridePrice
                .Width = 58
                .DataPropertyName = "OverridePriceAmt"
                .DefaultCellStyle.Format = "$#,###.00000"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 10
            End With
            With grdOverrideSD
                If _presenter.IsPercentPricing Then
                    .Visible = False
                Else
                    .Visible = True
                End If
                .Width = 55
                .DataPropertyName = "OverrideStandardDeviation"
                .DefaultCellStyle.Format = "$##.000"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With grdInclude
                .Width = 40
                .DataPropertyName = "Include"
            End With
            grdDetail.SetGridStyle()
            grdDetail.DataSource = bsSurveyResultsDetail
        End With
    End Sub

    ''' <summary>
    ''' The primary navigator walks the surveys by Name, with adding, editing and deleting turned
    ''' off.
    ''' </summary>
    Private Sub PrepareNavigator1()
        With bngPrimary
            .BindingSource = bsPriceSurvey
            .DisplayMember = "Name"
            .ValueMember = "SL_ID"
            .NavigatorDeleteIsUsed = False
            .NavigatorEditIsUsed = False
            .NavigatorAddIsUsed = False

        End With
    End Sub

    ''' <summary>
    ''' The secondary navigator walks the selected survey's results by ProcessDt, also without add,
    ''' edit or delete.
    ''' </summary>
    Private Sub PrepareNavigator2()
        With NavigatorControl
            .BindingSource = bsSurveyResult
            .DisplayMember = "ProcessDt"
            .ValueMember = "PS_ID"
            .PenEnabled = False
            .NavigatorDeleteIsUsed = False
            .NavigatorEditIsUsed = False
            .NavigatorAddIsUsed = False
        End With

    End Sub

    ''' <summary>
    ''' CreateNew makes the ObjectBuilder supply a new presenter here; the setter links that
    ''' presenter back to this view.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As ApplyResultsPresenter
        Set(ByVal value As ApplyResultsPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Private Sub IApplyResults_SetFocus() Implements IApplyResults.SetFocus
        Me.txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Rights apply only when ViewName is set; missing access data denies add, edit and delete
    ''' alike.
    ''' </summary>
    Protected Overrides Sub SetSecurity()
        If Not ViewName Is Nothing Then
            Dim access As IUnitAccess
            Dim hasDetails As Boolean = False
            access = _presenter.GetAccess(Me.ViewName)
            If Not (access Is Nothing) Then
                Me._canAdd = access.CanAdd
                Me._canEdit = access.CanEdit
                Me._canDelete = access.CanDelete
            Else
                Me._canAdd = False
                Me._canEdit = False
                Me._canDelete = False
            End If

            grdDetail.SetSecurity(Me._canAdd, Me._canEdit, Me._canDelete)
            If Not CurrentSurveyResult Is Nothing Then
                hasDetails = (CurrentSurveyResult.cSurveyResultsDetailList.Count > 0)
            End If
            ' Same rule as in MakeReadOnly, without the read-only flag: the apply right, edit
            ' right and at least one detail are all required.
            btnApplyPrices.Enabled = If(Not MayProcess OrElse Not _canEdit, False, hasDetails)
        End If
        MyBase.SetSecurity()
    End Sub

    ''' <summary>
    ''' Choosing another result rebuilds the grid for it.
    ''' </summary>
    Private Sub bsSurveyResult_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsSurveyResult.PositionChanged
        PopulateGrid()
    End Sub

    ''' <summary>
    ''' Choosing another survey also rebuilds the grid, through CurrentSurveyResult.
    ''' </summary>
    Private Sub bsPriceSurvey_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsPriceSurvey.PositionChanged
        PopulateGrid()
    End Sub
    ''' <summary>
    ''' Checks the session, then sleeps five minutes, 5 * 60 * 1000 = 300000 ms, and checks again. A
    ''' bad session clears the shared flag and ends the loop. A flag cleared elsewhere is noticed
    ''' only after the current sleep ends, so the thread can outlive the work by up to five minutes.
    ''' </summary>
    Private Sub KeepAlive()
        Dim delay As Integer = 5 * 60 * 1000
        While isAlive
            If _presenter.Context.IsMySessionGood = False Then
                isAlive = False
            Else
                System.Threading.Thread.Sleep(delay)
            End If
        End While
    End Sub

End Class
