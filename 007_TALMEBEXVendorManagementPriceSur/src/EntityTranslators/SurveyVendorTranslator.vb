' Translates a survey vendor record in both directions between cSurveyVendor on the client and
' SurveyVendor on the service, overriding both mapping hooks of EntityMapperTranslator. Going out,
' the isNew and isChanged flags decide whether the insert and modify audit fields get the current
' StfpID and UTC time or keep their stored values. Coming in, each field is copied and also logged
' in OriginalValues by property name, and local times, formatted dates and the modifier's name are
' added. Unlike the result translator, it maps no child collections and makes no call on the
' translator service.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

Namespace EntityTranslators
''' <summary>
''' Class: SurveyVendorTranslator
''' Date:  3.7.2015
''' </summary>
Public Class SurveyVendorTranslator
    Inherits EntityMapperTranslator(Of cSurveyVendor, SurveyVendor)

#Region " Constructors "

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
        ' With no ID or name map given, audit stamping and name lookup go through a new
        ' LoginService when they are first needed.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A non-empty stfpId is stamped directly on new and changed vendors; a caller-supplied users
    ''' map is used as is, and its entries are never reloaded.
    ''' </summary>
    Public Sub New(ByVal stfpId As System.Guid, ByVal users As Dictionary(Of System.Guid, String))
        MyBase.New()

        ' Initialize
        Me._stfpId = stfpId
        Me._users = users
    End Sub

#End Region 'Constructors 

#Region " Public Methods "
    ''' <summary>
    ''' Stfp ID (Session ID)
    ''' </summary>
    Public Overridable Property StfpID() As System.Guid
        Get
            Return Me._stfpId
        End Get
        Set(ByVal Value As System.Guid)
            Me._stfpId = Value
        End Set
    End Property

    ''' <summary>
    ''' Prefers the stored StfpID; only when it is Guid.Empty does it create a LoginService, and it
    ''' does that again on every call because the fetched ID is never written back.
    ''' </summary>
    Private Function GetStfpID() As System.Guid

        Dim value As System.Guid = Guid.Empty

        If Me._stfpId.Equals(Nothing) OrElse Me._stfpId.Equals(Guid.Empty) Then

            ' Get service component
            Dim loginService As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()

            value = loginService.GetStfpID()

        Else
            value = Me._stfpId
        End If

        Return value

    End Function

    ''' <summary>
    ''' The map is loaded at most once per translator while it is Nothing; for example, a
    ''' ModifyStfpID that is not a key in the map returns String.Empty, so ModifiedUserName is blank
    ''' rather than failing.
    ''' </summary>
    Private Function GetUserName(ByVal id As System.Guid) As String

        Dim value As String = String.Empty

        If (Me._users Is Nothing) Then
            Dim loginService As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            Me._users = loginService.GetUserNames()
        End If

        If (Not Me._users Is Nothing AndAlso Me._users.ContainsKey(id)) Then
            value = Me._users.Item(id)
        End If

        Return value

    End Function
