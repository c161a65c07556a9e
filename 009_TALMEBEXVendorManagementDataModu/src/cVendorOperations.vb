' Holds one vendor's operating record and checks it through Enterprise Library self-validation.
' The record covers the business year, licence and food-stamp identifiers, scanner codes, weekly
' open days and hours, ACH banking details and online-ordering flags. A new record is built by a
' constructor that assigns a fresh ID and audit stamps. It then copies most values from a
' recentOperation passed in or, lacking one, derives the ACH flag and APL type from the
' delivery-method arguments. Those flags (EBT state, online, APL type used) live in private fields
' set only by the constructors and SetDeliveryMethods, and Validate reads them to decide which APL
' and ACH rules apply. Display properties sit between a form and the stored fields: hour displays
' substitute default times and refuse a time for a closed day, bank displays read from the chain
' or owner record chosen by ACHDataCd, and ValidateCheckDigit with GetCheckDigit supply the
' routing-number check used by Validate.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

''' <summary>
''' HasSelfValidation, together with the SelfValidation attribute on Validate, is what makes
''' Enterprise Library validation invoke that method on this object.
''' </summary>
<Serializable()>
<HasSelfValidation()>
Public Class cVendorOperations
    Inherits cWICBusinessObject
    ''' <summary>
    ''' Delivery-method flag read by Validate: when True and _isOnline is known and False, ACH
    ''' participation and an ACH data code become required. CloneMe does not copy it.
    ''' </summary>
    Private _isEBTState As Boolean
    ''' <summary>
    ''' Tri-state online status. Nothing means unknown and switches off the offline branch of the
    ''' ACH rules in Validate, which test HasValue first; False counts as offline and True as online
    ''' for the APL rule.
    ''' </summary>
    Private _isOnline As Boolean?
    ''' <summary>
    ''' Treated as set only when it is True: in an If condition a Nothing operand of AndAlso leaves
    ''' the result Nothing, which VB evaluates as False.
    ''' </summary>
    Private _isAPLTypeUsed As Boolean?

    ''' <summary>
    ''' Delegates with the EBT flag False, then overwrites the flags the delegated constructor set,
    ''' so _isOnline ends as Nothing rather than False and Validate skips the offline-only ACH rules
    ''' until SetDeliveryMethods is called. These two assignments run even when isNew is False,
    ''' where the delegated constructor sets nothing at all.
    ''' </summary>
    Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal recentOperation As cVendorOperations)
        MyClass.New(isNew, parentGuid, recentOperation, False)
        _isEBTState = False
        _isOnline = Nothing
    End Sub

    ''' <summary>
    ''' When isNew is False nothing is initialised and the object stays empty for the caller to
    ''' fill. For a new record it goes through the three-argument SetDefaultValues, which forwards
    ''' isOnline False and an empty APL default. Because _isAPLTypeUsed is still Nothing at that
    ''' point, no APL type is assigned, and with no recent operation ACHIn comes out equal to
    ''' IsEbtFoodDelivery.
    ''' </summary>
    Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal recentOperation As cVendorOperations, ByVal IsEbtFoodDelivery As Boolean)
        If (isNew) Then
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SetDefaultValues(parentGuid, recentOperation, IsEbtFoodDelivery)
            ' Stored after SetDefaultValues; that method reads none of the EBT or online fields,
            ' only _isAPLTypeUsed, so the order here does not affect the defaults.
            _isEBTState = IsEbtFoodDelivery
            _isOnline = False
        End If
    End Sub

    ''' <summary>
    ''' Full constructor for callers that know the delivery methods. Example with no recent
    ''' operation: isEBTState True and isOnline False give ACHIn True; isOnline True with
    ''' isAPLTypeUsed True sets APLTypeCd to APLTypeDefault; isOnline Nothing leaves ACHIn False and
    ''' no APL type.
    ''' </summary>
    Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal recentOperation As cVendorOperations, ByVal isEBTState As Boolean, ByVal isOnline As Boolean?, ByVal isAPLTypeUsed As Boolean?, APLTypeDefault As String)
        If (isNew) Then
            ' Must be stored before SetDefaultValues, which reads this field when deciding whether
            ' to apply APLTypeDefault; moving it below would leave it Nothing there and the
            ' default would never be applied.
            _isAPLTypeUsed = isAPLTypeUsed
            ' The ID and both audit stamps are filled before any default value, each stamp taking
            ' a fresh Guid and its own call to Now.
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SetDefaultValues(parentGuid, recentOperation, isEBTState, isOnline, APLTypeDefault)
            _isEBTState = isEBTState
            _isOnline = isOnline
        End If
    End Sub


    ''' <summary>
    ''' Gives a new record a random Guid; CloneMe is the path that keeps an existing ID instead.
    ''' </summary>
    Private Sub SetKey()
        Me.ID = Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' Overload for callers without online or APL information. Forwarding isOnline False makes the
    ''' ACH flag follow the EBT flag alone when there is no recent operation, and the empty default
    ''' means no APL type can be set.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal recentOperation As cVendorOperations, ByVal IsEbtFoodDelivery As Boolean)
        SetDefaultValues(parentGuid, recentOperation, IsEbtFoodDelivery, False, String.Empty)
    End Sub

    ''' <summary>
    ''' RecordedDt is always set to now and Vend_ID always to parentGuid; every other default either
    ''' comes from recentOperation or, without one, from the delivery-method arguments.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal recentOperation As cVendorOperations, ByVal isEBTState As Boolean, ByVal isOnline As Boolean?, ByVal APLTypeDefault As String)
        Me.RecordedDt = DateTime.Now

        ' EBT-state records start with both scanner codes built from "YES" through AssignCode.
        ' When a recent operation exists, its scanner codes overwrite these a few lines below, so
        ' this preset only survives for a first record.
        If (isEBTState) Then
            Me.ScannersCd = "YES".AssignCode()
            Me.ScansWICFoodsCd = "YES".AssignCode()
        End If

        ' The day flags and AllDayIn must be copied before the hour displays: each time-display
        ' setter keeps a value only when its day flag is set and AllDayIn is not, so copying the
        ' times first would drop them. Because hours pass through the display getters, a flagged
        ' day whose time was empty on recentOperation receives that record's default start time or
        ' DefaultEndTime rather than staying empty.
        If (recentOperation IsNot Nothing) Then
            Me.BusinessYearStartDt = recentOperation.BusinessYearStartDt
            Me.BusinessYearEndDt = recentOperation.BusinessYearEndDt

            Me.LicenseNr = recentOperation.LicenseNr
            Me.StateAbbreviation = recentOperation.StateAbbreviation
            Me.PriceSurveyPrintIn = recentOperation.PriceSurveyPrintIn
            Me.FoodStampID = recentOperation.FoodStampID
            Me.TipStoreTypeCd = recentOperation.TipStoreTypeCd
            Me.EBTLanesNr = recentOperation.EBTLanesNr
            Me.ScannersCd = recentOperation.ScannersCd
            Me.ScansWICFoodsCd = recentOperation.ScansWICFoodsCd
            Me.SundayIn = recentOperation.SundayIn
            Me.MondayIn = recentOperation.MondayIn
            Me.TuesdayIn = recentOperation.TuesdayIn
            Me.WednesdayIn = recentOperation.WednesdayIn
            Me.ThursdayIn = recentOperation.ThursdayIn
            Me.FridayIn = recentOperation.FridayIn
            Me.SaturdayIn = recentOperation.SaturdayIn
            Me.AllDayIn = recentOperation.AllDayIn
            ' Copied after the day flags because this setter reads all seven of them.
            Me.AllDaysDisplay = recentOperation.AllDaysDisplay
            Me.SundayStartTimeDisplay = recentOperation.SundayStartTimeDisplay
            Me.SundayEndTimeDisplay = recentOperation.SundayEndTimeDisplay
            Me.MondayStartTimeDisplay = recentOperation.MondayStartTimeDisplay
            Me.MondayEndTimeDisplay = recentOperation.MondayEndTimeDisplay
            Me.TuesdayStartTimeDisplay = recentOperation.TuesdayStartTimeDisplay
            Me.TuesdayEndTimeDisplay = recentOperation.TuesdayEndTimeDisplay
            Me.WednesdayStartTimeDisplay = recentOperation.WednesdayStartTimeDisplay
            Me.WednesdayEndTimeDisplay = recentOperation.WednesdayEndTimeDisplay
            Me.ThursdayStartTimeDisplay = recentOperation.ThursdayStartTimeDisplay
            Me.ThursdayEndTimeDisplay = recentOperation.ThursdayEndTimeDisplay
            Me.FridayStartTimeDisplay = recentOperation.FridayStartTimeDisplay
            Me.FridayEndTimeDisplay = recentOperation.FridayEndTimeDisplay
            Me.SaturdayStartTimeDisplay = recentOperation.SaturdayStartTimeDisplay
            Me.SaturdayEndTimeDisplay = recentOperation.SaturdayEndTimeDisplay
            ' Bank details are copied from the stored fields, not from the display properties, so
            ' the new record carries the vendor-level values even when chain or owner data was
            ' shown; Chain and Owner themselves are not copied.
            Me.ACHIn = recentOperation.ACHIn
            Me.ACHDataCd = recentOperation.ACHDataCd
            Me.ACHBankName = recentOperation.ACHBankName
            Me.ACHAccountNumber = recentOperation.ACHAccountNumber
            Me.ACHRoutingNumber = recentOperation.ACHRoutingNumber
            Me.ACHAcctTypeCd = recentOperation.ACHAcctTypeCd
            Me.ForwardInstitutionID = recentOperation.ForwardInstitutionID
            Me.AcquiringInstitutionID = recentOperation.AcquiringInstitutionID
            Me.TimeZone = recentOperation.TimeZone
            Me.Version4In = recentOperation.Version4In
            Me.ECRSystemCd = recentOperation.ECRSystemCd
            ' The recent APL type takes precedence: APLTypeDefault is only considered in the Else
            ' branch, when there is no recent operation.
            Me.APLTypeCd = recentOperation.APLTypeCd
        Else
            ' Example: isEBTState True with isOnline False gives True; isOnline True or Nothing
            ' gives False, as does any non-EBT state.
            Me.ACHIn = isEBTState AndAlso isOnline.HasValue AndAlso Not isOnline.Value

            ' Applies only when both nullable values are True. Otherwise APLTypeCd stays Nothing,
            ' which Validate reports if the same two flags are True when it runs.
            If (isOnline AndAlso _isAPLTypeUsed) Then Me.APLTypeCd = APLTypeDefault
        End If

        ' Set after the copy, so the parent link always comes from the argument; Vend_ID is not
        ' among the values taken from recentOperation.
        Me.Vend_ID = parentGuid

    End Sub

    ''' <summary>
    ''' Sets the three flags that Validate reads, for records built without them: the parameterless
    ''' constructor, a non-new construction or a clone. No stored field changes here, so ACHIn and
    ''' APLTypeCd are not recalculated from the new flags.
    ''' </summary>
    Public Sub SetDeliveryMethods(ByVal isEBTState As Boolean, ByVal isOnlineEBT As Boolean?, ByVal isAPLTypeUsed As Boolean?)
        _isEBTState = isEBTState
        _isOnline = isOnlineEBT
        _isAPLTypeUsed = isAPLTypeUsed
    End Sub

    ''' <summary>
    ''' The staff ID is a fresh random Guid, not looked up, and the time is local Now. InsertDt and
    ''' ModifyDt come from two separate Now calls, so they can differ by a few ticks.
    ''' </summary>
    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub

    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid
    End Sub

#Region "parent object and child ach info"
    ''' <summary>
    ''' Back-reference to the owning vendor, set by the caller; no constructor here fills it and
    ''' CloneMe does not copy it.
    ''' </summary>
    Private _parent As cVendor
    Public Property Parent() As cVendor
        Get
            Return _parent
        End Get
        Set(ByVal value As cVendor)
            _parent = value
        End Set
    End Property

    ''' <summary>
    ''' Read by the bank display properties when ACHDataCd trims to "C". The caller must assign it,
    ''' and CloneMe does not carry it over.
    ''' </summary>
    Private _chainAchInfo As cVendorChainReadOnly
    ''' <summary>
    ''' Property to return the vendor's chain ACH info.
    ''' </summary>
    ''' <value>cVendorChainReadOnly object.</value>
    ''' <returns>cVendorChainReadOnly object.</returns>
    Public Property Chain() As cVendorChainReadOnly
        Get
            Return _chainAchInfo
        End Get
        Set(ByVal value As cVendorChainReadOnly)
            _chainAchInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Read by the bank display properties when ACHDataCd trims to "O" and the chain test has not
    ''' already matched; the caller assigns it and CloneMe leaves it out.
    ''' </summary>
    Private _ownerAchInfo As cVendorOwnerReadOnly
    ''' <summary>
    ''' Property to return the vendor's owner ACH info.
    ''' </summary>
    ''' <value>cVendorOwnerReadOnly object.</value>
    ''' <returns>cVendorOwnerReadOnly object.</returns>
    Public Property Owner() As cVendorOwnerReadOnly
        Get
            Return _ownerAchInfo
        End Get
        Set(ByVal value As cVendorOwnerReadOnly)
            _ownerAchInfo = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the trimmed code is exactly "C" (case-sensitive) and chain data is present. A
    ''' Nothing code skips the If, and the function then returns the Boolean default False.
    ''' </summary>
    Private Function UseChainAchInfo() As Boolean
        If Not Me.ACHDataCd Is Nothing Then
            Return Me.ACHDataCd.Trim = "C" AndAlso _chainAchInfo IsNot Nothing
        End If
    End Function

    ''' <summary>
    ''' Same rule for "O" and the owner record. Each display getter tests this only after the chain
    ''' test fails, so at most one outside source is used.
    ''' </summary>
    Private Function UseOwnerAchInfo() As Boolean
        If Not Me.ACHDataCd Is Nothing Then
            Return Me.ACHDataCd.Trim = "O" AndAlso _ownerAchInfo IsNot Nothing
        End If
    End Function

    ''' <summary>
    ''' Tests the code alone, because vendor data needs no extra record; a Nothing code returns the
    ''' default False.
    ''' </summary>
    Private Function UseVendorAchInfo() As Boolean
        If Not Me.ACHDataCd Is Nothing Then
            Return (Me.ACHDataCd.Trim = "V")
        End If
    End Function

#Region "Display Only"

    ''' <summary>
    ''' Reads the chain value, then the owner value, otherwise the vendor's own field, including
    ''' when ACHDataCd is Nothing, blank or unknown, or when the selected record is missing. The
    ''' setter always writes the vendor's own ACHBankName, so while chain or owner data is selected
    ''' a value set here does not appear in the getter.
    ''' </summary>
    Public Property BankNameDisplay As String
        Get
            If UseChainAchInfo() Then
                Return _chainAchInfo.ACHBankName
            ElseIf UseOwnerAchInfo() Then
                Return _ownerAchInfo.ACHBankName
            Else
                Return Me.ACHBankName
            End If
        End Get

        Set(ByVal value As String)
            Me.ACHBankName = value
        End Set
    End Property


    ''' <summary>
    ''' Same source order as BankNameDisplay. Validate uses this getter to test that an account
    ''' number is present.
    ''' </summary>
    Public Property BankAccountDisplay As String
        Get
            If UseChainAchInfo() Then
                Return _chainAchInfo.ACHAccountNumber
            ElseIf UseOwnerAchInfo() Then
                Return _ownerAchInfo.ACHAccountNumber
            Else
                Return Me.ACHAccountNumber
            End If
        End Get
        Set(ByVal value As String)
            Me.ACHAccountNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Example: ACHDataCd " C " with Chain set returns the chain routing number; with Chain Nothing
    ''' it returns the vendor's own ACHRoutingNumber. Validate tests presence through this getter
    ''' but tests length and check digit on ACHRoutingNumber.
    ''' </summary>
    Public Property BankRoutingDisplay As String
        Get
            If UseChainAchInfo() Then
                Return _chainAchInfo.ACHRoutingNumber
            ElseIf UseOwnerAchInfo() Then
                Return _ownerAchInfo.ACHRoutingNumber
            Else
                Return Me.ACHRoutingNumber
            End If
        End Get
        Set(ByVal value As String)
            Me.ACHRoutingNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Same chain, owner, vendor order; the setter writes the vendor's own account type, which is
    ''' what Validate checks.
    ''' </summary>
    Public Property BankAccountTypeDisplay As String
        Get
            If UseChainAchInfo() Then
                Return _chainAchInfo.ACHAcctTypeCd

            ElseIf UseOwnerAchInfo() Then
                Return _ownerAchInfo.ACHAcctTypeCd

            Else
                Return Me.ACHAcctTypeCd
            End If
        End Get

        Set(ByVal value As String)
            Me.ACHAcctTypeCd = value
        End Set

    End Property

    ''' <summary>
    ''' The getter formats month/day/year, with the current culture's date separator standing in for
    ''' "/". The setter parses with the current culture and stores DateTime.MinValue for anything it
    ''' cannot parse, including Nothing or an empty string.
    ''' </summary>
    Public Property DisplayDate() As String
        Get

            Return Me.RecordedDt.ToString("MM/dd/yyyy")
        End Get
        Set(ByVal value As String)
            Dim tempDate As DateTime
            If DateTime.TryParse(value, tempDate) Then
                Me.RecordedDt = tempDate
            Else
                Me.RecordedDt = DateTime.MinValue
            End If

        End Set
    End Property

    ''' <summary>
    ''' Evaluated once per instance by the field initialiser: midnight today minus 23.999 hours
    ''' (23:59:56.4), which is 00:00:03.6 on the previous day. Start displays show it when a day has
    ''' no begin time, and DefaultEndTime returns it when AllDayIn is off.
    ''' </summary>
    Private _defaultTime As Date = Today.Date.AddHours(-23.999)
    ''' <summary>
    ''' With AllDayIn set, returns today plus 23.999 hours, 23:59:56.4, computed on each read;
    ''' otherwise it returns the instance's fixed _defaultTime.
    ''' </summary>
    Public ReadOnly Property DefaultEndTime As DateTime
        Get
            Dim returnVal As DateTime = _defaultTime

            If Me._AllDayIn Then returnVal = Today.Date.AddHours(23.999)

            Return returnVal
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the stored begin time or _defaultTime. The setter keeps a value only when
    ''' it is later than DateTime.MinValue, SundayIn is set and AllDayIn is off, and clears the time
    ''' otherwise, so SundayIn and AllDayIn must be set before this property.
    ''' </summary>
    Property SundayStartTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me._defaultTime

            If Me.SundayBeginTime.HasValue Then returnVal = Me.SundayBeginTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._SundayIn AndAlso Not Me._AllDayIn Then
                Me.SundayBeginTime = value
            Else
                Me.SundayBeginTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to DefaultEndTime, so an all-day record shows 23:59:56.4 while no end time is
    ''' stored. Example: with SundayIn False, setting 17:00 stores Nothing.
    ''' </summary>
    Property SundayEndTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me.DefaultEndTime

            If Me._SundayEndTime.HasValue Then returnVal = Me.SundayEndTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._SundayIn AndAlso Not Me._AllDayIn Then
                Me.SundayEndTime = value
            Else
                Me.SundayEndTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Monday through Saturday repeat the Sunday rules against their own day flag. Example:
    ''' MondayIn True and AllDayIn False, set 08:00, stores 08:00; then setting AllDayIn True and
    ''' assigning again clears it.
    ''' </summary>
    Property MondayStartTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me._defaultTime

            If Me._MondayBeginTime.HasValue Then returnVal = Me._MondayBeginTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._MondayIn AndAlso Not Me._AllDayIn Then
                Me._MondayBeginTime = value
            Else
                Me._MondayBeginTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting DateTime.MinValue is the way to clear the end time even while the day is open,
    ''' because the setter requires a value later than MinValue.
    ''' </summary>
    Property MondayEndTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me.DefaultEndTime

            If Me._MondayEndTime.HasValue Then returnVal = Me.MondayEndTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._MondayIn AndAlso Not Me._AllDayIn Then
                Me._MondayEndTime = value
            Else
                Me._MondayEndTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading a cleared Tuesday start gives _defaultTime, not Nothing, so a form bound here never
    ''' sees an empty value.
    ''' </summary>
    Property TuesdayStartTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me._defaultTime

            If Me._TuesdayBeginTime.HasValue Then returnVal = Me.TuesdayBeginTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._TuesdayIn AndAlso Not Me._AllDayIn Then
                Me._TuesdayBeginTime = value
            Else
                Me._TuesdayBeginTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tuesday end falls back to DefaultEndTime, which depends on AllDayIn at the moment of
    ''' reading.
    ''' </summary>
    Property TuesdayEndTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me.DefaultEndTime

            If Me._TuesdayEndTime.HasValue Then returnVal = Me.TuesdayEndTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._TuesdayIn AndAlso Not Me._AllDayIn Then
                Me._TuesdayEndTime = value
            Else
                Me._TuesdayEndTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stored value keeps whatever date part it was given; Validate compares only TimeOfDay, so
    ''' that date part has no effect there.
    ''' </summary>
    Property WednesdayStartTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me._defaultTime

            If Me._WednesdayBeginTime.HasValue Then returnVal = Me._WednesdayBeginTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._WednesdayIn AndAlso Not Me._AllDayIn Then
                Me._WednesdayBeginTime = value
            Else
                Me._WednesdayBeginTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clears the Wednesday end time whenever WednesdayIn is False or AllDayIn is True at the time
    ''' of setting.
    ''' </summary>
    Property WednesdayEndTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me.DefaultEndTime

            If Me._WednesdayEndTime.HasValue Then returnVal = Me._WednesdayEndTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._WednesdayIn AndAlso Not Me._AllDayIn Then
                Me._WednesdayEndTime = value
            Else
                Me._WednesdayEndTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Thursday start follows the same day-flag and AllDayIn guard as the others.
    ''' </summary>
    Property ThursdayStartTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me._defaultTime

            If Me._ThursdayBeginTime.HasValue Then returnVal = Me._ThursdayBeginTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._ThursdayIn AndAlso Not Me._AllDayIn Then
                Me._ThursdayBeginTime = value
            Else
                Me._ThursdayBeginTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Thursday end: the getter gives DefaultEndTime when empty, the setter needs ThursdayIn set
    ''' and AllDayIn off.
    ''' </summary>
    Property ThursdayEndTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me.DefaultEndTime

            If Me._ThursdayEndTime.HasValue Then returnVal = Me._ThursdayEndTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._ThursdayIn AndAlso Not Me._AllDayIn Then
                Me._ThursdayEndTime = value
            Else
                Me._ThursdayEndTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Friday start: example with FridayIn False, assigning 09:00 leaves the begin time Nothing.
    ''' </summary>
    Property FridayStartTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me._defaultTime

            If Me._FridayBeginTime.HasValue Then returnVal = Me._FridayBeginTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._FridayIn AndAlso Not Me._AllDayIn Then
                Me._FridayBeginTime = value
            Else
                Me._FridayBeginTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Friday end returns 23:59:56.4 for an all-day record that has no stored end time.
    ''' </summary>
    Property FridayEndTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me.DefaultEndTime

            If Me._FridayEndTime.HasValue Then returnVal = Me._FridayEndTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._FridayIn AndAlso Not Me._AllDayIn Then
                Me._FridayEndTime = value
            Else
                Me._FridayEndTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Saturday start falls back to the instance's _defaultTime when empty.
    ''' </summary>
    Property SaturdayStartTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me._defaultTime

            If Me._SaturdayBeginTime.HasValue Then returnVal = Me._SaturdayBeginTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._SaturdayIn AndAlso Not Me._AllDayIn Then
                Me._SaturdayBeginTime = value
            Else
                Me._SaturdayBeginTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Saturday end: a value is stored only while SaturdayIn is set and AllDayIn is off.
    ''' </summary>
    Property SaturdayEndTimeDisplay As DateTime
        Get
            Dim returnVal As DateTime = Me.DefaultEndTime

            If Me._SaturdayEndTime.HasValue Then returnVal = Me._SaturdayEndTime.Value

            Return returnVal
        End Get
        Set(ByVal value As DateTime)
            If value > Date.MinValue AndAlso Me._SaturdayIn AndAlso Not Me._AllDayIn Then
                Me._SaturdayEndTime = value
            Else
                Me._SaturdayEndTime = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows only month and day of the business year start. The setter discards its input, so the
    ''' date can change only through BusinessYearStartDt.
    ''' </summary>
    Public Property BusinessStartDtDisplay() As String
        Get
            Return Format(BusinessYearStartDt, "MM/dd")
        End Get
        Set(ByVal value As String)
            ' Do nothing.
        End Set
    End Property

    ''' <summary>
    ''' Month and day of the business year end; as with the start display, assignments here have no
    ''' effect.
    ''' </summary>
    Public Property BusinessEndDtDisplay() As String
        Get
            Return Format(BusinessYearEndDt, "MM/dd")
        End Get
        Set(ByVal value As String)
            ' Do nothing.
        End Set
    End Property

    ''' <summary>
    ''' Held only in memory: copied from recentOperation on creation, but not among the fields
    ''' CloneMe copies.
    ''' </summary>
    Private _allDaysDisplay As Boolean
    Public Property AllDaysDisplay As Boolean
        Get
            Return _allDaysDisplay
        End Get
        Set(ByVal value As Boolean)
            If (value) OrElse (Me.SundayIn AndAlso Me.SaturdayIn _
                AndAlso Me.MondayIn AndAlso Me.TuesdayIn AndAlso Me.WednesdayIn AndAlso Me.ThursdayIn AndAlso Me.FridayIn) Then
                _allDaysDisplay = value
            Else
                _allDaysDisplay = False
            End If
        End Set
    End Property


    ''' <summary>
    ''' A contractor can be named only when delivery or internet ordering is selected.
    ''' </summary>
    Public ReadOnly Property ContractorEnabled As Boolean
        Get
            ' A Nothing flag counts as not selected, so this is False until delivery or internet
            ' ordering is explicitly True.
            Return (_OOODeliveryIn.HasValue AndAlso _OOODeliveryIn.Value) OrElse (_OOOInternetIn.HasValue AndAlso _OOOInternetIn.Value)
        End Get
    End Property

    ''' <summary>
    ''' Not copied by CloneMe and not among the values taken from recentOperation.
    ''' </summary>
    Private _checkSameEachDay As Boolean
    Public Property CheckSameEachDay As Boolean
        Get
            ' Reports True whenever AllDayIn is set, whatever was stored. Validate reaches its use
            ' only when AllDayIn is off, where the stored flag alone decides whether Monday to
            ' Saturday hours are required.
            Return _checkSameEachDay OrElse Me._AllDayIn
        End Get
        Set(ByVal value As Boolean)
            _checkSameEachDay = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Every failed rule appends its own result and nothing stops early, so one call can report
    ''' many problems. The APL and ACH rules depend on the delivery-method flags, so a record built
    ''' without them skips those rules until SetDeliveryMethods runs. Result 9001 is the code this
    ''' method uses for each missing value.
    ''' </summary>
    <SelfValidation()>
    Public Sub Validate(ByVal results As ValidationResults)
        ' Requires both nullable flags to be True, the same test as in SetDefaultValues, so an
        ' online record that uses APL types cannot be saved without one.
        If _isOnline AndAlso _isAPLTypeUsed AndAlso String.IsNullOrEmpty(Me.APLTypeCd) Then
            results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"APL Type"}, "9001", Me, "APL Type", Nothing, Nothing))
        End If

        ' Compared only when both dates exist; equal dates pass, and a start one day later than
        ' the end adds 29660.
        If Me.BusinessYearStartDt.HasValue AndAlso Me.BusinessYearEndDt.HasValue Then
            If (Me.BusinessYearStartDt.Value > Me.BusinessYearEndDt.Value) Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Business year end date", "Business year start date"}, "29660", Me, "Business Year End Date", Nothing, Nothing))
            End If
        End If

        ' An empty ID is allowed; any other value must be exactly 7 characters, counted without
        ' trimming. Example: " 123456" passes, "1234567 " fails.
        If (Not String.IsNullOrEmpty(Me.FoodStampID)) AndAlso (Me.FoodStampID.Length <> 7) Then
            results.AddResult(New WICValidationResult(New Generic.List(Of String)(), "29666", Me, "Food Stamp ID", Nothing, Nothing))
        End If

        If String.IsNullOrEmpty(Me.TipStoreTypeCd) Then
            results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"TIP Vendor Type"}, "9001", Me, "TIP Vendor Type", Nothing, Nothing))
        End If

        If String.IsNullOrEmpty(Me.ScannersCd) Then
            results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Vendor Has Scanners"}, "9001", Me, "Vendor Has Scanners", Nothing, Nothing))
        End If

        ' The scans-WIC-foods code is required only when the trimmed scanner code equals "YES"
        ' exactly, case-sensitive.
        If String.IsNullOrEmpty(Me.ScannersCd) = False AndAlso Me.ScannersCd.Trim.Equals("YES") AndAlso String.IsNullOrEmpty(Me.ScansWICFoodsCd) Then
            results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Scanners ID WIC Food"}, "9001", Me, "Scanners ID WIC Food", Nothing, Nothing))
        End If

        If (String.IsNullOrEmpty(Me.TimeZone)) Then
            results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Time Zone"}, "9001", Me, "Time Zone", Nothing, Nothing))
        End If

        ' Hours are compared by TimeOfDay only, so the dates stored with the times never matter.
        ' Example: begin 18:00 and end 08:00 add 29670; begin 08:00 and end 18:00 pass, as do
        ' equal times. The non-short-circuit And is harmless because both sides only read
        ' HasValue.
        If (Me.SundayEndTime.HasValue And Me.SundayBeginTime.HasValue) Then
            If (Me.SundayBeginTime.Value.TimeOfDay > Me.SundayEndTime.Value.TimeOfDay) Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Sunday End Time", "Sunday Begin Time"}, "29670", Me, "Sunday End Time", Nothing, Nothing))
            End If
        End If

        If (Me.MondayEndTime.HasValue And Me.MondayBeginTime.HasValue) Then
            If (Me.MondayBeginTime.Value.TimeOfDay > Me.MondayEndTime.Value.TimeOfDay) Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Monday End Time", "Monday Begin Time"}, "29670", Me, "Monday End Time", Nothing, Nothing))
            End If
        End If

        If (Me.TuesdayEndTime.HasValue And Me.TuesdayBeginTime.HasValue) Then
            If (Me.TuesdayBeginTime.Value.TimeOfDay > Me.TuesdayEndTime.Value.TimeOfDay) Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Tuesday End Time", "Tuesday Begin Time"}, "29670", Me, "Tuesday End Time", Nothing, Nothing))
            End If
        End If

        If (Me.WednesdayEndTime.HasValue And Me.WednesdayBeginTime.HasValue) Then
            If (Me.WednesdayBeginTime.Value.TimeOfDay > Me.WednesdayEndTime.Value.TimeOfDay) Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Wednesday End Time", "Wednesday Begin Time"}, "29670", Me, "Wednesday End Time", Nothing, Nothing))
            End If
        End If

        ' Nested form with the same outcome as the single And test used for the other days.
        If (Me.ThursdayEndTime.HasValue) Then
            If (Me.ThursdayBeginTime.HasValue) Then

                If (Me.ThursdayBeginTime.Value.TimeOfDay > Me.ThursdayEndTime.Value.TimeOfDay) Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Thursday End Time", "Thursday Begin Time"}, "29670", Me, "Thursday End Time", Nothing, Nothing))
                End If
            End If
        End If

        If (Me.FridayEndTime.HasValue And Me.FridayBeginTime.HasValue) Then
            If (Me.FridayBeginTime.Value.TimeOfDay > Me.FridayEndTime.Value.TimeOfDay) Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Friday End Time", "Friday Begin Time"}, "29670", Me, "Friday End Time", Nothing, Nothing))
            End If
        End If

        If (Me.SaturdayEndTime.HasValue And Me.SaturdayBeginTime.HasValue) Then
            If (Me.SaturdayBeginTime.Value.TimeOfDay > Me.SaturdayEndTime.Value.TimeOfDay) Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Saturday End Time", "Saturday Begin Time"}, "29670", Me, "Saturday End Time", Nothing, Nothing))
            End If
        End If


        ' All-day records skip every missing-hours check. Sunday's times are required whenever
        ' Sunday is open; Monday to Saturday only when CheckSameEachDay is off.
        If Me.AllDayIn = False Then
            If Me.SundayIn AndAlso Me.SundayBeginTime.HasValue = False Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Sunday Begin Time"}, "9001", Me, "Sunday Begin Time", Nothing, Nothing))
            End If

            If Me.SundayIn AndAlso Me.SundayEndTime.HasValue = False Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Sunday End Time"}, "9001", Me, "Sunday End Time", Nothing, Nothing))
            End If

            ' When CheckSameEachDay is True, Monday to Saturday times may stay empty and only
            ' Sunday's are demanded.
            If Me.CheckSameEachDay = False Then
                If Me.MondayIn AndAlso Me.MondayBeginTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Monday Begin Time"}, "9001", Me, "Monday Begin Time", Nothing, Nothing))
                End If

                If Me.MondayIn AndAlso Me.MondayEndTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Monday End Time"}, "9001", Me, "Monday End Time", Nothing, Nothing))
                End If

                If Me.TuesdayIn AndAlso Me.TuesdayBeginTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Tuesday Begin Time"}, "9001", Me, "Tuesday Begin Time", Nothing, Nothing))
                End If

                If Me.TuesdayIn AndAlso Me.TuesdayEndTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Tuesday End Time"}, "9001", Me, "Tuesday End Time", Nothing, Nothing))
                End If

                If Me.WednesdayIn AndAlso Me.WednesdayBeginTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Wednesday Begin Time"}, "9001", Me, "Wednesday Begin Time", Nothing, Nothing))
                End If

                If Me.WednesdayIn AndAlso Me.WednesdayEndTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Wednesday End Time"}, "9001", Me, "Wednesday End Time", Nothing, Nothing))
                End If

                If Me.ThursdayIn AndAlso Me.ThursdayBeginTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Thursday Begin Time"}, "9001", Me, "Thursday Begin Time", Nothing, Nothing))
                End If

                If Me.ThursdayIn AndAlso Me.ThursdayEndTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Thursday End Time"}, "9001", Me, "Thursday End Time", Nothing, Nothing))
                End If

                If Me.FridayIn AndAlso Me.FridayBeginTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Friday Begin Time"}, "9001", Me, "Friday Begin Time", Nothing, Nothing))
                End If

                If Me.FridayIn AndAlso Me.FridayEndTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Friday End Time"}, "9001", Me, "Friday End Time", Nothing, Nothing))
                End If

                If Me.SaturdayIn AndAlso Me.SaturdayBeginTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Saturday Begin Time"}, "9001", Me, "Saturday Begin Time", Nothing, Nothing))
                End If

                If Me.SaturdayIn AndAlso Me.SaturdayEndTime.HasValue = False Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Saturday End Time"}, "9001", Me, "Saturday End Time", Nothing, Nothing))
                End If

            End If
        End If

        ' An EBT-state vendor known to be offline must take part in ACH, so ACHIn False adds a
        ' result; online True or unknown skips this rule.
        If _isEBTState AndAlso _isOnline.HasValue AndAlso Not _isOnline.Value AndAlso Not Me._ACHIn Then
            results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Participating in ACH Transactions"}, "9001", Me, "Participating in ACH Transactions", Nothing, Nothing))
        End If

        ' AndAlso binds tighter than OrElse, so this reads as (EBT state and known offline) or
        ' ACHIn. Either way an ACH data code is needed, and a whitespace-only code counts as
        ' missing.
        If _isEBTState AndAlso _isOnline.HasValue AndAlso Not _isOnline.Value OrElse Me._ACHIn Then
            If String.IsNullOrWhiteSpace(Me.ACHDataCd) Then
                results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"ACH Data To Use"}, "9001", Me, "ACH Data To Use", Nothing, Nothing))
            End If

        End If

        ' Same grouping without the EBT test: known offline, or ACHIn. Bank details are checked
        ' only when the code selects the vendor's own data ("V"); for other codes no bank field is
        ' checked here.
        If _isOnline.HasValue AndAlso Not _isOnline.Value OrElse Me._ACHIn Then
            If IsEqual(Me._ACHDataCd, "V") Then
                ' Bank name is tested on the vendor's own field, as is the account type further
                ' down.
                If String.IsNullOrWhiteSpace(Me._ACHBankName) Then results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Bank Name"}, "9001", Me, "Bank Name", Nothing, Nothing))
                ' Presence is tested through BankRoutingDisplay, while length and check digit are
                ' tested on the vendor's own ACHRoutingNumber.
                If String.IsNullOrWhiteSpace(Me.BankRoutingDisplay) Then
                    results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Routing Number"}, "9001", Me, "Routing Number", Nothing, Nothing))
                ElseIf Not (String.IsNullOrWhiteSpace(Me.ACHRoutingNumber)) Then
                    ' Length is counted after trimming, so " 123456789 " passes. The 9043 result
                    ' carries the label and the required length 9 as its message values.
                    If (Not Me.ACHRoutingNumber.Trim.Length = 9) Then
                        results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"The Routing Number length", "9"}, "9043", Me, "Routing Number", Nothing, Nothing))
                    Else
                        ' ValidateCheckDigit reports the match through its ByRef flag and returns
                        ' the digit it computed, which goes into the 29671 message next to the
                        ' entered number.
                        Dim check As Boolean = False
                        Dim tmp As String = ValidateCheckDigit(check)
                        If (Not check) Then
                            results.AddResult(New WICValidationResult(New Generic.List(Of String) From {Me.ACHRoutingNumber, tmp}, "29671", Me, "Routing Number", Nothing, Nothing))
                        End If
                    End If
                End If
                If String.IsNullOrWhiteSpace(Me.BankAccountDisplay) Then results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Account Number"}, "9001", Me, "Account Number", Nothing, Nothing))
                If String.IsNullOrWhiteSpace(Me.ACHAcctTypeCd) Then results.AddResult(New WICValidationResult(New Generic.List(Of String) From {"Account Type"}, "9001", Me, "Account Type", Nothing, Nothing))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Splits the trimmed routing number into all but its last character and that last character,
    ''' asks GetCheckDigit for the expected digit, and compares the first character of the answer
    ''' with the last character. The flag starts True and stays True, with an empty string returned,
    ''' when the number is Nothing or empty. Example: "111111118" returns "8" with a match;
    ''' "111111117" returns "8" with no match.
    ''' </summary>
    Public Function ValidateCheckDigit(ByRef correctMatch As Boolean) As String
        Dim returnValue As String = String.Empty
        correctMatch = True

        If String.IsNullOrEmpty(Me.ACHRoutingNumber) = False Then
            Dim tmp As String = Me.ACHRoutingNumber.Trim
            Dim first8 As String = tmp.Substring(0, tmp.Length - 1)
            returnValue = GetCheckDigit(first8)

            ' Comparing only the first character makes a "-1" answer mismatch every input, since
            ' "-" is never a digit.
            If (returnValue.Substring(0, 1) <> tmp.Substring(tmp.Length - 1, 1)) Then
                correctMatch = False
            End If
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns the digit that makes the weighted sum of all nine digits a multiple of 10, or "-1"
    ''' when Number is not 8 characters long or contains a non-digit character, so such input
    ''' produces a mismatch.
    ''' </summary>
    Private Function GetCheckDigit(ByVal Number As String) As String
        Dim EightDigit As String = String.Empty, cc As String()
        Dim CheckDigit As Integer = -1, cd As Char()
        cd = Number.ToCharArray
        Dim Total As Integer = -1
        Dim tmp As String = Number.Substring(1, 1)

        ' Routing numbers must be numeric and 8 digits in length.
        If (Not String.IsNullOrEmpty(Number) AndAlso Number.Length = 8 AndAlso Number.All(Function(c) c >= "0"c AndAlso c <= "9"c)) Then
            ' Past this test every character is 0 to 9, so the CInt calls in the loop cannot fail
            ' on a non-digit.
            Total = 0

            ' Calculate the total of the first 8 digits. The digits are weighted 3, 7 and 1 in turn.
            ' Add the resulting numbers from each digit together.
            For i As Integer = 0 To Number.Length - 1
                ' i takes 0, 3 and 6, because the body adds 2 and Next adds 1. Within each group
                ' the first two digits get weights 3 and 7 and the third weight 1; the last group
                ' has only two digits, so the i + 2 test skips its third. Example: "11111111" sums
                ' 11 + 11 + 10 = 32.
                Total += ((CInt(Number.Substring(i, 1)) * 3) + (CInt(Number.Substring(i + 1, 1)) * 7))

                If i + 2 < Number.Length Then
                    Total += CInt(Number.Substring(i + 2, 1))
                End If
                ' This increment is what makes the step 3; without it every position would start a
                ' group, and at i = 7 the read of position 8 would run past the string.
                i += 2
            Next
            ' Extract the check digit from the generated sum.
            CheckDigit = 10 - (Total Mod 10)
            ' A total already ending in 0 gives 10 - 0 = 10, folded to 0. Examples: a total of 32
            ' gives 10 - 2 = 8; "12345678" totals 20 + 53 + 77 = 150 and gives 0.
            If (CheckDigit = 10) Then CheckDigit = 0
        End If

        Return CheckDigit.ToString()
    End Function

#End Region

#Region " ID "

    ''' <summary>
    ''' Leaves the ID, stamps and delivery-method flags unset; CloneMe uses it and then fills every
    ''' stored field.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' True for a record the base class marks new or changed; RemoveUnchanged below returns exactly
    ''' the negation of the same expression.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return (MyBase.isNew OrElse MyBase.isChanged)
    End Function

    ''' <summary>
    ''' True only when the record is neither new nor changed according to the base class flags.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Return (Not (MyBase.isNew OrElse MyBase.isChanged))
    End Function
#End Region
#Region " DTO Methods "
    ''' <summary>
    ''' Copies every backing field listed under Members into a fresh instance through the public
    ''' properties, keeping the same ID, so the copy stands for the same record. Parent, Chain,
    ''' Owner, the three delivery-method flags, the all-days display flag and the same-each-day flag
    ''' are not copied, so call SetDeliveryMethods on the copy if Validate should apply the APL and
    ''' ACH rules.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorOperations
        Dim newObject As New cVendorOperations()
        newObject.ID = _ID
        newObject.RecordedDt = _RecordedDt
        newObject.Vend_ID = _Vend_ID
        newObject.BusinessYearStartDt = _BusinessYearStartDt
        newObject.BusinessYearEndDt = _BusinessYearEndDt
        newObject.LicenseNr = _LicenseNr
        newObject.StateAbbreviation = _StateAbbreviation
        newObject.TipStoreTypeCd = _TipStoreTypeCd
        newObject.FoodStampID = _FoodStampID
        newObject.PriceSurveyPrintIn = _PriceSurveyPrintIn
        newObject.ScannersCd = _ScannersCd
        newObject.ScansWICFoodsCd = _ScansWICFoodsCd
        newObject.EBTLanesNr = _EBTLanesNr
        newObject.SundayIn = _SundayIn
        newObject.MondayIn = _MondayIn
        newObject.TuesdayIn = _TuesdayIn
        newObject.WednesdayIn = _WednesdayIn
        newObject.ThursdayIn = _ThursdayIn
        newObject.FridayIn = _FridayIn
        newObject.SaturdayIn = _SaturdayIn
        newObject.AllDayIn = _AllDayIn
        ' Times go through the plain properties, not the display ones, so they are copied even for
        ' days that are not flagged open and even on all-day records.
        newObject.SundayBeginTime = _SundayBeginTime
        newObject.SundayEndTime = _SundayEndTime
        newObject.MondayBeginTime = _MondayBeginTime
        newObject.MondayEndTime = _MondayEndTime
        newObject.TuesdayBeginTime = _TuesdayBeginTime
        newObject.TuesdayEndTime = _TuesdayEndTime
        newObject.WednesdayBeginTime = _WednesdayBeginTime
        newObject.WednesdayEndTime = _WednesdayEndTime
        newObject.ThursdayBeginTime = _ThursdayBeginTime
        newObject.ThursdayEndTime = _ThursdayEndTime
        newObject.FridayBeginTime = _FridayBeginTime
        newObject.FridayEndTime = _FridayEndTime
        newObject.SaturdayBeginTime = _SaturdayBeginTime
        newObject.SaturdayEndTime = _SaturdayEndTime
        newObject.ACHIn = _ACHIn
        newObject.ACHDataCd = _ACHDataCd
        newObject.ACHBankName = _ACHBankName
        newObject.ACHRoutingNumber = _ACHRoutingNumber
        newObject.ACHAccountNumber = _ACHAccountNumber
        newObject.ForwardInstitutionID = _ForwardInstitutionID
        newObject.AcquiringInstitutionID = _AcquiringInstitutionID
        newObject.ECRSystemCd = _ECRSystemCd
        newObject.Version4In = _Version4In
        newObject.InsertStfpID = _InsertStfpID
        newObject.InsertDt = _InsertDt
        newObject.ModifyStfpID = _ModifyStfpID
        newObject.ModifyDt = _ModifyDt
        newObject.TimeZone = _TimeZone
        newObject.ACHAcctTypeCd = _ACHAcctTypeCd
        newObject.APLTypeCd = _APLTypeCd
        newObject.FoodDeliveryMethodCd = _FoodDeliveryMethodCd
        newObject.RetailCategoryCd = _RetailCategoryCd
        newObject.MobileVendorIn = _MobileVendorIn
        newObject.OnlineVendorIn = _OnlineVendorIn
        newObject.OOOInStoreIn = _OOOInStoreIn
        newObject.OOODeliveryIn = _OOODeliveryIn
        newObject.OOOCashierIn = _OOOCashierIn
        newObject.OOOInternetIn = _OOOInternetIn
        newObject.ContractorNm = _ContractorNm
        Return newObject
    End Function

#End Region
#Region " Members "

    ''' <summary>
    ''' Backing fields for the stored values; CloneMe copies each of them, and the public properties
    ''' below only read and assign them.
    ''' </summary>
    Private _ID As Guid
    Private _RecordedDt As DateTime
    Private _Vend_ID As Guid
    Private _BusinessYearStartDt As Nullable(Of DateTime)
    Private _BusinessYearEndDt As Nullable(Of DateTime)
    Private _LicenseNr As String
    Private _StateAbbreviation As String
    Private _TipStoreTypeCd As String
    Private _FoodStampID As String
    Private _PriceSurveyPrintIn As Nullable(Of Boolean)
    Private _ScannersCd As String
    Private _ScansWICFoodsCd As String
    ''' <summary>
    ''' Byte, so the lane count is limited to 0 to 255 or Nothing.
    ''' </summary>
    Private _EBTLanesNr As Nullable(Of Byte)
    Private _SundayIn As Boolean
    Private _MondayIn As Boolean
    Private _TuesdayIn As Boolean
    Private _WednesdayIn As Boolean
    Private _ThursdayIn As Boolean
    Private _FridayIn As Boolean
    Private _SaturdayIn As Boolean
    Private _AllDayIn As Boolean
    ''' <summary>
    ''' Nullable times where Nothing means no hour is set; Validate compares only their TimeOfDay
    ''' and treats Nothing as missing for an open day.
    ''' </summary>
    Private _SundayBeginTime As Nullable(Of DateTime)
    Private _SundayEndTime As Nullable(Of DateTime)
    Private _MondayBeginTime As Nullable(Of DateTime)
    Private _MondayEndTime As Nullable(Of DateTime)
    Private _TuesdayBeginTime As Nullable(Of DateTime)
    Private _TuesdayEndTime As Nullable(Of DateTime)
    Private _WednesdayBeginTime As Nullable(Of DateTime)
    Private _WednesdayEndTime As Nullable(Of DateTime)
    Private _ThursdayBeginTime As Nullable(Of DateTime)
    Private _ThursdayEndTime As Nullable(Of DateTime)
    Private _FridayBeginTime As Nullable(Of DateTime)
    Private _FridayEndTime As Nullable(Of DateTime)
    Private _SaturdayBeginTime As Nullable(Of DateTime)
    Private _SaturdayEndTime As Nullable(Of DateTime)
    Private _ACHIn As Boolean
    Private _ACHDataCd As String
    Private _ACHBankName As String
    Private _ACHRoutingNumber As String
    Private _ACHAccountNumber As String
    Private _ForwardInstitutionID As Nullable(Of Guid)
    Private _AcquiringInstitutionID As Nullable(Of Guid)
    Private _ECRSystemCd As String
    Private _Version4In As Nullable(Of Boolean)
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    Private _TimeZone As String
    Private _ACHAcctTypeCd As String
    Private _APLTypeCd As String
    Private _FoodDeliveryMethodCd As String
    Private _RetailCategoryCd As String
    Private _MobileVendorIn As Nullable(Of Boolean)
    Private _OnlineVendorIn As Nullable(Of Boolean)
    Private _OOOInStoreIn As Nullable(Of Boolean)
    Private _OOODeliveryIn As Nullable(Of Boolean)
    Private _OOOCashierIn As Nullable(Of Boolean)
    Private _OOOInternetIn As Nullable(Of Boolean)
    Private _ContractorNm As String


