' Represents one claim error file for a vendor, keeping the file names, version code, creation
' time and error code, plus description fields that are filled from outside. CheckIfSaveNeeded and
' RemoveUnchanged read the inherited isNew and isChanged flags and always answer opposite to each
' other. The Display members trim the file name and split the creation timestamp into separate
' date and time text for screens.
Imports System
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators


<Serializable()> _
<HasSelfValidation()> _
Public Class cClaimErrorFile
    Inherits cWICBusinessObject

#Region "Properties"
    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _ClaimErrorFileNm As String
    Private _ClaimFileNm As String
    Private _X993VersionCd As String
    Private _FileCreateDtTime As DateTime
    Private _ErrorCd As String
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal Value As Guid)
            _Vend_ID = Value
        End Set
    End Property

    Public Overridable Property ClaimErrorFileNm() As String
        Get
            Return _ClaimErrorFileNm
        End Get
        Set(ByVal Value As String)
            _ClaimErrorFileNm = Value
        End Set
    End Property

    Public Overridable Property ClaimFileNm() As String
        Get
            Return _ClaimFileNm
        End Get
        Set(ByVal Value As String)
            _ClaimFileNm = Value
        End Set
    End Property

    Public Overridable Property X993VersionCd() As String
        Get
            Return _X993VersionCd
        End Get
        Set(ByVal Value As String)
            _X993VersionCd = Value
        End Set
    End Property

    Public Overridable Property FileCreateDtTime() As DateTime
        Get
            Return _FileCreateDtTime
        End Get
        Set(ByVal Value As DateTime)
            _FileCreateDtTime = Value
        End Set
    End Property

    Public Overridable Property ErrorCd() As String
        Get
            Return _ErrorCd
        End Get
        Set(ByVal Value As String)
            _ErrorCd = Value
        End Set
    End Property

    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property

    Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As DateTime)
            _InsertDt = Value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return (Me.isNew OrElse Me.isChanged)
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Copies the nine stored fields only. X993VersionDescription and MRCCodeDescription are left
    ''' as Nothing on the clone.
    ''' </summary>
    Public Overridable Function CloneMe() As cClaimErrorFile
        Return New cClaimErrorFile() With {.ID = _ID, _
            .Vend_ID = _Vend_ID, _
            .ClaimErrorFileNm = _ClaimErrorFileNm, _
            .ClaimFileNm = _ClaimFileNm, _
            .X993VersionCd = _X993VersionCd, _
            .FileCreateDtTime = _FileCreateDtTime, _
            .ErrorCd = _ErrorCd, _
            .InsertStfpID = _InsertStfpID, _
            .InsertDt = _InsertDt}
    End Function

#End Region

    ''' <summary>
    ''' Trims surrounding white space from the claim file name. Nothing or an empty name yields an
    ''' empty string rather than Nothing.
    ''' </summary>
    Public ReadOnly Property DisplayClaimFileNm() As String
        Get
            Dim fileName As String = String.Empty
            If (Not String.IsNullOrEmpty(_ClaimFileNm)) Then
                fileName = _ClaimFileNm.Trim()
            End If
            Return fileName
        End Get
    End Property

    ''' <summary>
    ''' Description text for X993VersionCd; nothing in this class looks it up from the code.
    ''' </summary>
    Private _X993VersionDescription As String
    Public Overridable Property X993VersionDescription() As String
        Get
            Return _X993VersionDescription
        End Get
        Set(value As String)
            _X993VersionDescription = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the stored fields' properties it is not Overridable, and no code in this class fills
    ''' it from ErrorCd or any other field.
    ''' </summary>
    Private _mrcCodeDescription As String
    Public Property MRCCodeDescription() As String
        Get
            Return _mrcCodeDescription
        End Get
        Set(value As String)
            _mrcCodeDescription = value
        End Set
    End Property
    ''' <summary>
    ''' Shows only the date part as month/day/year, with the separator taken from the current
    ''' culture. An unset FileCreateDtTime is DateTime.MinValue and prints as 01/01/0001.
    ''' </summary>
    Public ReadOnly Property DisplayFileCreateDt() As String
        Get
            Return _FileCreateDtTime.ToString("MM/dd/yyyy")
        End Get
    End Property

    ''' <summary>
    ''' Shows only the time on a 12-hour clock with an AM/PM marker, so 14:05:09 prints as 02:05:09
    ''' PM and an unset value prints as 12:00:00 AM.
    ''' </summary>
    Public ReadOnly Property DisplayFileCreateTime() As String
        Get
            Return _FileCreateDtTime.ToString("hh:mm:ss tt")
        End Get
    End Property
End Class
