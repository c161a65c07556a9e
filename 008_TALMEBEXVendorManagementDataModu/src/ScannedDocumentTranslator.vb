Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.VendorManagement.BusinessObjects
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.VendorManagement.DataModule.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

'This describes how the ScannedDocument service entity translates between the service payload
'and the business module entities.

''' <summary>
''' Maps a scanned document between cScannedDocument and the ScannedDocument payload, including
''' the image bytes, the file extension and the owning vendor id.
''' </summary>
Public Class ScannedDocumentTranslator
    Inherits EntityMapperTranslator(Of cScannedDocument, ScannedDocument)

#Region "Constructors"

    Sub New()

    End Sub

    Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))

        _stfpId = stfpId
        _users = users

    End Sub

#End Region

#Region "Private Storage"
    ' The stfpID (staff person ID) so we can track who made this entity last
    Dim _stfpId As Guid
#End Region

#Region "Public Properties"
    Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal Value As Guid)
            _stfpId = Value
        End Set
    End Property

    Dim _users As Dictionary(Of Guid, String)

#End Region
#Region "Methods for this class"

    ' This tries to get the current users GUID
    Private Function GetStfpID() As Guid

        Dim uid As Guid = Guid.Empty

        If _stfpId.Equals(Nothing) OrElse _stfpId.Equals(Guid.Empty) Then ' if this value is NULL or Empty,
            uid = CType(New LoginService(), ILoginService).GetStfpID ' then use the logged in user"s id number from the session.
        Else ' Otherwise, 
            uid = _stfpId ' we trust that this value represents the current users id.
        End If

        Return uid

    End Function

    Private Function GetUserName(ByVal id As Guid) As String

        Dim UserName As String = String.Empty

        If _users Is Nothing Then
            Dim svc As ILoginService = New LoginService
            _users = svc.GetUserNames
        End If

        If Not _users Is Nothing Then
            If _users.ContainsKey(id) Then
                UserName = _users.Item(id)
            End If
        End If

        Return UserName

    End Function

#End Region

    ' This defines how to take a business entity in midtier and turn it into a
    ' service Payload for all to use.
    Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cScannedDocument) As ScannedDocument

        Dim dto As New ScannedDocument

        dto.isNew = value.isNew
        dto.isChanged = value.isChanged
        dto.ID = value.ID
        dto.BFam_ID = value.BFam_ID
        dto.Description = value.Description
        ' For example, a time saved as 14:00 +00:00 is shown as 09:00 -05:00. If it is left
        ' unedited, the 14:00 +00:00 value is sent back rather than the converted copy. An
        ' edited time is sent as the user set it.
        Dim tmpscdt As DateTimeOffset = value.ScannedDtTmAsSaved.ToLocalTime 'if the local copy is equal, keep the original offset. 
        If tmpscdt.Equals(value.ScannedDtTm) = True Then
            dto.ScannedDtTm = value.ScannedDtTmAsSaved
        Else 'Otherwise, use UTC format.
            dto.ScannedDtTm = value.ScannedDtTm
        End If
        dto.DocumentImage = value.DocumentImage

        ' Insert stamps are written only for a new document. An existing document keeps its
        ' creator and UTC insert time.
        If value.isNew Then
            dto.InsertStfpID = Me.GetStfpID
        Else
            dto.InsertStfpID = value.InsertStfpID
        End If

        If value.isNew Then
            dto.InsertDt = Date.UtcNow
        Else
            dto.InsertDt = value.InsertDt
        End If

        ' A new or changed document gets the current staff id and UTC time. An unchanged
        ' document keeps its last modifier.
        If value.isChanged Or value.isNew Then
            dto.ModifyStfpID = Me.GetStfpID
        Else
            dto.ModifyStfpID = value.ModifyStfpID
        End If

        If value.isChanged Or value.isNew Then
            dto.ModifyDt = Date.UtcNow
        Else
            dto.ModifyDt = value.ModifyDt
        End If
        dto.Part_Id = value.Part_Id
        dto.FileExtension = value.FileExtension
        dto.Vend_ID = value.Vend_ID

        Return dto

    End Function
    ' This defines how to take in a service Payload and then give the corresponding midtier
    ' business entity representation so everyone can use it.
    Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As ScannedDocument) As cScannedDocument

        Dim entity As New cScannedDocument

        ' The baseline starts empty so it holds only the values received from the service.
        entity.OriginalValues.Clear()
        entity.ID = value.ID
        entity.OriginalValues.Add("ID", value.ID)
        entity.BFam_ID = value.BFam_ID
        entity.OriginalValues.Add("BFam_ID", value.BFam_ID)
        entity.Description = value.Description
        entity.OriginalValues.Add("Description", value.Description)
        ' The scan time is held in local time for editing. ScannedDtTmAsSaved keeps the
        ' service value so an unedited time can go back with its original offset.
        entity.ScannedDtTm = value.ScannedDtTm.ToLocalTime
        entity.ScannedDtTmAsSaved = value.ScannedDtTm 'to store for future
        ' The date is taken from the service value before conversion, so near midnight it can
        ' differ from the local date of ScannedDtTm.
        entity.ScannedDtTmDate = value.ScannedDtTm.Date


        ' The baseline stores the local time, the same form ScannedDtTm holds, rather than the
        ' raw service value.
        entity.OriginalValues.Add("ScannedDtTm", entity.ScannedDtTm)
        entity.DocumentImage = value.DocumentImage
        entity.OriginalValues.Add("DocumentImage", value.DocumentImage)
        entity.InsertStfpID = value.InsertStfpID
        entity.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
        entity.InsertDt = value.InsertDt
        entity.OriginalValues.Add("InsertDt", value.InsertDt)
        entity.LocalInsertDt = value.InsertDt.ToLocalTime

        entity.ModifyStfpID = value.ModifyStfpID
        entity.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
        entity.ModifiedUserName = Me.GetUserName(value.ModifyStfpID)
        entity.ModifyDt = value.ModifyDt
        entity.OriginalValues.Add("ModifyDt", value.ModifyDt)
        ' This formats the UTC value while LocalModifiedDate uses local time, so the two can
        ' differ by a day near midnight.
        entity.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
        entity.LocalModifiedDt = value.ModifyDt.ToLocalTime
        entity.LocalModifiedDate = value.ModifyDt.ToLocalTime.ToString("MM/dd/yyyy")

        entity.Part_Id = value.Part_Id
        entity.OriginalValues.Add("Part_Id", value.Part_Id)
        entity.FileExtension = value.FileExtension
        entity.OriginalValues.Add("FileExtension", value.FileExtension)
        entity.Vend_ID = value.Vend_ID
        entity.OriginalValues.Add("Vend_ID", value.Vend_ID)

        Return entity

    End Function

End Class
