' Holds one selection-criteria checklist row as plain data, with the same eight stored fields as
' the limiting-criteria checklist: a Guid key, parent Guid, checklist code, nullable answer, and
' insert and modify stamps. Save checks read isNew and isChanged from the cWICBusinessObject base,
' and CloneMe copies the stored fields into a new instance built by the parameterless constructor.
Partial Public Class cSelectionCriteriaChecklist
    Inherits Infrastructure.Interface.BusinessEntities.cWICBusinessObject
#Region "Constructors"

#End Region

#Region "Methods"
#End Region

#Region "Properties"

Private _ID As System.Guid
Private _VApp_ID As System.Guid
Private _ChecklistCd As String
''' <summary>
''' Three states: Nothing is unanswered, and IsTrue in the other part of the class reports True only
''' for a stored True.
''' </summary>
Private _ChecklistIn As System.Nullable(Of Boolean)
Private _InsertStfpID As System.Guid
Private _InsertDt As System.DateTime
Private _ModifyStfpID As System.Guid
Private _ModifyDt As System.DateTime

Public Sub New()
    ' No fields in the composite primary key.
End Sub

Public Overridable Property ID() As System.Guid
    Get
        Return _ID
    End Get
    Set(ByVal value As System.Guid)
        _ID = value
    End Set
End Property

Public Overridable Property VApp_ID() As System.Guid
    Get
        Return _VApp_ID
    End Get
    Set(ByVal value As System.Guid)
        _VApp_ID = value
    End Set
End Property

Public Overridable Property ChecklistCd() As String
    Get
        Return _ChecklistCd
    End Get
    Set(ByVal value As String)
        _ChecklistCd = value
    End Set
End Property

Public Overridable Property ChecklistIn() As System.Nullable(Of Boolean)
    Get
        Return _ChecklistIn
    End Get
    Set(ByVal value As System.Nullable(Of Boolean))
        _ChecklistIn = value
    End Set
End Property

Public Overridable Property InsertStfpID() As System.Guid
    Get
        Return _InsertStfpID
    End Get
    Set(ByVal value As System.Guid)
        _InsertStfpID = value
    End Set
End Property

Public Overridable Property InsertDt() As System.DateTime
    Get
        Return _InsertDt
    End Get
    Set(ByVal value As System.DateTime)
        _InsertDt = value
    End Set
End Property

Public Overridable Property ModifyStfpID() As System.Guid
    Get
        Return _ModifyStfpID
    End Get
    Set(ByVal value As System.Guid)
        _ModifyStfpID = value
    End Set
End Property

Public Overridable Property ModifyDt() As System.DateTime
    Get
        Return _ModifyDt
    End Get
    Set(ByVal value As System.DateTime)
        _ModifyDt = value
    End Set
End Property

Public Overridable Function CheckIfSaveNeeded() As Boolean
    ' Add additional AndAlso conditions to check list objects.
    Return (isNew OrElse isChanged)
End Function

Public Overridable Function RemoveUnchanged() As Boolean
    ' Exact negation of CheckIfSaveNeeded; a row that is neither new nor changed returns True
    ' here.
    Return Not (isNew OrElse isChanged)
End Function

Public Overridable Function CloneMe() As cSelectionCriteriaChecklist

    ' No new key or stamps are generated, so the copy has the same ID, and DisplayName and
    ' SortOrder from the other part are left at their defaults.
    Return New cSelectionCriteriaChecklist With {.ID = Me._ID, .VApp_ID = Me._VApp_ID, .ChecklistCd = Me._ChecklistCd, .ChecklistIn = Me._ChecklistIn, .InsertStfpID = Me._InsertStfpID, .InsertDt = Me._InsertDt, .ModifyStfpID = Me._ModifyStfpID, .ModifyDt = Me._ModifyDt}

End Function

#End Region

End Class
