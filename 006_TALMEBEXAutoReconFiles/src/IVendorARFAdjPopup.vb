' Declares the view contract the vendor adjustment popup presenter calls to bind, close and show
' errors.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

Public Interface IVendorARFAdjPopup
    Sub BindData()
    Sub PrepareToClose()
    Property CurrentArf() As cARF
    Sub displayError(ByVal errorMessage As String)
End Interface
