Imports System.Runtime.CompilerServices

Namespace [Interface].WICExtensions

    ''' <summary>
    ''' String helpers for code values. Codes are stored padded with spaces to the code column width
    ''' of four characters ("A   ", "SUM "), while the program writes them as short literals.
    ''' </summary>
    Public Module WICExtensions

        ''' <summary>
        ''' The width every code is stored with.
        ''' </summary>
        Private Const CodeWidth As Integer = 4

        ''' <summary>
        ''' True when both codes are the same once their padding is removed, ignoring case. Nothing
        ''' counts as an empty code.
        ''' </summary>
        <Extension()> _
        Public Function IsEqual(ByVal value As String, ByVal other As String) As Boolean
            Return String.Equals(If(value, String.Empty).Trim(), If(other, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Same comparison as IsEqual.
        ''' </summary>
        <Extension()> _
        Public Function EqualsMe(ByVal value As String, ByVal other As String) As Boolean
            Return IsEqual(value, other)
        End Function

        ''' <summary>
        ''' The stored form of a literal code: padded on the right to the code width, for example
        ''' "PA" becomes "PA  ". Longer values are returned unchanged.
        ''' </summary>
        <Extension()> _
        Public Function AssignCode(ByVal value As String) As String
            Return If(value, String.Empty).PadRight(CodeWidth)
        End Function

    End Module

End Namespace
