Imports System.IO
Imports System.Net
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' The ORCA stand-in, started once over http and once over https, and the folders and ADL files
''' the monitoring tests use.
''' </summary>
Friend Module StandIn

    Friend Const Known_Patient As String = "1234"
    Friend Const Locked_Patient As String = "5678"
    Friend ReadOnly Data_Folder As String = Path.Combine(Path.GetTempPath(), "orca-standin-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Watch_Folder As String = Path.Combine(Path.GetTempPath(), "adl-watch-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Work_Folder As String = Path.Combine(Get_AppPath2(), "work")
    Friend ReadOnly Http_Port As Integer = Start_StandIn(False)
    Friend ReadOnly Https_Port As Integer = Start_StandIn(True)

    Private Function Start_StandIn(ByVal blnHttps As Boolean) As Integer
        Dim strCerts As String = Path.Combine(Get_AppPath2(), "certs")
        Dim caCert As New X509Certificate2(Path.Combine(strCerts, "ca.crt"))
        If blnHttps Then
            ' The cloud host is pointed at this machine, and the stand-in's CA is trusted.
            WebRequest.RegisterPrefix("https://ap-proxy.orca-ng.org", New To_Loopback)
            ServicePointManager.ServerCertificateValidationCallback =
                Function(s, cert, chain, errors) New X509Certificate2(cert).Issuer = caCert.Subject
        End If
        Dim listener As Sockets.TcpListener = OrcaStandIn.Start(0, "ormaster", "pw", Data_Folder,
            If(blnHttps, New X509Certificate2(Path.Combine(strCerts, "server.p12"), "test"), Nothing), caCert)
        File.WriteAllLines(Path.Combine(Data_Folder, "patients.txt"), {Known_Patient, Locked_Patient})
        Return CType(listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Private Class To_Loopback
        Implements IWebRequestCreate
        Public Function Create(ByVal uri As Uri) As WebRequest Implements IWebRequestCreate.Create
            Return WebRequest.CreateHttp("https://127.0.0.1:" & uri.Port & uri.PathAndQuery)
        End Function
    End Class

    Friend Sub Set_Locked(ByVal ParamArray strIDs() As String)
        File.WriteAllLines(Path.Combine(Data_Folder, "locked.txt"), strIDs)
    End Sub

    ''' <summary>The stored request for the patient and month, as XML.</summary>
    Friend Function Stored(ByVal strID As String, ByVal strMonth As String) As XDocument
        Return XDocument.Load(Path.Combine(Data_Folder, strID & "_" & strMonth & ".xml"))
    End Function

    ''' <summary>Fresh watched and work folders and the settings that point the program at the stand-in.</summary>
    Friend Sub Use_StandIn(ByVal intPort As Integer, ByVal strHost As String)
        For Each strFolder As String In {Watch_Folder, Work_Folder}
            If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
        Next
        Directory.CreateDirectory(Watch_Folder)
        Set_Locked()
        Fresh_Main_Form()
        strForderName = Watch_Folder
        strORCA_HOST = strHost
        strORCA_PORT = intPort.ToString
        strORCA_USER = "ormaster"
        strORCA_PASSWD = "pw"
        strSendData2Log = "0"
        strSendADLBase = Global.ORCA_ADL_API.My.Resources.ADL_Base
    End Sub

    ''' <summary>
    ''' One fixed-width ADL record: items(d) lists the item numbers marked on day d, messages(d) the
    ''' four pressure-ulcer characters and scores(d) the two-character score.
    ''' </summary>
    Friend Function ADL_Line(ByVal strID As String, ByVal strMonth As String, ByVal strMode As String,
                             ByVal strAdmission As String, ByVal strDischarge As String,
                             Optional ByVal items As Dictionary(Of Integer, Integer()) = Nothing,
                             Optional ByVal messages As Dictionary(Of Integer, String) = Nothing,
                             Optional ByVal scores As Dictionary(Of Integer, String) = Nothing) As String
        Dim line As New Text.StringBuilder(New String(" "c, 4038))
        Dim put As Action(Of Integer, String) = Sub(intPos, strText)
                                                     line.Remove(intPos, strText.Length)
                                                     line.Insert(intPos, strText)
                                                 End Sub
        put(64, strID.PadLeft(10, "0"c))
        put(74, strMonth)
        put(80, strMode)
        put(4018, strAdmission)
        put(4030, strDischarge)
        For Each day In If(items, New Dictionary(Of Integer, Integer()))
            put(236 + (day.Key - 1) * 100, String.Concat(day.Value.Select(Function(n) n.ToString("00"))))
        Next
        For Each day In If(messages, New Dictionary(Of Integer, String))
            put(3336 + (day.Key - 1) * 10, day.Value)
        Next
        For Each day In If(scores, New Dictionary(Of Integer, String))
            put(3708 + (day.Key - 1) * 10, day.Value)
        Next
        Return line.ToString()
    End Function

    ''' <summary>Writes an ADL file of the given records, each ending in CRLF, and returns its path.</summary>
    Friend Function Write_ADL(ByVal strFolder As String, ByVal strName As String, ByVal ParamArray lines() As String) As String
        Dim strPath As String = Path.Combine(strFolder, strName)
        File.WriteAllText(strPath, String.Concat(lines.Select(Function(s) s & vbCrLf)))
        Return strPath
    End Function

    ''' <summary>The value the stored or built request holds for an element.</summary>
    Friend Function Value_Of(ByVal doc As XDocument, ByVal strElement As String) As String
        Return doc.Descendants(strElement).First().Value
    End Function

End Module
