' Holds one vendor record as a serializable business object, together with five kinds of child
' records. Each child kind is kept in a live list and a companion Deleted list. CheckIfSaveNeeded
' and RemoveUnchanged walk the ten lists in the same fixed order and ask each child the same
' question the vendor answers for itself. That lets a whole vendor graph be checked for pending
' work, or pruned down to what still needs saving. CloneMe copies the scalar values and rebuilds
' the live lists from each child's CloneMe, and the base-class flags isNew and isChanged drive
' both checks.
#Region " Imports "

Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

#End Region

<Serializable()> _
<HasSelfValidation()> _
Public Class cRSRVendor
    Inherits cWICBusinessObject

#Region " Data Elements "

    ''' <summary>
    ''' ID and LA_ID are non-nullable Guids and always hold a value, while VOwn_ID and Chain_ID are
    ''' Guid? and may be Nothing.
    ''' </summary>
    Private _ID As Guid
    Private _LA_ID As Guid
    Private _VOwn_ID As Guid?
    Private _Chain_ID As Guid?
    ''' <summary>
    ''' FFVendorID is a plain Int32, so it can never be Nothing, unlike PeergroupNumber further
    ''' down.
    ''' </summary>
    Private _FFVendorID As Int32
    Private _StoreName As String
    Private _AliasName As String
    Private _RetailCoordinator As String
    Private _RCPhoneAreaCd As String
    Private _RCPhoneNr As String
    ''' <summary>
    ''' FarmerIn is a three-state Boolean? that may be Nothing, whereas FMNPIn is a plain Boolean
    ''' that reads False until set.
    ''' </summary>
    Private _FarmerIn As Boolean?
    Private _FMNPIn As Boolean
    ''' <summary>
    ''' Insert and modify identifiers and times are plain stored values; nothing in this class
    ''' stamps them, and they change only through their setters or CloneMe.
    ''' </summary>
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    Private _StatusCodeDc As String
    ''' <summary>
    ''' RecordedDt and PeergroupNumber are nullable, so code reading them has to handle the no-value
    ''' case.
    ''' </summary>
    Private _RecordedDt As DateTime?
    Private _PeergroupNumber As Int32?
    Private _HR As String
    ''' <summary>
    ''' Each child type has two lists, both created empty with the object: the live list and a
    ''' Deleted list. Any entry left in a Deleted list makes CheckIfSaveNeeded return True.
    ''' RemoveUnchanged drops only the entries of a Deleted list that report isNew.
    ''' </summary>
    Private _cVendorAdjustmentList As New ClientList(Of cVendorAdjustment)
    Private _cVendorAdjustmentDeletedList As New ClientList(Of cVendorAdjustment)
    Private _cARFList As New ClientList(Of cARF)
    Private _cARFDeletedList As New ClientList(Of cARF)
    Private _cClaimErrorFileList As New ClientList(Of cClaimErrorFile)
    Private _cClaimErrorFileDeletedList As New ClientList(Of cClaimErrorFile)
    Private _cVendorNoticeofChangeList As New ClientList(Of cVendorNoticeofChange)
    Private _cVendorNoticeofChangeDeletedList As New ClientList(Of cVendorNoticeofChange)
    Private _cScannedDocumentList As New ClientList(Of cScannedDocument)
    Private _cScannedDocumentDeletedList As New ClientList(Of cScannedDocument)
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

    Public Overridable Property LA_ID() As Guid
        Get
            Return _LA_ID
        End Get
        Set(ByVal value As Guid)
            _LA_ID = value
        End Set
    End Property

    Public Overridable Property VOwn_ID() As Guid?
        Get
            Return _VOwn_ID
        End Get
        Set(ByVal value As Guid?)
            _VOwn_ID = value
        End Set
    End Property

    Public Overridable Property Chain_ID() As Guid?
        Get
            Return _Chain_ID
        End Get
        Set(ByVal value As Guid?)
            _Chain_ID = value
        End Set
    End Property

    Public Overridable Property FFVendorID() As Int32
        Get
            Return _FFVendorID
        End Get
        Set(ByVal value As Int32)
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

    Public Overridable Property FarmerIn() As Boolean?
        Get
            Return _FarmerIn
        End Get
        Set(ByVal value As Boolean?)
            _FarmerIn = value
        End Set
    End Property

    Public Overridable Property FMNPIn() As Boolean
        Get
            Return _FMNPIn
        End Get
        Set(ByVal value As Boolean)
            _FMNPIn = value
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

    Public Overridable Property StatusCodeDc() As String
        Get
            Return _StatusCodeDc
        End Get
        Set(ByVal value As String)
            _StatusCodeDc = value
        End Set
    End Property

    Public Overridable Property RecordedDt() As DateTime?
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As DateTime?)
            _RecordedDt = value
        End Set
    End Property

    Public Overridable Property PeergroupNumber() As Int32?
        Get
            Return _PeergroupNumber
        End Get
        Set(ByVal value As Int32?)
            _PeergroupNumber = value
        End Set
    End Property

    Public Overridable Property HR() As String
        Get
            Return _HR
        End Get
        Set(ByVal value As String)
            _HR = value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole list instance, and the three methods below read the backing
    ''' field, so they see the replacement from then on. Assigning Nothing makes those methods throw
    ''' when they enumerate the list or read its Count.
    ''' </summary>
    Public Overridable Property cVendorAdjustmentList() As ClientList(Of cVendorAdjustment)
        Get
            Return _cVendorAdjustmentList
        End Get
        Set(ByVal vList As ClientList(Of cVendorAdjustment))
            _cVendorAdjustmentList = vList
        End Set
    End Property

    ''' <summary>
    ''' Replacing a Deleted list changes what counts as pending deletions for CheckIfSaveNeeded and
    ''' what RemoveUnchanged keeps.
    ''' </summary>
    Public Overridable Property cVendorAdjustmentDeletedList() As ClientList(Of cVendorAdjustment)
        Get
            Return _cVendorAdjustmentDeletedList
        End Get
        Set(ByVal vList As ClientList(Of cVendorAdjustment))
            _cVendorAdjustmentDeletedList = vList
        End Set
    End Property

    Public Overridable Property cARFList() As ClientList(Of cARF)
        Get
            Return _cARFList
        End Get
        Set(ByVal vList As ClientList(Of cARF))
            _cARFList = vList
        End Set
    End Property

    Public Overridable Property cARFDeletedList() As ClientList(Of cARF)
        Get
            Return _cARFDeletedList
        End Get
        Set(ByVal vList As ClientList(Of cARF))
            _cARFDeletedList = vList
        End Set
    End Property

    Public Overridable Property cClaimErrorFileList() As ClientList(Of cClaimErrorFile)
        Get
            Return _cClaimErrorFileList
        End Get
        Set(ByVal vList As ClientList(Of cClaimErrorFile))
            _cClaimErrorFileList = vList
        End Set
    End Property

    Public Overridable Property cClaimErrorFileDeletedList() As ClientList(Of cClaimErrorFile)
        Get
            Return _cClaimErrorFileDeletedList
        End Get
        Set(ByVal vList As ClientList(Of cClaimErrorFile))
            _cClaimErrorFileDeletedList = vList
        End Set
    End Property

    Public Overridable Property cVendorNoticeofChangeList() As ClientList(Of cVendorNoticeofChange)
        Get
            Return _cVendorNoticeofChangeList
        End Get
        Set(ByVal vList As ClientList(Of cVendorNoticeofChange))
            _cVendorNoticeofChangeList = vList
        End Set
    End Property

    Public Overridable Property cVendorNoticeofChangeDeletedList() As ClientList(Of cVendorNoticeofChange)
        Get
            Return _cVendorNoticeofChangeDeletedList
        End Get
        Set(ByVal vList As ClientList(Of cVendorNoticeofChange))
            _cVendorNoticeofChangeDeletedList = vList
        End Set
    End Property

    Public Overridable Property cScannedDocumentList() As ClientList(Of cScannedDocument)
        Get
            Return _cScannedDocumentList
        End Get
        Set(ByVal vList As ClientList(Of cScannedDocument))
            _cScannedDocumentList = vList
        End Set
    End Property

    Public Overridable Property cScannedDocumentDeletedList() As ClientList(Of cScannedDocument)
        Get
            Return _cScannedDocumentDeletedList
        End Get
        Set(ByVal vList As ClientList(Of cScannedDocument))
            _cScannedDocumentDeletedList = vList
        End Set
    End Property

    ''' <summary>
    ''' Returns True as soon as anything in the graph needs saving. It starts from the vendor's own
    ''' isNew or isChanged flags. Then, for each child type, it asks every live child its own
    ''' CheckIfSaveNeeded and treats a non-empty Deleted list as pending work. Once the flag is
    ''' True, every later loop is skipped and each OrElse keeps it True.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Dim lSaveNeeded As Boolean = Me.isNew OrElse Me.isChanged

        ' Children are scanned only while nothing has been found, and the scan stops at the first
        ' child that reports True.
        If lSaveNeeded = False Then
            For Each lObj As cVendorAdjustment In _cVendorAdjustmentList
                lSaveNeeded = lObj.CheckIfSaveNeeded
                If lSaveNeeded = True Then Exit For
            Next
        End If
        ' A pending deletion counts as a change even when every live adjustment reports False.
        lSaveNeeded = lSaveNeeded OrElse _cVendorAdjustmentDeletedList.Count > 0
        If lSaveNeeded = False Then
            For Each lObj As cARF In _cARFList
                lSaveNeeded = lObj.CheckIfSaveNeeded
                If lSaveNeeded = True Then Exit For
            Next
        End If
        ' Worked example: the vendor is unchanged, two adjustments both report False, and one ARF
        ' sits in the Deleted list. The ARF loop runs with no result, this check turns the flag
        ' True, and the remaining three loops never run.
        lSaveNeeded = lSaveNeeded OrElse _cARFDeletedList.Count > 0
        If lSaveNeeded = False Then
            For Each lObj As cClaimErrorFile In _cClaimErrorFileList
                lSaveNeeded = lObj.CheckIfSaveNeeded
                If lSaveNeeded = True Then Exit For
            Next
        End If
        lSaveNeeded = lSaveNeeded OrElse _cClaimErrorFileDeletedList.Count > 0
        If lSaveNeeded = False Then
            For Each lObj As cVendorNoticeofChange In _cVendorNoticeofChangeList
                lSaveNeeded = lObj.CheckIfSaveNeeded
                If lSaveNeeded = True Then Exit For
            Next
        End If
        lSaveNeeded = lSaveNeeded OrElse _cVendorNoticeofChangeDeletedList.Count > 0
        ' Scanned documents answer only from their own flags, because cScannedDocument has no
        ' child lists.
        If lSaveNeeded = False Then
            For Each lObj As cScannedDocument In _cScannedDocumentList
                lSaveNeeded = lObj.CheckIfSaveNeeded
                If lSaveNeeded = True Then Exit For
            Next
        End If
        ' With every list empty and the vendor's flags clear, the result stays False.
        lSaveNeeded = lSaveNeeded OrElse _cScannedDocumentDeletedList.Count > 0

        Return lSaveNeeded
    End Function

    ''' <summary>
    ''' Prunes the graph in place and returns True only when the vendor itself is neither new nor
    ''' changed and all ten lists end up empty. Each live child is first asked to prune itself, and
    ''' it is removed and disposed when it answers True. Deleted-list entries are removed and
    ''' disposed only when they are new. Pruning happens even when the vendor is new or changed, so
    ''' callers get the reduced lists whatever the return value.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean

        Dim lRemoveM As Boolean = Not (Me.isNew OrElse Me.isChanged)
        Dim I As Integer
        I = 0
        ' The index advances only when an item stays, because RemoveAt shifts every later item
        ' down one place. Example: with [A unchanged, B changed, C unchanged], A is removed at
        ' index 0, B is kept and the index moves to 1, then C is removed. The list ends as [B] and
        ' the result is False.
        Do While _cVendorAdjustmentList.Count - 1 >= I
            If _cVendorAdjustmentList.Item(I).RemoveUnchanged() = True Then
                Dim lVendorAdjustment As cVendorAdjustment = _cVendorAdjustmentList.Item(I)
                _cVendorAdjustmentList.RemoveAt(I)
                ' The child is taken out of the list before Dispose, so the list never holds a
                ' disposed item.
                lVendorAdjustment.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        I = 0
        Do While _cVendorAdjustmentDeletedList.Count - 1 >= I
            ' In a Deleted list the test is isNew rather than RemoveUnchanged. A new entry is
            ' dropped, while any other entry stays and makes the result False, so a pending
            ' deletion keeps the vendor from being reported as removable.
            If _cVendorAdjustmentDeletedList.Item(I).isNew Then
                Dim lDeletedVendorAdjustment As cVendorAdjustment = _cVendorAdjustmentDeletedList.Item(I)
                _cVendorAdjustmentDeletedList.RemoveAt(I)
                lDeletedVendorAdjustment.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        ' The same remove-or-advance pattern repeats for each remaining list, in the same order
        ' CheckIfSaveNeeded uses.
        I = 0
        Do While _cARFList.Count - 1 >= I
            If _cARFList.Item(I).RemoveUnchanged() = True Then
                Dim lARF As cARF = _cARFList.Item(I)
                _cARFList.RemoveAt(I)
                lARF.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        I = 0
        Do While _cARFDeletedList.Count - 1 >= I
            If _cARFDeletedList.Item(I).isNew Then
                Dim lDeletedARF As cARF = _cARFDeletedList.Item(I)
                _cARFDeletedList.RemoveAt(I)
                lDeletedARF.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        I = 0
        Do While _cClaimErrorFileList.Count - 1 >= I
            If _cClaimErrorFileList.Item(I).RemoveUnchanged() = True Then
                Dim lClaimErrorFile As cClaimErrorFile = _cClaimErrorFileList.Item(I)
                _cClaimErrorFileList.RemoveAt(I)
                lClaimErrorFile.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        I = 0
        Do While _cClaimErrorFileDeletedList.Count - 1 >= I
            If _cClaimErrorFileDeletedList.Item(I).isNew Then
                Dim lDeletedClaimErrorFile As cClaimErrorFile = _cClaimErrorFileDeletedList.Item(I)
                _cClaimErrorFileDeletedList.RemoveAt(I)
                lDeletedClaimErrorFile.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        I = 0
        Do While _cVendorNoticeofChangeList.Count - 1 >= I
            If _cVendorNoticeofChangeList.Item(I).RemoveUnchanged() = True Then
                Dim lVendorNoticeofChange As cVendorNoticeofChange = _cVendorNoticeofChangeList.Item(I)
                _cVendorNoticeofChangeList.RemoveAt(I)
                lVendorNoticeofChange.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        I = 0
        Do While _cVendorNoticeofChangeDeletedList.Count - 1 >= I
            If _cVendorNoticeofChangeDeletedList.Item(I).isNew Then
                Dim lDeletedVendorNoticeofChange As cVendorNoticeofChange = _cVendorNoticeofChangeDeletedList.Item(I)
                _cVendorNoticeofChangeDeletedList.RemoveAt(I)
                lDeletedVendorNoticeofChange.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        I = 0
        ' cScannedDocument.RemoveUnchanged only reports its flags, so a document is dropped here
        ' whenever it is neither new nor changed.
        Do While _cScannedDocumentList.Count - 1 >= I
            If _cScannedDocumentList.Item(I).RemoveUnchanged() = True Then
                Dim lScannedDocument As cScannedDocument = _cScannedDocumentList.Item(I)
                _cScannedDocumentList.RemoveAt(I)
                lScannedDocument.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop
        I = 0
        Do While _cScannedDocumentDeletedList.Count - 1 >= I
            If _cScannedDocumentDeletedList.Item(I).isNew Then
                Dim lDeletedScannedDocument As cScannedDocument = _cScannedDocumentDeletedList.Item(I)
                _cScannedDocumentDeletedList.RemoveAt(I)
                lDeletedScannedDocument.Dispose()
            Else
                I += 1
                lRemoveM = False
            End If
        Loop

        ' True only if nothing survived in any of the ten lists and the vendor's own flags were
        ' clear.
        Return lRemoveM

    End Function

    ''' <summary>
    ''' Reads each scalar straight from its backing field and writes it into a new vendor through
    ''' that vendor's property setters. It then fills the clone's live lists with each child's
    ''' CloneMe result. The five Deleted lists and FilteredVendorAdj are not copied, so the clone
    ''' starts with them empty.
    ''' </summary>
    Public Overridable Function CloneMe() As cRSRVendor
        Dim lRtn As New cRSRVendor
        lRtn.ID = Me._ID
        lRtn.LA_ID = Me._LA_ID
        lRtn.VOwn_ID = Me._VOwn_ID
        lRtn.Chain_ID = Me._Chain_ID
        lRtn.FFVendorID = Me._FFVendorID
        lRtn.StoreName = Me._StoreName
        lRtn.AliasName = Me._AliasName
        lRtn.RetailCoordinator = Me._RetailCoordinator
        lRtn.RCPhoneAreaCd = Me._RCPhoneAreaCd
        lRtn.RCPhoneNr = Me._RCPhoneNr
        lRtn.FarmerIn = Me._FarmerIn
        lRtn.FMNPIn = Me._FMNPIn
        lRtn.InsertStfpID = Me._InsertStfpID
        lRtn.InsertDt = Me._InsertDt
        lRtn.ModifyStfpID = Me._ModifyStfpID
        lRtn.ModifyDt = Me._ModifyDt
        lRtn.StatusCodeDc = Me._StatusCodeDc
        lRtn.RecordedDt = Me._RecordedDt
        lRtn.PeergroupNumber = Me._PeergroupNumber
        lRtn.HR = Me._HR

        Dim lcVendorAdjustment As cVendorAdjustment
        For Each lcVendorAdjustment In Me._cVendorAdjustmentList
            ' Children are added in their original order, so positions in the clone's list match
            ' those in the original.
            lRtn.cVendorAdjustmentList.Add(lcVendorAdjustment.CloneMe)
        Next

        Dim lcARF As cARF
        For Each lcARF In Me._cARFList
            lRtn.cARFList.Add(lcARF.CloneMe)
        Next

        Dim lcClaimErrorFile As cClaimErrorFile
        For Each lcClaimErrorFile In Me._cClaimErrorFileList
            lRtn.cClaimErrorFileList.Add(lcClaimErrorFile.CloneMe)
        Next

        Dim lcVendorNoticeofChange As cVendorNoticeofChange
        For Each lcVendorNoticeofChange In Me._cVendorNoticeofChangeList
            lRtn.cVendorNoticeofChangeList.Add(lcVendorNoticeofChange.CloneMe)
        Next

        ' Same as the loops above: the clone gets each document's CloneMe result, not the original
        ' instance.
        For Each lcScannedDocument As cScannedDocument In Me._cScannedDocumentList
            lRtn.cScannedDocumentList.Add(lcScannedDocument.CloneMe)
        Next
        Return lRtn
    End Function

#End Region

    ''' <summary>
    ''' This list is not touched by CheckIfSaveNeeded, RemoveUnchanged or CloneMe, and unlike the
    ''' other properties it is not Overridable. It holds only what callers assign or add.
    ''' </summary>
    Private _filteredVendorAdj As New ClientList(Of cVendorAdjustment)
    Public Property FilteredVendorAdj() As ClientList(Of cVendorAdjustment)
        Get
            Return _filteredVendorAdj
        End Get
        Set(ByVal value As ClientList(Of cVendorAdjustment))
            _filteredVendorAdj = value
        End Set
    End Property

End Class
