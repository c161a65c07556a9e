''' <summary>
''' Declares members for closing, preparing controls and displaying a status text.
''' </summary>
Public Interface IRecordSurveyPopup

    Sub PrepareToClose()

    Sub PrepareControls()

    Sub DisplayStatus(ByVal text As String)

End Interface
