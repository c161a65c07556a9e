' Contract for a view showing one vendor owner: it binds data, optionally for a given Guid,
' toggles read-only mode and exposes its form.
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Public Interface IOwner

#Region "Properties"
  ReadOnly Property CurrentItem() As cVendorOwner

#End Region

#Region "Methods"
  Sub BindData()
  Sub BindData(ByVal guid As Guid)
  Sub MakeReadOnly(ByVal value As Boolean)
  Sub SetFocus()
  Function GetForm() As System.Windows.Forms.Form
  Sub ShowMasterRecord(ByVal guid As Guid)
  Sub PrepareToClose()

#End Region

End Interface
