' Maps a survey list header, together with its detail rows, between the client entity cSurveyList
' and the service object SurveyList. Scalar and audit fields are handled here in the same way as
' for the detail rows. The current and deleted detail lists are handed to the
' IEntityTranslatorService passed in, which translates them by element type. The deleted list
' travels beside the live one, so removals go with the parent and come back as a separate
' ClientList.
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.LoginController.Interface
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.VendorManagement.PriceSurveys.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects

Namespace EntityTranslators


    Public Class SurveyListTranslator
        Inherits EntityMapperTranslator(Of cSurveyList, SurveyList)

        ''' <summary>
        ''' Guid.Empty here means no id was given, and GetStfpID then asks LoginService each time an
        ''' id is needed.
        ''' </summary>
        Private _stfpId As System.Guid
        ''' <summary>
        ''' Name lookup for ModifiedUserName, either supplied by the caller or filled on first use.
        ''' </summary>
        Private _users As Dictionary(Of System.Guid, String)

        Public Sub New()
        End Sub

        Public Sub New(ByVal stfpId As System.Guid, ByVal users As Dictionary(Of System.Guid, String))

            _stfpId = stfpId
            _users = users

        End Sub

        Public Overridable Property StfpID() As System.Guid
            Get
                Return _stfpId
            End Get
            Set(ByVal Value As System.Guid)
                _stfpId = Value
            End Set
        End Property

        Private Function GetStfpID() As System.Guid

            Dim id As System.Guid = System.Guid.Empty

            If _stfpId.Equals(CType(Nothing, System.Guid)) OrElse _
               _stfpId.Equals(System.Guid.Empty) Then

                id = CType(New LoginService, ILoginService).GetStfpID
            Else

                id = _stfpId
            End If

            Return id

        End Function

        Private Function GetUserName(ByVal id As System.Guid) As String
            Dim userName As String = String.Empty

            If _users Is Nothing Then
                'The users weren't provided at  instance creation then 
                '   get them once.
                Dim loginSvc As ILoginService = New LoginService
                _users = loginSvc.GetUserNames()
            End If

            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
                userName = _users(id)
            End If

            Return userName
        End Function


        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, _
                                                ByVal value As cSurveyList) As SurveyList

            Dim entity As New SurveyList

            entity.isNew = value.isNew
            entity.isChanged = value.isChanged

            entity.ID = value.ID

            entity.Name = value.Name
            entity.HasMultiplesIn = value.HasMultiplesIn
            ' Example: a header with isNew False and isChanged True keeps InsertStfpID and
            ' InsertDt from value, but gets a new ModifyStfpID and a ModifyDt of UtcNow.
            If value.isNew Then
                entity.InsertStfpID = Me.GetStfpID
            Else
                entity.InsertStfpID = value.InsertStfpID
            End If


            If value.isNew Then
                entity.InsertDt = System.DateTime.UtcNow
            Else
                entity.InsertDt = value.InsertDt
            End If

            If value.isChanged Or value.isNew Then
                entity.ModifyStfpID = Me.GetStfpID
            Else
                entity.ModifyStfpID = value.ModifyStfpID
            End If

            If value.isChanged Or value.isNew Then
                entity.ModifyDt = System.DateTime.UtcNow
            Else
                entity.ModifyDt = value.ModifyDt
            End If

            ' Each list is converted with ToArray and translated as a whole, so a Nothing list
            ' makes this line throw. This translator's _stfpId and _users are not passed to the
            ' detail translation.
            entity.SurveyListDetailList = service.Translate(Of SurveyListDetail())(value.cSurveyListDetailList.ToArray())
            ' Deleted details are kept in their own array, separate from the live rows.
            entity.SurveyListDetailDeletedList = service.Translate(Of SurveyListDetail())(value.cSurveyListDetailDeletedList.ToArray())


            Return entity
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, _
                                 ByVal value As SurveyList) As cSurveyList

            Dim entity As New cSurveyList

            ' Starts OriginalValues empty and records only stored columns; the detail lists are
            ' not recorded.
            entity.OriginalValues.Clear()

            entity.ID = value.ID
            entity.OriginalValues.Add("ID", value.ID)
            entity.Name = value.Name
            entity.OriginalValues.Add("Name", value.Name)
            entity.HasMultiplesIn = value.HasMultiplesIn
            entity.OriginalValues.Add("HasMultiplesIn", value.HasMultiplesIn)
            entity.InsertStfpID = value.InsertStfpID

            entity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            entity.InsertDt = value.InsertDt

            entity.OriginalValues.Add("InsertDt", value.InsertDt)
            entity.LocalInsertDt = value.InsertDt.ToLocalTime()
            entity.ModifyStfpID = value.ModifyStfpID
            entity.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' Looks up the modifier by ModifyStfpID; an unknown id gives an empty name.
            entity.ModifiedUserName = GetUserName(value.ModifyStfpID)
            entity.ModifyDt = value.ModifyDt

            entity.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' Formatted from the UTC ModifyDt, with the culture's date separator in place of the
            ' slash. LocalModifiedDate differs because it converts to local time first.
            entity.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            entity.LocalModifiedDt = value.ModifyDt.ToLocalTime
            entity.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

            ' The service returns arrays, which are wrapped in new ClientList instances for the
            ' client entity.
            entity.cSurveyListDetailList = New ClientList(Of cSurveyListDetail)(service.Translate(Of cSurveyListDetail())(value.SurveyListDetailList))
            entity.cSurveyListDetailDeletedList = New ClientList(Of cSurveyListDetail)(service.Translate(Of cSurveyListDetail())(value.SurveyListDetailDeletedList))

            Return entity
        End Function

    End Class


End Namespace
