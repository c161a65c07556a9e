' Holds one action recorded against a vendor feedback record. It is keyed by its own Guid and
' linked to the parent record through VFeed_ID. The isNew constructor fills the key, the insert
' stamps and the parent link, while the parameterless constructor leaves every field at its type
' default. StartDt and ExpectedEndDt are plain DateTime values in which Date.MinValue means unset,
' and their Display properties translate that to and from Nothing. Validate is reached through the
' Enterprise Library self-validation attributes and reads those Display properties, while the
' helper methods read the base class change flags or copy fields.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.VendorManagement.Controller.Interface.BusinessEntities
Imports System.Collections.Generic


<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorFeedbackAction
  Inherits cWICBusinessObject

#Region "Constructor"
  ''' <summary>
  ''' With isNew False nothing is set, so the key, the stamps and VFeed_ID stay at Guid.Empty and
  ''' Date.MinValue until something assigns them.
  ''' </summary>
  Sub New(ByVal isNew As Boolean, ByVal parentGuid As System.Guid)
    If isNew Then
      SetKey() 'generally will be overridden by a NHibernate-set ID
      Me.SetInsertStamps() 'generally should be overridden by NHibernate insert columns
      SetDefaultValues(parentGuid)
    End If
  End Sub

#Region "Preset default values"
  Private Sub SetDefaultValues(ByVal parentGuid As System.Guid)

    ' parentGuid is stored as given, so a Guid.Empty parent passes straight through.
    Me.VFeed_ID = parentGuid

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

#End Region

#Region "ExpectedEndDt DateTime Property For Display"
  ''' <summary>
  ''' Setting Nothing stores Date.MinValue, and reading MinValue returns Nothing, so an unset date
  ''' round-trips. A real date equal to Date.MinValue cannot be told apart from unset.
  ''' </summary>
  Public Property ExpectedEndDtDisplay() As System.Nullable(Of System.DateTime)
    Get
      If Me.ExpectedEndDt.Equals(Date.MinValue) Then
        Return Nothing
      Else
        Return Convert.ToDateTime(Me.ExpectedEndDt)
      End If
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
      If Value.HasValue Then
        'The Converts below are for the nullable types to convert back to DateTime
        Me.ExpectedEndDt = Convert.ToDateTime(Value)
      Else
        Me.ExpectedEndDt = Date.MinValue 'If NULL (nothing) on webpage, which returns not having a value, set as Nothing in the DB.    
      End If
    End Set
  End Property
#End Region

#Region "Reference FollowupDate DateTime Property For Display"
  ''' <summary>
  ''' Setting a date also sets TicklerIn to True, but clearing the date to Nothing leaves TicklerIn
  ''' as it was. Assigning RefFSDt directly skips the TicklerIn change.
  ''' </summary>
  Public Property RefFSDtDisplay() As System.Nullable(Of System.DateTime)
    Get
      Return RefFSDt
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
      RefFSDt = Value
      If Value.HasValue Then
        Me.TicklerIn = True
      End If
    End Set
  End Property
#End Region

