' Holds one violation recorded against a vendor feedback record. It is linked to the parent
' through VFeed_ID and to a violation type through VVio_ID. Three Display properties convert
' stored values, and each uses its own empty marker: Date.MinValue for ViolationDt, Nothing for
' PtsEndDt and zero for SanctionPts. Validate and IsInCurrentFederalFiscalYear both read
' ViolationDtDisplay, so both treat a MinValue date as missing. The isNew constructor fills the
' key, the insert stamps and the parent link, and CloneMe copies the stored fields one by one.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.VendorManagement.Controller.Interface.BusinessEntities
Imports System.Collections.Generic

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorFeedbackViolation
  Inherits cWICBusinessObject

#Region "Constructor"
  ''' <summary>
  ''' With isNew False nothing is set, which leaves Guid.Empty and Date.MinValue in place.
  ''' </summary>
  Sub New(ByVal isNew As Boolean, ByVal parentGuid As System.Guid)
    If isNew Then
      SetKey() 'generally will be overridden by a NHibernate-set ID
      Me.SetInsertStamps() 'generally should be overridden by NHibernate insert columns
      SetDefaultValues(parentGuid)
    End If
  End Sub

  ''' <summary>
  ''' Builds a window from 1 October of last year to 1 October of this year, then moves it forward
  ''' one year once the current time is past 1 October. On 15 November of year Y the window is 1
  ''' October Y up to 1 October Y+1, and on 1 March of year Y it is 1 October Y-1 up to 1 October Y.
  ''' </summary>
  Public Function IsInCurrentFederalFiscalYear() As Boolean
    ' Date.MaxValue is never below the end of the window, so a missing violation date yields
    ' False.
    Dim violationFedFiscYr As DateTime = Date.MaxValue
    If Me.ViolationDtDisplay.HasValue Then
      violationFedFiscYr = MyConvert.Nullable(Of DateTime)(Me.ViolationDtDisplay)
    End If
    Dim _beginFedFiscYear As New Date(Date.Now.Year - 1, 10, 1)
    Dim _endFedFiscYear As New Date(Date.Now.Year, 10, 1)
    ' The comparison is strictly greater than, so any moment after midnight on 1 October moves the
    ' window, and only midnight exactly keeps the old one.
    If Date.Now > _endFedFiscYear Then
      _beginFedFiscYear = _beginFedFiscYear.AddYears(1)
      _endFedFiscYear = _endFedFiscYear.AddYears(1)
    End If
    ' The start bound is inclusive and the end bound exclusive, and time of day counts. A
    ' violation stamped exactly midnight on 1 October falls inside the window that starts then.
    If violationFedFiscYr >= _beginFedFiscYear AndAlso violationFedFiscYr < _endFedFiscYear Then
      Return True
    Else
      Return False
    End If
  End Function

#Region "Preset default values"
  Private Sub SetDefaultValues(ByVal parentGuid As System.Guid)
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

#Region "PointsEndDt DateTime Property For Display"
  ''' <summary>
  ''' The getter returns PtsEndDt unchanged. The setter treats Date.MinValue the same as Nothing and
  ''' stores Nothing for both.
  ''' </summary>
  Public Property PtsEndDtDisplay() As System.Nullable(Of System.DateTime)
    Get
      Return PtsEndDt
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      If value.HasValue AndAlso Convert.ToDateTime(value).Equals(Date.MinValue) = False Then
        PtsEndDt = Convert.ToDateTime(value)
      Else
        PtsEndDt = Nothing 'If NULL (nothing) on webpage, which returns not having a value, set as Nothing in the DB.    
      End If
    End Set
  End Property
#End Region

#Region "SanctionPts Property For Display"
  ''' <summary>
  ''' Zero and negative point counts read as Nothing. The setter stores 0 for Nothing or for any
  ''' value below 1, so setting -3 and reading it back gives Nothing.
  ''' </summary>
  Public Property SanctionPtsDisplay() As System.Nullable(Of Int16)
    Get
      If SanctionPts < 1 Then
        Return Nothing
      Else
        Return Convert.ToInt16(SanctionPts)
      End If
    End Get
    Set(ByVal value As System.Nullable(Of Int16))
      If value.HasValue AndAlso Convert.ToInt16(value) >= 1 Then
        SanctionPts = Convert.ToInt16(value)
      Else
        SanctionPts = 0 'If NULL (nothing) on webpage, which returns not having a value, set as Nothing in the DB.    
      End If
    End Set
  End Property
#End Region

