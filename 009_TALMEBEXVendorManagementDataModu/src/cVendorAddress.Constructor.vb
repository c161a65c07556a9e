' Constructor part of a vendor address entity whose fields hold address, phone, fax and display
' flags.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Partial Public Class cVendorAddress
    Inherits cWICBusinessObject

    Private _AdrTypeCd As String
    Private _Address1 As String
    Private _Address2 As String
    Private _StateCd As String
    Private _Zip4Code As String
    Private _FaxNumber As String
    Private _SingleLineImTx As String
    Private _ModifiedByUI As Boolean
    Private _HideFromROIn As Boolean
    Private _PhoneNumber As String
    Private _SingleLineAdrTx As String

    ''' <summary>
    ''' For a new address, this sets the key, insert stamps, modify stamps and default values in
    ''' that order, passing the parent Guid to the defaults. With isNew False every field stays
    ''' unset.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            Me.SetDefaultValues(parentGuid)
        End If

    End Sub
End Class