#End Region 'Methods
#Region "Overrides"
    'Map over some basic proeprties
    ''' <summary>
    ''' Maps from Business to Service
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cSurveyVendor) As SurveyVendor

        ' Create new instance of target
        Dim instance As SurveyVendor = New SurveyVendor()
        instance.isNew = value.isNew
        instance.isChanged = value.isChanged

        instance.ID = value.ID
        instance.PS_ID = value.PS_ID
        instance.Vend_ID = value.Vend_ID
        instance.ReceivedDt = value.ReceivedDt
        instance.Completeddt = value.Completeddt
        ' A new vendor record gets its insert stamp here; a saved one keeps the StfpID and time it
        ' was first inserted with.
        If value.isNew Then
            instance.InsertStfpID = Me.GetStfpID()
        Else
            instance.InsertStfpID = value.InsertStfpID
        End If
        If value.isNew Then
            instance.InsertDt = Date.UtcNow
        Else
            instance.InsertDt = value.InsertDt
        End If
        ' The modify pair is refreshed when the record is new or changed; a record loaded and left
        ' untouched, with both flags False, is sent back with its stored modify values.
        If value.isChanged Or value.isNew Then
            instance.ModifyStfpID = Me.GetStfpID()
        Else
            instance.ModifyStfpID = value.ModifyStfpID
        End If
        If value.isChanged Or value.isNew Then
            instance.ModifyDt = Date.UtcNow
        Else
            instance.ModifyDt = value.ModifyDt
        End If
        ' The product response fields and CVV flags are copied as they are in both directions,
        ' with no audit logic attached.
        instance.ProductResponses = value.ProductResponses
        instance.ContainsCVVProduct = value.ContainsCVVProduct
        instance.ContainsNonCVVProduct = value.ContainsNonCVVProduct
        instance.NonCVVProductResponses = value.NonCVVProductResponses

        'Return the instance
        Return instance

    End Function
    'Maps from the Service Entity to the Business Object
    ''' <summary>
    ''' Maps from service to business
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As SurveyVendor) As cSurveyVendor
        'Instantiate an instance of the business object
        Dim instance As cSurveyVendor = New cSurveyVendor()

        'Finally Map over the base level properites
        instance.OriginalValues.Clear()

        instance.ID = value.ID
        instance.OriginalValues.Add("ID", value.ID)
        instance.PS_ID = value.PS_ID
        instance.OriginalValues.Add("PS_ID", value.PS_ID)
        instance.Vend_ID = value.Vend_ID
        instance.OriginalValues.Add("Vend_ID", value.Vend_ID)
        instance.ReceivedDt = value.ReceivedDt
        instance.OriginalValues.Add("ReceivedDt", value.ReceivedDt)
        instance.Completeddt = value.Completeddt
        instance.OriginalValues.Add("Completeddt", value.Completeddt)
        instance.InsertStfpID = value.InsertStfpID
        instance.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        instance.InsertDt = value.InsertDt
        instance.OriginalValues.Add("InsertDt", value.InsertDt)
        ' LocalInsertDt is the stored InsertDt shifted by ToLocalTime, which treats Utc and
        ' Unspecified values as UTC.
        instance.LocalInsertDt = value.InsertDt.ToLocalTime()
        instance.ModifyStfpID = value.ModifyStfpID
        instance.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        instance.ModifiedUserName = GetUserName(value.ModifyStfpID)
        instance.ModifyDt = value.ModifyDt
        instance.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' The formatted ModifiedDate keeps the stored clock, while LocalModifiedDate shifts first;
        ' at UTC-5, a value stored at 02:00 shows the previous day locally.
        instance.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        instance.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        instance.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")
        instance.ProductResponses = value.ProductResponses
        instance.OriginalValues.Add("ProductResponses", value.ProductResponses)
        instance.ContainsCVVProduct = value.ContainsCVVProduct
        instance.OriginalValues.Add("ContainsCVVProduct", value.ContainsCVVProduct)
        instance.ContainsNonCVVProduct = value.ContainsNonCVVProduct
        instance.OriginalValues.Add("ContainsNonCVVProduct", value.ContainsNonCVVProduct)
        instance.NonCVVProductResponses = value.NonCVVProductResponses
        instance.OriginalValues.Add("NonCVVProductResponses", value.NonCVVProductResponses)

        'Return the instance
        Return instance

    End Function


#End Region

    ''' <summary>
    ''' Audit ID for stamps; Guid.Empty triggers a LoginService lookup in GetStfpID.
    ''' </summary>
    Private _stfpId As System.Guid
    ''' <summary>
    ''' Shared ID-to-name map; when the module registers this translator, it is the same dictionary
    ''' object the other translators receive.
    ''' </summary>
    Private _users As Dictionary(Of System.Guid, String)

End Class
End Namespace
