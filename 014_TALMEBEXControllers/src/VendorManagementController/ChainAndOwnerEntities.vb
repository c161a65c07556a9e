Namespace VendorManagementController.Interface.BusinessEntities

    ''' <summary>
    ''' A claim error (MRC) code of the auto-reconciliation files.
    ''' </summary>
    <Serializable()> _
    Public Class cClaimErrorCodeReadonly

        ''' <summary>
        ''' GetClaimErrorCodes fills both fields from a claimErrorCode row's codeValue and codeDesc
        ''' text. It sets both to String.Empty for the blank entry it can put first.
        ''' </summary>
        Private _codeValue As String
        Private _codeDesc As String

        Public Property CodeValue() As String
            Get
                Return _codeValue
            End Get
            Set(ByVal value As String)
                _codeValue = value
            End Set
        End Property

        Public Property CodeDesc() As String
            Get
                Return _codeDesc
            End Get
            Set(ByVal value As String)
                _codeDesc = value
            End Set
        End Property

        ''' <summary>
        ''' "0001 - Invalid card number"; empty for the blank entry.
        ''' </summary>
        Public ReadOnly Property ErrorCodeDescription() As String
            Get
                ' IsNullOrEmpty treats Nothing the same as String.Empty, so an entry without a
                ' code yields empty text instead of a bare " - " separator.
                If String.IsNullOrEmpty(_codeValue) Then
                    Return String.Empty
                End If
                ' The & operator turns a Nothing CodeDesc into empty text, so CodeValue "12" with
                ' no description gives "12 - " rather than throwing.
                Return _codeValue & " - " & _codeDesc
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A chain or an owner of vendors, with the ACH account its vendors may use.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class cAchHolderReadOnly

        ''' <summary>
        ''' For owners this holds the server owner's ID and for chains the server's ChainID. The
        ''' blank entry that GetOwners or GetChains adds first never sets it, so it keeps the Guid
        ''' default.
        ''' </summary>
        Private _id As Guid
        Private _name As String
        ''' <summary>
        ''' GetOwners and GetChains copy the server's status text unchanged. Their activeOnly test
        ''' trims it and ignores case, so " a" counts as active and Nothing does not.
        ''' </summary>
        Private _status As String
        ''' <summary>
        ''' Owners take all four ACH fields from the server's owner record. Chains take them from
        ''' the matching chain element of chains.xml, and a chain without one keeps all four as
        ''' Nothing.
        ''' </summary>
        Private _achBankName As String
        Private _achRoutingNumber As String
        Private _achAccountNumber As String
        Private _achAcctTypeCd As String

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        ''' <summary>
        ''' The blank entries from GetOwners and GetChains set only Name to String.Empty and Status
        ''' to "A". Their ACH fields therefore stay Nothing and their lists stay empty.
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
        ''' "A" active (a chain's status is code table 113); any other status is deactivated.
        ''' </summary>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

        Public Property ACHBankName() As String
            Get
                Return _achBankName
            End Get
            Set(ByVal value As String)
                _achBankName = value
            End Set
        End Property

        Public Property ACHRoutingNumber() As String
            Get
                Return _achRoutingNumber
            End Get
            Set(ByVal value As String)
                _achRoutingNumber = value
            End Set
        End Property

        Public Property ACHAccountNumber() As String
            Get
                Return _achAccountNumber
            End Get
            Set(ByVal value As String)
                _achAccountNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Bank account type (code table 196).
        ''' </summary>
        Public Property ACHAcctTypeCd() As String
            Get
                ' GetChains reads this field with ReferenceData.Code, while the other three ACH
                ' fields come through ReferenceData.Text.
                Return _achAcctTypeCd
            End Get
            Set(ByVal value As String)
                _achAcctTypeCd = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A chain of stores, with the ACH account, contacts and addresses its vendors may use.
    ''' </summary>
    <Serializable()> _
    Public Class cVendorChainReadOnly
        Inherits cAchHolderReadOnly

        ''' <summary>
        ''' Both lists start as empty ClientLists, so GetChains can Add to them without a check. A
        ''' chain with no details in chains.xml therefore reports empty lists rather than Nothing.
        ''' </summary>
        Private _cChainContactReadOnlyList As New ClientList(Of cChainContactReadOnly)
        Private _cChainAddressReadOnlyList As New ClientList(Of cChainAddressReadOnly)

        Public Property cChainContactReadOnlyList() As ClientList(Of cChainContactReadOnly)
            Get
                Return _cChainContactReadOnlyList
            End Get
            Set(ByVal value As ClientList(Of cChainContactReadOnly))
                ' The setter replaces the list object itself. Assigning Nothing leaves the
                ' property Nothing, so code that enumerates or adds to it would then need a check.
                _cChainContactReadOnlyList = value
            End Set
        End Property

        Public Property cChainAddressReadOnlyList() As ClientList(Of cChainAddressReadOnly)
            Get
                Return _cChainAddressReadOnlyList
            End Get
            Set(ByVal value As ClientList(Of cChainAddressReadOnly))
                _cChainAddressReadOnlyList = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' An owner of vendors, with the ACH account, contacts and addresses its vendors may use.
    ''' </summary>
    <Serializable()> _
    Public Class cVendorOwnerReadOnly
        Inherits cAchHolderReadOnly

        ''' <summary>
        ''' GetOwners fills these from the server owner's OwnerContactList and OwnerAddressList,
        ''' keeping the server's order. They start empty, so an owner with neither still reports two
        ''' empty lists.
        ''' </summary>
        Private _cOwnerContactReadOnlyList As New ClientList(Of cOwnerContactReadOnly)
        Private _cOwnerAddressReadOnlyList As New ClientList(Of cOwnerAddressReadOnly)

        Public Property cOwnerContactReadOnlyList() As ClientList(Of cOwnerContactReadOnly)
            Get
                Return _cOwnerContactReadOnlyList
            End Get
            Set(ByVal value As ClientList(Of cOwnerContactReadOnly))
                _cOwnerContactReadOnlyList = value
            End Set
        End Property

        Public Property cOwnerAddressReadOnlyList() As ClientList(Of cOwnerAddressReadOnly)
            Get
                Return _cOwnerAddressReadOnlyList
            End Get
            Set(ByVal value As ClientList(Of cOwnerAddressReadOnly))
                _cOwnerAddressReadOnlyList = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The wholesalers the server sends.
    ''' </summary>
    <Serializable()> _
    Public Class cWholesalerDatasetReadOnlyEntity

        ''' <summary>
        ''' Starts as an empty list, so an instance made with New can be enumerated at once without
        ''' a Nothing check.
        ''' </summary>
        Private _cWholesalerReadOnlyList As New ClientList(Of cWholesalerReadOnly)

        Public Property cWholesalerReadOnlyList() As ClientList(Of cWholesalerReadOnly)
            Get
                Return _cWholesalerReadOnlyList
            End Get
            Set(ByVal value As ClientList(Of cWholesalerReadOnly))
                _cWholesalerReadOnlyList = value
            End Set
        End Property

    End Class

End Namespace
