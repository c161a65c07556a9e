''' <summary>
''' View contract whose read-only properties expose the current vendor, routine monitoring, action,
''' buy transaction and violation as business entities. Implementers also bind data, optionally by a
''' main-record Guid, invalidate a row, and toggle read-only mode either fully or for grid buttons
''' only. They also provide control preparation, focus, close, PrepareToSave and EndSave hooks.
''' </summary>
Public Interface IRoutineMonitoring
    Sub BindAll()
    Sub BindAll(ByVal mainViewedGuid As Guid)
    ReadOnly Property CurrentAction() As DataModule.Interface.BusinessEntities.cRoutineMonitoringAction
    Function CurrentMainViewedGuid() As Guid
    ReadOnly Property CurrentRoutineMonitoring() As DataModule.Interface.BusinessEntities.cVendorRoutineMonitoring
    ReadOnly Property CurrentBuyTransaction() As DataModule.Interface.BusinessEntities.cRoutineMonitoringBuyTransaction
    ReadOnly Property CurrentViolation() As DataModule.Interface.BusinessEntities.cRoutineMonitoringViolation
    Sub InvalidateRow()

    ReadOnly Property CurrentVendor() As DataModule.Interface.BusinessEntities.cVendor
    Sub MakeReadOnly(ByVal value As Boolean)
    Sub DisableGridButtonsOnly()

    Sub PrepareControls()
    Sub PrepareToClose()
    Sub SetFocus()
    Sub PrepareToSave()
    Sub EndSave()

End Interface
