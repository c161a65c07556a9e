' Holds one dated contact-log entry for a vendor, with a method-of-contact code, subject code and
' free-text comment. The two-argument constructor keys, stamps and dates a new entry and links it
' to its vendor; the parameterless one leaves defaults. CheckIfSaveNeeded and RemoveUnchanged
' answer from the base object's isNew and isChanged alone, since the entry holds no children.
' Validate requires all three text fields.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Process
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators



<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorEventLog
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _EffectiveDt As Date
    Private _MethodOfContactCd As String
    Private _SubjectCd As String
    Private _Comment As String
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date

    Public Sub New()
    End Sub

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid)
            _Vend_ID = value
        End Set
    End Property

    Public Overridable Property EffectiveDt() As Date
        Get
            Return _EffectiveDt
        End Get
        Set(ByVal value As Date)
            _EffectiveDt = value
        End Set
    End Property

    Public Overridable Property MethodOfContactCd() As String
        Get
            Return _MethodOfContactCd
        End Get
        Set(ByVal value As String)
            _MethodOfContactCd = value
        End Set
    End Property

    Public Overridable Property SubjectCd() As String
        Get
            Return _SubjectCd
        End Get
        Set(ByVal value As String)
            _SubjectCd = value
        End Set
    End Property

    Public Overridable Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal value As String)
            _Comment = value
        End Set
    End Property

    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property

    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Public Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As Date)
            _ModifyDt = value
        End Set
    End Property

    ''' <summary>
    ''' Leaf version: True exactly when isNew or isChanged is set, with no child objects to consult.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim blnResult As Boolean
        blnResult = isNew OrElse isChanged

        Return blnResult

    End Function

    ''' <summary>
    ''' Always the negation of CheckIfSaveNeeded, so an entry reported as removable never needs
    ''' saving.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (isNew OrElse isChanged)
    End Function

    ''' <summary>
    ''' Field-by-field copy of every stored value; there are no collections to clone.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorEventLog
        Dim myObj As New cVendorEventLog

        myObj.ID = _ID
        myObj.Vend_ID = _Vend_ID
        myObj.EffectiveDt = _EffectiveDt
        myObj.MethodOfContactCd = _MethodOfContactCd
        myObj.SubjectCd = _SubjectCd
        myObj.Comment = _Comment
        myObj.InsertStfpID = _InsertStfpID
        myObj.InsertDt = _InsertDt
        myObj.ModifyStfpID = _ModifyStfpID
        myObj.ModifyDt = _ModifyDt

        Return myObj
    End Function

    ''' <summary>
    ''' Nothing is set when isNew is False. A new entry's EffectiveDt carries the current time of
    ''' day, not midnight. SubjectCd and Comment stay Nothing, so Validate reports them, and Method
    ''' of Contact too, until each is filled in.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            MethodOfContactCd = String.Empty 'To avoid null reference with combobox
            Vend_ID = parentGuid
            EffectiveDt = Date.Now
        End If
    End Sub

    Private Sub SetKey()
        ID = System.Guid.NewGuid()
    End Sub
    Private Sub SetInsertStamps()
        InsertStfpID = System.Guid.NewGuid()
        InsertDt = Now
    End Sub
    Private Sub SetModifyStamps()
        ModifyDt = Now
        ModifyStfpID = System.Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' The getter formats EffectiveDt as two-digit month, two-digit day and four-digit year. Text
    ''' that does not parse stores Date.MinValue instead of throwing, so the getter then formats the
    ''' minimum date.
    ''' </summary>
    Public Property DisplayDate() As String
        Get
            Return EffectiveDt().ToString("MM/dd/yyyy")
        End Get
        Set(ByVal Value As String)
            Dim dtTemp As Date
            If Date.TryParse(Value, dtTemp) Then
                EffectiveDt = dtTemp
            Else
                EffectiveDt = Date.MinValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each empty field adds its own result with code 9001 and that field's label, so an entry
    ''' missing all three yields three results. IsNullOrEmpty lets a value of only spaces pass.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)
        Dim lstFields As List(Of String)

        If String.IsNullOrEmpty(MethodOfContactCd) Then
            lstFields = New List(Of String)
            lstFields.Add("Method of Contact")
            results.AddResult(New WICValidationResult(lstFields, "9001", Me, "Method of Contact", Nothing, Nothing))
        End If
        If String.IsNullOrEmpty(SubjectCd) Then
            lstFields = New List(Of String)
            lstFields.Add("Subject")
            results.AddResult(New WICValidationResult(lstFields, "9001", Me, "Subject", Nothing, Nothing))
        End If
        If String.IsNullOrEmpty(Comment) Then
            lstFields = New List(Of String)
            lstFields.Add("Comment")
            results.AddResult(New WICValidationResult(lstFields, "9001", Me, "Comment", Nothing, Nothing))
        End If
    End Sub

End Class
