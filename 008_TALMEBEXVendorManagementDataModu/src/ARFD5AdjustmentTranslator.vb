' Converts vendor adjustment records between the client cARFD5Adjustment entity and the service
' ARFD5Adjustment object, copying four data fields each way. It also holds staff-ID and user-name
' lookup members, which fall back to a LoginService when no values are supplied.
Imports TALMEBEX

Public Class ARFD5AdjustmentTranslator
    Inherits TALMEBEX.Infrastructure.Library.EntityTranslators.EntityMapperTranslator(Of [Interface].BusinessEntities.cARFD5Adjustment, TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5Adjustment)

#Region " Vars "
    ''' <summary>
    ''' Staff ID returned by GetStfpID; Guid.Empty makes it ask a newly created LoginService on
    ''' every call.
    ''' </summary>
    Private _stfpId As Guid
    ''' <summary>
    ''' Lazily filled map of staff IDs to names; an ID not present yields String.Empty from
    ''' GetUserName.
    ''' </summary>
    Private _users As Dictionary(Of Guid, String)
#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal stfpId As Guid, ByVal users As Dictionary(Of Guid, String))
        Me._stfpId = stfpId
        Me._users = users
    End Sub

#End Region

#Region " Properties "

    Public Overridable Property StfpID() As Guid
        Get
            Return _stfpId
        End Get
        Set(ByVal value As Guid)
            _stfpId = value
        End Set
    End Property

#End Region


#Region " Methods "
    Private Function GetStfpID() As Guid
        Dim userStfpID As Guid = Guid.Empty
        If Me._stfpId.Equals(Nothing) OrElse _
            Me._stfpId.Equals(Guid.Empty) Then
            Dim loginService As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
            userStfpID = loginService.GetStfpID()
        Else
            userStfpID = Me._stfpId
        End If
        Return userStfpID
    End Function

    Private Function GetUserName(ByVal id As Guid) As String
        Dim retName As String = String.Empty
        If Me._users Is Nothing Then
            Dim loginService As LoginController.Interface.Services.ILoginService = _
                    New LoginController.Services.LoginService
            Me._users = loginService.GetUserNames
        End If
        If Me._users IsNot Nothing AndAlso _
            Me._users.ContainsKey(id) Then
            retName = Me._users.Item(id)
        End If
        Return retName
    End Function

#End Region


    ''' <summary>
    ''' Copies the isNew and isChanged flags along with the four data fields; no audit stamps are
    ''' set for this record type.
    ''' </summary>
    Protected Overrides Function BusinessToService(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As [Interface].BusinessEntities.cARFD5Adjustment) As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5Adjustment
        Dim target As New TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5Adjustment()
        target.isNew = value.isNew
        target.isChanged = value.isChanged
        target.Vend_ID = value.Vend_ID
        target.AdjustAmt = value.AdjustAmt
        target.FileNm = value.FileNm
        target.VendorAdj_ID = value.VendorAdj_ID

        Return target
    End Function

    ''' <summary>
    ''' Snapshots each copied field into OriginalValues by property name; the isNew and isChanged
    ''' flags keep the new entity's defaults.
    ''' </summary>
    Protected Overrides Function ServiceToBusiness(ByVal service As Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.VendorManagement.BusinessObjects.ARFD5Adjustment) As [Interface].BusinessEntities.cARFD5Adjustment
        Dim target As New [Interface].BusinessEntities.cARFD5Adjustment

        target.OriginalValues.Clear()

        target.Vend_ID = value.Vend_ID
        target.OriginalValues.Add("Vend_ID", value.Vend_ID)
        target.AdjustAmt = value.AdjustAmt
        target.OriginalValues.Add("AdjustAmt", value.AdjustAmt)
        target.FileNm = value.FileNm
        target.OriginalValues.Add("FileNm", value.FileNm)
        target.VendorAdj_ID = value.VendorAdj_ID
        target.OriginalValues.Add("VendorAdj_ID", value.VendorAdj_ID)

        Return target
    End Function
End Class
