Imports TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities
Imports TALMEBEX.ZipCodeLookUpController.Interface.Services

Namespace ZipCodeLookUpController.Services

    ''' <summary>
    ''' ZIP codes and states read from Data\zipcodes.xml.
    ''' </summary>
    Public Class ZipCodeService
        Implements IZipCodeService

        ''' <summary>
        ''' This is handed unchanged to ReferenceData.Load on every call. Each lookup and each state
        ''' list asks for zipcodes.xml anew.
        ''' </summary>
        Private ReadOnly _dataFolder As String

        Public Sub New()
            ' This passes Nothing, which the parameter comment gives as the Data folder beside the
            ' assembly.
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding zipcodes.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = dataFolder
        End Sub

        Public Function GetZipCodeLookUp(ByVal zipCode As Integer) As cZipCodeLookUp Implements IZipCodeService.GetZipCodeLookUp
            Dim root As XElement = ReferenceData.Load(_dataFolder, "zipcodes.xml")
            Dim lookUp As New cZipCodeLookUp
            ' Any zip element whose code parses to the same integer matches, so the texts 02134
            ' and 2134 both equal 2134. Several entries for one code add their cities, counties
            ' and states together. Integer.Parse throws on a code that is not numeric.
            For Each zip As XElement In root.Elements("zip").Where(Function(z) Integer.Parse(ReferenceData.Text(z, "code")) = zipCode)
                For Each city As XElement In zip.Elements("city")
                    lookUp.cCityList.Add(New cCity With {.CityName = ReferenceData.Text(city, "name")})
                Next
                For Each county As XElement In zip.Elements("county")
                    lookUp.cCountyList.Add(New cCounty With {.CountyName = ReferenceData.Text(county, "name")})
                Next
                For Each state As XElement In zip.Elements("state")
                    Dim abbreviation As String = ReferenceData.Text(state, "abbreviation")
                    ' FirstOrDefault gives Nothing when no state row has this abbreviation, and
                    ' that Nothing is then handed to ReferenceData.Text for the name.
                    Dim stateRow As XElement = root.Elements("state").FirstOrDefault(Function(s) ReferenceData.Text(s, "abbreviation") = abbreviation)
                    lookUp.cStateList.Add(New cState With {.StateAbbreviation = abbreviation, .StateName = ReferenceData.Text(stateRow, "name")})
                Next
            Next
            Return lookUp
        End Function

        Public Function GetAllStates() As ClientList(Of cStateReadOnly) Implements IZipCodeService.GetAllStates
            Dim states As New ClientList(Of cStateReadOnly)
            ' OrderBy sorts on the name text with the default string comparer, so the result is
            ' ordered by name whatever order the file lists states in.
            For Each state As XElement In ReferenceData.Load(_dataFolder, "zipcodes.xml").Elements("state").OrderBy(Function(s) ReferenceData.Text(s, "name"))
                states.Add(New cStateReadOnly With {.StateAbbreviation = ReferenceData.Text(state, "abbreviation"), .Name = ReferenceData.Text(state, "name")})
            Next
            Return states
        End Function

    End Class

End Namespace
