''' <summary>
''' View contract that binds data, optionally by a main-record Guid, and handles read-only mode,
''' focus and closing.
''' </summary>
Public Interface ICollections
    Sub BindAll()
    Sub BindAll(ByVal mainViewedGuid As Guid)
    Function CurrentMainViewedGuid() As Guid
    Sub MakeReadOnly(ByVal value As Boolean)

    Sub PrepareControls()
    Sub PrepareToClose()
    Sub SetFocus()
End Interface
