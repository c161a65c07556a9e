' Caches price survey data fetched through the vendor management proxy and turns each returned
' business entity into a client entity with the translator service. GetData loads the dataset once
' and sorts it. GetSurveys and GetVendors build lazily cached lists, from that dataset or from the
' proxy. SaveData sends the edited dataset back, replaces the cache with the dataset the server
' returns, and clears the derived lists so they rebuild. Both services come in through the
' dependency properties and must be set before any fetch. Reset empties the caches so the next
' call refetches.
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports Microsoft.Practices.CompositeUI
<Service()> Public Class Context
  Implements IDisposable

#Region " Private Members "
  ''' <summary>
  ''' The cached dataset. Nothing means not loaded yet, and the next GetData call fetches it.
  ''' </summary>
  Private _data As [Interface].BusinessEntities.cPriceSurveyDatasetEntity
  Private disposedValue As Boolean = False        ' To detect redundant calls
  Protected _proxyService As VendorManagementProxyService.IVendorManagementProxyService
  Private _surveys As Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cSurveyList)
  Private _surveyVendor As [Interface].BusinessEntities.cSurveyVendor
  Private _priceSurvey As [Interface].BusinessEntities.cPriceSurvey
  Protected _translatorService As Infrastructure.Interface.Services.IEntityTranslatorService
  Private _vendors As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.DataModule.Interface.BusinessEntities.cVendorReadOnly)
  ''' <summary>
  ''' Set True by GetData only when it actually fetches. After that it changes only through the
  ''' ReadSurvey property.
  ''' </summary>
  Private _readSurvey As Boolean = False
#End Region

#Region " Private Methods "
  Private Sub AfterRetrieveData()
    ' Price surveys are ordered newest due date first and the survey list by name. This runs after
    ' every fetch and every save, so the order holds for freshly translated data too.
    _data.cPriceSurveyList.SortList("DueDt", ComponentModel.ListSortDirection.Descending)
    _data.cSurveyListList.SortList("Name", ComponentModel.ListSortDirection.Ascending)
  End Sub

  Private Sub AfterSaveData()
    ' refresh the surveys list now that it's contents has been updated
    _surveys = Nothing
    ' Clearing the vendor list makes the next GetVendors call go back to the proxy, even though
    ' SaveData does not touch vendors.
    _vendors = Nothing
    AfterRetrieveData()
  End Sub

  ' IDisposable
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    ' A second call does nothing. The flag is set even when disposing is False, and in that case
    ' nothing is released.
    If Not Me.disposedValue Then
      If disposing Then
        Reset()
        _surveyVendor = Nothing
        _translatorService = Nothing
        _proxyService = Nothing
      End If
    End If
    Me.disposedValue = True
  End Sub
#End Region

#Region " Public Methods "

  Public Function GetData() As [Interface].BusinessEntities.cPriceSurveyDatasetEntity
    If _data Is Nothing Then
      ' The flag is raised only on a real fetch, not when the cached dataset is returned.
      _readSurvey = True
      _data = GetDataset()
      AfterRetrieveData()
    End If
    Return _data
  End Function
  Public Function GetSurveyProduct(ByVal surveyVendorId As Guid) As [Interface].BusinessEntities.cPriceSurveyDatasetEntity
    Dim businessEntity As PriceSurveyDatasetEntity
    ' Not cached: each call goes to the proxy and returns a newly translated dataset.
    businessEntity = _proxyService.GetSurveyProduct(surveyVendorId)
    Dim vendorEntity As [Interface].BusinessEntities.cPriceSurveyDatasetEntity = _translatorService.Translate(Of [Interface].BusinessEntities.cPriceSurveyDatasetEntity)(businessEntity)
    Return vendorEntity
  End Function

  Private Function GetDataset() As [Interface].BusinessEntities.cPriceSurveyDatasetEntity
    Dim businessEntity As PriceSurveyDatasetEntity
    businessEntity = _proxyService.GetPriceSurvey()
    Dim vendorEntity As [Interface].BusinessEntities.cPriceSurveyDatasetEntity = _translatorService.Translate(Of [Interface].BusinessEntities.cPriceSurveyDatasetEntity)(businessEntity)
    Return vendorEntity
  End Function

  Public Function GetDetailProductPG(ByVal dp_id As Guid, ByVal pg_id As Guid) As [Interface].BusinessEntities.cDetailProductPGReadOnly
    Dim retList = GetDetailProductPGDataSet(dp_id, pg_id).cDetailProductPGReadOnlyList()
    Dim detailProductPg As [Interface].BusinessEntities.cDetailProductPGReadOnly = Nothing
    ' Returns the first matching row, or Nothing when the proxy returns none.
    If retList.Count > 0 Then
      detailProductPg = retList(0)
    End If
    Return detailProductPg
  End Function

  Private Function GetDetailProductPGDataSet(ByVal dp_id As Guid, ByVal pg_id As Guid) As [Interface].BusinessEntities.cPriceSurveyDatasetEntity
    Dim businessEntity As PriceSurveyDatasetEntity
    businessEntity = _proxyService.GetVendorDetailProductPeerGroup(dp_id, pg_id)
    Dim detailProductPg As [Interface].BusinessEntities.cPriceSurveyDatasetEntity = _translatorService.Translate(Of [Interface].BusinessEntities.cPriceSurveyDatasetEntity)(businessEntity)
    Return detailProductPg

  End Function

  Friend Function GetSurveys() As Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cSurveyList)
    If _surveys Is Nothing Then
      ' The list is a separate copy of the dataset's survey list. Changes to this list therefore
      ' do not reach the dataset.
      _surveys = New Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cSurveyList)()
      _surveys.AddRange(GetData.cSurveyListList)
      _surveys.SortList("Name", ComponentModel.ListSortDirection.Ascending)
      ' The blank entry goes in after sorting, so it always stays at index 0. For example, surveys
      ' B and A become blank, A, B.
      _surveys.Insert(0, New [Interface].BusinessEntities.cSurveyList)
    End If
    Return _surveys
  End Function

  Friend Function GetVendors() As Infrastructure.Interface.BusinessEntities.ClientList(Of VendorManagement.DataModule.Interface.BusinessEntities.cVendorReadOnly)
    If _vendors Is Nothing Then
      Dim businessEntity As VendorReadOnlyDatasetEntity
      businessEntity = _proxyService.GetAllVendorReadOnly()
      Dim vendorEntity As VendorManagement.DataModule.Interface.BusinessEntities.cVendorReadOnlyDatasetEntity = _translatorService.Translate(Of VendorManagement.DataModule.Interface.BusinessEntities.cVendorReadOnlyDatasetEntity)(businessEntity)
      ' The list is cached, and only Reset, AfterSaveData or Dispose make the next call fetch it
      ' again.
      _vendors = vendorEntity.cVendorReadOnlyList()
      _proxyService.IsMySessionGood()
    End If
    Return _vendors
  End Function

  Public Function IsMySessionGood() As Boolean
    Return _proxyService.IsMySessionGood()
  End Function

#End Region

#Region " Friend Methods "

  Friend Sub SaveData()
    ' setting this to Nothing will cause the reload of the data
    _surveys = Nothing

    ' call this to remove the deleted entities from the datasource
    _data.RemoveUnchanged()

    Dim businessEntity As PriceSurveyDatasetEntity
    ' The client dataset is turned back into a business entity before it goes to the proxy.
    businessEntity = _proxyService.SavePriceSurvey(_translatorService.Translate(Of PriceSurveyDatasetEntity)(_data))
    ' If the proxy returns Nothing, the local dataset stays in place, already trimmed by
    ' RemoveUnchanged.
    If businessEntity IsNot Nothing Then
      _data = _translatorService.Translate(Of [Interface].BusinessEntities.cPriceSurveyDatasetEntity)(businessEntity)
    End If

    AfterSaveData()

  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' A plain holder for callers: setting it fetches nothing, and Reset leaves it as it is.
  ''' </summary>
  Friend Property SurveyVendor() As [Interface].BusinessEntities.cSurveyVendor
    Get
      Return _surveyVendor
    End Get
    Set(ByVal value As [Interface].BusinessEntities.cSurveyVendor)
      _surveyVendor = value
    End Set
  End Property

  Public Property PriceSurvey() As [Interface].BusinessEntities.cPriceSurvey
    Get
      Return _priceSurvey
    End Get
    Set(ByVal value As [Interface].BusinessEntities.cPriceSurvey)
      _priceSurvey = value
    End Set

  End Property

  Public Property ReadSurvey() As Boolean
    Get
      Return _readSurvey
    End Get
    Set(ByVal value As Boolean)
      _readSurvey = value
    End Set
  End Property
#End Region

#Region " Service Presentation Methods "
  ''' <summary>
  ''' These setters are filled in by the dependency container. Every fetch and save uses both
  ''' services, so they must be set first.
  ''' </summary>
  <ServiceDependency()> _
  Public WriteOnly Property TranslatorService() As Infrastructure.Interface.Services.IEntityTranslatorService
    Set(ByVal value As Infrastructure.Interface.Services.IEntityTranslatorService)
      _translatorService = value
    End Set
  End Property

  <ServiceDependency()> _
  Public WriteOnly Property ProxyService() As VendorManagementProxyService.IVendorManagementProxyService
    Set(ByVal value As VendorManagementProxyService.IVendorManagementProxyService)
      _proxyService = value
    End Set
  End Property

#End Region

#Region " IDisposable "
  ''' <summary>
  ''' Clears only the cached data. SurveyVendor, PriceSurvey and ReadSurvey keep their values.
  ''' </summary>
  Friend Sub Reset()
    _data = Nothing
    _surveys = Nothing
    _vendors = Nothing
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
#End Region

End Class
