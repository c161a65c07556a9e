' Serializable business entities for a two-level record tree: each cARFD4 owns a list of cARFE2
' child items, and cARFD4SearchDatasetEntity holds a list of cARFD4 records together with service
' messages. Each level keeps a live list and a deleted list. CheckIfSaveNeeded walks down the tree
' and stops at the first node that is new or changed, or at any pending deletion. RemoveUnchanged
' prunes from the bottom up, disposing unchanged nodes and deleted nodes that were never saved, so
' a parent stays only while something beneath it still needs persisting. CloneMe makes deep
' copies, and the read-only Display properties format stored values as strings for presentation.
Option Strict On

Imports System
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

#Region "<cARF>"

''' <summary>
''' Parent record in the tree. Its isNew and isChanged state comes from cWICBusinessObject, and its
''' children are cARFE2 items held in _cARFE2List and _cARFE2DeletedList.
''' </summary>
<Serializable()> _
<Microsoft.Practices.EnterpriseLibrary.Validation.Validators.HasSelfValidation()> _
Public Class cARFD4
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _ARF_ID As Guid
    Private _EBTC_ID As Guid?
    Private _EBTCI_ID As Guid?
    Private _ClaimedAmt As Decimal
    Private _DiscountAmt As Decimal
    Private _PaidAmt As Decimal
    Private _MRCCd As String
    Private _RecSeqNr As Integer
    Private _Terminal As String
    Private _IncludeVenAdjIn As Boolean?
    Private _OutsideHoursCd As String

    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date
    Private _CardNr As Decimal?
    Private _MRCCodeDescription As String
    Private _ARFFileName As String
    Private _X993VersionCd As String
    ''' <summary>
    ''' The plain, AsSaved and Date variants of each timestamp are separate fields; nothing in this
    ''' class keeps them in step, so whoever fills one must fill the others.
    ''' </summary>
    Private _TransmissionDtTime As DateTimeOffset
    Private _TransmissionDtTimeAsSaved As DateTimeOffset
    Private _TransmissionDtTimeDate As Date
    Private _LocalTxnDtTime As DateTimeOffset
    Private _LocalTxnDtTimeAsSaved As DateTimeOffset
    Private _LocalTxnDtTimeDate As Date
    Private _POSCC As String
    Private _TraceNr As Integer?
    ''' <summary>
    ''' Live children. These are walked by CheckIfSaveNeeded, pruned by RemoveUnchanged and
    ''' deep-copied by CloneMe.
    ''' </summary>
    Private _cARFE2List As New ClientList(Of cARFE2)
    ''' <summary>
    ''' Children removed by the user but still tracked. Non-new entries must stay here until saved
    ''' so the store can delete them, and any entry here forces CheckIfSaveNeeded to return True.
    ''' </summary>
    Private _cARFE2DeletedList As New ClientList(Of cARFE2)
    Private _ARFName As String
    ''' <summary>
    ''' Exposed through Institution. CloneMe does not copy it.
    ''' </summary>
    Private _institution As String


    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    Public Overridable Property ARF_ID() As Guid
        Get
            Return _ARF_ID
        End Get
        Set(ByVal Value As Guid)
            _ARF_ID = Value
        End Set
    End Property

    Public Overridable Property EBTC_ID() As Guid?
        Get
            Return _EBTC_ID
        End Get
        Set(ByVal Value As Guid?)
            _EBTC_ID = Value
        End Set
    End Property

    Public Overridable Property EBTCI_ID() As Guid?
        Get
            Return _EBTCI_ID
        End Get
        Set(ByVal Value As Guid?)
            _EBTCI_ID = Value
        End Set
    End Property

    Public Overridable Property ClaimedAmt() As Decimal
        Get
            Return _ClaimedAmt
        End Get
        Set(ByVal Value As Decimal)
            _ClaimedAmt = Value
        End Set
    End Property

    Public Overridable Property DiscountAmt() As Decimal
        Get
            Return _DiscountAmt
        End Get
        Set(ByVal Value As Decimal)
            _DiscountAmt = Value
        End Set
    End Property


    Public Overridable Property PaidAmt() As Decimal
        Get
            Return _PaidAmt
        End Get
        Set(ByVal Value As Decimal)
            _PaidAmt = Value
        End Set
    End Property

    Public Overridable Property MRCCd() As String
        Get
            Return _MRCCd
        End Get
        Set(ByVal Value As String)
            _MRCCd = Value
        End Set
    End Property

    Public Overridable Property RecSeqNr() As Integer
        Get
            Return _RecSeqNr
        End Get
        Set(ByVal Value As Integer)
            _RecSeqNr = Value
        End Set
    End Property

    Public Overridable Property Terminal() As String
        Get
            Return _Terminal
        End Get
        Set(ByVal Value As String)
            _Terminal = Value
        End Set
    End Property

    Public Overridable Property IncludeVenAdjIn() As Boolean?
        Get
            Return _IncludeVenAdjIn
        End Get
        Set(ByVal Value As Boolean?)
            _IncludeVenAdjIn = Value
        End Set
    End Property

    Public Overridable Property OutsideHoursCd() As String
        Get
            Return _OutsideHoursCd
        End Get
        Set(ByVal Value As String)
            _OutsideHoursCd = Value
        End Set
    End Property


    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property

    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As Date)
            _InsertDt = Value
        End Set
    End Property

    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property

    Public Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As Date)
            _ModifyDt = Value
        End Set
    End Property

    Public Overridable Property CardNr() As Decimal?
        Get
            Return _CardNr
        End Get
        Set(ByVal value As Decimal?)
            _CardNr = value
        End Set
    End Property

    Public Overridable Property MRCCodeDescription() As String
        Get
            Return _MRCCodeDescription
        End Get
        Set(ByVal value As String)
            _MRCCodeDescription = value
        End Set
    End Property

    Public Overridable Property ARFFileName() As String
        Get
            Return _ARFFileName
        End Get
        Set(ByVal value As String)
            _ARFFileName = value
        End Set
    End Property

    Public Overridable Property X993VersionCd() As String
        Get
            Return _X993VersionCd
        End Get
        Set(ByVal value As String)
            _X993VersionCd = value
        End Set
    End Property


    Public Overridable Property TransmissionDtTime() As DateTimeOffset
        Get
            Return _TransmissionDtTime
        End Get
        Set(ByVal Value As DateTimeOffset)
            _TransmissionDtTime = Value
        End Set
    End Property

    Public Overridable Property TransmissionDtTimeAsSaved() As DateTimeOffset
        Get
            Return _TransmissionDtTimeAsSaved
        End Get
        Set(ByVal Value As DateTimeOffset)
            _TransmissionDtTimeAsSaved = Value
        End Set
    End Property


    Public Overridable Property TransmissionDtTimeDate() As Date
        Get
            Return _TransmissionDtTimeDate
        End Get
        Set(ByVal Value As Date)
            _TransmissionDtTimeDate = Value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTime() As DateTimeOffset
        Get
            Return _LocalTxnDtTime
        End Get
        Set(ByVal Value As DateTimeOffset)
            _LocalTxnDtTime = Value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTimeAsSaved() As DateTimeOffset
        Get
            Return _LocalTxnDtTimeAsSaved
        End Get
        Set(ByVal Value As DateTimeOffset)
            _LocalTxnDtTimeAsSaved = Value
        End Set
    End Property

    Public Overridable Property LocalTxnDtTimeDate() As Date
        Get
            Return _LocalTxnDtTimeDate
        End Get
        Set(ByVal Value As Date)
            _LocalTxnDtTimeDate = Value
        End Set
    End Property

    Public Overridable Property POSCC() As String
        Get
            Return _POSCC
        End Get
        Set(ByVal Value As String)
            _POSCC = Value
        End Set
    End Property

    Public Overridable Property TraceNr() As Integer?
        Get
            Return _TraceNr
        End Get
        Set(ByVal Value As Integer?)
            _TraceNr = Value
        End Set
    End Property

    Public Overridable Property ARFName() As String
        Get
            Return _ARFName
        End Get
        Set(ByVal Value As String)
            _ARFName = Value
        End Set
    End Property


    Public Overridable Property cARFE2List() As ClientList(Of cARFE2)
        Get
            Return _cARFE2List
        End Get
        Set(ByVal value As ClientList(Of cARFE2))
            _cARFE2List = value
        End Set
    End Property

    Public Overridable Property cARFE2DeletedList() As ClientList(Of cARFE2)
        Get
            Return _cARFE2DeletedList
        End Get
        Set(ByVal value As ClientList(Of cARFE2))
            _cARFE2DeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when this record, any live child or any pending child deletion needs saving.
    ''' The child loop is skipped entirely when the record itself is already new or changed.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim areChildrenChanged As Boolean = Me.isNew OrElse Me.isChanged
        If Not areChildrenChanged Then

            For Each mCARFE2 As cARFE2 In _cARFE2List
                ' Each child answers for itself. Checking stops at the first child that reports
                ' True, so later children are not examined.
                areChildrenChanged = mCARFE2.CheckIfSaveNeeded
                If areChildrenChanged Then
                    Exit For
                End If
            Next

        End If
        ' A pending deletion alone is enough to require a save. For example, an unchanged record
        ' with unchanged children but one entry in the deleted list returns True.
        areChildrenChanged = areChildrenChanged OrElse _cARFE2DeletedList.Count > 0
        Return areChildrenChanged
    End Function
    ''' <summary>
    ''' Prunes children that need no save and disposes them. Returns True only when this record is
    ''' unchanged, every live child was removed, and every deleted child was a new one, so the
    ''' parent can drop this record as well.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Dim canBeRemoved As Boolean = Not (Me.isNew OrElse Me.isChanged)
        Dim i As Integer = 0

        ' The index advances only when a child is kept, because RemoveAt shifts the next child
        ' into the same slot. Example with children A (unchanged), B (changed) and C (unchanged):
        ' A is removed at 0, B is kept at 0 and i becomes 1, C is removed at 1, leaving [B] and a
        ' result of False.
        While i <= Me._cARFE2List.Count - 1
            If Me._cARFE2List(i).RemoveUnchanged Then
                Dim obj As cARFE2 = Me._cARFE2List(i)
                Me._cARFE2List.RemoveAt(i)
                ' Removed children are disposed here, so callers must not keep references to them
                ' after this call.
                obj.Dispose()
            Else
                i += 1
                ' A kept child means this record still has work to save, so it cannot be removed.
                canBeRemoved = False
            End If
        End While

        i = 0
        While i <= Me._cARFE2DeletedList.Count - 1
            ' A deleted child that is still new never reached the store, so it is discarded. A
            ' deleted child that was already saved stays, because its deletion still has to be
            ' persisted.
            If Me._cARFE2DeletedList(i).isNew Then
                Dim obj As cARFE2 = Me._cARFE2DeletedList(i)
                Me._cARFE2DeletedList.RemoveAt(i)
                obj.Dispose()
            Else
                i += 1
                canBeRemoved = False
            End If
        End While
        Return canBeRemoved
    End Function

    ''' <summary>
    ''' Copies every field except Institution, including the timestamp variants, and deep-copies the
    ''' live children through their own CloneMe. The deleted-child list and VendorARFD4List are left
    ''' as the new instance's empty lists, and this method sets no isNew or isChanged state on the
    ''' copy.
    ''' </summary>
    Public Overridable Function CloneMe() As cARFD4
        Dim cloned As New cARFD4
        cloned.ID = _ID
        cloned.ARF_ID = _ARF_ID
        cloned.EBTC_ID = _EBTC_ID
        cloned.EBTCI_ID = _EBTCI_ID
        cloned.ClaimedAmt = _ClaimedAmt
        cloned.DiscountAmt = _DiscountAmt
        cloned.PaidAmt = _PaidAmt
        cloned.MRCCd = _MRCCd
        cloned.RecSeqNr = _RecSeqNr
        cloned.Terminal = _Terminal
        cloned.IncludeVenAdjIn = _IncludeVenAdjIn
        cloned.OutsideHoursCd = _OutsideHoursCd

        cloned.InsertStfpID = _InsertStfpID
        cloned.InsertDt = _InsertDt
        cloned.ModifyStfpID = _ModifyStfpID
        cloned.ModifyDt = _ModifyDt
        cloned.CardNr = _CardNr
        cloned.MRCCodeDescription = _MRCCodeDescription
        cloned.ARFFileName = _ARFFileName
        cloned.X993VersionCd = _X993VersionCd
        cloned.TransmissionDtTime = _TransmissionDtTime
        cloned.TransmissionDtTimeAsSaved = _TransmissionDtTimeAsSaved
        cloned.TransmissionDtTimeDate = _TransmissionDtTimeDate
        cloned.LocalTxnDtTime = _LocalTxnDtTime
        cloned.LocalTxnDtTimeAsSaved = _LocalTxnDtTimeAsSaved
        cloned.LocalTxnDtTimeDate = _LocalTxnDtTimeDate
        cloned.POSCC = _POSCC
        cloned.TraceNr = _TraceNr
        cloned.ARFName = _ARFName
        For Each mCARFE2 As cARFE2 In _cARFE2List
            cloned.cARFE2List.Add(mCARFE2.CloneMe)
        Next
        Return cloned
    End Function

    ''' <summary>
    ''' Vendor adjustments tied to this record. They take no part in CheckIfSaveNeeded,
    ''' RemoveUnchanged or CloneMe.
    ''' </summary>
    Private _vendorARFD4List As New ClientList(Of cVendorAdjustment)
    Public Property VendorARFD4List() As ClientList(Of cVendorAdjustment)
        Get
            Return _vendorARFD4List
        End Get
        Set(ByVal value As ClientList(Of cVendorAdjustment))
            _vendorARFD4List = value
        End Set
    End Property

    Public ReadOnly Property DisplayRecSeqNr() As String
        Get
            ' The "#0" format always shows at least one digit, so 0 gives "0" and 42 gives "42".
            Return Me._RecSeqNr.ToString("#0")
        End Get
    End Property
    ''' <summary>
    ''' get -- Format the 16-character string to groups of 8 with separating dash.  
    ''' If length is not 16 characters, return string without reformat.
    ''' </summary>
    Public ReadOnly Property DisplayCardNr() As String
        Get
            Dim cardNr As String = String.Empty
            ' A null card number yields an empty string. Otherwise the default ToString text is
            ' measured, and only a 16-character result is regrouped.
            If _CardNr.HasValue Then
                Dim cardStr As String = _CardNr.Value.ToString
                If cardStr.Length = 16 Then
                    ' The custom format fills digit placeholders from the right and keeps the dash
                    ' as a literal. For example, 1111222233334444 becomes "11112222-33334444".
                    cardNr = _CardNr.Value.ToString("00000000-00000000")
                Else
                    cardNr = cardStr
                End If
            End If
            Return cardNr
        End Get
    End Property
    Public ReadOnly Property DisplayClaimedAmt() As String
        Get
            ' The literal dollar sign is followed by grouped digits and two decimals. For example,
            ' 1234.5 gives "$1,234.50", and a negative amount gets a leading minus, as in
            ' "-$1,234.50".
            Return Me._ClaimedAmt.ToString("$#,##0.00")
        End Get
    End Property
    Public ReadOnly Property DisplayPaidAmt() As String
        Get
            Return Me._PaidAmt.ToString("$#,##0.00")
        End Get
    End Property
    Public ReadOnly Property DisplayDiscountAmt() As String
        Get
            Return Me._DiscountAmt.ToString("$#,##0.00")
        End Get
    End Property

    Public ReadOnly Property DisplayTraceNr() As String
        Get
            Dim traceNr_ As String = String.Empty
            ' A null trace number displays as an empty string. Otherwise "###0" prints the plain
            ' integer, for example 0 gives "0" and 12345 gives "12345".
            If _TraceNr.HasValue Then
                traceNr_ = Me._TraceNr.Value.ToString("###0")
            End If
            Return traceNr_
        End Get
    End Property
    Public ReadOnly Property DisplayLocalTxnDtTime() As String
        Get
            ' Uses the DateTime part of _LocalTxnDtTime, which is the clock time in its own offset
            ' with the offset dropped, in 12-hour form with AM or PM.
            Return Me._LocalTxnDtTime.DateTime.ToString("MM/dd/yyyy hh:mm:ss tt")
        End Get
    End Property
    Public ReadOnly Property DisplayTime() As String
        Get
            ' Reads _LocalTxnDtTimeAsSaved, not _LocalTxnDtTime, so this value and DisplayDate can
            ' differ from DisplayLocalTxnDtTime whenever the two fields hold different values.
            Return Me._LocalTxnDtTimeAsSaved.ToString("hh:mm:ss tt")
        End Get
    End Property
    Public ReadOnly Property DisplayDate() As String
        Get
            Return Me._LocalTxnDtTimeAsSaved.ToString("MM/dd/yyyy")
        End Get
    End Property
    Public Property Institution() As String
        Get
            Return _institution
        End Get
        Set(ByVal value As String)
            _institution = value
        End Set
    End Property
