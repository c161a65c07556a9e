Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

''' <summary>
''' The properties of a store logout detail line over the fields declared in cStoreLogoutDetail.vb.
''' </summary>
Partial Public Class cStoreLogoutDetail
    Inherits cWICBusinessObject

    ''' <summary>
    ''' Getter and setter pass the backing field straight through with no check, so Guid.Empty is
    ''' accepted; Overridable lets a derived class add its own behaviour to either side.
    ''' </summary>
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    ''' <summary>
    ''' A non-nullable Guid, so an unset value reads as Guid.Empty, never Nothing; callers test for
    ''' Guid.Empty to tell that it was never assigned.
    ''' </summary>
    Public Overridable Property VendorLogout_ID() As Guid
        Get
            Return _VendorLogout_ID
        End Get
        Set(ByVal value As Guid)
            _VendorLogout_ID = value
        End Set
    End Property

    ''' <summary>
    ''' No trimming, length or null check is done here; Nothing is stored and returned as is.
    ''' </summary>
    Public Overridable Property StoreLogoutDtlCd() As String
        Get
            Return _StoreLogoutDtlCd
        End Get
        Set(ByVal value As String)
            _StoreLogoutDtlCd = value
        End Set
    End Property

    ''' <summary>
    ''' A Decimal starts at 0D; sign and scale are kept exactly as assigned, with no rounding here.
    ''' </summary>
    Public Overridable Property StoreLogoutAmt() As Decimal
        Get
            Return _StoreLogoutAmt
        End Get
        Set(ByVal value As Decimal)
            _StoreLogoutAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other stamps this is non-nullable: until set, the Guid reads as Guid.Empty and the
    ''' Date as Date.MinValue.
    ''' </summary>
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

End Class
