' Records one action under a parent identified by VRM_ID. It holds start, expected end and actual
' end dates, an action code, an optional RefFSDt date with its tickler flag, a sanctions flag and
' insert stamps. StartDt and ExpectedEndDt are non-nullable and use DateTime.MinValue to mean not
' entered. Their Display properties convert that marker to and from Nothing, and Validate reads
' them to decide which checks apply. The two-argument constructor sets the key, insert stamps and
' parent link for a new record, but unlike cFoodWaiver it sets no modify stamps.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators


<Serializable()>
<HasSelfValidation()>
Partial Public Class cRoutineMonitoringAction
    Inherits Infrastructure.Interface.BusinessEntities.cWICBusinessObject

#Region "Declarations"
    Public Overridable Property ID As Guid
    Public Overridable Property VRM_ID As Guid
    Public Overridable Property StartDt As Date
    Public Overridable Property ExpectedEndDt As Date
    Public Overridable Property ActualEndDt As Nullable(Of Date)
    Public Overridable Property ActionCd As String
    Public Overridable Property RefFSDt As Nullable(Of Date)
    Public Overridable Property TicklerIn As Nullable(Of Boolean)
    Public Overridable Property InsertStfpID As Guid
    Public Overridable Property InsertDt As Date
    ''' <summary>
    ''' Whether the action carries sanctions; Nothing when not answered.
    ''' </summary>
    Public Overridable Property SASanctionsIn As Nullable(Of Boolean)

#End Region

#Region "DisplayHelperMethods"

    ''' <summary>
    ''' Leaves StartDt and ExpectedEndDt at DateTime.MinValue, so both read as Nothing through their
    ''' Display properties.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return Me.isNew OrElse Me.isChanged
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Copies all eleven properties. TicklerIn is copied directly, not re-derived through
    ''' RefFSDtDisplay.
    ''' </summary>
    Public Overridable Function CloneMe() As cRoutineMonitoringAction
        'this is a shallow clone function to move back and forth between 
        'business object and child object
        Dim cNew As New cRoutineMonitoringAction
        cNew.ID = Me.ID
        cNew.VRM_ID = Me.VRM_ID
        cNew.StartDt = Me.StartDt
        cNew.ExpectedEndDt = Me.ExpectedEndDt
        cNew.ActualEndDt = Me.ActualEndDt
        cNew.ActionCd = Me.ActionCd
        cNew.RefFSDt = Me.RefFSDt
        cNew.TicklerIn = Me.TicklerIn
        cNew.InsertStfpID = Me.InsertStfpID
        cNew.InsertDt = Me.InsertDt
        cNew.SASanctionsIn = Me.SASanctionsIn
        Return cNew
    End Function

    'set default cnstnr
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        ' Nothing is assigned when isNew is False. The constructor does not set StartDt,
        ' ExpectedEndDt or ActionCd, so a new action fails their required checks until they are
        ' filled in.
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetDefaultValues(parentGuid)
        End If
    End Sub

#End Region

#Region "DefaultValues"

    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Me.VRM_ID = parentGuid

    End Sub
    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub

#End Region

#Region "DisplayHelperProperties"

    Public Property ExpectedEndDtDisplay() As Nullable(Of Date)
        Get
            ' Only DateTime.MinValue counts as empty here, unlike cFoodWaiver, which also treats
            ' Helps.MinSmallSqlDate as empty.
            If (Me.ExpectedEndDt.Equals(DateTime.MinValue)) Then
                Return Nothing
            Else
                Return Convert.ToDateTime(Me.ExpectedEndDt)
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            If value.HasValue Then
                Me.ExpectedEndDt = Convert.ToDateTime(value)
            Else
                Me.ExpectedEndDt = DateTime.MinValue
            End If
        End Set
    End Property

  
    Public Property RefFSDtDisplay() As Nullable(Of Date)
        Get
            Return Me.RefFSDt
        End Get
        Set(ByVal value As Nullable(Of Date))
            Me.RefFSDt = value

            ' Setting a date switches TicklerIn on, but clearing it leaves TicklerIn as it was.
            ' Assigning RefFSDt directly skips this step.
            If value.HasValue Then
                Me.TicklerIn = True
            End If

        End Set
    End Property


    Public Property StartDtDisplay() As Nullable(Of Date)
        Get
            If (Me.StartDt.Equals(DateTime.MinValue)) Then
                Return Nothing
            Else
                Return Convert.ToDateTime(Me.StartDt)
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            If value.HasValue Then
                Me.StartDt = Convert.ToDateTime(value)
            Else
                Me.StartDt = DateTime.MinValue
            End If
        End Set
    End Property

#End Region

#Region "Validations"

    ''' <summary>
    ''' Each check appends to results independently, so one call can report several errors. Code
    ''' 9001 marks a missing required value and 9022 a date out of order, with the later field's
    ''' name listed first in keys.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)

        ' StartDt:  Required
        If Me.StartDtDisplay Is Nothing Then
            Dim keys As New List(Of String)()
            keys.Add("Start Date")
            Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                      keys, "9001", Me, "Start Date", Nothing, Nothing)
            results.AddResult(result1)
        End If

        ' ExpectedEndDt:  Required
        If Me.ExpectedEndDtDisplay Is Nothing Then
            Dim keys As New List(Of String)()
            keys.Add("Expected End Date")
            Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                      keys, "9001", Me, "Expected End Date", Nothing, Nothing)
            results.AddResult(result1)
        End If

        ' Order checks run only when a start date exists, so an empty StartDt stored as
        ' DateTime.MinValue is never compared.
        If Me.StartDtDisplay IsNot Nothing Then
            ' The full date and time are compared, unlike cFoodWaiver. A start of 10 May 08:00
            ' with an expected end of 10 May 07:00 adds a 9022 result, and so does a start of 10
            ' May with an expected end of 9 May.
            If Me.ExpectedEndDtDisplay IsNot Nothing AndAlso _
                Me.StartDt > Me.ExpectedEndDt Then
                Dim keys As New List(Of String)()
                keys.Add("Expected End Date")
                keys.Add("Start Date")
                Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                          keys, "9022", Me, "Expected End Date", Nothing, Nothing)
                results.AddResult(result1)
            End If
        End If

        If Me.StartDtDisplay IsNot Nothing Then
            ' ActualEndDt is optional, but when it is set it must not fall before StartDt, again
            ' comparing times as well as dates.
            If Me.ActualEndDt IsNot Nothing AndAlso _
               Me.StartDt > Convert.ToDateTime(Me.ActualEndDt) Then

                Dim keys As New List(Of String)()
                keys.Add("Actual End Date")
                keys.Add("Start Date")
                Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                          keys, "9022", Me, "Actual End Date", Nothing, Nothing)
                results.AddResult(result1)

            End If
        End If


        ' ActionCd:  Required
        If Me.ActionCd Is Nothing OrElse Me.ActionCd.Trim.Length = 0 Then
            ' This is also reached when ActionCd holds only spaces. TicklerIn and SASanctionsIn
            ' get no checks in this routine.
            Dim keys As New List(Of String)()
            keys.Add("Action Type")
            Dim result1 As ValidationResult = New Infrastructure.Interface.BusinessEntities.WICValidationResult( _
                      keys, "9001", Me, "Action Type", Nothing, Nothing)
            results.AddResult(result1)
        End If


    End Sub


#End Region


End Class
