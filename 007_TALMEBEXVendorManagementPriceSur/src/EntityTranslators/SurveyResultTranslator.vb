' Converts survey results in both directions between the client business object cSurveyResult and
' the service entity SurveyResult, by overriding the two mapping hooks of EntityMapperTranslator.
' On the way to the service, the isNew and isChanged flags decide whether the audit fields are
' stamped with the current StfpID and UTC time or copied through. On the way back, every loaded
' value is also recorded in OriginalValues, and the modifier's name comes from a lazily loaded
' user map. Detail rows in both lists are passed to the translator service given to each call, so
' a SurveyResultsDetail translator has to be registered with that service.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities

Namespace EntityTranslators
''' <summary>
''' Class: SurveyResultTranslator
''' Date:  3.7.2015
''' </summary>
Public Class SurveyResultTranslator
    Inherits EntityMapperTranslator(Of cSurveyResult, SurveyResult)

#Region " Constructors "

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
        ' Leaves _stfpId as Guid.Empty and _users as Nothing, so the first audit stamp and the
        ' first user-name lookup both fall back to a new LoginService.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Takes the ID to stamp on new and changed records and a prebuilt ID-to-name map; passing
    ''' Guid.Empty still makes GetStfpID ask a LoginService, and passing Nothing makes GetUserName
    ''' load the map on first use.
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
    ''' Returns the configured StfpID when one is set; otherwise it builds a LoginService on every
    ''' call and does not cache the result, so an unset translator asks again for each record it
    ''' stamps.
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
    ''' Loads the name map from a LoginService only while _users is Nothing; an ID missing from the
    ''' map, or a map that is still Nothing after loading, gives String.Empty instead of an error.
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
    Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As cSurveyResult) As SurveyResult

        ' Create new instance of target
        Dim instance As SurveyResult = New SurveyResult()
        instance.isNew = value.isNew
        instance.isChanged = value.isChanged

        instance.ID = value.ID
        instance.PS_ID = value.PS_ID
        instance.ProcessDt = value.ProcessDt
        ' Insert audit fields are stamped only for new records; existing records carry their
        ' stored insert values through unchanged.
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
        ' For example, isNew False with isChanged False keeps all four stored audit values, while
        ' isNew True stamps both pairs; the two Date.UtcNow reads are separate, so InsertDt and
        ' ModifyDt can differ by a few ticks.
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
        ' Translate Result Details
        instance.SurveyResultsDetailList = service.Translate(Of SurveyResultsDetail())(value.cSurveyResultsDetailList.ToArray)
        instance.SurveyResultsDetailDeletedList = service.Translate(Of SurveyResultsDetail())(value.cSurveyResultsDetailDeletedList.ToArray)
        'Return the instance 
        Return instance

    End Function
    'Maps from the Service Entity to the Business Object
    ''' <summary>
    ''' Maps from service to business
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As SurveyResult) As cSurveyResult
        'Instantiate an instance of the business object
        Dim instance As cSurveyResult = New cSurveyResult()

        'Finally Map over the base level properites
        instance.OriginalValues.Clear()

        instance.ID = value.ID
        instance.OriginalValues.Add("ID", value.ID)
        instance.PS_ID = value.PS_ID
        instance.OriginalValues.Add("PS_ID", value.PS_ID)
        instance.ProcessDt = value.ProcessDt
        instance.OriginalValues.Add("ProcessDt", value.ProcessDt)
        instance.InsertStfpID = value.InsertStfpID
        instance.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        instance.InsertDt = value.InsertDt
        instance.OriginalValues.Add("InsertDt", value.InsertDt)
        ' ToLocalTime treats a DateTime whose Kind is Utc or Unspecified as UTC and shifts it to
        ' the machine's zone.
        instance.LocalInsertDt = value.InsertDt.ToLocalTime()
        instance.ModifyStfpID = value.ModifyStfpID
        instance.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        instance.ModifiedUserName = GetUserName(value.ModifyStfpID)
        instance.ModifyDt = value.ModifyDt
        instance.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' ModifiedDate is formatted from the stored value, but LocalModifiedDate is formatted
        ' after shifting to local time; a value stored at 23:30 shows as the next day locally in a
        ' zone at UTC+2 or later.
        instance.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        instance.LocalModifiedDt = value.ModifyDt.ToLocalTime()
        instance.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        'Setup ClientList of details
        Dim details As cSurveyResultsDetail() = service.Translate(Of cSurveyResultsDetail())(value.SurveyResultsDetailList)

        ' The translated detail arrays are wrapped in new ClientList instances, so the business
        ' object gets its own list objects.
        instance.cSurveyResultsDetailList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyResultsDetail)(details)

        'Setup ClientList of DeletedDetails
        Dim DeletedDetails As cSurveyResultsDetail() = service.Translate(Of cSurveyResultsDetail())(value.SurveyResultsDetailDeletedList)

        instance.cSurveyResultsDetailDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of cSurveyResultsDetail)(DeletedDetails)

        'Return the instance
        Return instance

    End Function


#End Region

    ''' <summary>
    ''' ID used for the audit stamps; Guid.Empty means a LoginService is asked for it each time.
    ''' </summary>
    Private _stfpId As System.Guid
    ''' <summary>
    ''' ID-to-name map, either handed in by the constructor or filled on first use by GetUserName.
    ''' </summary>
    Private _users As Dictionary(Of System.Guid, String)

End Class
End Namespace
