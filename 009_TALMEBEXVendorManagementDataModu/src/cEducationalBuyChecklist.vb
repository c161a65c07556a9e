' Models one item of an educational-buy checklist, linking a code to a yes/no flag under its
' parent through EdBuy_ID. The isNew constructor assigns a key and insert stamps, sets the parent
' link, defaults the flag to False and pulls the code, label and ordering from a lookup entry
' through SetCodeValues. The save helpers mirror each other on the inherited isNew and isChanged
' flags. CloneMe carries only the six stored fields, so DisplayName comes back empty and SortOrder
' zero on the copy.
Imports System
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.CodeController.Interface.BusinessEntities


<Serializable()> _
<HasSelfValidation()> _
Public Class cEducationalBuyChecklist
    Inherits cWICBusinessObject


#Region "Properties"
    Private _ID As Guid
    Private _EdBuy_ID As Guid
    Private _ChecklistCd As String
    Private _ChecklistIn As Nullable(Of Boolean)
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    Public Overridable Property EdBuy_ID() As Guid
        Get
            Return _EdBuy_ID
        End Get
        Set(ByVal Value As Guid)
            _EdBuy_ID = Value
        End Set
    End Property

    Public Overridable Property ChecklistCd() As String
        Get
            Return _ChecklistCd
        End Get
        Set(ByVal Value As String)
            _ChecklistCd = Value
        End Set
    End Property

    Public Overridable Property ChecklistIn() As Nullable(Of Boolean)
        Get
            Return _ChecklistIn
        End Get
        Set(ByVal Value As Nullable(Of Boolean))
            _ChecklistIn = Value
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

    Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As DateTime)
            _InsertDt = Value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return (Me.isNew OrElse Me.isChanged)
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    Public Overridable Function CloneMe() As cEducationalBuyChecklist
        Return New cEducationalBuyChecklist() With {.ID = _ID, _
            .EdBuy_ID = _EdBuy_ID, _
            .ChecklistCd = _ChecklistCd, _
            .ChecklistIn = _ChecklistIn, _
            .InsertStfpID = _InsertStfpID, _
            .InsertDt = _InsertDt}
    End Function

#End Region

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A False isNew leaves every field at its default and ignores both arguments. A True isNew
    ''' with a Nothing code fails inside SetCodeValues, after ID and the stamps have been set.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal code As cCode)

        If isNew Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetDefaultValues(parentGuid, code)
        End If

    End Sub
    Private _displayName As String = String.Empty
    Public Property DisplayName() As String
        Get
            Return _displayName
        End Get
        Set(value As String)
            _displayName = value
        End Set
    End Property

    ''' <summary>
    ''' Overwrites ChecklistCd, DisplayName and SortOrder in that order. A DisplaySeqNr beyond the
    ''' Short range makes Convert.ToInt16 throw OverflowException after the first two are already
    ''' changed.
    ''' </summary>
    Public Sub SetCodeValues(ByVal code As cCode)
        Me.ChecklistCd = code.AssignedCd
        Me.DisplayName = code.LongDc
        Me.SortOrder = Convert.ToInt16(code.DisplaySeqNr)
    End Sub


    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal code As cCode)
        Me.EdBuy_ID = parentGuid
        ' Starting the flag at False rather than Nothing means a fresh item is saved as not
        ' checked.
        Me.ChecklistIn = New Nullable(Of Boolean)(False)
        SetCodeValues(code)
    End Sub

    Private _sortOrder As Short
    Public Property SortOrder() As Short
        Get
            Return _sortOrder
        End Get
        Set(value As Short)
            _sortOrder = value
        End Set
    End Property

    Private Sub SetKey()
        ID = System.Guid.NewGuid()
    End Sub

    ''' <summary>
    ''' The staff field is filled with a new random Guid and the date with the local time from
    ''' Now().
    ''' </summary>
    Private Sub SetInsertStamps()
        InsertStfpID = System.Guid.NewGuid()
        InsertDt = Now()
    End Sub

End Class
