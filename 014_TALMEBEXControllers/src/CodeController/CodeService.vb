Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services

Namespace CodeController.Services

    ''' <summary>
    ''' Code tables read from Data\codes.xml. Every call returns new objects, so callers may keep or
    ''' change what they get.
    ''' </summary>
    Public Class CodeService
        Implements ICodeService

        ''' <summary>
        ''' Handed unchanged to ReferenceData.Load on every call, which uses the Data folder beside
        ''' the assembly when this is Nothing or empty.
        ''' </summary>
        Private ReadOnly _dataFolder As String
        ''' <summary>
        ''' Stays Nothing until the first call to Table, then holds every table of codes.xml for the
        ''' life of this instance. Keys are table ids; values are rows already sorted by display
        ''' sequence.
        ''' </summary>
        Private _tables As Dictionary(Of Integer, List(Of cCode))

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding codes.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = dataFolder
        End Sub

        Public Function GetCodeList(ByVal codeTable As Integer) As cCodeRequestResponse Implements ICodeService.GetCodeList
            ' Both flags are False, so the list holds inactive codes too and has no blank row.
            Return GetCodeList(codeTable, False, False)
        End Function

        Public Function GetCodeList(ByVal codeTable As Integer, ByVal notUsed As Boolean) As cCodeRequestResponse Implements ICodeService.GetCodeList
            Return GetCodeList(codeTable, False, False)
        End Function

        Public Function GetCodeList(ByVal codeTable As Integer, ByVal withBlank As Boolean, ByVal activeOnly As Boolean) As cCodeRequestResponse Implements ICodeService.GetCodeList
            Dim response As New cCodeRequestResponse
            ' The blank row is added before the loop, so the activeOnly filter never removes it.
            If withBlank Then
                response.cCodeList.Add(New cCode With {.AssignedCd = String.Empty, .LongDc = String.Empty, .Status = "A"})
            End If
            For Each code As cCode In Table(codeTable)
                If Not activeOnly OrElse code.Status = "A" Then
                    ' Adds a CloneMe copy rather than the row held in _tables, which later calls
                    ' hand out again.
                    response.cCodeList.Add(code.CloneMe())
                End If
            Next
            Return response
        End Function

        Public Function GetCodeDescription(ByVal codeTable As Integer, ByVal code As String) As String Implements ICodeService.GetCodeDescription
            ' A Nothing code counts as empty. Both sides are trimmed because ReferenceData.Code
            ' pads stored codes with spaces. For example, " y" finds a stored "Y" plus padding,
            ' since case is ignored too.
            Dim wanted As String = If(code, String.Empty).Trim()
            For Each row As cCode In Table(codeTable)
                ' With duplicate codes, the first in display order wins.
                If row.AssignedCd.Trim().Equals(wanted, StringComparison.OrdinalIgnoreCase) Then
                    Return row.LongDc
                End If
            Next
            ' Also the result for an unknown table, because Table returns an empty list for it.
            Return String.Empty
        End Function

        ''' <summary>
        ''' The rows of one table in display order; an unknown table is empty.
        ''' </summary>
        Private Function Table(ByVal codeTable As Integer) As List(Of cCode)
            If _tables Is Nothing Then
                Dim tables As New Dictionary(Of Integer, List(Of cCode))
                For Each tableElement As XElement In ReferenceData.Load(_dataFolder, "codes.xml").Elements("codeTable")
                    Dim rows As New List(Of cCode)
                    For Each codeElement As XElement In tableElement.Elements("code")
                        rows.Add(New cCode With {
                            .AssignedCd = ReferenceData.Code(codeElement, "cd"),
                            .LongDc = ReferenceData.Text(codeElement, "longDc"),
                            .DisplaySeqNr = ReferenceData.NullableInteger(codeElement, "seq"),
                            .Status = If(ReferenceData.IsActive(codeElement), "A", "D")})
                    Next
                    ' A missing or non-numeric id makes Integer.Parse throw. A repeated id
                    ' overwrites the earlier table. Rows without seq sort as Integer.MaxValue, so
                    ' they go last, and OrderBy keeps file order among ties. For example, seqs 2,
                    ' none, 1 come out as 1, 2, none.
                    tables(Integer.Parse(ReferenceData.Text(tableElement, "id"))) = rows.OrderBy(Function(c) c.DisplaySeqNr.GetValueOrDefault(Integer.MaxValue)).ToList()
                Next
                ' Assigned only after every table has parsed. A failure partway leaves _tables
                ' Nothing, so the next call reads the file again.
                _tables = tables
            End If
            Dim result As List(Of cCode) = Nothing
            ' The empty list for an unknown id is not stored, so each such call gets a fresh one.
            If Not _tables.TryGetValue(codeTable, result) Then
                result = New List(Of cCode)
            End If
            Return result
        End Function

    End Class

End Namespace
