' Represents one checklist answer row linked to a parent record through VRM_ID and seeded from a
' code entry. The isNew constructor assigns a fresh key, insert stamps and defaults. SetCodeValues
' copies the code's assigned value, long description and display sequence into ChecklistCd,
' DisplayName and SortOrder. CheckIfSaveNeeded and RemoveUnchanged read the inherited isNew and
' isChanged flags and always return opposite answers, and CloneMe copies the scalar properties.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable()> _
<HasSelfValidation()> _
Public Class cRoutineMonitoringChecklist
   Inherits cWICBusinessObject

   Public Sub New()
       MyBase.New()
   End Sub

   ''' <summary>
   ''' When isNew is False nothing is set, so every property keeps its type default. When it is
   ''' True, code must not be Nothing, because SetCodeValues reads its members.
   ''' </summary>
   Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal code As TALMEBEX.CodeController.Interface.BusinessEntities.cCode)

       MyBase.New()

       If isNew Then
           SetKey()
           SetInsertStamps()
           SetDefaultValues(parentGuid, code)
       End If

   End Sub

#Region " Scalar Properties"

   Public Overridable Property ID() As Guid

   Public Overridable Property VRM_ID() As Guid

   Public Overridable Property ChecklistCd() As String

   Public Overridable Property InsertStfpID() As Guid

   Public Overridable Property InsertDt() As dateTime

   Public Overridable Property ChecklistIn() As Nullable(Of Boolean)

#End Region

#Region "Methods"

   Public Overridable Function CheckIfSaveNeeded() As Boolean

       Return isNew OrElse isChanged

   End Function

   Public Overridable Function RemoveUnchanged() As Boolean

       Return Not (isNew OrElse isChanged)

   End Function

#End Region


   ''' <summary>
   ''' DisplayName and SortOrder are not copied, so a clone reads an empty name and order 0 until
   ''' SetCodeValues is called on it.
   ''' </summary>
   Public Overridable Function CloneMe() As cRoutineMonitoringChecklist
       Dim o As cRoutineMonitoringChecklist
       o = New cRoutineMonitoringChecklist
       With o
           .ID = Me.ID
           .VRM_ID = Me.VRM_ID
           .ChecklistCd = Me.ChecklistCd
           .InsertStfpID = Me.InsertStfpID
           .InsertDt = Me.InsertDt
           .ChecklistIn = Me.ChecklistIn
       End With
       Return o
   End Function



#Region "   Property Display Overrides"
       Public Property DisplayName() As String = String.Empty

   Public Sub SetCodeValues(ByVal code As TALMEBEX.CodeController.Interface.BusinessEntities.cCode)
       ChecklistCd = code.AssignedCd
       DisplayName = code.LongDc
       SortOrder = code.DisplaySeqNr
   End Sub

#End Region

   Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal code As TALMEBEX.CodeController.Interface.BusinessEntities.cCode)
       Me.VRM_ID = parentGuid
       ' A new checklist entry starts as unchecked rather than Nothing.
       Me.ChecklistIn = False
       SetCodeValues(code)

   End Sub

   'Sort Order
   Public Property SortOrder As Short

   Private Sub SetKey()
       Me.ID = Guid.NewGuid
   End Sub

   Private Sub SetInsertStamps()
       Me.InsertStfpID = Guid.NewGuid
       Me.InsertDt = Now()
   End Sub

End Class
