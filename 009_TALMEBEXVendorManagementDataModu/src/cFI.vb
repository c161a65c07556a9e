' Holds one FI record as a serializable business object on top of cWICBusinessObject. It combines
' flat scalar fields with two owned child collections, cFIVendorInfo and cFIParticipantInfo, each
' paired with a list of pending deletions. CheckIfSaveNeeded reports whether this object, any live
' child or any queued deletion needs persisting. RemoveUnchanged then prunes and disposes children
' that need nothing, so only the changed parts of the graph remain. CloneMe makes a full copy, and
' the three-argument constructor makes a reissue with a fresh ID that points back to its source
' through OriginalFINr. The remaining read-only properties turn stored dates, amounts and flags
' into display text, while the settable Display properties only hold text supplied from outside.
Imports System
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities

''' <summary>
''' Because of Serializable, every field goes along when the runtime serializers write this object,
''' including the child lists, the deleted lists and the display-only text fields. HasSelfValidation
''' tells the Enterprise Library validation block to look on this class for self-validation methods.
''' </summary>
<Serializable()> _
<HasSelfValidation()> _
Public Class cFI
    Inherits cWICBusinessObject

    ''' <summary>
    ''' Identity of the record. CloneMe carries it over unchanged, while the reissue constructor
    ''' replaces it with a newly generated Guid.
    ''' </summary>
    Private _ID As Guid
    Private _FI_Nr As String
    ''' <summary>
    ''' Cln_ID, SFI_ID and Stfp_ID are plain Guids that always hold a value. Vend_ID, Part_ID and
    ''' PRX_ID are nullable and can be Nothing; the reissue constructor copies all six from its
    ''' source.
    ''' </summary>
    Private _Cln_ID As Guid
    Private _SFI_ID As Guid
    Private _Vend_ID As Nullable(Of Guid)
    Private _Part_ID As Nullable(Of Guid)
    Private _Stfp_ID As Guid
    Private _PRX_ID As Nullable(Of Guid)
    ''' <summary>
    ''' Each date comes as three independent fields: the offset value, an AsSaved offset and a plain
    ''' DateTime. No setter here keeps them in step. Most Display properties read the AsSaved field,
    ''' so changing only the plain offset value does not change what is displayed.
    ''' </summary>
    Private _CreateDt As Nullable(Of DateTimeOffset)
    Private _CreateDtAsSaved As Nullable(Of DateTimeOffset)
    Private _CreateDtDate As Nullable(Of DateTime)
    Private _ExpirationDt As Nullable(Of DateTimeOffset)
    Private _ExpirationDtAsSaved As Nullable(Of DateTimeOffset)
    Private _ExpirationDtDate As Nullable(Of DateTime)
    Private _FirstUseDt As Nullable(Of DateTimeOffset)
    Private _FirstUseDtAsSaved As Nullable(Of DateTimeOffset)
    Private _FirstUseDtDate As Nullable(Of DateTime)
    Private _LastUseDt As Nullable(Of DateTimeOffset)
    Private _LastUseDtAsSaved As Nullable(Of DateTimeOffset)
    Private _LastUseDtDate As Nullable(Of DateTime)
    Private _RedemptionDt As Nullable(Of DateTimeOffset)
    Private _RedemptionDtAsSaved As Nullable(Of DateTimeOffset)
    Private _RedemptionDtDate As Nullable(Of DateTime)
    ''' <summary>
    ''' Nothing here means no amount, and the matching Display properties then return an empty
    ''' string instead of a formatted value.
    ''' </summary>
    Private _RedemptionAmt As Nullable(Of Decimal)
    Private _NotToExceedAmt As Nullable(Of Decimal)
    Private _AvgPriceAmt As Nullable(Of Decimal)
    Private _VoidReasonCd As String
    Private _VoidDt As Nullable(Of DateTimeOffset)
    Private _VoidDtAsSaved As Nullable(Of DateTimeOffset)
    Private _VoidDtDate As Nullable(Of DateTime)
    ''' <summary>
    ''' These flags back the Yes/No text properties further down. The reissue constructor explicitly
    ''' sets ReissuedFIIn and ReissuedToVendorIn to True and MailedIn, ComplianceBuyIn,
    ''' BankExtractIn and DirectShipIn to False or default.
    ''' </summary>
    Private _ReissuedFIIn As Boolean
    Private _ComplianceBuyIn As Boolean
    Private _BankExtractIn As Boolean
    ''' <summary>
    ''' Stored as a Short, so the value must fit in -32768 to 32767. The reissue constructor starts
    ''' it at 0.
    ''' </summary>
    Private _BankExtractCtr As Short
    Private _BankExtractDt As Nullable(Of DateTimeOffset)
    Private _BankExtractDtAsSaved As Nullable(Of DateTimeOffset)
    Private _BankExtractDtDate As Nullable(Of DateTime)
    ''' <summary>
    ''' On a reissued object this holds the FI_Nr of the object it was made from, which links the
    ''' two records.
    ''' </summary>
    Private _OriginalFINr As String
    Private _MailedIn As Boolean
    Private _BankRejectDt As Nullable(Of DateTimeOffset)
    Private _BankRejectDtAsSaved As Nullable(Of DateTimeOffset)
    Private _BankRejectDtDate As Nullable(Of DateTime)
    Private _BankRejectCd As String
    Private _BankRejectAmt As Nullable(Of Decimal)
    Private _BankPayRequestDt As Nullable(Of DateTimeOffset)
    Private _BankPayRequestDtAsSaved As Nullable(Of DateTimeOffset)
    Private _BankPayRequestDtDate As Nullable(Of DateTime)
    Private _RebateProcDt As Nullable(Of DateTimeOffset)
    Private _RebateProcDtAsSaved As Nullable(Of DateTimeOffset)
    Private _RebateProcDtDate As Nullable(Of DateTime)
    Private _DBSource As String
    Private _ReissuedToVendorIn As Boolean
    Private _CheckMailedRsnCd As String
    ''' <summary>
    ''' Stored as a Byte, so only 0 to 255 fit; a larger value assigned through the property fails
    ''' the conversion. The reissue constructor starts it at 0.
    ''' </summary>
    Private _FISeqNr As Byte
    Private _ProrationOverrideCd As String
    Private _ProrationCd As String
    Private _DirectShipIn As Boolean
    Private _CashValueVoucherIn As Boolean
    ''' <summary>
    ''' InsertStfpID and InsertDt are non-nullable and are not set by the reissue constructor, so a
    ''' reissued object keeps their defaults until a caller fills them. CloneMe does copy them.
    ''' </summary>
    Private _InsertStfpID As Guid
    Private _InsertDt As Date

    ''' <summary>
    ''' Leaves every field at its default, with the four child lists as the empty lists created by
    ''' their field initializers. CloneMe builds its copy through this constructor.
    ''' </summary>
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

    Public Overridable Property FI_Nr() As String
        Get
            Return _FI_Nr
        End Get
        Set(ByVal value As String)
            _FI_Nr = value
        End Set
    End Property

    Public Overridable Property Cln_ID() As Guid
        Get
            Return _Cln_ID
        End Get
        Set(ByVal value As Guid)
            _Cln_ID = value
        End Set
    End Property

    Public Overridable Property SFI_ID() As Guid
        Get
            Return _SFI_ID
        End Get
        Set(ByVal value As Guid)
            _SFI_ID = value
        End Set
    End Property

    Public Overridable Property Vend_ID() As Nullable(Of Guid)
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Vend_ID = value
        End Set
    End Property

    Public Overridable Property Part_ID() As Nullable(Of Guid)
        Get
            Return _Part_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Part_ID = value
        End Set
    End Property

    Public Overridable Property Stfp_ID() As Guid
        Get
            Return _Stfp_ID
        End Get
        Set(ByVal value As Guid)
            _Stfp_ID = value
        End Set
    End Property

    Public Overridable Property PRX_ID() As Nullable(Of Guid)
        Get
            Return _PRX_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _PRX_ID = value
        End Set
    End Property

    Public Overridable Property CreateDt() As Nullable(Of DateTimeOffset)
        Get
            Return _CreateDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _CreateDt = value
        End Set
    End Property

    Public Overridable Property CreateDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _CreateDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _CreateDtAsSaved = value
        End Set
    End Property

    Public Overridable Property CreateDtDate() As Nullable(Of DateTime)
        Get
            Return _CreateDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _CreateDtDate = value
        End Set
    End Property

    Public Overridable Property ExpirationDt() As Nullable(Of DateTimeOffset)
        Get
            Return _ExpirationDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _ExpirationDt = value
        End Set
    End Property

    Public Overridable Property ExpirationDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _ExpirationDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _ExpirationDtAsSaved = value
        End Set
    End Property

    Public Overridable Property ExpirationDtDate() As Nullable(Of DateTime)
        Get
            Return _ExpirationDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _ExpirationDtDate = value
        End Set
    End Property

    Public Overridable Property FirstUseDt() As Nullable(Of DateTimeOffset)
        Get
            Return _FirstUseDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _FirstUseDt = value
        End Set
    End Property

    Public Overridable Property FirstUseDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _FirstUseDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _FirstUseDtAsSaved = value
        End Set
    End Property

    Public Overridable Property FirstUseDtDate() As Nullable(Of DateTime)
        Get
            Return _FirstUseDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _FirstUseDtDate = value
        End Set
    End Property

    Public Overridable Property LastUseDt() As Nullable(Of DateTimeOffset)
        Get
            Return _LastUseDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _LastUseDt = value
        End Set
    End Property

    Public Overridable Property LastUseDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _LastUseDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _LastUseDtAsSaved = value
        End Set
    End Property

    Public Overridable Property LastUseDtDate() As Nullable(Of DateTime)
        Get
            Return _LastUseDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _LastUseDtDate = value
        End Set
    End Property

    Public Overridable Property RedemptionDt() As Nullable(Of DateTimeOffset)
        Get
            Return _RedemptionDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _RedemptionDt = value
        End Set
    End Property

    Public Overridable Property RedemptionDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _RedemptionDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _RedemptionDtAsSaved = value
        End Set
    End Property

    Public Overridable Property RedemptionDtDate() As Nullable(Of DateTime)
        Get
            Return _RedemptionDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _RedemptionDtDate = value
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

    Public Overridable Property NotToExceedAmt() As Nullable(Of Decimal)
        Get
            Return _NotToExceedAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _NotToExceedAmt = value
        End Set
    End Property

    Public Overridable Property AvgPriceAmt() As Nullable(Of Decimal)
        Get
            Return _AvgPriceAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _AvgPriceAmt = value
        End Set
    End Property

    Public Overridable Property VoidReasonCd() As String
        Get
            Return _VoidReasonCd
        End Get
        Set(ByVal value As String)
            _VoidReasonCd = value
        End Set
    End Property

    Public Overridable Property VoidDt() As Nullable(Of DateTimeOffset)
        Get
            Return _VoidDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _VoidDt = value
        End Set
    End Property

    Public Overridable Property VoidDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _VoidDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _VoidDtAsSaved = value
        End Set
    End Property

    Public Overridable Property VoidDtDate() As Nullable(Of DateTime)
        Get
            Return _VoidDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _VoidDtDate = value
        End Set
    End Property

    Public Overridable Property ReissuedFIIn() As Boolean
        Get
            Return _ReissuedFIIn
        End Get
        Set(ByVal value As Boolean)
            _ReissuedFIIn = value
        End Set
    End Property

    Public Overridable Property ComplianceBuyIn() As Boolean
        Get
            Return _ComplianceBuyIn
        End Get
        Set(ByVal value As Boolean)
            _ComplianceBuyIn = value
        End Set
    End Property

    Public Overridable Property BankExtractIn() As Boolean
        Get
            Return _BankExtractIn
        End Get
        Set(ByVal value As Boolean)
            _BankExtractIn = value
        End Set
    End Property

    Public Overridable Property BankExtractCtr() As Short
        Get
            Return _BankExtractCtr
        End Get
        Set(ByVal value As Short)
            _BankExtractCtr = value
        End Set
    End Property

    Public Overridable Property BankExtractDt() As Nullable(Of DateTimeOffset)
        Get
            Return _BankExtractDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankExtractDt = value
        End Set
    End Property

    Public Overridable Property BankExtractDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _BankExtractDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankExtractDtAsSaved = value
        End Set
    End Property

    Public Overridable Property BankExtractDtDate() As Nullable(Of DateTime)
        Get
            Return _BankExtractDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _BankExtractDtDate = value
        End Set
    End Property

    Public Overridable Property OriginalFINr() As String
        Get
            Return _OriginalFINr
        End Get
        Set(ByVal value As String)
            _OriginalFINr = value
        End Set
    End Property

    Public Overridable Property MailedIn() As Boolean
        Get
            Return _MailedIn
        End Get
        Set(ByVal value As Boolean)
            _MailedIn = value
        End Set
    End Property

    Public Overridable Property BankRejectDt() As Nullable(Of DateTimeOffset)
        Get
            Return _BankRejectDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankRejectDt = value
        End Set
    End Property

    Public Overridable Property BankRejectDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _BankRejectDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankRejectDtAsSaved = value
        End Set
    End Property

    Public Overridable Property BankRejectDtDate() As Nullable(Of DateTime)
        Get
            Return _BankRejectDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _BankRejectDtDate = value
        End Set
    End Property

    Public Overridable Property BankRejectCd() As String
        Get
            Return _BankRejectCd
        End Get
        Set(ByVal value As String)
            _BankRejectCd = value
        End Set
    End Property

    Public Overridable Property BankRejectAmt() As Nullable(Of Decimal)
        Get
            Return _BankRejectAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _BankRejectAmt = value
        End Set
    End Property

    Public Overridable Property BankPayRequestDt() As Nullable(Of DateTimeOffset)
        Get
            Return _BankPayRequestDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankPayRequestDt = value
        End Set
    End Property

    Public Overridable Property BankPayRequestDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _BankPayRequestDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankPayRequestDtAsSaved = value
        End Set
    End Property

    Public Overridable Property BankPayRequestDtDate() As Nullable(Of DateTime)
        Get
            Return _BankPayRequestDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _BankPayRequestDtDate = value
        End Set
    End Property

    Public Overridable Property RebateProcDt() As Nullable(Of DateTimeOffset)
        Get
            Return _RebateProcDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _RebateProcDt = value
        End Set
    End Property

    Public Overridable Property RebateProcDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _RebateProcDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _RebateProcDtAsSaved = value
        End Set
    End Property

    Public Overridable Property RebateProcDtDate() As Nullable(Of DateTime)
        Get
            Return _RebateProcDtDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _RebateProcDtDate = value
        End Set
    End Property

    Public Overridable Property DBSource() As String
        Get
            Return _DBSource
        End Get
        Set(ByVal value As String)
            _DBSource = value
        End Set
    End Property

    Public Overridable Property ReissuedToVendorIn() As Boolean
        Get
            Return _ReissuedToVendorIn
        End Get
        Set(ByVal value As Boolean)
            _ReissuedToVendorIn = value
        End Set
    End Property

    Public Overridable Property CheckMailedRsnCd() As String
        Get
            Return _CheckMailedRsnCd
        End Get
        Set(ByVal value As String)
            _CheckMailedRsnCd = value
        End Set
    End Property

    Public Overridable Property FISeqNr() As Byte
        Get
            Return _FISeqNr
        End Get
        Set(ByVal value As Byte)
            _FISeqNr = value
        End Set
    End Property

    Public Overridable Property ProrationOverrideCd() As String
        Get
            Return _ProrationOverrideCd
        End Get
        Set(ByVal value As String)
            _ProrationOverrideCd = value
        End Set
    End Property

    Public Overridable Property ProrationCd() As String
        Get
            Return _ProrationCd
        End Get
        Set(ByVal value As String)
            _ProrationCd = value
        End Set
    End Property

    Public Overridable Property DirectShipIn() As Boolean
        Get
            Return _DirectShipIn
        End Get
        Set(ByVal value As Boolean)
            _DirectShipIn = value
        End Set
    End Property

    Public Overridable Property CashValueVoucherIn() As Boolean
        Get
            Return _CashValueVoucherIn
        End Get
        Set(ByVal value As Boolean)
            _CashValueVoucherIn = value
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

    ''' <summary>
    ''' Live vendor children. The initializer guarantees a list from construction onward. Anything
    ''' assigned through the setter should also be a list and not Nothing, because
    ''' CheckIfSaveNeeded, RemoveUnchanged and CloneMe enumerate it without a check.
    ''' </summary>
    Private _cFIVendorInfoList As New ClientList(Of cFIVendorInfo)


    Public Overridable Property cFIVendorInfoList() As ClientList(Of cFIVendorInfo)
        Get
            Return _cFIVendorInfoList
        End Get
        Set(ByVal value As ClientList(Of cFIVendorInfo))
            _cFIVendorInfoList = value
        End Set
    End Property

    ''' <summary>
    ''' Vendor children queued for deletion. Any entry here makes CheckIfSaveNeeded return True.
    ''' RemoveUnchanged keeps entries that are not new, and CloneMe does not copy this list, so a
    ''' clone starts with no pending deletions.
    ''' </summary>
    Private _cFIVendorInfoDeletedList As New ClientList(Of cFIVendorInfo)

    Public Overridable Property cFIVendorInfoDeletedList() As ClientList(Of cFIVendorInfo)
        Get
            Return _cFIVendorInfoDeletedList
        End Get
        Set(ByVal value As ClientList(Of cFIVendorInfo))
            _cFIVendorInfoDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' Live participant children. They follow the same rules as the vendor list, and the reissue
    ''' constructor also copies them by cloning.
    ''' </summary>
    Private _cFIParticipantInfoList As New ClientList(Of cFIParticipantInfo)

    Public Overridable Property cFIParticipantInfoList() As ClientList(Of cFIParticipantInfo)
        Get
            Return _cFIParticipantInfoList
        End Get
        Set(ByVal value As ClientList(Of cFIParticipantInfo))
            _cFIParticipantInfoList = value
        End Set
    End Property

    ''' <summary>
    ''' Participant children queued for deletion. They are counted and pruned the same way as the
    ''' vendor deleted list, and CloneMe does not copy them.
    ''' </summary>
    Private _cFIParticipantInfoDeletedList As New ClientList(Of cFIParticipantInfo)

    Public Overridable Property cFIParticipantInfoDeletedList() As ClientList(Of cFIParticipantInfo)
        Get
            Return _cFIParticipantInfoDeletedList
        End Get
        Set(ByVal value As ClientList(Of cFIParticipantInfo))
            _cFIParticipantInfoDeletedList = value
        End Set
    End Property

    ''' <summary>Do we need to save this business object?</summary>
    ''' <returns>True if a save is needed</returns>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        ' The checks run from cheapest to most expensive and stop at the first hit: this object's
        ' own inherited isNew and isChanged flags, then each live vendor child, then pending
        ' vendor deletions, then participants, then participant deletions. Example: parent
        ' unchanged, vendor list [unchanged, changed], both deleted lists empty. The loop gets
        ' False then True, exits, and every later OrElse short-circuits, so the result is True.
        Dim ReturnValue As Boolean

        ReturnValue = isNew OrElse isChanged

        If Not ReturnValue Then
            ' The loop only runs while nothing has yet been found. Overwriting ReturnValue on each
            ' child is harmless because the loop exits as soon as one child returns True.
            For Each currChild As cFIVendorInfo In _cFIVendorInfoList
                ReturnValue = currChild.CheckIfSaveNeeded
                If ReturnValue Then Exit For
            Next
        End If

        ' The count alone decides this, so a deleted entry that was itself new still makes a save
        ' look needed. RemoveUnchanged drops such new entries from the deleted lists, so calling
        ' it first can turn this answer from True to False.
        ReturnValue = ReturnValue OrElse _cFIVendorInfoDeletedList.Count > 0

        If Not ReturnValue Then
            For Each currChild As cFIParticipantInfo In _cFIParticipantInfoList
                ReturnValue = currChild.CheckIfSaveNeeded
                If ReturnValue Then Exit For
            Next
        End If

        ReturnValue = ReturnValue OrElse _cFIParticipantInfoDeletedList.Count > 0

        Return ReturnValue

    End Function

    ''' <summary>Remove unchanged child objects</summary>
    ''' <returns>True if the entire object graph is unchanged</returns>
    Public Overridable Function RemoveUnchanged() As Boolean
        ' Starts from whether this object itself is clean. It then prunes all four child lists
        ' even after the result is already False, so the pruning always completes. Children that
        ' report themselves fully unchanged, and deleted entries that are new, are removed and
        ' disposed. Anything kept forces the result to False.
        Dim ReturnValue As Boolean

        ReturnValue = Not (isNew OrElse isChanged)

        Dim i As Integer = 0
        ' The index only advances when a child is kept, because RemoveAt shifts the next child
        ' into slot i. Example: [A unchanged, B changed, C unchanged]. A is removed with i staying
        ' 0, B is kept and i becomes 1, then C is removed, leaving [B] and a result of False.
        While i <= _cFIVendorInfoList.Count - 1
            If _cFIVendorInfoList(i).RemoveUnchanged Then
                Dim ObjectToDispose As cFIVendorInfo = _cFIVendorInfoList(i)
                _cFIVendorInfoList.RemoveAt(i)
                ' The child is disposed right after it leaves the list, so a caller must not keep
                ' using a reference it took to that child before this call.
                ObjectToDispose.Dispose()
            Else
                i += 1
                ReturnValue = False
            End If
        End While

        i = 0
        ' A deleted entry that is new is dropped outright. Every other deleted entry stays queued
        ' and marks the graph as still needing a save.
        While i <= _cFIVendorInfoDeletedList.Count - 1
            If _cFIVendorInfoDeletedList(i).isNew Then
                Dim ObjectToDispose As cFIVendorInfo = _cFIVendorInfoDeletedList(i)
                _cFIVendorInfoDeletedList.RemoveAt(i)
                ObjectToDispose.Dispose()
            Else
                i += 1
                ReturnValue = False
            End If
        End While

        ' Same pruning pass for the participant list, with its own index j.
        Dim j As Integer = 0
        While j <= _cFIParticipantInfoList.Count - 1
            If _cFIParticipantInfoList(j).RemoveUnchanged Then
                Dim ObjectToDispose As cFIParticipantInfo = _cFIParticipantInfoList(j)
                _cFIParticipantInfoList.RemoveAt(j)
                ObjectToDispose.Dispose()
            Else
                j += 1
                ReturnValue = False
            End If
        End While

        j = 0
        ' Same rule as the vendor deleted list: new entries are removed and disposed, and the rest
        ' are kept and set the result to False.
        While j <= _cFIParticipantInfoDeletedList.Count - 1
            If _cFIParticipantInfoDeletedList(j).isNew Then
                Dim ObjectToDispose As cFIParticipantInfo = _cFIParticipantInfoDeletedList(j)
                _cFIParticipantInfoDeletedList.RemoveAt(j)
                ObjectToDispose.Dispose()
            Else
                j += 1
                ReturnValue = False
            End If
        End While

        ' True only when this object's flags are clear and both live lists and both deleted lists
        ' ended up empty.
        Return ReturnValue
    End Function

    ''' <summary>Create a new copy of oneself</summary>
    ''' <returns>New object graph</returns>
    Public Overridable Function CloneMe() As cFI
        ' The copy is built through the parameterless constructor, so its child lists start empty
        ' and are filled below, and its deleted lists stay empty.
        Dim ReturnValue As New cFI

        ' Every stored scalar field is assigned across, including all three fields of each date
        ' trio. Nullable values are copied as values. Strings end up shared, which is harmless
        ' because .NET strings cannot be changed in place.
        ReturnValue.ID = _ID
        ReturnValue.FI_Nr = _FI_Nr
        ReturnValue.Cln_ID = _Cln_ID
        ReturnValue.SFI_ID = _SFI_ID
        ReturnValue.Vend_ID = _Vend_ID
        ReturnValue.Part_ID = _Part_ID
        ReturnValue.Stfp_ID = _Stfp_ID
        ReturnValue.PRX_ID = _PRX_ID
        ReturnValue.CreateDt = _CreateDt
        ReturnValue.CreateDtAsSaved = _CreateDtAsSaved
        ReturnValue.CreateDtDate = _CreateDtDate
        ReturnValue.ExpirationDt = _ExpirationDt
        ReturnValue.ExpirationDtAsSaved = _ExpirationDtAsSaved
        ReturnValue.ExpirationDtDate = _ExpirationDtDate
        ReturnValue.FirstUseDt = _FirstUseDt
        ReturnValue.FirstUseDtAsSaved = _FirstUseDtAsSaved
        ReturnValue.FirstUseDtDate = _FirstUseDtDate
        ReturnValue.LastUseDt = _LastUseDt
        ReturnValue.LastUseDtAsSaved = _LastUseDtAsSaved
        ReturnValue.LastUseDtDate = _LastUseDtDate
        ReturnValue.RedemptionDt = _RedemptionDt
        ReturnValue.RedemptionDtAsSaved = _RedemptionDtAsSaved
        ReturnValue.RedemptionDtDate = _RedemptionDtDate
        ReturnValue.RedemptionAmt = _RedemptionAmt
        ReturnValue.NotToExceedAmt = _NotToExceedAmt
        ReturnValue.AvgPriceAmt = _AvgPriceAmt
        ReturnValue.VoidReasonCd = _VoidReasonCd
        ReturnValue.VoidDt = _VoidDt
        ReturnValue.VoidDtAsSaved = _VoidDtAsSaved
        ReturnValue.VoidDtDate = _VoidDtDate
        ReturnValue.ReissuedFIIn = _ReissuedFIIn
        ReturnValue.ComplianceBuyIn = _ComplianceBuyIn
        ReturnValue.BankExtractIn = _BankExtractIn
        ReturnValue.BankExtractCtr = _BankExtractCtr
        ReturnValue.BankExtractDt = _BankExtractDt
        ReturnValue.BankExtractDtAsSaved = _BankExtractDtAsSaved
        ReturnValue.BankExtractDtDate = _BankExtractDtDate
        ReturnValue.OriginalFINr = _OriginalFINr
        ReturnValue.MailedIn = _MailedIn
        ReturnValue.BankRejectDt = _BankRejectDt
        ReturnValue.BankRejectDtAsSaved = _BankRejectDtAsSaved
        ReturnValue.BankRejectDtDate = _BankRejectDtDate
        ReturnValue.BankRejectCd = _BankRejectCd
        ReturnValue.BankRejectAmt = _BankRejectAmt
        ReturnValue.BankPayRequestDt = _BankPayRequestDt
        ReturnValue.BankPayRequestDtAsSaved = _BankPayRequestDtAsSaved
        ReturnValue.BankPayRequestDtDate = _BankPayRequestDtDate
        ReturnValue.RebateProcDt = _RebateProcDt
        ReturnValue.RebateProcDtAsSaved = _RebateProcDtAsSaved
        ReturnValue.RebateProcDtDate = _RebateProcDtDate
        ReturnValue.DBSource = _DBSource
        ReturnValue.ReissuedToVendorIn = _ReissuedToVendorIn
        ReturnValue.CheckMailedRsnCd = _CheckMailedRsnCd
        ReturnValue.FISeqNr = _FISeqNr
        ReturnValue.ProrationOverrideCd = _ProrationOverrideCd
        ReturnValue.ProrationCd = _ProrationCd
        ReturnValue.DirectShipIn = _DirectShipIn
        ReturnValue.CashValueVoucherIn = _CashValueVoucherIn
        ReturnValue.InsertStfpID = _InsertStfpID
        ReturnValue.InsertDt = _InsertDt

        ' Each child is copied through its own CloneMe, so the copy holds separate child objects
        ' rather than references to this object's children. Printed, StaffMemberDisplay, the
        ' description Display properties and PayExactAmount are not copied and stay at their
        ' defaults in the clone.
        Dim ChildCloneMe As cFIVendorInfo
        For Each currChild In _cFIVendorInfoList
            ChildCloneMe = currChild.CloneMe
            ReturnValue.cFIVendorInfoList.Add(ChildCloneMe)
        Next

        For Each currChild In _cFIParticipantInfoList
            ReturnValue.cFIParticipantInfoList.Add(currChild.CloneMe)
        Next

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Builds a reissue of origFI when isNew is True. Inside this constructor isNew means the
    ''' parameter, not the inherited flag. When isNew is False, nothing below runs and the object
    ''' keeps the same defaults as the parameterless constructor. With isNew True, origFI is
    ''' dereferenced, so it must not be Nothing.
    ''' </summary>
    Sub New(ByVal isNew As Boolean, ByVal origFI As cFI, ByVal newFINr As String)

        If isNew Then
            ' A reissue gets its own identity instead of reusing the source's ID.
            ID = System.Guid.NewGuid()
            ' The new number comes from the caller, while the source's number is kept in
            ' OriginalFINr below.
            FI_Nr = newFINr
            Cln_ID = origFI.Cln_ID
            SFI_ID = origFI.SFI_ID
            Vend_ID = origFI.Vend_ID
            Part_ID = origFI.Part_ID
            Stfp_ID = origFI.Stfp_ID
            PRX_ID = origFI.PRX_ID
            ' The DateTime converts implicitly to a DateTimeOffset carrying the local offset.
            ' FirstUseDtAsSaved and FirstUseDtDate stay Nothing, so FirstUseDtDisplay returns an
            ' empty string until a caller sets the AsSaved value.
            FirstUseDt = DateTime.Now
            ' AvgPriceAmt is the only amount taken from the source. CreateDt, ExpirationDt,
            ' RedemptionAmt, NotToExceedAmt and the bank fields all stay Nothing or default.
            AvgPriceAmt = origFI.AvgPriceAmt
            MailedIn = False
            ReissuedFIIn = True
            ComplianceBuyIn = False
            BankExtractIn = False
            BankExtractCtr = 0
            ReissuedToVendorIn = True
            FISeqNr = 0
            ' Records which object this one was reissued from, using the source's number as it
            ' stands at this moment.
            OriginalFINr = origFI.FI_Nr

            ' As in CloneMe, the participant entries are copied through their own CloneMe.
            ' The vendor list stays the empty list from its field
            ' initializer.
            For Each currChild As cFIParticipantInfo In origFI.cFIParticipantInfoList
                _cFIParticipantInfoList.Add(currChild.CloneMe)
            Next

        End If

    End Sub

    Public Function LastUsedate(ByVal firstUseDt As Date) As Date
        Dim lastuse As Date

        Return lastuse

    End Function

    ''' <summary>
    ''' The five Yes/No properties read only their backing flag. IIf returns Object, so ToString
    ''' turns the chosen "Yes" or "No" back into a String.
    ''' </summary>
    Public ReadOnly Property MailedInYN() As String
        Get

            Return IIf(_MailedIn, "Yes", "No").ToString

        End Get
    End Property

    Public ReadOnly Property DirectShipInYN() As String
        Get
            Return IIf(_DirectShipIn, "Yes", "No").ToString
        End Get
    End Property

    Public ReadOnly Property ReissuedToVendorInYesNo() As String
        Get
            Return IIf(_ReissuedToVendorIn, "Yes", "No").ToString
        End Get
    End Property

    Public ReadOnly Property ReissuedFIInYesNo() As String
        Get
            Return IIf(_ReissuedFIIn, "Yes", "No").ToString
        End Get
    End Property


    Public ReadOnly Property ComplianceBuyInYN() As String
        Get
            Return IIf(_ComplianceBuyIn, "Yes", "No").ToString
        End Get
    End Property

    ''' <summary>
    ''' Plain flag with no effect on CheckIfSaveNeeded, RemoveUnchanged or CloneMe. A clone always
    ''' starts with it False.
    ''' </summary>
    Private _printed As Boolean
    Public Property Printed() As Boolean
        Get
            Return _printed
        End Get
        Set(value As Boolean)
            _printed = value
        End Set
    End Property


    ''' <summary>
    ''' The date Display properties return an empty string when their AsSaved value is Nothing and
    ''' otherwise show month, day and four-digit year. In a custom format string, "/" is replaced by
    ''' the current culture's date separator, so the output can vary by culture.
    ''' </summary>
    Public ReadOnly Property FirstUseDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If FirstUseDtAsSaved.HasValue Then
                ReturnValue = FirstUseDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property LastUseDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If LastUseDtAsSaved.HasValue Then
                ReturnValue = LastUseDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property CreateDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If CreateDtAsSaved.HasValue Then
                ReturnValue = CreateDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ExpirationDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If ExpirationDtAsSaved.HasValue Then
                ReturnValue = ExpirationDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property BankExtractDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If BankExtractDtAsSaved.HasValue Then
                ReturnValue = BankExtractDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property BankRejectDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If BankRejectDtAsSaved.HasValue Then
                ReturnValue = BankRejectDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other date Display properties, this one reads the plain DateTime field
    ''' RedemptionDtDate, so setting RedemptionDtAsSaved has no effect on what it shows.
    ''' </summary>
    Public ReadOnly Property RedemptionDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If RedemptionDtDate.HasValue Then
                ReturnValue = RedemptionDtDate.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property BankPayRequestDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If BankPayRequestDtAsSaved.HasValue Then
                ReturnValue = BankPayRequestDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property RebateProcDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If RebateProcDtAsSaved.HasValue Then
                ReturnValue = RebateProcDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property VoidDtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty

            If VoidDtAsSaved.HasValue Then
                ReturnValue = VoidDtAsSaved.Value.ToString("MM/dd/yyyy")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The amount Display properties use a single-section custom format with grouping and two
    ''' decimals. For example, 1234.5 gives "$1,234.50", 0 gives "$0.00" and -5 gives "-$5.00". The
    ''' group and decimal separators follow the current culture.
    ''' </summary>
    Public ReadOnly Property RedemptionAmtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty
            If RedemptionAmt.HasValue Then
                ReturnValue = RedemptionAmt.Value.ToString("$#,##0.00")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property BankRejectAmtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty
            If BankRejectAmt.HasValue Then
                ReturnValue = BankRejectAmt.Value.ToString("$#,##0.00")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AvgPriceAmtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty
            If AvgPriceAmt.HasValue Then
                ReturnValue = AvgPriceAmt.Value.ToString("$#,##0.00")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property NotToExceedAmtDisplay As String
        Get
            Dim ReturnValue As String = String.Empty
            If NotToExceedAmt.HasValue Then
                ReturnValue = NotToExceedAmt.Value.ToString("$#,##0.00")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Free text set by callers. Nothing in this class derives it from Stfp_ID or InsertStfpID.
    ''' </summary>
    Private _staffMember As String

    Public Property StaffMemberDisplay As String
        Get
            Return _staffMember
        End Get
        Set(value As String)
            _staffMember = value
        End Set
    End Property

    Public ReadOnly Property CashValueVoucher As String
        Get

            ' Returns "CVV" when the voucher flag is set and an empty string otherwise, never
            ' "No".
            Dim ReturnValue As String = String.Empty
            If _CashValueVoucherIn = True Then
                ReturnValue = "CVV"
            End If
            Return ReturnValue


        End Get
    End Property

    ''' <summary>
    ''' This and the following description properties hold text supplied from outside. They are not
    ''' computed from ProrationCd, ProrationOverrideCd, CheckMailedRsnCd, BankRejectCd or
    ''' VoidReasonCd, so they can disagree with those codes until a caller refreshes them.
    ''' </summary>
    Private _prorationDesc As String
    Public Property ProrationDisplay() As String
        Get
            Return _prorationDesc
        End Get
        Set(value As String)
            _prorationDesc = value
        End Set
    End Property

    Private _prorationOverrideDesc As String
    Public Property ProrationOverrideDisplay() As String
        Get
            Return _prorationOverrideDesc
        End Get
        Set(value As String)
            _prorationOverrideDesc = value
        End Set
    End Property

    Private _mailedReasonDesc As String
    Public Property MailedReasonDisplay() As String
        Get
            Return _mailedReasonDesc
        End Get
        Set(value As String)
            _mailedReasonDesc = value
        End Set
    End Property

    Private _rejectReasonDesc As String
    Public Property RejectedCodeDisplay() As String
        Get
            Return _rejectReasonDesc
        End Get
        Set(value As String)
            _rejectReasonDesc = value
        End Set
    End Property

    Private _voidReasonDesc As String
    Public Property VoidCodeDisplay() As String
        Get
            Return _voidReasonDesc
        End Get
        Set(value As String)
            _voidReasonDesc = value
        End Set
    End Property

    Private _payExactlyAmount As String
    ''' <summary>
    ''' Numeric value behind PayExactlyAmount. Nothing means no amount. It is not copied by CloneMe
    ''' and plays no part in the save checks.
    ''' </summary>
    Private _payExactAmount As Nullable(Of Decimal)
    Public Property PayExactAmount As Nullable(Of Decimal)
        Get
            Return _payExactAmount
        End Get

        Set(value As Nullable(Of Decimal))
            _payExactAmount = value

        End Set

    End Property


    ''' <summary>
    ''' String view of PayExactAmount, meant for editing: the getter formats the stored value and
    ''' the setter parses text back into it.
    ''' </summary>
    Public Property PayExactlyAmount As String
        Get
            Dim ReturnValue As String = String.Empty
            If PayExactAmount.HasValue Then
                ' This format has no group separator and always shows two decimals. For example,
                ' 1234.5 gives "$1234.50" and 7 gives "$7.00", which differs from the "$#,##0.00"
                ' format used by the other amount Display properties.
                ReturnValue = PayExactAmount.Value.ToString("$##0.#0")
            End If
            Return ReturnValue
        End Get
        Set(value As String)
            ' PayExactAmount is cleared before the parse, so text that does not parse leaves the
            ' amount as Nothing rather than keeping the previous value.
            Dim tempTestAmount As Decimal = 0D
            _payExactlyAmount = String.Empty
            PayExactAmount = Nothing
            ' The dollar sign becomes a space, which the default number style accepts as leading
            ' white space, and thousands separators are also allowed. For example, "$1,234.50"
            ' becomes " 1,234.50" and parses to 1234.50, while "abc" fails and leaves Nothing.
            ' Parsing uses the current culture's separators.
            If Decimal.TryParse(value.Replace("$", " "), tempTestAmount) Then
                PayExactAmount = tempTestAmount
            End If

        End Set
    End Property

End Class
