' Holds one appeal against a vendor status. It links to its parent status through VStat_ID and,
' optionally, to another record through VInv_ID. The two-argument constructor prepares a new
' appeal with a key, the current date, an empty type and audit stamps, and Validate then reports
' each required field that is still missing. CheckIfSaveNeeded, RemoveUnchanged and CloneMe look
' only at this object's own state, since it owns no child lists.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable(), _
HasSelfValidation()> _
Public Class cVendorStatusAppeal
    Inherits cWICBusinessObject

#Region "  Properties  "

    Private _ID As Guid
    ''' <summary>
    ''' Nullable links: the constructor for a new record fills VStat_ID from the parent key and
    ''' leaves VInv_ID as Nothing.
    ''' </summary>
    Private _VInv_ID As Nullable(Of Guid)
    Private _VStat_ID As Nullable(Of Guid)
    Private _AppealDt As Date
    Private _TypeCd As String
    Private _OutcomeCd As String
    Private _Comment As String
    Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property
    Overridable Property VInv_ID() As Nullable(Of Guid)
        Get
            Return _VInv_ID
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            _VInv_ID = Value
        End Set
    End Property
    Overridable Property VStat_ID() As Nullable(Of Guid)
        Get
            Return _VStat_ID
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            _VStat_ID = Value
        End Set
    End Property
    Overridable Property AppealDt() As Date
        Get
            Return _AppealDt
        End Get
        Set(ByVal Value As Date)
            _AppealDt = Value
        End Set
    End Property
    Overridable Property TypeCd() As String
        Get
            Return _TypeCd
        End Get
        Set(ByVal Value As String)
            _TypeCd = Value
        End Set
    End Property
    Overridable Property OutcomeCd() As String
        Get
            Return _OutcomeCd
        End Get
        Set(ByVal Value As String)
            _OutcomeCd = Value
        End Set
    End Property
    Overridable Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal Value As String)
            _Comment = Value
        End Set
    End Property
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date
    Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property
    Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As Date)
            _InsertDt = Value
        End Set
    End Property
    Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property
    Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As Date)
            _ModifyDt = Value
        End Set
    End Property
#End Region

#Region "  Methods  "

    ''' <summary>
    ''' There are no children, so the answer rests only on the inherited isNew and isChanged flags.
    ''' </summary>
    Overridable Function CheckIfSaveNeeded() As Boolean
        Dim Save As Boolean = Me.isNew OrElse Me.isChanged

        Return Save
    End Function

    Overridable Function RemoveUnchanged() As Boolean
        Dim Remove As Boolean = Not Me.isNew AndAlso Not Me.isChanged

        Return Remove
    End Function

    ''' <summary>
    ''' Copies all eleven fields, including ID and the audit stamps, so the copy carries the same
    ''' key as the source.
    ''' </summary>
    Overridable Function CloneMe() As cVendorStatusAppeal
        Dim obj As New cVendorStatusAppeal
        obj.ID = _ID
        obj.VInv_ID = _VInv_ID
        obj.VStat_ID = _VStat_ID
        obj.AppealDt = _AppealDt
        obj.TypeCd = _TypeCd
        obj.OutcomeCd = _OutcomeCd
        obj.Comment = _Comment
        obj.InsertStfpID = _InsertStfpID
        obj.InsertDt = _InsertDt
        obj.ModifyStfpID = _ModifyStfpID
        obj.ModifyDt = _ModifyDt
        Return obj
    End Function

    Public Sub New()
        ' This public sub new() must be declared. This is the constructor that will be called when this object is
        ' rehydrated by .net remoting. If this constructor is not present (declared by the developer), then the 
        ' variable values will NOT be sent to the client. 
    End Sub
    ''' <summary>
    ''' With isNew False the object stays blank. For a new appeal, TypeCd is set to an empty string
    ''' and OutcomeCd is left Nothing, so Validate reports both Type and Outcome until they are
    ''' supplied. AppealDt starts at the current time and so passes its check.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        If isNew Then
            Me.ID = Guid.NewGuid
            Me.AppealDt = DateTime.Now
            Me.TypeCd = String.Empty
            Me.VStat_ID = parentGuid
            SetInsertStamps()
            SetModifyStamps()

        End If
    End Sub

    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid()
        Me.InsertDt = Now
    End Sub

    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid()
    End Sub


#End Region

    ''' <summary>
    ''' Each missing field adds one result with message code 9001, using the field's display label
    ''' as both the parameter and the key. A fresh appeal yields two results (Type and Outcome); an
    ''' object from the parameterless constructor yields three.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)
        ' Date.MinValue is the default of an unassigned Date, which is what the parameterless
        ' constructor leaves here.
        If Me.AppealDt = Date.MinValue Then
            Dim param As New List(Of String)
            param.Add("Appeal Date")
            results.AddResult(New WICValidationResult(param, "9001", Me, "Appeal Date", Nothing, Nothing))
        End If

        If String.IsNullOrEmpty(Me.TypeCd) Then
            Dim param As New List(Of String)
            param.Add("Type")
            results.AddResult(New WICValidationResult(param, "9001", Me, "Type", Nothing, Nothing))
        End If

        ' Both Nothing and an empty string count as a missing outcome.
        If Me.OutcomeCd = Nothing OrElse String.IsNullOrEmpty(Me.OutcomeCd) Then
            Dim param As New List(Of String)
            param.Add("Outcome")
            results.AddResult(New WICValidationResult(param, "9001", Me, "Outcome", Nothing, Nothing))
        End If
    End Sub
End Class
