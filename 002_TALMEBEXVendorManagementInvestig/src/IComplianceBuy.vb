' Declares binding, read-only toggling, focus, save and close steps, plus read-only access to the
' current transaction, investigation and activity entities.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Public Interface IComplianceBuy
    Sub BindData()
    Sub MakeReadOnly(ByVal value As Boolean)
    Sub SetFocus()
    Sub PrepareToClose()
    ''' <summary>
    ''' PrepareToSave and EndSave are declared separately, and the interface itself enforces no
    ''' order between them.
    ''' </summary>
    Sub PrepareToSave()
    Sub EndSave()
    ReadOnly Property CurrentTransaction() As cVendorInvestFI
    ReadOnly Property CurrentInvestigation() As cVendorInvestigation
    ReadOnly Property CurrentComplianceBuy() As cVendorInvestActivity
    Sub InvalidateRow()
End Interface
