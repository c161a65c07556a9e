' Describes one vendor record: identity and link keys, store and coordinator details, and insert
' and modify stamps. It also holds two child collections, status entries and operations entries,
' each paired with a deletion list. CheckIfSaveNeeded and RemoveUnchanged first look at the
' vendor's own new or changed flags and then recurse into the children, so a change anywhere below
' marks the vendor as needing a save. RemoveUnchanged prunes the child lists as a side effect and
' returns True only when the vendor itself is unchanged and no child entry was kept. CloneMe
' copies the scalar fields and deep-copies the live child lists through each child's own CloneMe.
Imports TALMEBEX.Infrastructure.[Interface]
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities


<Serializable(), HasSelfValidation()> _
Public Class cVendorReadOnly
    Inherits cWICBusinessObject



#Region " Private member variables "

    Private _ID As Guid
    Private _LA_ID As Guid
    ''' <summary>
    ''' Optional links that may hold no value, unlike ID and LA_ID, which are plain Guids and always
    ''' carry some value.
    ''' </summary>
    Private _VOwn_ID As Nullable(Of Guid)
    Private _Chain_ID As Nullable(Of Guid)
    Private _FFVendorID As Integer
    Private _StoreName As String
    Private _AliasName As String
    Private _RetailCoordinator As String
    Private _RCPhoneAreaCd As String
    Private _RCPhoneNr As String
    ''' <summary>
    ''' Insert and modify stamps; CloneMe copies them like the other scalar fields.
    ''' </summary>
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    ''' <summary>
    ''' Live status entries; each one is asked for its own save state and pruning decision, and each
    ''' is deep-copied by CloneMe.
    ''' </summary>
    Private _cVendorStatusReadOnlyList As New ClientList(Of cVendorStatusReadOnly)
    ''' <summary>
    ''' Status entries queued for deletion; any entry makes CheckIfSaveNeeded True, and CloneMe does
    ''' not copy this list.
    ''' </summary>
    Private _cVendorStatusReadOnlyDeletedList As New ClientList(Of cVendorStatusReadOnly)
    Private _cVendorOperationsReadOnlyList As New ClientList(Of cVendorOperationsReadOnly)
    Private _cVendorOperationsReadOnlyDeletedList As New ClientList(Of cVendorOperationsReadOnly)
#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()


    End Sub

#End Region

#Region " Public Properties "

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Overridable Property LA_ID() As Guid
        Get
            Return _LA_ID
        End Get
        Set(ByVal value As Guid)
            _LA_ID = value
        End Set
    End Property

    Public Overridable Property VOwn_ID() As Nullable(Of Guid)
        Get
            Return _VOwn_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _VOwn_ID = value
        End Set
    End Property

    Public Overridable Property Chain_ID() As Nullable(Of Guid)
        Get
            Return _Chain_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Chain_ID = value
        End Set
    End Property

    Public Overridable Property FFVendorID() As Integer
        Get
            Return _FFVendorID
        End Get
        Set(ByVal value As Integer)
            _FFVendorID = value
        End Set
    End Property

    Public Overridable Property StoreName() As String
        Get
            Return _StoreName
        End Get
        Set(ByVal value As String)
            _StoreName = value
        End Set
    End Property

    Public Overridable Property AliasName() As String
        Get
            Return _AliasName
        End Get
        Set(ByVal value As String)
            _AliasName = value
        End Set
    End Property

    Public Overridable Property RetailCoordinator() As String
        Get
            Return _RetailCoordinator
        End Get
        Set(ByVal value As String)
            _RetailCoordinator = value
        End Set
    End Property

    Public Overridable Property RCPhoneAreaCd() As String
        Get
            Return _RCPhoneAreaCd
        End Get
        Set(ByVal value As String)
            _RCPhoneAreaCd = value
        End Set
    End Property

    Public Overridable Property RCPhoneNr() As String
        Get
            Return _RCPhoneNr
        End Get
        Set(ByVal value As String)
            _RCPhoneNr = value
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

    ''' <summary>
    ''' The save-tracking methods and CloneMe iterate the backing field directly, so this list must
    ''' not be set to Nothing.
    ''' </summary>
    Public Overridable Property cVendorStatusReadOnlyList() As ClientList(Of cVendorStatusReadOnly)
        Get
            Return _cVendorStatusReadOnlyList
        End Get
        Set(ByVal value As ClientList(Of cVendorStatusReadOnly))
            _cVendorStatusReadOnlyList = value
        End Set
    End Property
    Public Overridable Property cVendorStatusReadOnlyDeletedList() As ClientList(Of cVendorStatusReadOnly)
        Get
            Return _cVendorStatusReadOnlyDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorStatusReadOnly))
            _cVendorStatusReadOnlyDeletedList = value
        End Set
    End Property
    Public Overridable Property cVendorOperationsReadOnlyList() As ClientList(Of cVendorOperationsReadOnly)
        Get
            Return _cVendorOperationsReadOnlyList
        End Get
        Set(ByVal value As ClientList(Of cVendorOperationsReadOnly))
            _cVendorOperationsReadOnlyList = value
        End Set
    End Property
    Public Overridable Property cVendorOperationsReadOnlyDeletedList() As ClientList(Of cVendorOperationsReadOnly)
        Get
            Return _cVendorOperationsReadOnlyDeletedList
        End Get
        Set(ByVal value As ClientList(Of cVendorOperationsReadOnly))
            _cVendorOperationsReadOnlyDeletedList = value
        End Set
    End Property

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        ' The vendor's own flags are checked first; if either is set, both child scans are
        ' skipped.
        Dim _needed As Boolean = (Me.isNew OrElse Me.isChanged)

        ' The status scan stops at the first entry that needs saving.
        If Not (_needed) Then
            For Each item As cVendorStatusReadOnly In _cVendorStatusReadOnlyList
                _needed = item.CheckIfSaveNeeded
                If _needed Then
                    Exit For
                End If
            Next
        End If

        ' Queued status deletions count as pending work even when no entry changed.
        _needed = _needed OrElse (_cVendorStatusReadOnlyDeletedList.Count > 0)

        ' Operations entries are scanned only when nothing earlier already required a save.
        If Not (_needed) Then
            For Each item As cVendorOperationsReadOnly In _cVendorOperationsReadOnlyList
                _needed = item.CheckIfSaveNeeded
                If _needed Then
                    Exit For
                End If
            Next
        End If

        _needed = _needed OrElse (_cVendorOperationsReadOnlyDeletedList.Count > 0)

        Return _needed

    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        ' Starts from the vendor's own state, so a new or changed vendor returns False even if
        ' every child is pruned.
        Dim _removed As Boolean = Not (Me.isNew OrElse Me.isChanged)
        Dim index As Integer

        index = 0
        ' Pruning runs whatever the starting value, so children are trimmed even when the vendor
        ' itself will be kept.
        Do While index <= _cVendorStatusReadOnlyList.Count - 1
            ' Entries are taken out of the list without a Dispose call; the index only advances on
            ' a kept entry because RemoveAt shifts the next one down.
            If _cVendorStatusReadOnlyList.Item(index).RemoveUnchanged Then
                _cVendorStatusReadOnlyList.RemoveAt(index)
            Else
                index += 1
                _removed = False
            End If
        Loop

        index = 0
        Do While index <= _cVendorStatusReadOnlyDeletedList.Count - 1
            ' Deleted status entries are dropped only while still flagged new; the rest stay
            ' queued and make the result False.
            If _cVendorStatusReadOnlyDeletedList.Item(index).isNew Then
                _cVendorStatusReadOnlyDeletedList.RemoveAt(index)
            Else
                index += 1
                _removed = False
            End If
        Loop

        index = 0
        Do While index <= _cVendorOperationsReadOnlyList.Count - 1
            ' Same pruning for operations entries, driven by each entry's own RemoveUnchanged.
            If _cVendorOperationsReadOnlyList.Item(index).RemoveUnchanged Then
                _cVendorOperationsReadOnlyList.RemoveAt(index)
            Else
                index += 1
                _removed = False
            End If
        Loop

        index = 0
        Do While index <= _cVendorOperationsReadOnlyDeletedList.Count - 1
            If _cVendorOperationsReadOnlyDeletedList.Item(index).isNew Then
                _cVendorOperationsReadOnlyDeletedList.RemoveAt(index)
            Else
                index += 1
                _removed = False
            End If
        Loop

        Return _removed

    End Function

    Public Overridable Function CloneMe() As cVendorReadOnly
        ' The new instance starts with its own empty deletion lists from the field initializers,
        ' so queued deletions are not carried over.
        Dim cloned As New cVendorReadOnly

        ' Guid, DateTime and Integer values are copied by value and Strings are immutable, so
        ' later edits to these fields on either object do not show in the other.
        cloned.ID = _ID
        cloned.LA_ID = _LA_ID
        cloned.VOwn_ID = _VOwn_ID
        cloned.Chain_ID = _Chain_ID
        cloned.FFVendorID = _FFVendorID
        cloned.StoreName = _StoreName
        cloned.AliasName = _AliasName
        cloned.RetailCoordinator = _RetailCoordinator
        cloned.RCPhoneAreaCd = _RCPhoneAreaCd
        cloned.RCPhoneNr = _RCPhoneNr
        cloned.InsertStfpID = _InsertStfpID
        cloned.InsertDt = _InsertDt
        cloned.ModifyStfpID = _ModifyStfpID
        cloned.ModifyDt = _ModifyDt

        ' The clone gets its own list instances, each filled with the results of the children's
        ' CloneMe.
        For Each item As cVendorStatusReadOnly In _cVendorStatusReadOnlyList
            cloned.cVendorStatusReadOnlyList.Add(item.CloneMe)
        Next

        For Each item As cVendorOperationsReadOnly In _cVendorOperationsReadOnlyList
            cloned.cVendorOperationsReadOnlyList.Add(item.CloneMe)
        Next

        Return cloned

    End Function


#End Region


End Class
