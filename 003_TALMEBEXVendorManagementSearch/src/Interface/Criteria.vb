Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.Search.Interface.BusinessEntities
Imports TALMEBEX.VendorManagementProxyService

Namespace Global.TALMEBEX.VendorManagement.Search.Interface

    ''' <summary>
    ''' The vendor search criteria shared by the search screens, and the searches themselves. The
    ''' search screen binds its fields to the properties here; the vendor list screen uses the
    ''' "List" properties. Empty texts and empty IDs do not restrict a search. StatusCodeIDs holds
    ''' the IDs of the chosen vendor status codes separated by commas, and a status filter needs an
    ''' as-of date (and an as-of date needs a status filter). The searches go to the vendor
    ''' management service and are translated with the registered search translators. The search
    ''' module's controller registers it in the root work item.
    ''' </summary>
    Public Class Criteria

        Private _proxyService As IVendorManagementProxyService
        Private _translatorService As IEntityTranslatorService

        Private _vendorID As String = String.Empty
        Private _vendorName As String = String.Empty
        Private _city As String = String.Empty
        Private _zipCode As String = String.Empty
        Private _foodStampId As String = String.Empty
        Private _statusCodeIDs As String = String.Empty
        Private _statusAsOfDate As Nullable(Of Date)
        Private _localAgencyGuid As Guid
        Private _ownerGuid As Guid
        Private _chainGuid As Guid
        Private _sortOrder As String = String.Empty

        Private _vendorIDListSearch As String = String.Empty
        Private _statusAsOfDateList As Date
        Private _statusCodeIDList As String = String.Empty

        ''' <summary>
        ''' Number of rows the last Search returned; Nothing before the first search and after Clear.
        ''' </summary>
        Private _resultCount As Nullable(Of Integer)

#Region "Services"

        <ServiceDependency()> _
        Public Property ProxyService() As IVendorManagementProxyService
            Get
                Return _proxyService
            End Get
            Set(ByVal value As IVendorManagementProxyService)
                _proxyService = value
            End Set
        End Property

        <ServiceDependency()> _
        Public Property TranslatorService() As IEntityTranslatorService
            Get
                Return _translatorService
            End Get
            Set(ByVal value As IEntityTranslatorService)
                _translatorService = value
            End Set
        End Property

#End Region

#Region "Search criteria"

        ''' <summary>
        ''' The forward-facing vendor number, as typed; leading zeros do not matter.
        ''' </summary>
        Public Property VendorID() As String
            Get
                Return _vendorID
            End Get
            Set(ByVal value As String)
                _vendorID = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Part of the store or alias name.
        ''' </summary>
        Public Property VendorName() As String
            Get
                Return _vendorName
            End Get
            Set(ByVal value As String)
                _vendorName = If(value, String.Empty)
            End Set
        End Property

        Public Property City() As String
            Get
                Return _city
            End Get
            Set(ByVal value As String)
                _city = If(value, String.Empty)
            End Set
        End Property

        Public Property ZipCode() As String
            Get
                Return _zipCode
            End Get
            Set(ByVal value As String)
                _zipCode = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>
        ''' The vendor's SNAP/FDPIR identifier.
        ''' </summary>
        Public Property FoodStampId() As String
            Get
                Return _foodStampId
            End Get
            Set(ByVal value As String)
                _foodStampId = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Comma-separated IDs of vendor status codes; never Nothing.
        ''' </summary>
        Public Property StatusCodeIDs() As String
            Get
                Return _statusCodeIDs
            End Get
            Set(ByVal value As String)
                _statusCodeIDs = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>
        ''' The day on which the vendor's status is looked at.
        ''' </summary>
        Public Property StatusAsOfDate() As Nullable(Of Date)
            Get
                Return _statusAsOfDate
            End Get
            Set(ByVal value As Nullable(Of Date))
                _statusAsOfDate = value
            End Set
        End Property

        Public Property LocalAgencyGuid() As Guid
            Get
                Return _localAgencyGuid
            End Get
            Set(ByVal value As Guid)
                _localAgencyGuid = value
            End Set
        End Property

        Public Property OwnerGuid() As Guid
            Get
                Return _ownerGuid
            End Get
            Set(ByVal value As Guid)
                _ownerGuid = value
            End Set
        End Property

        Public Property ChainGuid() As Guid
            Get
                Return _chainGuid
            End Get
            Set(ByVal value As Guid)
                _chainGuid = value
            End Set
        End Property

        ''' <summary>
        ''' One letter naming the sort column: I vendor ID, N name, A address, C city, S status,
        ''' L local agency; upper case ascending, lower case descending.
        ''' </summary>
        Public Property SortOrder() As String
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As String)
                _sortOrder = If(value, String.Empty)
            End Set
        End Property

#End Region

#Region "Report parameters and display"

        ''' <summary>
        ''' The vendor name as the search uses it: trimmed.
        ''' </summary>
        Public ReadOnly Property VendorNameForSearch() As String
            Get
                Return _vendorName.Trim()
            End Get
        End Property

        ''' <summary>
        ''' The as-of date as "MM/dd/yyyy", or empty.
        ''' </summary>
        Public ReadOnly Property StatusAsOfDateString() As String
            Get
                If _statusAsOfDate.HasValue Then
                    Return _statusAsOfDate.Value.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' The chosen local agency's ID as text, or empty when none is chosen.
        ''' </summary>
        Public ReadOnly Property LocalAgency() As String
            Get
                Return GuidText(_localAgencyGuid)
            End Get
        End Property

        Public ReadOnly Property Owner() As String
            Get
                Return GuidText(_ownerGuid)
            End Get
        End Property

        Public ReadOnly Property Chain() As String
            Get
                Return GuidText(_chainGuid)
            End Get
        End Property

        ''' <summary>
        ''' "n vendor(s) matched the criteria." after a search; empty before the first search and
        ''' after Clear.
        ''' </summary>
        Public ReadOnly Property ResultsString() As String
            Get
                If _resultCount.HasValue Then
                    Return String.Format("{0} vendor(s) matched the criteria.", _resultCount.Value)
                End If
                Return String.Empty
            End Get
        End Property

