Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' Named by an Imports line (009 cVendor); none of its members is used.
    ''' </summary>
    Public NotInheritable Class ValidationResultsHelper
        Private Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Named by an Imports line (006 ARFE2PopupPresenter); none of its members is used.
    ''' </summary>
    Public NotInheritable Class cCalendar
        Private Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Named by an Imports line (006 ARFE2PopupPresenter); none of its members is used.
    ''' </summary>
    Public NotInheritable Class cCodeValueMap
        Private Sub New()
        End Sub
    End Class

End Namespace
