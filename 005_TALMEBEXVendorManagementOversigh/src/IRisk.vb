''' <summary>
''' Binds data and prepares controls, focus, saving and closing, with no Guid-based binding.
''' </summary>
Public Interface IRisk
    Sub BindAll()

    Sub PrepareControls()
    Sub SetFocus()
    Sub PrepareToSave()
    Sub PrepareToClose()

End Interface
