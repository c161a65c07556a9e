' Holds one store logout detail row tied to a parent vendor logout. A new row gets its own key,
' insert and modify stamps, and the parent link.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Partial Public Class cStoreLogoutDetail
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _VendorLogout_ID As Guid
    Private _StoreLogoutDtlCd As String
    Private _StoreLogoutAmt As Decimal
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date

    ''' <summary>
    ''' With isNew False nothing is assigned, so the fields keep their defaults until a loader fills
    ''' them. The parent Guid is used only for new rows.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            VendorLogout_ID = parentGuid
        End If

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
End Class
