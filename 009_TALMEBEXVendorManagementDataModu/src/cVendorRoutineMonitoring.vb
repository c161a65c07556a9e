' Holds one routine monitoring record for a vendor together with four child collections: actions,
' checklist items, violations and buy transactions. Each collection is paired with a second list
' that holds removed children. The three-argument constructor builds a new record: it stamps a
' fresh key and audit fields, links the record to its vendor and adds one checklist child for each
' supplied code. CheckIfSaveNeeded and RemoveUnchanged walk the same four pairs of lists; the
' first asks whether anything in the tree still needs saving, and the second prunes whatever does
' not. CloneMe copies the record with its live children, and DisplayDate exposes RecordedDt as
' text.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities

<Serializable(), _
HasSelfValidation()> _
Public Class cVendorRoutineMonitoring
    Inherits cWICBusinessObject

#Region "  Properties  "

    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _RecordedDt As Date
    ''' <summary>
    ''' Three-state flag: neither constructor assigns it, so it stays Nothing until a caller sets
    ''' True or False.
    ''' </summary>
    Private _ComplianceIn As Nullable(Of Boolean)
    Private _Comments As String
    ''' <summary>
    ''' Primary key; DisplayDate treats Guid.Empty here as meaning there is no date to show.
    ''' </summary>
    Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property
    Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal Value As Guid)
            _Vend_ID = Value
        End Set
    End Property
    Overridable Property RecordedDt() As Date
        Get
            Return _RecordedDt
        End Get
        Set(ByVal Value As Date)
            _RecordedDt = Value
        End Set
    End Property
    Overridable Property ComplianceIn() As Nullable(Of Boolean)
        Get
            Return _ComplianceIn
        End Get
        Set(ByVal Value As Nullable(Of Boolean))
            _ComplianceIn = Value
        End Set
    End Property
    Overridable Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal Value As String)
            _Comments = Value
        End Set
    End Property
    ''' <summary>
    ''' Audit stamps: for a new record both staff IDs get random Guids and both dates get the local
    ''' time at construction.
    ''' </summary>
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date
    Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property
    Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As Date)
            _InsertDt = Value
        End Set
    End Property
    Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property
    Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As Date)
            _ModifyDt = Value
        End Set
    End Property

    ''' <summary>
    ''' Live action children; CloneMe copies them, and RemoveUnchanged prunes each entry whose own
    ''' RemoveUnchanged returns True.
    ''' </summary>
    Private _cRoutineMonitoringActionList As New ClientList(Of cRoutineMonitoringAction)
    Overridable Property cRoutineMonitoringActionList() As ClientList(Of cRoutineMonitoringAction)
        Get
            Return _cRoutineMonitoringActionList
        End Get
        Set(ByVal value As ClientList(Of cRoutineMonitoringAction))
            _cRoutineMonitoringActionList = value
        End Set
    End Property

    ''' <summary>
    ''' Companion list to the live actions: a non-empty count alone makes CheckIfSaveNeeded return
    ''' True, and RemoveUnchanged keeps only the entries that are not new. The checklist, violation
    ''' and buy transaction pairs below follow the same pattern.
    ''' </summary>
    Private _cRoutineMonitoringActionDeletedList As New ClientList(Of cRoutineMonitoringAction)
    Overridable Property cRoutineMonitoringActionDeletedList() As ClientList(Of cRoutineMonitoringAction)
        Get
            Return _cRoutineMonitoringActionDeletedList
        End Get
        Set(ByVal value As ClientList(Of cRoutineMonitoringAction))
            _cRoutineMonitoringActionDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' Checklist children; for a new record they are seeded from codes and sorted by SortOrder.
    ''' </summary>
    Private _cRoutineMonitoringChecklistList As New ClientList(Of cRoutineMonitoringChecklist)
    Overridable Property cRoutineMonitoringChecklistList() As ClientList(Of cRoutineMonitoringChecklist)
        Get
            Return _cRoutineMonitoringChecklistList
        End Get
        Set(ByVal value As ClientList(Of cRoutineMonitoringChecklist))
            _cRoutineMonitoringChecklistList = value
        End Set
    End Property

    Private _cRoutineMonitoringChecklistDeletedList As New ClientList(Of cRoutineMonitoringChecklist)
    Overridable Property cRoutineMonitoringChecklistDeletedList() As ClientList(Of cRoutineMonitoringChecklist)
        Get
            Return _cRoutineMonitoringChecklistDeletedList
        End Get
        Set(ByVal value As ClientList(Of cRoutineMonitoringChecklist))
            _cRoutineMonitoringChecklistDeletedList = value
        End Set
    End Property

    Private _cRoutineMonitoringViolationList As New ClientList(Of cRoutineMonitoringViolation)
    Overridable Property cRoutineMonitoringViolationList() As ClientList(Of cRoutineMonitoringViolation)
        Get
            Return _cRoutineMonitoringViolationList
        End Get
        Set(ByVal value As ClientList(Of cRoutineMonitoringViolation))
            _cRoutineMonitoringViolationList = value
        End Set
    End Property

    Private _cRoutineMonitoringViolationDeletedList As New ClientList(Of cRoutineMonitoringViolation)
    Overridable Property cRoutineMonitoringViolationDeletedList() As ClientList(Of cRoutineMonitoringViolation)
        Get
            Return _cRoutineMonitoringViolationDeletedList
        End Get
        Set(ByVal value As ClientList(Of cRoutineMonitoringViolation))
            _cRoutineMonitoringViolationDeletedList = value
        End Set
    End Property

    Private _cRoutineMonitoringBuyTransactionList As New ClientList(Of cRoutineMonitoringBuyTransaction)
    Overridable Property cRoutineMonitoringBuyTransactionList() As ClientList(Of cRoutineMonitoringBuyTransaction)
        Get
            Return _cRoutineMonitoringBuyTransactionList
        End Get
        Set(ByVal value As ClientList(Of cRoutineMonitoringBuyTransaction))
            _cRoutineMonitoringBuyTransactionList = value
        End Set
    End Property

    Private _cRoutineMonitoringBuyTransactionDeletedList As New ClientList(Of cRoutineMonitoringBuyTransaction)
    Overridable Property cRoutineMonitoringBuyTransactionDeletedList() As ClientList(Of cRoutineMonitoringBuyTransaction)
        Get
            Return _cRoutineMonitoringBuyTransactionDeletedList
        End Get
        Set(ByVal value As ClientList(Of cRoutineMonitoringBuyTransaction))
            _cRoutineMonitoringBuyTransactionDeletedList = value
        End Set
    End Property




#End Region

#Region "  Methods  "

    ''' <summary>
    ''' Returns True when this record is new or changed, when any live child reports that it needs
    ''' saving, or when any deleted list is non-empty. Each child loop runs only while Save is still
    ''' False and stops at the first True, and the OrElse after each loop keeps an earlier True, so
    ''' the first hit skips all later child checks.
    ''' </summary>
    Overridable Function CheckIfSaveNeeded() As Boolean

        Dim Save As Boolean = Me.isNew OrElse Me.isChanged

        If Not Save Then
            For Each obj As cRoutineMonitoringAction In _cRoutineMonitoringActionList
                Save = obj.CheckIfSaveNeeded
                If Save Then Exit For
            Next
        End If
        ' This is checked after the loop so that a pending deletion forces a save even when every
        ' live child is unchanged.
        Save = Save OrElse _cRoutineMonitoringActionDeletedList.Count > 0

        If Not Save Then
            For Each obj As cRoutineMonitoringChecklist In _cRoutineMonitoringChecklistList
                Save = obj.CheckIfSaveNeeded
                If Save Then Exit For
            Next
        End If
        Save = Save OrElse _cRoutineMonitoringChecklistDeletedList.Count > 0

        If Not Save Then
            For Each obj As cRoutineMonitoringViolation In _cRoutineMonitoringViolationList
                Save = obj.CheckIfSaveNeeded
                If Save Then Exit For
            Next
        End If
        Save = Save OrElse _cRoutineMonitoringViolationDeletedList.Count > 0

        If Not Save Then
            For Each obj As cRoutineMonitoringBuyTransaction In _cRoutineMonitoringBuyTransactionList
                Save = obj.CheckIfSaveNeeded
                If Save Then Exit For
            Next
        End If
        Save = Save OrElse _cRoutineMonitoringBuyTransactionDeletedList.Count > 0

        Return Save

    End Function

    ''' <summary>
    ''' Prunes unchanged children and reports whether this record itself can be dropped. The result
    ''' is True only when the record is neither new nor changed and every live and deleted list ends
    ''' up empty. Each removed object is disposed after it leaves its list, so callers must not keep
    ''' references to pruned children.
    ''' </summary>
    Overridable Function RemoveUnchanged() As Boolean

        Dim Remove As Boolean = Not Me.isNew AndAlso Not Me.isChanged

        Dim i As Integer = 0
        ' The index advances only when an item is kept, because RemoveAt shifts the next item into
        ' slot i. Example: children A, B, C, where A and C report unchanged. A is removed at 0 and
        ' B moves to 0. B is kept, so i becomes 1 and Remove becomes False. C, now at 1, is
        ' removed, which leaves only B.
        Do While i < _cRoutineMonitoringActionList.Count
            If _cRoutineMonitoringActionList(i).RemoveUnchanged() Then
                Dim obj As cRoutineMonitoringAction = _cRoutineMonitoringActionList(i)
                _cRoutineMonitoringActionList.RemoveAt(i)
                obj.Dispose()
            Else
                i += 1
                Remove = False
            End If
        Loop

        i = 0
        ' In a deleted list the test is isNew rather than RemoveUnchanged: a new entry was never
        ' stored, so there is nothing to delete and it is discarded. Any other entry is kept and
        ' stops this record from being dropped.
        Do While i < _cRoutineMonitoringActionDeletedList.Count
            If _cRoutineMonitoringActionDeletedList(i).isNew Then
                Dim obj As cRoutineMonitoringAction = _cRoutineMonitoringActionDeletedList(i)
                _cRoutineMonitoringActionDeletedList.RemoveAt(i)
                obj.Dispose()
            Else
                i += 1
                Remove = False
            End If
        Loop

        ' The same two passes repeat for checklists, violations and buy transactions, each with
        ' its own counter.
        Dim j As Integer = 0
        Do While j < _cRoutineMonitoringChecklistList.Count
            If _cRoutineMonitoringChecklistList(j).RemoveUnchanged() Then
                Dim obj As cRoutineMonitoringChecklist = _cRoutineMonitoringChecklistList(j)
                _cRoutineMonitoringChecklistList.RemoveAt(j)
                obj.Dispose()
            Else
                j += 1
                Remove = False
            End If
        Loop

        j = 0
        Do While j < _cRoutineMonitoringChecklistDeletedList.Count
            If _cRoutineMonitoringChecklistDeletedList(j).isNew Then
                Dim obj As cRoutineMonitoringChecklist = _cRoutineMonitoringChecklistDeletedList(j)
                _cRoutineMonitoringChecklistDeletedList.RemoveAt(j)
                obj.Dispose()
            Else
                j += 1
                Remove = False
            End If
        Loop

        Dim k As Integer = 0
        Do While k < _cRoutineMonitoringViolationList.Count
            If _cRoutineMonitoringViolationList(k).RemoveUnchanged() Then
                Dim obj As cRoutineMonitoringViolation = _cRoutineMonitoringViolationList(k)
                _cRoutineMonitoringViolationList.RemoveAt(k)
                obj.Dispose()
            Else
                k += 1
                Remove = False
            End If
        Loop

        k = 0
        Do While k < _cRoutineMonitoringViolationDeletedList.Count
            If _cRoutineMonitoringViolationDeletedList(k).isNew Then
                Dim obj As cRoutineMonitoringViolation = _cRoutineMonitoringViolationDeletedList(k)
                _cRoutineMonitoringViolationDeletedList.RemoveAt(k)
                obj.Dispose()
            Else
                k += 1
                Remove = False
            End If
        Loop

        Dim l As Integer = 0
        Do While l < _cRoutineMonitoringBuyTransactionList.Count
            If _cRoutineMonitoringBuyTransactionList(l).RemoveUnchanged() Then
                Dim obj As cRoutineMonitoringBuyTransaction = _cRoutineMonitoringBuyTransactionList(l)
                _cRoutineMonitoringBuyTransactionList.RemoveAt(l)
                obj.Dispose()
            Else
                l += 1
                Remove = False
            End If
        Loop

        l = 0
        Do While l < _cRoutineMonitoringBuyTransactionDeletedList.Count
            If _cRoutineMonitoringBuyTransactionDeletedList(l).isNew Then
                Dim obj As cRoutineMonitoringBuyTransaction = _cRoutineMonitoringBuyTransactionDeletedList(l)
                _cRoutineMonitoringBuyTransactionDeletedList.RemoveAt(l)
                obj.Dispose()
            Else
                l += 1
                Remove = False
            End If
        Loop

        Return Remove

    End Function

    ''' <summary>
    ''' Builds the copy through the parameterless constructor, so no key or stamps are regenerated
    ''' and the copy keeps the same ID. Live children are cloned one by one through their own
    ''' CloneMe. The four deleted lists are not copied and stay empty, as their field initializers
    ''' leave them.
    ''' </summary>
    Overridable Function CloneMe() As cVendorRoutineMonitoring

        Dim obj As New cVendorRoutineMonitoring
        obj.ID = _ID
        obj.Vend_ID = _Vend_ID
        obj.RecordedDt = _RecordedDt
        obj.ComplianceIn = _ComplianceIn
        obj.Comments = _Comments
        obj.InsertStfpID = _InsertStfpID
        obj.InsertDt = _InsertDt
        obj.ModifyStfpID = _ModifyStfpID
        obj.ModifyDt = _ModifyDt
        For Each itm As cRoutineMonitoringAction In _cRoutineMonitoringActionList
            obj.cRoutineMonitoringActionList.Add(itm.CloneMe)
        Next
        For Each itm As cRoutineMonitoringChecklist In _cRoutineMonitoringChecklistList
            obj.cRoutineMonitoringChecklistList.Add(itm.CloneMe)
        Next
        For Each itm As cRoutineMonitoringViolation In _cRoutineMonitoringViolationList
            obj.cRoutineMonitoringViolationList.Add(itm.CloneMe)
        Next
        For Each itm As cRoutineMonitoringBuyTransaction In _cRoutineMonitoringBuyTransactionList
            obj.cRoutineMonitoringBuyTransactionList.Add(itm.CloneMe)
        Next
        Return obj

    End Function

    Public Sub New()
        ' This public sub new() must be declared. This is the constructor that will be called when this object is
        ' rehydrated by .net remoting. If this constructor is not present (declared by the developer), then the 
        ' variable values will NOT be sent to the client. 
    End Sub

    ''' <summary>
    ''' With isNew False nothing is set: every field keeps its default, and parentGuid and checklist
    ''' are ignored. With isNew True the order matters: SetKey must run before SetDefaultValues,
    ''' because each seeded checklist child receives Me.ID as its parent key and would otherwise get
    ''' Guid.Empty. A Nothing checklist throws in the For Each when isNew is True.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal checklist As ClientList(Of cCode))
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SetDefaultValues(parentGuid, checklist)
        End If
    End Sub
    
    ''' <summary>
    ''' The getter returns an empty string while ID is Guid.Empty; otherwise it returns RecordedDt
    ''' month first, with the "/" in the format replaced by the current culture's date separator.
    ''' </summary>
    Public Property DisplayDate() As String
        Get
            Dim retVal As String = String.Empty
            If Not ID.Equals(Guid.Empty) Then
                retVal = RecordedDt.ToString("MM/dd/yyyy")
            End If
            Return retVal
        End Get
        Set(ByVal value As String)
            ' Text in the display format is read month first; other text is parsed with the
            ' current culture. Text that is not a date raises FormatException,
            ' and Nothing raises ArgumentNullException. The setter does not check ID, so the
            ' value reads back empty while ID is Guid.Empty.
            Dim parsed As Date
            If DateTime.TryParseExact(value, "MM/dd/yyyy", System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.None, parsed) Then
                RecordedDt = parsed
            Else
                RecordedDt = DateTime.Parse(value)
            End If
        End Set
    End Property        

    ''' <summary>
    ''' Links the record to its vendor through parentGuid and stamps RecordedDt with the local time.
    ''' One new checklist child is added per code, in the order supplied. The list is then sorted
    ''' ascending on SortOrder, so the final order follows that property rather than the input
    ''' order. An empty checklist leaves the list empty.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal checklist As ClientList(Of cCode))

        Me.Vend_ID = parentGuid
        Me.RecordedDt = Date.Now

        For Each code As cCode In checklist
            Me.cRoutineMonitoringChecklistList.Add(New cRoutineMonitoringChecklist(True, Me.ID, code))
        Next

        Me.cRoutineMonitoringChecklistList.SortList("SortOrder", System.ComponentModel.ListSortDirection.Ascending)

    End Sub

    ''' <summary>
    ''' Gives the record a fresh random key; it is called only for new records.
    ''' </summary>
    Private Sub SetKey()
        Me.ID = Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' Each call to either stamp helper makes a new random Guid for the staff ID, so the insert and
    ''' modify staff IDs differ. The two dates come from separate Now calls and may differ slightly.
    ''' </summary>
    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid()
        Me.InsertDt = Now
    End Sub

    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid()
    End Sub


#End Region

End Class
