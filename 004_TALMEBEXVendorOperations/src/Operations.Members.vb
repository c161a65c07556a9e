' Wires the vendor operations form: combo boxes, ACH bank fields and per-day hour pickers are
' bound to the bsVendorOperations binding source, and dependent controls are enabled, made
' read-only or marked required from the current record. CurrentOperation and CurrentVendor read
' the Current item of bsVendorOperations and bsVendor, and almost every method here goes through
' them, skipping its work when they return Nothing. The _enableValidate flag gates the scanner and
' 24-hour handlers, and DeleteItem clears it. A new record runs MakeReadOnly(False),
' CheckAchDataToUse, DisableScanersIDWic and OnEditOrNew in that order; an edit runs
' CheckAchDataToUse, ValidateData and OnEditOrNew. PrepareToClose releases both binding sources,
' so it has to be the last call.
Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.CodeController.Interface.BusinessEntities


Partial Public Class Operations
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form
    Implements IOperations


#Region " Private members "

    ''' <summary>
    '''  Fill comboboxes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindcomboBoxes()

        ' Most combos share one pattern: show LongDc, store AssignedCd in the bound property, and
        ' take their items from the presenter. This one keeps whatever selection the binding gives
        ' it, because SelectedIndex is not reset afterwards.
        With cboTIPVendorType
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .DataSource = _presenter.TipStoreType(True, True)
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "TipStoreTypeCd"))
        End With

        With cboVendorHasScanners
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .DataSource = _presenter.YesNo(True, False)
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "ScannersCd"))
            ' Setting SelectedIndex to -1 after the binding is added leaves the combo with nothing
            ' selected, instead of the first list item, until a value comes through the binding.
            .SelectedIndex = -1
        End With

        With cboScannersIDWICFoods
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .DataSource = _presenter.YesNo(True, False)
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "ScansWicFoodsCd"))
            .SelectedIndex = -1
        End With

        With cboECRSystem
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            ' This combo gets two lists through MyList and MyActiveList instead of DataSource. The
            ' two ECRSystemCodes calls differ only in their first argument.
            .MyList = _presenter.ECRSystemCodes(False, True)
            .MyActiveList = _presenter.ECRSystemCodes(True, True)
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "ECRSystemCd"))
            .SelectedIndex = -1
        End With

        With cboTimeZone
            .ValueMember = "Id"
            .DisplayMember = "DisplayName"
            ' Items come from the time zones registered on the running machine, and the stored
            ' value is the zone Id string. A saved Id that this machine does not know matches no
            ' item, so nothing is selected.
            .DataSource = TimeZoneInfo.GetSystemTimeZones()
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "TimeZone"))
            .SelectedIndex = -1
        End With

        With cboACHDataToUse
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .DataSource = _presenter.AchInfo(True, False)
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "AchDataCd"))
            .SelectedIndex = -1
        End With

        With cboBusinessState
            .ValueMember = "StateAbbreviation"
            .DisplayMember = "Name"
            ' States are keyed on StateAbbreviation rather than AssignedCd.
            .DataSource = _presenter.GetStateList()
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "StateAbbreviation"))
            .SelectedIndex = -1
        End With

        With cboAPLType
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .MyActiveList = _presenter.GetActiveAplTypes()
            ' The APL and account type combos use the same active/full pair as the ECR combo, but
            ' they call separate presenter methods for each list instead of one method with a
            ' flag.
            .MyList = _presenter.GetAplTypes()
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "APLTypeCd"))
        End With

        With cboAccountType
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .MyActiveList = _presenter.GetActiveAccountTypes()
            .MyList = _presenter.GetAccountTypes
            ' This combo binds to BankAccountTypeDisplay, not ACHAcctTypeCd. When ClearAchInfo
            ' changes ACHAcctTypeCd, its ReadValue on this combo rereads BankAccountTypeDisplay.
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "BankAccountTypeDisplay"))
        End With

        With cboAcquiringInstitution
            ' The institution combos store the institution ID and show its Name, each with an
            ' active list and a full list.
            .ValueMember = "ID"
            .DisplayMember = "Name"
            .MyActiveList = _presenter.AcqActiveInstitutionReadOnly()
            .MyList = _presenter.AcqAllInstitutionReadOnly()
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "AcquiringInstitutionID"))
        End With

        With cboForwardingInstitution
            .ValueMember = "ID"
            .DisplayMember = "Name"
            .MyActiveList = _presenter.ForwardActiveInstitutionReadOnly()
            .MyList = _presenter.ForwardAllInstitutionReadOnly
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "ForwardInstitutionID"))
        End With

        With cboFoodDelivery
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .MyList = _presenter.FoodDeliveryMethods(False, True)
            .MyActiveList = _presenter.FoodDeliveryMethods(True, True)
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "FoodDeliveryMethodCd"))
        End With

        With cboRetailCategory
            .ValueMember = "AssignedCd"
            .DisplayMember = "LongDc"
            .MyList = _presenter.RetailCategories(False, True)
            .MyActiveList = _presenter.RetailCategories(True, True)
            .DataBindings.Add(New WicBinding("SelectedValue", bsVendorOperations, "RetailCategoryCd"))
        End With

        'binding dates
        dtmSundayBT.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "SundayStartTimeDisplay"))
        dtmSundayET.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "SundayEndTimeDisplay"))
        ' Each weekday has a begin (BT) and an end (ET) picker whose Value binds to the matching
        ' StartTimeDisplay or EndTimeDisplay property of the operation.
        dtmMondayBT.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "MondayStartTimeDisplay"))
        dtmMondayET.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "MondayEndTimeDisplay"))
        dtmTuesdayBT.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "TuesdayStartTimeDisplay"))
        dtmTuesdayET.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "TuesdayEndTimeDisplay"))
        dtmWednesdayBT.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "WednesdayStartTimeDisplay"))
        dtmWednesdayET.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "WednesdayEndTimeDisplay"))
        dtmThursdayBT.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "ThursdayStartTimeDisplay"))
        dtmThursdayET.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "ThursdayEndTimeDisplay"))
        dtmFridayBT.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "FridayStartTimeDisplay"))
        dtmFridayET.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "FridayEndTimeDisplay"))
        dtmSaturdayBT.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "SaturdayStartTimeDisplay"))
        dtmSaturdayET.DataBindings.Add(New WicBinding("Value", bsVendorOperations, "SaturdayEndTimeDisplay"))

    End Sub

    ''' <summary>
    '''  Set bindingsource to nothing and remove Listchanged handler
    '''  Call from presenter to clean memory 
    '''  and prepare to closing
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareToClose() Implements IOperations.PrepareToClose
        ' Turning off RaiseListChangedEvents first keeps the source from pushing list changes to
        ' bound controls during teardown. Because AddingNewOperation is wired with Handles,
        ' assigning Nothing to this WithEvents field also detaches that handler. After this,
        ' CurrentOperation and CurrentVendor cannot be read, since they dereference these fields.
        If Not (bsVendorOperations Is Nothing) Then
            bsVendorOperations.RaiseListChangedEvents = False
            bsVendorOperations = Nothing
        End If
        ' The vendor source is released the same way.
        If Not (bsVendor Is Nothing) Then
            bsVendor.RaiseListChangedEvents = False
            bsVendor = Nothing
        End If
    End Sub

    ''' <summary>
    ''' While populating in editable mode, display chain ach information
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnChainAchInfo()
        ' Loads the chain record into CurrentOperation.Chain only when a vendor is current and its
        ' Chain_ID holds a non-empty Guid. In every other case Chain keeps its old value; it is
        ' not cleared.
        If Not (CurrentVendor Is Nothing) Then
            If CurrentVendor.Chain_ID.HasValue Then
                ' When Chain_ID has a value, Nullable Equals compares that value, so Guid.Empty
                ' skips the presenter lookup.
                If Not CurrentVendor.Chain_ID.Equals(Guid.Empty) Then
                    CurrentOperation.Chain = _presenter.GetVendorchain(CurrentVendor.Chain_ID.Value)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' While populating in editable mode, display owner ach information
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnOwnerAchInfo()
        ' Same three checks as OnChainAchInfo, applied to the owner id, filling
        ' CurrentOperation.Owner.
        If Not (CurrentVendor Is Nothing) Then
            If CurrentVendor.VOwn_ID.HasValue Then
                If Not CurrentVendor.VOwn_ID.Equals(Guid.Empty) Then
                    CurrentOperation.Owner = _presenter.GetVendorOwner(CurrentVendor.VOwn_ID.Value)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On vendor view active this method should call the validate event in 
    ''' presenter and based on the return value it should decide the validity of enabling other pages.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateData()
        ' The result of the presenter's Validate sets NavigatorControl.EnableNavigation directly.
        ' If Validate throws, navigation keeps its previous state and the exception reaches the
        ' caller.
        Dim _isValid As Boolean
        Try
            _isValid = _presenter.Validate()
        Catch exp As Exception
            Throw exp
        End Try
        If _isValid Then
            Me.NavigatorControl.EnableNavigation = True
        Else
            Me.NavigatorControl.EnableNavigation = False
        End If
    End Sub

    ''' <summary>
    '''  Set the Latest Labels with LatestinputDate and LatestinputBy Properties.
    ''' </summary>
    ''' <param name="values"></param>
    ''' <remarks></remarks>
    Private Sub PopulateLatestLabels(ByVal values As Hashtable)
        Dim mydate As DateTime
        Dim _datestring As String = String.Empty
        ' The table must carry "Date" and "User" entries. A date equal to DateTime.MinValue counts
        ' as no date and leaves the label blank. Any other date is written as a two-digit month,
        ' two-digit day and four-digit year, joined by slashes.
        mydate = CDate(values.Item("Date"))
        If Not mydate.Equals(DateTime.MinValue) Then
            _datestring = mydate.ToString("MM/dd/yyyy")
        End If
        lblmodifiedDate.Text = _datestring
        lblModifiedUser.Text = values.Item("User").ToString
    End Sub

    ''' <summary>
    '''  ACH dependent validations. Dependent upon ACH use state
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckAchDataToUse()
        ' In an EBT state whose online-EBT flag is not explicitly True, the method jumps to
        ' Exit_Sub and leaves every ACH control and value as it is. For example, EBT state with a
        ' flag of Nothing exits; EBT state with the flag True goes on; a non-EBT state always goes
        ' on.
        If _presenter.IsEBTState() AndAlso Not (_presenter.IsOnlineEBT().HasValue _
            AndAlso _presenter.IsOnlineEBT().Value = True) Then
            GoTo Exit_Sub
        End If
        Dim _isParticipatingInAchtrans As Boolean = chkParticipatingInACHTrans.Checked
        ' When the participation box is unchecked, the ACH data code is cleared and ReadValue
        ' pushes the empty value back into the combo, so the screen matches the entity.
        ' ClearAchInfo then wipes the bank fields.
        If Not CurrentOperation Is Nothing AndAlso (Not _isParticipatingInAchtrans) Then
            If Not String.IsNullOrWhiteSpace(CurrentOperation.ACHDataCd) Then
                CurrentOperation.ACHDataCd = Nothing
                cboACHDataToUse.DataBindings.Item(0).ReadValue()
            End If
            ClearAchInfo()
        End If
        cboACHDataToUse.Enabled = _isParticipatingInAchtrans
        ' Each of the four bank controls repeats the same test: participating, a current record,
        ' and an ACH data code equal to "V" through IsEqual. A blank code or any other code leaves
        ' them disabled even while participating.
        txtBankName.Enabled = _isParticipatingInAchtrans AndAlso Not CurrentOperation Is Nothing _
            AndAlso Not String.IsNullOrWhiteSpace(CurrentOperation.ACHDataCd) AndAlso CurrentOperation.ACHDataCd.IsEqual("V")
        txtAccountNumber.Enabled = _isParticipatingInAchtrans AndAlso Not CurrentOperation Is Nothing _
            AndAlso Not String.IsNullOrWhiteSpace(CurrentOperation.ACHDataCd) AndAlso CurrentOperation.ACHDataCd.IsEqual("V")
        txtRoutingNumber.Enabled = _isParticipatingInAchtrans AndAlso Not CurrentOperation Is Nothing _
            AndAlso Not String.IsNullOrWhiteSpace(CurrentOperation.ACHDataCd) AndAlso CurrentOperation.ACHDataCd.IsEqual("V")
        cboAccountType.Enabled = _isParticipatingInAchtrans AndAlso Not CurrentOperation Is Nothing _
            AndAlso Not String.IsNullOrWhiteSpace(CurrentOperation.ACHDataCd) AndAlso CurrentOperation.ACHDataCd.IsEqual("V")
