' Holds one activity recorded under a vendor investigation, either an audit (type code "AUDT") or
' a compliance buy ("COMP"), with its dates, outcome, comments and five child collections. Each
' child collection pairs a live list with a list of removed items. The typed constructors stamp a
' new key and times, then set defaults, and for a compliance activity they build the checklist
' from the supplied codes. Before a save, CheckIfSaveNeeded walks this object and its child lists
' to see whether any write is needed, and RemoveUnchanged prunes unchanged children and new
' deleted items so only real changes remain. Enterprise Library calls Validate through the
' self-validation attributes.
Imports System.ComponentModel
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorInvestActivity
	Inherits cWICBusinessObject


#Region "Private Member Variables"

	Private _ID As Guid
	''' <summary>
	''' Key of the parent record; new activities take it from the parentGuid constructor argument.
	''' </summary>
	Private _VInv_ID As Guid
	Private _BuyDt As Nullable(Of Date)
	Private _OutcomeCd As String
	''' <summary>
	''' New objects built by the typed constructors hold "AUDT" or "COMP" here. IsAudit trims this
	''' value, so it must not be Nothing before IsAudit, CreateChecklist, SummaryStartDate or
	''' Validate run.
	''' </summary>
	Private _ActivityTypeCd As String
	Private _AuditStartDt As Nullable(Of Date)
	Private _AuditEndDt As Nullable(Of Date)

	Private _InsertStfpID As Guid
	Private _InsertDt As DateTime
	Private _ModifyStfpID As Guid
	Private _ModifyDt As DateTime
	Private _Comments As String

	''' <summary>
	''' Each live list is paired with a deleted list of the same item type. All ten lists start
	''' empty rather than Nothing, so the loops below never meet Nothing unless a property setter
	''' assigns it.
	''' </summary>
	Private _cVendorInvestFIList As New ClientList(Of cVendorInvestFI)
	''' <summary>
	''' Items here count toward CheckIfSaveNeeded even when every live child is unchanged;
	''' RemoveUnchanged drops the ones that are still new.
	''' </summary>
	Private _cVendorInvestFIDeletedList As New ClientList(Of cVendorInvestFI)
	Private _cVendorInvestFoodList As New ClientList(Of cVendorInvestFood)
	Private _cVendorInvestFoodDeletedList As New ClientList(Of cVendorInvestFood)
	Private _cVendorInvestActionList As New ClientList(Of cVendorInvestAction)
	Private _cVendorInvestActionDeletedList As New ClientList(Of cVendorInvestAction)
	''' <summary>
	''' Filled by CreateChecklist, and only for a compliance activity whose checklist is still
	''' empty.
	''' </summary>
	Private _cComplianceBuyChecklistList As New ClientList(Of cComplianceBuyChecklist)
	Private _cComplianceBuyChecklistDeletedList As New ClientList(Of cComplianceBuyChecklist)
	Private _cVendorInvActViolationList As New ClientList(Of cVendorInvActViolation)
	Private _cVendorInvActViolationDeletedList As New ClientList(Of cVendorInvActViolation)

#End Region

#Region "Public Properties"

	Public Overridable Property ID() As Guid
		Get
			Return _ID
		End Get
		Set(ByVal value As Guid)
			_ID = value
		End Set
	End Property

	Public Overridable Property VInv_ID() As Guid
		Get
			Return _VInv_ID
		End Get
		Set(ByVal value As Guid)
			_VInv_ID = value
		End Set
	End Property

	Public Overridable Property BuyDt() As Nullable(Of DateTime)
		Get
			Return _BuyDt
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			_BuyDt = value
		End Set
	End Property

	Public Overridable Property OutcomeCd() As String
		Get
			Return _OutcomeCd
		End Get
		Set(ByVal value As String)
			_OutcomeCd = value
		End Set
	End Property

	Public Overridable Property ActivityTypeCd() As String
		Get
			Return _ActivityTypeCd
		End Get
		Set(ByVal value As String)
			_ActivityTypeCd = value
		End Set
	End Property

	Public Overridable Property AuditStartDt() As Nullable(Of DateTime)
		Get
			Return _AuditStartDt
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			_AuditStartDt = value
		End Set
	End Property

	Public Overridable Property AuditEndDt() As Nullable(Of DateTime)
		Get
			Return _AuditEndDt
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			_AuditEndDt = value
		End Set
	End Property

	Public Overridable Property InsertStfpID() As Guid
		Get
			Return _InsertStfpID
		End Get
		Set(ByVal value As Guid)
			_InsertStfpID = value
		End Set
	End Property

	Public Overridable Property InsertDt() As Date
		Get
			Return _InsertDt
		End Get
		Set(ByVal value As Date)
			_InsertDt = value
		End Set
	End Property

	Public Overridable Property ModifyStfpID() As Guid
		Get
			Return _ModifyStfpID
		End Get
		Set(ByVal value As Guid)
			_ModifyStfpID = value
		End Set
	End Property

	Public Overridable Property ModifyDt() As Date
		Get
			Return _ModifyDt
		End Get
		Set(ByVal value As Date)
			_ModifyDt = value
		End Set
	End Property

	Public Overridable Property Comments() As String
		Get
			Return _Comments
		End Get
		Set(ByVal value As String)
			_Comments = value
		End Set
	End Property

	Public Overridable Property cVendorInvestFIList() As ClientList(Of cVendorInvestFI)
		Get
			Return _cVendorInvestFIList
		End Get
		Set(ByVal value As ClientList(Of cVendorInvestFI))
			_cVendorInvestFIList = value
		End Set
	End Property

	Public Overridable Property cVendorInvestFIDeletedList() As ClientList(Of cVendorInvestFI)
		Get
			Return _cVendorInvestFIDeletedList
		End Get
		Set(ByVal value As ClientList(Of cVendorInvestFI))
			_cVendorInvestFIDeletedList = value
		End Set
	End Property

	Public Overridable Property cVendorInvestFoodList() As ClientList(Of cVendorInvestFood)
		Get
			Return _cVendorInvestFoodList
		End Get
		Set(ByVal value As ClientList(Of cVendorInvestFood))
			_cVendorInvestFoodList = value
		End Set
	End Property

	Public Overridable Property cVendorInvestFoodDeletedList() As ClientList(Of cVendorInvestFood)
		Get
			Return _cVendorInvestFoodDeletedList
		End Get
		Set(ByVal value As ClientList(Of cVendorInvestFood))
			_cVendorInvestFoodDeletedList = value
		End Set
	End Property

	Public Overridable Property cVendorInvestActionList() As ClientList(Of cVendorInvestAction)
		Get
			Return _cVendorInvestActionList
		End Get
		Set(ByVal value As ClientList(Of cVendorInvestAction))
			_cVendorInvestActionList = value
		End Set
	End Property

	Public Overridable Property cVendorInvestActionDeletedList() As ClientList(Of cVendorInvestAction)
		Get
			Return _cVendorInvestActionDeletedList
		End Get
		Set(ByVal value As ClientList(Of cVendorInvestAction))
			_cVendorInvestActionDeletedList = value
		End Set
	End Property

	Public Overridable Property cComplianceBuyChecklistList() As ClientList(Of cComplianceBuyChecklist)
		Get
			Return _cComplianceBuyChecklistList
		End Get
		Set(ByVal value As ClientList(Of cComplianceBuyChecklist))
			_cComplianceBuyChecklistList = value
		End Set
	End Property

	Public Overridable Property cComplianceBuyChecklistDeletedList() As ClientList(Of cComplianceBuyChecklist)
		Get
			Return _cComplianceBuyChecklistDeletedList
		End Get
		Set(ByVal value As ClientList(Of cComplianceBuyChecklist))
			_cComplianceBuyChecklistDeletedList = value
		End Set
	End Property

	Public Overridable Property cVendorInvActViolationList() As ClientList(Of cVendorInvActViolation)
		Get
			Return _cVendorInvActViolationList
		End Get
		Set(ByVal value As ClientList(Of cVendorInvActViolation))
			_cVendorInvActViolationList = value
		End Set
	End Property

	Public Overridable Property cVendorInvActViolationDeletedList() As ClientList(Of cVendorInvActViolation)
		Get
			Return _cVendorInvActViolationDeletedList
		End Get
		Set(ByVal value As ClientList(Of cVendorInvActViolation))
			_cVendorInvActViolationDeletedList = value
		End Set
	End Property

#End Region

#Region "Public Functions"

	''' <summary>
	''' Returns True when this object is new or changed, when any live child reports a needed save,
	''' or when any deleted list has items. Once SaveStatus becomes True, every later child loop is
	''' skipped and the OrElse checks short-circuit, so later children are not visited.
	''' </summary>
	Public Overridable Function CheckIfSaveNeeded() As Boolean
		' Start with the current changed state of this object.
		Dim SaveStatus As Boolean = isNew OrElse isChanged

		' If this object hasn't been changed, then look to the children
		' to see if any of them have been changed.  If any of the children
		' have an unsaved change, then we know that the whole object graph
		' needs to be saved.
		If SaveStatus = False Then
			For Each Child As cVendorInvestFI In _cVendorInvestFIList
				' Plain assignment is enough here because the loop is entered only while
				' SaveStatus is False and exits as soon as it becomes True.
				SaveStatus = Child.CheckIfSaveNeeded
				If SaveStatus Then
					Exit For
				End If
			Next
		End If

		' If we haven't found an unsaved change up to this point, then
		' check to see whether any collections have had items deleted.
		' If so, then we know that this object must be saved to handle
		' marking the deleted item as deleted in the database.
		SaveStatus = SaveStatus OrElse _cVendorInvestFIDeletedList.Count > 0

		'Check if we need to save the cVendorInvestFoodList
		If SaveStatus = False Then
			For Each Child As cVendorInvestFood In _cVendorInvestFoodList
				SaveStatus = Child.CheckIfSaveNeeded
				If SaveStatus Then
					Exit For
				End If
			Next
		End If
		SaveStatus = SaveStatus OrElse _cVendorInvestFoodDeletedList.Count > 0

		'Check if we need to save the cVendorInvestActionList
		If SaveStatus = False Then
			For Each Child As cVendorInvestAction In _cVendorInvestActionList
				SaveStatus = Child.CheckIfSaveNeeded
				If SaveStatus Then
					Exit For
				End If
			Next
		End If
		SaveStatus = SaveStatus OrElse _cVendorInvestActionDeletedList.Count > 0

		'Check if we need to save the cComplianceBuyChecklistList
		If SaveStatus = False Then
			For Each Child As cComplianceBuyChecklist In _cComplianceBuyChecklistList
				SaveStatus = Child.CheckIfSaveNeeded
				If SaveStatus Then
					Exit For
				End If
			Next
		End If
		SaveStatus = SaveStatus OrElse _cComplianceBuyChecklistDeletedList.Count > 0

		'Check if we need to save the cVendorInvActViolationList
		If SaveStatus = False Then
			For Each Child As cVendorInvActViolation In _cVendorInvActViolationList
				SaveStatus = Child.CheckIfSaveNeeded
				If SaveStatus Then
					Exit For
				End If
			Next
		End If
		SaveStatus = SaveStatus OrElse _cVendorInvActViolationDeletedList.Count > 0

		Return SaveStatus

	End Function

	''' <summary>
	''' Prunes the graph before a save. Each live child whose own RemoveUnchanged returns True is
	''' removed, and each deleted item that is still new is dropped, because it never reached
	''' storage. Pruning runs on every list even when this object itself is changed. Returns True
	''' only if this object is neither new nor changed and every list ends up empty.
	''' </summary>
	Public Overridable Function RemoveUnchanged() As Boolean
		' Start with the current changed state of this object.
		Dim isUnchanged As Boolean = Not isNew AndAlso Not isChanged

		'Check if the cVendorInvestFIList should be removed
		Dim stepThroughCount As Integer = 0
		' The index advances only when an item is kept, because RemoveAt shifts later items down.
		' Example: for [A unchanged, B changed], A is removed at index 0, B moves to index 0 and
		' is kept, the index becomes 1 and the loop ends with one item and isUnchanged False.
		While stepThroughCount <= _cVendorInvestFIList.Count - 1
			If _cVendorInvestFIList(stepThroughCount).RemoveUnchanged() Then
				_cVendorInvestFIList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Remove new items
		stepThroughCount = 0
		' A deleted item that is not new stays so it can be marked deleted on save, and its
		' presence stops this object from counting as unchanged.
		While stepThroughCount <= _cVendorInvestFIDeletedList.Count - 1
			If _cVendorInvestFIDeletedList(stepThroughCount).isNew Then
				_cVendorInvestFIDeletedList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Check if we need to remove the cVendorInvestFoodList
		stepThroughCount = 0
		While stepThroughCount <= _cVendorInvestFoodList.Count - 1
			If _cVendorInvestFoodList(stepThroughCount).RemoveUnchanged() Then
				_cVendorInvestFoodList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Remove new items
		stepThroughCount = 0
		While stepThroughCount <= _cVendorInvestFoodDeletedList.Count - 1
			If _cVendorInvestFoodDeletedList(stepThroughCount).isNew Then
				_cVendorInvestFoodDeletedList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Check if we need to remove the cVendorInvestActionList
		stepThroughCount = 0
		While stepThroughCount <= _cVendorInvestActionList.Count - 1
			If _cVendorInvestActionList(stepThroughCount).RemoveUnchanged() Then
				_cVendorInvestActionList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Remove new items
		stepThroughCount = 0
		While stepThroughCount <= _cVendorInvestActionDeletedList.Count - 1
			If _cVendorInvestActionDeletedList(stepThroughCount).isNew Then
				_cVendorInvestActionDeletedList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Check if we need to remove the cComplianceBuyChecklistList
		stepThroughCount = 0
		While stepThroughCount <= _cComplianceBuyChecklistList.Count - 1
			If _cComplianceBuyChecklistList(stepThroughCount).RemoveUnchanged() Then
				_cComplianceBuyChecklistList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Remove new items
		stepThroughCount = 0
		While stepThroughCount <= _cComplianceBuyChecklistDeletedList.Count - 1
			If _cComplianceBuyChecklistDeletedList(stepThroughCount).isNew Then
				_cComplianceBuyChecklistDeletedList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Check if we need to remove the cVendorInvActViolationList
		stepThroughCount = 0
		While stepThroughCount <= _cVendorInvActViolationList.Count - 1
			If _cVendorInvActViolationList(stepThroughCount).RemoveUnchanged() Then
				_cVendorInvActViolationList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		'Remove new items
		stepThroughCount = 0
		While stepThroughCount <= _cVendorInvActViolationDeletedList.Count - 1
			If _cVendorInvActViolationDeletedList(stepThroughCount).isNew Then
				_cVendorInvActViolationDeletedList.RemoveAt(stepThroughCount)
			Else
				stepThroughCount += 1
				isUnchanged = False
			End If
		End While

		Return isUnchanged

	End Function

    ''' <summary>
    ''' Builds a deep copy: scalar fields are copied and each child in the five live lists is cloned
    ''' through its own CloneMe. The deleted lists are not copied, so the clone starts with them
    ''' empty. The parameterless constructor is used, so no new key or stamps are made.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorInvestActivity
        Dim clonedObj As New cVendorInvestActivity

        'Copy the information from this object into the new object
        clonedObj.ID = _ID
        clonedObj.VInv_ID = _VInv_ID
        clonedObj.BuyDt = _BuyDt
        clonedObj.OutcomeCd = _OutcomeCd
        clonedObj.ActivityTypeCd = _ActivityTypeCd
        clonedObj.AuditStartDt = _AuditStartDt
        clonedObj.AuditEndDt = _AuditEndDt
        clonedObj.InsertStfpID = _InsertStfpID
        clonedObj.InsertDt = _InsertDt
        clonedObj.ModifyStfpID = _ModifyStfpID
        clonedObj.ModifyDt = _ModifyDt

        clonedObj.Comments = _Comments

        'clone the cVendorInvestFIList collection
        For Each Child As cVendorInvestFI In _cVendorInvestFIList
            clonedObj.cVendorInvestFIList.Add(Child.CloneMe)
        Next

        'clone the cVendorInvestFoodList collection
        For Each Child As cVendorInvestFood In _cVendorInvestFoodList
            clonedObj.cVendorInvestFoodList.Add(Child.CloneMe)
        Next

        'clone the cVendorInvestActionList collection
        For Each Child As cVendorInvestAction In _cVendorInvestActionList
            clonedObj.cVendorInvestActionList.Add(Child.CloneMe)
        Next

        'clone the cComplianceBuyChecklistList collection
        For Each Child As cComplianceBuyChecklist In _cComplianceBuyChecklistList
            clonedObj.cComplianceBuyChecklistList.Add(Child.CloneMe)
        Next

        'clone the cVendorInvActViolationList collection
        For Each Child As cVendorInvActViolation In _cVendorInvActViolationList
            clonedObj.cVendorInvActViolationList.Add(Child.CloneMe)
        Next

        Return clonedObj

    End Function

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates an empty object with no key, stamps or type code; ActivityTypeCd stays Nothing until
    ''' something sets it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Makes an audit: isAudit is True and checklist is Nothing. Passing Nothing causes no error
    ''' because CreateChecklist skips its loop when IsAudit is True.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        Me.New(isNew, parentGuid, True, Nothing)
    End Sub

    ''' <summary>
    ''' Makes a compliance activity, whose checklist is built from the supplied codes.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal checklist As ClientList(Of cCode))
        Me.New(isNew, parentGuid, False, checklist)
    End Sub

    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal isAudit As Boolean, ByVal checklist As ClientList(Of cCode))
        ' When isNew is False nothing is set, and the caller fills the fields.
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            ' Must run after SetKey, because CreateChecklist passes ID to each new checklist item
            ' and they would otherwise receive Guid.Empty.
            SetDefaultValues(parentGuid, isAudit, checklist)
        End If
    End Sub

