' Models one vendor training record with child content and delivery method records, each kept in a
' live list and a deleted list. New records get a fresh key, stamps and defaults from the keyed
' constructor, while the parameterless one leaves fields at defaults for loading.
' CheckIfSaveNeeded and RemoveUnchanged walk the same four child lists: the first reports whether
' anything must be saved, the second prunes children with nothing to save. Validate checks the
' reason and dates and reports each problem through WICValidationResult message codes.
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities


<HasSelfValidation()> _
<Serializable()> _
Public Class cVendorTraining
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _RecordedDt As DateTime
    Private _InteractiveIn As Boolean
    Private _AnnualIn As Boolean
    ''' <summary>
    ''' PlannedDt and CompletedDt are nullable; Validate treats a missing PlannedDt as an error,
    ''' while a missing CompletedDt only matters together with an attendance count.
    ''' </summary>
    Private _PlannedDt As Nullable(Of DateTime)
    Private _TrainReasonCd As String
    Private _OtherReason As String
    Private _CompletedDt As Nullable(Of DateTime)
    Private _TrainComment As String
    Private _AttendNr As Nullable(Of Int16)
    Private _TicklerIn As Boolean
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime

    ''' <summary>
    ''' A non-empty deleted list alone makes CheckIfSaveNeeded return True, and RemoveUnchanged
    ''' keeps deleted children that are not new.
    ''' </summary>
    Private _cVTrainingContentList As ClientList(Of cVTrainingContent) = New ClientList(Of cVTrainingContent)
    Private _cVTrainingContentDeletedList As ClientList(Of cVTrainingContent) = New ClientList(Of cVTrainingContent)
    Private _cVTrainingMethodList As ClientList(Of cVTrainingMethod) = New ClientList(Of cVTrainingMethod)
    Private _cVTrainingMethodDeletedList As ClientList(Of cVTrainingMethod) = New ClientList(Of cVTrainingMethod)


    Public Overridable Property ID As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property


    Public Overridable Property Vend_ID As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal Value As Guid)
            _Vend_ID = Value
        End Set
    End Property


    Public Overridable Property RecordedDt As DateTime
        Get
            Return _RecordedDt
        End Get
        Set(ByVal Value As DateTime)
            _RecordedDt = Value
        End Set
    End Property


    Public Overridable Property InteractiveIn As Boolean
        Get
            Return _InteractiveIn
        End Get
        Set(ByVal Value As Boolean)
            _InteractiveIn = Value
        End Set
    End Property


    Public Overridable Property AnnualIn As Boolean
        Get
            Return _AnnualIn
        End Get
        Set(ByVal Value As Boolean)
            _AnnualIn = Value
        End Set
    End Property

    Public Overridable Property PlannedDt As Nullable(Of DateTime)
        Get
            Return _PlannedDt
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _PlannedDt = Value
        End Set
    End Property

    Public Overridable Property TrainReasonCd As String
        Get
            Return _TrainReasonCd
        End Get
        Set(ByVal Value As String)
            _TrainReasonCd = Value
        End Set
    End Property


    Public Overridable Property OtherReason As String
        Get
            Return _OtherReason
        End Get
        Set(ByVal Value As String)
            _OtherReason = Value
        End Set
    End Property


    Public Overridable Property CompletedDt As Nullable(Of DateTime)
        Get
            Return _CompletedDt
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _CompletedDt = Value
        End Set
    End Property


    Public Overridable Property TrainComment As String
        Get
            Return _TrainComment
        End Get
        Set(ByVal Value As String)
            _TrainComment = Value
        End Set
    End Property


    Public Overridable Property AttendNr As Nullable(Of Int16)
        Get
            Return _AttendNr
        End Get
        Set(ByVal Value As Nullable(Of Int16))
            _AttendNr = Value
        End Set
    End Property


    Public Overridable Property TicklerIn As Boolean
        Get
            Return _TicklerIn
        End Get
        Set(ByVal Value As Boolean)
            _TicklerIn = Value
        End Set
    End Property


    Public Overridable Property InsertStfpID As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property


    Public Overridable Property InsertDt As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As DateTime)
            _InsertDt = Value
        End Set
    End Property


    Public Overridable Property ModifyStfpID As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property


    Public Overridable Property ModifyDt As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As DateTime)
            _ModifyDt = Value
        End Set
    End Property


    Public Overridable Property cVTrainingContentList() As ClientList(Of cVTrainingContent)
        Get
            Return _cVTrainingContentList
        End Get
        Set(ByVal Value As ClientList(Of cVTrainingContent))
            _cVTrainingContentList = Value
        End Set
    End Property

     Public Overridable Property cVTrainingContentDeletedList() As ClientList(Of cVTrainingContent)
        Get
            Return _cVTrainingContentDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cVTrainingContent))
            _cVTrainingContentDeletedList = Value
        End Set
     End Property
     Public Overridable Property cVTrainingMethodList() As ClientList(Of cVTrainingMethod)
        Get
            Return _cVTrainingMethodList
        End Get
        Set(ByVal Value As ClientList(Of cVTrainingMethod))
            _cVTrainingMethodList = Value
        End Set
    End Property

    Public Overridable Property cVTrainingMethodDeletedList() As ClientList(Of cVTrainingMethod)
        Get
            Return _cVTrainingMethodDeletedList
        End Get
        Set(ByVal Value As ClientList(Of cVTrainingMethod))
            _cVTrainingMethodDeletedList = Value
        End Set
    End Property

    '' Generated method to check whether the current Entity or any of its children 
    '' need to be saved.
    Public Overridable Function CheckIfSaveNeeded() As Boolean

        '' If current entity is new or changed return true
        CheckIfSaveNeeded = isNew OrElse isChanged

        '' If current entity is unchanged, check whether any child needs to be saved
        '' If any of its children needs to be saved return true
        If Not CheckIfSaveNeeded Then
            Dim entity As cVTrainingContent
            ' Stops at the first child needing a save; later checks run only while the result is
            ' still False, so the order of the four checks does not change the answer.
            For Each entity In _cVTrainingContentList
                CheckIfSaveNeeded = entity.CheckIfSaveNeeded
                If CheckIfSaveNeeded Then Exit For
            Next
        End If

        '' If any Child has been deleted, the parent has to be saved
        If Not CheckIfSaveNeeded Then
            ' A deleted content child forces a save even when every live child is unchanged.
            CheckIfSaveNeeded = (_cVTrainingContentDeletedList.Count > 0)
        End If

        '' If current entity is unchanged, check whether any child needs to be saved
        '' If any of its children needs to be saved return true
        If Not CheckIfSaveNeeded Then
            Dim entity As cVTrainingMethod
            For Each entity In _cVTrainingMethodList
                CheckIfSaveNeeded = entity.CheckIfSaveNeeded
                If CheckIfSaveNeeded Then Exit For
            Next
        End If
        '' If any Child has been deleted, the parent has to be saved
        If Not CheckIfSaveNeeded Then
            ' Deleted method children are checked last, after content and live method children.
            CheckIfSaveNeeded = (_cVTrainingMethodDeletedList.Count > 0)
        End If
        Return CheckIfSaveNeeded
    End Function

    '' Generated method to remove Entities/Entity which are not changed/new and 
    '' and do not have any children that have been changed/are new
    Public Overridable Function RemoveUnchanged() As Boolean

        '' If this entity is not changed or new, it can potentially be removed
        RemoveUnchanged = Not (isNew OrElse isChanged)

        '' For each child (if any) of the current entity, check whether they can be removed
        '' If any child cannot be removed then the current entity cannot be removed either

        '' Get to the related child record and determine whether they can be removed
        Dim i As Integer
        Dim entity As cVTrainingContent
        i = 0
        ' The index only advances when a child is kept, because RemoveAt shifts later items down:
        ' with [A unchanged, B changed], i stays 0 after A goes, B moves to 0 and is kept, then i
        ' becomes 1 and the loop ends.
        While i <= (_cVTrainingContentList.Count - 1)
            entity = _cVTrainingContentList.Item(i)
            If entity.RemoveUnchanged Then
                _cVTrainingContentList.RemoveAt(i)
            Else
                i = i + 1
                ' Any kept child stops the parent from being reported as removable, even if the
                ' parent itself is unchanged.
                RemoveUnchanged = False
            End If
        End While
        '' If the current entity has been deleted then it can be removed from the collection.
        '' Get to the related child record (deleted one)
        i = 0
        While i <= (_cVTrainingContentDeletedList.Count - 1)
            entity = _cVTrainingContentDeletedList.Item(i)
            ' Deleted children still flagged new are dropped from the deleted list; any other
            ' deleted child stays and makes the result False.
            If entity.isNew Then
                _cVTrainingContentDeletedList.RemoveAt(i)
            Else
                i = i + 1
                RemoveUnchanged = False
            End If
        End While

        Dim j As Integer
        Dim method As cVTrainingMethod
        j = 0
        ' Same pruning as for content children, applied to the delivery method children.
        While j <= (_cVTrainingMethodList.Count - 1)
            method = _cVTrainingMethodList.Item(j)
            If method.RemoveUnchanged() Then
                _cVTrainingMethodList.RemoveAt(j)
            Else
                j = j + 1
                RemoveUnchanged = False
            End If
        End While
        '' If the current entity has been deleted then it can be removed from the collection.
        '' Get to the related child record (deleted one)
        j = 0
        While j <= (_cVTrainingMethodDeletedList.Count - 1)
            method = _cVTrainingMethodDeletedList.Item(j)
            If method.isNew Then
                _cVTrainingMethodDeletedList.RemoveAt(j)
            Else
                j = j + 1
                RemoveUnchanged = False
            End If
        End While

        ' True only if the parent is neither new nor changed and every child in all four lists was
        ' dropped.
        Return RemoveUnchanged
    End Function

    ''' <summary>
    ''' Copies the scalar fields and clones each live child; the deleted lists are not copied, so
    ''' the clone starts with none.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorTraining

        CloneMe = New cVendorTraining
        CloneMe.ID = _ID
        CloneMe.Vend_ID = _Vend_ID
        CloneMe.RecordedDt = _RecordedDt
        CloneMe.InteractiveIn = _InteractiveIn
        CloneMe.AnnualIn = _AnnualIn
        CloneMe.PlannedDt = _PlannedDt
        CloneMe.TrainReasonCd = _TrainReasonCd
        CloneMe.OtherReason = _OtherReason
        CloneMe.CompletedDt = _CompletedDt
        CloneMe.TrainComment = _TrainComment
        CloneMe.AttendNr = _AttendNr
        CloneMe.TicklerIn = _TicklerIn
        CloneMe.InsertStfpID = _InsertStfpID
        CloneMe.InsertDt = _InsertDt
        CloneMe.ModifyStfpID = _ModifyStfpID
        CloneMe.ModifyDt = _ModifyDt
        Dim entity As cVTrainingContent
        For Each entity In _cVTrainingContentList
            CloneMe.cVTrainingContentList.Add(entity.CloneMe)
        Next

        ' Method children are cloned after content children, each list keeping its original order.
        For Each method As cVTrainingMethod In _cVTrainingMethodList
            CloneMe.cVTrainingMethodList.Add(method.CloneMe)
        Next

    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    '' Generated method to construct the current entity and set the key and default values
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        MyBase.New()
        If Not isNew Then Exit Sub

        '' Set the default values for each column in the table
        SetKey()
        ' Insert and modify stamps come from separate Now() calls, so their times can differ
        ' slightly.
        SetInsertStamps()
        SetModifyStamps()
        SetDefaultValues(parentGuid)
    End Sub

    Private Sub SetKey()
        ID = Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        InsertStfpID = Guid.NewGuid
        InsertDt = Now()
    End Sub

    Private Sub SetModifyStamps()
        ModifyDt = Now()
        ModifyStfpID = Guid.NewGuid
    End Sub

    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Vend_ID = parentGuid
        RecordedDt = DateTime.Now
        ' An empty reason makes Validate report 9001 until one is chosen.
        TrainReasonCd = String.Empty
        ' Goes through PlannedDtDisplay, so PlannedDt holds today's date with the time cut to
        ' midnight.
        PlannedDtDisplay = DateTime.Now
        TicklerIn = True
        ' With AttendNr at 1 and no CompletedDt, Validate reports 28660 until a completed date is
        ' entered or the count is cleared.
        AttendNr = 1
    End Sub

    ''' <summary>
    ''' The reason code that makes OtherReason required in Validate.
    ''' </summary>
    Private Const Other As String = "OTHR"

    Public Property DisplayDate() As String
        Get
            ' Formats with MM/dd/yyyy; the slash is replaced by the current culture's date
            ' separator.
            Return RecordedDt.ToString("MM/dd/yyyy")
        End Get
        Set(ByVal value As String)
            Dim start As DateTime
            If DateTime.TryParse(value, start) Then
                RecordedDt = start
            Else
                ' Unparseable text such as 13/45/2020 becomes DateTime.MinValue instead of raising
                ' an error.
                RecordedDt = DateTime.MinValue
            End If
        End Set
    End Property
  
    ''' <summary>
    ''' Wraps PlannedDt so that any time set through it is discarded; Nothing passes through
    ''' unchanged.
    ''' </summary>
    Public Property PlannedDtDisplay() As Nullable(Of DateTime)
        Get
            Return PlannedDt
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If value.HasValue Then
                ' Keeps only the date part, dropping the time.
                PlannedDt = value.Value.Date
            Else
                PlannedDt = value
            End If
        End Set
    End Property

    Public ReadOnly Property TrainingReasonCd As String
        Get
            ' Calls ToUpper on the stored code, so the code must not be Nothing; the keyed
            ' constructor sets it to an empty string.
            Return _TrainReasonCd.ToUpper
        End Get
    End Property

    ''' <summary>
    ''' Each failed rule adds a WICValidationResult carrying a message code and the names filled
    ''' into that message. The two reason rules exclude each other, while each date rule adds its
    ''' own result, so one call can report several problems.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)
         
        If String.IsNullOrEmpty(TrainReasonCd) Then
            Dim listParams As New List(Of String)
            listParams.Add("Training Reason")
            ' Rule 9001 serves both required fields, with the field name as the message parameter.
            results.AddResult(New WICValidationResult(listParams, "9001", Me, "Training Reason", Nothing, Nothing))
        ElseIf TrainReasonCd.Trim.Equals(Other) And (OtherReason Is Nothing OrElse String.IsNullOrEmpty(OtherReason.Trim)) Then
            Dim listParams As New List(Of String)
            listParams.Add("Reason Comment")
            results.AddResult(New WICValidationResult(listParams, "29804", Me, "Reason Comment", Nothing, Nothing))
        End If
        ' Both a missing planned date and DateTime.MinValue count as no date and report 9001.
        If Not _PlannedDt.HasValue OrElse _PlannedDt.Value = DateTime.MinValue Then
            Dim listParams As New List(Of String)
            listParams.Add("Planned Date")
            results.AddResult(New WICValidationResult(listParams, "9001", Me, "Planned Date", Nothing, Nothing))
        End If

        ' Compares dates only: planned 03/10 with completed 03/09 fails, while completed earlier
        ' the same day as planned passes.
        If PlannedDt.HasValue AndAlso CompletedDt.HasValue AndAlso CompletedDt.Value.Date < PlannedDtDisplay.Value.Date Then
            Dim listParams As New List(Of String)
            listParams.Add("Completed Date")
            listParams.Add("Planned Date")
            ' This result is attached to Completed Date with both field names as message
            ' parameters.
            results.AddResult(New WICValidationResult(listParams, "29660", Me, "Completed Date", Nothing, Nothing))
           
        End If
        ' A positive attendance count without a completed date reports 28660 against Completed
        ' Date; a count of 0 or none passes.
        If Not CompletedDt.HasValue Then
            ' get rid of number attended if planned but no completed
            If AttendNr.HasValue AndAlso AttendNr.Value > 0 Then
                Dim listParams As New List(Of String)
                listParams.Add("Number Attended")
                listParams.Add("Completed Date")
                results.AddResult(New WICValidationResult(listParams, "28660", Me, "Completed Date", Nothing, Nothing))

            End If
        End If

    End Sub
End Class
