Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

''' <summary>
''' Alert row for a vendor. HasSelfValidation makes the validation block look for SelfValidation
''' methods, and this class declares none.
''' </summary>
<Serializable(), HasSelfValidation()> _
Public Class cVendorStatusAlerts

    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _FFVendorID As Integer
    Private _Name As String
    Private _Address As String
    Private _City As String
    Private _Status As String
    Private _LocalAgency As String
    Private _LA_ID As Guid
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property
    Public Overridable Property FFVendorID() As Integer
        Get
            Return _FFVendorID
        End Get
        Set(ByVal Value As Integer)
            _FFVendorID = Value
        End Set
    End Property
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    Public Overridable Property Address() As String
        Get
            Return _Address
        End Get
        Set(ByVal Value As String)
            _Address = Value
        End Set
    End Property
    Public Overridable Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal Value As String)
            _City = Value
        End Set
    End Property
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal Value As String)
            _Status = Value
        End Set
    End Property
    Public Overridable Property LocalAgency() As String
        Get
            Return _LocalAgency
        End Get
        Set(ByVal Value As String)
            _LocalAgency = Value
        End Set
    End Property
    Public Overridable Property LA_ID() As Guid
        Get
            Return _LA_ID
        End Get
        Set(ByVal Value As Guid)
            _LA_ID = Value
        End Set
    End Property
    ''' <summary>
    ''' isNew and isChanged come from cWICBusinessObject.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        'Can alternatively compare current and original values
        'if desired. Consideration should also be given to 
        'self-referenced child objects so that any child objects
        'that have been deleted from a collection, but not yet
        'removed from a collection are not missed.

        Return isNew OrElse isChanged

    End Function
    ''' <summary>
    ''' This is the exact negation of CheckIfSaveNeeded, and the two must stay in step.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        'Can alternatively compare current and original values
        'if desired. Consideration should also be given to 
        'self-referenced child objects so that any child objects
        'that have been deleted from a collection, but not yet
        'removed from a collection are not missed.
        Return Not (isNew OrElse isChanged)
    End Function
    ''' <summary>
    ''' Only the eight backing fields are copied, ID included, so the clone keeps the same key.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorStatusAlerts

        Dim clone As New cVendorStatusAlerts
        clone.ID = _ID
        clone.FFVendorID = _FFVendorID
        clone.Name = _Name
        clone.Address = _Address
        clone.City = _City
        clone.Status = _Status
        clone.LocalAgency = _LocalAgency
        clone.LA_ID = _LA_ID
        Return clone
    End Function

    ''' <summary>
    ''' This pads to at least five characters, so 42 gives "00042" and 123456 stays "123456".
    ''' </summary>
    Public ReadOnly Property PaddedFFVendorID As String
        Get
            Return Me.FFVendorID.ToString.PadLeft(5, Char.Parse("0"))
        End Get
    End Property
End Class
