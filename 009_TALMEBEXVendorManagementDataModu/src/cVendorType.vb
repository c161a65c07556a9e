' Constructor part of a vendor type record, which holds a type code and a change reason code per
' vendor along with a recorded date and stamps.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.VendorManagement.ControllerInterface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface

Partial Public Class cVendorType
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _VendorTypeCd As String
    Private _VendorChgRsnCd As String
    Private _RecordedDt As Date
    Private _RecordedStfpID As Nullable(Of Guid)
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date

    ''' <summary>
    ''' Created at declaration, so even the parameterless constructor leaves this list non-null.
    ''' </summary>
    Private _VendorTypeDeletedList As ClientList(Of cVendorType) = New ClientList(Of cVendorType)

    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            Me.SetDefaultValues(parentGuid)
        End If

    End Sub

    ''' <summary>
    ''' Chains to the new-record constructor, whose defaults blank both codes, then overwrites them
    ''' with the supplied type code and change reason code.
    ''' </summary>
    Public Sub New(ByVal parentGuid As Guid, ByVal vendorTypeCd As String, ByVal vendorTypeChgCd As String)

        Me.New(True, parentGuid)
        Me.VendorTypeCd = vendorTypeCd
        Me.VendorChgRsnCd = vendorTypeChgCd

    End Sub


    ''' <summary>
    ''' RecordedDt takes the moment of creation, and both codes start blank.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Vend_ID = parentGuid
        VendorTypeCd = String.Empty
        VendorChgRsnCd = String.Empty
        RecordedDt = DateTime.Now
    End Sub

    Public Sub New()

        MyBase.New()

    End Sub

End Class