#End Region

#Region "Vendor list criteria"

        ''' <summary>
        ''' The vendor number typed on the vendor list; empty for the whole list.
        ''' </summary>
        Public Property VendorIDListSearch() As String
            Get
                Return _vendorIDListSearch
            End Get
            Set(ByVal value As String)
                _vendorIDListSearch = If(value, String.Empty)
            End Set
        End Property

        Public Property StatusAsOfDateList() As Date
            Get
                Return _statusAsOfDateList
            End Get
            Set(ByVal value As Date)
                _statusAsOfDateList = value
            End Set
        End Property

        ''' <summary>
        ''' The status code IDs the vendor list shows (the active status).
        ''' </summary>
        Public Property StatusCodeIDList() As String
            Get
                Return _statusCodeIDList
            End Get
            Set(ByVal value As String)
                _statusCodeIDList = If(value, String.Empty)
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' A status filter and an as-of date go together (both given or both left out), and at
        ''' least one search value is given. The search screen reports the first rule with message
        ''' 9003 and the second with 9030.
        ''' </summary>
        Public Function IsValid() As Boolean
            If (_statusCodeIDs.Length > 0) <> _statusAsOfDate.HasValue Then
                Return False
            End If
            Return _vendorID.Trim().Length > 0 OrElse _vendorName.Trim().Length > 0 OrElse _city.Trim().Length > 0 OrElse _
                   _zipCode.Trim().Length > 0 OrElse _foodStampId.Trim().Length > 0 OrElse _statusCodeIDs.Length > 0 OrElse _
                   Not _localAgencyGuid.Equals(Guid.Empty) OrElse Not _ownerGuid.Equals(Guid.Empty) OrElse Not _chainGuid.Equals(Guid.Empty)
        End Function

        ''' <summary>
        ''' Runs the search with every criterion and the sort order, and remembers the number of
        ''' rows for ResultsString.
        ''' </summary>
        Public Function Search() As ClientList(Of cSearchVendorDataset)
            Dim rows As ClientList(Of cSearchVendorDataset) = RunSearch(_vendorID, VendorNameForSearch, _city, _zipCode, _foodStampId, _
                                                                        _statusCodeIDs, _statusAsOfDate, _localAgencyGuid, _ownerGuid, _chainGuid, _sortOrder)
            _resultCount = rows.Count
            Return rows
        End Function

        ''' <summary>
        ''' The vendors with the number in VendorIDListSearch, whatever their status, by vendor
        ''' number.
        ''' </summary>
        Public Function LoadList() As ClientList(Of cSearchVendorDataset)
            Return RunSearch(_vendorIDListSearch, String.Empty, String.Empty, String.Empty, String.Empty, _
                             String.Empty, Nothing, Guid.Empty, Guid.Empty, Guid.Empty, "I")
        End Function

        ''' <summary>
        ''' The vendor list: vendors with a status in StatusCodeIDList on StatusAsOfDateList (and the
        ''' number in VendorIDListSearch when one is set), by vendor number. The vendor list runs
        ''' this on a background task.
        ''' </summary>
        Public Function LoadListSearchAsync() As ClientList(Of cSearchVendorDataset)
            Return RunSearch(_vendorIDListSearch, String.Empty, String.Empty, String.Empty, String.Empty, _
                             _statusCodeIDList, _statusAsOfDateList, Guid.Empty, Guid.Empty, Guid.Empty, "I")
        End Function

        ''' <summary>
        ''' Empties the search screen's criteria, sets the as-of date back to now and forgets the
        ''' last result count. The vendor list criteria are left as they are.
        ''' </summary>
        Public Sub Clear()
            _vendorID = String.Empty
            _vendorName = String.Empty
            _city = String.Empty
            _zipCode = String.Empty
            _foodStampId = String.Empty
            _statusCodeIDs = String.Empty
            _statusAsOfDate = Date.Now
            _localAgencyGuid = Guid.Empty
            _ownerGuid = Guid.Empty
            _chainGuid = Guid.Empty
            _sortOrder = String.Empty
            _resultCount = Nothing
        End Sub

        Private Function RunSearch(ByVal vendorId As String, ByVal vendorName As String, ByVal city As String, ByVal zipCode As String, _
                                   ByVal foodStampId As String, ByVal statusCodeIds As String, ByVal statusAsOfDate As Nullable(Of Date), _
                                   ByVal localAgencyId As Guid, ByVal ownerId As Guid, ByVal chainId As Guid, ByVal sortOrder As String) As ClientList(Of cSearchVendorDataset)
            Dim result As VendorSearchDatasetEntity = _proxyService.SearchVendors(vendorId.Trim(), vendorName, city.Trim(), zipCode.Trim(), foodStampId.Trim(), _
                                                                                  statusCodeIds, statusAsOfDate, localAgencyId, ownerId, chainId, sortOrder)
            Return _translatorService.Translate(Of cVendorSearchDatasetEntity)(result).cSearchVendorDatasetList
        End Function

        Private Shared Function GuidText(ByVal value As Guid) As String
            If value.Equals(Guid.Empty) Then
                Return String.Empty
            End If
            Return value.ToString()
        End Function

#End Region

    End Class

End Namespace
