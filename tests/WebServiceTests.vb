Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit

''' <summary>The program's web service client against the stand-in server (stubs/ServiceStandIn).</summary>
Public Class WebServiceTests

    <Fact>
    Public Sub ClientLogsStartupGetsLatestVersionAndPromotion()
        ' Binding port 0 lets the system pick a free port. The listener is stopped at once so the
        ' service program can bind that port, which it gets as its only argument.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        ' ExecuteAssembly blocks while the service runs, so it runs on a background thread that
        ' won't keep the process alive.
        Dim t As New Thread(Sub() AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(sDir, "ServiceStandIn.exe"), {CStr(port)})) With {.IsBackground = True}
        t.Start()
        ' Wait until the stand-in listens.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Try
                Using c As New TcpClient("127.0.0.1", port)
                End Using
                Exit Do
            Catch ex As SocketException When sw.ElapsedMilliseconds < 15000
                Thread.Sleep(200)
            End Try
        Loop
        Dim ws As New lorsarex.svcBRALEREL.services With {.Url = "http://127.0.0.1:" & port & "/services.asmx"}
        ws.LogStartup("8.2.40.1", False)
        ' The service appends a tab-separated line with the version and a lowercase flag to
        ' startups.log in the test folder.
        Assert.Contains(vbTab & "8.2.40.1" & vbTab & "false", File.ReadAllText(Path.Combine(sDir, "startups.log")))
        Assert.Equal("8.3.2", ws.GetLatestVersion("PA8", True).VersionString)
        Dim done As New ManualResetEvent(False)
        Dim result As lorsarex.svcBRALEREL.cPromotion = Nothing
        ' The handler is attached before the asynchronous call so its completion can't be missed.
        AddHandler ws.GetPa82PromotionCompleted, Sub(s, e)
                                                     result = e.Result
                                                     done.Set()
                                                 End Sub
        ws.GetPa82PromotionAsync("8.2.40.1", False)
        Assert.True(done.WaitOne(20000))
        Assert.Equal("SPRING20", result.CouponCode)
    End Sub

End Class
