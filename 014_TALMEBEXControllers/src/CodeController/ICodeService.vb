Imports TALMEBEX.CodeController.Interface.BusinessEntities

Namespace CodeController.Interface.Services

    ''' <summary>
    ''' Code tables by table id (CodeNames.CodeType values are table ids too).
    ''' </summary>
    Public Interface ICodeService

        ''' <summary>
        ''' Every code of the table, active and inactive, in display order.
        ''' </summary>
        Function GetCodeList(ByVal codeTable As Integer) As cCodeRequestResponse

        ''' <summary>
        ''' The same list as GetCodeList(codeTable); the second argument is not used.
        ''' </summary>
        Function GetCodeList(ByVal codeTable As Integer, ByVal notUsed As Boolean) As cCodeRequestResponse

        ''' <summary>
        ''' The table's codes, only those with Status "A" when activeOnly, with an empty code first
        ''' when withBlank.
        ''' </summary>
        Function GetCodeList(ByVal codeTable As Integer, ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As cCodeRequestResponse

        ''' <summary>
        ''' The long description of a code (padding ignored), or an empty string when the table has
        ''' no such code.
        ''' </summary>
        Function GetCodeDescription(ByVal codeTable As Integer, ByVal code As String) As String

    End Interface

End Namespace