End Class
''' <summary>
''' Root container for a search result. It does not inherit cWICBusinessObject, so it has no change
''' state of its own and relies entirely on its cARFD4 records.
''' </summary>
Public Class cARFD4SearchDatasetEntity
    ''' <summary>
    ''' Messages returned alongside the result set. The save and prune logic never reads them.
    ''' </summary>
    Private _cServiceMessages As New ClientList(Of String)
    Public Overridable Property cServiceMessages() As ClientList(Of String)
        Get
            Return _cServiceMessages
        End Get
        Set(ByVal Value As ClientList(Of String))
            _cServiceMessages = Value
        End Set
    End Property

    ''' <summary>
    ''' Live top-level records. These are the ones CheckIfSaveNeeded and RemoveUnchanged recurse
    ''' into.
    ''' </summary>
    Private _cARFD4List As New ClientList(Of cARFD4)

    Public Overridable Property cARFD4List() As ClientList(Of cARFD4)
        Get
            Return _cARFD4List
        End Get
        Set(ByVal value As ClientList(Of cARFD4))
            _cARFD4List = value
        End Set
    End Property

    ''' <summary>
    ''' This collection is a helper for the update func to keep 
    ''' track of records that user deleted from the tree which 
    ''' could be existing records from the DB that should be 
    ''' deleted from the DB or new records that were not saved
    ''' in the DB and did not need to be deleted from the DB
    ''' </summary>
    Private _cARFD4DeletedList As New ClientList(Of cARFD4)
    Public Overridable Property cARFD4DeletedList() As ClientList(Of cARFD4)
        Get
            Return _cARFD4DeletedList
        End Get
        Set(ByVal value As ClientList(Of cARFD4))
            _cARFD4DeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' Because the container has no state of its own, the flag starts False and the record loop
    ''' always runs. The result is True as soon as one record reports a needed save, or when any
    ''' record is pending deletion.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim areChildrenChanged As Boolean = False
        If Not areChildrenChanged Then
            For Each mCARFD4 As cARFD4 In _cARFD4List
                areChildrenChanged = mCARFD4.CheckIfSaveNeeded
                If areChildrenChanged Then
                    Exit For
                End If
            Next
        End If
        areChildrenChanged = areChildrenChanged OrElse _cARFD4DeletedList.Count > 0
        Return areChildrenChanged
    End Function
    ''' <summary>
    ''' Applies the same pruning as cARFD4.RemoveUnchanged one level up. Unchanged records, along
    ''' with their own emptied child lists, are removed and disposed. Deleted records that were
    ''' never saved are dropped. The result is True exactly when both lists end up empty.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Dim removeAll As Boolean = True
        Dim idx As Integer = 0
        While idx <= _cARFD4List.Count - 1
            ' The call also prunes the record's own children as a side effect, even when the
            ' record is kept.
            If _cARFD4List.Item(idx).RemoveUnchanged Then
                Dim mCARFD4 As cARFD4 = _cARFD4List.Item(idx)
                _cARFD4List.RemoveAt(idx)
                mCARFD4.Dispose()
            Else
                idx += 1
                removeAll = False
            End If
        End While
        idx = 0
        While idx <= _cARFD4DeletedList.Count - 1
            ' Only deleted records that are still new are dropped. Existing ones stay so their
            ' deletion reaches the store, and they make the result False.
            If _cARFD4DeletedList.Item(idx).isNew Then
                Dim mCARFD4 As cARFD4 = _cARFD4DeletedList.Item(idx)
                _cARFD4DeletedList.RemoveAt(idx)
                mCARFD4.Dispose()
            Else
                idx += 1
                removeAll = False
            End If
        End While
        Return removeAll
    End Function


