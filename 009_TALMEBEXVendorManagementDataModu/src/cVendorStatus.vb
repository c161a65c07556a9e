' Represents one vendor status record: a status code with its change reason and dates, plus child
' lists of terminations and status appeals. Each child kind has a live list and a deleted list,
' and the save, prune and clone methods walk these lists so a caller can treat the status and its
' children as one unit. CheckIfSaveNeeded looks for any pending work, RemoveUnchanged discards
' untouched children and reports whether the whole status can go, and CloneMe deep-copies the live
' children. Validate requires a status code and, once a status is chosen, a change reason.
Imports MIL = TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions


<Serializable(), HasSelfValidation()> Public Class cVendorStatus
    Inherits MIL.cWICBusinessObject

    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _VendorStatusCd As String
    Private _StatusChgReasonCd As String
    Private _RecordedDt As Date
    Private _AppealedIneligIn As Boolean
    Private _DisqualificationEndDt As Nullable(Of Date)
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date
    Private _Comments As String
    Private _ParticipantAccessReasonCd As String
    Private _AssessedForPartAccessIn As Nullable(Of Boolean)
    Private _OtherTerminationReason As String

    ''' <summary>
    ''' All four lists are created at declaration, so even the parameterless constructor leaves them
    ''' non-null; they can only become Nothing through their setters.
    ''' </summary>
    Private _cVendorTerminationList As MIL.ClientList(Of cVendorTermination) = New MIL.ClientList(Of cVendorTermination)
    ''' <summary>
    ''' The deleted lists are kept apart from the live ones. A non-empty deleted list makes
    ''' CheckIfSaveNeeded return True, and RemoveUnchanged keeps any entry in it that is not new.
    ''' </summary>
    Private _cVendorTerminationDeletedList As MIL.ClientList(Of cVendorTermination) = New MIL.ClientList(Of cVendorTermination)
    Private _cVendorStatusAppealList As MIL.ClientList(Of cVendorStatusAppeal) = New MIL.ClientList(Of cVendorStatusAppeal)
    Private _cVendorStatusAppealDeletedList As MIL.ClientList(Of cVendorStatusAppeal) = New MIL.ClientList(Of cVendorStatusAppeal)

    ''' <summary>
    ''' For a new status this sets the key, insert stamps and modify stamps, then defaults that link
    ''' the vendor and blank both codes. With isNew False nothing is assigned.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            Me.SetDefaultValues(parentGuid)
        End If

    End Sub

    ''' <summary>
    ''' The chained constructor blanks both codes, so the assignments that follow replace them. A
    ''' status built this way starts with code P and reason CV, which passes Validate.
    ''' </summary>
    Public Sub New(ByVal parentGuid As Guid)
        Me.New(True, parentGuid)
        Me.VendorStatusCd = "P"
        Me.StatusChgReasonCd = "CV"
        Me.AppealedIneligIn = False
    End Sub

    ''' <summary>
    ''' Compares the status code with "A" through the EqualsMe extension.
    ''' </summary>
    Friend Function IsActive() As Boolean

        Return Me.VendorStatusCd.EqualsMe("A")

    End Function

    ''' <summary>
    ''' The codes are set to blank strings, not Nothing. Validate treats both alike through
    ''' IsNullOrEmpty, so a new status fails the Vendor Status rule until a code is chosen.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Vend_ID = parentGuid
        RecordedDt = DateTime.Now
        StatusChgReasonCd = String.Empty
        VendorStatusCd = String.Empty

    End Sub
    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub
    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub
    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' Same conversion as in cVendorSales: MM/dd/yyyy going out, culture-based parsing coming in,
    ''' and DateTime.MinValue for text that does not parse.
    ''' </summary>
    Public Property DisplayDate() As String
        Get
            Return RecordedDt.ToString("MM/dd/yyyy")

        End Get
        Set(ByVal value As String)
            Dim recordday As Date
            If Date.TryParse(value, recordday) Then
                Me.RecordedDt = recordday
            Else
                Me.RecordedDt = DateTime.MinValue

            End If

        End Set
    End Property

    ''' <summary>
    ''' The two rules exclude each other. An empty status reports only Vendor Status (9001), and a
    ''' set status with an empty reason reports only Reason for Status Change (9001), e.g. status A
    ''' with reason "" gives one result.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)

        'Vendor Status is a required field
        If (String.IsNullOrEmpty(VendorStatusCd)) Then
            Dim lFieldNames As New List(Of String)
            lFieldNames.Add("Vendor Status")
            results.AddResult(New MIL.WICValidationResult(lFieldNames, "9001", Me, "Vendor Status", Nothing, Nothing))

        End If
        'Reason for Status Change is a required field based on Vendor Status
        If (Not String.IsNullOrEmpty(VendorStatusCd)) AndAlso (String.IsNullOrEmpty(StatusChgReasonCd)) Then
            Dim lFieldNames As New List(Of String)
            lFieldNames.Add("Reason for Status Change")
            results.AddResult(New MIL.WICValidationResult(lFieldNames, "9001", Me, "Reason for Status Change", Nothing, Nothing))

        End If

    End Sub

    Public Sub New()
    End Sub

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid)
            _Vend_ID = value
        End Set
    End Property

    Public Overridable Property VendorStatusCd() As String
        Get
            Return _VendorStatusCd
        End Get
        Set(ByVal value As String)
            _VendorStatusCd = value
        End Set
    End Property

    Public Overridable Property StatusChgReasonCd() As String
        Get
            Return _StatusChgReasonCd
        End Get
        Set(ByVal value As String)
            _StatusChgReasonCd = value
        End Set
    End Property

    Public Overridable Property RecordedDt() As Date
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As Date)
            _RecordedDt = value
        End Set
    End Property

    Public Overridable Property AppealedIneligIn() As Boolean
        Get
            Return _AppealedIneligIn
        End Get
        Set(ByVal value As Boolean)
            _AppealedIneligIn = value
        End Set
    End Property

    Public Overridable Property DisqualificationEndDt() As Nullable(Of Date)
        Get
            Return _DisqualificationEndDt
        End Get
        Set(ByVal value As Nullable(Of Date))
            _DisqualificationEndDt = value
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

    ''' <summary>
    ''' The participant access reason recorded with the status.
    ''' </summary>
    Public Overridable Property ParticipantAccessReasonCd() As String
        Get
            Return _ParticipantAccessReasonCd
        End Get
        Set(ByVal value As String)
            _ParticipantAccessReasonCd = value
        End Set
    End Property

    ''' <summary>
    ''' Whether participant access was assessed; Nothing when not answered.
    ''' </summary>
    Public Overridable Property AssessedForPartAccessIn() As Nullable(Of Boolean)
        Get
            Return _AssessedForPartAccessIn
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _AssessedForPartAccessIn = value
        End Set
    End Property

    ''' <summary>
    ''' Free text for a termination reason not in the code list.
    ''' </summary>
    Public Overridable Property OtherTerminationReason() As String
        Get
            Return _OtherTerminationReason
        End Get
        Set(ByVal value As String)
            _OtherTerminationReason = value
        End Set
    End Property

    ''' <summary>
    ''' The setters replace the whole list. The save, prune and clone methods read the backing
    ''' fields, so a list assigned here is the one they walk.
    ''' </summary>
    Public Overridable Property cVendorTerminationList() As MIL.ClientList(Of cVendorTermination)
        Get
            Return _cVendorTerminationList
        End Get
        Set(ByVal value As MIL.ClientList(Of cVendorTermination))
            _cVendorTerminationList = value
        End Set
    End Property

    Public Overridable Property cVendorTerminationDeletedList() As MIL.ClientList(Of cVendorTermination)
        Get
            Return _cVendorTerminationDeletedList
        End Get
        Set(ByVal value As MIL.ClientList(Of cVendorTermination))
            _cVendorTerminationDeletedList = value
        End Set
    End Property

    Public Overridable Property cVendorStatusAppealList() As MIL.ClientList(Of cVendorStatusAppeal)
        Get
            Return _cVendorStatusAppealList
        End Get
        Set(ByVal value As MIL.ClientList(Of cVendorStatusAppeal))
            _cVendorStatusAppealList = value
        End Set
    End Property

    Public Overridable Property cVendorStatusAppealDeletedList() As MIL.ClientList(Of cVendorStatusAppeal)
        Get
            Return _cVendorStatusAppealDeletedList
        End Get
        Set(ByVal value As MIL.ClientList(Of cVendorStatusAppeal))
            _cVendorStatusAppealDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' Stops at the first sign of pending work, checked in this order: the status's own flags, a
    ''' live termination needing a save, any deleted termination, then the same two checks for
    ''' appeals. Example: an unchanged status with unchanged children but one entry in the appeal
    ''' deleted list returns True.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim saveNeeded As Boolean = MyBase.isNew OrElse MyBase.isChanged
        If Not saveNeeded Then
            ' The loop overwrites the variable on each pass but exits as soon as it turns True, so
            ' a True result is never lost.
            For Each termination As cVendorTermination In _cVendorTerminationList
                saveNeeded = termination.CheckIfSaveNeeded()
                If saveNeeded Then
                    Exit For
                End If
            Next
        End If
        ' Any entry in a deleted list counts as pending work, whatever its own flags say.
        saveNeeded = saveNeeded OrElse _cVendorTerminationDeletedList.Count > 0
        If Not saveNeeded Then
            For Each appeal As cVendorStatusAppeal In _cVendorStatusAppealList
                saveNeeded = appeal.CheckIfSaveNeeded()
                If saveNeeded Then
                    Exit For
                End If
            Next
        End If
        saveNeeded = saveNeeded OrElse _cVendorStatusAppealDeletedList.Count > 0
        Return saveNeeded
    End Function

    ''' <summary>
    ''' Prunes children even when the status itself is new or changed. Returns True only if the
    ''' status is unchanged and all four lists end up empty.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Dim canRemove As Boolean = Not (MyBase.isNew OrElse MyBase.isChanged)
        Dim terminationIndex As Integer = 0
        ' The index advances only when a child is kept, because RemoveAt shifts the next child
        ' into the current slot. Example: three unchanged terminations are each removed at index
        ' 0, and the loop ends with the list empty.
        Do While terminationIndex <= _cVendorTerminationList.Count - 1
            If _cVendorTerminationList(terminationIndex).RemoveUnchanged() Then
                Dim termination As cVendorTermination = _cVendorTerminationList(terminationIndex)
                _cVendorTerminationList.RemoveAt(terminationIndex)
                ' Removed children are disposed at once, so any reference held elsewhere then
                ' points at a disposed object.
                termination.Dispose()
            Else
                terminationIndex += 1
                canRemove = False
            End If
        Loop
        terminationIndex = 0
        ' In the deleted lists, only children still marked new are dropped. Any other entry stays
        ' for the save and blocks removal of the status.
        Do While terminationIndex <= _cVendorTerminationDeletedList.Count - 1
            If _cVendorTerminationDeletedList(terminationIndex).isNew Then
                Dim termination As cVendorTermination = _cVendorTerminationDeletedList(terminationIndex)
                _cVendorTerminationDeletedList.RemoveAt(terminationIndex)
                termination.Dispose()
            Else
                terminationIndex += 1
                canRemove = False
            End If
        Loop
        Dim appealIndex As Integer = 0
        Do While appealIndex <= _cVendorStatusAppealList.Count - 1
            If _cVendorStatusAppealList(appealIndex).RemoveUnchanged() Then
                Dim appeal As cVendorStatusAppeal = _cVendorStatusAppealList(appealIndex)
                _cVendorStatusAppealList.RemoveAt(appealIndex)
                appeal.Dispose()
            Else
                appealIndex += 1
                canRemove = False
            End If
        Loop
        appealIndex = 0
        Do While appealIndex <= _cVendorStatusAppealDeletedList.Count - 1
            If _cVendorStatusAppealDeletedList(appealIndex).isNew Then
                Dim appeal As cVendorStatusAppeal = _cVendorStatusAppealDeletedList(appealIndex)
                _cVendorStatusAppealDeletedList.RemoveAt(appealIndex)
                appeal.Dispose()
            Else
                appealIndex += 1
                canRemove = False
            End If
        Loop
        ' Example: an unchanged status with two unchanged terminations and one deleted appeal that
        ' is not new removes both terminations, keeps the appeal and returns False.
        Return canRemove
    End Function

    ''' <summary>
    ''' Copies the scalar fields and deep-copies live terminations and appeals through their own
    ''' CloneMe methods. The deleted lists are not copied, so the clone starts with both empty and
    ''' its CheckIfSaveNeeded does not see the source's pending deletions.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorStatus
        Dim clone As New cVendorStatus()
        clone.ID = _ID
        clone.Vend_ID = _Vend_ID
        clone.VendorStatusCd = _VendorStatusCd
        clone.StatusChgReasonCd = _StatusChgReasonCd
        clone.RecordedDt = _RecordedDt
        clone.AppealedIneligIn = _AppealedIneligIn
        clone.DisqualificationEndDt = _DisqualificationEndDt
        clone.InsertStfpID = _InsertStfpID
        clone.InsertDt = _InsertDt
        clone.ModifyStfpID = _ModifyStfpID
        clone.ModifyDt = _ModifyDt
        clone.Comments = _Comments
        clone.ParticipantAccessReasonCd = _ParticipantAccessReasonCd
        clone.AssessedForPartAccessIn = _AssessedForPartAccessIn
        clone.OtherTerminationReason = _OtherTerminationReason
        Dim termination As cVendorTermination
        For Each termination In _cVendorTerminationList
            clone.cVendorTerminationList.Add(termination.CloneMe())
        Next
        For Each appeal As cVendorStatusAppeal In _cVendorStatusAppealList
            clone.cVendorStatusAppealList.Add(appeal.CloneMe())
        Next
        Return clone
    End Function

End Class
