Public Class LicenseTests
    Implements IDisposable

    Private ReadOnly Server As Process

    ' Starts the licence-server stand-in on a free port and points the licence client at it.
    Public Sub New()
        Dim Port As Integer = FreePort()
        Server = Process.Start(New ProcessStartInfo("mono", "LicenseServer.exe " & Port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Server.StandardOutput.ReadLine()
        General.LicenseServer = "127.0.0.1:" & Port
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
    End Sub

    ''' <summary>
    ''' Port 0 lets the system pick a free port. After Stop it is free again, though another process
    ''' could take it first.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        FreePort = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
    End Function

    <Fact>
    Public Sub ServerRefusesTheLicence()
        Dim Granted As Boolean = True

        Assert.Single(Shown(Sub() Granted = start_license()))

        Assert.False(Granted)
        ' The checkout line is "CHECKOUT", the product and pcode, here 1152.
        Assert.Equal("CHECKOUT SOFTWARE\STL2PDMS 1152", Server.StandardOutput.ReadLine())
    End Sub

    <Fact>
    Public Sub StartsFromAnotherWorkingFolder()
        Dim Start As New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "STL2PD.exe") & " productkey") With {.UseShellExecute = False, .WorkingDirectory = Path.GetTempPath()}
        Start.EnvironmentVariables("SSTLM") = General.LicenseServer
        Dim Program As Process = Process.Start(Start)
        ' Read asynchronously with a 20-second wait, so a program that never asks fails the test
        ' instead of hanging it.
        Dim Request = Server.StandardOutput.ReadLineAsync()

        Dim Checked As Boolean = Request.Wait(20000)
        Program.Kill()

        Assert.True(Checked)
        Assert.Equal("CHECKOUT SOFTWARE\STL2PDMS 1152", Request.Result)
    End Sub

    <Fact>
    Public Sub CheckFailsWhenNoServerAnswers()
        ' No one listens on the freed port, so the connect throws and Request returns its "Error,"
        ' text.
        General.LicenseServer = "127.0.0.1:" & FreePort()

        Assert.StartsWith("Error,", License.CheckLicense(Product, pcode))
    End Sub

    <Fact>
    Public Sub CloseButtonReleasesTheLicence()
        Dim Form As New _STL2PD
        Form.Show()

        ' The click must both dispose the form and send the CHECKIN line.
        Form.btnCancel.PerformClick()

        Assert.True(Form.IsDisposed)
        Assert.Equal("CHECKIN SOFTWARE\STL2PDMS", Server.StandardOutput.ReadLine())
    End Sub

End Class
