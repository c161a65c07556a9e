' Holds one vendor investigation action record and links it to its parent through VIAct_ID. A
' caller creates a new record with New(True, parentGuid), which assigns a fresh key, insert stamps
' and the parent link in that order. The Display properties let a UI bind the non-nullable start
' and expected end dates as nullable values, with Date.MinValue meaning no date entered. Validate
' runs through Enterprise Library self-validation and adds code 9001 for each missing required
' field and 9022 when an end date falls before the start date. CheckIfSaveNeeded and
' RemoveUnchanged read the isNew and isChanged flags inherited from cWICBusinessObject.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
<System.Serializable()> <HasSelfValidation()> Public Class cVendorInvestAction
    Inherits cWICBusinessObject


#Region "Member Variables"

    ''' <summary>
    ''' Record key, filled by SetKey only when the object is constructed as new.
    ''' </summary>
    Private _ID As Guid
    ''' <summary>
    ''' Parent link, set from the parentGuid constructor argument by SetDefaultValues.
    ''' </summary>
    Private _VIAct_ID As Guid
    ''' <summary>
    ''' Non-nullable, so Date.MinValue stands for an empty value and StartDtDisplay turns it into
    ''' Nothing.
    ''' </summary>
    Private _StartDt As Date
    Private _ExpectedEndDt As Date
    ''' <summary>
    ''' Nullable, and Validate compares only its date part against StartDt.
    ''' </summary>
    Private _ActualEndDt As Nullable(Of Date)
    Private _ActionCd As String
    Private _RefFSDt As Nullable(Of Date)
    ''' <summary>
    ''' Set to True by the RefFSDtDisplay setter whenever a reference date is given, and never
    ''' cleared there.
    ''' </summary>
    Private _TicklerIn As Boolean
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _SASanctionsIn As Nullable(Of Boolean)
    Private _isAudit As Boolean
#End Region


#Region " Class Methods "

    Public Overridable Property ID() As Guid
        Get
            Return Me._ID
        End Get
        Set(ByVal Value As Guid)

            Me._ID = Value
        End Set
    End Property
    Public Overridable Property VIAct_ID() As Guid
        Get
            Return Me._VIAct_ID
        End Get
        Set(ByVal Value As Guid)

            Me._VIAct_ID = Value
        End Set
    End Property
    Public Overridable Property StartDt() As Date
        Get
            Return Me._StartDt
        End Get
        Set(ByVal Value As Date)

            Me._StartDt = Value
        End Set
    End Property

    Public Overridable Property ExpectedEndDt() As Date
        Get
            Return Me._ExpectedEndDt
        End Get
        Set(ByVal Value As Date)

            Me._ExpectedEndDt = Value
        End Set
    End Property

    Public Overridable Property ActualEndDt() As Nullable(Of Date)
        Get
            Return Me._ActualEndDt
        End Get
        Set(ByVal Value As Nullable(Of Date))

            Me._ActualEndDt = Value
        End Set
    End Property


    Public Overridable Property ActionCd() As String
        Get
            Return Me._ActionCd
        End Get
        Set(ByVal Value As String)

            Me._ActionCd = Value
        End Set
    End Property

    Public Overridable Property RefFSDt() As Nullable(Of Date)
        Get
            Return Me._RefFSDt
        End Get
        Set(ByVal Value As Nullable(Of Date))

            Me._RefFSDt = Value
        End Set
    End Property


    Public Overridable Property TicklerIn() As Boolean
        Get
            Return Me._TicklerIn
        End Get
        Set(ByVal Value As Boolean)

            Me._TicklerIn = Value
        End Set
    End Property



    Public Overridable Property InsertStfpID() As Guid
        Get
            Return Me._InsertStfpID
        End Get
        Set(ByVal Value As Guid)

            Me._InsertStfpID = Value
        End Set
    End Property
    Public Overridable Property InsertDt() As Date
        Get
            Return Me._InsertDt
        End Get
        Set(ByVal Value As Date)

            Me._InsertDt = Value
        End Set
    End Property

    ''' <summary>
    ''' Whether the action carries sanctions; Nothing when not answered.
    ''' </summary>
    Public Overridable Property SASanctionsIn() As Nullable(Of Boolean)
        Get
            Return Me._SASanctionsIn
        End Get
        Set(ByVal Value As Nullable(Of Boolean))
            Me._SASanctionsIn = Value
        End Set
    End Property

    ''' <summary>
    ''' True when the inherited flags mark the record as new or changed; RemoveUnchanged below
    ''' returns the exact opposite.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return Me.isNew OrElse Me.isChanged

    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)

    End Function

    ''' <summary>
    ''' Builds a fresh object with the parameterless constructor, so no new key or stamps are made
    ''' and the copy keeps the same ID and insert values as the source.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorInvestAction

        Dim clonedObj As New cVendorInvestAction
        With clonedObj
            .ID = Me._ID
            .VIAct_ID = Me._VIAct_ID
            .StartDt = Me._StartDt
            .ExpectedEndDt = Me._ExpectedEndDt
            .ActualEndDt = Me._ActualEndDt
            .ActionCd = Me._ActionCd
            .RefFSDt = Me._RefFSDt
            .TicklerIn = Me._TicklerIn
            .InsertStfpID = Me._InsertStfpID
            .InsertDt = Me._InsertDt
            .SASanctionsIn = Me._SASanctionsIn
        End With

        Return clonedObj

    End Function



