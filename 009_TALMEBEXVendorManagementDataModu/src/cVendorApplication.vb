' Represents one vendor application as a serializable business object holding dated fields and
' four child collections: selection checklist, ineligibility reasons, milestones and limiting
' checklist, each paired with a deleted-items list. The constructor that takes isNew (when it is
' True) stamps a fresh key and audit values, then builds one child per supplied code, passing the
' new key to each child. The parameterless constructor leaves everything empty, and CloneMe fills
' that empty shell field by field. Read-only properties summarize the children and exception
' codes, the Copy methods overlay checkbox values by code, and Validate enforces contract and
' authorization date rules through Enterprise Library self-validation. CheckIfSaveNeeded and
' RemoveUnchanged walk the same collections to decide whether anything must be persisted and to
' prune what need not be.
Option Strict Off

Imports System.Collections.Generic
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorApplication
    Inherits cWICBusinessObject
    

    ''' <summary>
    ''' Only when isNew is True does this constructor assign a key, stamps and children; with False
    ''' the object keeps default field values and the empty lists created by the property
    ''' initializers.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, _
                   ByVal checkList As ClientList(Of TALMEBEX.CodeController.Interface.BusinessEntities.cCode), _
                   ByVal ineligibilityList As ClientList(Of TALMEBEX.CodeController.Interface.BusinessEntities.cCode), _
                   ByVal milestoneList As ClientList(Of TALMEBEX.CodeController.Interface.BusinessEntities.cCode), _
                   ByVal limitingList As ClientList(Of TALMEBEX.CodeController.Interface.BusinessEntities.cCode))
        'This one is used when a new application is created
        'All the initialization constructors are called here
        If isNew Then
            ' SetKey must run before SetDefaultValues because each child is constructed with ID as
            ' its parent key; reversing the order would hand every child Guid.Empty.
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SetDefaultValues(parentGuid, checkList, ineligibilityList, milestoneList, limitingList)
        End If
    End Sub

    ''' <summary>
    ''' Overlays ChecklistIn from the incoming items onto existing selection entries with the same
    ''' ChecklistCd; nothing is added or removed and no other field changes. A null list does
    ''' nothing, an incoming code with no match is ignored, and Exit For means only the first
    ''' matching existing entry is updated. Example: existing codes A, B, C and an incoming B only
    ''' change B's entry.
    ''' </summary>
    Public Sub CopyCheckListValues(ByVal list As ClientList(Of cSelectionCriteriaChecklist))
        If list IsNot Nothing Then
            For Each cSelectionCriteriaChecklist In list
                For Each cSelectionCriteriaChecklistEx As cSelectionCriteriaChecklist In cSelectionCriteriaChecklistList
                    If cSelectionCriteriaChecklistEx.ChecklistCd = cSelectionCriteriaChecklist.ChecklistCd Then
                        cSelectionCriteriaChecklistEx.ChecklistIn = cSelectionCriteriaChecklist.ChecklistIn
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same matching-by-ChecklistCd overlay as CopyCheckListValues, applied to the limiting
    ''' criteria entries.
    ''' </summary>
    Public Sub CopyLimiterListValues(ByVal list As ClientList(Of cLimitingCriteriaChecklist))
        If list IsNot Nothing Then
            For Each cLimitingCriteriaChecklist In list
                For Each cLimitingCriteriaChecklistEx As cLimitingCriteriaChecklist In cLimitingCriteriaChecklistList
                    If cLimitingCriteriaChecklistEx.ChecklistCd = cLimitingCriteriaChecklist.ChecklistCd Then
                        cLimitingCriteriaChecklistEx.ChecklistIn = cLimitingCriteriaChecklist.ChecklistIn
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' This and the two LastModified string properties below are plain auto-properties: nothing
    ''' here sets them, CloneMe does not copy them and CheckIfSaveNeeded does not look at them.
    ''' </summary>
    Public Property InitialAuthorizationDt As String


    ''' <summary>
    ''' Reads RecordedDt as two-digit month, two-digit day and four-digit year, so the time of day
    ''' is lost and a write back through the setter leaves midnight. In a .NET custom format the "/"
    ''' is replaced by the current culture's date separator. The setter uses DateTime.Parse with the
    ''' current culture, which throws on unreadable or null text.
    ''' </summary>
    Public Property DisplayDate As String
        Get
            Return RecordedDt.ToString("MM/dd/yyyy")
        End Get
        Set(ByVal value As String)
            RecordedDt = DateTime.Parse(value)
        End Set
    End Property
    Public Property LastModifiedUser As String
    Public Property LastModifiedDate As String
    ''' <summary>
    ''' True when SelectionExceptionCd, after trimming, is non-blank and not exactly "DNA"; null,
    ''' empty or whitespace gives False. Example: " X " gives True, " DNA " gives False, and "dna"
    ''' gives True because Equals is case-sensitive.
    ''' </summary>
    Public ReadOnly Property HasCriteriaException As Boolean
        Get
            If SelectionExceptionCd IsNot Nothing Then
                'If there is exception associated with the changes then return True
                Return SelectionExceptionCd.Trim.Length > 0 AndAlso Not SelectionExceptionCd.Trim.Equals("DNA")
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Applies the HasCriteriaException rule to LimitingExceptionCd instead; no separate property
    ''' here reports the "DNA" case for the limiting code.
    ''' </summary>
    Public ReadOnly Property HasLimiterException As Boolean
        Get
            If LimitingExceptionCd IsNot Nothing Then
                'If there is exception associated with the changes then return True
                Return LimitingExceptionCd.Trim.Length > 0 AndAlso Not LimitingExceptionCd.Trim.Equals("DNA")
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' True whenever IneligibleDt is null; any date at all, past or future, makes it False.
    ''' </summary>
    Public ReadOnly Property HasNoIneligibilityDate As Boolean
        Get
            'No ineligibility Date is the current date set to active criteria
            Return Not IneligibleDt.HasValue

        End Get
    End Property

    ''' <summary>
    ''' Scans the reasons and stops at the first one whose IsTrue is set; an empty reason list
    ''' therefore reports True.
    ''' </summary>
    Public ReadOnly Property HasNoIneligibiltyReasons As Boolean
        Get
            Dim retValue As Boolean = True
            For Each cVendorIneligibleReason As cVendorIneligibleReason In cVendorIneligibleReasonList
                'indicates if any of the reasons is checked
                If (cVendorIneligibleReason.IsTrue) Then
                    retValue = False
                    Exit For
                End If
            Next
            Return retValue
        End Get
    End Property
    ''' <summary>
    ''' An empty checklist reports True, for example on an object built through the parameterless
    ''' constructor; a single entry whose IsTrue is False is enough for False.
    ''' </summary>
    Public ReadOnly Property IsAllCriteriaTrue As Boolean
        Get
            'By default this would be considered as true
            Dim retValue As Boolean = True
            'If any of the selection criteria is false then sets the retValue to false
            For Each checklist In cSelectionCriteriaChecklistList
                If (Not checklist.IsTrue) Then
                    retValue = False
                    Exit For
                End If
            Next
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' Same all-must-pass scan as IsAllCriteriaTrue, but tested with IsPassed on the limiting
    ''' entries; an empty list reports True.
    ''' </summary>
    Public ReadOnly Property IsAllLimitersPassed As Boolean
        Get
            'By default this would be considered as true
            Dim retValue As Boolean = True
            'If any of the limiters is failed then sets the retValue to false
            For Each checklist In cLimitingCriteriaChecklistList
                If (Not checklist.IsPassed) Then
                    retValue = False
                    Exit For
                End If
            Next
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' True only when the trimmed SelectionExceptionCd equals "DNA" exactly. For any non-blank code
    ''' this and HasCriteriaException are never both True, and for a null or blank code both are
    ''' False.
    ''' </summary>
    Public ReadOnly Property IsExplicitDoNotAuthorize As Boolean
        Get
            'Application cannot be authorized if there is any exception code with DNA else returns false
            Return SelectionExceptionCd IsNot Nothing AndAlso SelectionExceptionCd.Trim.Length > 0 AndAlso SelectionExceptionCd.Trim.Equals("DNA")
        End Get
    End Property

    ''' <summary>
    ''' Only an incomplete milestone that carries a due date counts against completion. Example: a
    ''' completed milestone plus an incomplete one without a due date gives True; adding an
    ''' incomplete one with a due date gives False. An empty list gives True.
    ''' </summary>
    Public ReadOnly Property IsMilestonesCompleted As Boolean
        Get
            Dim retValue As Boolean = True
            For Each cApplicationMilestone As cApplicationMilestone In cApplicationMilestoneList
                'A milestone that is not completed but has a due date
                'means the milestones are not completed
                If Not cApplicationMilestone.IsCompleted Then
                    If cApplicationMilestone.DueDt.HasValue Then
                        retValue = False
                        Exit For
                    End If
                End If
            Next
            Return retValue
        End Get
    End Property

    ''' <summary>
    ''' RecordedDt takes local Now and Vend_ID links to the parent, then each code list is walked in
    ''' order and one child per code is appended with ID as its parent key. Nothing is deduplicated,
    ''' so a repeated code yields two children. Every code list must be non-null, because a For Each
    ''' over Nothing throws NullReferenceException.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal checkList As ClientList(Of CodeController.Interface.BusinessEntities.cCode), ByVal ineligibilityList As ClientList(Of CodeController.Interface.BusinessEntities.cCode), ByVal milestoneList As ClientList(Of CodeController.Interface.BusinessEntities.cCode), ByVal limitingList As ClientList(Of CodeController.Interface.BusinessEntities.cCode))

        RecordedDt = DateTime.Now

        'Parent Id is copied 
        Vend_ID = parentGuid

        'For each code available in the check list add a new check list entry
        For Each item In checkList
            cSelectionCriteriaChecklistList.Add(New cSelectionCriteriaChecklist(True, ID, item))
        Next

        'For each code available in the ineligibility list add a new reason
        For Each item In ineligibilityList
            cVendorIneligibleReasonList.Add(New cVendorIneligibleReason(True, ID, item))
        Next

        'For each code available in the milestone list add a new milestone entry
        For Each item In milestoneList
            cApplicationMilestoneList.Add(New cApplicationMilestone(True, ID, item))
        Next

        'For each code available in the limiting list add a new entry
        For Each item In limitingList
            cLimitingCriteriaChecklistList.Add(New cLimitingCriteriaChecklist(True, ID, item))
        Next


    End Sub


    ''' <summary>
    ''' ID becomes a new random Guid; no check is made against keys already stored.
    ''' </summary>
    Private Sub SetKey()
        ID = Guid.NewGuid
    End Sub


    ''' <summary>
    ''' InsertStfpID receives its own new Guid and InsertDt reads local Now.
    ''' </summary>
    Private Sub SetInsertStamps()
        InsertStfpID = Guid.NewGuid
        InsertDt = Now
    End Sub

    ''' <summary>
    ''' Now is read again here, so ModifyDt can be a few ticks later than InsertDt, and ModifyStfpID
    ''' is a separate Guid that differs from InsertStfpID.
    ''' </summary>
    Private Sub SetModifyStamps()
        ModifyDt = Now
        ModifyStfpID = Guid.NewGuid
    End Sub
    ''' <summary>
    ''' Plain flag that nothing here sets; CloneMe does not copy it.
    ''' </summary>
    Public Property WasActiveAnyTime As Boolean

#Region "Vendor Validation"


    ''' <summary>
    ''' Handles validations
    ''' </summary>
    ''' <param name="results"></param>
    ''' <remarks></remarks>
    <SelfValidation()> _
    Sub Validate(ByVal results As ValidationResults)


        'Validations in base class are done here since the base class(cWICBusinessObject) is an MustInherit class and does not support the Validation

        If Me.AuthorizationDt.HasValue Then
            ' This rule needs both AuthorizationDt and ContractStartDt to have values, and
            ' compares calendar dates only, so an authorization later the same day passes.
            ' Example: authorization one day after contract start adds result 9022 against
            ' Contract Start Date, and ContractEndDt plays no part.
            If Me.ContractStartDt.HasValue Then
                If Me.AuthorizationDt.Value.Date > Me.ContractStartDt.Value.Date Then
                    results.AddResult( _
                        New WICValidationResult( _
                            New List(Of String)() From {"Contract Start Date", _
                                                        "Current Authorization Date"}, _
                            "9022", _
                            Me, _
                            "Contract Start Date", _
                            Nothing, _
                            Nothing))
                End If
            End If
        End If

        ' An end date with no start date adds 9001 against Contract Start Date.
        If Me.ContractEndDt.HasValue Then
            If Not Me.ContractStartDt.HasValue Then
                results.AddResult( _
                    New WICValidationResult( _
                        New List(Of String)() From {"Contract Start Date"}, _
                        "9001", _
                        Me, _
                        "Contract Start Date", _
                        Nothing, _
                        Nothing))
            End If
        End If

        ' The mirror case, a start date with no end date, adds 9001 against Contract End Date, so
        ' setting exactly one contract date always yields one 9001 and setting neither yields
        ' nothing.
        If Me.ContractStartDt.HasValue Then
            If Not Me.ContractEndDt.HasValue Then
                results.AddResult( _
                    New WICValidationResult( _
                        New List(Of String)() From {"Contract End Date"}, _
                        "9001", _
                        Me, _
                        "Contract End Date", _
                        Nothing, _
                        Nothing))
            End If
        End If

        ' A start date later than the end date adds 9022 against Contract End Date; equal dates
        ' pass. The checks are independent, so one call can add several results: authorization
        ' after start together with start after end adds two 9022 results.
        If Me.ContractStartDt.HasValue Then
            If Me.ContractEndDt.HasValue Then
                If Me.ContractStartDt.Value.Date > Me.ContractEndDt.Value.Date Then
                    results.AddResult( _
                        New WICValidationResult( _
                            New List(Of String)() From {"Contract End Date", _
                                                        "Contract Start Date"}, _
                            "9022", _
                            Me, _
                            "Contract End Date", _
                            Nothing, _
                            Nothing))
                End If
            End If
        End If
    End Sub