Exit_Sub:
    End Sub

    ''' <summary>
    ''' Determines whether the ACH info is enabled
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Private Sub EnableACHInfo(ByVal value As Boolean)
        ' Sets the four bank controls unconditionally, with none of the participation or "V"
        ' checks used by CheckAchDataToUse and MakeACHDataReadOnly.
        txtBankName.Enabled = value
        txtAccountNumber.Enabled = value
        txtRoutingNumber.Enabled = value
        cboAccountType.Enabled = value
    End Sub

#End Region

#Region "Protected members"

    ''' <summary>
    '''  Make controls readonly or editable.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IOperations.MakeReadOnly
        ' Here value True means read-only. Required markers are set only when the form is
        ' editable. The scanner label also needs ScannersCd to equal "yes" after Trim and ToLower,
        ' so " Yes " matches. The contractor label follows the ContractorEnabled flag.
        extBase.SetRequired(lblTIPVendorType, Not value)
        extBase.SetRequired(lblScanners, Not value)
        extBase.SetRequired(lblTimeZone, Not value)
        extBase.SetRequired(lblAPLType, Not value)
        extBase.SetRequired(lblFoodDelivery, Not value)
        extBase.SetRequired(lblRetailCategory, Not value)
        extBase.SetRequired(scanWICFoodsLabel, Not value AndAlso Not CurrentOperation Is Nothing AndAlso CurrentOperation.ScannersCd.Trim.ToLower = "YES".Trim.ToLower)
        extBase.SetRequired(lblContractor, Not value AndAlso Not CurrentOperation Is Nothing AndAlso CurrentOperation.ContractorEnabled)

        ' Text boxes, date boxes and combos use ReadOnly together with TabStop. Checkboxes and
        ' hour pickers further down use Enabled instead, except the delivery and channel
        ' checkboxes at the end, which use ReadOnly.
        dtmBusinessYearStart.ReadOnly = value
        dtmBusinessYearStart.TabStop = Not value
        dtmBusinessYearEnd.ReadOnly = value
        dtmBusinessYearEnd.TabStop = Not value
        txtBusinessLicenseNo.ReadOnly = value
        txtBusinessLicenseNo.TabStop = Not value
        cboBusinessState.ReadOnly = value
        cboBusinessState.TabStop = Not value
        cboAPLType.ReadOnly = value
        cboAPLType.TabStop = Not value
        txtFoodStampID.ReadOnly = value
        txtFoodStampID.TabStop = Not value
        cboTIPVendorType.ReadOnly = value
        cboTIPVendorType.TabStop = Not value
        txtEBTLanes.ReadOnly = value
        txtEBTLanes.TabStop = Not value
        cboVendorHasScanners.ReadOnly = value
        cboVendorHasScanners.TabStop = Not value
        cboScannersIDWICFoods.ReadOnly = value
        cboScannersIDWICFoods.TabStop = Not value
        cboECRSystem.ReadOnly = value
        cboECRSystem.TabStop = Not value
        cboTimeZone.ReadOnly = value
        cboTimeZone.TabStop = Not value
        chkPrintPriceSurveys.Enabled = Not value
        chkVersion4.Enabled = Not value
        chk24Hours.Enabled = Not value
        chkSameEachDay.Enabled = Not value
        chkAllDays.Enabled = Not value
        chkSunday.Enabled = Not value
        chkMonday.Enabled = Not value
        chkTuesday.Enabled = Not value
        chkWednesday.Enabled = Not value
        chkThursday.Enabled = Not value
        chkFriday.Enabled = Not value
        chkSaturday.Enabled = Not value
        dtmSundayBT.Enabled = Not value
        dtmSundayBT.TabStop = Not value
        dtmSundayET.Enabled = Not value
        dtmSundayET.TabStop = Not value
        dtmMondayBT.Enabled = Not value
        dtmMondayBT.TabStop = Not value
        dtmMondayET.Enabled = Not value
        dtmMondayET.TabStop = Not value
        dtmTuesdayBT.Enabled = Not value
        dtmTuesdayBT.TabStop = Not value
        dtmTuesdayET.Enabled = Not value
        dtmTuesdayET.TabStop = Not value
        dtmWednesdayBT.Enabled = Not value
        dtmWednesdayBT.TabStop = Not value
        dtmWednesdayET.Enabled = Not value
        dtmWednesdayET.TabStop = Not value
        dtmThursdayBT.Enabled = Not value
        dtmThursdayBT.TabStop = Not value
        dtmThursdayET.Enabled = Not value
        dtmThursdayET.TabStop = Not value
        dtmFridayBT.Enabled = Not value
        dtmFridayBT.TabStop = Not value
        dtmFridayET.Enabled = Not value
        dtmFridayET.TabStop = Not value
        dtmSaturdayBT.Enabled = Not value
        dtmSaturdayBT.TabStop = Not value
        dtmSaturdayET.Enabled = Not value
        dtmSaturdayET.TabStop = Not value
        ' ACH controls are handed off because their state also depends on the EBT flags and the
        ' ACH data code, not only on value.
        MakeACHDataReadOnly(value)
        cboForwardingInstitution.ReadOnly = value
        cboForwardingInstitution.TabStop = Not value
        cboAcquiringInstitution.ReadOnly = value
        cboAcquiringInstitution.TabStop = Not value
        cboFoodDelivery.ReadOnly = value
        cboFoodDelivery.TabStop = Not value
        cboRetailCategory.ReadOnly = value
        cboRetailCategory.TabStop = Not value
        chkOnline.ReadOnly = value
        chkOnline.TabStop = Not value
        chkMobile.ReadOnly = value
        chkMobile.TabStop = Not value
        txtContractor.ReadOnly = value
        txtContractor.TabStop = Not value
        chkInstoreCurb.ReadOnly = value
        chkInstoreCurb.TabStop = Not value
        chkDelivery.ReadOnly = value
        chkDelivery.TabStop = Not value
        chkCashier.ReadOnly = value
        chkCashier.TabStop = Not value
        chkInternet.ReadOnly = value
        chkInternet.TabStop = Not value
    End Sub

    ''' <summary>
    ''' Makes the Ach data readonly or editable
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Private Sub MakeACHDataReadOnly(ByVal value As Boolean)
        Dim _ach As Boolean
        chkParticipatingInACHTrans.Enabled = Not value
        ' _ach is True only in an EBT state whose online-EBT flag is set to False. A flag of
        ' Nothing, or a non-EBT state, gives False. For example, EBT with the flag False makes
        ' lblInAch required while the form is editable.
        _ach = If(_presenter.IsEBTState() AndAlso _presenter.IsOnlineEBT().HasValue, Not _
                  _presenter.IsOnlineEBT().Value, False)
        extBase.SetRequired(lblInAch, (_ach AndAlso Not value))
        cboACHDataToUse.ReadOnly = value
        cboACHDataToUse.TabStop = Not value
        ' The data-to-use label is required while editable when _ach is True or when the current
        ' operation's ACHIn flag is set.
        extBase.SetRequired(lblACHDataToUse, (_ach OrElse (Not CurrentOperation Is Nothing AndAlso CurrentOperation.ACHIn)) AndAlso
                             Not value)
        ' IsPrivate holds only for ACH data code "V". The bank fields are read-only when the form
        ' is read-only or the code is not "V", and they get a tab stop and a required marker only
        ' when both are false. For example, an editable form with code "A" keeps them read-only,
        ' unreachable by tab and not required.
        Dim IsPrivate As Boolean = (Not CurrentOperation Is Nothing AndAlso CurrentOperation.ACHDataCd.IsEqual("V"))
        txtBankName.ReadOnly = value OrElse Not IsPrivate
        txtBankName.TabStop = IsPrivate AndAlso Not value
        extBase.SetRequired(lblBankName, IsPrivate AndAlso Not value)
        txtRoutingNumber.ReadOnly = value OrElse Not IsPrivate
        txtRoutingNumber.TabStop = IsPrivate AndAlso Not value
        extBase.SetRequired(lblRoutingNumber, IsPrivate AndAlso Not value)
        txtAccountNumber.ReadOnly = value OrElse Not IsPrivate
        txtAccountNumber.TabStop = IsPrivate AndAlso Not value
        extBase.SetRequired(lblAccountNumber, IsPrivate AndAlso Not value)
        cboAccountType.ReadOnly = value OrElse Not IsPrivate
        cboAccountType.TabStop = IsPrivate AndAlso Not value
        extBase.SetRequired(lblAccountType, IsPrivate AndAlso Not value)
    End Sub

    ''' <summary>
    ''' On populating in edit mode disable all scanners fields and remove values from ScanId and IDForWIC 
    ''' field if scanners is set to no
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisableScanersIDWic()
        ' After trimming, ScannersCd is compared with "NO" case-sensitively. With no current
        ' record the WIC scanner combo is just disabled.
        If Not CurrentOperation Is Nothing Then
            If CurrentOperation.ScannersCd.Trim = "NO" Then
                ' Clearing both the entity value and the combo text means a WIC foods answer is
                ' not kept once the vendor has no scanners. The label's required marker is removed
                ' to match.
                CurrentOperation.ScansWICFoodsCd = String.Empty
                cboScannersIDWICFoods.Text = String.Empty
                cboScannersIDWICFoods.Enabled = False
                extBase.SetRequired(scanWICFoodsLabel, False)
            Else
                extBase.SetRequired(scanWICFoodsLabel, True)
                cboScannersIDWICFoods.Enabled = True
            End If
        Else
            cboScannersIDWICFoods.Enabled = False
        End If
    End Sub

    ''' <summary>
    '''  Clear ach info when achdatacd is null
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearAchInfo()
        If Not CurrentOperation Is Nothing Then
            ' Acts only when at least one of the four ACH fields holds non-whitespace text. Each
            ' field is cleared in the entity and its binding reread so the control shows the
            ' change. The account type is set to String.Empty where the others are set to Nothing.
            If Not (String.IsNullOrWhiteSpace(CurrentOperation.ACHBankName) _
                AndAlso String.IsNullOrWhiteSpace(CurrentOperation.ACHAccountNumber) _
                AndAlso String.IsNullOrWhiteSpace(CurrentOperation.ACHRoutingNumber) AndAlso _
                   String.IsNullOrWhiteSpace(CurrentOperation.ACHAcctTypeCd)) Then
                CurrentOperation.ACHBankName = Nothing
                txtBankName.DataBindings.Item(0).ReadValue()
                CurrentOperation.ACHAccountNumber = Nothing
                txtAccountNumber.DataBindings.Item(0).ReadValue()
                CurrentOperation.ACHRoutingNumber = Nothing
                txtRoutingNumber.DataBindings.Item(0).ReadValue()
                CurrentOperation.ACHAcctTypeCd = String.Empty
                cboAccountType.DataBindings.Item(0).ReadValue()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Select 'all days' when all days checkboxes are selected else do not selext all days.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareAllDays()
        If Not CurrentOperation Is Nothing Then
            With CurrentOperation
                ' All days ends up checked only when all seven day flags are True. Checking it
                ' fires chkAllDays_CheckedChanged, which checks the day boxes that are already
                ' checked. Unchecking it leaves the day boxes alone.
                chkAllDays.Checked = .SundayIn AndAlso .MondayIn AndAlso .TuesdayIn AndAlso _
                                       .WednesdayIn AndAlso .ThursdayIn AndAlso .FridayIn AndAlso .SaturdayIn
            End With
        End If
    End Sub

#End Region

#Region "Public members"
    Public Property CurrentItemID() As System.Guid Implements IOperations.CurrentItemID
        Get
            Return _operationID
        End Get
        Set(ByVal value As System.Guid)
            _operationID = value
        End Set
    End Property

    Public ReadOnly Property CurrentOperation() As VendorManagement.DataModule.Interface.BusinessEntities.cVendorOperations Implements IOperations.CurrentOperation
        Get
            ' Returns Nothing when the source has no current item. DirectCast throws if the
            ' current item is of another type, and the call needs bsVendorOperations, so it cannot
            ' run after PrepareToClose.
            Return DirectCast(bsVendorOperations.Current, VendorManagement.DataModule.Interface.BusinessEntities.cVendorOperations)
        End Get
    End Property

    Public ReadOnly Property CurrentVendor() As VendorManagement.DataModule.Interface.BusinessEntities.cVendor Implements IOperations.CurrentVendor
        Get
            Return DirectCast(bsVendor.Current, VendorManagement.DataModule.Interface.BusinessEntities.cVendor)
        End Get
    End Property

    ''' <summary>
    '''  On adding new operation disable scanners id. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AddingNewOperation(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsVendorOperations.AddingNew
        ' The status text and UI lock cover creation of the new record. The Finally block restores
        ' "Ready" and unlocks even if a later step throws.
        Try
            _presenter.DisplayStatusAndLockUnlock("Adding New Operations...", True)
            e.NewObject = _presenter.NewVendorOperation()
            ' e.NewObject is typed Object, so these member accesses are late-bound. If the
            ' presenter's new operation carries an ECR system code missing from
            ' ECRSystemCodes(True, False), matched on AssignedCd, the code is blanked; for
            ' example, a default of "X" absent from that list becomes empty.
            If Len(Trim(e.NewObject.ECRSystemCd)) > 0 Then
                Dim list As ClientList(Of cCode) = _presenter.ECRSystemCodes(True, False)
                Dim dic As New Hashtable
                dic.Add("AssignedCd", e.NewObject.ECRSystemCd)
                Dim myList As New cCode
                If list.FindIntheList(dic).Count = 0 Then
                    e.NewObject.ECRSystemCd = String.Empty
                End If
            End If
            ' While this handler runs, the new object has not yet been added to the binding
            ' source. CurrentOperation therefore still returns the previously current item, or
            ' Nothing for an empty list, during these calls. The editable state is set before the
            ' ACH and scanner checks narrow it.
            MakeReadOnly(False)
            dtmBusinessYearStart.Focus()
            CheckAchDataToUse()
            DisableScanersIDWic()
            OnEditOrNew()
        Finally
            _presenter.DisplayStatusAndLockUnlock("Ready", False)
        End Try
    End Sub

    Protected Overrides Sub OnEditItemClick()
        ' The base edit handling runs first. Then ACH enabling is applied, ValidateData decides
        ' whether navigation stays enabled, and the shared edit/new work runs last.
        MyBase.OnEditItemClick()
        CheckAchDataToUse()
        ValidateData()
        OnEditOrNew()
        dtmBusinessYearStart.Focus()
    End Sub

    ''' <summary>
    '''  On clicking delete confirm deletion and if yes then remove the current entity.
    '''  If no operations are left, clear the hours checkboxes.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function DeleteItem() As Boolean
        Dim _confirm As Boolean

        ' Nothing changes unless the user confirms. Clearing _enableValidate makes the scanner and
        ' 24-hour handlers ignore changes fired while records shift, and this method does not turn
        ' it back on. Saved records (not isNew) are queued in the vendor's deleted list before
        ' removal, while unsaved ones are simply dropped.
        _confirm = _presenter.GetDeleteConfirmation("Vendor Operations record")
        If _confirm Then
            _enableValidate = False
            _presenter.ClearAllMessages()
            Me.NavigatorControl.EnableNavigation = True
            If Not CurrentOperation.isNew Then
                CurrentVendor.cVendorOperationsDeletedList.Add(CurrentOperation)
            End If
            bsVendorOperations.RemoveCurrent()
            ' Under Mono removing the current record raises no PositionChanged, so the rights of the
            ' record that is now current are set here.
            If bsVendorOperations.Current IsNot Nothing Then SetSecurity()
            ' With no records left, the three hour-pattern checkboxes are reset. Because
            ' _enableValidate is now False, unchecking chk24Hours does not run its handler's else
            ' branch.
            If bsVendorOperations.List.Count = 0 Then
                chk24Hours.Checked = False
                chkSameEachDay.Checked = False
                chkAllDays.Checked = False
            End If
        End If

        Return _confirm
    End Function

