' Stands in for the report server that renders the program's printed reports (vendor invoice,
' price survey forms, store lists). Instead of rendering a report it writes the request - the
' report number and its parameters - to a text file, one file per request, in the folder named by
' the environment variable TALMEBEX_OUTPUT_DIR, or else in "Output" beside the program.
Imports System.IO
Imports System.Text

Namespace Global.ReportServer

    Public Class ReportServerClient

        ''' <summary>
        ''' Writes the request for report reportNumber with the given parameters (name to value) and
        ''' returns the path of the file written.
        ''' </summary>
        Public Function RequestReport(ByVal reportNumber As Integer, ByVal parameters As IDictionary) As String
            Dim folder As String = Environment.GetEnvironmentVariable("TALMEBEX_OUTPUT_DIR")
            If String.IsNullOrEmpty(folder) Then
                folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output")
            End If
            Directory.CreateDirectory(folder)

            Dim text As New StringBuilder()
            text.AppendLine(String.Format("Report {0}", reportNumber))
            text.AppendLine(String.Format("Requested {0:yyyy-MM-dd HH:mm:ss}", Date.Now))
            If parameters IsNot Nothing Then
                For Each entry As DictionaryEntry In parameters
                    text.AppendLine(String.Format("{0} = {1}", entry.Key, entry.Value))
                Next
            End If

            Dim fileName As String = Path.Combine(folder, String.Format("Report{0}_{1:yyyyMMdd_HHmmss_fff}.txt", reportNumber, Date.Now))
            File.WriteAllText(fileName, text.ToString())
            Return fileName
        End Function

    End Class

End Namespace
