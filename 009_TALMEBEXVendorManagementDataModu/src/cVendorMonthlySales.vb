' Holds one monthly redemption record for a vendor as a serializable business object built on
' cWICBusinessObject, whose inherited isNew and isChanged flags drive the save checks. Callers use
' CheckIfSaveNeeded, or its exact complement RemoveUnchanged, to decide whether to persist or drop
' the record. CloneMe gives them a detached copy of the stored values.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorMonthlySales
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _CountMonth As DateTime
    Private _Vend_ID As Guid
    ''' <summary>
    ''' Nullable, so a month with no recorded redemption amount stays distinct from a zero amount.
    ''' </summary>
    Private _RedemptionAmt As Nullable(Of Decimal)

    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property
    Public Overridable Property CountMonth() As DateTime
        Get
            Return _CountMonth
        End Get
        Set(ByVal value As DateTime)
            _CountMonth = value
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
    Public Overridable Property RedemptionAmt() As Nullable(Of Decimal)
        Get
            Return _RedemptionAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _RedemptionAmt = value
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
    Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As DateTime)
            _InsertDt = value
        End Set
    End Property

    ''' <summary>
    ''' True when the inherited isNew or isChanged flag is set. RemoveUnchanged returns the
    ''' negation, so for any record exactly one of the two is true.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return isNew OrElse isChanged
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return (Not (isNew OrElse isChanged))
    End Function

    ''' <summary>
    ''' Builds a new instance through the parameterless constructor and sets only these six
    ''' properties. No inherited state is copied by this method.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorMonthlySales
        Return New cVendorMonthlySales With {.ID = _ID _
                                , .CountMonth = _CountMonth _
                                , .Vend_ID = _Vend_ID _
                                , .RedemptionAmt = _RedemptionAmt _
                                , .InsertStfpID = _InsertStfpID _
                                , .InsertDt = _InsertDt _
                                }

    End Function

End Class
