' Drives a screen that reissues an existing FI to a vendor under a new FI number. Validate checks
' the FI number and the view's current FI and publishes the resulting messages through
' SendMessages. GetFiVendor loads and caches the dataset entity. AddFItoReprint builds the new
' cFI, saves it through the view and the data service, and prints it through the print check
' service. The cached entity, the reprint list and the cached date parameter are shared across
' these calls, so GetFiVendor has to run before AddFItoReprint for the save to receive a loaded
' entity.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.ForwardFacingIDController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation

Public Class ReissueFItoVendorPresenter
    Inherits TALMEBEX.Infrastructure.Interface.Presenter(Of IReissueFItoVendor)
#Region "Declarations "
    ''' <summary>
    ''' Recreated on every Validate and RemoveErrorMessage call. It only collects the text of
    ''' messages whose MessageBoxType is unset or equal to 16.
    ''' </summary>
    Protected _strErrorMsg As System.Text.StringBuilder
    Private _dataService As IVendorManagementDataModuleServices
    Private _ffIDService As IForwardFacingIDService
    ''' <summary>
    ''' Loaded lazily by GetReissueToVendorLastDatetoUse and then reused for the life of the
    ''' presenter, so later parameter changes are not seen.
    ''' </summary>
    Private _reissueVendorLastDt As cSystemParameter
    Private _systemParameterService As ISystemParameterService
    ''' <summary>
    ''' AddFItoReprint clears this list before adding, but CreatenewFI only appends, so repeated
    ''' CreatenewFI calls accumulate entries.
    ''' </summary>
    Private _reprintedFIs As ClientList(Of cFI) = New ClientList(Of cFI)
    ''' <summary>
    ''' Rebuilt by GetPrintableFIs as compact range text over the sorted printable numbers; for
    ''' example 101,102,103,105 becomes "101-103,105".
    ''' </summary>
    Private _fiListString As New System.Text.StringBuilder()
    Private _errorService As ErrorMessageController.Interface.Services.IErrorMessageService
    Private _printCheckService As PrintCheckController.Interface.Services.IPrintCheckService
    Private _translator As IEntityTranslatorService
    ''' <summary>
    ''' Set by GetFiVendor and passed back to DataService.SaveFI in AddFItoReprint; it stays Nothing
    ''' until GetFiVendor has been called.
    ''' </summary>
    Private _fIEntity As cFIDatasetEntity
    Private _newFI As cFI
    ''' <summary>
    ''' Validate resets this to True and lowers it when the pay exactly amount is missing or above
    ''' the configured maximum.
    ''' </summary>
    Private _payExactlyAmt As Boolean
