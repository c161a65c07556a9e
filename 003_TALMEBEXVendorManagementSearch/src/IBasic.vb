''' <summary>
''' Smallest view contract: implementers only need to prepare their controls.
''' </summary>
Public Interface IBasic

    Sub PrepareControls()

End Interface
