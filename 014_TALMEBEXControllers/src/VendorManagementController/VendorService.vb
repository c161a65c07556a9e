Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagementController.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementController.Interface.Services
Imports TALMEBEX.VendorManagementProxyService

Namespace VendorManagementController.Interface.Services

    ''' <summary>
    ''' Read-only lists about vendors. A blank entry, when asked for, comes first; activeOnly leaves
    ''' out inactive rows.
    ''' </summary>
    Public Interface IVendorService

        ''' <summary>
        ''' Returns institutions from the institution rows of vendorreference.xml, in file order
        ''' after the optional blank entry. Each Status is "A" or "D" from the row's active check.
        ''' </summary>
        Function GetInstitutions(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cInstitutionReadonly)

        ''' <summary>
        ''' Every vendor status.
        ''' </summary>
        Function GetVendorStatusCode() As ClientList(Of cVendorStatusCode)

        ''' <summary>
        ''' The claim error codes of one file record type, X9.93 version and ARF type (padding and
        ''' case ignored).
        ''' </summary>
        Function GetClaimErrorCodes(ByVal withBlank As Boolean, ByVal fileRecordTypeCd As String, ByVal xVersionCd As String, ByVal arfTypeCd As String) As ClientList(Of cClaimErrorCodeReadonly)

        ''' <summary>
        ''' The chains of the owners the server holds.
        ''' </summary>
        Function GetChains(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cVendorChainReadOnly)

        ''' <summary>
        ''' The owners the server holds.
        ''' </summary>
        Function GetOwners(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cVendorOwnerReadOnly)

        ''' <summary>
        ''' The violation types, for the presenters' violation lists.
        ''' </summary>
        Function GetVendorViolationTypes(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cVendorViolationType)

        ''' <summary>
        ''' The high-risk reasons, for the presenters' risk lists.
        ''' </summary>
        Function GetVendorRiskTypes(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cVendorRiskType)

    End Interface

End Namespace

Namespace VendorManagementController.Services

    ''' <summary>
    ''' Owners and chains come from the vendor-management server (its owner data, kept until
    ''' ResetOwners); a chain's ACH account, contacts and addresses come from Data\chains.xml. The
    ''' other lists are read from Data\vendorreference.xml.
    ''' </summary>
    Public Class VendorService
        Implements IVendorService

        ''' <summary>
        ''' The code category name the server's owner call asks for.
        ''' </summary>
        Private Const AddressTypeCategory As String = "Address Type"

        ''' <summary>
        ''' Passed to every ReferenceData.Load call: GetChains loads chains.xml from it, and the
        ''' reference lists load vendorreference.xml.
        ''' </summary>
        Private ReadOnly _dataFolder As String
        ''' <summary>
        ''' Called only from Owners, and at most once between resets while the owner data is held.
        ''' </summary>
        Private ReadOnly _proxyService As IVendorManagementProxyService
        ''' <summary>
        ''' Guards _owners so that Owners and ResetOwners never check and assign it at the same
        ''' time.
        ''' </summary>
        Private ReadOnly _ownerLock As New Object
        ''' <summary>
        ''' Stays Nothing until the first owner or chain list is asked for, and again after
        ''' ResetOwners. Otherwise GetOwners and GetChains both read this one object.
        ''' </summary>
        Private _owners As OwnerDatasetEntity

        ''' <summary>
        ''' Uses the Data folder beside the assembly for both XML files.
        ''' </summary>
        Public Sub New(ByVal proxyService As IVendorManagementProxyService)
            Me.New(Nothing, proxyService)
        End Sub

        ''' <param name="dataFolder">Folder holding vendorreference.xml and chains.xml; Nothing for the Data folder beside the assembly.</param>
        ''' <param name="proxyService">The vendor-management server.</param>
        Public Sub New(ByVal dataFolder As String, ByVal proxyService As IVendorManagementProxyService)
            _dataFolder = dataFolder
            _proxyService = proxyService
        End Sub

        ''' <summary>
        ''' Drops the owner data, so the next owner or chain list is read from the server again.
        ''' </summary>
        Friend Sub ResetOwners()
            ' Taking the lock waits for any server call already running inside Owners, so that
            ' call's result cannot overwrite the reset afterwards.
            SyncLock _ownerLock
                _owners = Nothing
            End SyncLock
        End Sub