#End Region

#Region "Database-Driven Code"
    ''' <summary>
    ''' Leaves ID as Guid.Empty, dates at their defaults and every list empty; CloneMe relies on
    ''' this and then fills the values itself.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region "Primitive Properties"

    ''' <summary>
    ''' Because Guid is a value type, children built in SetDefaultValues received a copy of ID, so
    ''' changing ID later does not reach them through this class.
    ''' </summary>
    Public Overridable Property ID As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property
    Private _ID As System.Guid

    ''' <summary>
    ''' Set from parentGuid in SetDefaultValues.
    ''' </summary>
    Public Overridable Property Vend_ID As System.Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As System.Guid)
            _Vend_ID = value
        End Set
    End Property
    Private _Vend_ID As System.Guid

    Public Overridable Property RecordedDt As System.DateTime
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As System.DateTime)
            _RecordedDt = value
        End Set
    End Property
    Private _RecordedDt As System.DateTime

    ''' <summary>
    ''' Read by HasCriteriaException and IsExplicitDoNotAuthorize; the trimmed value decides both.
    ''' </summary>
    Public Overridable Property SelectionExceptionCd As String
        Get
            Return _SelectionExceptionCd
        End Get
        Set(ByVal value As String)
            _SelectionExceptionCd = value
        End Set
    End Property
    Private _SelectionExceptionCd As String

    Public Overridable Property SelectionComment As String
        Get
            Return _SelectionComment
        End Get
        Set(ByVal value As String)
            _SelectionComment = value
        End Set
    End Property
    Private _SelectionComment As String

    ''' <summary>
    ''' Null here makes HasNoIneligibilityDate True.
    ''' </summary>
    Public Overridable Property IneligibleDt As System.Nullable(Of System.DateTime)
        Get
            Return _IneligibleDt
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            _IneligibleDt = value
        End Set
    End Property
    Private _IneligibleDt As System.Nullable(Of System.DateTime)

    ''' <summary>
    ''' Read by HasLimiterException.
    ''' </summary>
    Public Overridable Property LimitingExceptionCd As String
        Get
            Return _LimitingExceptionCd
        End Get
        Set(ByVal value As String)
            _LimitingExceptionCd = value
        End Set
    End Property
    Private _LimitingExceptionCd As String

    Public Overridable Property LimitingComment As String
        Get
            Return _LimitingComment
        End Get
        Set(ByVal value As String)
            _LimitingComment = value
        End Set
    End Property
    Private _LimitingComment As String

    Public Overridable Property PriceSurveyDt As System.Nullable(Of System.DateTime)
        Get
            Return _PriceSurveyDt
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            _PriceSurveyDt = value
        End Set
    End Property
    Private _PriceSurveyDt As System.Nullable(Of System.DateTime)

    Public Overridable Property InsertStfpID As System.Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As System.Guid)
            _InsertStfpID = value
        End Set
    End Property
    Private _InsertStfpID As System.Guid

    Public Overridable Property InsertDt As System.DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As System.DateTime)
            _InsertDt = value
        End Set
    End Property
    Private _InsertDt As System.DateTime

    Public Overridable Property ModifyStfpID As System.Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As System.Guid)
            _ModifyStfpID = value
        End Set
    End Property
    Private _ModifyStfpID As System.Guid

    Public Overridable Property ModifyDt As System.DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As System.DateTime)
            _ModifyDt = value
        End Set
    End Property
    Private _ModifyDt As System.DateTime

    ''' <summary>
    ''' ContractStartDt, ContractEndDt and AuthorizationDt are the three values checked by Validate.
    ''' </summary>
    Public Overridable Property ContractStartDt As System.Nullable(Of System.DateTime)
        Get
            Return _ContractStartDt
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            _ContractStartDt = value
        End Set
    End Property
    Private _ContractStartDt As System.Nullable(Of System.DateTime)

    Public Overridable Property ContractEndDt As System.Nullable(Of System.DateTime)
        Get
            Return _ContractEndDt
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            _ContractEndDt = value
        End Set
    End Property
    Private _ContractEndDt As System.Nullable(Of System.DateTime)

    Public Overridable Property AuthorizationDt As System.Nullable(Of System.DateTime)
        Get
            Return _AuthorizationDt
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            _AuthorizationDt = value
        End Set
    End Property
    Private _AuthorizationDt As System.Nullable(Of System.DateTime)

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Each live list has a matching Deleted list, and all start as empty lists, so they are not
    ''' Nothing unless assigned. CheckIfSaveNeeded, RemoveUnchanged and CloneMe read the
    ''' auto-property backing fields (named with a leading underscore) directly, so an override of
    ''' these Overridable properties is not seen by those methods.
    ''' </summary>
    Public Overridable Property cSelectionCriteriaChecklistList As ClientList(Of cSelectionCriteriaChecklist) = New ClientList(Of cSelectionCriteriaChecklist)
    Public Overridable Property cSelectionCriteriaChecklistDeletedList As ClientList(Of cSelectionCriteriaChecklist) = New ClientList(Of cSelectionCriteriaChecklist)

    Public Overridable Property cVendorIneligibleReasonList As ClientList(Of cVendorIneligibleReason) = New ClientList(Of cVendorIneligibleReason)
    Public Overridable Property cVendorIneligibleReasonDeletedList As ClientList(Of cVendorIneligibleReason) = New ClientList(Of cVendorIneligibleReason)

    Public Overridable Property cApplicationMilestoneList As ClientList(Of cApplicationMilestone) = New ClientList(Of cApplicationMilestone)
    Public Overridable Property cApplicationMilestoneDeletedList As ClientList(Of cApplicationMilestone) = New ClientList(Of cApplicationMilestone)

    Public Overridable Property cLimitingCriteriaChecklistList As ClientList(Of cLimitingCriteriaChecklist) = New ClientList(Of cLimitingCriteriaChecklist)
    Public Overridable Property cLimitingCriteriaChecklistDeletedList As ClientList(Of cLimitingCriteriaChecklist) = New ClientList(Of cLimitingCriteriaChecklist)

