' Declares the view contracts for the auto reconciliation file screen and its popup, which
' presenters drive through binding, closing and errors.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities

Public Interface IAutoReconFiles
    Sub BindData()
    Sub BindData(ByVal currentARFId As Guid)
    Sub PrepareToClose()
    Sub SetFocus()
End Interface

Public Interface IARFE2Popup
    Sub BindData()
    Sub PrepareToClose()
    Property CurrentD4() As cARFD4
    Sub displayError(ByVal errorMessage As String)
End Interface
