''' <summary>
''' View contract for preparing its controls and changing the mouse cursor.
''' </summary>
Public Interface IAlerts

    Sub PrepareControls()
    Sub SetCursor(theCursor As Windows.Forms.Cursor)

End Interface
