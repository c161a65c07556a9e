Namespace Global.TALMEBEX.VendorManagement.PriceSurveys.Interface

    ''' <summary>
    ''' Status texts the price survey screens show.
    ''' </summary>
    Public NotInheritable Class ApplicationMessages

        Private Sub New()
        End Sub

        ''' <summary>The status shown when a screen is ready for input.</summary>
        Public Const mrRDY As String = "Ready"

    End Class

    ''' <summary>
    ''' Names of the units of work the price survey screens hand over to, as kept in the root work
    ''' item's "NextUnitOfWork" state.
    ''' </summary>
    Public NotInheritable Class Workitems

        Private Sub New()
        End Sub

        ''' <summary>The survey processing screens (record survey, apply results).</summary>
        Public Const DoSurveyProcessing As String = "Process Survey"

    End Class

End Namespace
