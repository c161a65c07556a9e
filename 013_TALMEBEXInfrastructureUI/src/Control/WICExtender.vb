Imports System.ComponentModel

Namespace Control

    ''' <summary>
    ''' Extender of a form's labels and text boxes. A required label is shown red with a leading "*";
    ''' a text box is limited to the characters of its accepted type, its digits before the decimal
    ''' point (integer length, 0 = no limit) and, unless it can be negative, to no minus sign.
    ''' </summary>
    <ProvideProperty("Required", GetType(System.Windows.Forms.Control))> _
    <ProvideProperty("NeverResize", GetType(System.Windows.Forms.Control))> _
    <ProvideProperty("ValueType", GetType(TextBox))> _
    <ProvideProperty("IntegerLength", GetType(TextBox))> _
    <ProvideProperty("CanBeNegative", GetType(TextBox))> _
    Public Class WICExtender
        Inherits Component
        Implements IExtenderProvider

        ''' <summary>
        ''' The input rules of one text box.
        ''' </summary>
        Private Class InputRule
            Public ValueType As AcceptedType = AcceptedType.All
            Public IntegerLength As Integer
            Public CanBeNegative As Boolean
        End Class

        Private ReadOnly _rules As New Dictionary(Of TextBox, InputRule)
        Private ReadOnly _labelColors As New Dictionary(Of System.Windows.Forms.Control, Color)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
            Return TypeOf extendee Is System.Windows.Forms.Control
        End Function

        ''' <summary>
        ''' Marks a caption as required (red, with a leading "*") or takes the mark away again.
        ''' </summary>
        Public Sub SetRequired(ByVal ctl As System.Windows.Forms.Control, ByVal value As Boolean)
            If Not _labelColors.ContainsKey(ctl) Then
                _labelColors(ctl) = If(value, SystemColors.ControlText, ctl.ForeColor)
            End If
            If value Then
                ctl.ForeColor = Color.Red
                If Not ctl.Text.StartsWith("*") Then
                    ctl.Text = "*" & ctl.Text
                End If
            Else
                ctl.ForeColor = _labelColors(ctl)
                If ctl.Text.StartsWith("*") Then
                    ctl.Text = ctl.Text.Substring(1)
                End If
            End If
        End Sub

        ''' <summary>
        ''' A control that must never resize keeps its size whatever its text.
        ''' </summary>
        Public Sub SetNeverResize(ByVal ctl As System.Windows.Forms.Control, ByVal value As Boolean)
            If value Then
                ctl.AutoSize = False
            End If
        End Sub

        Public Sub SetValueType(ByVal ctl As TextBox, ByVal type As AcceptedType)
            RuleOf(ctl).ValueType = type
        End Sub

        Public Sub SetIntegerLength(ByVal ctl As TextBox, ByVal length As Byte)
            RuleOf(ctl).IntegerLength = length
        End Sub

        Public Sub SetCanBeNegative(ByVal ctl As TextBox, ByVal value As Boolean)
            RuleOf(ctl).CanBeNegative = value
        End Sub

        Private Function RuleOf(ByVal ctl As TextBox) As InputRule
            Dim rule As InputRule = Nothing
            If Not _rules.TryGetValue(ctl, rule) Then
                rule = New InputRule()
                _rules(ctl) = rule
                AddHandler ctl.KeyPress, AddressOf OnTextKeyPress
            End If
            Return rule
        End Function

        ''' <summary>
        ''' Refuses a typed character the text box's rules do not allow. Control keys always pass.
        ''' </summary>
        Private Sub OnTextKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            Dim box As TextBox = DirectCast(sender, TextBox)
            If Char.IsControl(e.KeyChar) OrElse box.ReadOnly Then
                Exit Sub
            End If
            Dim rule As InputRule = _rules(box)
            ' The text as it will be once the key is taken.
            Dim newText As String = box.Text.Remove(box.SelectionStart, box.SelectionLength).Insert(box.SelectionStart, e.KeyChar)
            e.Handled = Not Accepts(rule, e.KeyChar, newText)
        End Sub

        Private Shared Function Accepts(ByVal rule As InputRule, ByVal c As Char, ByVal newText As String) As Boolean
            Select Case rule.ValueType
                Case AcceptedType.alpha
                    Return Char.IsLetter(c) OrElse c = " "c
                Case AcceptedType.AlphaNumeric
                    Return Char.IsLetterOrDigit(c)
                Case AcceptedType.Integer, AcceptedType.Int, AcceptedType.NonZeroInteger, AcceptedType.NumericInteger, _
                     AcceptedType.NumberOnly, AcceptedType.PAN
                    Return IsNumber(rule, c, newText, False)
                Case AcceptedType.Numeric, AcceptedType.Decimal, AcceptedType.DecimalType, AcceptedType.Dec2, AcceptedType.ToNumber, _
                     AcceptedType.MONEY, AcceptedType.MoneyType, AcceptedType.Currency, AcceptedType.CurrencyTwoDecimals
                    Return IsNumber(rule, c, newText, True)
                Case Else
                    Return True
            End Select
        End Function

        Private Shared Function IsNumber(ByVal rule As InputRule, ByVal c As Char, ByVal newText As String, ByVal withDecimals As Boolean) As Boolean
            If c = "-"c Then
                Return rule.CanBeNegative AndAlso newText.LastIndexOf("-"c) = 0
            End If
            If c = "."c Then
                Return withDecimals AndAlso newText.IndexOf("."c) = newText.LastIndexOf("."c)
            End If
            If Not Char.IsDigit(c) Then
                Return False
            End If
            If rule.IntegerLength > 0 Then
                ' Only digits count: a PAN is shown with a dash before its last eight digits.
                Return newText.Split("."c)(0).Count(AddressOf Char.IsDigit) <= rule.IntegerLength
            End If
            Return True
        End Function

    End Class

End Namespace