#End Region

#Region "Interface Properties"

    ''' <summary>
    ''' Joins the audit start and end dates with a hyphen and leaves a side empty when its date is
    ''' missing: a start alone gives "MM/dd/yyyy-" and no dates give "-". The "/" in the format is
    ''' replaced by the current culture's date separator.
    ''' </summary>
    Public ReadOnly Property AuditDisplayDates() As String
        Get
            Dim strStartDate As String = String.Empty
            Dim strEndDate As String = String.Empty
            If AuditStartDt.HasValue Then strStartDate = Convert.ToDateTime(AuditStartDt).ToString("MM/dd/yyyy")
            If AuditEndDt.HasValue Then strEndDate = Convert.ToDateTime(AuditEndDt).ToString("MM/dd/yyyy")
            Return String.Format("{0}" & "-" & "{1}", strStartDate, strEndDate)
        End Get
    End Property


    ''' <summary>
    ''' Setting the audit end date here also sets BuyDt to the same value. Setting AuditEndDt
    ''' directly leaves BuyDt alone.
    ''' </summary>
    Public Property AuditEndDtDisplay() As Nullable(Of Date)
        Get
            Return AuditEndDt
        End Get
        Set(ByVal value As Nullable(Of Date))
            AuditEndDt = value
            BuyDt = value
        End Set
    End Property

    ''' <summary>
    ''' Shows BuyDt as MM/dd/yyyy, or as an empty string when it has no value. The setter parses
    ''' with the current culture, so under a day-first culture the text read back may not give the
    ''' same date.
    ''' </summary>
    Public Property BuyDisplayDate() As String
        Get
            Dim strDate As String
            If BuyDt.HasValue Then
                strDate = Convert.ToDateTime(BuyDt).ToString("MM/dd/yyyy")
            Else
                strDate = String.Empty
            End If
            Return strDate
        End Get
        Set(ByVal value As String)
            ' Empty text clears BuyDt. Other text is parsed with the current culture, and
            ' unparseable text throws.
            If value Is Nothing OrElse value.Trim().Length = 0 Then
                BuyDt = Nothing
            Else
                BuyDt = Date.Parse(value)
            End If
        End Set
    End Property

