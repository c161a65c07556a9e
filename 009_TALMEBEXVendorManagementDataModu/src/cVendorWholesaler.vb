' Links a vendor to a wholesaler, with the FormulaIn flag. The three-argument constructor always
' builds a new record, while the parameterless one leaves fields at their defaults and is the one
' CloneMe uses. The save and prune hooks read only the base class new and changed flags.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable(), HasSelfValidation()> Public Class cVendorWholesaler
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _Vend_ID As Guid
    ''' <summary>
    ''' Nullable, yet the three-argument constructor always stores a value here, so only records
    ''' filled some other way can lack a wholesaler.
    ''' </summary>
    Private _Wholesaler_ID As Nullable(Of Guid)
    Private _FormulaIn As Boolean
    Private _InsertStfpID As Guid
    Private _InsertDt As Date

    ''' <summary>
    ''' Generates a new key and insert stamp on every call, so it builds only new links; there is no
    ''' isNew switch as on the other entities.
    ''' </summary>
    Public Sub New(ByVal formulaIn As Boolean, ByVal wholesalerId As Guid, ByVal vendorId As Guid)

        ' Copies the argument unchanged: True stays True and False stays False.
        If formulaIn Then
            Me.FormulaIn = True
        Else
            Me.FormulaIn = False
        End If

        Me.ID = Guid.NewGuid
        Me.Wholesaler_ID = wholesalerId
        Me.Vend_ID = vendorId

        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = DateTime.Now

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

    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid)
            _Vend_ID = value
        End Set
    End Property

    Public Overridable Property Wholesaler_ID() As Nullable(Of Guid)
        Get
            Return _Wholesaler_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Wholesaler_ID = value
        End Set
    End Property

    Public Overridable Property FormulaIn() As Boolean
        Get
            Return _FormulaIn
        End Get
        Set(ByVal value As Boolean)
            _FormulaIn = value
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

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (MyBase.isNew OrElse MyBase.isChanged)
    End Function

    ''' <summary>
    ''' Copies the six declared fields into an instance from the parameterless constructor; the base
    ''' class flags are not carried over.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorWholesaler
        Return New cVendorWholesaler() With {.ID = _ID, .Vend_ID = _Vend_ID, .Wholesaler_ID = _Wholesaler_ID, .FormulaIn = _FormulaIn, .InsertStfpID = _InsertStfpID, .InsertDt = _InsertDt}
    End Function

End Class