#Region " Reference lists "

        ''' <summary>
        ''' Builds a fresh list on every call: the blank entry if asked for, then one item per
        ''' institution row that Reference lets through.
        ''' </summary>
        Public Function GetInstitutions(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cInstitutionReadonly) Implements IVendorService.GetInstitutions
            Dim result As New ClientList(Of cInstitutionReadonly)
            If withBlank Then
                ' The blank entry is added even when activeOnly is True; it carries Status "A",
                ' and its ID stays the Guid default.
                result.Add(New cInstitutionReadonly With {.Name = String.Empty, .InstitutionNr = String.Empty, .Status = "A"})
            End If
            For Each row As XElement In Reference("institution", activeOnly)
                result.Add(New cInstitutionReadonly With {
                    .ID = ReferenceData.Guid(row, "id"),
                    .Name = ReferenceData.Text(row, "name"),
                    .InstitutionNr = ReferenceData.Text(row, "institutionNr"),
                    .Status = StatusOf(row)})
            Next
            Return result
        End Function

        Public Function GetVendorStatusCode() As ClientList(Of cVendorStatusCode) Implements IVendorService.GetVendorStatusCode
            Dim result As New ClientList(Of cVendorStatusCode)
            ' Passes False, so inactive status rows are included as well; this list has no
            ' activeOnly or blank option.
            For Each row As XElement In Reference("vendorStatus", False)
                ' .Value requires each row's id to yield an integer. A row without one makes the
                ' whole call throw InvalidOperationException.
                result.Add(New cVendorStatusCode With {
                    .ID = ReferenceData.NullableInteger(row, "id").Value,
                    .VendorStatusCd = ReferenceData.Code(row, "cd"),
                    .StatusCodeDc = ReferenceData.Text(row, "description")})
            Next
            Return result
        End Function

        Public Function GetClaimErrorCodes(ByVal withBlank As Boolean, ByVal fileRecordTypeCd As String, ByVal xVersionCd As String, ByVal arfTypeCd As String) As ClientList(Of cClaimErrorCodeReadonly) Implements IVendorService.GetClaimErrorCodes
            Dim result As New ClientList(Of cClaimErrorCodeReadonly)
            If withBlank Then
                result.Add(New cClaimErrorCodeReadonly With {.CodeValue = String.Empty, .CodeDesc = String.Empty})
            End If
            ' Claim error rows are not filtered by active status; only the three codes decide
            ' which rows are returned.
            For Each row As XElement In Reference("claimErrorCode", False)
                ' All three codes must match after trimming and ignoring case, and AndAlso stops
                ' at the first mismatch. For example, a row fileRecordTypeCd of " ab " matches the
                ' argument "AB". A Nothing argument matches only rows whose value is Nothing,
                ' empty or blank.
                If SameCode(ReferenceData.Text(row, "fileRecordTypeCd"), fileRecordTypeCd) AndAlso
                   SameCode(ReferenceData.Text(row, "xVersionCd"), xVersionCd) AndAlso
                   SameCode(ReferenceData.Text(row, "arfTypeCd"), arfTypeCd) Then
                    ' Rows keep file order; the combined code and description text comes from
                    ' ErrorCodeDescription on the entity.
                    result.Add(New cClaimErrorCodeReadonly With {.CodeValue = ReferenceData.Text(row, "codeValue"), .CodeDesc = ReferenceData.Text(row, "codeDesc")})
                End If
            Next
            Return result
        End Function

        Public Function GetVendorViolationTypes(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cVendorViolationType) Implements IVendorService.GetVendorViolationTypes
            Dim result As New ClientList(Of cVendorViolationType)
            If withBlank Then
                ' The blank entry keeps SanctionPts 0 and the default ID, and it is added whatever
                ' activeOnly is.
                result.Add(New cVendorViolationType With {.Name = String.Empty, .Status = "A"})
            End If
            For Each row As XElement In Reference("violationType", activeOnly)
                ' The sanctionPts value must exist, or .Value throws, and must fit in a Short, or
                ' CShort throws OverflowException.
                result.Add(New cVendorViolationType With {
                    .ID = ReferenceData.Guid(row, "id"),
                    .Name = ReferenceData.Text(row, "name"),
                    .SanctionPts = CShort(ReferenceData.NullableInteger(row, "sanctionPts").Value),
                    .Status = StatusOf(row)})
            Next
            Return result
        End Function

        Public Function GetVendorRiskTypes(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cVendorRiskType) Implements IVendorService.GetVendorRiskTypes
            Dim result As New ClientList(Of cVendorRiskType)
            If withBlank Then
                result.Add(New cVendorRiskType With {.Name = String.Empty, .Status = "A"})
            End If
            ' Follows the same pattern as the violation types without sanction points; Reference
            ' drops inactive rows before any item is built.
            For Each row As XElement In Reference("riskType", activeOnly)
                result.Add(New cVendorRiskType With {.ID = ReferenceData.Guid(row, "id"), .Name = ReferenceData.Text(row, "name"), .Status = StatusOf(row)})
            Next
            Return result
        End Function