#End Region

    <EventPublication("ShowMessages", PublicationScope.Global)> _
    Public Event SendMessages As EventHandler(Of EventArgs(Of ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)))

    Public Property PayExactlyAmt() As Boolean
        Get
            Return _payExactlyAmt
        End Get
        Set(ByVal value As Boolean)
            _payExactlyAmt = value
        End Set
    End Property

    Public Sub New(<ServiceDependency()> ByVal translator As IEntityTranslatorService)
        _translator = translator
    End Sub
    <ServiceDependency()> _
    Public Property DataService() As IVendorManagementDataModuleServices
        Get
            Return _dataService
        End Get
        Set(ByVal value As IVendorManagementDataModuleServices)
            _dataService = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property SystemParameterService() As ISystemParameterService
        Set(value As ISystemParameterService)
            _systemParameterService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property PrintCheckService() As PrintCheckController.Interface.Services.IPrintCheckService
        Set(value As PrintCheckController.Interface.Services.IPrintCheckService)
            _printCheckService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property ForwardFacingIDService() As IForwardFacingIDService
        Set(value As IForwardFacingIDService)
            _ffIDService = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the parameter on every access, so Validate queries the service once per read. Nothing
    ''' is returned when the value is absent or not positive, which means a stored 0 applies no cap.
    ''' </summary>
    Private ReadOnly Property FiDefaultMaxAmount() As Decimal?
        Get
            Dim amt As Decimal? = Nothing
            Dim fiDefaultMaxAmt As cSystemParameter = _systemParameterService.GetSystemParameter("Finance.FIDefaultMaxAmt")
            If fiDefaultMaxAmt.DecimalValue.HasValue _
                AndAlso fiDefaultMaxAmt.DecimalValue.Value > 0 Then
                amt = fiDefaultMaxAmt.DecimalValue.Value
            End If

            Return amt
        End Get
    End Property

    ''' <summary>
    ''' Shows the system message as soon as the view is ready; OnCloseView removes it again.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        ShowSystemMessage()
    End Sub

    ''' <summary>
    ''' This handler and OnCloseMyView both ignore the Boolean argument and take the same close
    ''' path.
    ''' </summary>
    <EventSubscription("Close", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnClose(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub
    <EventSubscription("CloseYourView", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnCloseMyView(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub

    ''' <summary>
    ''' The base view is closed first, then the system message is removed, then the view is disposed
    ''' if it supports it, and only then is the presenter itself disposed.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()
        RemoveSystemMessage()

        If TypeOf Me.View Is IDisposable Then
            CType(Me.View, IDisposable).Dispose()
        End If
        Me.Dispose()
    End Sub
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        OnCloseView()
    End Sub
    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub
    Public Property AddNewFI() As cFI
        Get
            Return _newFI
        End Get
        Set(ByVal value As cFI)
            _newFI = value
        End Set
    End Property
    ''' <summary>
    ''' Caches the fetched entity so that AddFItoReprint can save it later together with the
    ''' original FI number.
    ''' </summary>
    Public Function GetFiVendor(ByVal fINumber As Integer) As cFIDatasetEntity

        _fIEntity = Me.DataService.GetFiEntity(fINumber)
        Dim tmpFiVenList As ClientList(Of cFIVendorInfo) = New ClientList(Of cFIVendorInfo)()

        Return _fIEntity
    End Function
    ''' <summary>
    ''' Takes a new number from the forward facing ID service, copies the view's current FI into it,
    ''' stamps the current user from the login service, saves everything, and prints. The new FI
    ''' number is returned.
    ''' </summary>
    Public Function AddFItoReprint(ByVal payExactlyAmount As String) As Integer
        ' The list is cleared so that only this single new FI is saved and printed by this call.
        _reprintedFIs.Clear()

        Dim newFINumber As Integer = Me._ffIDService.GetFINumber()

        Dim ls As TALMEBEX.LoginController.Interface.Services.ILoginService = _
          Me.WorkItem.Services.Get(Of TALMEBEX.LoginController.Interface.Services.ILoginService)(True)
        Dim userID As Guid = ls.GetStfpID()

        Dim add As New cFI(True, Me.View.CurrentFI, newFINumber)
        add.Printed = True
        add.Part_ID = Nothing
        add.OriginalFINr = Me.View.OrigFI
        ' With a parameter value of 30, both LastUseDt and ExpirationDt fall 30 days after today's
        ' date at midnight.
        add.LastUseDt = DateAdd(DateInterval.Day, GetReissueToVendorLastDatetoUse, Date.Now.Date)
        add.CreateDt = Date.Now
        add.ExpirationDt = DateAdd(DateInterval.Day, GetReissueToVendorLastDatetoUse, Date.Now.Date)
        add.PayExactlyAmount = payExactlyAmount
        add.ReissuedFIIn = False
        add.InsertStfpID = userID
        add.Stfp_ID = userID
        _reprintedFIs.Add(add)
        ' Only FIs that are Printed and not DirectShipIn survive this filter. If the new FI came
        ' out of the constructor flagged DirectShipIn, it is saved but never printed.
        Dim tempFIl As ClientList(Of cFI) = Me.GetPrintableFIs(_reprintedFIs)

        ' Saving happens through the view first and then through the data service, using the
        ' original FI number and the cached entity. Printing starts only after both saves return.
        Me.View.SaveFI(add)
        Me.DataService.SaveFI(Me.View.OrigFI, Me._fIEntity)
        If tempFIl.Count > 0 Then
            Me.PhysicallyPrintFIs(tempFIl)
        End If

        Return newFINumber

    End Function

    ''' <summary>
    ''' Adds a printed copy under a new number without saving or printing it. The GetPrintableFIs
    ''' call still sorts the shared list and rebuilds the range text.
    ''' </summary>
    Public Function CreatenewFI() As cFI
        Dim newFINumber As Integer = Me._ffIDService.GetFINumber()
        Dim toPrint As cFI = New cFI(True, Me.View.CurrentFI, newFINumber)
        toPrint.Printed = True

        _reprintedFIs.Add(toPrint)
        Dim tempFIl As ClientList(Of cFI) = Me.GetPrintableFIs(_reprintedFIs)

        Return toPrint
    End Function

    ''' <summary>
    ''' Packs every FI into a single cPrintedChecksEntity, keyed by the first FI's first participant
    ''' FFFamilyId (empty when there is no participant), and sends it in one
    ''' PrintReissueToVendorChecks call.
    ''' </summary>
    Private Sub PhysicallyPrintFIs(ByRef printableFIs As ClientList(Of cFI))

        Dim tempAgencyClinicId As String = String.Empty
        If printableFIs.Count > 0 AndAlso _
           Not (printableFIs(0).cFIParticipantInfoList Is Nothing OrElse printableFIs(0).cFIParticipantInfoList.Count <= 0) Then
            tempAgencyClinicId = printableFIs(0).cFIParticipantInfoList(0).FFFamilyId.ToString()
        End If

        Dim cCheck As New PrintCheckController.Interface.BusinessEntities.cPrintedChecksEntity(tempAgencyClinicId)
        Dim tempCheck As PrintCheckController.Interface.BusinessEntities.cPrintedCheck
        For Each tempFI As cFI In printableFIs
            tempCheck = New PrintCheckController.Interface.BusinessEntities.cPrintedCheck()
            ' FirstUseDt must have a value; reading Value on an empty nullable throws
            ' InvalidOperationException.
            tempCheck.FirstUseDt = tempFI.FirstUseDt.Value.Date
            If tempFI.LastUseDt.HasValue Then
                tempCheck.LastUseDt = tempFI.LastUseDt.Value.Date
            Else
                ' When there is no last use date, it falls back to the first use date plus the
                ' configured number of days.
                tempCheck.LastUseDt = tempCheck.FirstUseDt.AddDays(GetReissueToVendorLastDatetoUse)
            End If

            tempCheck.Number = tempFI.FI_Nr
            ' A non-numeric OriginalFINr fails TryParse and leaves FISeqNumber at 0.
            Integer.TryParse(tempFI.OriginalFINr, tempCheck.FISeqNumber)
            If Not (tempFI.cFIParticipantInfoList Is Nothing OrElse _
                     tempFI.cFIParticipantInfoList.Count <= 0) Then
                tempCheck.FFFamilyID = tempFI.cFIParticipantInfoList(0).FFFamilyId
                ' Produces "agency-clinic" text; local agency 12 and clinic 3 give "12-3".
                tempCheck.AgencyClinicID = CType(tempFI.cFIParticipantInfoList(0).FFLocalAgencyId, String) & "-" & _
                        tempFI.cFIParticipantInfoList(0).FFClinicId

                tempCheck.MemberId = tempFI.cFIParticipantInfoList(0).FFMemberId

                Dim participantName As String = String.Empty
                Dim PartName As String = Nothing
                ' First name, last name and suffix are each joined with a space. With no first
                ' name and a last name of Lee, the result is " Lee" with a leading space. The
                ' suffix is not trimmed.
                If Not String.IsNullOrEmpty(tempFI.cFIParticipantInfoList(0).FirstName) Then
                    PartName = tempFI.cFIParticipantInfoList(0).FirstName.Trim()
                End If
                If Not String.IsNullOrEmpty(tempFI.cFIParticipantInfoList(0).LastName) Then
                    PartName = PartName & " " & tempFI.cFIParticipantInfoList.Item(0).LastName.Trim()
                End If

                If Not String.IsNullOrEmpty(tempFI.cFIParticipantInfoList(0).LastNameSuffix) Then
                    PartName = PartName & " " & tempFI.cFIParticipantInfoList.Item(0).LastNameSuffix
                End If
                participantName = PartName
                tempCheck.ParticipantName = participantName
            End If
            If tempFI.PayExactAmount IsNot Nothing Then
                tempCheck.PayExactlyAmt = CType(tempFI.PayExactAmount, Decimal)
            End If

            cCheck.PrintedChecks.Add(tempCheck)


        Next

        Dim reissueVendor As Integer = 0

        reissueVendor = _printCheckService.PrintReissueToVendorChecks(cCheck)

        ' A positive return value is treated as an error message number and shown in a message
        ' box. Zero or a negative value shows nothing.
        If (reissueVendor > 0) Then
            Me._errorService = Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)

            Dim cMSG As ErrorMessageController.Interface.BusinessEntities.cErrorMessage = _errorService.GetErrorMessage(reissueVendor)
            cMSG.PublicErrorDc = String.Format(cMSG.PublicErrorDc)
            MessageBox.Show(cMSG.PublicErrorDc, "Print FIs", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Sorts the caller's list in place with CompareFINumbers, returns a new list holding only the
    ''' printable FIs, and writes their numbers as ranges into _fiListString.
    ''' </summary>
    Private Function GetPrintableFIs(ByRef fisToPrint As ClientList(Of cFI)) As ClientList(Of cFI)
        Dim printableFIs As New ClientList(Of cFI)()

        _fiListString.Length = 0
        Dim rangeStart As Integer = 0
        Dim rangeEnd As Integer = 0

        Dim inRange As Boolean = False
        fisToPrint.Sort(AddressOf CompareFINumbers)

        For Each offsetFI As cFI In fisToPrint
            If offsetFI.Printed _
                AndAlso Not offsetFI.DirectShipIn Then
                printableFIs.Add(offsetFI)
                ' FI_Nr must parse as an Int32; otherwise Convert.ToInt32 throws FormatException.
                rangeEnd = Convert.ToInt32(offsetFI.FI_Nr.Trim())

                Dim inRangeCurrentStep As Boolean

                inRangeCurrentStep = True
                ' Each comparison against True simply tests its condition, so the first true
                ' branch wins. A gap of one starts or extends a range, and any larger gap closes
                ' the pending number with a comma. For 101,102,104: 101 is stored, 102 writes
                ' "101-", and 104 writes "102,".
                If inRangeCurrentStep = (rangeStart = 0) Then
                    rangeStart = rangeEnd
                ElseIf inRangeCurrentStep = ((rangeEnd - rangeStart = 1) _
                    AndAlso inRange) Then
                    rangeStart = rangeEnd
                ElseIf inRangeCurrentStep = ((rangeEnd - rangeStart) = 1) Then
                    _fiListString.Append(rangeStart.ToString() & "-")
                    rangeStart = rangeEnd
                    inRange = True
                ElseIf inRangeCurrentStep = inRange Then
                    _fiListString.Append(rangeStart.ToString() & ",")
                    rangeStart = rangeEnd
                    inRange = False
                Else
                    _fiListString.Append(rangeStart.ToString() & ",")
                    rangeStart = rangeEnd
                End If
            End If
        Next

        ' The last pending number is always appended, so an empty input yields "0" and a single FI
        ' yields just its number.
        _fiListString.Append(rangeStart.ToString())

        Return printableFIs
    End Function

    ''' <summary>
    ''' Nothing sorts before any FI. Otherwise FI_Nr is compared with the &gt; operator in both
    ''' directions, so equal numbers return 0.
    ''' </summary>
    Private Function CompareFINumbers(ByVal x As cFI, ByVal y As cFI) As Integer
        If x Is Nothing Then
            If y Is Nothing Then
                Return 0
            Else
                Return -1
            End If
        Else
            If y Is Nothing Then
                Return 1
            Else
                Dim retval As Boolean = x.FI_Nr > y.FI_Nr
                Dim retval2 As Boolean = y.FI_Nr > x.FI_Nr

                If retval Then
                    Return 1
                Else
                    If retval2 Then
                        Return -1
                    Else
                        Return 0
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' On first use, fetches the parameter and trims CharacterValue, or sets it to empty when it is
    ''' Nothing. The value returned is IntegerValue, as a day count.
    ''' </summary>
    Protected Function GetReissueToVendorLastDatetoUse() As Integer
        Dim systemParamaterName As String

        If _reissueVendorLastDt Is Nothing Then
            systemParamaterName = "System.ReissuetoVendorLastDatetoUse"

            _reissueVendorLastDt = _systemParameterService.GetSystemParameter(systemParamaterName)
            If _reissueVendorLastDt.CharacterValue Is Nothing Then
                _reissueVendorLastDt.CharacterValue = String.Empty
            Else
                _reissueVendorLastDt.CharacterValue = _reissueVendorLastDt.CharacterValue.Trim()
            End If

        End If
        Return _reissueVendorLastDt.IntegerValue
    End Function

    ''' <summary>
    ''' Returns False when the number is 0 (message 9001), when no current FI exists (27456), or
    ''' when it was already reissued to a vendor (27457). Pay exactly checks run only if those pass,
    ''' and they lower _payExactlyAmt rather than the return value, so callers must also read
    ''' PayExactlyAmt.
    ''' </summary>
    Public Function Validate(ByVal _fiNum As Integer) As Boolean
        _strErrorMsg = New System.Text.StringBuilder()
        _strErrorMsg.Length = 0

        Dim vr As New ValidationResults()

        Dim ems As ErrorMessageController.Interface.Services.IErrorMessageService = Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)
        Dim schemaMessages As New ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)()
        Dim cfi As cFI = Nothing
        Dim valid As Boolean = True
        ' Reset on every call so that a result from an earlier check does not carry over.
        _payExactlyAmt = True
        If Not View.CurrentFI Is Nothing Then
            cfi = View.CurrentFI
        End If

        If _fiNum = 0 Then
            valid = False
            Dim FINumField As New List(Of String)
            FINumField.Add("FI Number")
            vr.AddResult(New TALMEBEX.Infrastructure.Interface.BusinessEntities.WICValidationResult(FINumField, "9001", Me, "FI Number", Nothing, Nothing))
        End If
        If Not _fiNum = 0 Then
            If cfi Is Nothing Then
                valid = False
                Dim FINonExist As New List(Of String)
                FINonExist.Add("FI Number")
                vr.AddResult(New TALMEBEX.Infrastructure.Interface.BusinessEntities.WICValidationResult(FINonExist, "27456", Me, "FI Number", Nothing, Nothing))
            End If
            If Not cfi Is Nothing Then
                If cfi.ReissuedToVendorIn Then
                    valid = False
                    Dim FIAlreadyExist As New List(Of String)
                    vr.AddResult(New TALMEBEX.Infrastructure.Interface.BusinessEntities.WICValidationResult(FIAlreadyExist, "27457", Me, "FI Number", Nothing, Nothing))
                End If
            End If
        End If
        If Not _fiNum = 0 AndAlso Not cfi Is Nothing AndAlso valid = True Then
            If cfi.PayExactAmount Is Nothing Then
                Dim PayExactlyNull As New List(Of String)
                PayExactlyNull.Add("Pay Exactly Amount")
                vr.AddResult(New TALMEBEX.Infrastructure.Interface.BusinessEntities.WICValidationResult(PayExactlyNull, "9001", Me, "Pay Exactly Amount", Nothing, Nothing))
                _payExactlyAmt = False
            Else
                Dim maxAmount As Decimal = New Decimal()
                ' With a maximum of 500 and a pay exactly amount of 650, this adds message 9059
                ' with "500" as its parameter. No maximum means no upper bound is checked.
                If FiDefaultMaxAmount IsNot Nothing AndAlso _
                    FiDefaultMaxAmount.Value < CType(cfi.PayExactAmount, Decimal?) Then
                    Dim ValidZeroList As New List(Of String)
                    ValidZeroList.Add("Pay Exactly Amount")
                    ValidZeroList.Add(CType(FiDefaultMaxAmount.Value, Decimal).ToString())
                    vr.AddResult(New TALMEBEX.Infrastructure.Interface.BusinessEntities.WICValidationResult(ValidZeroList, "9059", Me, "Pay Exactly Amount", CType(FiDefaultMaxAmount.Value, Decimal).ToString(), Nothing))
                    _payExactlyAmt = False
                End If
            End If
        End If

        For Each tmpVresult As TALMEBEX.Infrastructure.Interface.BusinessEntities.WICValidationResult In vr
            ' Each result's Message holds a numeric error code, which is resolved to text and
            ' formatted with the result's Parameters.
            Dim errorMessage As cErrorMessage = ems.GetErrorMessage(Convert.ToInt32(tmpVresult.Message))
            errorMessage.PublicErrorDc = String.Format(errorMessage.PublicErrorDc, tmpVresult.Parameters)
            If Not errorMessage.MessageBoxType.HasValue OrElse _
                (errorMessage.MessageBoxType.Value = 16) Then
                _strErrorMsg.Append(errorMessage.PublicErrorDc + vbCrLf)
            End If
            schemaMessages.Add(errorMessage)
        Next

        ' All messages are published, including those left out of _strErrorMsg, and an empty list
        ' is sent when everything is valid.
        RaiseEvent SendMessages(Me, New EventArgs(Of ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(schemaMessages))

        Return valid
    End Function
    ''' <summary>
    ''' Publishes an empty message list to clear whatever was shown before. The return value is
    ''' always True, because the builder has just been emptied.
    ''' </summary>
    Public Function RemoveErrorMessage() As Boolean
        _strErrorMsg = New System.Text.StringBuilder()
        _strErrorMsg.Length = 0
        Dim vr As New ValidationResults()

        Dim ems As ErrorMessageController.Interface.Services.IErrorMessageService = Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)
        Dim schemaMessages As New ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)()

        RaiseEvent SendMessages(Me, New EventArgs(Of ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(schemaMessages))
        Return _strErrorMsg.Length = 0
    End Function
End Class

''' <summary>
''' View contract covering focus, close preparation, and read access to the current FI and FI
''' vendor.
''' </summary>
Public Interface IFIDetail
    Sub SetFocus()
    Sub PrepareToClose()
    ReadOnly Property CurrentFIVendor() As cFIVendorInfo
    ReadOnly Property CurrentFI() As cFI
End Interface
