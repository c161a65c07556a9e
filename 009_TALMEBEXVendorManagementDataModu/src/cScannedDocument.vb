' Holds one scanned document as a serializable business object, with nullable links to other
' records, the raw document bytes and three separately stored scan-time values. It has no child
' lists, so its save check and its prune check answer only from the base-class isNew and isChanged
' flags. CloneMe copies every field into a new instance.
#Region " Imports "

Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

#End Region

<Serializable()> _
<HasSelfValidation()> _
Public Class cScannedDocument
    Inherits cWICBusinessObject

#Region " Data Elements "

    Private _ID As Guid
    Private _BFam_ID As Guid?
    Private _Description As String
    ''' <summary>
    ''' The three scan-time fields are stored independently, and nothing here derives one from
    ''' another, so setting one leaves the other two unchanged.
    ''' </summary>
    Private _ScannedDtTm As DateTimeOffset
    Private _ScannedDtTmAsSaved As DateTimeOffset
    Private _ScannedDtTmDate As DateTime
    ''' <summary>
    ''' Raw document content, which is Nothing until set.
    ''' </summary>
    Private _DocumentImage() As Byte
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    ''' <summary>
    ''' Part_Id, Vend_ID and BFam_ID are all nullable, so a document may have none, one or several
    ''' of them set.
    ''' </summary>
    Private _Part_Id As Guid?
    Private _FileExtension As String
    Private _Vend_ID As Guid?

#End Region

#Region " Methods "

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property BFam_ID() As Guid?
        Get
            Return _BFam_ID
        End Get
        Set(ByVal value As Guid?)
            _BFam_ID = value
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Overridable Property ScannedDtTm() As DateTimeOffset
        Get
            Return _ScannedDtTm
        End Get
        Set(ByVal value As DateTimeOffset)
            _ScannedDtTm = value
        End Set
    End Property

    Public Overridable Property ScannedDtTmAsSaved() As DateTimeOffset
        Get
            Return _ScannedDtTmAsSaved
        End Get
        Set(ByVal value As DateTimeOffset)
            _ScannedDtTmAsSaved = value
        End Set
    End Property

    Public Overridable Property ScannedDtTmDate() As DateTime
        Get
            Return _ScannedDtTmDate
        End Get
        Set(ByVal value As DateTime)
            _ScannedDtTmDate = value
        End Set
    End Property

    ''' <summary>
    ''' The getter and setter pass the array itself rather than a copy, so changing the returned
    ''' bytes changes this object's content.
    ''' </summary>
    Public Overridable Property DocumentImage() As Byte()
        Get
            Return _DocumentImage
        End Get
        Set(ByVal value As Byte())
            _DocumentImage = value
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

    Public Overridable Property Part_Id() As Guid?
        Get
            Return _Part_Id
        End Get
        Set(ByVal value As Guid?)
            _Part_Id = value
        End Set
    End Property

    Public Overridable Property FileExtension() As String
        Get
            Return _FileExtension
        End Get
        Set(ByVal value As String)
            _FileExtension = value
        End Set
    End Property

    Public Overridable Property Vend_ID() As Guid?
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid?)
            _Vend_ID = value
        End Set
    End Property

    ''' <summary>
    ''' With no children, the document needs saving exactly when it is new or changed; a parent
    ''' vendor calls this while scanning its document list.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Dim lSaveNeeded As Boolean = Me.isNew OrElse Me.isChanged

        Return lSaveNeeded
    End Function

    ''' <summary>
    ''' Only reports whether this object is neither new nor changed and removes nothing itself,
    ''' which leaves it to the parent to drop and dispose it.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean

        Dim lRemoveM As Boolean = Not (Me.isNew OrElse Me.isChanged)

        Return lRemoveM

    End Function

    ''' <summary>
    ''' The clone shares the same DocumentImage array as the original, because arrays are assigned
    ''' by reference. The nullable Guids and the date values are copied as values.
    ''' </summary>
    Public Overridable Function CloneMe() As cScannedDocument
        Dim lRtn As New cScannedDocument
        lRtn.ID = Me._ID
        lRtn.BFam_ID = Me._BFam_ID
        lRtn.Description = Me._Description
        lRtn.ScannedDtTm = Me._ScannedDtTm
        lRtn.ScannedDtTmAsSaved = Me._ScannedDtTmAsSaved
        lRtn.ScannedDtTmDate = Me._ScannedDtTmDate
        lRtn.DocumentImage = Me._DocumentImage
        lRtn.InsertStfpID = Me._InsertStfpID
        lRtn.InsertDt = Me._InsertDt
        lRtn.ModifyStfpID = Me._ModifyStfpID
        lRtn.ModifyDt = Me._ModifyDt
        lRtn.Part_Id = Me._Part_Id
        lRtn.FileExtension = Me._FileExtension
        lRtn.Vend_ID = Me._Vend_ID

        Return lRtn
    End Function

#End Region

End Class