#End Region

#Region "Interface Methods"

    ''' <summary>
    ''' Adds one checklist item per code, keyed to this activity's ID, and runs only for a non-audit
    ''' activity whose checklist is still empty, so repeat calls add no duplicates. The codes
    ''' argument is enumerated only in that case, and Nothing there throws.
    ''' </summary>
    Public Sub CreateChecklist(ByVal codes As ClientList(Of cCode))
        If Not IsAudit AndAlso cComplianceBuyChecklistList.Count = 0 Then
            'Only set up checklist for new compliance review activity. Not new audit. 
            For Each code As cCode In codes
                cComplianceBuyChecklistList.Add(New cComplianceBuyChecklist(True, ID, code))
            Next
            ' Sorting after all items are added orders them by their SortOrder value rather than
            ' by the order of the codes.
            cComplianceBuyChecklistList.SortList("SortOrder", ComponentModel.ListSortDirection.Ascending)
        End If
    End Sub

    Public ReadOnly Property IsAudit() As Boolean
        Get
            ' Trims before comparing, so "AUDT " counts as an audit. The comparison is ordinal and
            ' case-sensitive, and a Nothing type code throws.
            Return ActivityTypeCd.Trim.Equals("AUDT")
        End Get
    End Property

    ''' <summary>
    ''' Sets the type code before calling CreateChecklist because CreateChecklist reads IsAudit.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal isAudit As Boolean, ByVal checklist As ClientList(Of cCode))
        VInv_ID = parentGuid
        ' Both activity types start with the buy date set to the current local time.
        BuyDt = System.DateTime.Now
        If isAudit Then
            ActivityTypeCd = "AUDT"
        Else
            ActivityTypeCd = "COMP"
        End If
        CreateChecklist(checklist)
    End Sub

	Private Sub SetKey()
		ID = System.Guid.NewGuid
	End Sub

	Private Sub SetInsertStamps()
		InsertStfpID = System.Guid.NewGuid
		InsertDt = System.DateTime.Now
	End Sub

	Private Sub SetModifyStamps()
		ModifyDt = System.DateTime.Now
		ModifyStfpID = System.Guid.NewGuid
	End Sub

    ''' <summary>
    ''' For an audit, returns the formatted audit start date or an empty string; for any other type,
    ''' returns BuyDisplayDate.
    ''' </summary>
    Public ReadOnly Property SummaryStartDate() As String
        Get
            Dim strDate As String = String.Empty
            If IsAudit Then
                If AuditStartDt.HasValue Then strDate = Convert.ToDateTime(AuditStartDt).ToString("MM/dd/yyyy")
            Else
                strDate = BuyDisplayDate
            End If
            Return strDate
        End Get
    End Property

#End Region

#Region "Validation"

    ''' <summary>
    ''' Adds results to the caller's collection instead of throwing. An audit must have a start
    ''' date. For every activity type, when both audit dates are present the start day may not fall
    ''' after the end day.
    ''' </summary>
    <SelfValidation()> Public Sub Validate(ByVal results As ValidationResults)

        If IsAudit Then
            If AuditStartDt Is Nothing Then
                Dim field As New List(Of String)
                field.Add("Start Date")
                results.AddResult(New WICValidationResult(field, "9001", Me, "Start Date", Nothing, Nothing))
            End If
        End If

        If AuditEndDt IsNot Nothing Then
            If AuditStartDt IsNot Nothing Then
                ' Only the date parts are compared, so a start at 10:00 and an end at 08:00 on the
                ' same day pass.
                If AuditStartDt.Value.Date > AuditEndDt.Value.Date Then
                    Dim field As New List(Of String)
                    field.Add("End Date")
                    field.Add("Start Date")
                    results.AddResult(New WICValidationResult(field, "9022", Me, "End Date", Nothing, Nothing))
                End If
            End If
        End If
    End Sub


#End Region

End Class
 
