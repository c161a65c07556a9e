' Holds one row of a vendor's violation history, with date, type, points and origin, plus values
' used to display and order rows. SortString joins the date with zero-padded type and origin sort
' numbers so that plain text ordering sorts by date, then type, then origin.
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<HasSelfValidation()> _
<Serializable()> _
Public Class cVendorViolationSummary
    Inherits cWICBusinessObject

    Private _VendID As Nullable(Of Guid)
    Private _ViolationDate As Nullable(Of DateTime)
    Private _ViolationType As String
    Private _ViolationPoint As Nullable(Of Int16)
    Private _Origin As String
    Private _displayName As String = String.Empty
    ''' <summary>
    ''' Sort numbers are only set by callers; they default to 0.
    ''' </summary>
    Private _sortOrderOrigin As Int16
    Private _sortOrderType As Int16

    Public Overridable Property VendID As Nullable(Of Guid)
        Get
            Return _VendID
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            _VendID = Value
        End Set
    End Property


    Public Overridable Property ViolationDate As Nullable(Of DateTime)
        Get
            Return _ViolationDate
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            _ViolationDate = Value
        End Set
    End Property


    Public Overridable Property ViolationType As String
        Get
            Return _ViolationType
        End Get
        Set(ByVal Value As String)
            _ViolationType = Value
        End Set
    End Property


    Public Overridable Property ViolationPoint As Nullable(Of Int16)
        Get
            Return _ViolationPoint
        End Get
        Set(ByVal Value As Nullable(Of Int16))
            _ViolationPoint = Value
        End Set
    End Property


    Public Overridable Property Origin As String
        Get
            Return _Origin
        End Get
        Set(ByVal Value As String)
            _Origin = Value
        End Set
    End Property

    '' Generated method to check whether the current Entity or any of its children 
    '' need to be saved.
    Public Overridable Function CheckIfSaveNeeded() As Boolean

        '' If current entity is new or changed return true
        Return isNew OrElse isChanged


    End Function

    '' Generated method to remove Entities/Entity which are not changed/new and 
    '' and do not have any children that have been changed/are new
    Public Overridable Function RemoveUnchanged() As Boolean

        '' If this entity is not changed or new, it can potentially be removed
        Return Not (isNew OrElse isChanged)


    End Function

    ''' <summary>
    ''' Copies the five data fields only; sort orders and _displayName keep their defaults in the
    ''' clone.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorViolationSummary

        CloneMe = New cVendorViolationSummary
        CloneMe.VendID = _VendID
        CloneMe.ViolationDate = _ViolationDate
        CloneMe.ViolationType = _ViolationType
        CloneMe.ViolationPoint = _ViolationPoint
        CloneMe.Origin = _Origin
    End Function

    ''' <summary>
    ''' Same format as cVendorTraining.DisplayDate, with the culture's date separator.
    ''' </summary>
    Public ReadOnly Property ViolationDateDisplay() As String
        Get
            ' Reading Value on an empty ViolationDate throws InvalidOperationException, so rows
            ' need a date before display or sorting.
            Return ViolationDate.Value.ToString("MM/dd/yyyy")
        End Get
    End Property

    Public ReadOnly Property SortDate As String
        Get
            ' The s format gives yyyy-MM-ddTHH:mm:ss; the first ten characters are yyyy-MM-dd,
            ' whose text order matches date order.
            Return ViolationDate.Value.ToString("s").Substring(0, 10)
        End Get
    End Property

    Public Property SortOrderOrigin As Int16
        Get
            Return _sortOrderOrigin
        End Get
        Set(ByVal value As Int16)
            _sortOrderOrigin = value
        End Set
    End Property

    Public Property SortOrderType() As Int16
        Get
            Return _sortOrderType
        End Get
        Set(ByVal value As Int16)
            _sortOrderType = value
        End Set
    End Property

    Public ReadOnly Property SortString() As String
        Get
            ' Each sort number pads to five digits, enough for any non-negative Int16: 2021-03-05
            ' with type 2 and origin 1 gives 2021-03-050000200001, so text order equals numeric
            ' order.
            Return SortDate & SortOrderType.ToString("00000") & SortOrderOrigin.ToString("00000")
        End Get
    End Property

End Class
