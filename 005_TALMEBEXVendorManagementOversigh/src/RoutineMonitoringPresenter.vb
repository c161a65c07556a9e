' Presenter for the routine monitoring view. It binds the view, validates the current monitoring
' record with its actions, violations and buy transactions, and links buy transactions to card
' transaction records (cARFD4). SearchARFD4Popup queries DataService and raises a global event to
' open a selection popup. The chosen record comes back through OnARFD4Selected, which copies its
' fields onto the view's current buy transaction. When nothing is found, NoD4Records or
' NoE2Records send error messages through OnSendMessages. FindtheRelatedD4Records relinks saved
' buy transactions to records already loaded in DataService.Data.
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI.WinForms

Imports System.Windows.Forms
Imports System.Text


Public Class RoutineMonitoringPresenter
	Inherits VMViewModule.VMPresenter(Of Oversight.IRoutineMonitoring)

#Region " Private MemberVariables "
	''' <summary>
	''' Nullable cache of the food waiver setting. Nothing means the system parameter has not been
	''' read yet; the first HasFoodWaiverLink call fills it for the presenter's lifetime.
	''' </summary>
	Private _hasFoodWaiverLink As Boolean?
	''' <summary>
	''' Captured by SetViewContext and consumed by BindViewWithContext; it stays Guid.Empty until
	''' SetViewContext runs.
	''' </summary>
	Private _mainViewedGuid As Guid
#End Region

