' Adds the construction logic for the two checklist row types whose stored fields are declared in
' their own parts. Both classes follow the same path: when isNew is True, the three-argument
' constructor gives the row a fresh Guid key, stamps the insert fields, then links it to the
' parent Guid and copies the code's AssignedCd, LongDc and DisplaySeqNr through SetCodeValues.
' DisplayName and SortOrder live only in memory beside the stored fields. IsPassed and IsTrue turn
' the nullable answer into a plain Boolean.
<Serializable()> _
<Microsoft.Practices.EnterpriseLibrary.Validation.Validators.HasSelfValidation()> _
Partial Public Class cLimitingCriteriaChecklist
    Inherits Infrastructure.Interface.BusinessEntities.cWICBusinessObject

#Region "Key Fields & Methods"

    Dim _displayName As String = String.Empty

    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal code As CodeController.Interface.BusinessEntities.cCode)
        ' When isNew is False nothing is set, not even the parent link or the code values, so a
        ' loaded row keeps only what the caller assigns afterwards.
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetDefaultValues(parentGuid, code)
        End If
    End Sub

    Public Property DisplayName() As String
        Get
            Return _displayName
        End Get
        Set(ByVal value As String)
            _displayName = value
        End Set
    End Property

    Public ReadOnly Property IsPassed() As Boolean
        Get
            ' Nothing and False both give False; only a stored True passes.
            Return ChecklistIn.HasValue AndAlso Convert.ToBoolean(ChecklistIn)
        End Get
    End Property

    Public Sub SetCodeValues(ByVal code As CodeController.Interface.BusinessEntities.cCode)
        ChecklistCd = code.AssignedCd
        DisplayName = code.LongDc
        ' Convert.ToInt16 throws an OverflowException when the sequence number falls outside
        ' -32768 to 32767.
        SortOrder = Convert.ToInt16(code.DisplaySeqNr)
    End Sub

    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal code As CodeController.Interface.BusinessEntities.cCode)
        VApp_ID = parentGuid
        SetCodeValues(code)
    End Sub

    Private Sub SetKey()
        Me.ID = System.Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        ' The insert staff ID is a freshly generated Guid, not taken from any argument, and
        ' InsertDt is the local time from Now.
        InsertStfpID = System.Guid.NewGuid
        InsertDt = Now
    End Sub

    Dim _sortOrder As Short
    Public Property SortOrder() As Short
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Short)
            _sortOrder = value
        End Set
    End Property

#End Region

End Class

<Serializable()> _
<Microsoft.Practices.EnterpriseLibrary.Validation.Validators.HasSelfValidation()> _
Partial Public Class cSelectionCriteriaChecklist
    Inherits Infrastructure.Interface.BusinessEntities.cWICBusinessObject

#Region "Key Fields & Methods"

    Dim _displayName As String = String.Empty

    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal code As CodeController.Interface.BusinessEntities.cCode)
        ' Same order as in cLimitingCriteriaChecklist: key first, then stamps, then the parent
        ' link and code values.
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetDefaultValues(parentGuid, code)
        End If
    End Sub

    Public Property DisplayName() As String
        Get
            Return _displayName
        End Get
        Set(ByVal value As String)
            _displayName = value
        End Set
    End Property

    Public ReadOnly Property IsTrue() As Boolean
        Get
            ' An unanswered item (Nothing) reads as False, the same as an explicit False.
            Return ChecklistIn.HasValue AndAlso Convert.ToBoolean(ChecklistIn)
        End Get
    End Property

    Public Sub SetCodeValues(ByVal code As CodeController.Interface.BusinessEntities.cCode)
        ChecklistCd = code.AssignedCd
        DisplayName = code.LongDc
        SortOrder = Convert.ToInt16(code.DisplaySeqNr)
    End Sub

    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal code As CodeController.Interface.BusinessEntities.cCode)
        VApp_ID = parentGuid
        SetCodeValues(code)
    End Sub

    Private Sub SetKey()
        Me.ID = System.Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        InsertStfpID = System.Guid.NewGuid
        InsertDt = Now
    End Sub

    Dim _sortOrder As Short
    Public Property SortOrder() As Short
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Short)
            _sortOrder = value
        End Set
    End Property

#End Region

End Class
