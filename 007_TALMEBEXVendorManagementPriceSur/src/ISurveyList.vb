''' <summary>
''' Declares members for closing, focus, read-only mode, binding and preparing controls, plus
''' filling a grid and setting a Windows Forms cursor.
''' </summary>
Public Interface ISurveyList

    Sub PrepareToClose()

    Sub SetFocus()

    Sub MakeReadOnly(ByVal value As Boolean)

    Function CurrentMainViewedGuid() As System.Guid

    Sub BindAll()

    Sub BindAll(ByVal mainViewedGuid As Guid)

    Sub PrepareControls()

    Sub PopulateGrid()

    Sub SetCursor(ByVal cursor As Windows.Forms.Cursor)

End Interface
