' Contract for the view the vendors presenter drives: it binds everything, optionally for one
' owner Guid.
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities

Public Interface IOwnerVendors

  Sub BindAll()
  Sub BindAll(ByVal guid As Guid)
  ReadOnly Property CurrentOwner As cVendorOwner
  Sub ShowMasterRecord(ByVal guid As Guid)
  Sub PrepareToClose()

End Interface
