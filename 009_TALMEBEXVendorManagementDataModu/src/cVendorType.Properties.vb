Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

''' <summary>
''' The properties of a vendor type record over the fields declared in cVendorType.vb, and the key
''' and stamp helpers its constructor calls.
''' </summary>
Partial Public Class cVendorType
    Inherits cWICBusinessObject

    ''' <summary>
    ''' A pass-through with no check; SetKey writes through this property, so an override here also
    ''' runs when a new key is made.
    ''' </summary>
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

    Public Overridable Property VendorTypeCd() As String
        Get
            Return _VendorTypeCd
        End Get
        Set(ByVal value As String)
            _VendorTypeCd = value
        End Set
    End Property

    Public Overridable Property VendorChgRsnCd() As String
        Get
            Return _VendorChgRsnCd
        End Get
        Set(ByVal value As String)
            _VendorChgRsnCd = value
        End Set
    End Property

    ''' <summary>
    ''' RecordedDt is a non-nullable Date while RecordedStfpID beside it is nullable, so a record
    ''' can carry a date with no staff key (Nothing).
    ''' </summary>
    Public Overridable Property RecordedDt() As Date
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As Date)
            _RecordedDt = value
        End Set
    End Property

    Public Overridable Property RecordedStfpID() As Nullable(Of Guid)
        Get
            Return _RecordedStfpID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _RecordedStfpID = value
        End Set
    End Property

    ''' <summary>
    ''' The stamps are non-nullable: unassigned, they read as Guid.Empty and Date.MinValue.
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

    ''' <summary>
    ''' Guid.NewGuid gives a fresh random key on each call, so a second call replaces the ID rather
    ''' than keeping it.
    ''' </summary>
    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' Placeholder stamps; the translator replaces them with the staff ID and UTC time on save.
    ''' </summary>
    Private Sub SetInsertStamps()
        ' Now is the local machine time, not UTC; each NewGuid call yields a different value, so
        ' InsertStfpID and ModifyStfpID differ from each other.
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub

    ''' <summary>
    ''' Reads the clock again rather than reusing InsertDt, so when both stamp helpers run, ModifyDt
    ''' can be a tick later than InsertDt; the order of the two assignments has no effect.
    ''' </summary>
    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid
    End Sub

End Class
