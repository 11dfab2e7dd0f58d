' Stand-in for the ORCA server, which can't be had here. It serves only what the program calls:
' POST /orca32/hsptevalmodv2 on 127.0.0.1 with Basic authentication, over http, or over https with
' a client certificate issued by the given CA. A registered evaluation is stored in the data folder
' as <Patient_ID>_<yyyy-MM>.xml (a later send for the same patient and month replaces it). The
' patients it knows are listed in patients.txt there, and those whose records are locked by
' another terminal in locked.txt; both are read again on every request.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Public Module OrcaStandIn

    Public Sub Main(ByVal args() As String)
        If args.Length <> 4 AndAlso args.Length <> 7 Then
            Console.WriteLine("usage: OrcaStandIn.exe port user password datafolder [server.p12 p12password ca.crt]")
            Environment.Exit(2)
        End If
        Dim serverCert As X509Certificate2 = Nothing
        Dim caCert As X509Certificate2 = Nothing
        If args.Length = 7 Then
            serverCert = New X509Certificate2(args(4), args(5))
            caCert = New X509Certificate2(args(6))
        End If
        Start(Integer.Parse(args(0)), args(1), args(2), args(3), serverCert, caCert)
        Console.WriteLine("ORCA stand-in listening on " & If(serverCert Is Nothing, "http", "https") & "://127.0.0.1:" & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Starts serving on a background thread; stopping the listener ends it.</summary>
    Public Function Start(ByVal intPort As Integer, ByVal strUser As String, ByVal strPassword As String, ByVal strDataFolder As String,
                          Optional ByVal serverCert As X509Certificate2 = Nothing, Optional ByVal caCert As X509Certificate2 = Nothing) As TcpListener
        Dim listener As New TcpListener(IPAddress.Loopback, intPort)
        Dim strAuth As String = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(strUser & ":" & strPassword))
        listener.Start()
        Directory.CreateDirectory(strDataFolder)
        Dim th As New Threading.Thread(
            Sub()
                While True
                    Dim client As TcpClient
                    Try
                        client = listener.AcceptTcpClient()
                    Catch ex As Exception
                        Return
                    End Try
                    Try
                        Using client
                            Dim stream As Stream = client.GetStream()
                            If serverCert IsNot Nothing Then
                                Dim ssl As New SslStream(stream, False, Function(s, cert, chain, errors) Is_Issued_By(cert, caCert))
                                ssl.AuthenticateAsServer(serverCert, True, Global.System.Security.Authentication.SslProtocols.Tls12, False)
                                stream = ssl
                            End If
                            Serve_Request(stream, strAuth, strDataFolder)
                        End Using
                    Catch ex As Exception
                        Console.WriteLine("connection refused: " & ex.Message)
                    End Try
                End While
            End Sub) With {.IsBackground = True}
        th.Start()
        Return listener
    End Function

    ''' <summary>True when the client's certificate chains up to the CA.</summary>
    Private Function Is_Issued_By(ByVal cert As X509Certificate, ByVal caCert As X509Certificate2) As Boolean
        If cert Is Nothing Then Return False
        Using chain As New X509Chain
            chain.ChainPolicy.ExtraStore.Add(caCert)
            chain.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck
            chain.ChainPolicy.VerificationFlags = X509VerificationFlags.AllowUnknownCertificateAuthority
            Return chain.Build(New X509Certificate2(cert)) AndAlso
                   chain.ChainElements(chain.ChainElements.Count - 1).Certificate.Thumbprint = caCert.Thumbprint
        End Using
    End Function

    ''' <summary>Reads one HTTP request and writes its response; the connection closes after it.</summary>
    Private Sub Serve_Request(ByVal stream As Stream, ByVal strAuth As String, ByVal strDataFolder As String)
        Dim lines As New List(Of String)
        Dim line As String = Read_Line(stream)
        While line.Length > 0
            lines.Add(line)
            line = Read_Line(stream)
        End While
        Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each header As String In lines.Skip(1)
            headers(header.Substring(0, header.IndexOf(":"c)).Trim()) = header.Substring(header.IndexOf(":"c) + 1).Trim()
        Next
        If headers.ContainsKey("Expect") Then
            Write_Text(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
        End If
        Dim body(If(headers.ContainsKey("Content-Length"), Integer.Parse(headers("Content-Length")), 0) - 1) As Byte
        Dim intRead As Integer = 0
        While intRead < body.Length
            Dim n As Integer = stream.Read(body, intRead, body.Length - intRead)
            If n = 0 Then Exit While
            intRead += n
        End While

        Dim strStatus As String = "200 OK"
        Dim strExtra As String = ""
        Dim strBody As String = ""
        If lines.Count = 0 OrElse lines(0) <> "POST /orca32/hsptevalmodv2 HTTP/1.1" Then
            strStatus = "404 Not Found"
        ElseIf Not headers.ContainsKey("Authorization") OrElse headers("Authorization") <> strAuth Then
            strStatus = "401 Unauthorized"
            strExtra = "WWW-Authenticate: Basic realm=""ORCA""" & vbCrLf
        Else
            strBody = Register(Encoding.UTF8.GetString(body), strDataFolder)
        End If
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(strBody)
        Write_Text(stream, "HTTP/1.1 " & strStatus & vbCrLf & strExtra & "Content-Type: application/xml; charset=UTF-8" & vbCrLf &
                           "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(bytes, 0, bytes.Length)
        stream.Flush()
    End Sub

    ''' <summary>Stores the evaluation and answers with the ORCA result code and message.</summary>
    Private Function Register(ByVal strRequest As String, ByVal strDataFolder As String) As String
        Dim strID As String = ""
        Dim strMonth As String = ""
        Try
            Dim doc As XDocument = XDocument.Parse(strRequest)
            strID = doc.Descendants("Patient_ID").First().Value
            strMonth = doc.Descendants("Perform_Date").First().Value.Substring(0, 7)
        Catch ex As Exception
            Return Result("97", "送信内容に誤りがあります")
        End Try
        If Not Read_List(Path.Combine(strDataFolder, "patients.txt")).Contains(strID) Then
            Return Result("10", "患者番号に該当する患者が存在しません")
        End If
        If Read_List(Path.Combine(strDataFolder, "locked.txt")).Contains(strID) Then
            Return Result("99", "他端末使用中")
        End If
        File.WriteAllText(Path.Combine(strDataFolder, strID & "_" & strMonth & ".xml"), strRequest)
        Console.WriteLine("registered: " & strID & " " & strMonth)
        Return Result("00", "処理終了")
    End Function

    Private Function Result(ByVal strCode As String, ByVal strMessage As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf &
               "<xmlio2>" & vbLf &
               "  <hsptevalmodres type=""record"">" & vbLf &
               "    <Api_Result type=""string"">" & strCode & "</Api_Result>" & vbLf &
               "    <Api_Result_Message type=""string"">" & strMessage & "</Api_Result_Message>" & vbLf &
               "  </hsptevalmodres>" & vbLf &
               "</xmlio2>" & vbLf
    End Function

    Private Function Read_List(ByVal strFileName As String) As List(Of String)
        If Not File.Exists(strFileName) Then Return New List(Of String)
        Return File.ReadAllLines(strFileName).Select(Function(s) s.Trim()).ToList()
    End Function

    Private Function Read_Line(ByVal stream As Stream) As String
        Dim bytes As New List(Of Byte)
        Dim b As Integer = stream.ReadByte()
        While b >= 0 AndAlso b <> 10
            If b <> 13 Then bytes.Add(CByte(b))
            b = stream.ReadByte()
        End While
        Return Encoding.ASCII.GetString(bytes.ToArray())
    End Function

    Private Sub Write_Text(ByVal stream As Stream, ByVal strText As String)
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(strText)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

End Module
