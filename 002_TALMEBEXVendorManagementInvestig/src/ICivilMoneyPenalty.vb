''' <summary>
''' Declares two BindAll overloads, one taking a Guid, plus control-preparation and close steps.
''' </summary>
Public Interface ICivilMoneyPenalty

  Sub BindAll()
  Sub BindAll(ByVal investigationID As Guid)
  Sub PrepareControls()
  Sub PrepareToClose()
End Interface
