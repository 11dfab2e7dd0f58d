Imports System.Net

''' <summary>The version-up check reads the update page and compares its version with the program's.</summary>
Public Class HelpTests

    ''' <summary>Serves the page once on loopback, in Shift_JIS as the check reads it, and points strUpdateURL at it.</summary>
    Private Shared Sub Serve_Update_Page(ByVal strPage As String)
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim strPrefix As String = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        Dim listener As New HttpListener
        listener.Prefixes.Add(strPrefix)
        listener.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Dim context As HttpListenerContext = listener.GetContext()
                                     Dim bytes As Byte() = Text.Encoding.GetEncoding(932).GetBytes(strPage)
                                     context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                     context.Response.Close()
                                 End Sub)
        strUpdateURL = strPrefix & "update/ORCA_ADL_API.html"
    End Sub

    <Fact>
    Public Sub CheckUpdate_NewerVersionOnThePageIsFound_SameVersionIsNot()
        Dim strVersion As String = "Ver-" & GetType(frmMain).Assembly.GetName().Version.ToString()
        Serve_Update_Page("<html><body>最新版 Ver-9.0.0.1 は こちら</body></html>")
        Assert.True(Check_Update())
        Assert.Equal("Ver-9.0.0.1", strUpdate_Version)

        Serve_Update_Page("<html><body>最新版 " & strVersion & " は こちら</body></html>")
        Assert.False(Check_Update())
    End Sub

End Class
