' Represents one waiver recorded against a vendor, with begin and optional end dates, a type, a
' comment and insert and modify stamps. The two-argument constructor fills a new record in a fixed
' order: key, insert stamps, modify stamps, then defaults that tie it to the parent Guid. The
' parameterless constructor leaves every field at its type default. BeginDtDisplay maps the
' non-nullable BeginDt to a nullable value for editing, and Validate relies on it to decide
' whether a begin date was entered.
Imports TALMEBEX
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()>
<HasSelfValidation()>
Partial Public Class cFoodWaiver
       Inherits Infrastructure.Interface.BusinessEntities.cWICBusinessObject

#Region "Declarations"
       Public Overridable Property ID As Guid
       Public Overridable Property Vend_ID As Guid
       Public Overridable Property RecordedDt As Date
       Public Overridable Property WaiverType As String
       Public Overridable Property BeginDt As Date
       Public Overridable Property EndDt As Nullable(Of Date)
       Public Overridable Property Comment As String
       Public Overridable Property InsertStfpID As Guid
       Public Overridable Property InsertDt As Date
       Public Overridable Property ModifyDt As Date
       Public Overridable Property ModifyStfpID As Guid
#End Region

#Region "DisplayHelperMethods"

       ''' <summary>
       ''' Leaves BeginDt at DateTime.MinValue, which BeginDtDisplay reports as Nothing.
       ''' </summary>
       Public Sub New()
       End Sub

       Public Overridable Function CheckIfSaveNeeded() As Boolean
           Return Me.isNew OrElse Me.isChanged
       End Function

       Public Overridable Function RemoveUnchanged() As Boolean
           Return Not (Me.isNew OrElse Me.isChanged)
       End Function

       Public Overridable Function CloneMe() As cFoodWaiver
           'this is a shallow clone function to move back and forth between 
           'business object and child object
           Dim cNew As New cFoodWaiver
           cNew.ID = Me.ID
           cNew.Vend_ID = Me.Vend_ID
           cNew.RecordedDt = Me.RecordedDt
           cNew.WaiverType = Me.WaiverType
           cNew.BeginDt = Me.BeginDt
           cNew.EndDt = Me.EndDt
           cNew.Comment = Me.Comment
           cNew.InsertStfpID = Me.InsertStfpID
           cNew.InsertDt = Me.InsertDt
           cNew.ModifyDt = Me.ModifyDt
           cNew.ModifyStfpID = Me.ModifyStfpID
           Return cNew
       End Function
       'set default cnstnr
       Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
           ' With isNew False nothing is assigned, so the object matches one made by the
           ' parameterless constructor.
           If isNew Then
               SetKey()
               SetInsertStamps()
               SetModifyStamps()
               SetDefaultValues(parentGuid)
           End If
       End Sub

#End Region

#Region "DisplayHelperProperties"
       Public Property BeginDtDisplay() As Nullable(Of Date)
           Get
               ' Both DateTime.MinValue (an unset Date) and Helps.MinSmallSqlDate count as no
               ' date, so either stored value reads back as Nothing.
               If (Me.BeginDt.Equals(DateTime.MinValue)) OrElse _
                  (Me.BeginDt.Equals(Helps.MinSmallSqlDate)) Then
                   Return Nothing
               Else
                   Return Me.BeginDt
               End If
           End Get
           Set(ByVal valueBeginDt As Nullable(Of Date))
               If valueBeginDt.HasValue Then
                   Me.BeginDt = Convert.ToDateTime(valueBeginDt)
               Else
                   ' Clearing the date stores Helps.MinSmallSqlDate rather than DateTime.MinValue,
                   ' and the getter treats both as empty.
                   Me.BeginDt = Helps.MinSmallSqlDate
               End If
           End Set
       End Property
#End Region

#Region "DefaultValues"
       Private Sub SetDefaultValues(ByVal parentGuid As Guid)
           Me.Vend_ID = parentGuid
           ' Going through the display property stores the empty marker, so a new waiver fails the
           ' Begin Date check in Validate until a date is entered.
           Me.BeginDtDisplay = Nothing
           ' Date.Today carries no time part, while InsertDt and ModifyDt take Now with the
           ' current time.
           Me.RecordedDt = Date.Today
           Me.Comment = String.Empty
           Me.WaiverType = String.Empty


       End Sub
       Private Sub SetKey()
           Me.ID = Guid.NewGuid
       End Sub

       Private Sub SetInsertStamps()
           Me.InsertStfpID = Guid.NewGuid
           Me.InsertDt = Now
       End Sub

       Private Sub SetModifyStamps()
           Me.ModifyDt = Now
           Me.ModifyStfpID = Guid.NewGuid
       End Sub
#End Region

#Region "Validations"
       ''' <summary>
       ''' Each failure adds a WICValidationResult to the shared results instead of stopping, so one
       ''' call can report several fields. Code 9001 is used for each missing required value and
       ''' 9022 for dates out of order.
       ''' </summary>
       <SelfValidation()> _
       Public Sub Validate(ByVal results As ValidationResults)

           ' BeginDt:  Required
           If Me.BeginDtDisplay Is Nothing Then
               Dim keys As New List(Of String)()
               keys.Add("Begin Date")
               Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                         keys, "9001", Me, "Begin Date", Nothing, Nothing)
               results.AddResult(result1)
           End If

           ' EndDt:  Optional
           If Me.EndDt.HasValue Then
               ' Only the calendar dates are compared, so a begin and end on the same day pass
               ' whatever their times. For example, BeginDt 5 March 14:00 with EndDt 5 March 09:00
               ' adds nothing. EndDt 4 March adds a 9022 result keyed End Date, then Begin Date.
               If Me.BeginDt.Date > Me.EndDt.Value.Date Then
                   Dim keys As New List(Of String)()
                   keys.Add("End Date")
                   keys.Add("Begin Date")
                   Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                             keys, "9022", Me, "End Date", Nothing, Nothing)
                   results.AddResult(result1)
               End If
           End If

           ' WaiverType:  Required
           If Me.WaiverType Is Nothing OrElse Me.WaiverType.Trim.Length = 0 Then
               ' This is also reached when WaiverType holds only spaces, and Comment below is
               ' treated the same way.
               Dim keys As New List(Of String)()
               keys.Add("Type of Waiver")
               Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                         keys, "9001", Me, "Type of Waiver", Nothing, Nothing)
               results.AddResult(result1)
           End If

           ' Comment:  Required
           If Me.Comment Is Nothing OrElse Me.Comment.Trim.Length = 0 Then
               Dim keys As New List(Of String)()
               keys.Add("Comments")
               Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                         keys, "9001", Me, "Comments", Nothing, Nothing)
               results.AddResult(result1)
           End If

       End Sub

#End Region



   End Class
