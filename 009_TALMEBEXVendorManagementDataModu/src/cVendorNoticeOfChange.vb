' Represents one notice-of-change record for a vendor, holding a reason code, a comment and
' insert/modify audit stamps. RecordDt wraps the non-nullable RecordedDt so that Date.MinValue
' reads as "no date". That lets Validate, wired in by the Enterprise Library self-validation
' attributes, report a missing record date or reason under code "9001". The two-argument
' constructor prepares a new record with a fresh ID tied to a vendor. The save-tracking members
' follow the inherited isNew and isChanged flags.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorNoticeofChange
    Inherits cWICBusinessObject

    Dim _ID As Guid
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    Dim _Vend_ID As Guid
    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal Value As Guid)
            _Vend_ID = Value
        End Set
    End Property

    Dim _RecordedDt As Date
    Public Overridable Property RecordedDt() As Date
        Get
            Return _RecordedDt
        End Get
        Set(ByVal Value As Date)
            _RecordedDt = Value
        End Set
    End Property

    Dim _ReasonCd As String
    Public Overridable Property ReasonCd() As String
        Get
            Return _ReasonCd
        End Get
        Set(ByVal Value As String)
            _ReasonCd = Value
        End Set
    End Property

    Dim _Comment As String
    Public Overridable Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal Value As String)
            _Comment = Value
        End Set
    End Property

    Dim _InsertStfpID As Guid
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property

    Dim _InsertDt As Date
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As Date)
            _InsertDt = Value
        End Set
    End Property

    Dim _ModifyStfpID As Guid
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property

    Dim _ModifyDt As Date
    Public Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As Date)
            _ModifyDt = Value
        End Set
    End Property

    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Return isNew OrElse isChanged

    End Function

    Public Overridable Function RemoveUnchanged() As Boolean

        Return Not (isNew OrElse isChanged)

    End Function

    ''' <summary>
    ''' Copies the nine persisted properties but not ModifiedUser, LocalModifyDt or _recordDt.
    ''' RecordDt on the copy still reports the date, because its getter falls back to RecordedDt.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorNoticeofChange

        Dim c As New cVendorNoticeofChange
        c.ID = _ID
        c.Vend_ID = _Vend_ID
        c.RecordedDt = _RecordedDt
        c.ReasonCd = _ReasonCd
        c.Comment = _Comment
        c.InsertStfpID = _InsertStfpID
        c.InsertDt = _InsertDt
        c.ModifyStfpID = _ModifyStfpID
        c.ModifyDt = _ModifyDt
        Return c

    End Function

    ''' <summary>
    ''' Read only by the RecordDt getter; the actual date lives in RecordedDt.
    ''' </summary>
    Private _recordDt As Nullable(Of DateTime)
    Public Property RecordDt() As Nullable(Of DateTime)

        Get
            ' Returns RecordedDt when it is later than Date.MinValue or when a value was set
            ' through this property. Setting Nothing stores MinValue in RecordedDt, so the getter
            ' then returns Nothing, which Validate reports as a missing Record Date.
            Dim dt As Nullable(Of DateTime) = Nothing
            If _recordDt.HasValue OrElse RecordedDt > DateTime.MinValue Then
                dt = RecordedDt
            End If
            Return dt
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _recordDt = value
            If value.HasValue Then
                RecordedDt = value.Value
            Else : RecordedDt = DateTime.MinValue
            End If
        End Set
    End Property

    Private _modifiedUser As String
    Public Property ModifiedUser() As String
        Get
            Return _modifiedUser
        End Get
        Set(ByVal value As String)
            _modifiedUser = value
        End Set
    End Property

    Private _localModifyDt As DateTime
    Public Property LocalModifyDt() As DateTime
        Get
            Return _localModifyDt
        End Get
        Set(ByVal value As DateTime)
            _localModifyDt = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' With isNew False nothing is set, and all fields keep their defaults (Guid.Empty,
    ''' Date.MinValue, Nothing). With True, ReasonCd starts blank and RecordedDt stays at MinValue,
    ''' so Validate flags both Reason and Record Date until they are filled in.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal vendorId As Guid)
        If isNew Then
            _ID = Guid.NewGuid()
            _Vend_ID = vendorId
            _ReasonCd = String.Empty
        End If
    End Sub

    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)
        If (Not RecordDt.HasValue) Then
            Dim members As New List(Of String)
            members.Add("Record Date")
            results.AddResult(New WICValidationResult(members, "9001", Me, "Record Date", Nothing, Nothing))
        End If

        If (String.IsNullOrEmpty(ReasonCd)) Then
            Dim members As New List(Of String)
            members.Add("Reason")
            results.AddResult(New WICValidationResult(members, "9001", Me, "Reason", Nothing, Nothing))
        End If
    End Sub
End Class
