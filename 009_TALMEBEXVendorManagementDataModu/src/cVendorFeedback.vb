' Holds one vendor feedback record together with its lists of actions and violations and the lists
' of those children marked for deletion. A new record gets a key, stamps and defaults, and its
' tickler flag stays on until a closed date is entered through ClosedDtDisplay. CheckIfSaveNeeded
' and RemoveUnchanged walk the record and all four child lists, so a change in any child keeps the
' whole record in play. CloneMe copies the record along with clones of its active children.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports System.Globalization

<Serializable, HasSelfValidationAttribute()> _
Public Class cVendorFeedback
    Inherits cWICBusinessObject

    ''' <summary>
    ''' With isNew False nothing is set and loaded data fills the properties; the child lists exist
    ''' either way through their initializers.
    ''' </summary>
    Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        If isNew = True Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            Me.SetDefaultValues(parentGuid)
        End If
    End Sub

    ''' <summary>
    ''' Setting a closed date clears TicklerIn, while setting Nothing only clears ClosedDt and
    ''' leaves TicklerIn as it was.
    ''' </summary>
    Public Property ClosedDtDisplay() As Nullable(Of DateTime)
        Get
            Return Me.ClosedDt
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me.ClosedDt = value
            If Not value Is Nothing Then
                Me.TicklerIn = False
            End If

        End Set
    End Property

    Public Property DisplayDate As String
        Get
            ' The custom format uses the current culture's date separator; the setter passes that
            ' same culture to TryParseExact, so text read out here parses back exactly.
            Return RecordedDt.ToString("MM/dd/yyyy")
        End Get
        Set(ByVal value As String)
            ' Text in the display format is read back with that format. Other text goes to
            ' DateTime.Parse, which uses the current culture and throws FormatException on
            ' unreadable text.
            Dim parsed As DateTime
            If DateTime.TryParseExact(value, "MM/dd/yyyy", CultureInfo.CurrentCulture, DateTimeStyles.None, parsed) Then
                RecordedDt = parsed
            Else
                RecordedDt = DateTime.Parse(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' ComplaintTypeCd starts empty, so Validate reports a missing feedback type until one is set.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Me.Vend_ID = parentGuid
        Me.RecordedDt = Date.Now
        Me.TicklerIn = True
        Me.ComplaintTypeCd = String.Empty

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

    <SelfValidation()> _
   Public Sub Validate(ByVal results As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults)

        Dim ValidationException As WICValidationResult
        Dim ParmNames As List(Of String)

        ' Whitespace-only text counts as missing, the same as Nothing.
        If Me.ComplaintTypeCd Is Nothing OrElse _
            Me.ComplaintTypeCd.Trim.Length = 0 Then
            ParmNames = New List(Of String)
            ParmNames.Add("Feedback Type")
            ValidationException = New WICValidationResult(ParmNames, "9001", Me, "Feedback Type")
            results.AddResult(ValidationException)

        End If

    End Sub

#Region "Auto Generated Properties DO NOT MODIFY OUTSIDE REGION"
	'************ ADD NEW PROPERTIES AT THE BOTTOM OF THE REGION ********
    Public Sub New()
    End Sub

	Public Overridable Property ID() As System.Guid

	Public Overridable Property Vend_ID() As System.Guid

    Public Overridable Property RecordedDt() As System.DateTime

    Public Overridable Property ComplaintTypeCd() As System.String

    Public Overridable Property ComplaintSourceCd() As System.String

    Public Overridable Property Comment() As System.String

    Public Overridable Property ClosedDt() As System.Nullable(Of System.DateTime)

    Public Overridable Property TicklerIn() As System.Boolean

    Public Overridable Property InsertStfpID() As System.Guid

	Public Overridable Property InsertDt() As System.DateTime

	Public Overridable Property ModifyStfpID() As System.Guid

	Public Overridable Property ModifyDt() As System.DateTime

    ''' <summary>
    ''' Each instance starts with empty lists, so the loops in CheckIfSaveNeeded, RemoveUnchanged
    ''' and CloneMe find a list to walk unless a caller assigns Nothing.
    ''' </summary>
    Public Overridable Property cVendorFeedbackActionList() As ClientList(Of cVendorFeedbackAction) = New ClientList(Of cVendorFeedbackAction)

    ''' <summary>
    ''' Any entry here counts as pending work in CheckIfSaveNeeded.
    ''' </summary>
    Public Overridable Property cVendorFeedbackActionDeletedList() As ClientList(Of cVendorFeedbackAction) = New ClientList(Of cVendorFeedbackAction)

    Public Overridable Property cVendorFeedbackViolationList() As ClientList(Of cVendorFeedbackViolation) = New ClientList(Of cVendorFeedbackViolation)

    Public Overridable Property cVendorFeedbackViolationDeletedList() As ClientList(Of cVendorFeedbackViolation) = New ClientList(Of cVendorFeedbackViolation)

'************ ADD NEW PROPERTIES AT THE ABOVE OF THE REGION ********
#End Region

	#Region " Object Extensibility "
	'************ ADD CODE BELOW THIS LINE ***************

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        ' Child loops run only while nothing needing a save has been found and stop at the first
        ' child that needs one; a non-empty deleted list also forces True. Example: an unchanged
        ' record with unchanged actions and one deleted action returns True.
        Dim SaveNeeded As Boolean = (Me.isNew OrElse Me.isChanged)

        If Not SaveNeeded Then
            For Each VFA As cVendorFeedbackAction In Me._cVendorFeedbackActionList
                SaveNeeded = VFA.CheckIfSaveNeeded
                If SaveNeeded Then
                    Exit For
                End If
            Next

        End If
        SaveNeeded = SaveNeeded OrElse Me._cVendorFeedbackActionDeletedList.Count > 0

        If Not SaveNeeded Then
            For Each VFV As cVendorFeedbackViolation In Me._cVendorFeedbackViolationList
                SaveNeeded = VFV.CheckIfSaveNeeded
                If SaveNeeded Then
                    Exit For
                End If
            Next

        End If
        SaveNeeded = SaveNeeded OrElse Me._cVendorFeedbackViolationDeletedList.Count > 0

        Return SaveNeeded
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        ' The record is removable only if it is unchanged and every child list ends up empty; the
        ' lists are pruned even when the result is False.
        Dim removeFlag As Boolean = (Not (Me.isNew OrElse Me.isChanged))
        ' Example: an unchanged record with two unchanged actions and no other children loses both
        ' actions and returns True; if one action had changed, it would stay and the result would
        ' be False.
        Dim counter As Integer = 0

        While counter <= (Me._cVendorFeedbackActionList.Count - 1)
            ' After RemoveAt the next item shifts into the same index, so the counter advances
            ' only for a kept item, and any kept child makes the record not removable.
            If Me._cVendorFeedbackActionList.Item(counter).RemoveUnchanged Then
                Me._cVendorFeedbackActionList.RemoveAt(counter)
            Else
                counter = counter + 1
                removeFlag = False
            End If
        End While
        counter = 0
        While counter <= (Me._cVendorFeedbackActionDeletedList.Count - 1)
            ' Deleted children flagged isNew are dropped; any other deleted child stays and keeps
            ' the record from being removable.
            If Me._cVendorFeedbackActionDeletedList.Item(counter).isNew Then
                Me._cVendorFeedbackActionDeletedList.RemoveAt(counter)
            Else
                counter = counter + 1
                removeFlag = False
            End If
        End While

        counter = 0
        While counter <= (Me._cVendorFeedbackViolationList.Count - 1)
            If Me._cVendorFeedbackViolationList.Item(counter).RemoveUnchanged Then
                Me._cVendorFeedbackViolationList.RemoveAt(counter)
            Else
                counter = counter + 1
                removeFlag = False
            End If
        End While
        counter = 0
        While counter <= (Me._cVendorFeedbackViolationDeletedList.Count - 1)
            If Me._cVendorFeedbackViolationDeletedList.Item(counter).isNew Then
                Me._cVendorFeedbackViolationDeletedList.RemoveAt(counter)
            Else
                counter = counter + 1
                removeFlag = False
            End If
        End While

        Return removeFlag

    End Function

    Public Overridable Function CloneMe() As cVendorFeedback
        ' Scalar fields are copied from the backing fields, and active children are cloned through
        ' their own CloneMe; the deleted lists are not copied, so the clone starts with them
        ' empty.
        Dim clone As New cVendorFeedback

        clone.ID = Me._ID
        clone.Vend_ID = Me._Vend_ID
        clone.RecordedDt = Me._RecordedDt
        clone.ComplaintTypeCd = Me._ComplaintTypeCd
        clone.ComplaintSourceCd = Me._ComplaintSourceCd
        clone.Comment = Me._Comment
        clone.ClosedDt = Me._ClosedDt
        clone.TicklerIn = Me._TicklerIn
        clone.InsertStfpID = Me._InsertStfpID
        clone.InsertDt = Me._InsertDt
        clone.ModifyStfpID = Me._ModifyStfpID
        clone.ModifyDt = Me._ModifyDt

        For Each VFA As cVendorFeedbackAction In Me._cVendorFeedbackActionList
            clone.cVendorFeedbackActionList.Add(VFA.CloneMe)

        Next

        For Each VFV As cVendorFeedbackViolation In Me._cVendorFeedbackViolationList
            clone.cVendorFeedbackViolationList.Add(VFV.CloneMe)

        Next
        Return clone

    End Function

	'************ ADD CODE ABOVE THIS LINE ***************
	#End Region

End Class