End Class


#End Region

#Region "<cARFE2>"

''' <summary>
''' Leaf item under a cARFD4 record. It has no child lists, so its save and prune decisions depend
''' only on its own inherited isNew and isChanged state.
''' </summary>
<Serializable()> _
<Microsoft.Practices.EnterpriseLibrary.Validation.Validators.HasSelfValidation()> _
Public Class cARFE2
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _ARFD4_ID As Guid
    Private _CategoryNr As Byte
    Private _SubCategoryNr As Short
    Private _PurchasedUnits As Decimal
    Private _DP_ID As Guid?
    Private _DPI_ID As Guid?
    Private _ClaimedAmt As Decimal
    Private _PaidAmt As Decimal
    Private _MRCCd As String
    Private _OrigAddSeqNr As Short
    Private _ItemDiscountAmt As Decimal?
    Private _UPCPLULength As Byte?
    Private _IncludeVenAdjIn As Boolean?
    Private _HRVACd As String
    Private _PriceAmt As Decimal?
    Private _StandardDeviation As Decimal?
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date
    Private _UPCPLUDesc As String
    Private _DisplayFoodCategoryDescription As String
    Private _DisplayFoodSubcategoryDescription As String
    Private _MRCCodeDescription As String
    Private _RequestedUnits As Decimal?


    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    Public Overridable Property ARFD4_ID() As Guid
        Get
            Return _ARFD4_ID
        End Get
        Set(ByVal Value As Guid)
            _ARFD4_ID = Value
        End Set
    End Property

    Public Overridable Property CategoryNr() As Byte
        Get
            Return _CategoryNr
        End Get
        Set(ByVal Value As Byte)
            _CategoryNr = Value
        End Set
    End Property

    Public Overridable Property SubCategoryNr() As Short
        Get
            Return _SubCategoryNr
        End Get
        Set(ByVal Value As Short)
            _SubCategoryNr = Value
        End Set
    End Property

    Public Overridable Property PurchasedUnits() As Decimal
        Get
            Return _PurchasedUnits
        End Get
        Set(ByVal Value As Decimal)
            _PurchasedUnits = Value
        End Set
    End Property

    Public Overridable Property DP_ID() As Guid?
        Get
            Return _DP_ID
        End Get
        Set(ByVal Value As Guid?)
            _DP_ID = Value
        End Set
    End Property

    Public Overridable Property DPI_ID() As Guid?
        Get
            Return _DPI_ID
        End Get
        Set(ByVal Value As Guid?)
            _DPI_ID = Value
        End Set
    End Property

    Public Overridable Property ClaimedAmt() As Decimal
        Get
            Return _ClaimedAmt
        End Get
        Set(ByVal Value As Decimal)
            _ClaimedAmt = Value
        End Set
    End Property

    Public Overridable Property PaidAmt() As Decimal
        Get
            Return _PaidAmt
        End Get
        Set(ByVal Value As Decimal)
            _PaidAmt = Value
        End Set
    End Property

    Public Overridable Property MRCCd() As String
        Get
            Return _MRCCd
        End Get
        Set(ByVal Value As String)
            _MRCCd = Value
        End Set
    End Property

    Public Overridable Property OrigAddSeqNr() As Short
        Get
            Return _OrigAddSeqNr
        End Get
        Set(ByVal Value As Short)
            _OrigAddSeqNr = Value
        End Set
    End Property

    Public Overridable Property ItemDiscountAmt() As Decimal?
        Get
            Return _ItemDiscountAmt
        End Get
        Set(ByVal Value As Decimal?)
            _ItemDiscountAmt = Value
        End Set
    End Property

    Public Overridable Property UPCPLULength() As Byte?
        Get
            Return _UPCPLULength
        End Get
        Set(ByVal Value As Byte?)
            _UPCPLULength = Value
        End Set
    End Property

    Public Overridable Property IncludeVenAdjIn() As Boolean?
        Get
            Return _IncludeVenAdjIn
        End Get
        Set(ByVal Value As Boolean?)
            _IncludeVenAdjIn = Value
        End Set
    End Property

    Public Overridable Property HRVACd() As String
        Get
            Return _HRVACd
        End Get
        Set(ByVal Value As String)
            _HRVACd = Value
        End Set
    End Property

    Public Overridable Property PriceAmt() As Decimal?
        Get
            Return _PriceAmt
        End Get
        Set(ByVal Value As Decimal?)
            _PriceAmt = Value
        End Set
    End Property

    Public Overridable Property StandardDeviation() As Decimal?
        Get
            Return _StandardDeviation
        End Get
        Set(ByVal Value As Decimal?)
            _StandardDeviation = Value
        End Set
    End Property

    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property

    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As Date)
            _InsertDt = Value
        End Set
    End Property

    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property

    Public Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As Date)
            _ModifyDt = Value
        End Set
    End Property

    Public Overridable Property UPCPLUDesc() As String
        Get
            Return _UPCPLUDesc
        End Get
        Set(ByVal Value As String)
            _UPCPLUDesc = Value
        End Set
    End Property

    Public Overridable Property DisplayFoodCategoryDescription() As String
        Get
            Return _DisplayFoodCategoryDescription
        End Get
        Set(ByVal value As String)
            _DisplayFoodCategoryDescription = value
        End Set
    End Property

    Public Overridable Property DisplayFoodSubcategoryDescription() As String
        Get
            Return _DisplayFoodSubcategoryDescription
        End Get
        Set(ByVal value As String)
            _DisplayFoodSubcategoryDescription = value
        End Set
    End Property

    Public Overridable Property MRCCodeDescription() As String
        Get
            Return _MRCCodeDescription
        End Get
        Set(ByVal Value As String)
            _MRCCodeDescription = Value
        End Set
    End Property


    Public Overridable Property RequestedUnits() As Decimal?
        Get
            Return _RequestedUnits
        End Get
        Set(ByVal Value As Decimal?)
            _RequestedUnits = Value
        End Set
    End Property


    ''' <summary>
    ''' A leaf needs saving exactly when it is new or changed.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return Me.isNew OrElse Me.isChanged
    End Function
    ''' <summary>
    ''' Always the inverse of CheckIfSaveNeeded. A True result tells the parent it may remove and
    ''' dispose this item.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Copies every field declared in this class through its property, with no child lists to
    ''' clone. This method sets no isNew or isChanged state on the copy.
    ''' </summary>
    Public Overridable Function CloneMe() As cARFE2
        Dim cloned As New cARFE2
        cloned.ID = _ID
        cloned.ARFD4_ID = _ARFD4_ID
        cloned.CategoryNr = _CategoryNr
        cloned.SubCategoryNr = _SubCategoryNr
        cloned.PurchasedUnits = _PurchasedUnits
        cloned.DP_ID = _DP_ID
        cloned.DPI_ID = _DPI_ID
        cloned.ClaimedAmt = _ClaimedAmt
        cloned.PaidAmt = _PaidAmt
        cloned.MRCCd = _MRCCd
        cloned.OrigAddSeqNr = _OrigAddSeqNr
        cloned.ItemDiscountAmt = _ItemDiscountAmt
        cloned.UPCPLULength = _UPCPLULength
        cloned.IncludeVenAdjIn = _IncludeVenAdjIn
        cloned.HRVACd = _HRVACd
        cloned.PriceAmt = _PriceAmt
        cloned.StandardDeviation = _StandardDeviation
        cloned.InsertStfpID = _InsertStfpID
        cloned.InsertDt = _InsertDt
        cloned.ModifyStfpID = _ModifyStfpID
        cloned.ModifyDt = _ModifyDt
        cloned.UPCPLUDesc = _UPCPLUDesc
        cloned.DisplayFoodCategoryDescription = _DisplayFoodCategoryDescription
        cloned.DisplayFoodSubcategoryDescription = _DisplayFoodSubcategoryDescription
        cloned.MRCCodeDescription = _MRCCodeDescription
        cloned.RequestedUnits = _RequestedUnits
        Return cloned
    End Function

    Public ReadOnly Property DisplayRecSeqNr() As String
        Get
            ' Shows _OrigAddSeqNr under the same name cARFD4 uses for its own sequence display.
            Return Me._OrigAddSeqNr.ToString("#0")
        End Get
    End Property
    Public ReadOnly Property DisplayPurchasedUnits() As String
        Get
            ' "#00.00" pads to at least two integer digits and rounds to two decimals. For
            ' example, 5 gives "05.00" and 123.456 gives "123.46".
            Return Me._PurchasedUnits.ToString("#00.00")
        End Get
    End Property
    Public ReadOnly Property DisplayRequiredUnits() As String
        Get
            ' A null requested quantity displays as an empty string. Otherwise it uses the same
            ' "#00.00" format as purchased units.
            Dim reqUnits As String = String.Empty
            If _RequestedUnits.HasValue Then
                reqUnits = Me._RequestedUnits.Value.ToString("#00.00")
            End If
            Return reqUnits
        End Get
    End Property
    Public ReadOnly Property DisplayClaimedAmt() As String
        Get
            Return Me._ClaimedAmt.ToString("$#,##0.00")
        End Get
    End Property
    Public ReadOnly Property DisplayPaidAmt() As String
        Get
            Return Me._PaidAmt.ToString("$#,##0.00")
        End Get
    End Property
    Public ReadOnly Property DisplayAdjAmt() As String
        Get
            ' The adjustment is claimed minus paid. For example, 10.00 claimed and 7.50 paid gives
            ' "$2.50", and a paid amount above the claim gives a negative value such as "-$1.00".
            Return (Me._ClaimedAmt - Me._PaidAmt).ToString("$#,##0.00")
        End Get
    End Property
    Public ReadOnly Property DisplayItemDiscountAmt() As String
        Get
            ' Unlike the other nullable displays, a null discount shows "$0.00" instead of an
            ' empty string.
            Dim disAmt As String = "$0.00"
            If _ItemDiscountAmt.HasValue Then
                disAmt = Me._ItemDiscountAmt.Value.ToString("$#,##0.00")
            End If
            Return disAmt
        End Get
    End Property

End Class
#End Region
