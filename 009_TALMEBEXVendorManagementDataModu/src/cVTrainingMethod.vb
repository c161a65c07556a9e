Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

''' <summary>
''' One delivery method recorded for a training session, tied to the parent through VT_ID. It
''' has no children and only insert stamps, so CheckIfSaveNeeded and RemoveUnchanged look at its
''' own flags only.
''' </summary>
<HasSelfValidation()> _
<Serializable()> _
Public Class cVTrainingMethod
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _VT_ID As Guid
    Private _DeliveryMethodCd As String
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

    Public Overridable Property DeliveryMethodCd() As String
        Get
            Return _DeliveryMethodCd
        End Get
        Set(ByVal Value As String)
            _DeliveryMethodCd = Value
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
    ''' Copies every field, ID included, so the copy keeps the same identity.
    ''' </summary>
    Public Overridable Function CloneMe() As cVTrainingMethod

        CloneMe = New cVTrainingMethod
        CloneMe.ID = _ID
        CloneMe.VT_ID = _VT_ID
        CloneMe.DeliveryMethodCd = _DeliveryMethodCd
        CloneMe.InsertStfpID = _InsertStfpID
        CloneMe.InsertDt = _InsertDt
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    '' Generated method to construct the current entity and set the key and default values
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal deliveryCd As String)
        MyBase.New()
        ' A False isNew leaves all fields at their defaults and drops the deliveryCd argument.
        If Not isNew Then Exit Sub

        '' Set the default values for each column in the table
        SetKey()
        SetInsertStamps()
        SetDefaultValues(parentGuid)
        ' Assigned last, as passed in, with no trimming or validation.
        Me.DeliveryMethodCd = deliveryCd

    End Sub

    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        ' Parent link to cVendorTraining.ID.
        VT_ID = parentGuid
    End Sub

    Private Sub SetKey()
        ID = Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        ' A new Guid, not a staff identity. The time comes from Now.
        InsertStfpID = Guid.NewGuid
        InsertDt = Now()
    End Sub

End Class
