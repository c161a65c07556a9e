Namespace VendorManagementController.Interface.BusinessEntities

    ''' <summary>
    ''' A financial institution that forwards or acquires EBT transactions.
    ''' </summary>
    <Serializable()> _
    Public Class cInstitutionReadonly

        ''' <summary>
        ''' Filled from an institution row's id. GetInstitutions never sets it on the blank entry,
        ''' which therefore keeps the Guid default.
        ''' </summary>
        Private _iD As Guid
        Private _name As String
        ''' <summary>
        ''' Read as text from the row's institutionNr; VendorService does not parse it as a number,
        ''' so it reaches callers as ReferenceData.Text returns it.
        ''' </summary>
        Private _institutionNr As String
        ''' <summary>
        ''' GetInstitutions sets this through StatusOf, so rows carry only "A" or "D". The blank
        ''' entry is given "A" whatever activeOnly is.
        ''' </summary>
        Private _status As String

        Public Property ID() As Guid
            Get
                Return _iD
            End Get
            Set(ByVal value As Guid)
                _iD = value
            End Set
        End Property

        ''' <summary>
        ''' Read from the row's name; the blank entry's Name is String.Empty, and its other text
        ''' fields are set the same way.
        ''' </summary>
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' The institution number of the transaction files.
        ''' </summary>
        Public Property InstitutionNr() As String
            Get
                Return _institutionNr
            End Get
            Set(ByVal value As String)
                _institutionNr = value
            End Set
        End Property

        ''' <summary>
        ''' "A" active, "D" inactive.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A vendor status (Active, Pending ...).
    ''' </summary>
    <Serializable()> _
    Public Class cVendorStatusCode

        ''' <summary>
        ''' Read as ReferenceData.NullableInteger(row, "id").Value. A vendorStatus row whose id
        ''' yields no value makes .Value throw, and GetVendorStatusCode fails as a whole.
        ''' </summary>
        Private _iD As Integer
        ''' <summary>
        ''' Read with ReferenceData.Code, while the description in StatusCodeDc is read with
        ''' ReferenceData.Text.
        ''' </summary>
        Private _vendorStatusCd As String
        Private _statusCodeDc As String

        ''' <summary>
        ''' The status's number; search criteria name statuses by it.
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return _iD
            End Get
            Set(ByVal value As Integer)
                _iD = value
            End Set
        End Property

        ''' <summary>
        ''' The code as stored on vendor status rows.
        ''' </summary>
        Public Property VendorStatusCd() As String
            Get
                Return _vendorStatusCd
            End Get
            Set(ByVal value As String)
                _vendorStatusCd = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the text from the row's description. GetVendorStatusCode has no blank entry and no
        ''' active filter, so every vendorStatus row appears, in file order.
        ''' </summary>
        Public Property StatusCodeDc() As String
            Get
                Return _statusCodeDc
            End Get
            Set(ByVal value As String)
                _statusCodeDc = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A kind of violation a vendor can be cited for, with its sanction points.
    ''' </summary>
    <Serializable()> _
    Public Class cVendorViolationType

        ''' <summary>
        ''' From the violationType row's id. GetVendorViolationTypes never sets it on the blank
        ''' entry, which therefore keeps the Guid default.
        ''' </summary>
        Private _iD As Guid
        Private _name As String
        ''' <summary>
        ''' Filled by CShort on the row's sanctionPts integer, so values must lie in -32768 to
        ''' 32767. For example, 12 becomes 12, while 40000 throws OverflowException; the blank entry
        ''' keeps 0.
        ''' </summary>
        Private _sanctionPts As Short
        ''' <summary>
        ''' Set through StatusOf for rows, so it holds only "A" or "D". With activeOnly, the "D"
        ''' rows are never built, leaving the blank entry's "A" and the active rows.
        ''' </summary>
        Private _status As String

        Public Property ID() As Guid
            Get
                Return _iD
            End Get
            Set(ByVal value As Guid)
                _iD = value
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

        Public Property SanctionPts() As Short
            Get
                Return _sanctionPts
            End Get
            Set(ByVal value As Short)
                _sanctionPts = value
            End Set
        End Property

        ''' <summary>
        ''' "A" active, "D" inactive.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A reason for rating a vendor high risk.
    ''' </summary>
    <Serializable()> _
    Public Class cVendorRiskType

        ''' <summary>
        ''' Filled from a riskType row's id. Only id, name and status are read, and the blank entry
        ''' keeps the Guid default here.
        ''' </summary>
        Private _iD As Guid
        Private _name As String
        ''' <summary>
        ''' Follows the same rule as the other reference lists: StatusOf gives rows "A" or "D",
        ''' activeOnly drops the "D" rows before they are built, and the blank entry always carries
        ''' "A".
        ''' </summary>
        Private _status As String

        Public Property ID() As Guid
            Get
                Return _iD
            End Get
            Set(ByVal value As Guid)
                _iD = value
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
        ''' "A" active, "D" inactive.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A contact person of a chain or an owner.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class cContactReadOnly

        ''' <summary>
        ''' Serves as one base for chain and owner contacts, so both lists carry the same four
        ''' fields. Owner contacts are copied from the server's OwnerContact values; chain contacts
        ''' are read from contact elements under the chain's entry in chains.xml.
        ''' </summary>
        Private _firstName As String
        Private _lastName As String
        ''' <summary>
        ''' For chains, both type codes are read with ReferenceData.Code and the two names with
        ''' ReferenceData.Text. For owners, all four are copied unchanged from the server.
        ''' </summary>
        Private _contactTypeCd As String
        ''' <summary>
        ''' Holds only a type code. Neither GetChains nor GetOwners resolves it against the holder's
        ''' address list, so pairing a contact with an address is left to the caller.
        ''' </summary>
        Private _addressTypeCd As String

        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                _firstName = value
            End Set
        End Property

        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                _lastName = value
            End Set
        End Property

        Public Property ContactTypeCd() As String
            Get
                Return _contactTypeCd
            End Get
            Set(ByVal value As String)
                _contactTypeCd = value
            End Set
        End Property

        ''' <summary>
        ''' The type of the chain address the contact is reached at.
        ''' </summary>
        Public Property AddressTypeCd() As String
            Get
                Return _addressTypeCd
            End Get
            Set(ByVal value As String)
                _addressTypeCd = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A contact person of a chain.
    ''' </summary>
    <Serializable()> _
    Public Class cChainContactReadOnly
        Inherits cContactReadOnly
    End Class

    ''' <summary>
    ''' A contact person of an owner.
    ''' </summary>
    <Serializable()> _
    Public Class cOwnerContactReadOnly
        Inherits cContactReadOnly
    End Class

    ''' <summary>
    ''' A wholesaler vendors buy from.
    ''' </summary>
    <Serializable()> _
    Public Class cWholesalerReadOnly

        ''' <summary>
        ''' Holds only an identity and a display name; cWholesalerDatasetReadOnlyEntity groups these
        ''' in one list.
        ''' </summary>
        Private _iD As Guid
        Private _name As String

        Public Property ID() As Guid
            Get
                Return _iD
            End Get
            Set(ByVal value As Guid)
                _iD = value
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

    End Class

    ''' <summary>
    ''' An address of a chain or an owner, as the vendor screens show it.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class cAddressReadOnly

        ''' <summary>
        ''' Serves as one base for chain and owner addresses, so both carry the same eleven string
        ''' fields. GetOwners copies each from the server's OwnerAddress; GetChains reads each from
        ''' the address elements under the chain's entry in chains.xml.
        ''' </summary>
        Private _addressTypeCd As String
        Private _streetAddrLine1 As String
        Private _streetAddrLine2 As String
        Private _location As String
        Private _suite As String
        Private _pOBox As String
        Private _city As String
        Private _state As String
        Private _zipCode As String
        Private _zipPlus4 As String
        Private _countyNm As String

        ''' <summary>
        ''' For chains, this is the only address field read with ReferenceData.Code; the other ten
        ''' come through ReferenceData.Text.
        ''' </summary>
        Public Property AddressTypeCd() As String
            Get
                Return _addressTypeCd
            End Get
            Set(ByVal value As String)
                _addressTypeCd = value
            End Set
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

        Public Property Location() As String
            Get
                Return _location
            End Get
            Set(ByVal value As String)
                _location = value
            End Set
        End Property

        Public Property Suite() As String
            Get
                Return _suite
            End Get
            Set(ByVal value As String)
                _suite = value
            End Set
        End Property

        ''' <summary>
        ''' GetChains reads this from the value named poBox, whose casing differs from the property
        ''' name.
        ''' </summary>
        Public Property POBox() As String
            Get
                Return _pOBox
            End Get
            Set(ByVal value As String)
                _pOBox = value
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
        ''' ZipCode and ZipPlus4 stay separate strings, and nothing here joins or formats them, so
        ''' any combined form is built by the caller.
        ''' </summary>
        Public Property ZipCode() As String
            Get
                Return _zipCode
            End Get
            Set(ByVal value As String)
                _zipCode = value
            End Set
        End Property

        Public Property ZipPlus4() As String
            Get
                Return _zipPlus4
            End Get
            Set(ByVal value As String)
                _zipPlus4 = value
            End Set
        End Property

        ''' <summary>
        ''' Copied as given like the other address fields, with no lookup against any county list.
        ''' </summary>
        Public Property CountyNm() As String
            Get
                Return _countyNm
            End Get
            Set(ByVal value As String)
                _countyNm = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' An address of a chain.
    ''' </summary>
    <Serializable()> _
    Public Class cChainAddressReadOnly
        Inherits cAddressReadOnly
    End Class

    ''' <summary>
    ''' An address of an owner.
    ''' </summary>
    <Serializable()> _
    Public Class cOwnerAddressReadOnly
        Inherits cAddressReadOnly
    End Class

End Namespace
