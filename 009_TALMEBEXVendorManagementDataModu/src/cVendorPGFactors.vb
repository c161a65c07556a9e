' Keeps a dated set of peer-group factors for a vendor and links it to a peer group through PG_ID.
' The factors are store type, structure, register count, square footage and geographic codes. The
' two-argument constructor seeds a new record with a fresh key, stamps and the parent vendor key,
' while the parameterless one leaves every field at its default. A caller must assign PeerGroups
' before PeerGroup can resolve PG_ID to a group object. DisplayDate and SortString expose
' RecordedDt as text for display and ordering, and the save checks rely on the inherited isNew and
' isChanged flags.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorPGFactors
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _RecordedDt As DateTime
    Private _Vend_ID As Guid
    Private _PGStoreTypeCd As String
    Private _PharmacyIn As Boolean
    Private _StructureCd As String
    ''' <summary>
    ''' Nullable Byte, so a set value is limited to 0 through 255, and Nothing means no count is
    ''' recorded.
    ''' </summary>
    Private _NumOfRegisters As Nullable(Of Byte)
    Private _SqFootage As Nullable(Of Integer)
    Private _GeographicCd As String
    Private _PG_ID As Nullable(Of Guid)

    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    Private _WIC50Percent As Boolean

    ''' <summary>
    ''' Lookup list read only by the PeerGroup property. Neither constructor assigns it and CloneMe
    ''' does not copy it, so it stays Nothing until a caller sets PeerGroups.
    ''' </summary>
    Private _peerGroups As ClientList(Of PeerGroupController.Interface.BusinessEntities.cPeerGroup)

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property
    Public Overridable Property RecordedDt() As DateTime
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As DateTime)
            _RecordedDt = value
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
    Public Overridable Property PGStoreTypeCd() As String
        Get
            Return _PGStoreTypeCd
        End Get
        Set(ByVal value As String)
            _PGStoreTypeCd = value
        End Set
    End Property
    Public Overridable Property PharmacyIn() As Boolean
        Get
            Return _PharmacyIn
        End Get
        Set(ByVal value As Boolean)
            _PharmacyIn = value
        End Set
    End Property
    Public Overridable Property StructureCd() As String
        Get
            Return _StructureCd
        End Get
        Set(ByVal value As String)
            _StructureCd = value
        End Set
    End Property
    Public Overridable Property NumOfRegisters() As Nullable(Of Byte)
        Get
            Return _NumOfRegisters
        End Get
        Set(ByVal value As Nullable(Of Byte))
            _NumOfRegisters = value
        End Set
    End Property
    Public Overridable Property SqFootage() As Nullable(Of Integer)
        Get
            Return _SqFootage
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _SqFootage = value
        End Set
    End Property
    Public Overridable Property GeographicCd() As String
        Get
            Return _GeographicCd
        End Get
        Set(ByVal value As String)
            _GeographicCd = value
        End Set
    End Property
    Public Overridable Property PG_ID() As Nullable(Of Guid)
        Get
            Return _PG_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _PG_ID = value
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
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property
    Public Overridable Property ModifyDt() As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As DateTime)
            _ModifyDt = value
        End Set
    End Property
    Public Overridable Property WIC50Percent() As Boolean
        Get
            Return _WIC50Percent
        End Get
        Set(ByVal value As Boolean)
            _WIC50Percent = value
        End Set
    End Property

    ''' <summary>
    ''' True when the inherited isNew or isChanged flag is set; RemoveUnchanged is its exact
    ''' negation.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return isNew OrElse isChanged
    End Function
    Public Overridable Function RemoveUnchanged() As Boolean
        Return (Not (isNew OrElse isChanged))
    End Function

    ''' <summary>
    ''' Copies the fifteen stored fields into a new instance. PeerGroups is left out, so PeerGroup
    ''' on the copy returns Nothing until the list is set again.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorPGFactors
        Return New cVendorPGFactors With {.ID = _ID _
                                , .RecordedDt = _RecordedDt _
                                , .Vend_ID = _Vend_ID _
                                , .PGStoreTypeCd = _PGStoreTypeCd _
                                , .PharmacyIn = _PharmacyIn _
                                , .StructureCd = _StructureCd _
                                , .NumOfRegisters = _NumOfRegisters _
                                , .SqFootage = _SqFootage _
                                , .GeographicCd = _GeographicCd _
                                , .PG_ID = _PG_ID _
                                , .InsertStfpID = _InsertStfpID _
                                , .InsertDt = _InsertDt _
                                , .ModifyStfpID = _ModifyStfpID _
                                , .ModifyDt = _ModifyDt _
                                , .WIC50Percent = _WIC50Percent _
                                }

    End Function

    Public Sub New()
        ' add default constructor
    End Sub

    ''' <summary>
    ''' Inside this constructor isNew names the parameter, not the inherited flag. Passing False
    ''' skips all seeding and leaves the same field defaults as the parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        If isNew Then
            ' Each call draws fresh GUIDs for ID, InsertStfpID and ModifyStfpID, and both InsertDt
            ' and ModifyDt take the current local time.
            Me.ID = Guid.NewGuid
            Me.InsertStfpID = Guid.NewGuid
            Me.InsertDt = Now
            Me.ModifyDt = Now
            Me.ModifyStfpID = Guid.NewGuid
            Me.RecordedDt = DateTime.Now
            Me.Vend_ID = parentGuid
            Me.PGStoreTypeCd = Nothing
            Me.StructureCd = Nothing
            Me.GeographicCd = Nothing
            Me.SqFootage = Nothing
            Me.NumOfRegisters = Nothing
            ' PG_ID is given the value Guid.Empty rather than left as Nothing, so PG_ID.HasValue
            ' is True on a new record.
            Me.PG_ID = Guid.Empty
            Me.PharmacyIn = False
            Me.WIC50Percent = False
        End If
    End Sub

    ''' <summary>
    ''' Text view of RecordedDt. The getter formats it as MM/dd/yyyy and drops the time part. The
    ''' setter parses with DateTime.TryParse under the current culture and stores DateTime.MinValue
    ''' when the text does not parse, so bad input never throws.
    ''' </summary>
    Public Property DisplayDate() As String
        Get
            Return Me.RecordedDt.ToString("MM/dd/yyyy")
        End Get
        Set(ByVal value As String)
            Dim dDate As DateTime
            If DateTime.TryParse(value, dDate) Then
                Me.RecordedDt = dDate
            Else
                Me.RecordedDt = DateTime.MinValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Scans PeerGroups in order and returns the first group whose ID equals PG_ID. It returns
    ''' Nothing when the list is Nothing or no group matches, so callers must check for Nothing.
    ''' </summary>
    Public ReadOnly Property PeerGroup() As PeerGroupController.Interface.BusinessEntities.cPeerGroup
        Get
            Dim retPg As PeerGroupController.Interface.BusinessEntities.cPeerGroup = Nothing

            If Not PeerGroups Is Nothing Then
                For Each pg As PeerGroupController.Interface.BusinessEntities.cPeerGroup In PeerGroups
                    If pg.ID.Equals(Me.PG_ID) Then
                        retPg = pg
                        Exit For
                    End If
                Next
            End If
            Return retPg
        End Get
    End Property

    Public Property PeerGroups() As ClientList(Of PeerGroupController.Interface.BusinessEntities.cPeerGroup)
        Get
            Return Me._peerGroups
        End Get
        Set(ByVal value As ClientList(Of PeerGroupController.Interface.BusinessEntities.cPeerGroup))
            Me._peerGroups = value
        End Set
    End Property

    Public ReadOnly Property SortString() As String
        Get
            ' Both parts use the fixed-width sortable "s" pattern, yyyy-MM-ddTHH:mm:ss. An ordinal
            ' string comparison therefore orders records by RecordedDt and breaks ties by
            ' InsertDt.
            Return RecordedDt.ToString("s") & " " & InsertDt.ToString("s")
        End Get
    End Property
End Class ' end of cVendorPGFactors class
