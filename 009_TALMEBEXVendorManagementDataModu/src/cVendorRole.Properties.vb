Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

''' <summary>
''' The properties of a vendor role record over the fields declared in cVendorRole.vb. A role has
''' insert stamps only.
''' </summary>
Partial Public Class cVendorRole
    Inherits cWICBusinessObject

    ''' <summary>
    ''' A plain pass-through to the backing field; the setter takes any Guid, Guid.Empty included,
    ''' and Overridable lets a derived class intercept either side.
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
    ''' Stored as given, with no trimming, case change or null check, so Nothing stays Nothing.
    ''' </summary>
    Public Overridable Property RoleCd() As String
        Get
            Return _RoleCd
        End Get
        Set(ByVal value As String)
            _RoleCd = value
        End Set
    End Property

    ''' <summary>
    ''' A non-nullable Guid, so an unassigned link reads as Guid.Empty.
    ''' </summary>
    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid)
            _Vend_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Both stamps are non-nullable: until assigned they read as Guid.Empty and Date.MinValue,
    ''' never Nothing.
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

End Class
