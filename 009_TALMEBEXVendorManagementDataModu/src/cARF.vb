Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

''' <summary>
''' Header of one auto-reconciliation file received for a vendor: file and institution data, the
''' settlement and discount totals, its transaction records (cARFD4List) and adjustment records
''' (cARFD5List), each with a deleted list. VendorAdjList and IsDetailVisible are screen state only;
''' they are not translated and take no part in the save checks.
''' </summary>
<Serializable()> _
<HasSelfValidation()> _
Public Class cARF
    Inherits cWICBusinessObject

#Region "Fields"
    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _ACHOR_ID As Nullable(Of Guid)
    Private _FileNm As String
    Private _X993VersionCd As String
    Private _ForwardInstitutionID As String
    Private _AcquiringInstutitionID As String
    Private _RecordCount As Integer
    Private _SettlementAmt As Decimal
    Private _DiscountAmt As Decimal
    Private _VendorAdj_ID As Nullable(Of Guid)
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date
    Private _ACHORFileNm As String
    Private _ACHORCreateDtTime As Nullable(Of Date)
    Private _FileCreateDtTime As Nullable(Of DateTimeOffset)
    Private _FileCreateDtTimeAsSaved As Nullable(Of DateTimeOffset)
    Private _FileCreateDtTimeDate As Nullable(Of Date)
    Private _SettlementDt As Nullable(Of DateTimeOffset)
    Private _SettlementDtAsSaved As Nullable(Of DateTimeOffset)
    Private _SettlementDtDate As Nullable(Of Date)

    Private _cARFD4List As New ClientList(Of cARFD4)
    Private _cARFD4DeletedList As New ClientList(Of cARFD4)
    Private _cARFD5List As New ClientList(Of cARFD5)
    Private _cARFD5DeletedList As New ClientList(Of cARFD5)

    Private _vendorAdjList As New ClientList(Of cVendorAdjustment)
    Private _isDetailVisible As Boolean