#End Region

#Region "Save/Remove Unchanged"

    ''' <summary>
    ''' Returns True if this object is new or changed, if any child in the four live lists reports
    ''' that it needs saving, or if any deleted list holds an item. Once the result is True the
    ''' remaining child loops are skipped. Items in the deleted lists are counted but never asked
    ''' themselves. Example: an unchanged application with unchanged children and one milestone in
    ''' its deleted list returns True.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim retVal As Boolean = isNew OrElse isChanged

        If retVal = False Then
            For Each cSelectionCriteriaChecklist In _cSelectionCriteriaChecklistList
                retVal = cSelectionCriteriaChecklist.CheckIfSaveNeeded
                If retVal Then
                    Exit For
                End If
            Next
        End If
        ' A pending deletion alone is enough to require a save, even when no live child changed.
        retVal = retVal OrElse _cSelectionCriteriaChecklistDeletedList.Count > 0

        If retVal = False Then
            For Each cVendorIneligibleReason In _cVendorIneligibleReasonList
                retVal = cVendorIneligibleReason.CheckIfSaveNeeded
                If retVal Then
                    Exit For
                End If
            Next
        End If
        retVal = retVal OrElse _cVendorIneligibleReasonDeletedList.Count > 0

        If retVal = False Then
            For Each cApplicationMilestone In _cApplicationMilestoneList
                retVal = cApplicationMilestone.CheckIfSaveNeeded
                If retVal Then
                    Exit For
                End If
            Next
        End If
        retVal = retVal OrElse _cApplicationMilestoneDeletedList.Count > 0

        If retVal = False Then
            For Each cLimitingCriteriaChecklist In _cLimitingCriteriaChecklistList
                retVal = cLimitingCriteriaChecklist.CheckIfSaveNeeded
                If retVal Then
                    Exit For
                End If
            Next
        End If
        retVal = retVal OrElse _cLimitingCriteriaChecklistDeletedList.Count > 0

        Return retVal
    End Function

    ''' <summary>
    ''' Removes every live child whose own RemoveUnchanged reports True, and drops deleted-list
    ''' items that are flagged new. It returns True only when this object is neither new nor
    ''' changed, every live child was removed, and every deleted list ended empty.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Dim retVal As Boolean = Not (isNew OrElse isChanged)

        Dim i As Integer = 0
        ' The index advances only when an item is kept, because RemoveAt shifts the following
        ' items down. Example with [A unchanged, B changed]: at i=0 A is removed and B moves to 0;
        ' B is kept, i becomes 1 and the result becomes False, leaving [B].
        Do While i <= _cSelectionCriteriaChecklistList.Count - 1
            If _cSelectionCriteriaChecklistList.Item(i).RemoveUnchanged Then
                _cSelectionCriteriaChecklistList.RemoveAt(i)
            Else
                i += 1
                retVal = False
            End If
        Loop
        i = 0
        Do While i <= _cSelectionCriteriaChecklistDeletedList.Count - 1
            ' A deleted item that is still flagged new is dropped; any other deleted item stays
            ' and keeps the result False.
            If _cSelectionCriteriaChecklistDeletedList.Item(i).isNew Then
                _cSelectionCriteriaChecklistDeletedList.RemoveAt(i)
            Else
                i += 1
                retVal = False
            End If
        Loop

        i = 0
        Do While i <= _cVendorIneligibleReasonList.Count - 1
            If _cVendorIneligibleReasonList.Item(i).RemoveUnchanged Then
                _cVendorIneligibleReasonList.RemoveAt(i)
            Else
                i += 1
                retVal = False
            End If
        Loop
        i = 0
        Do While i <= _cVendorIneligibleReasonDeletedList.Count - 1
            If _cVendorIneligibleReasonDeletedList.Item(i).isNew Then
                _cVendorIneligibleReasonDeletedList.RemoveAt(i)
            Else
                i += 1
                retVal = False
            End If
        Loop

        i = 0
        Do While i <= _cApplicationMilestoneList.Count - 1
            If _cApplicationMilestoneList.Item(i).RemoveUnchanged Then
                _cApplicationMilestoneList.RemoveAt(i)
            Else
                i += 1
                retVal = False
            End If
        Loop
        i = 0
        Do While i <= _cApplicationMilestoneDeletedList.Count - 1
            If _cApplicationMilestoneDeletedList.Item(i).isNew Then
                _cApplicationMilestoneDeletedList.RemoveAt(i)
            Else
                i += 1
                retVal = False
            End If
        Loop

        i = 0
        Do While i <= _cLimitingCriteriaChecklistList.Count - 1
            If _cLimitingCriteriaChecklistList.Item(i).RemoveUnchanged Then
                _cLimitingCriteriaChecklistList.RemoveAt(i)
            Else
                i += 1
                retVal = False
            End If
        Loop
        i = 0
        Do While i <= _cLimitingCriteriaChecklistDeletedList.Count - 1
            If _cLimitingCriteriaChecklistDeletedList.Item(i).isNew Then
                _cLimitingCriteriaChecklistDeletedList.RemoveAt(i)
            Else
                i += 1
                retVal = False
            End If
        Loop

        Return retVal
    End Function
