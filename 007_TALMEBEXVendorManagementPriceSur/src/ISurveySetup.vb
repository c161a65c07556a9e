''' <summary>
''' Declares members for closing, focus, read-only mode and preparing controls, with BindAll taking
''' either no argument or a Guid.
''' </summary>
Public Interface ISurveySetup

    Sub PrepareToClose()

    Sub SetFocus()

    Sub MakeReadOnly(ByVal value As Boolean)

    Function CurrentMainViewedGuid() As System.Guid

    Sub BindAll()

    Sub BindAll(ByVal mainViewedGuid As System.Guid)

    Sub PrepareControls()

End Interface
