' Holds one vendor educational-buy record with two child collections, transactions and checklist
' items, each paired with a list of children removed from it. The three-argument constructor keys
' and stamps a new record and seeds one checklist item per supplied code; the parameterless
' constructor leaves every field at its default. CheckIfSaveNeeded and RemoveUnchanged call the
' same-named methods on each live child and also inspect the removed lists, so a change anywhere
' in the tree surfaces at this level. CloneMe copies the live children but not the removed ones.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Process
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface
Imports System.ComponentModel

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorEducationalBuy
    Inherits cWICBusinessObject
    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _RecordedDt As Date
    Private _Comments As String
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date

    ''' <summary>
    ''' Live transaction children; any entry in the companion deleted list below makes
    ''' CheckIfSaveNeeded return True even when every live item is unchanged.
    ''' </summary>
    Private _cEducationalBuyTransactionList As New ClientList(Of cEducationalBuyTransaction)
    Private _cEducationalBuyTransactionDeletedList As New ClientList(Of cEducationalBuyTransaction)
    Private _cEducationalBuyChecklistList As New ClientList(Of cEducationalBuyChecklist)
    Private _cEducationalBuyChecklistDeletedList As New ClientList(Of cEducationalBuyChecklist)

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

    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid)
            _Vend_ID = value
        End Set
    End Property

    Public Overridable Property RecordedDt() As Date
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As Date)
            _RecordedDt = value
        End Set
    End Property

    Public Overridable Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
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

    Public Overridable Property cEducationalBuyTransactionList() As ClientList(Of cEducationalBuyTransaction)
        Get
            Return _cEducationalBuyTransactionList
        End Get
        Set(ByVal value As ClientList(Of cEducationalBuyTransaction))
            _cEducationalBuyTransactionList = value
        End Set
    End Property

    Public Overridable Property cEducationalBuyTransactionDeletedList() As ClientList(Of cEducationalBuyTransaction)
        Get
            Return _cEducationalBuyTransactionDeletedList
        End Get
        Set(ByVal value As ClientList(Of cEducationalBuyTransaction))
            _cEducationalBuyTransactionDeletedList = value
        End Set
    End Property

    Public Overridable Property cEducationalBuyChecklistList() As ClientList(Of cEducationalBuyChecklist)
        Get
            Return _cEducationalBuyChecklistList
        End Get
        Set(ByVal value As ClientList(Of cEducationalBuyChecklist))
            _cEducationalBuyChecklistList = value
        End Set
    End Property

    Public Overridable Property cEducationalBuyChecklistDeletedList() As ClientList(Of cEducationalBuyChecklist)
        Get
            Return _cEducationalBuyChecklistDeletedList
        End Get
        Set(ByVal value As ClientList(Of cEducationalBuyChecklist))
            _cEducationalBuyChecklistDeletedList = value
        End Set
    End Property


    ''' <summary>
    ''' Checks in order: this object's isNew or isChanged, each live transaction, any deleted
    ''' transaction, each live checklist item, then any deleted checklist item. Once the result is
    ''' True, the later child loops are skipped because they sit behind If Not blnResult.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Dim blnResult As Boolean = isNew OrElse isChanged
        If Not blnResult Then
            For Each mycEducationalBuyTransaction As cEducationalBuyTransaction In _cEducationalBuyTransactionList
                blnResult = mycEducationalBuyTransaction.CheckIfSaveNeeded
                If blnResult Then
                    Exit For
                End If
            Next
        End If
        ' A non-empty deleted list counts as a pending change even when no live child needs
        ' saving, so a removal alone is enough to require a save.
        blnResult = blnResult OrElse _cEducationalBuyTransactionDeletedList.Count > 0

        If Not blnResult Then
            For Each mycEducationalBuyChecklist As cEducationalBuyChecklist In _cEducationalBuyChecklistList
                blnResult = mycEducationalBuyChecklist.CheckIfSaveNeeded
                If blnResult Then
                    Exit For
                End If
            Next
        End If
        blnResult = blnResult OrElse _cEducationalBuyChecklistDeletedList.Count > 0

        Return blnResult
    End Function

    ''' <summary>
    ''' Prunes the tree in place and returns True only when this object is neither new nor changed
    ''' and all four lists end up empty. Live children are dropped when their own RemoveUnchanged
    ''' returns True; deleted-list entries are dropped when isNew is set, and any entry kept forces
    ''' False.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Dim blnResult As Boolean = Not (isNew OrElse isChanged)

        Dim intCount As Integer = 0
        ' The index advances only when an item is kept, because RemoveAt shifts later items down.
        ' With unchanged A then changed B, A is removed at index 0 and B moves to 0. B is kept,
        ' the index becomes 1, and the loop ends with the result False.
        While intCount <= (_cEducationalBuyTransactionList.Count - 1)
            If _cEducationalBuyTransactionList(intCount).RemoveUnchanged Then
                _cEducationalBuyTransactionList.RemoveAt(intCount)
            Else
                intCount += 1
                blnResult = False     'If one item is not removed then there are changes down the chain
            End If
        End While

        intCount = 0
        While intCount <= (_cEducationalBuyTransactionDeletedList.Count - 1)
            If _cEducationalBuyTransactionDeletedList(intCount).isNew Then
                _cEducationalBuyTransactionDeletedList.RemoveAt(intCount)
            Else
                intCount += 1
                blnResult = False     'If one item is not removed then there are changes down the chain
            End If
        End While

        intCount = 0
        While intCount <= (_cEducationalBuyChecklistList.Count - 1)
            If _cEducationalBuyChecklistList(intCount).RemoveUnchanged Then
                _cEducationalBuyChecklistList.RemoveAt(intCount)
            Else
                intCount += 1
                blnResult = False     'If one item is not removed then there are changes down the chain
            End If
        End While

        intCount = 0
        While intCount <= (_cEducationalBuyChecklistDeletedList.Count - 1)
            If _cEducationalBuyChecklistDeletedList(intCount).isNew Then
                _cEducationalBuyChecklistDeletedList.RemoveAt(intCount)
            Else
                intCount += 1
                blnResult = False     'If one item is not removed then there are changes down the chain
            End If
        End While

        Return blnResult
    End Function

    ''' <summary>
    ''' Clones each live child through its own CloneMe, so edits to the copy's children leave this
    ''' object's untouched; the two deleted lists are not copied and start empty in the clone.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorEducationalBuy
        Dim myObj As New cVendorEducationalBuy

        myObj.ID = _ID
        myObj.Vend_ID = _Vend_ID
        myObj.RecordedDt = _RecordedDt
        myObj.Comments = _Comments
        myObj.InsertStfpID = _InsertStfpID
        myObj.InsertDt = _InsertDt
        myObj.ModifyStfpID = _ModifyStfpID
        myObj.ModifyDt = _ModifyDt


        For Each cEducationalBuyTransaction As cEducationalBuyTransaction In _cEducationalBuyTransactionList
            myObj.cEducationalBuyTransactionList.Add(cEducationalBuyTransaction.CloneMe)
        Next

        For Each cEducationalBuyChecklist As cEducationalBuyChecklist In _cEducationalBuyChecklistList
            myObj.cEducationalBuyChecklistList.Add(cEducationalBuyChecklist.CloneMe)
        Next

        Return myObj
    End Function

    ''' <summary>
    ''' With isNew False nothing is set. SetKey must run before SetDefaultValues, because each
    ''' seeded checklist item is built with ID as its parent key and would otherwise receive
    ''' Guid.Empty.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal checklist As ClientList(Of cCode))
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SetDefaultValues(parentGuid, checklist)
        End If
    End Sub

    ''' <summary>
    ''' The setter uses Date.Parse, so text that cannot be parsed throws and RecordedDt keeps its
    ''' old value.
    ''' </summary>
    Public Property DisplayDate() As String
        Get
            Return RecordedDt().ToString("MM/dd/yyyy")
        End Get
        Set(ByVal Value As String)
            RecordedDt = Date.Parse(Value)
        End Set
    End Property

    ''' <summary>
    ''' Links the record to its vendor and dates it now. It then adds one new checklist item per
    ''' code, each keyed to this record's ID. An empty code list adds none, and a checklist of
    ''' Nothing makes the For Each throw. The items are then sorted ascending on SortOrder through
    ''' SortList.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal checklist As ClientList(Of cCode))
        Vend_ID = parentGuid
        RecordedDt = Date.Now
        For Each cCode As cCode In checklist
            cEducationalBuyChecklistList.Add(New cEducationalBuyChecklist(True, ID, cCode))
        Next
        cEducationalBuyChecklistList.SortList("SortOrder", ListSortDirection.Ascending)
    End Sub

    Private Sub SetKey()
        ID = System.Guid.NewGuid()
    End Sub
    ''' <summary>
    ''' Both stamp helpers take the local clock through Now and fill the staff ID slot with a newly
    ''' generated Guid.
    ''' </summary>
    Private Sub SetInsertStamps()
        InsertStfpID = System.Guid.NewGuid()
        InsertDt = Now
    End Sub
    Private Sub SetModifyStamps()
        ModifyDt = Now
        ModifyStfpID = System.Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' Adds no results, so this record contributes no errors of its own to a validation run.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)

    End Sub

End Class
