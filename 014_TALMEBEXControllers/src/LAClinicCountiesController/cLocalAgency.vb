Namespace LAClinicCountiesController.Interface.BusinessEntities

    ''' <summary>
    ''' A local agency: the office that authorizes and oversees the vendors of its area.
    ''' </summary>
    <Serializable()> _
    Public Class cLocalAgency

        ''' <summary>
        ''' This is Guid.Empty on the blank entry that the agency lists can put first.
        ''' </summary>
        Private _id As Guid
        ''' <summary>
        ''' As a Short, the number ranges up to 32767; LocalAgency_FFID_Name pads it to at least two
        ''' digits.
        ''' </summary>
        Private _ffLocalAgencyID As Short
        ''' <summary>
        ''' An empty or Nothing name is what LocalAgency_FFID_Name treats as the blank entry, not
        ''' the ID.
        ''' </summary>
        Private _name As String
        Private _streetAddrLine1 As String
        Private _streetAddrLine2 As String
        Private _city As String
        Private _state As String
        Private _zipCode As String
        Private _zipPlus4 As String
        Private _retailCoordinator As String
        Private _businessAreaCode As String
        Private _businessPhoneNr As String
        Private _businessPhoneExt As String
        ''' <summary>
        ''' This backs Status; the class itself neither checks nor derives the value.
        ''' </summary>
        Private _status As String

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                ' No setter in this class trims or validates; values are kept exactly as assigned.
                _id = value
            End Set
        End Property

        ''' <summary>
        ''' The agency number users see.
        ''' </summary>
        Public Property FFLocalAgencyID() As Short
            Get
                Return _ffLocalAgencyID
            End Get
            Set(ByVal value As Short)
                ' Changing the number changes the displayed label at once, since
                ' LocalAgency_FFID_Name is computed on each read.
                _ffLocalAgencyID = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' "03 - Sussex County"; empty for the blank entry.
        ''' </summary>
        Public ReadOnly Property LocalAgency_FFID_Name() As String
            Get
                ' The test is on the name alone, so a real agency whose name is missing also shows
                ' as empty.
                If String.IsNullOrEmpty(_name) Then
                    Return String.Empty
                End If
                ' PadLeft only adds zeros and never cuts: 3 gives "03 - Sussex County", 123 gives
                ' "123 - Sussex County", and -5 stays "-5" because it already has two characters.
                Return _ffLocalAgencyID.ToString().PadLeft(2, "0"c) & " - " & _name
            End Get
        End Property

        Public Property StreetAddrLine1() As String
            Get
                Return _streetAddrLine1
            End Get
            Set(ByVal value As String)
                _streetAddrLine1 = value
            End Set
        End Property

        Public Property StreetAddrLine2() As String
            Get
                Return _streetAddrLine2
            End Get
            Set(ByVal value As String)
                _streetAddrLine2 = value
            End Set
        End Property

        Public Property City() As String
            Get
                Return _city
            End Get
            Set(ByVal value As String)
                _city = value
            End Set
        End Property

        Public Property State() As String
            Get
                Return _state
            End Get
            Set(ByVal value As String)
                _state = value
            End Set
        End Property

        ''' <summary>
        ''' ZipCode and ZipPlus4 are plain strings, so leading zeros survive.
        ''' </summary>
        Public Property ZipCode() As String
            Get
                Return _zipCode
            End Get
            Set(ByVal value As String)
                _zipCode = value
            End Set
        End Property

        ''' <summary>
        ''' This is kept apart from ZipCode; nothing in the class joins the two.
        ''' </summary>
        Public Property ZipPlus4() As String
            Get
                Return _zipPlus4
            End Get
            Set(ByVal value As String)
                _zipPlus4 = value
            End Set
        End Property

        Public Property RetailCoordinator() As String
            Get
                Return _retailCoordinator
            End Get
            Set(ByVal value As String)
                _retailCoordinator = value
            End Set
        End Property

        Public Property BusinessAreaCode() As String
            Get
                Return _businessAreaCode
            End Get
            Set(ByVal value As String)
                _businessAreaCode = value
            End Set
        End Property

        ''' <summary>
        ''' Seven digits without separators.
        ''' </summary>
        Public Property BusinessPhoneNr() As String
            Get
                ' The setter stores the value as given; the seven-digit form is not enforced here.
                Return _businessPhoneNr
            End Get
            Set(ByVal value As String)
                _businessPhoneNr = value
            End Set
        End Property

        Public Property BusinessPhoneExt() As String
            Get
                Return _businessPhoneExt
            End Get
            Set(ByVal value As String)
                _businessPhoneExt = value
            End Set
        End Property

        ''' <summary>
        ''' "A" active, "D" closed.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                ' Any string is accepted; LocalAgencyService only ever assigns "A" or "D".
                _status = value
            End Set
        End Property

    End Class

End Namespace
