''' <summary>
''' Same binding and read-only contract as the collections view, plus disabling only grid buttons
''' and PrepareToSave and EndSave hooks.
''' </summary>
Public Interface IFeedback
    Sub BindAll()
    Sub BindAll(ByVal mainViewedGuid As Guid)
    Function CurrentMainViewedGuid() As Guid
    Sub MakeReadOnly(ByVal value As Boolean)
    Sub DisableGridButtonsOnly()

    Sub PrepareControls()
    Sub PrepareToClose()
    Sub SetFocus()
    Sub PrepareToSave()
    Sub EndSave()

End Interface
