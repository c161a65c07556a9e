Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.VMViewModule
Imports TALMEBEX.FoodBenefits

''' <summary>
''' The food benefits screens (010) as the shell opens them from their nodes, on the in-process
''' server's seed: 60000101 redeemed, 60000102 rejected and never reissued, 60000103 already
''' reissued, 60000105 voided; new FI numbers start at 70000001.
''' </summary>
Public Class FoodBenefitsTests

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Text(ByVal view As Form, ByVal name As String) As String
        Return Find(Of Control)(view, name).Text
    End Function

    ''' <summary>
    ''' The shell's message list, the codes only.
    ''' </summary>
    Private Shared Function Messages(ByVal shell As TALMEBEX.Shell.ShellForm) As String()
        Return Find(Of ListBox)(shell, "lstMessages").Items.Cast(Of String)().Select(Function(m) m.Split(" "c)(0)).ToArray()
    End Function

    Private Shared Sub Retrieve(ByVal view As Form, ByVal fiNumber As String)
        Find(Of TextBox)(view, "txtFINumber").Text = fiNumber
        Find(Of Button)(view, "btnRetrieveFI").PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Types the pay-exactly amount and leaves the box, so the amount is written to the FI.
    ''' </summary>
    Private Shared Sub EnterAmount(ByVal view As Form, ByVal amount As String)
        Dim box As TextBox = Find(Of TextBox)(view, "txtPayExactlyAmount")
        box.Text = amount
        box.DataBindings(0).WriteValue()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub FILookupShowsTheFIWithItsRejectionAndVendor()
        Dim shell = StartShell()
        Dim view = Open(shell, "nodeFIDetail")
        Assert.Equal({"9001"}, Messages(shell))

        Retrieve(view, "60000102")
        Assert.Empty(Messages(shell))
        Assert.Equal(Date.Today.AddDays(-45).ToString("MM/dd/yyyy"), Text(view, "lblFirstDateToUseData"))
        Assert.Equal("Full Package", Text(view, "lblProrationData"))
        Assert.Equal("jsmith", Text(view, "lblStaffMemberData"))
        Assert.Equal("$35.80", Text(view, "lblRedeemedAmountData"))
        Assert.Equal(Date.Today.AddDays(-20).ToString("MM/dd/yyyy"), Text(view, "lblRequestedDateData"))
        Assert.Equal("$35.80", Text(view, "lblRequestedAmountData"))
        Assert.Equal("Not authorized", Text(view, "lblRejectedCodeData"))
        Assert.StartsWith("10003" & vbNewLine & "Corner Pantry Dover", Text(view, "lblVendorData"))
        Assert.Equal("Yes", Text(view, "lblVendorUsesACHData"))
        Assert.Equal("No", Text(view, "lblReissuedToVendorData"))
        shell.Close()
    End Sub

    <Fact>
    Public Sub ReissuePrintsACheckForANewFIAndMarksTheOriginal()
        Dim output As String = Path.Combine(Path.GetTempPath(), "FoodBenefitsTests_" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("TALMEBEX_OUTPUT_DIR", output)
        Dim shell = StartShell()
        Dim view = Open(shell, "nodeReissueFI")
        Dim print As Button = Find(Of Button)(view, "btnPrint")

        Retrieve(view, "60000102")
        Assert.Equal("$35.80", Text(view, "lblPaymentRequestedData"))
        Assert.Equal({"9001"}, Messages(shell))
        Assert.False(print.Enabled)
        EnterAmount(view, "35.80")
        Assert.True(print.Enabled)

        print.PerformClick()
        Application.DoEvents()
        Assert.Equal("70000001", Text(view, "lblNewFINumberData"))
        Assert.False(print.Enabled)

        ' The new FI is saved and the original is marked; the view holds the server's reply.
        Assert.True(DirectCast(view, IReissueFItoVendor).CurrentFI.ReissuedToVendorIn)
        Dim check As String = File.ReadAllText(Directory.GetFiles(output).Single())
        Assert.Contains("Check 70000001", check)
        Assert.Contains("pay exactly 35.80", check)

        ' The saved reissue is found by the lookup, and the original can't be reissued again.
        Retrieve(view, "60000102")
        Assert.Equal({"27457"}, Messages(shell))
        Assert.False(print.Enabled)
        Dim lookup = Open(shell, "nodeFIDetail")
        Retrieve(lookup, "70000001")
        Assert.Empty(Messages(shell))
        Assert.Equal("60000102", Text(lookup, "lblOriginalFINumberData"))
        Assert.Equal("Yes", Text(lookup, "lblReissuedToVendorData"))
        Assert.Equal(String.Empty, Text(lookup, "lblRejectedCodeData"))
        shell.Close()
        Directory.Delete(output, True)
    End Sub

    <Fact>
    Public Sub FILookupRules()
        Dim shell = StartShell()
        Dim view = Open(shell, "nodeFIDetail")

        ' A rejection code "00" means not rejected and shows blank.
        Retrieve(view, "60000101")
        Assert.Equal(String.Empty, Text(view, "lblRejectedCodeData"))
        Assert.Equal("$42.17", Text(view, "lblRedeemedAmountData"))
        Assert.StartsWith("10001", Text(view, "lblVendorData"))

        ' An unknown number leaves nothing of the FI shown before.
        Retrieve(view, "99999999")
        Assert.Equal({"27456"}, Messages(shell))
        Assert.Equal(String.Empty, Text(view, "lblFirstDateToUseData"))
        Assert.Equal(String.Empty, Text(view, "lblVendorData"))

        ' A voided FI with no vendor.
        Retrieve(view, "60000105")
        Assert.Empty(Messages(shell))
        Assert.Equal(Date.Today.AddDays(-33).ToString("MM/dd/yyyy"), Text(view, "lblVoidDateData"))
        Assert.Equal("Lost", Text(view, "lblVoidCodeData"))
        Assert.Equal(String.Empty, Text(view, "lblVendorData"))

        Retrieve(view, String.Empty)
        Assert.Equal({"9001"}, Messages(shell))
        shell.Close()
    End Sub

    <Fact>
    Public Sub ReissueRules()
        Dim shell = StartShell()
        Dim view = Open(shell, "nodeReissueFI")
        Dim print As Button = Find(Of Button)(view, "btnPrint")
        Dim amount As TextBox = Find(Of TextBox)(view, "txtPayExactlyAmount")

        Retrieve(view, "60000103")
        Assert.Equal({"27457"}, Messages(shell))
        Assert.False(amount.Enabled)
        Assert.False(print.Enabled)

        Retrieve(view, "99999999")
        Assert.Equal({"27456"}, Messages(shell))
        Assert.False(print.Enabled)

        ' The amount may reach the maximum (Finance.FIDefaultMaxAmt 500.00) but not pass it.
        Retrieve(view, "60000102")
        Assert.True(amount.Enabled)
        EnterAmount(view, "500.01")
        Assert.Equal({"9059"}, Messages(shell))
        Assert.False(print.Enabled)
        EnterAmount(view, "500.00")
        Assert.Empty(Messages(shell))
        Assert.True(print.Enabled)
        EnterAmount(view, String.Empty)
        Assert.Equal({"9001"}, Messages(shell))
        Assert.False(print.Enabled)
        shell.Close()
    End Sub

    <Fact>
    Public Sub ScreensCloseWhenTheShellAsks()
        Dim shell = StartShell()
        Dim lookup = Open(shell, "nodeFIDetail")

        ' Another node: the shell asks the open screen to close first.
        Dim reissue = Open(shell, "nodeReissueFI")
        Assert.True(lookup.IsDisposed)
        Assert.Equal(1, shell.MainWorkspace.Controls.Count)

        ' The window closes: so does the screen.
        shell.Close()
        Assert.True(reissue.IsDisposed)
    End Sub

End Class
