' Contract for a view that handles an owner together with one of its addresses and contacts,
' exposing the current item at each level.
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Public Interface IOwnerContacts

#Region "Properties"
  ReadOnly Property CurrentAddress() As cOwnerAddress
  ReadOnly Property CurrentOwner() As cVendorOwner
  ReadOnly Property CurrentContact() As cOwnerContact

#End Region

#Region "Methods"
  Sub BindData()
  ''' <summary>
  ''' Takes all three identifiers in one call, one for each level exposed by the Current properties.
  ''' </summary>
  Sub BindData(ByVal masterId As Guid, ByVal addressId As Guid, ByVal contactId As Guid)
  Sub MakeReadOnly(ByVal value As Boolean)
  Sub DisableGridButtonsOnly()
  Sub SetFocus()
  Function GetForm() As System.Windows.Forms.Form
  Sub ShowMasterRecord(ByVal guid As Guid)
  Sub PrepareToSave()
  Sub PrepareToClose()

#End Region

End Interface