#End Region

#Region "Clone"

    ''' <summary>
    ''' Clones this object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Auto Generated</remarks>
    Public Overridable Function CloneMe() As cVendorApplication
        ' Copies the sixteen stored values through the setters, including ID, so the copy shares
        ' this object's key. It adds a CloneMe copy of every child in the four live lists. The
        ' deleted lists, InitialAuthorizationDt, WasActiveAnyTime and the LastModified properties
        ' are not carried over, and this code sets no new or changed state on the copy.
        Dim aNewObject As cVendorApplication = New cVendorApplication
        aNewObject.ID = Me._ID
        aNewObject.Vend_ID = Me._Vend_ID
        aNewObject.RecordedDt = Me._RecordedDt
        aNewObject.SelectionExceptionCd = Me._SelectionExceptionCd
        aNewObject.SelectionComment = Me._SelectionComment
        aNewObject.IneligibleDt = Me._IneligibleDt
        aNewObject.LimitingExceptionCd = Me._LimitingExceptionCd
        aNewObject.LimitingComment = Me._LimitingComment
        aNewObject.PriceSurveyDt = Me._PriceSurveyDt
        aNewObject.InsertStfpID = Me._InsertStfpID
        aNewObject.InsertDt = Me._InsertDt
        aNewObject.ModifyStfpID = Me._ModifyStfpID
        aNewObject.ModifyDt = Me._ModifyDt
        aNewObject.ContractStartDt = Me._ContractStartDt
        aNewObject.ContractEndDt = Me._ContractEndDt
        aNewObject.AuthorizationDt = Me._AuthorizationDt

        ' Children are cloned in list order, so the copy keeps the same child ordering as this
        ' object.
        For Each child As cSelectionCriteriaChecklist In _cSelectionCriteriaChecklistList
            aNewObject.cSelectionCriteriaChecklistList.Add(child.CloneMe)
        Next

        For Each child As cVendorIneligibleReason In _cVendorIneligibleReasonList
            aNewObject.cVendorIneligibleReasonList.Add(child.CloneMe)
        Next

        For Each child As cApplicationMilestone In _cApplicationMilestoneList
            aNewObject.cApplicationMilestoneList.Add(child.CloneMe)
        Next

        For Each child As cLimitingCriteriaChecklist In _cLimitingCriteriaChecklistList
            aNewObject.cLimitingCriteriaChecklistList.Add(child.CloneMe)
        Next

        Return aNewObject

    End Function

#End Region

#End Region

End Class
