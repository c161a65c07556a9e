' Links a role code to a vendor. A new role gets a generated key, an insert stamp and the vendor
' Guid as its parent.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators


Imports MIL = TALMEBEX.Infrastructure.Interface.BusinessEntities

Partial Public Class cVendorRole
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _RoleCd As String
    Private _Vend_ID As Guid
    Private _InsertStfpID As Guid
    Private _InsertDt As Date

    ''' <summary>
    ''' Unlike the sales and status records, this one carries only insert stamps and no modify
    ''' stamps. With isNew False every field keeps its default.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetDefaultValues(parentGuid)
        End If

    End Sub
    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Me.Vend_ID = parentGuid
    End Sub
    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub
    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub
End Class
