''' <summary>
''' Holds string constants; surveyID is the key under which the current survey's ID is kept in work
''' item state.
''' </summary>
Public Class Constants

  Public Const MayProcessSurveys As String = "Calculate and Apply Prices"
  Public Const surveyID As String = "Survey ID"

End Class
