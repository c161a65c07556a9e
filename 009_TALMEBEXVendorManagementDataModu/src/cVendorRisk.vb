' Represents a vendor risk period with effective and end dates, a VRT_ID key and an optional
' VInv_ID link, and checks itself through the Enterprise Library self-validation hook. The
' two-argument constructor seeds a new record by calling SetKey, SetInsertStamps, SetModifyStamps
' and SetDefaultValues in that order. The nullable display properties translate DateTime.MinValue
' to and from Nothing, and Validate reads them to tell an unset date from a real one. Two
' investigation display strings sit alongside the stored fields; CloneMe does not copy them and
' Validate does not read them.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorRisk
    Inherits cWICBusinessObject

    Private _ID As Guid
    Private _Vend_ID As Guid
    Private _EffectiveDt As DateTime
    ''' <summary>
    ''' DateTime.MinValue in EffectiveDt or EndDt stands for an unset date, and both the Display
    ''' properties and Validate depend on that convention.
    ''' </summary>
    Private _EndDt As DateTime
    Private _VRT_ID As Guid
    ''' <summary>
    ''' Nullable, unlike VRT_ID, which Validate requires to differ from Guid.Empty.
    ''' </summary>
    Private _VInv_ID As Nullable(Of Guid)

    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime

    ''' <summary>
    ''' Initialized to String.Empty so both investigation display getters return an empty string
    ''' rather than Nothing until a value is set.
    ''' </summary>
    Private _investigationClosedDisplay As String = String.Empty
    Private _investigationStatusDisplay As String = String.Empty

    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property
    Public Overridable Property Vend_ID() As Guid
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Guid)
            _Vend_ID = value
        End Set
    End Property
    Public Overridable Property EffectiveDt() As DateTime
        Get
            Return _EffectiveDt
        End Get
        Set(ByVal value As DateTime)
            _EffectiveDt = value
        End Set
    End Property
    Public Overridable Property EndDt() As DateTime
        Get
            Return _EndDt
        End Get
        Set(ByVal value As DateTime)
            _EndDt = value
        End Set
    End Property
    Public Overridable Property VRT_ID() As Guid
        Get
            Return _VRT_ID
        End Get
        Set(ByVal value As Guid)
            _VRT_ID = value
        End Set
    End Property
    Public Overridable Property VInv_ID() As Nullable(Of Guid)
        Get
            Return _VInv_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _VInv_ID = value
        End Set
    End Property

    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property
    Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As DateTime)
            _InsertDt = value
        End Set
    End Property
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property
    Public Overridable Property ModifyDt() As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As DateTime)
            _ModifyDt = value
        End Set
    End Property

    Public Overridable Function CheckIfSaveNeeded() As Boolean
        Return isNew OrElse isChanged
    End Function

    Public Overridable Function RemoveUnchanged() As Boolean
        Return (Not (isNew OrElse isChanged))
    End Function

    ''' <summary>
    ''' Copies the ten stored fields. The two investigation display strings are not copied, so the
    ''' clone starts with String.Empty in both.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorRisk
        Return New cVendorRisk With {.ID = _ID _
                                , .Vend_ID = _Vend_ID _
                                , .EffectiveDt = _EffectiveDt _
                                , .EndDt = _EndDt _
                                , .VRT_ID = _VRT_ID _
                                , .VInv_ID = _VInv_ID _
                                , .InsertStfpID = _InsertStfpID _
                                , .InsertDt = _InsertDt _
                                , .ModifyStfpID = _ModifyStfpID _
                                , .ModifyDt = _ModifyDt _
                                }

    End Function

    Public Sub New()
        ' add default constructor
    End Sub

    ''' <summary>
    ''' The parameter isNew hides the inherited member here. With False no helper runs, so every key
    ''' and date stays at its default, and Validate then reports those values as missing.
    ''' </summary>
    Public Sub New(ByVal isNew As Boolean, ByVal parentGuid As Guid)
        If isNew Then
            SetKey()
            SetInsertStamps()
            SetModifyStamps()
            SetDefaultValues(parentGuid)
        End If
    End Sub

    ''' <summary>
    ''' The getter maps DateTime.MinValue to Nothing and any other value to itself. The setter maps
    ''' Nothing back to MinValue, so setting Nothing leaves EffectiveDt at MinValue and HasValue
    ''' False on the next read.
    ''' </summary>
    Public Property EffectiveDtDisplay() As Nullable(Of DateTime)
        Get
            If EffectiveDt.Equals(DateTime.MinValue) Then
                Return Nothing
            Else
                Return Convert.ToDateTime(EffectiveDt)
            End If
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If value.HasValue Then
                EffectiveDt = Convert.ToDateTime(value)
            Else
                EffectiveDt = DateTime.MinValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same MinValue-to-Nothing mapping as EffectiveDtDisplay, applied to EndDt.
    ''' </summary>
    Public Property EndDtDisplay() As Nullable(Of DateTime)
        Get
            If EndDt.Equals(DateTime.MinValue) Then
                Return Nothing
            Else
                Return Convert.ToDateTime(EndDt)
            End If
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            If value.HasValue Then
                EndDt = Convert.ToDateTime(value)
            Else
                EndDt = DateTime.MinValue
            End If
        End Set
    End Property

    Public Property InvestigationStatusDisplay() As String
        Get
            Return Me._investigationStatusDisplay
        End Get
        Set(ByVal value As String)
            Me._investigationStatusDisplay = value
        End Set
    End Property

    Public Property InvestigationClosedDisplay() As String
        Get
            Return Me._investigationClosedDisplay
        End Get
        Set(ByVal value As String)
            Me._investigationClosedDisplay = value
        End Set
    End Property
    Private Sub SetDefaultValues(ByVal parentGuid As Guid)
        Me.Vend_ID = parentGuid
    End Sub

    Private Sub SetKey()
        Me.ID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' Each call gives ModifyStfpID a fresh GUID and ModifyDt the current local time; within this
    ''' class only the constructor calls it.
    ''' </summary>
    Private Sub SetModifyStamps()
        Me.ModifyDt = Now
        Me.ModifyStfpID = Guid.NewGuid
    End Sub

    Private Sub SetInsertStamps()
        Me.InsertStfpID = Guid.NewGuid
        Me.InsertDt = Now
    End Sub

    ''' <summary>
    ''' Runs when Enterprise Library validates the object, because the class carries
    ''' HasSelfValidation and this method carries SelfValidation. It appends results to the passed
    ''' collection and never clears it.
    ''' </summary>
    <SelfValidation()> _
    Public Sub Validate(ByVal results As ValidationResults)

        ' A missing effective date, end date or Risk Type each adds its own result with code 9001,
        ' so a default-constructed record yields three results.
        If Not Me.EffectiveDtDisplay.HasValue Then
            Dim propertyNames As List(Of String) = New List(Of String)()
            propertyNames.Add("Effective Date")
            results.AddResult(New WICValidationResult(propertyNames, "9001", Me, "Effective Date", Nothing, Nothing))
        End If

        If Not Me.EndDtDisplay.HasValue Then
            Dim propertyNames As List(Of String) = New List(Of String)()
            propertyNames.Add("Risk End Date")
            results.AddResult(New WICValidationResult(propertyNames, "9001", Me, "Risk End Date", Nothing, Nothing))
        End If

        If Me.VRT_ID.Equals(Guid.Empty) Then
            Dim propertyNames As List(Of String) = New List(Of String)()
            propertyNames.Add("Risk Type")
            results.AddResult(New WICValidationResult(propertyNames, "9001", Me, "Risk Type", Nothing, Nothing))
        End If

        ' The order check runs only when both dates are set. For example, an EffectiveDt one day
        ' after EndDt adds one 9022 result naming both properties, while equal dates pass because
        ' the comparison is strict.
        If Me.EndDtDisplay.HasValue Then
            If Me.EffectiveDtDisplay.HasValue Then
                If Me.EffectiveDt > Me.EndDt Then
                    Dim propertyNames As List(Of String) = New List(Of String)()
                    propertyNames.Add("Risk End Date")
                    propertyNames.Add("Effective Date")
                    results.AddResult(New WICValidationResult(propertyNames, "9022", Me, "Risk End Date", Nothing, Nothing))
                End If
            End If
        End If

    End Sub
End Class ' end of cVendorRisk class
