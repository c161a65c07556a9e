' Represents one milestone of a parent application, with its own Guid key and a link to the parent
' through VApp_ID. The isNew constructor fills a new record in a fixed order: key, insert and
' modify stamps, then defaults from the parent Guid and a code entry. That code entry's assigned
' code, long description and display sequence become MilestoneCd, DisplayName and SortOrder.
' Binding code edits the actual date through ActualDtForBinding, which keeps TicklerIn in step,
' and IsCompleted is derived from that date. Save decisions rest on the inherited isNew and
' isChanged flags.
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities

<Serializable()> _
<Microsoft.Practices.EnterpriseLibrary.Validation.Validators.HasSelfValidation()> _
Public Class cApplicationMilestone
    Inherits cWICBusinessObject

    Private _displayName As String = String.Empty
    Private _sortOrder As Short
    Private _ID As Guid
    Private _VApp_ID As Guid
    Private _MilestoneCd As String
    Private _DueDt As Date?
    Private _ActualDt As Date?
    Private _TicklerIn As Boolean?
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    Private _ModifyStfpID As Guid
    Private _ModifyDt As Date

    ''' <summary>
    ''' With isNew False nothing is set, and both parentGuid and code are ignored. With isNew True,
    ''' code is dereferenced in SetCodeValues, so it must not be Nothing then.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid, ByVal code As TALMEBEX.CodeController.[Interface].BusinessEntities.cCode)
        MyBase.New()
        If (isNew) Then
            Me.SetKey()
            Me.SetInsertStamps()
            Me.SetModifyStamps()
            Me.SetDefaultValues(parentGuid, code)
        End If

    End Sub

    ''' <summary>
    ''' Setting a date turns TicklerIn off and clearing it turns TicklerIn on, so after each write
    ''' here TicklerIn is the opposite of whether a date was given. Writing ActualDt directly leaves
    ''' TicklerIn as it was.
    ''' </summary>
    Public Property ActualDtForBinding As Date?
        Get
            Return Me.ActualDt
        End Get
        Set(value As Date?)
            Me.ActualDt = value

            Me.TicklerIn = Not value.HasValue


        End Set
    End Property

    Public Property DisplayName As String
        Get
            Return Me._displayName
        End Get
        Set(value As String)
            Me._displayName = value
        End Set
    End Property

    ''' <summary>
    ''' True only for an actual date earlier than tomorrow's midnight. An ActualDt at 23:59 today
    ''' counts as completed, one at 00:00 tomorrow does not, and a missing date gives False.
    ''' </summary>
    Public ReadOnly Property IsCompleted As Boolean
        Get
            Dim result As Boolean = False
            If Me.ActualDt.HasValue Then
                result = (Convert.ToDateTime(Me.ActualDt) < Today.AddDays(1))

            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Can also be called on an existing milestone to point it at another code entry. A
    ''' DisplaySeqNr outside the Short range (-32768 to 32767) makes Convert.ToInt16 throw.
    ''' </summary>
    Public Sub SetCodeValues(ByVal code As TALMEBEX.CodeController.[Interface].BusinessEntities.cCode)
        Me.MilestoneCd = code.AssignedCd
        Me.DisplayName = code.LongDc
        Me.SortOrder = Convert.ToInt16(code.DisplaySeqNr)
    End Sub
    Private Sub SetDefaultValues(ByVal parentGuid As Guid, ByVal code As TALMEBEX.CodeController.[Interface].BusinessEntities.cCode)
        Me.VApp_ID = parentGuid
        ' New milestones start with TicklerIn False rather than Nothing.
        Me.TicklerIn = False
        Me.SetCodeValues(code)
    End Sub

    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        ' The staff ID stamp is filled with a fresh random Guid, and InsertDt with the local clock
        ' time.
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now

    End Sub

    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid

    End Sub

    Public Property SortOrder As Short
        Get
            Return Me._sortOrder
        End Get
        Set(value As Short)
            Me._sortOrder = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property ID As Guid
        Get
            Return Me._ID
        End Get
        Set(value As Guid)
            Me._ID = value
        End Set
    End Property

    Public Overridable Property VApp_ID As Guid
        Get
            Return Me._VApp_ID
        End Get
        Set(value As Guid)
            Me._VApp_ID = value
        End Set
    End Property

    Public Overridable Property MilestoneCd As String
        Get
            Return Me._MilestoneCd
        End Get
        Set(value As String)
            Me._MilestoneCd = value
        End Set
    End Property

    Public Overridable Property DueDt As Date?
        Get
            Return Me._DueDt
        End Get
        Set(value As Date?)
            Me._DueDt = value
        End Set
    End Property

    Public Overridable Property ActualDt As Date?
        Get
            Return Me._ActualDt
        End Get
        Set(value As Date?)
            Me._ActualDt = value
        End Set
    End Property

    Public Overridable Property TicklerIn As Boolean?
        Get
            Return Me._TicklerIn
        End Get
        Set(value As Boolean?)
            Me._TicklerIn = value
        End Set
    End Property

    Public Overridable Property InsertStfpID As Guid
        Get
            Return Me._InsertStfpID
        End Get
        Set(value As Guid)
            Me._InsertStfpID = value
        End Set
    End Property

    Public Overridable Property InsertDt As Date
        Get
            Return Me._InsertDt
        End Get
        Set(value As Date)
            Me._InsertDt = value
        End Set
    End Property

    Public Overridable Property ModifyStfpID As Guid
        Get
            Return Me._ModifyStfpID
        End Get
        Set(value As Guid)
            Me._ModifyStfpID = value
        End Set
    End Property

    Public Overridable Property ModifyDt As Date
        Get
            Return Me._ModifyDt
        End Get
        Set(value As Date)
            Me._ModifyDt = value
        End Set
    End Property

    ''' <summary>
    ''' CheckIfSaveNeeded and RemoveUnchanged always return opposite values for the same state.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Return Me.isNew OrElse Me.isChanged
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean

        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Built through the parameterless constructor, so no new key or stamps are generated. Only the
    ''' ten backing fields assigned below are carried over, so DisplayName and SortOrder on the copy
    ''' keep their initial values.
    ''' </summary>
    Public Overridable Function CloneMe() As cApplicationMilestone
        Dim p As cApplicationMilestone = New cApplicationMilestone

        p.ID = Me._ID
        p.VApp_ID = Me._VApp_ID
        p.MilestoneCd = Me._MilestoneCd
        p.DueDt = Me._DueDt
        p.ActualDt = Me._ActualDt
        p.TicklerIn = Me._TicklerIn
        p.InsertStfpID = Me._InsertStfpID
        p.InsertDt = Me._InsertDt
        p.ModifyStfpID = Me._ModifyStfpID
        p.ModifyDt = Me._ModifyDt
        Return p

    End Function

End Class
