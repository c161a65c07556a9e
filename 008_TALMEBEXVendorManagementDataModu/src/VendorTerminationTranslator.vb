' Maps a vendor termination record between the client business entity and the service business
' object, in both directions. Going out, BusinessToService copies the editable fields and stamps
' the insert audit fields on new records. The staff id comes from the constructor or the StfpID
' property, or else from a LoginService. Coming in, ServiceToBusiness copies the fields and
' records each loaded value in OriginalValues under its property name.
Option Strict On
Option Explicit On

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.EntityTranslators

Imports BusinessEntity = TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities.cVendorTermination
Imports ServiceObject = TALMEBEX.Services.VendorManagement.BusinessObjects.VendorTermination

Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.LoginController.Interface.Services


Public Class VendorTerminationTranslator
    Inherits EntityMapperTranslator(Of BusinessEntity, ServiceObject)

    ''' <summary>
    ''' Staff id used for insert stamping, where Guid.Empty means unset. In that case GetStfpID asks
    ''' the login service on every call and does not store the answer here.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' User names keyed by staff id. When this is Nothing, GetUserName fills it from the login
    ''' service on first use and keeps it for later calls.
    ''' </summary>
    Dim _users As Dictionary(Of Guid, String)

    Public Sub New()
    End Sub

    Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
        _stfpId = stfpId
        _users = users
    End Sub

    Public Overridable Property StfpID As Guid
        Get
            Return _stfpId
        End Get
        Set(value As Guid)
            _stfpId = value
        End Set
    End Property

    Private Function GetStfpID() As Guid
        Dim result As Guid = Guid.Empty
        ' For a Guid, Nothing converts to Guid.Empty, so both tests catch an id that was never
        ' supplied.
        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then
            Dim service As ILoginService = New LoginService()
            result = service.GetStfpID
        Else
            result = _stfpId
        End If
        Return result
    End Function

    Private Function GetUserName(id As Guid) As String
        Dim userName As String = String.Empty
        If _users Is Nothing Then
            Dim service As ILoginService = New LoginService()
            _users = service.GetUserNames()
        End If
        If (_users IsNot Nothing) AndAlso _users.ContainsKey(id) Then
            userName = _users(id)
        End If
        Return userName
    End Function


    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService,
                                                   ByVal value As BusinessEntity) As ServiceObject

        Dim result As ServiceObject = New ServiceObject

        result.isNew = value.isNew
        result.isChanged = value.isChanged
        result.ID = value.ID
        result.VStat_ID = value.VStat_ID
        result.TermReasonCd = value.TermReasonCd

        ' Only new records get the current staff id and UTC time. Existing records keep the insert
        ' values they were loaded with, so saving them does not overwrite who created them or
        ' when.
        If value.isNew Then
            result.InsertStfpID = GetStfpID()
        Else
            result.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            result.InsertDt = Date.UtcNow
        Else
            result.InsertDt = value.InsertDt
        End If


        Return result

    End Function

    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService,
                                                   ByVal value As ServiceObject) As BusinessEntity

        Dim result As BusinessEntity = New BusinessEntity

        ' Starts the snapshot empty so it holds only the values read below, keyed by property
        ' name.
        result.OriginalValues.Clear()

        result.ID = value.ID
        result.OriginalValues.Add("ID", value.ID)

        result.VStat_ID = value.VStat_ID
        result.OriginalValues.Add("VStat_ID", value.VStat_ID)

        result.TermReasonCd = value.TermReasonCd
        result.OriginalValues.Add("TermReasonCd", value.TermReasonCd)

        result.InsertStfpID = value.InsertStfpID
        result.OriginalValues.Add("InsertStfpID", value.InsertStfpID)

        result.InsertDt = value.InsertDt
        result.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime treats an Unspecified kind as UTC and leaves a Local one unchanged. Only
        ' this display copy is converted, and InsertDt stays as loaded.
        result.LocalInsertDt = value.InsertDt.ToLocalTime

        Return result

    End Function

End Class
