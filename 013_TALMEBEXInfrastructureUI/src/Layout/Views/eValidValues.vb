Namespace Layout.Views

    ''' <summary>
    ''' Outcome of a popup's record validation, one bit per record checked: 1 when the parent
    ''' record is valid, 2 when the detail row is valid.
    ''' </summary>
    Public Enum eValidValues As Byte
        ChangesHaveBeenMade = 2
        NewWithValue = 3
    End Enum

End Namespace
