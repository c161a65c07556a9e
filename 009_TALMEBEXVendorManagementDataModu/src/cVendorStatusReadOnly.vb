' Holds one vendor status row: a status code, a reason code, a recorded time, an appealed flag and
' an optional disqualification end date. The row is keyed by ID and tied to a vendor through
' Vend_ID. The class has only the parameterless constructor, so its values arrive by property
' assignment or remoting rehydration. It carries no audit stamps or child lists, so the save,
' prune and clone methods look at this object alone.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable(), _
HasSelfValidation()> _
Public Class cVendorStatusReadOnly
    Inherits cWICBusinessObject

#Region "  Properties  "
    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _VendorStatusCd As String
    Private _StatusChgReasonCd As String
    Private _RecordedDt As DateTime
    Private _AppealedIneligIn As Boolean
    ''' <summary>
    ''' Nullable: unlike the other fields it can hold no value at all.
    ''' </summary>
    Private _DisqualificationEndDt As Nullable(Of Date)

    ''' <summary>
    ''' Answers from the inherited isNew and isChanged flags only, as there are no children to
    ''' inspect.
    ''' </summary>
    Overridable Function CheckIfSaveNeeded() As Boolean

        Dim Save As Boolean = Me.isNew OrElse Me.isChanged

        Return Save

    End Function

    ''' <summary>
    ''' Returns True when the object is neither new nor changed, the same rule the other business
    ''' objects here use to mark themselves for pruning.
    ''' </summary>
    Overridable Function RemoveUnchanged() As Boolean

        Dim Remove As Boolean = Not Me.isNew AndAlso Not Me.isChanged

        Return Remove

    End Function

    ''' <summary>
    ''' Copies all seven fields and keeps the same ID; DisqualificationEndDt is copied as a Nullable
    ''' value, so Nothing stays Nothing.
    ''' </summary>
    Overridable Function CloneMe() As cVendorStatusReadOnly

        Dim obj As New cVendorStatusReadOnly
        obj.ID = _ID
        obj.Vend_ID = _Vend_ID
        obj.VendorStatusCd = _VendorStatusCd
        obj.StatusChgReasonCd = _StatusChgReasonCd
        obj.RecordedDt = _RecordedDt
        obj.AppealedIneligIn = _AppealedIneligIn
        obj.DisqualificationEndDt = _DisqualificationEndDt
        Return obj

    End Function

    Public Sub New()
        ' This public sub new() must be declared. This is the constructor that will be called when this object is
        ' rehydrated by .net remoting. If this constructor is not present (declared by the developer), then the 
        ' variable values will NOT be sent to the client. 
    End Sub


    Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property
    Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal Value As Guid)
            _Vend_ID = Value
        End Set
    End Property
    Overridable Property VendorStatusCd() As String
        Get
            Return _VendorStatusCd
        End Get
        Set(ByVal Value As String)
            _VendorStatusCd = Value
        End Set
    End Property
    Overridable Property StatusChgReasonCd() As String
        Get
            Return _StatusChgReasonCd
        End Get
        Set(ByVal Value As String)
            _StatusChgReasonCd = Value
        End Set
    End Property
    Overridable Property RecordedDt() As DateTime
        Get
            Return _RecordedDt
        End Get
        Set(ByVal Value As DateTime)
            _RecordedDt = Value
        End Set
    End Property
    Overridable Property AppealedIneligIn() As Boolean
        Get
            Return _AppealedIneligIn
        End Get
        Set(ByVal Value As Boolean)
            _AppealedIneligIn = Value
        End Set
    End Property
    Overridable Property DisqualificationEndDt() As Nullable(Of Date)
        Get
            Return _DisqualificationEndDt
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _DisqualificationEndDt = Value
        End Set
    End Property


#End Region

End Class