#End Region
#Region " Public Properties "
    ''' <summary>
    ''' These setters only assign their field, with no checks; the rules live in Validate and the
    ''' display properties above.
    ''' </summary>
    Public Overridable Property ID() As Guid
        Get
            Return Me._ID
        End Get
        Set(ByVal value As Guid)
            Me._ID = value
        End Set
    End Property
    Public Overridable Property RecordedDt() As DateTime
        Get
            Return Me._RecordedDt
        End Get
        Set(ByVal value As DateTime)
            Me._RecordedDt = value
        End Set
    End Property
    Public Overridable Property Vend_ID() As Guid
        Get
            Return Me._Vend_ID
        End Get
        Set(ByVal value As Guid)
            Me._Vend_ID = value
        End Set
    End Property
    Public Overridable Property BusinessYearStartDt() As Nullable(Of DateTime)
        Get
            Return Me._BusinessYearStartDt
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._BusinessYearStartDt = value
        End Set
    End Property
    Public Overridable Property BusinessYearEndDt() As Nullable(Of DateTime)
        Get
            Return Me._BusinessYearEndDt
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._BusinessYearEndDt = value
        End Set
    End Property
    Public Overridable Property LicenseNr() As String
        Get
            Return Me._LicenseNr
        End Get
        Set(ByVal value As String)
            Me._LicenseNr = value
        End Set
    End Property
    Public Overridable Property StateAbbreviation() As String
        Get
            Return Me._StateAbbreviation
        End Get
        Set(ByVal value As String)
            Me._StateAbbreviation = value
        End Set
    End Property
    Public Overridable Property TipStoreTypeCd() As String
        Get
            Return Me._TipStoreTypeCd
        End Get
        Set(ByVal value As String)
            Me._TipStoreTypeCd = value
        End Set
    End Property
    Public Overridable Property FoodStampID() As String
        Get
            Return Me._FoodStampID
        End Get
        Set(ByVal value As String)
            Me._FoodStampID = value
        End Set
    End Property
    Public Overridable Property PriceSurveyPrintIn() As Nullable(Of Boolean)
        Get
            Return Me._PriceSurveyPrintIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._PriceSurveyPrintIn = value
        End Set
    End Property
    Public Overridable Property ScannersCd() As String
        Get
            Return Me._ScannersCd
        End Get
        Set(ByVal value As String)
            Me._ScannersCd = value
        End Set
    End Property
    Public Overridable Property ScansWICFoodsCd() As String
        Get
            Return Me._ScansWICFoodsCd
        End Get
        Set(ByVal value As String)
            Me._ScansWICFoodsCd = value
        End Set
    End Property
    Public Overridable Property EBTLanesNr() As Nullable(Of Byte)
        Get
            Return Me._EBTLanesNr
        End Get
        Set(ByVal value As Nullable(Of Byte))
            Me._EBTLanesNr = value
        End Set
    End Property
    Public Overridable Property SundayIn() As Boolean
        Get
            Return Me._SundayIn
        End Get
        Set(ByVal value As Boolean)
            Me._SundayIn = value
        End Set
    End Property
    Public Overridable Property MondayIn() As Boolean
        Get
            Return Me._MondayIn
        End Get
        Set(ByVal value As Boolean)
            Me._MondayIn = value
        End Set
    End Property
    Public Overridable Property TuesdayIn() As Boolean
        Get
            Return Me._TuesdayIn
        End Get
        Set(ByVal value As Boolean)
            Me._TuesdayIn = value
        End Set
    End Property
    Public Overridable Property WednesdayIn() As Boolean
        Get
            Return Me._WednesdayIn
        End Get
        Set(ByVal value As Boolean)
            Me._WednesdayIn = value
        End Set
    End Property
    Public Overridable Property ThursdayIn() As Boolean
        Get
            Return Me._ThursdayIn
        End Get
        Set(ByVal value As Boolean)
            Me._ThursdayIn = value
        End Set
    End Property
    Public Overridable Property FridayIn() As Boolean
        Get
            Return Me._FridayIn
        End Get
        Set(ByVal value As Boolean)
            Me._FridayIn = value
        End Set
    End Property
    Public Overridable Property SaturdayIn() As Boolean
        Get
            Return Me._SaturdayIn
        End Get
        Set(ByVal value As Boolean)
            Me._SaturdayIn = value
        End Set
    End Property
    Public Overridable Property AllDayIn() As Boolean
        Get
            Return Me._AllDayIn
        End Get
        Set(ByVal value As Boolean)
            Me._AllDayIn = value
        End Set
    End Property
    Public Overridable Property SundayBeginTime() As Nullable(Of DateTime)
        Get
            Return Me._SundayBeginTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._SundayBeginTime = value
        End Set
    End Property
    Public Overridable Property SundayEndTime() As Nullable(Of DateTime)
        Get
            Return Me._SundayEndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._SundayEndTime = value
        End Set
    End Property
    Public Overridable Property MondayBeginTime() As Nullable(Of DateTime)
        Get
            Return Me._MondayBeginTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._MondayBeginTime = value
        End Set
    End Property
    Public Overridable Property MondayEndTime() As Nullable(Of DateTime)
        Get
            Return Me._MondayEndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._MondayEndTime = value
        End Set
    End Property
    Public Overridable Property TuesdayBeginTime() As Nullable(Of DateTime)
        Get
            Return Me._TuesdayBeginTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._TuesdayBeginTime = value
        End Set
    End Property
    Public Overridable Property TuesdayEndTime() As Nullable(Of DateTime)
        Get
            Return Me._TuesdayEndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._TuesdayEndTime = value
        End Set
    End Property
    Public Overridable Property WednesdayBeginTime() As Nullable(Of DateTime)
        Get
            Return Me._WednesdayBeginTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._WednesdayBeginTime = value
        End Set
    End Property
    Public Overridable Property WednesdayEndTime() As Nullable(Of DateTime)
        Get
            Return Me._WednesdayEndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._WednesdayEndTime = value
        End Set
    End Property
    Public Overridable Property ThursdayBeginTime() As Nullable(Of DateTime)
        Get
            Return Me._ThursdayBeginTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._ThursdayBeginTime = value
        End Set
    End Property
    Public Overridable Property ThursdayEndTime() As Nullable(Of DateTime)
        Get
            Return Me._ThursdayEndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._ThursdayEndTime = value
        End Set
    End Property
    Public Overridable Property FridayBeginTime() As Nullable(Of DateTime)
        Get
            Return Me._FridayBeginTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._FridayBeginTime = value
        End Set
    End Property
    Public Overridable Property FridayEndTime() As Nullable(Of DateTime)
        Get
            Return Me._FridayEndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._FridayEndTime = value
        End Set
    End Property
    Public Overridable Property SaturdayBeginTime() As Nullable(Of DateTime)
        Get
            Return Me._SaturdayBeginTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._SaturdayBeginTime = value
        End Set
    End Property
    Public Overridable Property SaturdayEndTime() As Nullable(Of DateTime)
        Get
            Return Me._SaturdayEndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._SaturdayEndTime = value
        End Set
    End Property
    Public Overridable Property ACHIn() As Boolean
        Get
            Return Me._ACHIn
        End Get
        Set(ByVal value As Boolean)
            Me._ACHIn = value
        End Set
    End Property
    ''' <summary>
    ''' Trimmed "C" or "O" makes the bank displays read the chain or owner record; a code selecting
    ''' vendor data makes Validate demand the vendor's own bank details.
    ''' </summary>
    Public Overridable Property ACHDataCd() As String
        Get
            Return Me._ACHDataCd
        End Get
        Set(ByVal value As String)
            Me._ACHDataCd = value
        End Set
    End Property
    Public Overridable Property ACHBankName() As String
        Get
            Return Me._ACHBankName
        End Get
        Set(ByVal value As String)
            Me._ACHBankName = value
        End Set
    End Property
    ''' <summary>
    ''' Validate expects nine characters after trimming, with a last digit that matches
    ''' GetCheckDigit on the first eight.
    ''' </summary>
    Public Overridable Property ACHRoutingNumber() As String
        Get
            Return Me._ACHRoutingNumber
        End Get
        Set(ByVal value As String)
            Me._ACHRoutingNumber = value
        End Set
    End Property
    Public Overridable Property ACHAccountNumber() As String
        Get
            Return Me._ACHAccountNumber
        End Get
        Set(ByVal value As String)
            Me._ACHAccountNumber = value
        End Set
    End Property
    Public Overridable Property ForwardInstitutionID() As Nullable(Of Guid)
        Get
            Return Me._ForwardInstitutionID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            Me._ForwardInstitutionID = value
        End Set
    End Property
    Public Overridable Property AcquiringInstitutionID() As Nullable(Of Guid)
        Get
            Return Me._AcquiringInstitutionID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            Me._AcquiringInstitutionID = value
        End Set
    End Property
    Public Overridable Property ECRSystemCd() As String
        Get
            Return Me._ECRSystemCd
        End Get
        Set(ByVal value As String)
            Me._ECRSystemCd = value
        End Set
    End Property
    Public Overridable Property Version4In() As Nullable(Of Boolean)
        Get
            Return Me._Version4In
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._Version4In = value
        End Set
    End Property
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return Me._InsertStfpID
        End Get
        Set(ByVal value As Guid)
            Me._InsertStfpID = value
        End Set
    End Property
    Public Overridable Property InsertDt() As DateTime
        Get
            Return Me._InsertDt
        End Get
        Set(ByVal value As DateTime)
            Me._InsertDt = value
        End Set
    End Property
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return Me._ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            Me._ModifyStfpID = value
        End Set
    End Property
    Public Overridable Property ModifyDt() As DateTime
        Get
            Return Me._ModifyDt
        End Get
        Set(ByVal value As DateTime)
            Me._ModifyDt = value
        End Set
    End Property
    Public Overridable Property TimeZone() As String
        Get
            Return Me._TimeZone
        End Get
        Set(ByVal value As String)
            Me._TimeZone = value
        End Set
    End Property
    Public Overridable Property ACHAcctTypeCd() As String
        Get
            Return Me._ACHAcctTypeCd
        End Get
        Set(ByVal value As String)
            Me._ACHAcctTypeCd = value
        End Set
    End Property
    'Hold the Voucher Types: APL Type, FI, TPES, ETF
    Public Overridable Property APLTypeCd() As String
        Get
            Return Me._APLTypeCd
        End Get
        Set(ByVal value As String)
            Me._APLTypeCd = value
        End Set
    End Property
    Public Overridable Property FoodDeliveryMethodCd() As String
        Get
            Return Me._FoodDeliveryMethodCd
        End Get
        Set(ByVal value As String)
            Me._FoodDeliveryMethodCd = value
        End Set
    End Property

    Public Overridable Property RetailCategoryCd() As String
        Get
            Return Me._RetailCategoryCd
        End Get
        Set(ByVal value As String)
            Me._RetailCategoryCd = value
        End Set
    End Property

    Public Overridable Property MobileVendorIn() As Nullable(Of Boolean)
        Get
            Return Me._MobileVendorIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._MobileVendorIn = value
        End Set
    End Property

    ''' <summary>
    ''' Online ordering offered; the four OOO flags below are its ordering options (in store or curbside,
    ''' delivery, cashier, internet). Nothing counts as not set.
    ''' </summary>
    Public Overridable Property OnlineVendorIn() As Nullable(Of Boolean)
        Get
            Return Me._OnlineVendorIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._OnlineVendorIn = value
        End Set
    End Property

    Public Overridable Property OOOInStoreIn() As Nullable(Of Boolean)
        Get
            Return Me._OOOInStoreIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._OOOInStoreIn = value
        End Set
    End Property

    ''' <summary>
    ''' Together with OOOInternetIn decides ContractorEnabled; Nothing counts as not selected.
    ''' </summary>
    Public Overridable Property OOODeliveryIn() As Nullable(Of Boolean)
        Get
            Return Me._OOODeliveryIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._OOODeliveryIn = value
        End Set
    End Property

    Public Overridable Property OOOCashierIn() As Nullable(Of Boolean)
        Get
            Return Me._OOOCashierIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._OOOCashierIn = value
        End Set
    End Property

    ''' <summary>
    ''' The second input to ContractorEnabled, with the same treatment of Nothing as OOODeliveryIn.
    ''' </summary>
    Public Overridable Property OOOInternetIn() As Nullable(Of Boolean)
        Get
            Return Me._OOOInternetIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._OOOInternetIn = value
        End Set
    End Property

    ''' <summary>
    ''' The contractor that handles delivery or internet orders.
    ''' </summary>
    Public Overridable Property ContractorNm() As String
        Get
            Return Me._ContractorNm
        End Get
        Set(ByVal value As String)
            Me._ContractorNm = value
        End Set
    End Property
#End Region


End Class
