' Keeps the vendor owner dataset as a shared service, loading it lazily through the proxy service
' and writing it back on save. The Data property fetches owners, translates them into client
' entities and runs PopulateCustomProperties. Save sends only changed rows, takes the server's
' reply as the new dataset, refreshes the owner cache and rebuilds the filtered list of active
' owners. Reset clears the dataset, the selected owner and ShowAll, so the next read of Data
' reloads from the proxy.
Imports System.Collections.ObjectModel
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.CodeController.Interface
Imports TALMEBEX.VendorManagement.Owners.Interface
Imports TALMEBEX.VendorManagement.Owners.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.VendorManagement.Owners.Interface.Services
Imports TALMEBEX.CacheConfigController.Interface
Imports TALMEBEX.CacheConfigController.Interface.Services


<Service()> _
Public Class Context
    Implements IDisposable


    Private _cacheService As ICacheConfigService
    <ServiceDependency()> _
    Public WriteOnly Property CacheService() As ICacheConfigService
        Set(ByVal value As ICacheConfigService)
            _cacheService = value
        End Set
    End Property


    ''' <summary>
    ''' Nothing until Data is first read, and again after Reset or Dispose; Save uses this field
    ''' directly, so Data must have been read before Save is called.
    ''' </summary>
    Private _data As cOwnerDatasetEntity


    Private _disposedValue As Boolean = False        ' To detect redundant calls
    Private _owner As cVendorOwner
    Private _codeService As TALMEBEX.CodeController.Interface.Services.ICodeService
    Private _proxyService As TALMEBEX.VendorManagementProxyService.IVendorManagementProxyService
    Private _showAll As Boolean = False
    Private _translatorService As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService

    ''' <summary>
    ''' For every owner, this fills each chain's StatusName from the code service, drops repeated
    ''' chains, then sorts chains by FFChainID and vendors by FFVendorID.
    ''' </summary>
    Private Sub PopulateCustomProperties()
        For Each owner As cVendorOwner In _data.cVendorOwnerList
            For Each chain As cOwnerChainList In owner.cOwnerChainListList
                chain.StatusName = _codeService.GetCodeDescription(113, chain.Status)
            Next

            ' Holds the previous chain's FFChainID, so a chain counts as a repeat only when it
            ' equals the one just before it: IDs 5, 5, 7, 5 lose only the second 5. Because the
            ' value starts at 0, a first chain with FFChainID 0 is dropped too.
            Dim listOfChains As Integer = 0
            ' Repeats are gathered here and removed after the loop, not while the same list is
            ' being enumerated.
            Dim uniqueChainsInList As New Collection(Of cOwnerChainList)

            For Each chain As cOwnerChainList In owner.cOwnerChainListList
                If listOfChains.Equals(chain.FFChainID) Then
                    uniqueChainsInList.Add(chain)
                Else
                    listOfChains = chain.FFChainID
                End If
            Next

            For Each chain As cOwnerChainList In uniqueChainsInList
                owner.cOwnerChainListList.Remove(chain)
            Next

            ' Sorting happens after the repeat check, so that check sees the chains in the order
            ' the service returned them.
            owner.cOwnerChainListList.SortList("FFChainID", System.ComponentModel.ListSortDirection.Ascending)
            owner.cOwnerVendorListList.SortList("FFVendorID", System.ComponentModel.ListSortDirection.Ascending)

        Next
    End Sub

    Private Function GetData() As cOwnerDatasetEntity

        Dim entity As Services.VendorManagement.BusinessObjects.OwnerDatasetEntity = _proxyService.GetOwners("Address Type")
        Return _translatorService.Translate(Of cOwnerDatasetEntity)(entity)

    End Function

    Public Function IsDataChanged() As Boolean
        ' Goes through Data, so a call made before any load fetches the dataset first.
        Return Data.CheckIfSaveNeeded()
    End Function

    Public Sub Reset()
        _data = Nothing
        _owner = Nothing
        _showAll = False
    End Sub
    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As TALMEBEX.CodeController.Interface.Services.ICodeService
        Set(ByVal value As TALMEBEX.CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property

    Public ReadOnly Property Data() As cOwnerDatasetEntity
        Get
            If _data Is Nothing Then
                _data = GetData()
                PopulateCustomProperties()
            End If

            Return _data
        End Get
    End Property
    Public Function GetOwnerID() As Guid
        If _owner Is Nothing Then
            Return Guid.Empty
        Else
            Return _owner.ID
        End If
    End Function
    ''' <summary>
    ''' Unchanged rows are pruned from the held dataset before it is sent. If the proxy returns
    ''' Nothing, the held dataset keeps only the changed rows. A reply replaces the dataset, gets
    ''' its custom properties again and triggers the cache update. The filtered list is rebuilt in
    ''' both cases.
    ''' </summary>
    Public Function Save() As cOwnerDatasetEntity
        _data.RemoveUnchanged()

        Dim entity As Services.VendorManagement.BusinessObjects.OwnerDatasetEntity = _proxyService.SaveOwners("Address Type", _translatorService.Translate(Of Services.VendorManagement.BusinessObjects.OwnerDatasetEntity)(_data))

        If entity IsNot Nothing Then
            _data = _translatorService.Translate(Of cOwnerDatasetEntity)(entity)
            PopulateCustomProperties()
            'update the cache
            _cacheService.UpdateOwner()
        End If


        'reset the filter
        BuildFilteredList()

        Return _data

    End Function

    ''' <summary>
    ''' Fills Data.FilteredList from the owners using a criteria table of Deactivate = False;
    ''' reading Data here loads the dataset if it is not yet held.
    ''' </summary>
    Friend Sub BuildFilteredList()

        Dim notDeactivatedList As New Hashtable
        notDeactivatedList.Add("Deactivate", False)
        Data.cVendorOwnerList.FindIntheList(notDeactivatedList, Data.FilteredList)

    End Sub

    <ServiceDependency()> _
    Public Property ProxyService() As TALMEBEX.VendorManagementProxyService.IVendorManagementProxyService
        Get
            Return _proxyService
        End Get

        Set(ByVal Value As TALMEBEX.VendorManagementProxyService.IVendorManagementProxyService)
            _proxyService = Value
        End Set
    End Property
    <ServiceDependency()> _
    Public Property TranslatorService() As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService
        Get
            Return _translatorService
        End Get

        Set(ByVal Value As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService)
            _translatorService = Value
        End Set
    End Property

    Public Property Owner() As cVendorOwner
        Get
            Return _owner
        End Get

        Set(ByVal Value As cVendorOwner)
            _owner = Value
        End Set
    End Property

    Public Property ShowAll() As Boolean
        Get
            Return _showAll
        End Get

        Set(ByVal Value As Boolean)
            _showAll = Value
        End Set
    End Property


    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Only the first call with disposing True clears state and drops the proxy and translator
        ' references; the flag is set even when disposing is False.
        If Not Me._disposedValue Then
            If disposing Then
                Reset()
                _translatorService = Nothing
                _proxyService = Nothing

            End If

        End If
        Me._disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