''' <summary>
''' Leaves every field at its default (Guid.Empty, Date.MinValue, False, Nothing), so both date
''' Display getters return Nothing.
''' </summary>
Public Sub New()


End Sub


''' <summary>
''' With isNew False nothing is assigned, just as with the parameterless constructor.
''' </summary>
Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)

    If isNew Then
        Call SetKey()
        Call SetInsertStamps()
        Call SetDefaultValues(parentGuid)

    End If

End Sub
Private Sub SetDefaultValues(ByVal parentGuid As Guid)

    Me.VIAct_ID = parentGuid


End Sub

Private Sub SetKey()

    Me.ID = Guid.NewGuid

End Sub

Private Sub SetInsertStamps()

    Me.InsertStfpID = Guid.NewGuid
    ' Now gives local machine time, not UTC.
    Me.InsertDt = Now

End Sub

''' <summary>
''' Round trip example: setting Nothing stores Date.MinValue and reading back gives Nothing, while
''' setting a real date stores it unchanged.
''' </summary>
Public Property ExpectedEndDtDisplay() As Nullable(Of Date)
    Get
        If Me.ExpectedEndDt.Equals(Date.MinValue) Then
            Return Nothing
        Else
            Return Convert.ToDateTime(Me.ExpectedEndDt)
        End If

    End Get
    Set(ByVal Value As Nullable(Of Date))
        If Value.HasValue = True Then
            Me.ExpectedEndDt = Convert.ToDateTime(Value)
        Else
            Me.ExpectedEndDt = Date.MinValue
        End If
    End Set

End Property

''' <summary>
''' Passes RefFSDt through as is, but its setter also switches TicklerIn on.
''' </summary>
Public Property RefFSDtDisplay() As Nullable(Of Date)
    Get
        Return (Me.RefFSDt)

    End Get
    Set(ByVal Value As Nullable(Of Date))
        Me.RefFSDt = Value
        ' Clearing the date with Nothing leaves TicklerIn at whatever it already was.
        If Value.HasValue = True Then
            Me.TicklerIn = True
        End If
    End Set

End Property

''' <summary>
''' Same MinValue mapping as ExpectedEndDtDisplay, so a StartDt that really holds Date.MinValue also
''' reads as missing.
''' </summary>
Public Property StartDtDisplay() As Nullable(Of Date)
    Get
        If Me.StartDt.Equals(Date.MinValue) Then
            Return Nothing
        Else
            Return Convert.ToDateTime(Me.StartDt)
        End If

    End Get
    Set(ByVal Value As Nullable(Of Date))
        If Value.HasValue = True Then
            Me.StartDt = Convert.ToDateTime(Value)
        Else
            Me.StartDt = Date.MinValue
        End If
    End Set

End Property

#End Region

''' <summary>
''' Only appends to results and never clears them, so one call can add several entries; for example,
''' both dates missing and a blank ActionCd add three 9001 results.
''' </summary>
<SelfValidation()> Public Sub Validate(ByVal results As ValidationResults)
    If (Me.StartDtDisplay.HasValue = False) Then
        Dim fieldName As New List(Of String)
        fieldName.Add("Start Date")

        results.AddResult(New WICValidationResult(fieldName, "9001", Me, "Start Date", Nothing, Nothing))
    End If


    If (Me.ExpectedEndDtDisplay.HasValue = False) Then
        Dim fieldName As New List(Of String)
        fieldName.Add("Expected End Date")


        results.AddResult(New WICValidationResult(fieldName, "9001", Me, "Expected End Date", Nothing, Nothing))
    End If

    If (Me.StartDtDisplay.HasValue) Then

        ' Compares full date and time, so a start at 10:00 and an expected end at 09:00 on the
        ' same day yields 9022.
        If Me.ExpectedEndDtDisplay.HasValue Then
            'check expected end date earlier than start date
            If (Me.StartDt > Me.ExpectedEndDt) Then
                Dim fieldName As New List(Of String)
                fieldName.Add("Expected End Date")
                fieldName.Add("Start Date")

                results.AddResult(New WICValidationResult(fieldName, "9022", Me, "Expected End Date", Nothing, Nothing))

            End If
        End If

    End If

    'check actual end date earlier than start date
    If (Me.StartDtDisplay.HasValue) Then

        If Me.ActualEndDt.HasValue Then
            ' Compares only the date part, so a start at 10:00 and an actual end at 09:00 on the
            ' same day passes.
            If (Me.StartDt.Date > Me.ActualEndDt.Value.Date) Then
                Dim fieldName As New List(Of String)
                fieldName.Add("Actual End Date")
                fieldName.Add("Start Date")

                results.AddResult(New WICValidationResult(fieldName, "9022", Me, "Actual End Date", Nothing, Nothing))

            End If
        End If

    End If

    'Check Action Type
    If (Me.ActionCd Is Nothing OrElse Me.ActionCd.Trim.Length = 0) Then
        Dim fieldName As New List(Of String)
        fieldName.Add("Action Type")

        ' ActionCd is trimmed before its length is checked, so a value of only spaces also counts
        ' as missing.
        results.AddResult(New WICValidationResult(fieldName, "9001", Me, "Action Type", Nothing, Nothing))
    End If


End Sub

End Class