#Region "ViolationDt DateTime Property For Display"
  ''' <summary>
  ''' Date.MinValue in ViolationDt stands for no date. This property maps it to Nothing and stores
  ''' MinValue when Nothing is set.
  ''' </summary>
  Public Property ViolationDtDisplay() As System.Nullable(Of System.DateTime)
    Get
      If Me.ViolationDt.Equals(Date.MinValue) Then
        Return Nothing
      Else
        Return ViolationDt
      End If
    End Get
    Set(ByVal value As System.Nullable(Of System.DateTime))
      'The Converts below are for the nullable types to convert back to DateTime
      If value.HasValue Then
        ViolationDt = Convert.ToDateTime(value)
      Else
        ViolationDt = Date.MinValue 'If NULL (nothing) on webpage, which returns not having a value, set as Nothing in the DB.    
      End If
    End Set
  End Property
#End Region

#Region "Validate Entity"
  ''' <summary>
  ''' Collects every failure instead of stopping early. It adds 9001 for a missing violation date or
  ''' violation type, and 9022 when the violation date is after the points end date.
  ''' </summary>
  <SelfValidation()> _
  Public Overloads Sub Validate(ByVal results As ValidationResults)
    If Me.ViolationDtDisplay.HasValue = False Then
      Dim item As New List(Of String)
      item.Add("Violation Date")
      results.AddResult(New WICValidationResult(item, "9001", Me, "Violation Date", Nothing, Nothing))
    End If
    ' Guid.Empty counts as unset, and neither constructor assigns VVio_ID, so it stays empty until
    ' a caller sets it.
    If Me.VVio_ID.Equals(Guid.Empty) Then
      Dim item As New List(Of String)
      item.Add("Violation Type")
      results.AddResult(New WICValidationResult(item, "9001", Me, "Violation Type", Nothing, Nothing))
    End If
    If Me.ViolationDtDisplay.HasValue Then
      If PtsEndDtDisplay.HasValue Then
        ' Time of day counts and equal values pass, so a violation at 15:00 with a points end at
        ' 00:00 on the same day fails.
        If Me.ViolationDt > Convert.ToDateTime(PtsEndDt) Then
          Dim item As New List(Of String)
          item.Add("Points End Date")
          item.Add("Violation Date")
          results.AddResult(New WICValidationResult(item, "9022", Me, "Points End Date", Nothing, Nothing))
        End If
      End If
    End If
  End Sub
#End Region

#Region "Constructor"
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
  Private _ViolationDt As System.DateTime
  Public Overridable Property ViolationDt() As System.DateTime
    Get
      Return _ViolationDt
    End Get
    Set(ByVal Value As System.DateTime)
      _ViolationDt = Value
    End Set
  End Property

  Private _VVio_ID As System.Guid
  Public Overridable Property VVio_ID() As System.Guid
    Get
      Return _VVio_ID
    End Get
    Set(ByVal Value As System.Guid)
      _VVio_ID = Value
    End Set
  End Property

  ''' <summary>
  ''' Zero means no points, and SanctionPtsDisplay treats any value below 1 the same way.
  ''' </summary>
  Private _SanctionPts As System.Int16
  Public Overridable Property SanctionPts() As System.Int16
    Get
      Return _SanctionPts
    End Get
    Set(ByVal Value As System.Int16)
      _SanctionPts = Value
    End Set
  End Property

  ''' <summary>
  ''' Nullable, so a missing date is Nothing here rather than the MinValue used for ViolationDt.
  ''' </summary>
  Private _PtsEndDt As System.Nullable(Of System.DateTime)
  Public Overridable Property PtsEndDt() As System.Nullable(Of System.DateTime)
    Get
      Return _PtsEndDt
    End Get
    Set(ByVal Value As System.Nullable(Of System.DateTime))
      _PtsEndDt = Value
    End Set
  End Property

  Private _Details As String
  Public Overridable Property Details() As String
    Get
      Return _Details
    End Get
    Set(ByVal Value As String)
      _Details = Value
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
  ''' Copies each stored field, ID included, so the copy shares the source's key.
  ''' </summary>
  Public Overridable Function CloneMe() As cVendorFeedbackViolation
    Dim _destObj As New cVendorFeedbackViolation
    _destObj.ID = Me._ID   'should match the one we're duping
    _destObj.VFeed_ID = Me._VFeed_ID
    _destObj.ViolationDt = Me._ViolationDt
    _destObj.VVio_ID = Me._VVio_ID
    _destObj.SanctionPts = Me._SanctionPts
    _destObj.PtsEndDt = Me._PtsEndDt
    _destObj.Details = Me._Details
    _destObj.InsertStfpID = Me._InsertStfpID
    _destObj.InsertDt = Me._InsertDt
    Return _destObj
  End Function
#End Region


End Class
