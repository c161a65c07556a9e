' Stand-in for the check printer behind TALMEBEX.PrintCheckController. It prints nothing: each
' batch of checks is written as a text file named after the batch, in the folder named by the
' environment variable TALMEBEX_OUTPUT_DIR, else in a folder "Output" beside the program.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Global.TALMEBEX.PrintCheckController.Interface.BusinessEntities

    ''' <summary>
    ''' One check (food instrument) to print.
    ''' </summary>
    Public Class cPrintedCheck
        Public Property Number As String
        Public Property FISeqNumber As Integer
        Public Property FirstUseDt As Date
        Public Property LastUseDt As Date
        Public Property FFFamilyID As Integer
        Public Property MemberId As Integer
        Public Property AgencyClinicID As String
        Public Property ParticipantName As String
        Public Property PayExactlyAmt As Decimal
    End Class

    ''' <summary>
    ''' A batch of checks printed together.
    ''' </summary>
    Public Class cPrintedChecksEntity

        Public Sub New(ByVal agencyClinicId As String)
            Me.AgencyClinicId = agencyClinicId
        End Sub

        Public ReadOnly Property AgencyClinicId As String
        Public ReadOnly Property PrintedChecks As New List(Of cPrintedCheck)

    End Class

End Namespace

Namespace Global.TALMEBEX.PrintCheckController.Interface.Services

    Public Interface IPrintCheckService

        ''' <summary>
        ''' Prints the checks. Returns 0 when they were printed, else the id of the message that
        ''' tells why not.
        ''' </summary>
        Function PrintReissueToVendorChecks(ByVal checks As TALMEBEX.PrintCheckController.Interface.BusinessEntities.cPrintedChecksEntity) As Integer

    End Interface

End Namespace

Namespace Global.TALMEBEX.PrintCheckController.Services

    Public Class PrintCheckService
        Implements TALMEBEX.PrintCheckController.Interface.Services.IPrintCheckService

        ''' <summary>
        ''' The message shown when the checks could not be written.
        ''' </summary>
        Public Const PrintFailedMessageId As Integer = 27458

        Public Function PrintReissueToVendorChecks(ByVal checks As TALMEBEX.PrintCheckController.Interface.BusinessEntities.cPrintedChecksEntity) As Integer Implements TALMEBEX.PrintCheckController.Interface.Services.IPrintCheckService.PrintReissueToVendorChecks
            Dim folder As String = Environment.GetEnvironmentVariable("TALMEBEX_OUTPUT_DIR")
            If String.IsNullOrEmpty(folder) Then
                folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output")
            End If

            Dim text As New StringBuilder()
            text.AppendLine("Reissue to vendor checks, batch " & checks.AgencyClinicId)
            For Each check In checks.PrintedChecks
                text.AppendLine(String.Format(CultureInfo.InvariantCulture,
                    "Check {0} (FI seq {1}) valid {2:yyyy-MM-dd} to {3:yyyy-MM-dd}; agency-clinic {4}, family {5}, member {6}, {7}; pay exactly {8:0.00}",
                    check.Number, check.FISeqNumber, check.FirstUseDt, check.LastUseDt, check.AgencyClinicID,
                    check.FFFamilyID, check.MemberId, check.ParticipantName, check.PayExactlyAmt))
            Next

            Try
                Directory.CreateDirectory(folder)
                Dim fileName As String = String.Format(CultureInfo.InvariantCulture, "Checks_{0}_{1:yyyyMMdd_HHmmss_fff}.txt", checks.AgencyClinicId, Date.Now)
                File.WriteAllText(Path.Combine(folder, fileName), text.ToString())
            Catch ex As IOException
                Return PrintFailedMessageId
            Catch ex As UnauthorizedAccessException
                Return PrintFailedMessageId
            End Try
            Return 0
        End Function

    End Class

End Namespace
