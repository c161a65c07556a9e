Namespace CodeController.Interface

    ''' <summary>
    ''' Names of code tables. Each value is the table's id, so it can be passed wherever a table id is
    ''' asked for.
    ''' </summary>
    Public NotInheritable Class CodeNames

        Private Sub New()
        End Sub

        Public Enum CodeType
            YesNo = 21
            SizeContainerCode = 101
            SurveyType = 102
            PeerGroupType = 103
        End Enum

    End Class

End Namespace
