' Windows Forms view for setting up price surveys: a navigator form pages through the presenter's
' survey list, and a vendor grid shows either the included or the potential vendors of the current
' survey. The injected presenter is linked back to this view by the Presenter setter, and
' PrepareControls then wires binding sources, combos and the grid in a fixed order. Edit and add
' switch the grid to the potential list and turn on validation, whose result decides whether the
' user may navigate away. BindAll rebinds and repositions afterwards. Every print path saves
' pending changes first, then passes parameter Hashtables to the presenter's GenerateReport.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.PeerGroupController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder

Partial Public Class SurveySetup
    Inherits BaseClass_Navigator_Form
    Implements ISurveySetup

    ''' <summary>
    ''' ID of the survey last handled by OnPriceSurvey_CurrentChanged, so its heavier refresh work
    ''' runs only when the current survey really changes; it stays Guid.Empty while there is no
    ''' survey.
    ''' </summary>
    Private _currentPriceSurveyId As Guid
    ''' <summary>
    ''' Sort that the next click on the name header will apply; SortGrid toggles it between
    ''' "NameAsc" and "NameDesc", while SortIncrement also cycles through "SortString".
    ''' </summary>
    Private _nextSort As String = "NameAsc"
    Private _presenter As SurveySetupPresenter
    ''' <summary>
    ''' Backing value for UseLocalAgencyAddress, which is bound to chkReturnToLocalAgency and makes
    ''' the getReturn* functions choose agency contact data over state contact data.
    ''' </summary>
    Private _useLocalAgencyAddress As Boolean
    ''' <summary>
    ''' Set by DeleteItem so that the next OverrideSecurity re-applies the recorded-responses
    ''' restriction once and then clears it.
    ''' </summary>
    Private justDeleted As Boolean = False

    ''' <summary>
    ''' Vendor key captured before a save during Print All; a vendor is matched on both the FF
    ''' vendor ID and the local agency guid.
    ''' </summary>
    Public Class PrintFlags
        Public FFVendorID As Integer
        Public LaIDGuid As Guid
    End Class

    Sub New()

        ' A Form must have TopLevel False before it can be placed inside another control's
        ' Controls collection.
        Me.TopLevel = False

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Hooks up the binding source List and CurrentItem to the UI.
    ''' </summary>
    Public Sub BindAll() Implements ISurveySetup.BindAll
        ' ResetBindings(False) makes the bound controls re-read their values without a schema
        ' change, so the navigator and fields pick up the newly assigned presenter data.
        bsPriceSurvey.DataSource = _presenter.Data
        MyBase.NavigatorControl.BindingSource = bsPriceSurvey
        bsPriceSurvey.ResetBindings(False)

        ' A blank survey can only be printed when at least one survey exists; a count of 0
        ' disables the button.
        btnPrintBlank.Enabled = (bsPriceSurvey.Count > 0)
    End Sub

    ''' <summary>
    ''' Runs the plain BindAll, then moves the survey binding source onto the survey with the given
    ''' ID; Guid.Empty leaves the position BindAll produced.
    ''' </summary>
    Private Sub BindAll(ByVal mainViewedGuid As Guid) Implements ISurveySetup.BindAll

        Me.BindAll()

        If Not mainViewedGuid.Equals(Guid.Empty) Then
            ' Position and DataMember are compared before they are assigned, so no extra change
            ' events fire when the grid already shows the right survey and list.
            Dim setPointer As Integer = _presenter.MakeCurrent(mainViewedGuid)
            ' A rebound survey is shown in view mode, so the grid is switched back to the vendors
            ' actually included in it.
            If Not bsVendor.DataMember.Equals("IncludedSurveyVendorList") Then bsVendor.DataMember = "IncludedSurveyVendorList"
            If bsPriceSurvey.Position <> setPointer Then bsPriceSurvey.Position = setPointer
            ' Makes the vendor grid re-read its list after the member and position changes above.
            bsVendor.CurrencyManager.Refresh()
        End If
        ' Turns off the edit-mode paths: the ListChanged handlers skip validation, and SortGrid
        ' sorts the included list instead of the potential one.
        _enableValidate = False
        ' The navigator gave Edit and Delete from the rights again when BindAll handed it the surveys.
        HandleIfHasRecordedResponses()

    End Sub

    ''' <summary>
    ''' Take the binding sources out of the events that will crash the system when we are closing.
    ''' </summary> 
    Private Sub PrepareToClose() Implements ISurveySetup.PrepareToClose
        ' List change events are turned off before the reference is dropped, so the ListChanged
        ' handlers in this form do not run while the form is being torn down.
        If Not bsVendor Is Nothing Then
            bsVendor.RaiseListChangedEvents = False
            bsVendor = Nothing
        End If
        If Not bsPriceSurvey Is Nothing Then
            bsPriceSurvey.RaiseListChangedEvents = False
            bsPriceSurvey = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Set the enabled property of the navigator.
    ''' </summary>
    ''' <value>
    ''' True, enable, false, disable.
    ''' </value>
    Private WriteOnly Property CanNavigate() As Boolean
        Set(ByVal value As Boolean)
            ' Fed from the presenter's Validate result throughout the form, so navigation follows
            ' whether the current record passed validation.
            MyBase.NavigatorControl.EnableNavigation = value
        End Set
    End Property

    ''' <summary>
    ''' Handles SelectionChangeCommitted, which only fires for a choice made by the user, not for a
    ''' value set through binding.
    ''' </summary>
    Private Sub cboSurveyList_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSurveyList.SelectionChangeCommitted
        _presenter.DetermineSurveyListActiveFoods()
    End Sub
    ''' <summary>
    ''' Returns Guid.Empty, the default Guid, when there is no current survey.
    ''' </summary>
    Private Function CurrentMainViewedGuid() As Guid Implements ISurveySetup.CurrentMainViewedGuid
        Dim mainViewedGuid As Guid

        If Not CurrentPriceSurvey Is Nothing Then mainViewedGuid = CurrentPriceSurvey.ID
        Return mainViewedGuid
    End Function
    ''' <summary>
    ''' Returns Nothing when the list is empty or once PrepareToClose has released bsPriceSurvey, so
    ''' handlers that run late see no survey.
    ''' </summary>
    Private ReadOnly Property CurrentPriceSurvey() As cPriceSurvey
        Get
            Dim currentPS As cPriceSurvey = Nothing

            If Not bsPriceSurvey Is Nothing Then currentPS = CType(bsPriceSurvey.Current, cPriceSurvey)
            Return currentPS
        End Get
    End Property
    Private ReadOnly Property CurrentSurveyList() As cSurveyList
        Get
            Dim currentSL As cSurveyList = Nothing

            If Not cboSurveyList.SelectedItem Is Nothing Then currentSL = CType(cboSurveyList.SelectedItem, cSurveyList)
            Return currentSL
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when the grid has no list member, no current row, or a row without a bound
    ''' item; OnPrintBlank and RefreshPrintButtonsEnabled check for that.
    ''' </summary>
    Private ReadOnly Property CurrentSurveyVendor() As cSurveyVendor
        Get
            Dim currentSV As cSurveyVendor = Nothing

            If Not String.IsNullOrWhiteSpace(bsVendor.DataMember) AndAlso _
              Not grdVendor.CurrentRow Is Nothing AndAlso Not grdVendor.CurrentRow.DataBoundItem Is Nothing Then
                currentSV = CType(grdVendor.CurrentRow.DataBoundItem, cSurveyVendor)
            End If
            Return currentSV
        End Get
    End Property
    ''' <summary>
    ''' Starts from the survey's own modified date and user, then lets any survey vendor with a
    ''' later date take over. Example: survey changed by user A, one vendor changed two days later
    ''' by user B, gives "User" B and that vendor's date. Vendor dates go through ToLocalTime before
    ''' comparing; the survey's LocalModifiedDt is used as stored.
    ''' </summary>
    Private Function GetLastModifiedValues() As IDictionary
        Dim modifiedUsername As String = String.Empty
        Dim modifiedDate As DateTime = DateTime.MinValue

        If Not CurrentPriceSurvey Is Nothing Then
            modifiedDate = CurrentPriceSurvey.LocalModifiedDt
            modifiedUsername = CurrentPriceSurvey.ModifiedUserName
            For Each cSV As cSurveyVendor In CurrentPriceSurvey.cSurveyVendorList
                If cSV.LocalModifiedDt.ToLocalTime > modifiedDate Then
                    modifiedDate = cSV.LocalModifiedDt.ToLocalTime
                    modifiedUsername = cSV.ModifiedUserName
                End If
            Next
        End If
        ' A null user name becomes an empty string, so PopulateLatestLabels can call ToString on
        ' it.
        If String.IsNullOrEmpty(modifiedUsername) Then modifiedUsername = String.Empty
        Dim values As IDictionary = New Hashtable
        values.Add("User", modifiedUsername)
        ' DateTime.MinValue means no survey or no recorded date, and the label is left blank
        ' instead of showing the minimum date.
        If (modifiedDate > DateTime.MinValue) Then
            values.Add("Date", modifiedDate.ToString("MM/dd/yyyy"))
        Else
            values.Add("Date", String.Empty)
        End If

        Return values
    End Function
    Private Sub FocusOnEditControl()
        txtName.Focus()
    End Sub
    ''' <summary>
    ''' ANDs the navigator's current Edit and Delete state with "no recorded responses", so it can
    ''' only turn them off, never on. It is re-run after BindAll, OnShown, a survey change and a
    ''' delete, since the navigator's rights are set again at those points.
    ''' </summary>
    Private Sub HandleIfHasRecordedResponses()


        If Not CurrentPriceSurvey Is Nothing Then
            MyBase.NavigatorControl.NavigatorEditIsEnabled = _
                    MyBase.NavigatorControl.NavigatorEditIsEnabled AndAlso Not CurrentPriceSurvey.HasRecordedResponses

            MyBase.NavigatorControl.NavigatorDeleteIsEnabled = _
                    MyBase.NavigatorControl.NavigatorDeleteIsEnabled AndAlso Not CurrentPriceSurvey.HasRecordedResponses
        End If

    End Sub
    ''' <summary>
    ''' Bound to lblTotalVendorsData in PrepareControlBindings; the form raises no change
    ''' notification, so RefreshVendorCount re-reads it. Gives 0 with no survey or no vendor list.
    ''' </summary>
    Public ReadOnly Property IncludedVendorCount() As Integer
        Get
            If Not CurrentPriceSurvey Is Nothing AndAlso Not CurrentPriceSurvey.cSurveyVendorList Is Nothing Then
                Return CurrentPriceSurvey.cSurveyVendorList.Count
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' True only when there is a current survey whose cSurveyVendorList holds at least one entry.
    ''' </summary>
    Public ReadOnly Property IsVendorIncluded() As Boolean
        Get
            Dim includeFound As Boolean = False
            If Not CurrentPriceSurvey Is Nothing AndAlso Not CurrentPriceSurvey.cSurveyVendorList.Count = 0 Then includeFound = True
            Return includeFound
        End Get
    End Property
    ''' <summary>
    ''' Bound to Enabled of both print buttons; true only when PrintVendorCount finds at least one
    ''' vendor that is both included and marked for print.
    ''' </summary>
    Public ReadOnly Property IsVendorToPrint() As Boolean
        Get
            Dim includeFound As Boolean = False
            If Not CurrentPriceSurvey Is Nothing AndAlso Me.PrintVendorCount > 0 Then
                includeFound = True
            End If
            Return includeFound
        End Get
    End Property
    ''' <summary>
    ''' True locks the editable controls, removes them from the tab order and hides the required
    ''' markers; false reverses that. The vendor detail columns are forced read-only in both cases,
    ''' so only the other grid columns can be edited when the grid itself is not read-only.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements ISurveySetup.MakeReadOnly
        btnSelectAll.Enabled = Not value
        btnSelectAll.TabStop = Not value
        btnSelectNone.Enabled = Not value
        btnSelectNone.TabStop = Not value

        txtName.ReadOnly = value
        txtName.TabStop = Not value
        extbase.SetRequired(lblName, Not value)

        dtmDueDate.ReadOnly = value
        dtmDueDate.TabStop = Not value
        extbase.SetRequired(lblDueDate, Not value)

        cboSurveyList.ReadOnly = value
        cboSurveyList.TabStop = Not value
        extbase.SetRequired(lblSurveyList, Not value)

        chkReturnToLocalAgency.ReadOnly = value
        chkReturnToLocalAgency.TabStop = Not value

        cboSurveyPriceType.ReadOnly = value
        cboSurveyPriceType.TabStop = Not value
        ' The price type is never marked required for EBT food delivery, where PrepareControls
        ' hides that combo.
        extbase.SetRequired(lblSurveyPriceType, Not value AndAlso Not _presenter.IsEbtFoodDelivery)

        grdVendor.ReadOnly = value
        grdVendor.TabStop = Not value

        grdName.ReadOnly = True
        grdPGNumber.ReadOnly = True
        grdPGType.ReadOnly = True
        grdVendorID.ReadOnly = True
        grdWIC50PercentStore.ReadOnly = True
        grdWIC50PercentStore.ReadOnly = True
        gridLAID.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Returns the confirmation answer. A saved survey is also added to cPriceSurveyDeletedList so
    ''' a later save can remove it; a new, never-saved survey is only taken out of the binding
    ''' source.
    ''' </summary>
    Protected Overrides Function DeleteItem() As Boolean
        Dim IsOk As Boolean = _presenter.GetDeleteConfirmation("Setup Survey")
        If IsOk Then
            If Not CurrentPriceSurvey Is Nothing Then
                If Not CurrentPriceSurvey.isNew Then
                    _presenter.Data.cPriceSurveyDeletedList.Add(CurrentPriceSurvey)
                End If

                bsPriceSurvey.RemoveCurrent()
                _presenter.ClearAllMessages()
                ' The removed record's grid error state and navigation lock no longer apply, so
                ' both are cleared.
                grdVendor.RowValid = True
                Me.CanNavigate = True
                justDeleted = True
            End If
        End If

        Return IsOk
    End Function

    ''' <summary>
    ''' Reads both filter combos, using Guid.Empty for a combo with no selection, and passes the
    ''' current _enableValidate value on to the presenter.
    ''' </summary>
    Private Sub FilterSurveyVendors(ByVal priceSurvey As cPriceSurvey)

        ' Determine filtering keys
        Dim laID As Guid = Guid.Empty
        ' SelectedValue is the agency's ID, the ValueMember set in PrepareCboLocalAgency, so it
        ' casts straight to Guid.
        If Not Me.cboFilterByAgency.SelectedValue Is Nothing Then laID = CType(Me.cboFilterByAgency.SelectedValue, Guid)
        Dim peerGroupID As Guid = Guid.Empty
        If Not Me.cboFilterByPeerGroup.SelectedValue Is Nothing Then peerGroupID = CType(Me.cboFilterByPeerGroup.SelectedValue, Guid)

        ' Filter
        _presenter.FilterSurveyVendors(priceSurvey, laID, peerGroupID, _enableValidate)
    End Sub
    Private Sub FilterSurveyVendors()
        FilterSurveyVendors(Me.CurrentPriceSurvey)
    End Sub

    ''' <summary>
    ''' Base edit handling runs first; then the potential vendor list is built and filtered before
    ''' the grid is pointed at it, so the grid never binds to an unprepared list. Navigation is then
    ''' gated on validating the survey as it stands.
    ''' </summary>
    Protected Overrides Sub OnEditItemClick()
        MyBase.OnEditItemClick()
        _presenter.InitializePotentialSurveyVendorList(Me.CurrentPriceSurvey)
        Me.FilterSurveyVendors()
        Me.bsVendor.DataMember = "PotentialSurveyVendorList"
        FocusOnEditControl()
        Me.CanNavigate = _presenter.Validate(CurrentPriceSurvey)
    End Sub
    ''' <summary>
    ''' When the presenter has no data, the whole form is disabled and base OnLoad is skipped;
    ''' otherwise the presenter calls run in this order before the base load.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        If _presenter.IsDataAvailable Then
            _presenter.InititateGettingDP()
            _presenter.IsMySessionGood()
            _presenter.GetVendors()
            _presenter.OnViewReady()
            MyBase.OnLoad(e)
        Else
            Me.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Report parameters are passed as strings, so the EBT flag becomes "1" or "0".
    ''' </summary>
    Private Function getIsEbtFoodDelivery() As String
        Dim IsEbt As String = "0"
        If _presenter.IsEbtFoodDelivery() = True Then
            IsEbt = "1"
        End If
        Return IsEbt
    End Function

    ''' <summary>
    ''' Requires a current survey; CurrentPriceSurvey.ID is read without a Nothing check.
    ''' </summary>
    Private Function getPriceSurveyGuid() As String
        Dim PriceSurveyGuid As String = CurrentPriceSurvey.ID.ToString()
        Return PriceSurveyGuid
    End Function

    Private Function getReturnAddrLine1() As String
        Dim returnAddrLine1 As String = String.Empty
        If Me.UseLocalAgencyAddress = True Then
            returnAddrLine1 = _presenter.GetAgencyVendorManagerAddr1()
        Else
            returnAddrLine1 = _presenter.GetStateVendorManagerAddr1()
        End If
        If (returnAddrLine1 Is Nothing) Then
            returnAddrLine1 = ""
        End If
        Return returnAddrLine1
    End Function

    Private Function getReturnAddrLine2() As String
        Dim returnAddrLine2 As String = String.Empty
        If Me.UseLocalAgencyAddress = True Then
            returnAddrLine2 = _presenter.GetAgencyVendorManagerAddr2()
        Else
            returnAddrLine2 = _presenter.GetStateVendorManagerAddr2()
        End If
        If (returnAddrLine2 Is Nothing) Then
            returnAddrLine2 = ""
        End If
        Return returnAddrLine2
    End Function

    Private Function getReturnAddrLine3() As String
        Dim returnAddrLine3 As String = String.Empty
        If Me.UseLocalAgencyAddress = True Then
            returnAddrLine3 = _presenter.GetAgencyVendorManagerAddr3()
        Else
            returnAddrLine3 = _presenter.GetStateVendorManagerAddr3()
        End If
        If (returnAddrLine3 Is Nothing) Then
            returnAddrLine3 = ""
        End If
        Return returnAddrLine3
    End Function

    ''' <summary>
    ''' For the name, the agency side uses the retail coordinator rather than a vendor manager name.
    ''' </summary>
    Private Function getReturnName() As String
        Dim returnName As String = String.Empty
        If Me.UseLocalAgencyAddress = True Then
            returnName = _presenter.GetAgencyRetailCoordinator()
        Else
            returnName = _presenter.GetStateVendorManagerName()
        End If
        If (returnName Is Nothing) Then
            returnName = ""
        End If
        Return returnName
    End Function

    Private Function getReturnPhoneNumber() As String
        Dim returnPhoneNumber As String = String.Empty
        If Me.UseLocalAgencyAddress = True Then
            returnPhoneNumber = _presenter.GetAgencyVendorManagerPhoneNumber()
        Else
            returnPhoneNumber = _presenter.GetStateVendorManagerPhoneNumber()
        End If
        If (returnPhoneNumber Is Nothing) Then
            returnPhoneNumber = ""
        End If
        Return returnPhoneNumber
    End Function


    ''' <summary>
    ''' Generates two reports for one vendor: report 55 with the survey, return contact, EBT flag
    ''' and vendor ID, then report 57 with the vendor ID, store name and IncludeVendor True.
    ''' VendorLocalAgency is set first, so it is in place when the getReturn* calls below query the
    ''' presenter.
    ''' </summary>
    Private Sub OnPrint_Click(ByVal vendorFFids As String, ByVal VendorName As String, ByVal laID As Guid)
        _presenter.VendorLocalAgency = laID

        ' First print the survey
        Dim parameters As New Hashtable
        parameters.Add("@priceSurveyGuid", getPriceSurveyGuid())
        parameters.Add("@returnName", getReturnName())
        parameters.Add("@returnAddrLine1", getReturnAddrLine1())
        parameters.Add("@returnAddrLine2", getReturnAddrLine2())
        parameters.Add("@returnAddrLine3", getReturnAddrLine3())
        parameters.Add("@returnPhoneNumber", getReturnPhoneNumber())
        parameters.Add("@isEbtFoodDelivery", getIsEbtFoodDelivery())
        parameters.Add("@vendorFFids", vendorFFids)
        ' The wait cursor covers both reports and is reset only after the second one.
        Me.Cursor = Cursors.WaitCursor
        _presenter.GenerateReport(55, parameters)

        ' Finally, proceed with the price entry form
        parameters = New Hashtable
        parameters.Add("@priceSurveyGuid", getPriceSurveyGuid())
        parameters.Add("@isEbtFoodDelivery", getIsEbtFoodDelivery())
        parameters.Add("@FFVendorId", vendorFFids)
        parameters.Add("@StoreName", VendorName)
        parameters.Add("@IncludeVendor", True)
        _presenter.GenerateReport(57, parameters)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Marked vendors are collected before SaveBeforePrint because the save binds the screen again.
    ''' After a successful save each collected key is looked up in the same list, and only a vendor
    ''' that is still included is re-marked for print and printed. Exit For stops at the first
    ''' match, so each key prints at most once.
    ''' </summary>
    Private Sub OnPrintAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintAll.Click

        If Not CurrentPriceSurvey Is Nothing Then
            ' Build list of qualified rows
            Dim qualifiedVendorList As New ClientList(Of PrintFlags)
            Dim vendorList As ClientList(Of cSurveyVendor)
            ' Uses the same list the grid is showing, potential while editing or adding, included
            ' otherwise.
            If bsVendor.DataMember.Equals("PotentialSurveyVendorList") Then
                vendorList = CurrentPriceSurvey.PotentialSurveyVendorList
            Else
                vendorList = CurrentPriceSurvey.IncludedSurveyVendorList
            End If
            For Each sv As cSurveyVendor In vendorList
                If sv.IncludeInPrint Then
                    Dim printFlag As New PrintFlags()
                    printFlag.FFVendorID = sv.FFVendorID
                    printFlag.LaIDGuid = sv.LaGuid
                    qualifiedVendorList.Add(printFlag)
                End If
            Next

            If SaveBeforePrint() Then
                For Each pf As PrintFlags In qualifiedVendorList
                    Dim ht As New Hashtable
                    ht.Add("FFVendorID", pf.FFVendorID)
                    ht.Add("LaIDGuid", pf.LaIDGuid)

                    For Each sv As cSurveyVendor In vendorList
                        ' Include is required as well, matching PrintVendorCount, so a vendor
                        ' marked for print but not included is skipped.
                        If sv.FFVendorID = pf.FFVendorID AndAlso sv.LaGuid = pf.LaIDGuid AndAlso sv.Include Then
                            Me.Cursor = Cursors.WaitCursor
                            sv.IncludeInPrint = True
                            OnPrint_Click(sv.FFVendorID.ToString(), sv.VendorName, sv.LaGuid)
                            Me.Cursor = Cursors.Default
                            Exit For
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops with a message when the survey has no survey list; otherwise it saves if needed before
    ''' generating the blank form. The button is only enabled while at least one survey exists.
    ''' </summary>
    Private Sub OnPrintBlank_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintBlank.Click
        '14495 if the survey doesn't have a List, then you can't print blank until you have some foods on it)
        If CurrentPriceSurvey.SL_ID.Equals(System.Guid.Empty) Then
            MessageBox.Show("May not print blank survey if none have been selected.", "Print Blank Survey", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf SaveBeforePrint() Then
            Me.Cursor = Cursors.WaitCursor

            Dim parameters As New Hashtable
            parameters.Add("@priceSurveyGuid", getPriceSurveyGuid())
            parameters.Add("@isEbtFoodDelivery", getIsEbtFoodDelivery())
            ' The blank form still passes the current grid row's vendor (none without a row), with
            ' IncludeVendor False. Only the price entry form (57) is generated; the survey report
            ' is not.
            parameters.Add("@FFVendorId", If(CurrentSurveyVendor Is Nothing, 0, CurrentSurveyVendor.FFVendorID))
            parameters.Add("@StoreName", If(CurrentSurveyVendor Is Nothing, String.Empty, CurrentSurveyVendor.VendorName))
            parameters.Add("@IncludeVendor", False)
            _presenter.GenerateReport(57, parameters)

            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub OnPrintSingle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintSingle.Click
        ' Only an included vendor may be printed singly. RefreshPrintButtonsEnabled also disables
        ' the button for other rows.
        ' The vendor is taken before the save, which binds the screen again on its first row.
        Dim vendor As cSurveyVendor = CurrentSurveyVendor
        ' Include is checked on the vendor captured before the save, so the answer does not depend
        ' on which row is current after rebinding.
        If vendor.Include Then
            If SaveBeforePrint() Then
                Me.Cursor = Cursors.WaitCursor
                OnPrint_Click(vendor.FFVendorID.ToString(), vendor.VendorName, vendor.LaGuid)
                Me.Cursor = Cursors.Default
            End If
        Else
            MessageBox.Show("May only print vendor that is included.", "Print Survey", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        
    End Sub

    ''' <summary>
    ''' Saves only when the survey reports pending changes; returns True when there is nothing to
    ''' save and the presenter's result otherwise. False stops every print path.
    ''' </summary>
    Private Function SaveBeforePrint() As Boolean
        Dim save As Boolean = True
        If CurrentPriceSurvey.CheckIfSaveNeeded Then
            save = _presenter.DoSave()
        End If
        Return save
    End Function

#Region "UI event handlers"

    ''' <summary>
    ''' The presenter builds the new survey, and its vendors are filtered before it is handed to the
    ''' binding source through e.NewObject. The grid shows the potential list so vendors can be
    ''' ticked, and navigation follows the new survey's validation result.
    ''' </summary>
    Private Sub OnPriceSurvey_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsPriceSurvey.AddingNew
        Dim survey As cPriceSurvey = _presenter.CreatePriceSurvey
        Me.FilterSurveyVendors(survey)
        Me.bsVendor.DataMember = "PotentialSurveyVendorList"
        e.NewObject = survey
        Me.CanNavigate = _presenter.Validate(CType(e.NewObject, cPriceSurvey))
        FocusOnEditControl()
    End Sub
    ''' <summary>
    ''' Labels are refreshed on every current-item change, but the list switch, restriction and
    ''' button refreshes run only when the survey ID differs from _currentPriceSurveyId. Example:
    ''' moving from saved survey X to saved survey Y switches the grid to Y's included list; a
    ''' rebind that keeps X only updates the labels.
    ''' </summary>
    Private Sub OnPriceSurvey_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsPriceSurvey.CurrentChanged
        Me.Cursor = Cursors.WaitCursor
        PopulateLatestLabels(GetLastModifiedValues())
        Dim surveyID As Guid
        If Not Me.CurrentPriceSurvey Is Nothing Then surveyID = Me.CurrentPriceSurvey.ID
        If Not surveyID.Equals(_currentPriceSurveyId) Then
            _currentPriceSurveyId = surveyID

            ' A new survey keeps the potential list that AddingNew set, so its vendors stay
            ' selectable.
            If Not Me.CurrentPriceSurvey Is Nothing AndAlso Not Me.CurrentPriceSurvey.isNew Then
                Me.bsVendor.DataMember = "IncludedSurveyVendorList"
            End If
            HandleIfHasRecordedResponses()
            RefreshVendorCount()
            RefreshPrintButtonsEnabled()
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Only item edits made while validation is on trigger a revalidation; adds, removals and
    ''' resets are ignored here.
    ''' </summary>
    Private Sub OnPriceSurvey_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsPriceSurvey.ListChanged
        If _enableValidate Then
            If Not CurrentPriceSurvey Is Nothing Then
                If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                    'validate the full record (price survey)
                    Me.CanNavigate = _presenter.Validate(CurrentPriceSurvey)
                    'Clear the grid's state, if any
                    grdVendor.RowValid = True
                End If
            End If
        End If
    End Sub

    Private Sub OnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        OnSelectButton_Click(True)
    End Sub

    ''' <summary>
    ''' Applies the value to every vendor in the potential list, but only vendors whose Include
    ''' actually differs are changed and reported to the presenter, so no vendor is updated twice.
    ''' </summary>
    Private Sub OnSelectButton_Click(ByVal value As Boolean)
        Me.Cursor = Cursors.WaitCursor
        If Not Me.CurrentPriceSurvey Is Nothing Then
            If Not Me.CurrentPriceSurvey.PotentialSurveyVendorList Is Nothing AndAlso _
              Me.CurrentPriceSurvey.PotentialSurveyVendorList.Count > 0 Then
                ' Set the Include column to the given value for filtered records
                Me.CurrentPriceSurvey.PotentialSurveyVendorList.ForEach(Sub(surveyVendor)
                                                                            If Not surveyVendor.Include = value Then
                                                                                surveyVendor.Include = value
                                                                                _presenter.UpdateSurveyVendorList(value, CurrentPriceSurvey, surveyVendor)
                                                                            End If
                                                                        End Sub)
            End If
        End If
        grdVendor.Refresh()
        ' Sets Print All directly; its binding to IsVendorToPrint overwrites this on the next
        ' RefreshPrintButtonsEnabled.
        btnPrintAll.Enabled = value

        'validate the full record (price survey)
        Me.CanNavigate = _presenter.Validate(CurrentPriceSurvey)
        RefreshVendorCount()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub OnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click
        OnSelectButton_Click(False)
    End Sub

    ''' <summary>
    ''' Applies the recorded-responses restriction to the survey that is current when the form first
    ''' appears.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        HandleIfHasRecordedResponses()
    End Sub

    ''' <summary>
    ''' Handles ListChanged of the vendor source; an edited vendor row revalidates the whole survey
    ''' and refreshes the count and print buttons.
    ''' </summary>
    Private Sub OnVendorList_CurrentItemChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsVendor.ListChanged
        If _enableValidate Then
            If Not CurrentPriceSurvey Is Nothing Then
                If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                    'validate the full record (price survey)
                    Me.CanNavigate = _presenter.Validate(CurrentPriceSurvey)
                    RefreshVendorCount()
                    RefreshPrintButtonsEnabled()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Print Single depends on the current row's Include, so the buttons are re-evaluated whenever
    ''' the user enters a cell.
    ''' </summary>
    Private Sub grdVendor_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdVendor.CellEnter
        RefreshPrintButtonsEnabled()
    End Sub
    ''' <summary>
    ''' Only the Include column is reported to the presenter and revalidated, but every value change
    ''' refreshes the buttons and count. The value is read from CurrentCell, which is the edited
    ''' cell because the dirty-state handler commits on the click itself.
    ''' </summary>
    Private Sub grdVendor_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdVendor.CellValueChanged
        If grdVendor.Columns(e.ColumnIndex).Name.Equals("grdInclude") Then
            Dim include As Boolean = CType(CType(grdVendor.CurrentCell, DataGridViewCheckBoxCell).Value, Boolean)
            Dim sv As cSurveyVendor = CType(grdVendor.CurrentRow.DataBoundItem, cSurveyVendor)
            grdVendor.Invalidate()
            _presenter.UpdateSurveyVendorList(include, Me.CurrentPriceSurvey, sv)

            'validate the full record (price survey)
            Me.CanNavigate = _presenter.Validate(Me.CurrentPriceSurvey)

        End If
        RefreshPrintButtonsEnabled()
        RefreshVendorCount()
    End Sub

    ''' <summary>
    ''' A DataGridView checkbox normally commits only when the cell is left; committing as soon as
    ''' it is dirty makes CellValueChanged fire on the click.
    ''' </summary>
    Private Sub grdVendor_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdVendor.CurrentCellDirtyStateChanged
        If (grdVendor.CurrentCell.OwningColumn.Name.Equals("grdInclude") _
            AndAlso grdVendor.IsCurrentCellDirty) Then
            grdVendor.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub OnVendorList_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdVendor.ColumnHeaderMouseClick
        ' Only the name column sorts, and PrepareGrid set it to programmatic sort mode, so the
        ' sort is done by SortGrid.
        If e.ColumnIndex = grdName.Index Then
            SortGrid()
        End If
    End Sub

#End Region

#Region "private methods"

    ''' <summary>
    ''' Nothing when no peer group is selected; the cast assumes the combo holds cPeerGroup items.
    ''' </summary>
    Private ReadOnly Property PeerGroupFilter() As cPeerGroup
        Get
            Return CType(Me.cboFilterByPeerGroup.SelectedItem, cPeerGroup)
        End Get
    End Property
    ''' <summary>
    ''' The vendor binding source is chained to bsPriceSurvey with a list property as its member, so
    ''' the grid follows whichever survey is current; the presenter prepares the lists first.
    ''' </summary>
    Private Sub PopulateGrid()

        _presenter.DetermineSurveyListActiveFoods()
        _presenter.InitializeIncludedSurveyVendorList()

        Me.bsVendor.DataSource = Me.bsPriceSurvey
        Me.bsVendor.DataMember = "IncludedSurveyVendorList"
        Me.bsVendor.Position = 0
    End Sub
    ''' <summary>
    ''' Expects the "Date" and "User" keys built by GetLastModifiedValues.
    ''' </summary>
    Private Sub PopulateLatestLabels(ByVal values As Hashtable)
        Me.lblmodifiedDate.Text = values("Date").ToString
        Me.lblModifiedUser.Text = values("User").ToString
    End Sub
    ''' <summary>
    ''' Binds the survey source to the presenter's cPriceSurveyList; the controls are bound to it
    ''' later in PrepareControls.
    ''' </summary>
    Private Sub PrepareBindingSources()
        'Prepares the binding sources
        'Don't put any binding yet
        Me.bsPriceSurvey.DataMember = "cPriceSurveyList"
        Me.bsPriceSurvey.DataSource = Me._presenter.Data
    End Sub
    ''' <summary>
    ''' The agency list is both the full and the active list; its ID is the Guid that
    ''' FilterSurveyVendors reads.
    ''' </summary>
    Private Sub PrepareCboLocalAgency()
        ' Filter By Agency
        With Me.cboFilterByAgency
            .MyList = _presenter.GetMyLocalAgencies("Setup Survey")
            .MyActiveList = .MyList
            .DisplayMember = "LocalAgency_FFID_Name"
            .ValueMember = "ID"
        End With
    End Sub
    Private Sub PrepareCboPeerGroup()
        ' Filter By Peer Group
        With Me.cboFilterByPeerGroup
            .MyList = _presenter.GetPeerGroups(True)
            .MyActiveList = .MyList
            .DisplayMember = "DisplayPGNumber"
            .ValueMember = "ID"
        End With
    End Sub
    ''' <summary>
    ''' Does nothing when called off the UI thread. The SelectedValue binding to SL_ID is replaced
    ''' only while a survey is current.
    ''' </summary>
    Private Sub SetCboSurveyList()
        If Not Me.cboSurveyList.InvokeRequired Then
            With cboSurveyList
                .MyList = _presenter.GetSurveys()
                .MyActiveList = _presenter.GetSurveys()
                .DisplayMember = "Name"
                .ValueMember = "ID"
            End With
            'rebind if binding source is populated
            If Not Me.bsPriceSurvey Is Nothing AndAlso _
                Not Me.bsPriceSurvey.Current Is Nothing Then
                Me.cboSurveyList.DataBindings.Clear()
                Me.cboSurveyList.DataBindings.Add(New WicBinding("SelectedValue", Me.bsPriceSurvey, "SL_ID"))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the survey lists into the combo, then binds its SelectedValue to SL_ID of the current
    ''' survey.
    ''' </summary>
    Private Sub PrepareCboSurveyList()
        With cboSurveyList
            .MyList = _presenter.GetSurveys()
            .MyActiveList = _presenter.GetSurveys()
            .DisplayMember = "Name"
            .ValueMember = "ID"
        End With
        Me.cboSurveyList.DataBindings.Clear()
        Me.cboSurveyList.DataBindings.Add(New WicBinding("SelectedValue", Me.bsPriceSurvey, "SL_ID"))
    End Sub
    ''' <summary>
    ''' The full list and the active list come from SurveyTypeCodes with different first arguments;
    ''' the selected AssignedCd is bound to the survey's TypeCd.
    ''' </summary>
    Private Sub PrepareCboSurveyType()
        With cboSurveyPriceType
            .MyList = _presenter.SurveyTypeCodes(False, True)
            .MyActiveList = _presenter.SurveyTypeCodes(True, True)
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
        End With
        Me.cboSurveyPriceType.DataBindings.Clear()
        Me.cboSurveyPriceType.DataBindings.Add(New WicBinding("SelectedValue", Me.bsPriceSurvey, "TypeCd"))
    End Sub
    ''' <summary>
    ''' The due date binding uses DataSourceUpdateMode.Never, so edits in dtmDueDate are not written
    ''' to DueDt through it. The checkbox, count label and print buttons bind to properties of this
    ''' form, which raise no change events, so RefreshVendorCount and RefreshPrintButtonsEnabled
    ''' re-read them with ReadValue.
    ''' </summary>
    Private Sub PrepareControlBindings()
        Me.txtName.DataBindings.Clear()
        Me.txtName.DataBindings.Add(New WicBinding("Text", Me.bsPriceSurvey, "Name"))
        Me.dtmDueDate.DataBindings.Clear()
        Me.dtmDueDate.DataBindings.Add(New WicBinding("NullableValue", Me.bsPriceSurvey, "DueDt", True, DataSourceUpdateMode.Never))
        Me.chkReturnToLocalAgency.DataBindings.Clear()
        Me.chkReturnToLocalAgency.DataBindings.Add(New WicBinding("Checked", Me, "UseLocalAgencyAddress"))
        Me.lblTotalVendorsData.DataBindings.Clear()
        Me.lblTotalVendorsData.DataBindings.Add(New WicBinding("Text", Me, "IncludedVendorCount"))
        Me.btnPrintAll.DataBindings.Clear()
        Me.btnPrintAll.DataBindings.Add(New Binding("Enabled", Me, "IsVendorToPrint"))
        Me.btnPrintSingle.DataBindings.Clear()
        Me.btnPrintSingle.DataBindings.Add(New Binding("Enabled", Me, "IsVendorToPrint"))
    End Sub
    ''' <summary>
    ''' The order matters: binding sources exist before the navigator and control bindings use them,
    ''' and the grid comes last because PopulateGrid chains the vendor source to bsPriceSurvey. The
    ''' form starts read-only in view mode.
    ''' </summary>
    Public Sub PrepareControls() Implements ISurveySetup.PrepareControls
        'set the datasources
        If (_presenter.IsEbtFoodDelivery()) Then

            Me.cboSurveyPriceType.Visible = False
            Me.lblSurveyPriceType.Visible = False
        End If


        PrepareBindingSources()
        'set the bindings
        PrepareNavigator()
        PrepareControlBindings()
        'load the combos that appear before field bindig
        PrepareCboSurveyList()
        'load the combos that appear after field bindig
        PrepareCboSurveyType()
        PrepareCboPeerGroup()
        PrepareCboLocalAgency()
        PrepareGrid()
        'MakeReadOnly must go first so that the labels have time to init
        MakeReadOnly(True)
        PopulateLatestLabels(GetLastModifiedValues())

    End Sub

    ''' <summary>
    ''' Each DataPropertyName maps a column to a cSurveyVendor property; the grid gets its binding
    ''' source only after the columns are set up, and PopulateGrid then supplies the list member.
    ''' </summary>
    Private Sub PrepareGrid()

        'shared settings
        Me.grdVendor.AllowUserToAddRows = False
        Me.grdVendor.AllowUserToDeleteRows = False
        Me.grdVendor.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2

        With Me.gridLAID
            .DataPropertyName = "LAID"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 50
        End With

        With Me.grdVendorID
            .DataPropertyName = "PaddedFFVendorID"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        With Me.grdName
            .DataPropertyName = "VendorName"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 180
            .SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        End With

        With Me.grdPGNumber
            .DataPropertyName = "PG"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Width = 50
        End With

        With Me.grdPGType
            .DataPropertyName = "PeerGroupTypeCd"
            .Width = 90
            .DataSource = _presenter.PeerGroupTypeCodes(False, True)
            .DisplayMember = "LongDc"
            .ValueMember = "AssignedCd"
            ' DisplayStyle Nothing shows the looked-up peer group type description as plain text,
            ' without a drop-down button.
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        End With

        With Me.grdWIC50PercentStore
            .DataPropertyName = "Wic50PercentStore"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        With Me.grdInclude
            .DataPropertyName = "Include"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With Me.grdPrint
            .DataPropertyName = "IncludeInPrint"
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Me.grdVendor.SetGridStyle()
        Me.grdVendor.DataSource = Me.bsVendor
        Me.PopulateGrid()
    End Sub
    ''' <summary>
    ''' The navigator both shows and identifies surveys by their Name.
    ''' </summary>
    Private Sub PrepareNavigator()

        MyBase.NavigatorControl.BindingSource = Me.bsPriceSurvey
        MyBase.NavigatorControl.DisplayMember = "Name"
        MyBase.NavigatorControl.ValueMember = "Name"
    End Sub
#End Region

#Region "properties"

    ''' <summary>
    ''' CreateNew makes ObjectBuilder inject a fresh presenter, and the setter links it back to this
    ''' view; OnLoad, PrepareControls and most handlers dereference _presenter, so it must be set
    ''' before they run.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As SurveySetupPresenter
        Set(ByVal value As SurveySetupPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    ''' <summary>
    ''' Counts vendors that are both included and marked for print in the list the grid shows.
    ''' Example: three vendors with (Include, Print) of (True, True), (True, False) and (False,
    ''' True) give 1; no survey or no list gives 0.
    ''' </summary>
    Public ReadOnly Property PrintVendorCount() As Integer
        Get
            Dim vendorCount As Integer = 0
            If Not CurrentPriceSurvey Is Nothing Then
                Dim vendorList As ClientList(Of cSurveyVendor)
                If bsVendor.DataMember.Equals("IncludedSurveyVendorList") Then
                    vendorList = CurrentPriceSurvey.IncludedSurveyVendorList
                Else
                    vendorList = CurrentPriceSurvey.PotentialSurveyVendorList
                End If
                If Not vendorList Is Nothing Then
                    For Each cSV As cSurveyVendor In vendorList
                        If cSV.IncludeInPrint AndAlso cSV.Include Then vendorCount += 1
                    Next
                End If
            End If
            Return vendorCount
        End Get
    End Property

    ''' <summary>
    ''' Makes the label re-read IncludedVendorCount, since the form raises no property-changed
    ''' events.
    ''' </summary>
    Private Sub RefreshVendorCount()
        If lblTotalVendorsData.DataBindings.Count > 0 Then lblTotalVendorsData.DataBindings(0).ReadValue()
    End Sub

    ''' <summary>
    ''' Print All follows its IsVendorToPrint binding, while Print Single is set straight from the
    ''' current row's Include and is off when there is no current vendor. Print Blank needs at least
    ''' one survey.
    ''' </summary>
    Private Sub RefreshPrintButtonsEnabled()
        If Not bsPriceSurvey Is Nothing Then
            If btnPrintAll.DataBindings.Count > 0 Then
                btnPrintAll.DataBindings(0).ReadValue()
            End If
            If btnPrintSingle.DataBindings.Count > 0 And Not Me.CurrentSurveyVendor Is Nothing Then
                btnPrintSingle.Enabled = Me.CurrentSurveyVendor.Include
            Else
                btnPrintSingle.Enabled = False
            End If
            btnPrintBlank.Enabled = (bsPriceSurvey.Count > 0)
        End If
    End Sub

    Public Sub SetFocus() Implements ISurveySetup.SetFocus
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Rights come from the presenter for this view's name; with no access record every right is
    ''' denied. The base security runs before the grid's first six columns are forced read-only and
    ''' the grid receives the same rights.
    ''' </summary>
    Protected Overrides Sub SetSecurity()
        'see if the user has access to this screen
        Dim myAccess As IUnitAccess = _presenter.GetAccess(MyBase.ViewName)

        If Not myAccess Is Nothing Then
            _canAdd = myAccess.CanAdd
            _canEdit = myAccess.CanEdit
            _canDelete = myAccess.CanDelete
        Else
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If
        MyBase.SetSecurity()

        'set cell's read only state
        For i As Integer = 0 To 5
            Me.grdVendor.Columns(i).ReadOnly = True
        Next
        grdVendor.SetSecurity(_canAdd, _canEdit, _canDelete)
    End Sub

    ''' <summary>
    ''' After the base security, a delete just made re-applies the recorded-responses restriction to
    ''' the new current survey; the flag is cleared so it happens once per delete.
    ''' </summary>
    Protected Overrides Sub OverrideSecurity()
        MyBase.OverrideSecurity()
        If Me.justDeleted Then
            HandleIfHasRecordedResponses()
            Me.justDeleted = False
        End If
    End Sub

    ''' <summary>
    ''' When the header shows no sort glyph the sort restarts ascending; each click then toggles.
    ''' The list sorted is potential while editing and included otherwise, and the previous vendor
    ''' object is found again with IndexOf to restore the selection. Example: first click sorts
    ''' ascending and sets _nextSort to "NameDesc"; the second sorts descending.
    ''' </summary>
    Private Sub SortGrid()
        If Not Me.CurrentPriceSurvey Is Nothing Then
            Dim currentSV As Object = Me.CurrentSurveyVendor
            If grdName.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.None Then _nextSort = "NameAsc"

            ' Sort in the approriate list
            Dim property1 As String = "VendorName"
            Dim direction As System.ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending
            If _nextSort = "NameDesc" Then
                direction = ComponentModel.ListSortDirection.Descending
                _nextSort = "NameAsc"
                grdName.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.Descending
            Else 
                direction = ComponentModel.ListSortDirection.Ascending
                _nextSort = "NameDesc"
                grdName.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.Ascending
            End If
            Dim selectedIndex As Integer
            If _enableValidate Then
                Me.CurrentPriceSurvey.PotentialSurveyVendorList.SortList( _
                  property1, direction)
                selectedIndex = _
                  Me.CurrentPriceSurvey.PotentialSurveyVendorList.IndexOf( _
                  CType(currentSV, cSurveyVendor))
            Else
                Me.CurrentPriceSurvey.IncludedSurveyVendorList.SortList( _
                  property1, direction)
                selectedIndex = _
                  Me.CurrentPriceSurvey.IncludedSurveyVendorList.IndexOf( _
                  CType(currentSV, cSurveyVendor))
            End If

            Me.bsVendor.Position = selectedIndex
            Me.grdVendor.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Cycles _nextSort from "NameAsc" to "NameDesc" to "SortString" and back, setting the matching
    ''' header glyph only when setHeaderGlyph is True.
    ''' </summary>
    Private Sub SortIncrement(ByVal setHeaderGlyph As Boolean)
        Select Case _nextSort
            Case "SortString"
                If setHeaderGlyph Then grdName.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.None
                _nextSort = "NameAsc"
            Case "NameAsc"
                If setHeaderGlyph Then grdName.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.Ascending
                _nextSort = "NameDesc"
            Case "NameDesc"
                If setHeaderGlyph Then grdName.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.Descending
                _nextSort = "SortString"
        End Select
    End Sub

    ''' <summary>
    ''' Plain property bound to chkReturnToLocalAgency; getReturn* reads it at print time.
    ''' </summary>
    Public Property UseLocalAgencyAddress() As Boolean
        Get
            Return _useLocalAgencyAddress
        End Get
        Set(ByVal value As Boolean)
            _useLocalAgencyAddress = value
        End Set
    End Property

    Private Sub grdVendor_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdVendor.RowLeave

    End Sub

    ''' <summary>
    ''' Either filter combo refilters the current survey's vendors using both filter values, then
    ''' refreshes the currency manager so the grid shows the result.
    ''' </summary>
    Private Sub OnFiltersSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilterByAgency.SelectionChangeCommitted, cboFilterByPeerGroup.SelectionChangeCommitted
        Me.FilterSurveyVendors()
        Me.bsVendor.CurrencyManager.Refresh()
    End Sub

#End Region
End Class
