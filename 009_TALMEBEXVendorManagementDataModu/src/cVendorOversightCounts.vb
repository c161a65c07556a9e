' Holds four optional vendor oversight counts (active, monitored, closed, ongoing) and derives
' display percentages from them. Each ratio divides one count by Active, reads a missing count as
' 0, returns 0 when Active is 0 and clamps the result to the range 0 to 1. The Display properties
' format those ratios as invariant-culture percentages. TotalPercentage adds the ongoing and
' closed ratios and clamps again. The save-tracking methods rely only on the isNew and isChanged
' flags inherited from the base business object.
Imports TALMEBEX.Infrastructure.[Interface]
Imports TALMEBEX.Infrastructure.[Interface].BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable(), HasSelfValidation()> _
Public Class cVendorOversightCounts
    Inherits cWICBusinessObject

#Region " Private member variables "

    ''' <summary>
    ''' Every count is nullable; the derived properties pass them to Convert.ToInt32, which reads a
    ''' count with no value as 0.
    ''' </summary>
    Private _Active As Nullable(Of Integer)
    Private _Monitored As Nullable(Of Integer)
    Private _Closed As Nullable(Of Integer)
    Private _OnGoing As Nullable(Of Integer)

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()


    End Sub

#End Region

#Region " Public Properties "

    Public Overridable Property Active As Nullable(Of Integer)
        Get
            Return _Active
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _Active = value
        End Set
    End Property

    Public Overridable Property Monitored As Nullable(Of Integer)
        Get
            Return _Monitored
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _Monitored = value
        End Set
    End Property

    Public Overridable Property Closed As Nullable(Of Integer)
        Get
            Return _Closed
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _Closed = value
        End Set
    End Property

    Public Overridable Property OnGoing As Nullable(Of Integer)
        Get
            Return _OnGoing
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _OnGoing = value
        End Set
    End Property

    ''' <summary>
    ''' True when the object is new or changed; the entity containers call this on each item to
    ''' decide whether a save is pending.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Exact negation of CheckIfSaveNeeded with no side effects, so a container can call it purely
    ''' to decide whether to drop this item.
    ''' </summary>
    Public Overridable Function RemoveUnchanged() As Boolean
        Return Not (Me.isNew OrElse Me.isChanged)
    End Function

    ''' <summary>
    ''' Copies only the four counts; the clone's isNew and isChanged flags are not copied from this
    ''' instance but come from its own construction.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorOversightCounts
        Dim cloned As New cVendorOversightCounts

        cloned.Active = _Active
        cloned.Monitored = _Monitored
        cloned.Closed = _Closed
        cloned.OnGoing = _OnGoing

        Return cloned
    End Function

    Public ReadOnly Property ClosedDisplay() As String
        Get
            ' The invariant "P" pattern gives the same text in every user culture, for example a
            ' ratio of 0.75 shows as "75.00 %".
            Return ClosedRatio.ToString("P", System.Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    ReadOnly Property ClosedRatio() As Double
        Get
            ' A zero or missing Active returns 0.0 before dividing; otherwise the ratio would be
            ' infinite or NaN, which Convert.ToDecimal below rejects with an OverflowException.
            If Convert.ToInt32(Active) = 0 Then
                Return 0.0
            End If
            ' The / operator on two Integers does floating-point division, so Closed 3 over Active
            ' 4 gives 0.75 rather than 0.
            Dim x As Double = (Convert.ToInt32(Closed) / Convert.ToInt32(Active))
            Dim _Percent As Decimal = Convert.ToDecimal(x * 100)

            ' Clamps the ratio to 0..1: Closed 6 over Active 4 gives 1.5, whose percent of 150
            ' exceeds 100, so 1.0 is returned; a negative count gives 0.0.
            If _Percent < 0 Then
                x = 0.0
            ElseIf _Percent > 100 Then
                x = 1.0
            End If
            Return x
        End Get
    End Property

    Public ReadOnly Property MonitoredDisplay() As String
        Get
            Return MonitoredRatio.ToString("P", System.Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    ReadOnly Property MonitoredRatio() As Double
        Get
            If Convert.ToInt32(Active) = 0 Then
                Return 0.0
            End If
            ' Same scheme as ClosedRatio with Monitored as the numerator; Monitored 1 over Active
            ' 8 gives 0.125.
            Dim x As Double = (Convert.ToInt32(Monitored) / Convert.ToInt32(Active))
            Dim _Percent As Decimal = Convert.ToDecimal(x * 100)

            If _Percent < 0 Then
                x = 0.0
            ElseIf _Percent > 100 Then
                x = 1.0
            End If
            Return x
        End Get
    End Property

    Public ReadOnly Property OnGoingDisplay() As String
        Get
            Return OnGoingRatio.ToString("P", System.Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    ReadOnly Property OnGoingRatio() As Double
        Get
            If Convert.ToInt32(Active) = 0 Then
                Return 0.0
            End If
            ' Same scheme with OnGoing as the numerator; OnGoing 10 over Active 5 gives 2.0, which
            ' is clamped to 1.0.
            Dim x As Double = (Convert.ToInt32(OnGoing) / Convert.ToInt32(Active))
            Dim _Percent As Decimal = Convert.ToDecimal(x * 100)

            If _Percent < 0 Then
                x = 0.0
            ElseIf _Percent > 100 Then
                x = 1.0
            End If
            Return x
        End Get
    End Property

    Public ReadOnly Property TotalCount() As Integer
        Get
            ' Counts only ongoing plus closed items, reading each missing value as 0; Active and
            ' Monitored are not part of this total.
            Return Convert.ToInt32(OnGoing) + Convert.ToInt32(Closed)
        End Get
    End Property

    Public ReadOnly Property TotalPercentage() As Double
        Get
            ' Both ratios are already clamped, so their sum lies in 0..2 and is clamped again:
            ' Active 10, OnGoing 7 and Closed 6 give 0.7 + 0.6 = 1.3, reported as 1.0.
            Dim x As Double = OnGoingRatio + ClosedRatio
            Dim _Percent As Decimal = Convert.ToDecimal(x * 100)

            If _Percent < 0 Then
                x = 0.0
            ElseIf _Percent > 100 Then
                x = 1.0
            End If

            Return x
        End Get
    End Property
    Public ReadOnly Property TotalPercentageDisplay() As String
        Get
            Return TotalPercentage.ToString("P", System.Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

#End Region

End Class
