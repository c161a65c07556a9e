' Declares binding by two Guids, accessors returning those Guids, read-only and grid-button
' toggles, focus, and save and close steps.
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Public Interface IInventoryAudit
       Sub BindAll()
       ''' <summary>
       ''' The master Guid comes first, then the main viewed Guid. Both are Guid, so swapped
       ''' arguments still compile.
       ''' </summary>
       Sub BindAll(ByVal masterGuid As Guid, ByVal mainViewedGuid As Guid)
       Function CurrentMainViewedGuid() As Guid
       Function CurrentMasterGuid() As Guid
       Sub MakeReadOnly(ByVal value As Boolean)
       Sub DisableGridButtonsOnly()
       Sub PrepareControls()
       Sub SetFocus()
       Sub PrepareToSave()
       Sub EndSave()
       Sub PrepareToClose()
   End Interface
