Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

''' <summary>
''' One content code recorded for a training session. VT_ID holds the parent cVendorTraining ID.
''' It carries insert stamps only and has no children, so its save checks depend on its own
''' flags alone.
''' </summary>
<HasSelfValidation()> _
<Serializable()> _
Public Class cVTrainingContent
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _VT_ID As Guid
    Private _ContentCd As String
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

    Public Overridable Property VT_ID() As Guid
        Get
            Return _VT_ID
        End Get
        Set(ByVal Value As Guid)
            _VT_ID = Value
        End Set
    End Property

    Public Overridable Property ContentCd() As String
        Get
            Return _ContentCd
        End Get
        Set(ByVal Value As String)
            _ContentCd = Value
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

    '' Generated method to check whether the current Entity or any of its children 
    '' need to be saved.
    Public Overridable Function CheckIfSaveNeeded() As Boolean

        '' If current entity is new or changed return true
        CheckIfSaveNeeded = isNew OrElse isChanged

    End Function

    '' Generated method to remove Entities/Entity which are not changed/new and 
    '' and do not have any children that have been changed/are new
    Public Overridable Function RemoveUnchanged() As Boolean

        '' If this entity is not changed or new, it can potentially be removed
        RemoveUnchanged = Not (isNew OrElse isChanged)

    End Function

    ''' <summary>
    ''' Copies all five fields, including ID, so the clone refers to the same row.
    ''' </summary>
    Public Overridable Function CloneMe() As cVTrainingContent

        CloneMe = New cVTrainingContent
        CloneMe.ID = _ID
        CloneMe.VT_ID = _VT_ID
        CloneMe.ContentCd = _ContentCd
        CloneMe.InsertStfpID = _InsertStfpID
        CloneMe.InsertDt = _InsertDt
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    '' Generated method to construct the current entity and set the key and default values
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal contentCd As String)
        MyBase.New()
        ' With isNew False nothing is set, and the contentCd argument is ignored.
        If Not isNew Then Exit Sub

        '' Set the default values for each column in the table
        SetKey()
        SetInsertStamps()
        SetDefaultValues(parentGuid)
        ' Set after the defaults and stored as given, without trimming or checks.
        Me.ContentCd = contentCd

    End Sub

    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        ' Links this row to the parent training record.
        VT_ID = parentGuid
    End Sub

    Private Sub SetKey()
        ID = Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        ' InsertStfpID is a fresh Guid and is not read from any staff record here.
        InsertStfpID = Guid.NewGuid
        InsertDt = Now()
    End Sub

End Class