#Region "Start Date DateTime Property For Display"
  ''' <summary>
  ''' Uses the same MinValue-to-Nothing mapping as ExpectedEndDtDisplay, applied to StartDt.
  ''' </summary>
  Public Property StartDtDisplay() As System.Nullable(Of System.DateTime)
    Get
      If Me.StartDt.Equals(Date.MinValue) Then
        Return Nothing
      Else
        Return Convert.ToDateTime(Me.StartDt)
      End If
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
      If Value.HasValue Then
        'The Converts below are for the nullable types to convert back to DateTime
        Me.StartDt = Convert.ToDateTime(Value)
      Else
        Me.StartDt = Date.MinValue 'If NULL (nothing) on webpage, which returns not having a value, set as Nothing in the DB.    
      End If
    End Set
  End Property
#End Region

#Region "Validate Entity"
  ''' <summary>
  ''' Adds one result for each failed rule instead of stopping at the first, so an empty record
  ''' yields three results: missing start date, missing expected end date and missing action type.
  ''' Code 9001 is used for each missing value and 9022 for each date-order failure, and the item
  ''' list names the fields involved.
  ''' </summary>
  <SelfValidation()> _
  Public Overloads Sub Validate(ByVal results As ValidationResults)
    If Me.StartDtDisplay.HasValue = False Then
      Dim item As New List(Of String)
      item.Add("Start Date")
      results.AddResult(New WICValidationResult(item, "9001", Me, "Start Date", Nothing, Nothing))
    End If
    If Me.ExpectedEndDtDisplay.HasValue = False Then
      Dim item As New List(Of String)
      item.Add("Expected End Date")
      results.AddResult(New WICValidationResult(item, "9001", Me, "Expected End Date", Nothing, Nothing))
    End If
    ' Compares full DateTime values with the time included. A start at 14:00 and an expected end
    ' at 09:00 on the same day fails here, while equal values pass.
    If Me.StartDtDisplay.HasValue Then
      If Me.ExpectedEndDtDisplay.HasValue Then
        If Me.StartDt > Me.ExpectedEndDt Then
          Dim item As New List(Of String)
          item.Add("Expected End Date")
          item.Add("Start Date")
          results.AddResult(New WICValidationResult(item, "9022", Me, "Expected End Date", Nothing, Nothing))
        End If
      End If
    End If
    ' Unlike the check above, this compares only calendar dates, so a start at 14:00 and an actual
    ' end at 09:00 on the same day passes.
    If Me.StartDtDisplay.HasValue Then
      If Me.ActualEndDt.HasValue Then
        If Me.StartDt.Date > Me.ActualEndDt.Value.Date Then
          Dim item As New List(Of String)
          item.Add("Actual End Date")
          item.Add("Start Date")
          results.AddResult(New WICValidationResult(item, "9022", Me, "Actual End Date", Nothing, Nothing))
        End If
      End If
    End If
    ' Trim makes a code of only spaces count as missing, and OrElse keeps Trim from running on
    ' Nothing.
    If (Me.ActionCd Is Nothing OrElse Me.ActionCd.Trim.Length = 0) Then
      Dim item As New List(Of String)
      item.Add("Action Type")
      results.AddResult(New WICValidationResult(item, "9001", Me, "Action Type", Nothing, Nothing))
    End If
  End Sub
#End Region

#Region "Constructor"
  ''' <summary>
  ''' Sets no key and no stamps, so a copy built by CloneMe starts with every field at its type
  ''' default.
  ''' </summary>
  Sub New()
    MyBase.New()
  End Sub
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
  Private _VFeed_ID As System.Guid
  Public Overridable Property VFeed_ID() As System.Guid
    Get
      Return _VFeed_ID
    End Get
    Set(ByVal Value As System.Guid)
      _VFeed_ID = Value
    End Set
  End Property
#End Region

#Region "Attributes"
  ''' <summary>
  ''' Date.MinValue here means no start date, and both StartDtDisplay and Validate depend on that.
  ''' </summary>
  Private _StartDt As System.DateTime
  Public Overridable Property StartDt() As System.DateTime
    Get
      Return _StartDt
    End Get
    Set(ByVal Value As System.DateTime)
      _StartDt = Value
    End Set
  End Property

  Private _ExpectedEndDt As System.DateTime
  Public Overridable Property ExpectedEndDt() As System.DateTime
    Get
      Return _ExpectedEndDt
    End Get
    Set(ByVal Value As System.DateTime)
      _ExpectedEndDt = Value
    End Set
  End Property

  ''' <summary>
  ''' A true nullable, so unlike StartDt and ExpectedEndDt it needs no MinValue marker.
  ''' </summary>
  Private _ActualEndDt As System.Nullable(Of System.DateTime)
  Public Overridable Property ActualEndDt() As System.Nullable(Of System.DateTime)
    Get
      Return _ActualEndDt
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
      _ActualEndDt = Value
    End Set
  End Property

  Private _ActionCd As String
  Public Overridable Property ActionCd() As String
    Get
      Return _ActionCd
    End Get
    Set(ByVal Value As String)
      _ActionCd = Value
    End Set
  End Property

  Private _RefFSDt As System.Nullable(Of System.DateTime)
  Public Overridable Property RefFSDt() As System.Nullable(Of System.DateTime)
    Get
      Return _RefFSDt
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
      _RefFSDt = Value
    End Set
  End Property

  ''' <summary>
  ''' Within this class only RefFSDtDisplay sets this, and only ever to True.
  ''' </summary>
  Private _TicklerIn As System.Boolean
  Public Overridable Property TicklerIn() As System.Boolean
    Get
      Return _TicklerIn
    End Get
    Set(ByVal Value As System.Boolean)
      _TicklerIn = Value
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

#Region "Sanctions"
  ''' <summary>
  ''' Whether the action carries sanctions; Nothing when not answered.
  ''' </summary>
  Private _SASanctionsIn As System.Nullable(Of System.Boolean)
  Public Overridable Property SASanctionsIn() As System.Nullable(Of System.Boolean)
    Get
      Return _SASanctionsIn
    End Get
    Set(ByVal Value As System.Nullable(Of System.Boolean))
      _SASanctionsIn = Value
    End Set
  End Property

#End Region

#Region "Helper methods"
  ''' <summary>
  ''' True when the base class marks the object as new or changed.
  ''' </summary>
  Public Overridable Function CheckIfSaveNeeded() As Boolean
    Return MyBase.isNew OrElse MyBase.isChanged
  End Function

  ''' <summary>
  ''' The exact negation of CheckIfSaveNeeded: True only for objects that are neither new nor
  ''' changed.
  ''' </summary>
  Public Overridable Function RemoveUnchanged() As Boolean
    Return Not (MyBase.isNew OrElse MyBase.isChanged)
  End Function

  ''' <summary>
  ''' Copies every stored field through the plain properties, ID included, so the copy has the same
  ''' key as the source. TicklerIn is copied as stored and is not derived again from RefFSDt.
  ''' </summary>
  Public Overridable Function CloneMe() As cVendorFeedbackAction
    Dim _destObj As New cVendorFeedbackAction
    _destObj.ID = Me._ID   'should match the one we're duping
    _destObj.VFeed_ID = Me._VFeed_ID
    _destObj.StartDt = Me._StartDt
    _destObj.ExpectedEndDt = Me._ExpectedEndDt
    _destObj.ActualEndDt = Me._ActualEndDt
    _destObj.ActionCd = Me._ActionCd
    _destObj.RefFSDt = Me._RefFSDt
    _destObj.TicklerIn = Me._TicklerIn
    _destObj.InsertStfpID = Me._InsertStfpID
    _destObj.InsertDt = Me._InsertDt
    _destObj.SASanctionsIn = Me._SASanctionsIn
    Return _destObj
  End Function
#End Region

End Class
