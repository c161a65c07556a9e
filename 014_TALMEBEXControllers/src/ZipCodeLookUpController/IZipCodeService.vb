Imports TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities

Namespace ZipCodeLookUpController.Interface.Services

    Public Interface IZipCodeService

        ''' <summary>
        ''' The cities, counties and states of a five-digit ZIP code given as a number (02134 as 2134).
        ''' </summary>
        Function GetZipCodeLookUp(ByVal zipCode As Integer) As cZipCodeLookUp

        ''' <summary>
        ''' Every state, ordered by name.
        ''' </summary>
        Function GetAllStates() As ClientList(Of cStateReadOnly)

    End Interface

End Namespace