#Region " Eventing "

	''' <summary>
	''' Published with global scope. The only raise in this class passes the record with True.
	''' </summary>
	<EventPublication("ARFE2PopupRO", Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
	Public Event LoadARFE2PopupRO As System.EventHandler(Of EventArgs(Of cARFD4, Boolean))

	''' <summary>
	''' Carries the card number as typed (dashes included), the target date and the records found
	''' for it.
	''' </summary>
	<EventPublication("ARFD4SearchPopUp", Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
	Public Event LoadARFD4SearchPopup As System.EventHandler(Of EventArgs(Of String, Date, ClientList(Of cARFD4)))

	<EventPublication("FoodWaiver", Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
	Public Event LoadFoodWiverPopUp As System.EventHandler(Of System.EventArgs)

#End Region

#Region "Binding"

	Protected Overrides Sub BindView()
		View.BindAll()
	End Sub

	''' <summary>
	''' Binds against the guid captured by SetViewContext. A False makeReadOnly does not undo an
	''' earlier read-only state; it just skips the call.
	''' </summary>
	Protected Overrides Sub BindViewWithContext(makeReadOnly As Boolean)
		View.BindAll(_mainViewedGuid)
		If (makeReadOnly) Then
			View.MakeReadOnly(True)
		End If

	End Sub

#End Region

	' Basically just close the view
	Protected Overrides Sub PrepareToClose()
		' Base cleanup runs before the view's, the reverse of PrepareToSave's order.
		MyBase.PrepareToClose()
		View.PrepareToClose()
	End Sub

	Friend Function HasFoodWaiverLink() As Boolean
		If (Not _hasFoodWaiverLink.HasValue) Then
			Dim parameter As cSystemParameter = Me.GetSystemParameter("Vendor.FoodWaiver")
			' A missing parameter caches False and is not queried again, so a later change to the
			' setting is not seen by this presenter.
			_hasFoodWaiverLink = (Not parameter Is Nothing) AndAlso (parameter.CharacterValue.EqualsMe("YES"))
		End If
		Return Convert.ToBoolean(_hasFoodWaiverLink)
	End Function

	Friend Sub OpenFoodWaiver()
		RaiseEvent LoadFoodWiverPopUp(Me, New EventArgs)
	End Sub

	Friend Sub DisplayARFE2Details(ByVal rec As cRoutineMonitoringBuyTransaction)
		' A buy transaction with no linked record is ignored silently; only a linked record with
		' an empty E2 list produces a message.
		If Not rec.ARFD4 Is Nothing Then
			If (rec.ARFD4.cARFE2List.Count > 0) Then
				Dim msg As New EventArgs(Of cARFD4, Boolean)(rec.ARFD4, True)
				RaiseEvent LoadARFE2PopupRO(Me, msg)
			Else
				NoE2Records()
			End If
		End If
	End Sub

	''' <summary>
	''' Runs on the UI thread because it edits the grid row and calls InvalidateRow.
	''' </summary>
	<EventSubscription("ARFD4SearchPopUpReturn", Thread:=ThreadOption.UserInterface)> _
	Public Sub OnARFD4Selected(ByVal sender As Object, _
	  ByVal e As EventArgs(Of cARFD4))
		Dim _arfd4 As cARFD4 = e.Data
		' A Nothing selection, or no current row in the view, leaves the row unchanged.
		If (Not _arfd4 Is Nothing) Then
			Dim buytransaction As cRoutineMonitoringBuyTransaction = View.CurrentBuyTransaction
			If (Not buytransaction Is Nothing) Then
				buytransaction.DisplayPAN = _arfd4.CardNr.ToString()
				buytransaction.DisplayDate = _arfd4.LocalTxnDtTimeAsSaved.Date
				buytransaction.ARFD4 = _arfd4
				buytransaction.ARFD4_ID = _arfd4.ID
				' Formatting to a time string and converting back keeps only the time of day; the
				' date is carried separately in DisplayDate.
				buytransaction.DisplayTime = CType(_arfd4.LocalTxnDtTimeAsSaved.ToString("hh:mm:ss tt"), Date)
				buytransaction.DisplayClaimedAmt = _arfd4.ClaimedAmt.ToString
				buytransaction.DisplayPaidAmt = _arfd4.PaidAmt.ToString
				buytransaction.DisplayDiscountAmt = _arfd4.DiscountAmt.ToString
				buytransaction.MRCCd = _arfd4.MRCCd
				buytransaction.POSCC = _arfd4.POSCC
				buytransaction.Terminal = _arfd4.Terminal
				buytransaction.DisplayTraceNr = _arfd4.TraceNr.ToString
				buytransaction.MRCDescription = _arfd4.MRCCodeDescription
				View.InvalidateRow()
			End If
		End If

	End Sub
	''' <summary>
	''' Sends two messages in order: 21011 filled with "PAN", then 9001 filled with "D4".
	''' </summary>
	Public Sub NoD4Records()
		Dim errlist As New ClientList(Of cErrorMessage)
		Dim errorservice As ErrorMessageController.Interface.Services.IErrorMessageService = WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)
		Dim msg As New System.Text.StringBuilder
		Dim consoleMsg As String = String.Empty

		Dim errmsg As cErrorMessage
		errmsg = errorservice.GetErrorMessage(21011)
		' Overwrites the template text on the returned message object with the placeholder filled
		' in.
		errmsg.PublicErrorDc = String.Format(errmsg.PublicErrorDc, "PAN")
		msg.AppendLine(errmsg.PublicErrorDc + vbNewLine)
		errlist.Add(errmsg)

		errmsg = errorservice.GetErrorMessage(9001)
		errmsg.PublicErrorDc = String.Format(errmsg.PublicErrorDc, "D4")
		msg.AppendLine(errmsg.PublicErrorDc + vbNewLine)
		errlist.Add(errmsg)
		' Both messages go out together in a single event.
		OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(errlist))

	End Sub
	''' <summary>
	''' Sends message 21012 filled with "E2"; called when a linked record has no E2 entries.
	''' </summary>
	Public Sub NoE2Records()
		Dim errlist As New ClientList(Of cErrorMessage)
		Dim errorservice As ErrorMessageController.Interface.Services.IErrorMessageService = WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)
		Dim msg As New System.Text.StringBuilder
		Dim consoleMsg As String = String.Empty

		Dim errmsg As cErrorMessage
		errmsg = errorservice.GetErrorMessage(21012)
		errmsg.PublicErrorDc = String.Format(errmsg.PublicErrorDc, "E2")
		msg.AppendLine(errmsg.PublicErrorDc + vbNewLine)
		errlist.Add(errmsg)

		OnSendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(errlist))
	End Sub

	Protected Overrides Sub PrepareControls()
		View.PrepareControls()
	End Sub

	Public Overrides Sub SetViewContext()
		_mainViewedGuid = View.CurrentMainViewedGuid()
	End Sub

	Protected Overrides Sub SetViewFocus()
		View.SetFocus()
	End Sub

	''' <summary>
	''' Creates a new smart part in the WorkItem and shows it in the named workspace with the given
	''' window info.
	''' </summary>
	Private Function ShowViewInWorkspace(Of TView)( _
	 ByVal info As WindowSmartPartInfo, _
	 ByVal workspaceName As String) As TView
		Dim smartPart As TView = WorkItem.SmartParts.AddNew(Of TView)()
		WorkItem.Workspaces(workspaceName).Show(smartPart, info)
		Return smartPart
	End Function
	''' <summary>
	''' Checks the view's current monitoring, each of its actions and each of its violations; buy
	''' transactions are not checked here. With no current monitoring, empty results are passed on,
	''' and the return value is whatever ShowValidationResults gives.
	''' </summary>
	Friend Function Validate() As Boolean

		Dim valResults As New Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults
		If (Not View.CurrentRoutineMonitoring Is Nothing) Then
			valResults.AddAllResults( _
			 Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(Of cVendorRoutineMonitoring)(View.CurrentRoutineMonitoring))
			For Each action As cRoutineMonitoringAction In View.CurrentRoutineMonitoring.cRoutineMonitoringActionList

				valResults.AddAllResults( _
				 Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(action))
			Next
			For Each violation As cRoutineMonitoringViolation In View.CurrentRoutineMonitoring.cRoutineMonitoringViolationList
				valResults.AddAllResults( _
				 Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(violation))
			Next
		End If
		Return ShowValidationResults(valResults)
	End Function


	''' <summary>
	''' All four objects share one retBool through ValidateWicObject. The ShowValidationResults
	''' return value is discarded; retBool alone decides the result.
	''' </summary>
	Friend Function Validate(ByVal monitoring As cVendorRoutineMonitoring, ByVal violation As cRoutineMonitoringViolation, ByVal action As cRoutineMonitoringAction, ByVal buyTransaction As cRoutineMonitoringBuyTransaction, ByVal currentObject As cWICBusinessObject) As Boolean
		Dim valResults As New Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults
		Dim retBool As Boolean = True
		ValidateWicObject(valResults, monitoring, currentObject, retBool)
		ValidateWicObject(valResults, violation, currentObject, retBool)
		ValidateWicObject(valResults, action, currentObject, retBool)
		ValidateWicObject(valResults, buyTransaction, currentObject, retBool)

		ShowValidationResults(valResults)
		Return retBool
	End Function

	''' <summary>
	''' Grid column of the first failing field found by ValidateEBTEducationalBuyTransaction: 0 PAN,
	''' 1 Date, 2 D4, -1 none.
	''' </summary>
	Public Property ErrorColumnIndex() As Integer
		Get
			Return _errorcolumnindex
		End Get
		Set(ByVal value As Integer)
			_errorcolumnindex = value
		End Set
	End Property

	Private _errorcolumnindex As Integer = 0
	Private Function ValidateEBTEducationalBuyTransaction(ByVal transaction As cRoutineMonitoringBuyTransaction, ByRef valResults As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults) As Boolean
		Dim IsValid As Boolean = True
		If Not transaction Is Nothing Then
			' Reset only for a non-null transaction; a null transaction keeps the previous index
			' and returns True.
			_errorcolumnindex = -1
			If (String.IsNullOrEmpty(transaction.DisplayPAN)) Then
				Dim invalidParams As New List(Of String)
				invalidParams.Add("PAN")
				valResults.AddResult(New WICValidationResult(invalidParams, "9001", Me, "PAN", Nothing, Nothing))
				_errorcolumnindex = 0
				IsValid = False

			ElseIf (Not transaction.DisplayPAN.Replace("-", "").Length = 16) Then
				Dim invalidParams As New List(Of String)
				invalidParams.Add("PAN")
				invalidParams.Add("16")
				valResults.AddResult(New WICValidationResult(invalidParams, "9054", Me, "PAN", Nothing, Nothing))
				_errorcolumnindex = 0
				IsValid = False
			End If

			' A missing date or one equal to Date.MinValue counts as empty.
			If (transaction.DisplayDate Is Nothing) OrElse (transaction.DisplayDate.HasValue AndAlso transaction.DisplayDate.Value.Date.Equals(Date.MinValue)) Then
				Dim invalidParams As New List(Of String)
				invalidParams.Add("Date")
				valResults.AddResult(New WICValidationResult(invalidParams, "9001", Me, "Date", Nothing, Nothing))
				' Keeps any earlier column, so a PAN error outranks a date error.
				If (_errorcolumnindex = -1) Then _errorcolumnindex = 1
				IsValid = False
			End If

			' A D4 link is required only when ManualIn is explicitly False; a Nothing or True
			' ManualIn skips this check.
			If (Not transaction.ManualIn Is Nothing AndAlso transaction.ManualIn = False) AndAlso (Not transaction.ARFD4_ID.HasValue OrElse (transaction.ARFD4_ID = Guid.Empty)) Then
				Dim invalidParams As New List(Of String)
				invalidParams.Add("D4")
				valResults.AddResult(New WICValidationResult(invalidParams, "9001", Me, "D4", Nothing, Nothing))
				If (_errorcolumnindex = -1) Then _errorcolumnindex = 2
				IsValid = False
			End If
		End If
		Return IsValid
	End Function

	Friend Sub SearchARFD4Popup(ByVal VendorID As Guid, ByVal Cardnr As String, ByVal TargetDate As Date)
		' Only a card number of exactly 17 characters, dashes included, is searched; any other
		' length returns with no message.
		If (Not String.IsNullOrEmpty(Cardnr)) AndAlso (Cardnr.Length = 17) Then
			Dim _cardnr As Decimal
			' The TryParse result is ignored, so an unparsable number searches with 0.
			Decimal.TryParse(Cardnr.Replace("-", ""), _cardnr)
			' Together with the ToDate steps, this builds a three-day window. A TargetDate at
			' 14:30 on day D gives FromDate 00:00:00.000 on D-1 and ToDate 23:59:59.999 on D+1.
			Dim FromDate As Date = TargetDate.AddDays(-1)
			FromDate = FromDate.AddHours(-TargetDate.Hour)
			FromDate = FromDate.AddMinutes(-TargetDate.Minute)
			FromDate = FromDate.AddSeconds(-TargetDate.Second)
			FromDate = FromDate.AddMilliseconds(-TargetDate.Millisecond)

			Dim ToDate As Date = TargetDate.AddDays(1)
			ToDate = ToDate.AddHours(23 - TargetDate.Hour)
			ToDate = ToDate.AddMinutes(59 - TargetDate.Minute)
			ToDate = ToDate.AddSeconds(59 - TargetDate.Second)
			ToDate = ToDate.AddMilliseconds(999 - TargetDate.Millisecond)

			Dim d4Coll As ClientList(Of cARFD4) = DataService.SearchARFD4(VendorID, _cardnr, FromDate, ToDate)
			' Both Nothing and an empty list fall through to NoD4Records.
			If (Not d4Coll Is Nothing) AndAlso (d4Coll.Count > 0) Then
				' we need to open the PM popup and do search
				Dim msg As New EventArgs(Of String, Date, ClientList(Of cARFD4))(Cardnr, TargetDate, d4Coll)
				RaiseEvent LoadARFD4SearchPopup(Me, msg)
			Else
				NoD4Records()

			End If
		End If
	End Sub

	Protected Overrides Sub EndSave(ByVal isdone As Boolean)
		MyBase.EndSave(isdone)

		' The view always ends its save state; grid buttons are disabled only after a completed
		' save.
		View.EndSave()
		If isdone Then
			View.DisableGridButtonsOnly()
		End If

	End Sub

	Protected Overrides Sub PrepareToSave()
		' The view prepares before the base save logic runs.
		View.PrepareToSave()
		MyBase.PrepareToSave()
	End Sub

	''' <summary>
	''' Linear search through every vendor, ARF and D4 list, returning the first ID match or
	''' Nothing. The flag checks after each inner loop carry the Exit For outward.
	''' </summary>
	Private Function FindTheD4RecordByID(ByVal id As Guid) As cARFD4
		Dim returnRec As cARFD4 = Nothing
		For Each i As cVendor In DataService.Data.cVendorList
			For Each ii As cARF In i.cARFList
				For Each iii As cARFD4 In ii.cARFD4List
					If (iii.ID.Equals(id)) Then
						returnRec = iii
						Exit For
					End If
				Next
				If (Not returnRec Is Nothing) Then Exit For
			Next
			If (Not returnRec Is Nothing) Then Exit For
		Next
		Return returnRec
	End Function

	''' <summary>
	''' For each buy transaction with a non-empty ARFD4_ID, refills the display fields from the
	''' matching loaded record. IDs with no match are left unchanged, and every lookup runs the full
	''' nested search.
	''' </summary>
	Public Sub FindtheRelatedD4Records()
		For Each v As cVendor In DataService.Data.cVendorList
			For Each vrm As cVendorRoutineMonitoring In v.cVendorRoutineMonitoringList
				For Each rb As cRoutineMonitoringBuyTransaction In vrm.cRoutineMonitoringBuyTransactionList
					If rb.ARFD4_ID.HasValue AndAlso Not (Guid.Empty.Equals(rb.ARFD4_ID)) Then
						Dim d4 As cARFD4 = Nothing
						d4 = FindTheD4RecordByID(rb.ARFD4_ID.Value)
						If Not (d4 Is Nothing) Then
							rb.DisplayPAN = d4.CardNr.ToString()
							' Unlike OnARFD4Selected, DisplayDate keeps the full date-time here
							' and DisplayTime receives the same value.
							rb.DisplayDate = CType(d4.LocalTxnDtTimeAsSaved.DateTime, Date)
							rb.ARFD4 = d4
							rb.ARFD4_ID = d4.ID
							rb.DisplayTime = CType(d4.LocalTxnDtTimeAsSaved.DateTime, Date)
							rb.DisplayClaimedAmt = d4.ClaimedAmt.ToString
							rb.DisplayPaidAmt = d4.PaidAmt.ToString
							rb.DisplayDiscountAmt = d4.DiscountAmt.ToString
							rb.MRCCd = d4.MRCCd
							rb.POSCC = d4.POSCC
							rb.Terminal = d4.Terminal
							rb.DisplayTraceNr = d4.TraceNr.ToString
							rb.MRCDescription = d4.MRCCodeDescription
						End If
					End If
				Next
			Next
		Next
	End Sub
End Class