#End Region

#Region " Owners and chains "

        ''' <summary>
        ''' Copies the server's owners into new read-only items with new lists, so changes callers
        ''' make to the result do not touch the held owner data.
        ''' </summary>
        Public Function GetOwners(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cVendorOwnerReadOnly) Implements IVendorService.GetOwners
            Dim result As New ClientList(Of cVendorOwnerReadOnly)
            If withBlank Then
                result.Add(New cVendorOwnerReadOnly With {.Name = String.Empty, .Status = "A"})
            End If
            ' Owners() calls the server only the first time after a reset. Later calls reuse the
            ' held data, so owners changed on the server appear only after ResetOwners.
            For Each owner As VendorOwner In Owners().VendorOwnerList
                ' activeOnly tests the server's status text with IsActiveStatus: "A" and " a "
                ' pass, while "D" and Nothing do not.
                If Not activeOnly OrElse IsActiveStatus(owner.Status) Then
                    Dim item As New cVendorOwnerReadOnly With {
                        .ID = owner.ID,
                        .Name = owner.Name,
                        .Status = owner.Status,
                        .ACHBankName = owner.ACHBankName,
                        .ACHRoutingNumber = owner.ACHRoutingNumber,
                        .ACHAccountNumber = owner.ACHAccountNumber,
                        .ACHAcctTypeCd = owner.ACHAcctTypeCd}
                    ' Contacts and then addresses are copied field by field in the server's order
                    ' into the lists the item created empty.
                    For Each contact As OwnerContact In owner.OwnerContactList
                        item.cOwnerContactReadOnlyList.Add(New cOwnerContactReadOnly With {
                            .FirstName = contact.FirstName,
                            .LastName = contact.LastName,
                            .ContactTypeCd = contact.ContactTypeCd,
                            .AddressTypeCd = contact.AddressTypeCd})
                    Next
                    For Each address As OwnerAddress In owner.OwnerAddressList
                        item.cOwnerAddressReadOnlyList.Add(New cOwnerAddressReadOnly With {
                            .AddressTypeCd = address.AddressTypeCd,
                            .StreetAddrLine1 = address.StreetAddrLine1,
                            .StreetAddrLine2 = address.StreetAddrLine2,
                            .Location = address.Location,
                            .Suite = address.Suite,
                            .POBox = address.POBox,
                            .City = address.City,
                            .State = address.State,
                            .ZipCode = address.ZipCode,
                            .ZipPlus4 = address.ZipPlus4,
                            .CountyNm = address.CountyNm})
                    Next
                    result.Add(item)
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' Each chain once, in the order the server lists them.
        ''' </summary>
        Public Function GetChains(ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cVendorChainReadOnly) Implements IVendorService.GetChains
            Dim result As New ClientList(Of cVendorChainReadOnly)
            If withBlank Then
                result.Add(New cVendorChainReadOnly With {.Name = String.Empty, .Status = "A"})
            End If
            ' Tracks chain IDs already handled, because the same chain can be listed under several
            ' owners.
            Dim seen As New HashSet(Of Guid)
            ' chains.xml is loaded once per call, before the loop, and searched for each chain.
            Dim details As XElement = ReferenceData.Load(_dataFolder, "chains.xml")
            ' SelectMany walks owners in server order and each owner's chains in their own order,
            ' which fixes the order of the result.
            For Each chain As OwnerChainList In Owners().VendorOwnerList.SelectMany(Function(o) o.OwnerChainListList)
                ' seen.Add runs first and returns False for a repeat, so the first listing of a
                ' chain decides. For example, a chain listed "D" under one owner and then "A"
                ' under another gives no item when activeOnly is True.
                If seen.Add(chain.ChainID) AndAlso (Not activeOnly OrElse IsActiveStatus(chain.Status)) Then
                    Dim item As New cVendorChainReadOnly With {.ID = chain.ChainID, .Name = chain.Name, .Status = chain.Status}
                    ' Copied to a local so the lambda below compares each chain element against
                    ' this chain's ID.
                    Dim chainId As Guid = chain.ChainID
                    ' The first chain element with this id wins; any further elements with the
                    ' same id are ignored.
                    Dim detail As XElement = details.Elements("chain").FirstOrDefault(Function(c) ReferenceData.Guid(c, "id") = chainId)
                    ' Without a detail element, the chain is still returned, with Nothing in its
                    ' ACH fields and empty contact and address lists.
                    If detail IsNot Nothing Then
                        item.ACHBankName = ReferenceData.Text(detail, "achBankName")
                        item.ACHRoutingNumber = ReferenceData.Text(detail, "achRoutingNumber")
                        item.ACHAccountNumber = ReferenceData.Text(detail, "achAccountNumber")
                        item.ACHAcctTypeCd = ReferenceData.Code(detail, "achAcctTypeCd")
                        For Each contact As XElement In detail.Elements("contact")
                            item.cChainContactReadOnlyList.Add(New cChainContactReadOnly With {
                                .FirstName = ReferenceData.Text(contact, "firstName"),
                                .LastName = ReferenceData.Text(contact, "lastName"),
                                .ContactTypeCd = ReferenceData.Code(contact, "contactTypeCd"),
                                .AddressTypeCd = ReferenceData.Code(contact, "addressTypeCd")})
                        Next
                        For Each address As XElement In detail.Elements("address")
                            item.cChainAddressReadOnlyList.Add(New cChainAddressReadOnly With {
                                .AddressTypeCd = ReferenceData.Code(address, "addressTypeCd"),
                                .StreetAddrLine1 = ReferenceData.Text(address, "streetAddrLine1"),
                                .StreetAddrLine2 = ReferenceData.Text(address, "streetAddrLine2"),
                                .Location = ReferenceData.Text(address, "location"),
                                .Suite = ReferenceData.Text(address, "suite"),
                                .POBox = ReferenceData.Text(address, "poBox"),
                                .City = ReferenceData.Text(address, "city"),
                                .State = ReferenceData.Text(address, "state"),
                                .ZipCode = ReferenceData.Text(address, "zipCode"),
                                .ZipPlus4 = ReferenceData.Text(address, "zipPlus4"),
                                .CountyNm = ReferenceData.Text(address, "countyNm")})
                        Next
                    End If
                    result.Add(item)
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' The server's owner data, fetched on first use after a reset.
        ''' </summary>
        Private Function Owners() As OwnerDatasetEntity
            ' The lock makes concurrent first callers wait for a single server call instead of
            ' each fetching the owner data.
            SyncLock _ownerLock
                If _owners Is Nothing Then
                    ' If the server call throws, _owners stays Nothing and the next call tries
                    ' again; the same happens if the call returns Nothing.
                    _owners = _proxyService.GetOwners(AddressTypeCategory)
                End If
                ' Every caller gets the same held object until ResetOwners clears it.
                Return _owners
            End SyncLock
        End Function

#End Region

        ''' <summary>
        ''' Loads vendorreference.xml on each call. Where is deferred, so the active filter runs
        ''' only as the caller enumerates the rows.
        ''' </summary>
        Private Function Reference(ByVal elementName As String, ByVal activeOnly As Boolean) As IEnumerable(Of XElement)
            Return ReferenceData.Load(_dataFolder, "vendorreference.xml").Elements(elementName).Where(Function(r) Not activeOnly OrElse ReferenceData.IsActive(r))
        End Function

        Private Shared Function StatusOf(ByVal row As XElement) As String
            ' Turns ReferenceData.IsActive into the "A" or "D" codes the entity Status properties
            ' hold, so rows never carry other status text.
            Return If(ReferenceData.IsActive(row), "A", "D")
        End Function

        Private Shared Function IsActiveStatus(ByVal status As String) As Boolean
            ' Nothing becomes empty text and fails; "A", "a" and " A " all pass.
            Return If(status, String.Empty).Trim().Equals("A", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function SameCode(ByVal first As String, ByVal second As String) As Boolean
            ' Nothing and empty text count as equal, as do " x9 " and "X9".
            Return String.Equals(If(first, String.Empty).Trim(), If(second, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

End Namespace
