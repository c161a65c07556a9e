' Declares binding, access to the current investigation, vendor risk and vendor entities, a main
' viewed Guid, and screen control steps.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Public Interface IInvestigation

    Sub BindAll()
    Sub BindAll(ByVal mainViewedGuid As Guid)
    ReadOnly Property CurrentInvestigation() As cVendorInvestigation
    ReadOnly Property CurrentVendorRisk() As cVendorRisk
    ''' <summary>
    ''' This is a Function, while the other Current members are ReadOnly properties.
    ''' </summary>
    Function CurrentMainViewedGuid() As Guid
    ReadOnly Property CurrentVendor() As cVendor
    Sub MakeReadOnly(ByVal value As Boolean)
    Sub PrepareControls()
    Sub PrepareToClose()
    Sub SetFocus()
    Sub PerformScreenTask()
End Interface
