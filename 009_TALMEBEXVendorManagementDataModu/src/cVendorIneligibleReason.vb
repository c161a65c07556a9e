' Holds one ineligibility reason for the parent identified by VApp_ID, filled from a code entry.
' The three-argument constructor creates the key and insert stamps and then calls SetCodeValues.
' SetCodeValues copies the code's assigned code, long description and sequence number into
' IneligibleReasonCd, DisplayName and SortOrder. IsTrue reduces the nullable ChecklistIn flag to a
' plain Boolean, the save helpers read the base class change flags, and CloneMe copies the stored
' fields.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.VendorManagement.Controller.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorIneligibleReason
  Inherits cWICBusinessObject

#Region "Constructor"
  Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' With isNew False the code is ignored and nothing is set. With isNew True, a Nothing code fails
  ''' inside SetCodeValues as soon as its members are read.
  ''' </summary>
  Sub New(ByVal isNew As Boolean, ByVal parentGuid As System.Guid, ByVal code As TALMEBEX.CodeController.Interface.BusinessEntities.cCode)
    If isNew Then
      SetKey() 'generally will be overridden by a NHibernate-set ID
      Me.SetInsertStamps() 'generally should be overridden by NHibernate insert columns
      SetDefaultValues(parentGuid, code)
    End If
  End Sub
#End Region

#Region "Temporary Properties for the display names"
  ''' <summary>
  ''' Starts as String.Empty rather than Nothing, so a reason built with the parameterless
  ''' constructor still has a name that can be shown.
  ''' </summary>
  Private _displayName As String = String.Empty
  Public Property DisplayName() As String
    Get
      Return _displayName
    End Get
    Set(ByVal Value As String)
      _displayName = Value
    End Set
  End Property

  ''' <summary>
  ''' Nothing and False both give False; only a stored True gives True.
  ''' </summary>
  Public ReadOnly Property IsTrue() As Boolean
    Get
      Return Me.ChecklistIn.HasValue AndAlso Convert.ToBoolean(Me.ChecklistIn)
    End Get
  End Property
#End Region


#Region "Methods to Set the default values--can be overridden in service class as needed"
  ''' <summary>
  ''' Public, so callers can apply a code again later. It overwrites IneligibleReasonCd, DisplayName
  ''' and SortOrder but leaves VApp_ID and ChecklistIn alone. Convert.ToInt16 throws if the sequence
  ''' number does not fit in an Int16.
  ''' </summary>
  Public Sub SetCodeValues(ByVal code As TALMEBEX.CodeController.Interface.BusinessEntities.cCode)
    Me.IneligibleReasonCd = code.AssignedCd
    Me.DisplayName = code.LongDc
    Me.SortOrder = Convert.ToInt16(code.DisplaySeqNr)
  End Sub

  Private Sub SetDefaultValues(ByVal parentGuid As System.Guid, ByVal code As TALMEBEX.CodeController.Interface.BusinessEntities.cCode)
    Me.VApp_ID = parentGuid
    SetCodeValues(code)
  End Sub
#End Region

#Region "Create new primary key"
  Private Sub SetKey()
    Me.ID = System.Guid.NewGuid
  End Sub
#End Region

#Region "Set the insert stamps"
  Private Sub SetInsertStamps()
    Me.InsertStfpID = System.Guid.NewGuid 'generally should be overridden by NHibernate insert columns
    Me.InsertDt = Now 'generally should be overridden by NHibernate insert columns
  End Sub
#End Region

#Region "Sort Order"
  ''' <summary>
  ''' Filled only from the code's sequence number, so the parameterless constructor leaves it at 0.
  ''' </summary>
  Private _sortOrder As Int16
  Public Property SortOrder() As Int16
    Get
      Return _sortOrder
    End Get
    Set(ByVal Value As Int16)
      _sortOrder = Value
    End Set
  End Property
#End Region

#Region "Primary Key"
  Private _ID As System.Guid
  Public Overridable Property ID() As System.Guid
    Get
      Return _ID
    End Get
    Set(ByVal Value As System.Guid)
      _ID = Value
    End Set
  End Property
#End Region

#Region "Foreign Key"
  Private _VApp_ID As System.Guid
  Public Overridable Property VApp_ID() As System.Guid
    Get
      Return _VApp_ID
    End Get
    Set(ByVal Value As System.Guid)
      _VApp_ID = Value
    End Set
  End Property
#End Region

#Region "Attributes"
  Private _IneligibleReasonCd As String
  Public Overridable Property IneligibleReasonCd() As String
    Get
      Return _IneligibleReasonCd
    End Get
    Set(ByVal Value As String)
      _IneligibleReasonCd = Value
    End Set
  End Property

  ''' <summary>
  ''' Holds Nothing, True or False, and IsTrue reduces these three states to two.
  ''' </summary>
  Private _ChecklistIn As System.Nullable(Of System.Boolean)
  Public Overridable Property ChecklistIn() As System.Nullable(Of System.Boolean)
    Get
      Return _ChecklistIn
    End Get
    Set(ByVal Value As System.Nullable(Of System.Boolean))
      _ChecklistIn = Value
    End Set
  End Property

#End Region

#Region "Insert Stamps"
  Private _InsertStfpID As System.Guid
  Public Overridable Property InsertStfpID() As System.Guid
    Get
      Return _InsertStfpID
    End Get
    Set(ByVal Value As System.Guid)
      _InsertStfpID = Value
    End Set
  End Property

  Private _InsertDt As System.DateTime
  Public Overridable Property InsertDt() As System.DateTime
    Get
      Return _InsertDt
    End Get
    Set(ByVal Value As System.DateTime)
      _InsertDt = Value
    End Set
  End Property
#End Region

#Region "Modify Stamps"
  Private _ModifyStfpID As System.Guid
  Public Overridable Property ModifyStfpID() As System.Guid
    Get
      Return _ModifyStfpID
    End Get
    Set(ByVal Value As System.Guid)
      _ModifyStfpID = Value
    End Set
  End Property

  Private _ModifyDt As System.DateTime
  Public Overridable Property ModifyDt() As System.DateTime
    Get
      Return _ModifyDt
    End Get
    Set(ByVal Value As System.DateTime)
      _ModifyDt = Value
    End Set
  End Property

#End Region

#Region "Helper methods"
  ''' <summary>
  ''' True when the base class marks the object as new or changed; RemoveUnchanged returns the
  ''' opposite.
  ''' </summary>
  Public Overridable Function CheckIfSaveNeeded() As Boolean
    Return MyBase.isNew OrElse MyBase.isChanged
  End Function

  Public Overridable Function RemoveUnchanged() As Boolean
    Return Not (MyBase.isNew OrElse MyBase.isChanged)
  End Function

  ''' <summary>
  ''' Copies ID, the parent link, the reason code, the checklist flag and both pairs of stamps.
  ''' DisplayName and SortOrder are not copied, so the copy has String.Empty and 0 until
  ''' SetCodeValues is called on it.
  ''' </summary>
  Public Overridable Function CloneMe() As cVendorIneligibleReason
    Dim _destObj As New cVendorIneligibleReason
    _destObj.ID = Me._ID   'should match the one we're duping
    _destObj.VApp_ID = Me._VApp_ID
    _destObj.IneligibleReasonCd = Me._IneligibleReasonCd
    _destObj.ChecklistIn = Me._ChecklistIn
    _destObj.InsertStfpID = Me._InsertStfpID
    _destObj.InsertDt = Me._InsertDt
    _destObj.ModifyStfpID = Me._ModifyStfpID
    _destObj.ModifyDt = Me._ModifyDt
    Return _destObj
  End Function
#End Region


End Class