#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"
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

    Public Overridable Property ACHOR_ID() As Nullable(Of Guid)
        Get
            Return _ACHOR_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _ACHOR_ID = value
        End Set
    End Property

    Public Overridable Property FileNm() As String
        Get
            Return _FileNm
        End Get
        Set(ByVal value As String)
            _FileNm = value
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

    Public Overridable Property ForwardInstitutionID() As String
        Get
            Return _ForwardInstitutionID
        End Get
        Set(ByVal value As String)
            _ForwardInstitutionID = value
        End Set
    End Property

    ''' <summary>
    ''' The name keeps the spelling of the service property it is copied from.
    ''' </summary>
    Public Overridable Property AcquiringInstutitionID() As String
        Get
            Return _AcquiringInstutitionID
        End Get
        Set(ByVal value As String)
            _AcquiringInstutitionID = value
        End Set
    End Property

    Public Overridable Property RecordCount() As Integer
        Get
            Return _RecordCount
        End Get
        Set(ByVal value As Integer)
            _RecordCount = value
        End Set
    End Property

    Public Overridable Property SettlementAmt() As Decimal
        Get
            Return _SettlementAmt
        End Get
        Set(ByVal value As Decimal)
            _SettlementAmt = value
        End Set
    End Property

    Public Overridable Property DiscountAmt() As Decimal
        Get
            Return _DiscountAmt
        End Get
        Set(ByVal value As Decimal)
            _DiscountAmt = value
        End Set
    End Property

    Public Overridable Property VendorAdj_ID() As Nullable(Of Guid)
        Get
            Return _VendorAdj_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _VendorAdj_ID = value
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

    Public Overridable Property ACHORFileNm() As String
        Get
            Return _ACHORFileNm
        End Get
        Set(ByVal value As String)
            _ACHORFileNm = value
        End Set
    End Property

    Public Overridable Property ACHORCreateDtTime() As Nullable(Of Date)
        Get
            Return _ACHORCreateDtTime
        End Get
        Set(ByVal value As Nullable(Of Date))
            _ACHORCreateDtTime = value
        End Set
    End Property

    ''' <summary>
    ''' The file creation time in local time, as shown. FileCreateDtTimeAsSaved keeps the value the
    ''' service sent, so an unedited time goes back unchanged; FileCreateDtTimeDate is its date part.
    ''' </summary>
    Public Overridable Property FileCreateDtTime() As Nullable(Of DateTimeOffset)
        Get
            Return _FileCreateDtTime
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _FileCreateDtTime = value
        End Set
    End Property

    Public Overridable Property FileCreateDtTimeAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _FileCreateDtTimeAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _FileCreateDtTimeAsSaved = value
        End Set
    End Property

    Public Overridable Property FileCreateDtTimeDate() As Nullable(Of Date)
        Get
            Return _FileCreateDtTimeDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _FileCreateDtTimeDate = value
        End Set
    End Property

    ''' <summary>
    ''' The settlement time in local time, with the same AsSaved and Date companions as FileCreateDtTime.
    ''' </summary>
    Public Overridable Property SettlementDt() As Nullable(Of DateTimeOffset)
        Get
            Return _SettlementDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _SettlementDt = value
        End Set
    End Property

    Public Overridable Property SettlementDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _SettlementDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _SettlementDtAsSaved = value
        End Set
    End Property

    Public Overridable Property SettlementDtDate() As Nullable(Of Date)
        Get
            Return _SettlementDtDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _SettlementDtDate = value
        End Set
    End Property

    Public Overridable Property cARFD4List() As ClientList(Of cARFD4)
        Get
            Return _cARFD4List
        End Get
        Set(ByVal value As ClientList(Of cARFD4))
            _cARFD4List = value
        End Set
    End Property

    ''' <summary>
    ''' Removed transaction records, kept until the next save sends the deletes.
    ''' </summary>
    Public Overridable Property cARFD4DeletedList() As ClientList(Of cARFD4)
        Get
            Return _cARFD4DeletedList
        End Get
        Set(ByVal value As ClientList(Of cARFD4))
            _cARFD4DeletedList = value
        End Set
    End Property

    Public Overridable Property cARFD5List() As ClientList(Of cARFD5)
        Get
            Return _cARFD5List
        End Get
        Set(ByVal value As ClientList(Of cARFD5))
            _cARFD5List = value
        End Set
    End Property

    ''' <summary>
    ''' Removed adjustment records, kept until the next save sends the deletes.
    ''' </summary>
    Public Overridable Property cARFD5DeletedList() As ClientList(Of cARFD5)
        Get
            Return _cARFD5DeletedList
        End Get
        Set(ByVal value As ClientList(Of cARFD5))
            _cARFD5DeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' The vendor adjustment made from this file, filled by the screen from the vendor's own
    ''' adjustment list. Not translated.
    ''' </summary>
    Public Property VendorAdjList() As ClientList(Of cVendorAdjustment)
        Get
            Return _vendorAdjList
        End Get
        Set(ByVal value As ClientList(Of cVendorAdjustment))
            _vendorAdjList = value
        End Set
    End Property

    ''' <summary>
    ''' Whether the screen opens the adjustment detail line for this file. Not translated.
    ''' </summary>
    Public Property IsDetailVisible() As Boolean
        Get
            Return _isDetailVisible
        End Get
        Set(ByVal value As Boolean)
            _isDetailVisible = value
        End Set
    End Property

    ''' <summary>
    ''' The sum of the adjustment amounts of the file's adjustment records, as text in the same
    ''' pattern as cARFD5.DisplayAdjustAmt. An empty list gives "$0.00".
    ''' </summary>
    Public ReadOnly Property TotalAdjustedAmount() As String
        Get
            Dim total As Decimal = 0D
            For Each adjustment As cARFD5 In _cARFD5List
                total += adjustment.AdjustAmt
            Next
            Return total.ToString("$#,##0.00")
        End Get
    End Property

    ''' <summary>
    ''' "Yes" when a vendor adjustment has been made from this file (VendorAdj_ID holds a key other
    ''' than Guid.Empty), otherwise "No".
    ''' </summary>
    Public ReadOnly Property AdjCreated() As String
        Get
            If _VendorAdj_ID.HasValue AndAlso _VendorAdj_ID.Value <> Guid.Empty Then
                Return "Yes"
            End If
            Return "No"
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' True when the file itself is new or changed, when any transaction or adjustment record
    ''' needs saving, or when either deleted list holds an entry.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim saveNeeded As Boolean = Me.isNew OrElse Me.isChanged
        If Not saveNeeded Then
            For Each d4 As cARFD4 In _cARFD4List
                saveNeeded = d4.CheckIfSaveNeeded
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cARFD4DeletedList.Count > 0
        If Not saveNeeded Then
            For Each d5 As cARFD5 In _cARFD5List
                saveNeeded = d5.CheckIfSaveNeeded
                If saveNeeded Then Exit For
            Next
        End If
        saveNeeded = saveNeeded OrElse _cARFD5DeletedList.Count > 0
        Return saveNeeded
    End Function

    ''' <summary>
    ''' Removes and disposes the records that have nothing to save, and drops deleted records that
    ''' were never stored. True only when the file is neither new nor changed and nothing is left
    ''' in any of its lists.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Dim canBeRemoved As Boolean = Not (Me.isNew OrElse Me.isChanged)
        Dim i As Integer = 0
        While i <= _cARFD4List.Count - 1
            If _cARFD4List(i).RemoveUnchanged Then
                Dim d4 As cARFD4 = _cARFD4List(i)
                _cARFD4List.RemoveAt(i)
                d4.Dispose()
            Else
                i += 1
                canBeRemoved = False
            End If
        End While
        i = 0
        While i <= _cARFD4DeletedList.Count - 1
            If _cARFD4DeletedList(i).isNew Then
                Dim d4 As cARFD4 = _cARFD4DeletedList(i)
                _cARFD4DeletedList.RemoveAt(i)
                d4.Dispose()
            Else
                i += 1
                canBeRemoved = False
            End If
        End While
        i = 0
        While i <= _cARFD5List.Count - 1
            If _cARFD5List(i).RemoveUnchanged Then
                Dim d5 As cARFD5 = _cARFD5List(i)
                _cARFD5List.RemoveAt(i)
                d5.Dispose()
            Else
                i += 1
                canBeRemoved = False
            End If
        End While
        i = 0
        While i <= _cARFD5DeletedList.Count - 1
            If _cARFD5DeletedList(i).isNew Then
                Dim d5 As cARFD5 = _cARFD5DeletedList(i)
                _cARFD5DeletedList.RemoveAt(i)
                d5.Dispose()
            Else
                i += 1
                canBeRemoved = False
            End If
        End While
        Return canBeRemoved
    End Function

    ''' <summary>
    ''' Copies every stored field and clones each transaction and adjustment record. The deleted
    ''' lists and the screen state (VendorAdjList, IsDetailVisible) are not copied.
    ''' </summary>
    Public Overridable Function CloneMe() As cARF
        Dim cloned As New cARF With {.ID = _ID, _
            .Vend_ID = _Vend_ID, _
            .ACHOR_ID = _ACHOR_ID, _
            .FileNm = _FileNm, _
            .X993VersionCd = _X993VersionCd, _
            .ForwardInstitutionID = _ForwardInstitutionID, _
            .AcquiringInstutitionID = _AcquiringInstutitionID, _
            .RecordCount = _RecordCount, _
            .SettlementAmt = _SettlementAmt, _
            .DiscountAmt = _DiscountAmt, _
            .VendorAdj_ID = _VendorAdj_ID, _
            .InsertStfpID = _InsertStfpID, _
            .InsertDt = _InsertDt, _
            .ModifyStfpID = _ModifyStfpID, _
            .ModifyDt = _ModifyDt, _
            .ACHORFileNm = _ACHORFileNm, _
            .ACHORCreateDtTime = _ACHORCreateDtTime, _
            .FileCreateDtTime = _FileCreateDtTime, _
            .FileCreateDtTimeAsSaved = _FileCreateDtTimeAsSaved, _
            .FileCreateDtTimeDate = _FileCreateDtTimeDate, _
            .SettlementDt = _SettlementDt, _
            .SettlementDtAsSaved = _SettlementDtAsSaved, _
            .SettlementDtDate = _SettlementDtDate}
        For Each d4 As cARFD4 In _cARFD4List
            cloned.cARFD4List.Add(d4.CloneMe)
        Next
        For Each d5 As cARFD5 In _cARFD5List
            cloned.cARFD5List.Add(d5.CloneMe)
        Next
        Return cloned
    End Function

#End Region

End Class
