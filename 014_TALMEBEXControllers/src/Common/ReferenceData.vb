Imports System.IO
Imports System.Reflection

''' <summary>
''' Reads the reference data files that ship with the program (Data\*.xml beside the assembly).
''' Each file is parsed once per path and then shared by every service that reads it.
''' </summary>
Friend NotInheritable Class ReferenceData

    Private Shared ReadOnly _files As New Dictionary(Of String, XElement)(StringComparer.OrdinalIgnoreCase)

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The folder of the executing assembly plus "Data". The assembly's own place counts, not that
    ''' of a shadow copy of it.
    ''' </summary>
    Public Shared Function DefaultFolder() As String
        Return Path.Combine(Path.GetDirectoryName(New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath), "Data")
    End Function

    ''' <summary>
    ''' The root element of fileName in dataFolder (the default folder when dataFolder is empty).
    ''' </summary>
    Public Shared Function Load(ByVal dataFolder As String, ByVal fileName As String) As XElement
        If String.IsNullOrEmpty(dataFolder) Then
            dataFolder = DefaultFolder()
        End If
        Dim fullPath As String = Path.GetFullPath(Path.Combine(dataFolder, fileName))
        SyncLock _files
            Dim root As XElement = Nothing
            If Not _files.TryGetValue(fullPath, root) Then
                root = XDocument.Load(fullPath).Root
                _files.Add(fullPath, root)
            End If
            Return root
        End SyncLock
    End Function

    ''' <summary>
    ''' The attribute's text, or Nothing when the element does not have it.
    ''' </summary>
    Public Shared Function Text(ByVal element As XElement, ByVal name As String) As String
        Dim attribute As XAttribute = element.Attribute(name)
        If attribute Is Nothing Then
            Return Nothing
        End If
        Return attribute.Value
    End Function

    Public Shared Function Guid(ByVal element As XElement, ByVal name As String) As Guid
        Dim value As String = Text(element, name)
        If String.IsNullOrEmpty(value) Then
            Return System.Guid.Empty
        End If
        Return New Guid(value)
    End Function

    Public Shared Function NullableInteger(ByVal element As XElement, ByVal name As String) As Nullable(Of Integer)
        Dim value As String = Text(element, name)
        If String.IsNullOrEmpty(value) Then
            Return Nothing
        End If
        Return Integer.Parse(value, Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Shared Function NullableDecimal(ByVal element As XElement, ByVal name As String) As Nullable(Of Decimal)
        Dim value As String = Text(element, name)
        If String.IsNullOrEmpty(value) Then
            Return Nothing
        End If
        Return Decimal.Parse(value, Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Shared Function NullableBoolean(ByVal element As XElement, ByVal name As String) As Nullable(Of Boolean)
        Dim value As String = Text(element, name)
        If String.IsNullOrEmpty(value) Then
            Return Nothing
        End If
        Return Boolean.Parse(value)
    End Function

    Public Shared Function NullableDate(ByVal element As XElement, ByVal name As String) As Nullable(Of Date)
        Dim value As String = Text(element, name)
        If String.IsNullOrEmpty(value) Then
            Return Nothing
        End If
        Return Date.Parse(value, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A code as the program stores it: padded with spaces to the code width, like AssignCode.
    ''' </summary>
    Public Shared Function Code(ByVal element As XElement, ByVal name As String) As String
        Return TALMEBEX.Infrastructure.Interface.WICExtensions.AssignCode(If(Text(element, name), String.Empty))
    End Function

    ''' <summary>
    ''' True for a row whose status attribute is "A" (or absent).
    ''' </summary>
    Public Shared Function IsActive(ByVal element As XElement) As Boolean
        Dim status As String = Text(element, "status")
        Return String.IsNullOrEmpty(status) OrElse status.Trim().Equals("A", StringComparison.OrdinalIgnoreCase)
    End Function

End Class
