' Presents a vendor's compliance-buy investigation activities and links each buy's transactions to
' ARF D4 records. When the view is ready, LoadList rebuilds each investigation's compliance-buy
' list from its activities, and for EBT food delivery it fills each transaction's display fields
' from its matched D4 record. Save pushes the view's selection into the data service, saves the
' vendor, then rebuilds and rebinds. D4 search and E2 detail popups are opened through globally
' published events. A chosen D4 record comes back through a subscription and is copied onto the
' view's current transaction.
Imports System

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports TALMEBEX.VendorManagement.DataModule.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CacheConfigController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports System.Windows.Forms
Imports System.Text
Imports FoodRuleController.Interface.Services
Imports FoodRuleController.Interface.BusinessEntities
Imports VMViewModule.VMViewExtension

Public Class ComplianceBuyPresenter
    Inherits TALMEBEX.VMViewModule.VMPresenter(Of IComplianceBuy)

    ''' <summary>
    ''' Set through the ServiceDependency property below; Codes uses it for code lookups.
    ''' </summary>
    Private _codeService1 As ICodeService
    <ServiceDependency()> _
    Public WriteOnly Property CodeService1() As ICodeService
        Set(ByVal value As ICodeService)
            _codeService1 = value
        End Set
    End Property

    Private _wasGoingToSameUnitOfWork As Boolean
    ''' <summary>
    ''' Set as a side effect of FindTheD4RecordByID to the ARF that owns the D4 record found, or
    ''' Nothing when there is no match.
    ''' </summary>
    Private _currentARF As cARF

    Private Function GetNextFunctionalArea() As String
        Dim nextfunctionalArea As String = String.Empty
        Dim nextFunctionalAreaKey As String = "NextFunctionalArea"

        ' Returns String.Empty when the root state or the NextFunctionalArea entry is missing,
        ' which is the case once OnViewSet has removed the key.
        If Not (WorkItem.RootWorkItem.State Is Nothing) AndAlso Not (WorkItem.RootWorkItem.State(nextFunctionalAreaKey) Is Nothing) Then
            nextfunctionalArea = WorkItem.RootWorkItem.State(nextFunctionalAreaKey).ToString()
        End If

        Return nextfunctionalArea
    End Function

    ''' <summary>
    ''' Runs before the view's Load event, so the hand-off entries in root state are consumed here.
    ''' </summary>
    Protected Overrides Sub OnViewSet()
        'NOTE: In OnViewSet the Work Item "State" information is set before the View "Load" event is executed.

        'Remove status information from Work Item
        WorkItem.RootWorkItem.State.Remove("NextFunctionalArea")

        'Get current Unit of Work from the Work Item
        _currentUnitOfWork = GetNextUnitOfWorkInRootWorkItem()

        'Remove UnitOfWork information from Work Item
        WorkItem.RootWorkItem.State.Remove("NextUnitOfWork")
    End Sub

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()

        LoadList()
        View.BindData()
    End Sub

    ''' <summary>
    ''' Clears each compliance-buy list before filling it, so repeated calls, such as the one after
    ''' Save, do not add duplicates.
    ''' </summary>
    Private Sub LoadList()

        For Each investigation As cVendorInvestigation In DataService.Vendor.cVendorInvestigationList

            investigation.cComplianceBuyList.Clear()
            For Each activity As cVendorInvestActivity In investigation.cVendorInvestActivityList
                ' Only activities whose type code, after trimming, equals "COMP" count as
                ' compliance buys.
                If activity.ActivityTypeCd.Trim.Equals("COMP") Then
                    investigation.cComplianceBuyList.Add(activity)
                End If
            Next

        Next
        If DataService.IsEbtFoodDelivery Then
            ' Uses the compliance-buy lists filled just above, so it must run after the loop.
            FindtheRelatedD4Records()
        End If

    End Sub

    ''' <summary>
    ''' Copies the view's current investigation and compliance buy IDs into the data service, using
    ''' Guid.Empty when nothing is selected.
    ''' </summary>
    Public Overrides Sub SetViewContext()
        If Not (View.CurrentInvestigation Is Nothing) Then
            DataService.InvestigationID = View.CurrentInvestigation.ID
        Else
            DataService.InvestigationID = Guid.Empty
        End If

        If Not View.CurrentComplianceBuy Is Nothing Then
            DataService.ComplianceBuyID = View.CurrentComplianceBuy.ID

        Else
            DataService.ComplianceBuyID = Guid.Empty
        End If

    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

    Protected Overrides Sub EndSave(ByVal isdone As Boolean)
        View.EndSave()
    End Sub

    ''' <summary>
    ''' Focus moves first, so any pending edit in the view can be committed before the error text is
    ''' checked.
    ''' </summary>
    Protected Overrides Function Save() As Boolean
        View.SetFocus()
        Dim bisSuccessful As Boolean = True

        ' An empty _strErrorMsg means no pending errors. Otherwise the save is skipped, the text
        ' is shown and False is returned.
        If _strErrorMsg.Length <= 0 Then

            ' Context is set and the view prepared before SaveVendor, so the save sees the current
            ' selection and edits.
            SetViewContext()
            View.PrepareToSave()
            DataService.SaveVendor()
            'Need to add to the list of investigations and activities
            LoadList()
            View.BindData()

        Else
            MessageBox.Show(_strErrorMsg.ToString, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bisSuccessful = False
        End If

        Return bisSuccessful

    End Function

    Public Function Codes(ByVal CodeType As Integer, ByVal activeOnly As Boolean, ByVal withBlank As Boolean) As ClientList(Of cCode)
        ' GetCodeList takes withBlank before activeOnly, which is the reverse of this method's
        ' parameter order.
        Return _codeService1.GetCodeList(CodeType, withBlank, activeOnly).cCodeList
    End Function

    Friend Function Validate(ByVal investigation As cVendorInvestigation, ByVal activity As cVendorInvestActivity, ByVal violation As cVendorInvActViolation, ByVal action As cVendorInvestAction, ByVal transaction As cVendorInvestFI, ByVal currentObject As cWICBusinessObject) As Boolean
        Dim valResults As New Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults
        Dim bisValid As Boolean = True
        ' A transaction with no IsEBT value takes it from the current EBT food delivery setting
        ' before validation.
        If Not transaction Is Nothing Then
            If Not transaction.IsEBT.HasValue Then
                transaction.IsEBT = DataService.IsEbtFoodDelivery()
            End If
        End If
        If Not (activity Is Nothing) Then
            ' Needs investigation to be non-null whenever activity is given. Another activity of
            ' the same type with the same buy date adds one "9006" result and clears bisValid.
            For Each aActivity As cVendorInvestActivity In investigation.cVendorInvestActivityList
                If Not (aActivity Is activity) AndAlso aActivity.BuyDisplayDate.Equals(activity.BuyDisplayDate) AndAlso aActivity.ActivityTypeCd = activity.ActivityTypeCd Then
                    Dim pPList As New List(Of String)
                    pPList.Add("Compliance Buy Date")
                    valResults.AddResult(New WICValidationResult(pPList, "9006", aActivity, "Buy Date", Nothing, Nothing))
                    bisValid = False
                    Exit For
                End If
            Next
        End If
        ' All four objects are validated into the same result set, which is shown once. The final
        ' bisValid therefore covers the date check and each object check.
        ValidateWicObject(Of cVendorInvestActivity)(valResults, activity, currentObject, bisValid)
        ValidateWicObject(Of cVendorInvestFI)(valResults, transaction, currentObject, bisValid)
        ValidateWicObject(Of cVendorInvActViolation)(valResults, violation, currentObject, bisValid)
        ValidateWicObject(Of cVendorInvestAction)(valResults, action, currentObject, bisValid)
        ShowValidationResults(valResults)
        Return bisValid
    End Function

    ''' <summary>
    ''' Walks every vendor in DataService.Data, not just DataService.Vendor, and reads the
    ''' compliance-buy lists that LoadList builds.
    ''' </summary>
    Public Sub FindtheRelatedD4Records()
        For Each v As cVendor In DataService.Data.cVendorList

            For Each i As cVendorInvestigation In v.cVendorInvestigationList
                For Each ac As cVendorInvestActivity In i.cComplianceBuyList
                    For Each ti As cVendorInvestFI In ac.cVendorInvestFIList
                        Dim zeroguid As Guid
                        zeroguid = Guid.Empty
                        ' Only transactions holding a non-empty D4 ID are looked up. Others keep
                        ' their display values.
                        If ti.ARFD4_ID.HasValue AndAlso Not zeroguid.Equals(ti.ARFD4_ID) Then
                            Dim d4 As cARFD4 = Nothing
                            d4 = FindTheD4RecordByID(ti.ARFD4_ID.Value)
                            If Not d4 Is Nothing Then
                                ' Copies the same fields as OnARFD4Selected, so a field added in
                                ' one place should be added in the other.
                                ti.DisplayPAN = d4.CardNr.ToString()
                                ' The date part drops the time. The time is kept separately in
                                ' DisplayTime.
                                ti.DisplayDate = d4.LocalTxnDtTimeAsSaved.Date
                                ti.ARFD4 = d4
                                ti.ARFD4_ID = d4.ID
                                ' For 14:30:15 the 12-hour format gives "02:30:15 PM".
                                ti.DisplayTime = d4.LocalTxnDtTimeAsSaved.ToString("hh:mm:ss tt")
                                ti.DisplayClaimedAmt = d4.ClaimedAmt.ToString
                                ti.DisplayPaidAmt = d4.PaidAmt.ToString
                                ti.DisplayDiscountAmt = d4.DiscountAmt.ToString
                                ti.MRCCd = d4.MRCCd
                                ti.POSCC = d4.POSCC
                                ti.Terminal = d4.Terminal
                                ti.DisplayTraceNr = d4.TraceNr.ToString
                                ti.MRCDescription = d4.MRCCodeDescription
                            End If
                        End If
                    Next
                Next
            Next
        Next

    End Sub
    ''' <summary>
    ''' Linear search over every vendor's ARFs and their D4 lists. The rtn checks after each inner
    ''' loop carry the single Exit For out through all three loops.
    ''' </summary>
    Private Function FindTheD4RecordByID(ByVal id As Guid) As cARFD4
        Dim rtn As cARFD4 = Nothing
        _currentARF = Nothing
        For Each v As cVendor In DataService.Data.cVendorList
            For Each ar As cARF In v.cARFList
                For Each d4 As cARFD4 In ar.cARFD4List
                    If d4.ID.Equals(id) Then
                        rtn = d4
                        _currentARF = ar
                        Exit For
                    End If

                Next
                If Not rtn Is Nothing Then
                    Exit For
                End If

            Next
            If Not rtn Is Nothing Then
                Exit For
            End If
        Next

        Return rtn

    End Function
    <EventPublication("ARFE2PopupRO", PublicationScope.Global)> _
    Public Event LoadARFE2PopupRO As EventHandler(Of EventArgs(Of cARFD4, Boolean))
    <EventPublication("ARFD4SearchPopUp", PublicationScope.Global)> _
    Public Event LoadARFD4SearchPopup As EventHandler(Of EventArgs(Of String, DateTime, ClientList(Of cARFD4)))

    Friend Sub DisplayARFE2Details(ByVal rec As cVendorInvestFI)

        ' Does nothing when no D4 record is linked. A linked record with no E2 rows reports an
        ' error message instead of opening the popup.
        If Not rec.ARFD4 Is Nothing Then
            If rec.ARFD4.cARFE2List.Count > 0 Then
                ' The Boolean True goes to subscribers of ARFE2PopupRO together with the D4
                ' record.
                Dim args As New EventArgs(Of cARFD4, Boolean)(rec.ARFD4, True)
                RaiseEvent LoadARFE2PopupRO(Me, args)
            Else
                NoE2Records()

            End If
        End If
    End Sub
    Friend Sub SearchARFD4Popup(ByVal VendorID As Guid, ByVal Cardnr As String, ByVal TargetDate As DateTime)
        ' The search runs only for a card number of exactly 17 characters. Dashes are stripped so
        ' the digits parse as one decimal.
        If Not (String.IsNullOrEmpty(Cardnr)) AndAlso Cardnr.Length = 17 Then
            Dim decCard As Decimal
            Decimal.TryParse(Cardnr.Replace("-", ""), decCard)
            ' The window runs from midnight the day before to the last millisecond of the day
            ' after. For 10 Mar 14:30:15.250 it spans 9 Mar 00:00:00.000 to 11 Mar 23:59:59.999.
            Dim startDate As DateTime = TargetDate.AddDays(-1)
            startDate = startDate.AddHours(0 - TargetDate.Hour)
            startDate = startDate.AddMinutes(0 - TargetDate.Minute)
            startDate = startDate.AddSeconds(0 - TargetDate.Second)
            startDate = startDate.AddMilliseconds(0 - TargetDate.Millisecond)
            Dim endDate As DateTime = TargetDate.AddDays(1)
            endDate = endDate.AddHours(23 - TargetDate.Hour)
            endDate = endDate.AddMinutes(59 - TargetDate.Minute)
            endDate = endDate.AddSeconds(59 - TargetDate.Second)
            endDate = endDate.AddMilliseconds(999 - TargetDate.Millisecond)

            Dim lst As ClientList(Of cARFD4) = DataService.SearchARFD4(VendorID, decCard, startDate, endDate)
            ' An empty or Nothing result sends the "no D4 records" message instead of opening the
            ' popup.
            If Not lst Is Nothing AndAlso lst.Count > 0 Then
                Dim args As New EventArgs(Of String, DateTime, ClientList(Of cARFD4))(Cardnr, TargetDate, lst)
                RaiseEvent LoadARFD4SearchPopup(Me, args)
            Else
                NoD4Records()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Handles the search popup's reply on the UI thread. Nothing happens when no record was chosen
    ''' or the view has no current transaction.
    ''' </summary>
    <EventSubscription("ARFD4SearchPopUpReturn", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnARFD4Selected(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of cARFD4))
        Dim item As cARFD4 = e.Data

        If Not item Is Nothing Then
            Dim rec As cVendorInvestFI = View.CurrentTransaction
            If Not rec Is Nothing Then
                rec.DisplayPAN = item.CardNr.ToString()
                rec.DisplayDate = item.LocalTxnDtTimeAsSaved.Date
                rec.ARFD4_ID = item.ID
                rec.ARFD4 = item
                rec.DisplayTime = item.LocalTxnDtTimeAsSaved.ToString("hh:mm:ss tt")
                rec.DisplayClaimedAmt = item.ClaimedAmt.ToString
                rec.DisplayPaidAmt = item.PaidAmt.ToString
                rec.DisplayDiscountAmt = item.DiscountAmt.ToString
                rec.MRCCd = item.MRCCd
                rec.POSCC = item.POSCC
                rec.Terminal = item.Terminal
                rec.DisplayTraceNr = item.TraceNr.ToString
                rec.MRCDescription = item.MRCCodeDescription
                ' Redraws the edited row so the copied values appear at once.
                View.InvalidateRow()

            End If
        End If


    End Sub

    Sub NoD4Records()
        Dim errorList As ClientList(Of cErrorMessage) = New ClientList(Of cErrorMessage)
        Dim errorMsgSvc As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim sb As New StringBuilder
        Dim relatedto As String = String.Empty
        ' Message 21011 has its placeholder filled with "PAN" and is sent through OnSendMessages.
        Dim err As cErrorMessage = errorMsgSvc.GetErrorMessage(21011)

        err.PublicErrorDc = String.Format(err.PublicErrorDc, "PAN")
        sb.AppendLine(err.PublicErrorDc + vbCrLf)
        errorList.Add(err)
        OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(errorList))
    End Sub
    Sub NoE2Records()
        Dim errorList As ClientList(Of cErrorMessage) = New ClientList(Of cErrorMessage)
        Dim errorMsgSvc As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim sb As New StringBuilder
        Dim relatedto As String = String.Empty
        ' Message 21012 has its placeholder filled with "E2" and is sent the same way as in
        ' NoD4Records.
        Dim err As cErrorMessage = errorMsgSvc.GetErrorMessage(21012)

        err.PublicErrorDc = String.Format(err.PublicErrorDc, "E2")
        sb.AppendLine(err.PublicErrorDc + vbCrLf)
        errorList.Add(err)
        OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(errorList))
    End Sub

End Class
