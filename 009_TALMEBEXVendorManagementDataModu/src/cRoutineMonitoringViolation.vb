' Represents a single violation record under a parent identified by VRM_ID, with sanction points,
' an optional points end date and free-text details. Nullable Display properties sit over the
' stored fields and map sentinel values to empty: a ViolationDt of Date.MinValue, SanctionPts
' below 1 and a PtsEndDt of Date.MinValue all read back as Nothing. Validate and
' IsInCurrentFederalFiscalYear both work through ViolationDtDisplay, so a violation date that was
' never set counts as missing in both. The isNew constructor assigns the key, insert stamps and
' parent link.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable()> _
<HasSelfValidation()> _
Public Class cRoutineMonitoringViolation
   Inherits cWICBusinessObject

   Public Sub New()
       MyBase.New()
   End Sub

   ''' <summary>
   ''' With isNew False the object keeps its type defaults, so ViolationDt is Date.MinValue and
   ''' reads as empty until it is loaded.
   ''' </summary>
   Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

       MyBase.New()

       If isNew Then
           SetKey()
           SetInsertStamps()
           SetDefaultValues(parentGuid)
       End If

   End Sub

#Region " Scalar Properties"


   Public Overridable Property ID() As Guid


   Public Overridable Property VRM_ID() As Guid


   Public Overridable Property ViolationDt() As DateTime


   Public Overridable Property VVio_ID() As Guid


   Public Overridable Property SanctionPts() As Short


   Public Overridable Property PtsEndDt() As Nullable(Of DateTime)


   Public Overridable Property Details() As String


   Public Overridable Property InsertStfpID() As Guid


   Public Overridable Property InsertDt() As DateTime
#End Region

#Region "Methods"

   Public Overridable Function CheckIfSaveNeeded() As Boolean

       Return isNew OrElse isChanged

   End Function

   Public Overridable Function RemoveUnchanged() As Boolean

       Return Not (isNew OrElse isChanged)

   End Function

#End Region


   Public Overridable Function CloneMe() As cRoutineMonitoringViolation
       Dim o As cRoutineMonitoringViolation
       o = New cRoutineMonitoringViolation
       With o
           .ID = Me.ID
           .VRM_ID = Me.VRM_ID
           .ViolationDt = Me.ViolationDt
           .VVio_ID = Me.VVio_ID
           .SanctionPts = Me.SanctionPts
           .PtsEndDt = Me.PtsEndDt
           .Details = Me.Details
           .InsertStfpID = Me.InsertStfpID
           .InsertDt = Me.InsertDt
       End With
       Return o
   End Function

#Region "   Private Methods"


#End Region

#Region "   Validate Current Violation Dates"

   ''' <summary>
   ''' The window runs from 1 October of last year to 1 October of this year. It moves on one year
   ''' once now is past 1 October. Example: through September of year N the window is October N-1
   ''' to October N, and later in year N it is October N to October N+1. The start bound is
   ''' inclusive and the end bound exclusive; both include the time of day.
   ''' </summary>
   Public Function IsInCurrentFederalFiscalYear() As Boolean
       ' A missing violation date becomes Date.MaxValue, which lies after any window end, so the
       ' function returns False for it.
       Dim violationDate As Date = Date.MaxValue
       If Me.ViolationDtDisplay.HasValue Then violationDate = Me.ViolationDtDisplay

       Dim currentStartDate As New Date(Date.Now.Year - 1, 10, 1)
       Dim currentEndDate As New Date(Date.Now.Year, 10, 1)
       If (Date.Now > currentEndDate) Then
           currentStartDate = currentStartDate.AddYears(1)
           currentEndDate = currentEndDate.AddYears(1)
       End If
       Return (violationDate >= currentStartDate AndAlso violationDate < currentEndDate)

   End Function

#End Region


#Region "   Property Display Overrides"

   Public Property PtsEndDtDisplay() As Nullable(Of Date)
       Get
           PtsEndDtDisplay = Nothing
           If PtsEndDt.HasValue Then
               ' A stored Date.MinValue is treated as no end date, the same as Nothing.
               If PtsEndDt > Date.MinValue Then PtsEndDtDisplay = PtsEndDt
           End If
       End Get
       Set(ByVal Value As Nullable(Of Date))
           If Value.HasValue Then
               PtsEndDt = Value
           Else
               PtsEndDt = Nothing
           End If
       End Set
   End Property

   Public Property SanctionPtsDisplay() As Nullable(Of Short)
       Get
           ' Zero or negative points read as empty, so a record with no sanction shows a blank
           ' rather than 0.
           If SanctionPts < 1 Then
               SanctionPtsDisplay = Nothing
           Else
               SanctionPtsDisplay = SanctionPts
           End If
       End Get
       Set(ByVal Value As Nullable(Of Short))
           ' Empty input or any value under 1 is stored as 0. For example, setting -2 stores 0,
           ' which the getter then returns as Nothing.
           If Value.HasValue = True And Value >= 1 Then
               SanctionPts = Value
           Else
               SanctionPts = 0
           End If
       End Set
   End Property

   Public Property ViolationDtDisplay() As Nullable(Of DateTime)
       Get
           If ViolationDt.Equals(Date.MinValue) Then
               ViolationDtDisplay = Nothing
           Else
               ViolationDtDisplay = ViolationDt
           End If
       End Get
       Set(ByVal Value As Nullable(Of DateTime))
           If Value.HasValue = True Then
               ViolationDt = Value
           Else
               ' Date.MinValue is the empty marker that the getter, and through it Validate,
               ' recognise.
               ViolationDt = Date.MinValue
           End If
       End Set
   End Property

#End Region


   Private Sub SetDefaultValues(ByVal parentGuid As Guid)
       Me.VRM_ID = parentGuid

       ' Goes through the setter, which leaves PtsEndDt as Nothing.
       Me.PtsEndDtDisplay = Nothing

   End Sub

   Private Sub SetKey()
       Me.ID = Guid.NewGuid
   End Sub

   Private Sub SetInsertStamps()
       Me.InsertStfpID = Guid.NewGuid
       Me.InsertDt = Now()
   End Sub

   ''' <summary>
   ''' Adds one result for each failed rule and does not stop early, so one record can collect
   ''' several entries. Each result carries the labels of the fields involved.
   ''' </summary>
   <SelfValidation()> _
   Public Sub Validate(ByVal results As ValidationResults)

       If Not Me.ViolationDtDisplay.HasValue Then
           Dim r As List(Of String) = New List(Of String)
           r.Add("Violation Date")
           results.AddResult(New WICValidationResult(r, "9001", Me, "Violation Date"))
       End If

       If Me.VVio_ID.Equals(Guid.Empty) Then
           Dim r As List(Of String) = New List(Of String)
           r.Add("Violation Type")
           results.AddResult(New WICValidationResult(r, "9001", Me, "Violation Type"))
       End If

       If Me.ViolationDtDisplay.HasValue Then
           ' CDate is reached only when PtsEndDtDisplay has a value, which means PtsEndDt is set
           ' and is not Date.MinValue. Example: a violation on the 10th with points ending on the
           ' 5th of the same month adds the points-end result, while equal dates pass.
           If (Me.PtsEndDtDisplay.HasValue AndAlso Me.ViolationDt > CDate(Me.PtsEndDt)) Then
               Dim r As List(Of String) = New List(Of String)
               r.Add("Sanc Pts End Dt")
               r.Add("Violation Date")
               results.AddResult(New WICValidationResult(r, "9022", Me, "Points End Date"))
           End If
       End If

   End Sub

End Class
