Namespace ZipCodeLookUpController.Interface.BusinessEntities

    ''' <summary>
    ''' What a ZIP code stands for. A ZIP code may span several cities, counties or states; an unknown
    ''' ZIP code has empty lists.
    ''' </summary>
    <Serializable()> _
    Public Class cZipCodeLookUp

        ''' <summary>
        ''' Each list starts empty rather than Nothing. A lookup that matches no zip element
        ''' therefore still returns usable lists, and GetZipCodeLookUp can Add to them straight
        ''' after construction.
        ''' </summary>
        Private _cCityList As New ClientList(Of cCity)
        Private _cCountyList As New ClientList(Of cCounty)
        Private _cStateList As New ClientList(Of cState)

        ''' <summary>
        ''' The setter puts in the caller's list object as it is, Nothing included. Code that later
        ''' enumerates or adds to cCityList works on that object.
        ''' </summary>
        Public Property cCityList() As ClientList(Of cCity)
            Get
                Return _cCityList
            End Get
            Set(ByVal value As ClientList(Of cCity))
                _cCityList = value
            End Set
        End Property

        ''' <summary>
        ''' Like cCityList, the setter replaces the whole list that GetZipCodeLookUp adds counties
        ''' to.
        ''' </summary>
        Public Property cCountyList() As ClientList(Of cCounty)
            Get
                Return _cCountyList
            End Get
            Set(ByVal value As ClientList(Of cCounty))
                _cCountyList = value
            End Set
        End Property

        ''' <summary>
        ''' Like cCityList, the setter replaces the whole list that GetZipCodeLookUp adds states to.
        ''' </summary>
        Public Property cStateList() As ClientList(Of cState)
            Get
                Return _cStateList
            End Get
            Set(ByVal value As ClientList(Of cState))
                _cStateList = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' cZipCodeLookUp is marked Serializable and holds these in its lists, so they carry the
    ''' attribute too. Each city of a ZIP code is its own instance.
    ''' </summary>
    <Serializable()> _
    Public Class cCity

        ''' <summary>
        ''' This is Nothing until it is set. GetZipCodeLookUp fills it with what ReferenceData.Text
        ''' reads as the name of a city element.
        ''' </summary>
        Private _cityName As String

        Public Property CityName() As String
            Get
                Return _cityName
            End Get
            Set(ByVal value As String)
                _cityName = value
            End Set
        End Property

    End Class

    <Serializable()> _
    Public Class cCounty

        ''' <summary>
        ''' GetZipCodeLookUp fills this with what ReferenceData.Text reads as the name of a county
        ''' element.
        ''' </summary>
        Private _countyName As String

        Public Property CountyName() As String
            Get
                Return _countyName
            End Get
            Set(ByVal value As String)
                _countyName = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A state as a ZIP code lookup gives it.
    ''' </summary>
    <Serializable()> _
    Public Class cState

        ''' <summary>
        ''' This comes from the state element under a zip entry. The name is then looked up
        ''' separately, by this abbreviation, among the root's state rows.
        ''' </summary>
        Private _stateAbbreviation As String
        Private _stateName As String

        Public Property StateAbbreviation() As String
            Get
                Return _stateAbbreviation
            End Get
            Set(ByVal value As String)
                _stateAbbreviation = value
            End Set
        End Property

        Public Property StateName() As String
            Get
                Return _stateName
            End Get
            Set(ByVal value As String)
                _stateName = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A state of the full state list; the same state as cState under the name Name.
    ''' </summary>
    <Serializable()> _
    Public Class cStateReadOnly

        ''' <summary>
        ''' GetAllStates fills this and _name from each state row under the root, the same rows
        ''' GetZipCodeLookUp reads names from.
        ''' </summary>
        Private _stateAbbreviation As String
        Private _name As String

        Public Property StateAbbreviation() As String
            Get
                Return _stateAbbreviation
            End Get
            Set(ByVal value As String)
                _stateAbbreviation = value
            End Set
        End Property

        ''' <summary>
        ''' Name holds the value that cState keeps in StateName.
        ''' </summary>
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

    End Class

End Namespace
