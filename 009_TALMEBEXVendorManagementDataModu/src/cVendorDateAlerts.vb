' Carries one alert row about a vendor and turns it into display text. The row holds a kind in
' Type plus three free strings, Var1 to Var3, whose meaning depends on that kind. HyperLinkPrefix
' and HyperLinkSuffix build sentence pieces from Type using Var1 and, for underpayments, Var3,
' while HyperLinkText returns Var2. CheckIfSaveNeeded, RemoveUnchanged and CloneMe follow the
' save-tracking pattern of the other vendor objects, using the isNew and isChanged flags inherited
' from cWICBusinessObject.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

<Serializable()> _
<HasSelfValidation()> _
Public Class cVendorDateAlerts
    Inherits cWICBusinessObject


    Dim _FFVendorID As Nullable(Of Integer)
    Public Overridable Property FFVendorID() As Nullable(Of Integer)
        Get
            Return _FFVendorID
        End Get
        Set(Value As Nullable(Of Integer))
            _FFVendorID = Value
        End Set
    End Property

    Dim _StoreName As String
    Public Overridable Property StoreName() As String
        Get
            Return _StoreName
        End Get
        Set(Value As String)
            _StoreName = Value
        End Set
    End Property

    Dim _Type As String
    Public Overridable Property Type() As String
        Get
            Return _Type
        End Get
        Set(Value As String)
            _Type = Value
        End Set
    End Property

    Dim _Var1 As String
    Public Overridable Property Var1() As String
        Get
            Return _Var1
        End Get
        Set(Value As String)
            _Var1 = Value
        End Set
    End Property

    Dim _Var2 As String
    Public Overridable Property Var2() As String
        Get
            Return _Var2
        End Get
        Set(Value As String)
            _Var2 = Value
        End Set
    End Property

    Dim _Var3 As String
    Public Overridable Property Var3() As String
        Get
            Return _Var3
        End Get
        Set(Value As String)
            _Var3 = Value
        End Set
    End Property

    Dim _VendorID As Nullable(Of Guid)
    Public Overridable Property VendorID() As Nullable(Of Guid)
        Get
            Return _VendorID
        End Get
        Set(Value As Nullable(Of Guid))
            _VendorID = Value
        End Set
    End Property

    Dim _LinkID As Nullable(Of Guid)
    Public Overridable Property LinkID() As Nullable(Of Guid)
        Get
            Return _LinkID
        End Get
        Set(Value As Nullable(Of Guid))
            _LinkID = Value
        End Set
    End Property

    Dim _LA_ID As Nullable(Of Guid)
    Public Overridable Property LA_ID() As Nullable(Of Guid)
        Get
            Return _LA_ID
        End Get
        Set(Value As Nullable(Of Guid))
            _LA_ID = Value
        End Set
    End Property


    ''' <summary>
    ''' Always the negation of RemoveUnchanged: a row needs saving exactly when it is new or
    ''' changed.
    ''' </summary>
    Public Overridable Function CheckIfSaveNeeded() As Boolean

        Return isNew OrElse isChanged

    End Function

    Public Overridable Function RemoveUnchanged() As Boolean

        Return Not (isNew OrElse isChanged)

    End Function

    ''' <summary>
    ''' Copies only the nine properties declared here into a fresh instance. A property added to the
    ''' class must also be added here, or the copy will hold its default.
    ''' </summary>
    Public Overridable Function CloneMe() As cVendorDateAlerts

        Dim c As New cVendorDateAlerts
        c.FFVendorID = _FFVendorID
        c.StoreName = _StoreName
        c.Type = _Type
        c.Var1 = _Var1
        c.Var2 = _Var2
        c.Var3 = _Var3
        c.VendorID = _VendorID
        c.LinkID = _LinkID
        c.LA_ID = _LA_ID
        Return c

    End Function


    ''' <summary>
    ''' Left-pads the ID with zeros to five characters, so 42 becomes "00042". IDs of five or more
    ''' digits come back unchanged.
    ''' </summary>
    Public ReadOnly Property PaddedFFVendorID() As String
        Get
            Return FFVendorID.ToString.PadLeft(5, Char.Parse("0"))
        End Get
    End Property

    ''' <summary>
    ''' Starts from Type itself, so a type not listed below returns its own name as the prefix.
    ''' Cases match the whole Type string exactly. For CMPUnpaid, Var1 is shown as currency in the
    ''' current culture: "12.5" gives "CMP payment of $12.50 due on " under en-US.
    ''' </summary>
    Public Function HyperLinkPrefix() As String
        Dim myString As String = Type
        Select Case Type
            Case Is = "Feedback"
                myString = "Feedback type """ & Var1 & """ made on "
            Case Is = "Investigation"
                myString = "Investigation type """ & Var1 & """ dated "
            Case Is = "ApplicationMilestone"
                myString = "Application milestone """ & Var1 & """ scheduled for "
            Case Is = "CMPUnpaid"
                myString = "CMP payment of " & Convert.ToDouble(Var1).ToString("c") & " due on "
            Case Is = "Underpaid"
                myString = "CMP payment received on "
            Case Is = "Training planned"
                myString = "Training on """ & Var1 & """ has been scheduled for "
            Case Is = "Training overdue"
                myString = "Training on """ & Var1 & """ scheduled for "
            Case Is = "Sanctions"
                myString = "Sanction Points Threshold - This vendor has reached the maximum threshold for sanction points.  Current total sanction points: "
            Case Is = "Violations"
                myString = "This vendor should be sanctioned.  Current total sanction points: "
            Case Is = "Referred audit", "Referred buy test", "Referred monitoring", "Referred feedback"
                myString = """Refer to Food Stamps"" alert dated "
        End Select

        Return myString
    End Function

    ''' <summary>
    ''' Types not listed get an empty suffix, unlike HyperLinkPrefix, which falls back to Type. For
    ''' Underpaid, Var1 is the amount received and Var3 the amount expected. Var1 "50" with Var3
    ''' "75" gives " in the amount of $50.00 is less than the expected payment amount of $75.00."
    ''' under en-US.
    ''' </summary>
    Public Function HyperLinkSuffix() As String
        Dim myString As String
        Select Case Type
            Case Is = "Feedback"
                myString = " has not been closed."
            Case Is = "Investigation"
                myString = " has not been closed."
            Case Is = "ApplicationMilestone"
                myString = " has not been completed."
            Case Is = "CMPUnpaid"
                myString = " has not been received."
            Case Is = "Underpaid"
                myString = " in the amount of " & Convert.ToDouble(Var1).ToString("c") & " is less than the expected payment amount of " & Convert.ToDouble(Var3).ToString("c") & "."
            Case Is = "Training planned"
                myString = "."
            Case Is = "Training overdue"
                myString = " has not been completed."
            Case Is = "Sanctions"
                myString = "."
            Case Is = "Violations"
                myString = "."
            Case Is = "Referred audit", "Referred buy test", "Referred monitoring", "Referred feedback"
                myString = " has been scheduled for this Vendor."
            Case Else
                myString = ""
        End Select

        Return myString
    End Function

    ''' <summary>
    ''' Returns Var2 for every type, because the Select has only a Case Else branch.
    ''' </summary>
    Public Function HyperLinkText() As String
        Dim myString As String

        Select Case Type
            Case Else
                myString = Var2
        End Select

        Return myString
    End Function

End Class
