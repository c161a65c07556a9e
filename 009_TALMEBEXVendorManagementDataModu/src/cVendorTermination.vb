' Records one termination reason code attached to a vendor status through VStat_ID. The two
' constructors create a new record either with a blank reason or with a given one. cVendorStatus
' calls CheckIfSaveNeeded, RemoveUnchanged and CloneMe when saving, pruning and copying its
' termination lists.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable(), HasSelfValidation()> Public Class cVendorTermination
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _VStat_ID As Guid
    Private _TermReasonCd As String
    Private _InsertStfpID As Guid
    Private _InsertDt As Date

    ''' <summary>
    ''' With isNew False nothing is set; with True the reason starts blank.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetDefaultValues(parentGuid)
        End If

    End Sub
    ''' <summary>
    ''' Builds a new record on every call, with no flag to turn it off, storing the given reason and
    ''' parent instead of the blank default. Key and stamps are generated as in the other
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal parentGuid As Guid, ByVal reasonCd As String)

        Me.SetKey()
        TermReasonCd = reasonCd
        VStat_ID = parentGuid
        Me.SetInsertStamps()

    End Sub


    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Vstat_ID = parentGuid
        TermReasonCd = String.Empty

    End Sub
    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub
    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub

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

    Public Overridable Property VStat_ID() As Guid
        Get
            Return _VStat_ID
        End Get
        Set(ByVal value As Guid)
            _VStat_ID = value
        End Set
    End Property

    Public Overridable Property TermReasonCd() As String
        Get
            Return _TermReasonCd
        End Get
        Set(ByVal value As String)
            _TermReasonCd = value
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

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return MyBase.isNew OrElse MyBase.isChanged
    End Function

    ''' <summary>
    ''' A True result makes cVendorStatus.RemoveUnchanged take this termination out of its live list
    ''' and dispose it.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (MyBase.isNew OrElse MyBase.isChanged)
    End Function

    ''' <summary>
    ''' Copies the five declared fields only; the base class flags are not carried over.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorTermination
        Return New cVendorTermination() With {.ID = _ID, .VStat_ID = _VStat_ID, .TermReasonCd = _TermReasonCd, .InsertStfpID = _InsertStfpID, .InsertDt = _InsertDt}
    End Function

End Class