#End Region

#Region " Public Properties and Methods "

    ''' <summary>
    '''  Dependency on vendor scanners with scaners Id for WIC foods.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboVendorHasScanners_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVendorHasScanners.SelectedIndexChanged
        ' Ignored while _enableValidate is False, for example after a delete.
        If _enableValidate Then
            DisableScanersIDWic()
        End If
    End Sub

    ''' <summary>
    ''' On 24 hours checked check all days and chk everyday and disable other checkboxes
    ''' Else enable other checkboxes and un-chk everyday
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chk24Hours_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk24Hours.CheckedChanged
        If _enableValidate Then
            ' Checking 24 hours runs FormatControls and then checks all seven day boxes.
            ' Unchecking it re-enables and unchecks the same-each-day and all-days boxes, but
            ' leaves the day boxes checked.
            If chk24Hours.Checked Then
                FormatControls()
                chkMonday.Checked = True
                chkTuesday.Checked = True
                chkWednesday.Checked = True
                chkThursday.Checked = True
                chkFriday.Checked = True
                chkSaturday.Checked = True
                chkSunday.Checked = True
            Else
                chkSameEachDay.Enabled = True
                chkSameEachDay.Checked = False
                chkAllDays.Enabled = True
                chkAllDays.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    '''  On allDays checked chk everyday else do not check everyday.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkAllDays_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllDays.CheckedChanged
        ' Unlike the handlers above, this one is not gated by _enableValidate. Unchecking all days
        ' does not uncheck the individual days.
        If chkAllDays.Checked Then
            chkSunday.Checked = True
            chkSaturday.Checked = True
            chkMonday.Checked = True
            chkTuesday.Checked = True
            chkWednesday.Checked = True
            chkThursday.Checked = True
            chkFriday.Checked = True
        End If
    End Sub

#End Region

End Class
