' Contract exposing the current vendor and FI, an integer original-FI value, and focus, close and
' save operations.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

Public Interface IReissueFItoVendor

    Sub SetFocus()
    Sub PrepareToClose()
    ReadOnly Property CurrentFIVendor() As cFIVendorInfo
    ReadOnly Property CurrentFI() As cFI
    Sub SaveFI(ByVal newFI As cFI)
    ReadOnly Property OrigFI() As Integer

End Interface
