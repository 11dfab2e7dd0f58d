' Holds the connection settings for a remote HTTP API, loads and saves them in an ini file beside
' the executable, and wraps the program's calls to that API: a GET lookup by id at patientgetv2,
' two posts whose XML replies are checked for an exact completion message, and a JSON poll of push
' events. Each call builds its URL from strORCA_HOST and strORCA_PORT and sends strORCA_USER and
' strORCA_PASSWD as credentials. The Cloud variants also attach a client certificate read from
' strP12FileName with strP12Password. The loaders fill the fields that every URL and credential
' comes from, so they need to run before any call. Push events take two steps: Check_PushData
' posts a time window built from strGetLastDate and strGetLastTime and keeps the raw reply in
' strPushAPIResult, then Set_PushData parses that text while GetJChildren walks the JSON tree,
' fills the strPush arrays by record number and moves strGetLastTime forward.
Option Explicit On
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography.X509Certificates

Module basORCAAPI

    'Host
    Public strORCA_HOST As String
    'Port
    Public strORCA_PORT As String
    'User
    Public strORCA_USER As String
    'Password
    Public strORCA_PASSWD As String
    'Content type
    Public strORCA_CONTENT_TYPE As String = "application/xml"

    Public intORCA_Send_Complete As Integer = 0
    ''' <summary>
    ''' Get_Sys_ORCAAPI overwrites this value by reading Interval with a default of 10 and parsing
    ''' it with Integer.Parse. Put_Sys_ORCAAPI writes it back as decimal text.
    ''' </summary>
    Public intORCA_API_Interval As Integer = 1

    'クライアント証明書
    Public strP12FileName As String
    ''' <summary>
    ''' Password for the P12 file named in strP12FileName. Both are read from and written to the ini
    ''' by the Cloud settings functions, and each certificate load uses them again.
    ''' </summary>
    Public strP12Password As String

    ''' <summary>
    ''' JSON request template for Check_PushData, expected to hold the placeholders $event$, $user$,
    ''' $start_time$ and $end_time$. Replace leaves the text unchanged when a placeholder is absent,
    ''' so a missing one is simply not filled.
    ''' </summary>
    Public strPushBase As String = ""

    ''' <summary>
    ''' Raw reply text of the last Check_PushData call. It is emptied at the start of each call and
    ''' stays empty when no response arrived.
    ''' </summary>
    Public strPushAPIResult As String = ""
    ''' <summary>
    ''' Per-record push fields, indexed by the record number that GetJChildren assigns. Declared
    ''' with upper bound 100, they hold indexes 0 to 100. Set_PushData clears 1 to 100 and records
    ''' are numbered from 1, so a 101st record indexes past the end and makes Set_PushData return
    ''' -1.
    ''' </summary>
    Public strPushUUID(100) As String
    Public strPushID(100) As String
    Public strPushEvent(100) As String
    Public strPushUser(100) As String
    Public strPushPatient_Mode(100) As String
    Public strPushPatient_ID(100) As String
    Public strPushRequest_Number(100) As String
    Public strPushAccept_Date(100) As String
    Public strPushAccept_Time(100) As String
    Public strPushAccept_Id(100) As String
    Public strPushDepartment_Code(100) As String
    Public strPushPhysician_Code(100) As String
    Public strPushInsurance_Combination_Number(100) As String
    Public strPushInformation_Date(100) As String
    Public strPushInformation_Time(100) As String
    Public strPushPerform_Date(100) As String
    Public strPushAdmission_Date(100) As String
    Public strPushDischarge_Date(100) As String
    Public strPushtime(100) As String
    ''' <summary>
    ''' For each record, the number of non-blank Insurance_Combination_Number values found inside
    ''' arrays, copied from intWCount3 each time one is seen.
    ''' </summary>
    Public intPushMedical_Information(100) As Integer
    ''' <summary>
    ''' Record count of the last parse: the final intWCount of the walk, which is also
    ''' Set_PushData's return value, and 0 when no data property was found.
    ''' </summary>
    Public intPushDataCount As Integer = 0

    ''' <summary>
    ''' Medical_Information entries per record. The first index is the record number and the second
    ''' is the slot intWCount2, which advances on each Insurance_Combination_Number inside an array.
    ''' Set_PushData clears 1 to 100 in both dimensions.
    ''' </summary>
    Public strPushMedical_Information_Insurance_Combination_Number(100, 100) As String
    Public strPushMedical_Information_Department_Code(100, 100) As String
    Public strPushMedical_Physician_Code(100, 100) As String
    Public strPushMedical_Invoice_Number(100, 100) As String

    ''' <summary>
    ''' Start of the push polling window. Check_PushData turns the date's slashes into hyphens and
    ''' appends the time unchanged. GetJChildren advances only the time when it sees a later event.
    ''' </summary>
    Public strGetLastDate As String = ""
    Public strGetLastTime As String = ""
    ''' <summary>
    ''' GetJChildren sets this to True when an event time is later than the saved date and time.
    ''' This module never sets it back to False.
    ''' </summary>
    Public blnUpdate As Boolean = False

    ''' <summary>
    ''' Walker state shared by every recursive GetJChildren call. jName is the last property name
    ''' seen and decides where the next primitive value is stored.
    ''' </summary>
    Private jName As String = ""
    ''' <summary>
    ''' Current record number. Each property named data increments it, and Set_PushData resets it to
    ''' 0 before a parse.
    ''' </summary>
    Private intWCount As Integer = 0
    ''' <summary>
    ''' Current Medical_Information slot within the record. Each body property resets it, and each
    ''' Insurance_Combination_Number inside an array advances it.
    ''' </summary>
    Private intWCount2 As Integer = 0
    ''' <summary>
    ''' Count of non-blank Insurance_Combination_Number values in the current record, reset together
    ''' with intWCount2.
    ''' </summary>
    Private intWCount3 As Integer = 0
    ''' <summary>
    ''' True while GetJChildren walks an array's elements, which sends Department_Code,
    ''' Physician_Code and Insurance_Combination_Number to the per-slot arrays. It is a single flag,
    ''' not a depth count, so after a nested array ends it reads False for the rest of the enclosing
    ''' array.
    ''' </summary>
    Private blnArry As Boolean = False

    Public WithEvents sslCreator As New SslStreamCreator()

    ''' <summary>
    ''' XML record fragments in the typed-element form used by the XML posts. This one is a
    ''' Medical_Information_child record whose Medication_info element is typed array, and the next
    ''' field is a Medication_info_child record of the kind that array holds.
    ''' </summary>
    Public strORCA_API_Shinryo_Rp_Head As String = "<Medical_Information_child type='record'><Medical_Class type='string'>診療種別区分</Medical_Class><Medical_Class_Name type='string'>診療種別区分名称</Medical_Class_Name><Medical_Class_Number type='string'>回数日数</Medical_Class_Number><Medication_info type='array'>処方内容</Medication_info></Medical_Information_child>"
    Public strORCA_API_Shinryo_Rp_Detail As String = "<Medication_info_child type='record'><Medication_Code type='string'>レセ電算コード</Medication_Code><Medication_Name type='string'>レセ電算名称</Medication_Name><Medication_Number type='string'>数量</Medication_Number><Medication_Generic_Flg type='string'></Medication_Generic_Flg></Medication_info_child>"

    ''' <summary>
    ''' Polls the push event API for events since the saved date and time and leaves the raw reply
    ''' in strPushAPIResult for Set_PushData. Returns -1 when the request cannot be made (a missing
    ''' certificate or a wrong password) or the reply cannot be read.
    ''' </summary>
    Public Function Check_PushData() As Integer
        Dim intSt As Integer
        Dim strORCA_Body As String = ""
        Dim strORCA_API_Head As String = ""
        Dim strORCA_Data As String = ""
        Dim strW_Date As String = ""

        ' Both the result and the shared reply buffer are reset first, so a failed poll never
        ' leaves the previous reply in place for Set_PushData.
        Check_PushData = 0
        strPushAPIResult = ""

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try

            ' The event and user placeholders are replaced with empty text, and only the time
            ' window is filled from saved state.
            strORCA_Body = strPushBase.Replace("$event$", "")
            strORCA_Body = strORCA_Body.Replace("$user$", "")
            ' A saved date in yyyy/MM/dd form becomes yyyy-MM-dd. start_time is that date plus
            ' strGetLastTime, and end_time is 23:00:00 on the same date, so the window never
            ' reaches into a later day.
            strW_Date = strGetLastDate.Replace("/", "-")
            strORCA_Body = strORCA_Body.Replace("$start_time$", strW_Date & " " & strGetLastTime)
            strORCA_Body = strORCA_Body.Replace("$end_time$", strW_Date & " 23:00:00")

            ' Line breaks are reduced to LF before encoding. ContentLength below is the UTF-8 byte
            ' count, which exceeds the character count whenever the body holds multibyte text.
            Dim post_data As Byte() = System.Text.Encoding.UTF8.GetBytes(strORCA_Body.Replace(vbCrLf, vbLf))
            'URL
            Dim strPushurl As String = "https://" & strORCA_HOST & ":" & strORCA_PORT & "/api01rv2/pusheventgetv2"
            Dim xCert As X509Certificate2

            ' This request always sends and accepts JSON over HTTPS, whatever strORCA_CONTENT_TYPE
            ' holds.
            Dim req As System.Net.HttpWebRequest = CType(WebRequest.Create(strPushurl), System.Net.HttpWebRequest)
            req.Method = "POST"
            req.ContentType = "application/json"
            req.Accept = "application/json"
            req.ContentLength = post_data.Length

            ' The certificate is read from strP12FileName on every call. Its private key is not
            ' persisted, so it leaves the machine key store with the certificate object. A missing
            ' file or wrong password throws into the outer catch, which returns -1 and skips the
            ' cursor reset.
            xCert = New X509Certificate2(ReadFileAsBytes(strP12FileName), strP12Password, X509KeyStorageFlags.MachineKeySet)
            req.ClientCertificates.Add(xCert)

            ' The certificate serves the TLS handshake, and the network credentials answer an
            ' authentication challenge if the server sends one.
            req.Credentials = New System.Net.NetworkCredential(strORCA_USER, strORCA_PASSWD)

            Dim res As HttpWebResponse = Nothing
            ' Only WebException is handled in this block. It is logged and res stays Nothing, so
            ' the method still returns 0 with an empty reply. Any other exception here goes to the
            ' outer catch and returns -1.
            Try
                'POST送信
                Dim reqStream As IO.Stream = req.GetRequestStream()
                reqStream.Write(post_data, 0, post_data.Length)
                ' The request stream is closed before GetResponse, so the whole body has been sent
                ' when the response is requested.
                reqStream.Close()

                intSt = Write_LogData("Push確認POST送信:" & strPushurl, "送信内容:" & strORCA_Body.Replace(vbCrLf, ""))

                'レスポンスを取得する
                res = CType(req.GetResponse(), System.Net.HttpWebResponse)

                'インターフェース
                System.Threading.Thread.Sleep(10)

            Catch ex As WebException
                If ex.Status = WebExceptionStatus.ProtocolError Then
                    ' For an HTTP error status the error response is closed, which releases its
                    ' connection before the failure is logged.
                    Dim errorResponse As HttpWebResponse = ex.Response
                    ' HTTPステータスコード
                    Dim statusCode As Integer = errorResponse.StatusCode
                    ' レスポンスクローズ
                    errorResponse.Close()
                Else
                    ' Errors without an HTTP response, such as a timeout or a name lookup failure,
                    ' go to the console as well as to the log below.
                    Console.WriteLine(ex.Message)
                End If
                ' 失敗
                intSt = Write_LogData("Push確認POST送信エラー:", ex.Message)
            End Try

            'API戻り値 => データ取得
            Try

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                strPushAPIResult = ""
                ' The reply is read with the reader's default UTF-8 decoding. An exception while
                ' reading is caught just below and gives -1, with strPushAPIResult left empty.
                If res Is Nothing = False Then
                    Dim resStream As Stream = res.GetResponseStream()
                    Dim sr As StreamReader = New StreamReader(resStream)
                    strPushAPIResult = sr.ReadToEnd()
                    sr.Close()
                    res.Close()
                End If
                Check_PushData = 0

            Catch ex As Exception
                intSt = Write_LogData("エラー発生(Check_PushData)：" & ex.Message, "")
                Check_PushData = -1
            End Try

            req = Nothing

            Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            intSt = Write_LogData("エラー発生(Check_PushData)：" & ex.Message, "")
            Check_PushData = -1
        End Try

        Return Check_PushData

    End Function
    ''' <summary>
    ''' Turns an eight-character yyyymmdd string into yyyy-mm-dd by slicing at 4, 6 and 8, so
    ''' 12345678 becomes 1234-56-78, and the characters are not checked. Blank input and the value
    ''' 99999999 both give an empty string. Any other value shorter than eight characters makes
    ''' Substring throw, and Nothing throws at Trim, with no catch in this function.
    ''' </summary>
    Public Function Convert_ORCADate2ORCA_API(ByVal strwDay As String) As String

        Convert_ORCADate2ORCA_API = ""

        If strwDay.Trim().Length > 0 Then
            If strwDay = "99999999" Then
                Convert_ORCADate2ORCA_API = ""
            Else
                Convert_ORCADate2ORCA_API = strwDay.Substring(0, 4) & "-" & strwDay.Substring(4, 2) & "-" & strwDay.Substring(6, 2)
            End If
        End If

    End Function
    ''' <summary>
    ''' Maps a result code to a fixed Japanese message by exact string comparison, so a code must
    ''' match as written, for example 01 and not 1. An empty code gives an empty string, any
    ''' unlisted code gives the generic message with the code appended, and Nothing throws at
    ''' Length.
    ''' </summary>
    Public Function Get_Error_Code_Kanjya(ByVal strWWCode As String) As String

        Get_Error_Code_Kanjya = ""

        If strWWCode.Length > 0 Then
            Select Case strWWCode
                Case "01"
                    Get_Error_Code_Kanjya = "患者番号未設定"
                Case "02"
                    Get_Error_Code_Kanjya = "患者氏名未設定"
                Case "03"
                    Get_Error_Code_Kanjya = "患者カナ氏名未設定"
                Case "04"
                    Get_Error_Code_Kanjya = "生年月日未設定"
                Case "05"
                    Get_Error_Code_Kanjya = "性別未設定"
                Case "10"
                    Get_Error_Code_Kanjya = "該当患者番号なし"
                Case "11"
                    Get_Error_Code_Kanjya = "患者番号の自動採番はできません"
                Case "12"
                    Get_Error_Code_Kanjya = "患者番号構成誤り"
                Case "13"
                    Get_Error_Code_Kanjya = "患者番号登録済み"
                Case "14"
                    Get_Error_Code_Kanjya = "漢字氏名は全角で入力して下さい"
                Case "15"
                    Get_Error_Code_Kanjya = "カナ氏名は全角で入力して下さい"
                Case "16"
                    Get_Error_Code_Kanjya = "性別は１：男２：女で入力して下さい"
                Case "17"
                    Get_Error_Code_Kanjya = "生年月日暦日エラー"
                Case "18"
                    Get_Error_Code_Kanjya = "患者番号採番エラー"
                Case "20"
                    Get_Error_Code_Kanjya = "郵便番号エラー"
                Case "21"
                    Get_Error_Code_Kanjya = "勤務先郵便番号エラー"
                Case "22"
                    Get_Error_Code_Kanjya = "自宅電話番号エラー"
                Case "23"
                    Get_Error_Code_Kanjya = "連絡先電話番号エラー"
                Case "24"
                    Get_Error_Code_Kanjya = "勤務先電話番号エラー"
                Case "25"
                    Get_Error_Code_Kanjya = "携帯電話番号エラー"
                Case "26"
                    Get_Error_Code_Kanjya = "FAX番号エラー"
                Case "27"
                    Get_Error_Code_Kanjya = "電子メールアドレスエラー"
                Case "28"
                    Get_Error_Code_Kanjya = "職業エラー"
                Case "29"
                    Get_Error_Code_Kanjya = "禁忌全角エラー"
                Case "30"
                    Get_Error_Code_Kanjya = "アレルギー全角エラー"
                Case "31"
                    Get_Error_Code_Kanjya = "感染症全角エラー"
                Case "32"
                    Get_Error_Code_Kanjya = "記号全角エラー"
                Case "33"
                    Get_Error_Code_Kanjya = "番号全角エラー"
                Case "39"
                    Get_Error_Code_Kanjya = "労災・自賠責保険は登録できません"
                Case "40"
                    Get_Error_Code_Kanjya = "患者番号採番ができません"
                Case "41"
                    Get_Error_Code_Kanjya = "システム管理更新エラー"
                Case "42"
                    Get_Error_Code_Kanjya = "患者番号登録エラー"
                Case "43"
                    Get_Error_Code_Kanjya = "患者番号登録済みエラー"
                Case "50"
                    Get_Error_Code_Kanjya = "患者登録内容が一致しません。更新できません"
                Case "51"
                    Get_Error_Code_Kanjya = "患者情報更新エラー"
                Case "52"
                    Get_Error_Code_Kanjya = "旧姓履歴登録エラー"
                Case "53"
                    Get_Error_Code_Kanjya = "更新区分エラー"
                Case "60"
                    Get_Error_Code_Kanjya = "患者登録内容が一致しません。処理できません"
                Case "61"
                    Get_Error_Code_Kanjya = "保険・公費の設定がありません"
                Case "62"
                    Get_Error_Code_Kanjya = "同じ内容の保険が登録済みです。処理できません"
                Case "63"
                    Get_Error_Code_Kanjya = "「公費種類番号」　「公費名称」　同じ内容の公費があります。処理できません"
                Case "81"
                    Get_Error_Code_Kanjya = "患者登録内容が一致しません。削除できません"
                Case "82"
                    Get_Error_Code_Kanjya = "患者情報以外のデータが登録済みです。削除できません"
                Case "83"
                    Get_Error_Code_Kanjya = "削除処理エラー"
                Case "89"
                    Get_Error_Code_Kanjya = "エラー８９"
                Case "90"
                    Get_Error_Code_Kanjya = "他端末使用中"
                Case "91"
                    Get_Error_Code_Kanjya = "処理区分未設定"
                Case "97"
                    Get_Error_Code_Kanjya = "送信内容に誤りがあります"
                Case "98"
                    Get_Error_Code_Kanjya = "送信内容の読込ができませんでした"
                Case "99"
                    Get_Error_Code_Kanjya = "ユーザID未登録"
                Case "H1"
                    Get_Error_Code_Kanjya = "患者保険・公費に関するエラーH1"
                Case "P1"
                    Get_Error_Code_Kanjya = "患者基本情報に関するエラーP1"
                Case "P2"
                    Get_Error_Code_Kanjya = "患者保険・公費に関するエラーP2"
                Case "K0"
                    Get_Error_Code_Kanjya = "同一患者の登録があります"
                Case "K1"
                    Get_Error_Code_Kanjya = "自動採番の患者番号が最大値です"
                Case "K2"
                    Get_Error_Code_Kanjya = "郵便番号は存在しませんK2 "
                Case "K3"
                    Get_Error_Code_Kanjya = "保険の種類を変更しました"
                Case "K4"
                    Get_Error_Code_Kanjya = "保険組合せが２０件以上存在します"
                Case Else
                    Get_Error_Code_Kanjya = "その他エラー" & strWWCode
            End Select
        End If

    End Function
    ''' <summary>
    ''' Same scheme as Get_Error_Code_Kanjya with only three known codes. For example, 04 gives the
    ''' generic message followed by 04.
    ''' </summary>
    Public Function Get_Error_Code_Shinryo(ByVal strWWCode As String) As String

        Get_Error_Code_Shinryo = ""

        If strWWCode.Length > 0 Then
            Select Case strWWCode
                Case "01"
                    Get_Error_Code_Shinryo = "患者番号未設定"
                Case "02"
                    Get_Error_Code_Shinryo = "診療科未設定"
                Case "03"
                    Get_Error_Code_Shinryo = "ドクター未設定"
                Case Else
                    Get_Error_Code_Shinryo = "その他エラー" & strWWCode
            End Select
        End If

    End Function
    ''' <summary>
    ''' Loads host, port, user, password and polling interval from the Option section of an ini file
    ''' named after the executable in the application folder. Absent keys fall back to localhost,
    ''' 8000, empty strings and 10. The function returns 0 when it completes, and an Interval value
    ''' that Integer.Parse cannot read throws out of it.
    ''' </summary>
    Public Function Get_Sys_ORCAAPI() As Integer
        'システム情報
        Dim wAccess As Integer
        Dim binf As New StringBuilder
        Dim strWFileName As String
        Dim strWPath As String
        Dim bufLen As Integer

        ' The builder holds 256 characters and bufLen copies that size. GetPrivateProfileString
        ' cuts longer values to fit, and the same builder is refilled for each key.
        binf.Capacity = 256
        strWPath = Get_AppPath2()
        ' The separator is added only when missing, so the ini path is the same whether or not
        ' Get_AppPath2 returns a trailing backslash.
        If strWPath.EndsWith("\") = False Then
            strWPath += "\"
        End If
        strWFileName = strWPath & Get_AppExeName2() & ".ini"

        bufLen = binf.Capacity

        wAccess = GetPrivateProfileString("Option", "API_HOST", "localhost", binf, bufLen, strWFileName)
        strORCA_HOST = binf.ToString()
        wAccess = GetPrivateProfileString("Option", "API_PORT", "8000", binf, bufLen, strWFileName)
        strORCA_PORT = binf.ToString()
        wAccess = GetPrivateProfileString("Option", "API_USER", "", binf, bufLen, strWFileName)
        strORCA_USER = binf.ToString()
        wAccess = GetPrivateProfileString("Option", "API_PASSWD", "", binf, bufLen, strWFileName)
        strORCA_PASSWD = binf.ToString()
        wAccess = GetPrivateProfileString("Option", "Interval", "10", binf, bufLen, strWFileName)
        intORCA_API_Interval = Integer.Parse(binf.ToString())

        Return 0

    End Function
    ''' <summary>
    ''' Loads the P12 file name and its password for the Cloud calls from the same ini file, with
    ''' both defaulting to an empty string.
    ''' </summary>
    Public Function Get_Sys_ORCAAPI_Cloud() As Integer
        'システム情報
        Dim wAccess As Integer
        Dim binf As New StringBuilder
        Dim strWFileName As String
        Dim strWPath As String
        Dim bufLen As Integer

        binf.Capacity = 256
        strWPath = Get_AppPath2()
        If strWPath.EndsWith("\") = False Then
            strWPath += "\"
        End If
        strWFileName = strWPath & Get_AppExeName2() & ".ini"
        bufLen = binf.Capacity

        wAccess = GetPrivateProfileString("Option", "API_Cloud_P12FileName", "", binf, bufLen, strWFileName)
        strP12FileName = binf.ToString()
        wAccess = GetPrivateProfileString("Option", "API_Cloud_P12Password", "", binf, bufLen, strWFileName)
        strP12Password = binf.ToString()

        Return 0

    End Function
    ''' <summary>
    ''' Writes the five values that Get_Sys_ORCAAPI reads back under the same keys, so a save
    ''' followed by a load returns the same settings. The interval is stored as its decimal text.
    ''' </summary>
    Public Function Put_Sys_ORCAAPI() As Integer
        'システム情報
        Dim wAccess As Integer
        Dim strWFileName As String
        Dim strWPath As String

        strWPath = Get_AppPath2()
        If strWPath.EndsWith("\") = False Then
            strWPath += "\"
        End If
        strWFileName = strWPath & Get_AppExeName2() & ".ini"

        wAccess = WritePrivateProfileString("Option", "API_HOST", strORCA_HOST, strWFileName)
        wAccess = WritePrivateProfileString("Option", "API_PORT", strORCA_PORT, strWFileName)
        wAccess = WritePrivateProfileString("Option", "API_USER", strORCA_USER, strWFileName)
        wAccess = WritePrivateProfileString("Option", "API_PASSWD", strORCA_PASSWD, strWFileName)
        wAccess = WritePrivateProfileString("Option", "Interval", intORCA_API_Interval.ToString().Trim(), strWFileName)

        Return 0

    End Function
    ''' <summary>
    ''' Counterpart of Get_Sys_ORCAAPI_Cloud: it writes the certificate file name and password under
    ''' the keys that function reads.
    ''' </summary>
    Public Function Put_Sys_ORCAAPI_Cloud() As Integer
        'システム情報
        Dim wAccess As Integer
        Dim strWFileName As String
        Dim strWPath As String

        strWPath = Get_AppPath2()
        If strWPath.EndsWith("\") = False Then
            strWPath += "\"
        End If
        strWFileName = strWPath & Get_AppExeName2() & ".ini"

        wAccess = WritePrivateProfileString("Option", "API_Cloud_P12FileName", strP12FileName, strWFileName)
        wAccess = WritePrivateProfileString("Option", "API_Cloud_P12Password", strP12Password, strWFileName)

        Return 0

    End Function
    ''' <summary>
    ''' Sends a GET to patientgetv2 for one id and returns the body decoded as UTF-8. The id is
    ''' appended to the query as given, so it must already be URL-ready. Any exception shows a
    ''' message box and returns an empty string. The request is logged only after a response
    ''' arrives, so a failed call writes no log entry here.
    ''' </summary>
    Public Function ORCA_API_Get_PatientInfo(ByVal strWCode As String) As String

        Dim url As String
        Dim req As HttpWebRequest
        Dim res As HttpWebResponse
        Dim sr As StreamReader
        Dim data As Stream
        Dim api_html As String = String.Empty

        Dim intSt As Integer

        ORCA_API_Get_PatientInfo = ""

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            'URL
            url = "https://" & strORCA_HOST & ":" & strORCA_PORT & "/api01rv2/patientgetv2?id=" & strWCode
            'Requestオブジェクトを作成
            req = CType(WebRequest.Create(url), System.Net.HttpWebRequest)
            req.Method = "GET"
            req.Credentials = New System.Net.NetworkCredential(strORCA_USER, strORCA_PASSWD)
            res = CType(req.GetResponse(), System.Net.HttpWebResponse)
            intSt = Write_LogData("API送信（患者取得）:" & strWCode, url)
            data = res.GetResponseStream()
            sr = New System.IO.StreamReader(data, System.Text.Encoding.UTF8)
            System.Threading.Thread.Sleep(10)
            ORCA_API_Get_PatientInfo = sr.ReadToEnd()
            sr.Close()
            res.Close()
            intSt = Write_LogData("API送信結果（患者取得）:" & strWCode, ORCA_API_Get_PatientInfo)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function
    ''' <summary>
    ''' Same GET as ORCA_API_Get_PatientInfo with the client certificate attached. The certificate
    ''' is loaded inside the Try, so a missing file or wrong password ends in the same message box
    ''' and empty result.
    ''' </summary>
    Public Function ORCA_API_Get_PatientInfo_Cloud(ByVal strWCode As String) As String

        Dim url As String
        Dim req As HttpWebRequest
        Dim res As HttpWebResponse
        Dim sr As StreamReader
        Dim data As Stream
        Dim api_html As String = String.Empty

        Dim intSt As Integer
        Dim xCert As X509Certificate2

        ORCA_API_Get_PatientInfo_Cloud = ""

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            'URL
            url = "https://" & strORCA_HOST & ":" & strORCA_PORT & "/api01rv2/patientgetv2?id=" & strWCode
            'Requestオブジェクトを作成
            req = CType(WebRequest.Create(url), System.Net.HttpWebRequest)
            req.Method = "GET"
            xCert = New X509Certificate2(ReadFileAsBytes(strP12FileName), strP12Password, X509KeyStorageFlags.MachineKeySet)
            req.ClientCertificates.Add(xCert)
            req.Credentials = New System.Net.NetworkCredential(strORCA_USER, strORCA_PASSWD)
            res = CType(req.GetResponse(), System.Net.HttpWebResponse)
            intSt = Write_LogData("API送信（患者取得）:" & strWCode, url)
            data = res.GetResponseStream()
            sr = New System.IO.StreamReader(data, System.Text.Encoding.UTF8)
            System.Threading.Thread.Sleep(10)
            ORCA_API_Get_PatientInfo_Cloud = sr.ReadToEnd()
            sr.Close()
            res.Close()
            intSt = Write_LogData("API送信結果（患者取得）:" & strWCode, ORCA_API_Get_PatientInfo_Cloud)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function
    ''' <summary>
    ''' Posts strWData with strORCA_CONTENT_TYPE to hsptevalmodv2 over plain HTTP and reduces the
    ''' reply to one string. The result is empty when Api_Result_Message equals the completion text
    ''' checked below, and otherwise starts with the registration-error prefix. The request is set
    ''' up before the first Try, so an exception while creating it reaches the caller.
    ''' </summary>
    Public Function ORCA_API_Send_ADL(ByVal strWData As String) As String
        Dim url As String
        Dim enc As Encoding
        Dim post_data As Byte()
        Dim req As HttpWebRequest
        Dim intWRec As Integer = 0
        Dim intWLen As Integer = 0

        Dim intSt As Integer
        Dim strResult As String = ""
        Dim Msg As String = ""
        Dim posW1 As Integer = 0
        Dim posW2 As Integer = 0
        Dim strAPI As String = ""

        ORCA_API_Send_ADL = ""

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        url = "http://" & strORCA_HOST & ":" & strORCA_PORT & "/orca32/hsptevalmodv2"
        enc = System.Text.Encoding.UTF8
        post_data = enc.GetBytes(strWData)
        req = CType(WebRequest.Create(url), System.Net.HttpWebRequest)
        req.Method = "POST"
        req.ContentType = strORCA_CONTENT_TYPE
        req.ContentLength = post_data.Length
        req.Credentials = New System.Net.NetworkCredential(strORCA_USER, strORCA_PASSWD)
        Dim res As HttpWebResponse = Nothing

        Try
            'POST送信
            Dim reqStream As IO.Stream = req.GetRequestStream()
            reqStream.Write(post_data, 0, post_data.Length)
            reqStream.Close()

            ' strADLPatientCode and strSendData2Log are set outside this function. The full body
            ' is logged only when strSendData2Log is 1.
            intSt = Write_LogData("API_ADL送信0: 患者番号=" & strADLPatientCode, "")
            If strSendData2Log = "1" Then
                intSt = Write_LogData("API_ADL送信内容:" & strWData, "")
            End If

            ' Waits one second after writing the body before asking for the response. The Cloud
            ' variant waits 100 ms, and the other calls wait 10 ms.
            System.Threading.Thread.Sleep(1000) '1000ms
            'レスポンスを取得する
            res = CType(req.GetResponse(), System.Net.HttpWebResponse)
        Catch ex As WebException
            If ex.Status = WebExceptionStatus.ProtocolError Then
                Dim errorResponse As HttpWebResponse = ex.Response
                ' HTTPステータスコード
                Dim statusCode As Integer = errorResponse.StatusCode
                ' レスポンスクローズ
                errorResponse.Close()
            Else
                Console.WriteLine(ex.Message)
            End If
            ' 失敗
            intSt = Write_LogData("API_ADL送信エラー:" & ex.Message, "")
        End Try

        Try
            ' 成功
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' When res is Nothing, the WebException was already logged above, and the caller gets
            ' the fixed unexpected-error text instead of the server's reason.
            If res Is Nothing = False Then
                Dim resStream As Stream = res.GetResponseStream()
                Dim sr As StreamReader = New StreamReader(resStream)
                strResult = sr.ReadToEnd()

                posW1 = strResult.IndexOf("<Api_Result type=")
                ' The fixed offsets skip whole opening tags. <Api_Result type="string"> is 26
                ' characters, so the two characters after it are the result code.
                ' <Api_Result_Message type="string"> is 34 characters, so the message runs from
                ' there to the closing tag. Tags written in another form yield different
                ' characters or make Substring throw into the catch below.
                strAPI = strResult.Substring(posW1 + 26, 2)
                posW1 = strResult.IndexOf("<Api_Result_Message type=")
                posW2 = strResult.IndexOf("</Api_Result_Message>")
                Msg = strResult.Substring(posW1 + 34, posW2 - posW1 - 34)

                sr.Close()
                resStream.Close()
                res.Close()

                intSt = Write_LogData("ADL_API送信:患者番号=" & strADLPatientCode, "結果=" & strAPI & "  " & Msg)

                ' Success is an exact comparison with this completion text. Any other message,
                ' including the same text with extra spaces, is returned as an error together with
                ' the result code.
                If Msg = "処理終了" Then
                    ORCA_API_Send_ADL = ""
                Else
                    ORCA_API_Send_ADL = "登録エラー：" & strAPI & " " & Msg
                End If
            Else
                intSt = Write_LogData("ADL_API送信:患者番号=" & strADLPatientCode, "結果=予期しないエラーが発生しました")
                ORCA_API_Send_ADL = "登録エラー２：予期しないエラーが発生しました。"
            End If

        Catch ex As Exception
            ' A failure while parsing, such as a missing tag that makes Substring throw, closes
            ' the response and puts the exception message in the returned error text.
            If res Is Nothing = False Then res.Close()
            ORCA_API_Send_ADL = "登録エラー：エラー発生(" & ex.Message & ")"
        End Try

        req = Nothing
    End Function
    ''' <summary>
    ''' HTTPS version of ORCA_API_Send_ADL with the client certificate attached. The certificate is
    ''' loaded before the first Try, so a missing P12 file or wrong password throws to the caller
    ''' instead of producing an error string.
    ''' </summary>
    Public Function ORCA_API_Send_ADL_Cloud(ByVal strWData As String) As String
        Dim url As String
        Dim enc As Encoding
        Dim post_data As Byte()
        Dim req As HttpWebRequest
        Dim res As HttpWebResponse
        Dim intWRec As Integer = 0
        Dim intWLen As Integer = 0

        Dim intSt As Integer
        Dim strResult As String = ""
        Dim Msg As String = ""
        Dim posW1 As Integer = 0
        Dim posW2 As Integer = 0
        Dim strAPI As String = ""
        Dim xCert As X509Certificate2

        ORCA_API_Send_ADL_Cloud = ""
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        url = "https://" & strORCA_HOST & ":" & strORCA_PORT & "/orca32/hsptevalmodv2"
        enc = System.Text.Encoding.UTF8
        post_data = enc.GetBytes(strWData)
        req = CType(WebRequest.Create(url), System.Net.HttpWebRequest)
        req.Method = "POST"
        xCert = New X509Certificate2(ReadFileAsBytes(strP12FileName), strP12Password, X509KeyStorageFlags.MachineKeySet)
        req.ClientCertificates.Add(xCert)
        req.ContentType = strORCA_CONTENT_TYPE
        req.ContentLength = post_data.Length
        req.Credentials = New System.Net.NetworkCredential(strORCA_USER, strORCA_PASSWD)
        res = Nothing

        Try
            'POST送信
            Dim reqStream As IO.Stream = req.GetRequestStream()
            reqStream.Write(post_data, 0, post_data.Length)
            reqStream.Close()

            intSt = Write_LogData("API_ADL_Cloud送信0: 患者番号=" & strADLPatientCode, "")
            If strSendData2Log = "1" Then
                intSt = Write_LogData("API_ADL送信内容:" & strWData, "")
            End If

            System.Threading.Thread.Sleep(100) '100ms
            'レスポンスを取得する
            res = CType(req.GetResponse(), System.Net.HttpWebResponse)
        Catch ex As WebException
            If ex.Status = WebExceptionStatus.ProtocolError Then
                Dim errorResponse As HttpWebResponse = ex.Response
                ' HTTPステータスコード
                Dim statusCode As Integer = errorResponse.StatusCode
                ' レスポンスクローズ
                errorResponse.Close()
            Else
                Console.WriteLine(ex.Message)
            End If
            ' 失敗
            intSt = Write_LogData("API_ADL送信エラー:" & ex.Message, "")
        End Try

        Try
            ' 成功
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If res Is Nothing = False Then
                Dim resStream As Stream = res.GetResponseStream()
                Dim sr As StreamReader = New StreamReader(resStream)
                strResult = sr.ReadToEnd()

                posW1 = strResult.IndexOf("<Api_Result type=")
                strAPI = strResult.Substring(posW1 + 26, 2)
                posW1 = strResult.IndexOf("<Api_Result_Message type=")
                posW2 = strResult.IndexOf("</Api_Result_Message>")
                Msg = strResult.Substring(posW1 + 34, posW2 - posW1 - 34)

                ' Each reply that gets this far is also saved as result.xml, overwriting the
                ' previous one. The path is relative, so the file lands in the process's current
                ' directory.
                System.IO.File.WriteAllText("result.xml", strResult)

                sr.Close()
                resStream.Close()
                res.Close()

                intSt = Write_LogData("API Send_API_Cloud送信:患者番号=" & strADLPatientCode, "結果=" & strAPI & "  " & Msg)

                If Msg = "処理終了" Then
                    ORCA_API_Send_ADL_Cloud = ""
                Else
                    ORCA_API_Send_ADL_Cloud = "登録エラー：" & strAPI & " " & Msg
                End If
            Else
                ORCA_API_Send_ADL_Cloud = "登録エラー２：予期しないエラーが発生しました。"
                intSt = Write_LogData("API Send_API_Cloud送信:患者番号=" & strADLPatientCode, "結果=予期しないエラーが発生しました。")
            End If

        Catch ex As Exception
            If res Is Nothing = False Then res.Close()
            ORCA_API_Send_ADL_Cloud = "登録エラー：エラー発生(" & ex.Message & ")"
        End Try

        req = Nothing
    End Function
    ''' <summary>
    ''' Posts strWData to medicalmodv2 over plain HTTP, with strWClass as the class query value. It
    ''' follows the ADL flow but waits only 10 ms, logs against strNowORCAKanjyaCode and checks a
    ''' different completion text. When no response arrived it returns the unexpected-error text,
    ''' with only the earlier WebException entry in the log.
    ''' </summary>
    Public Function ORCA_API_Send_Shinryo(ByVal strWData As String, ByVal strWClass As String) As String
        Dim url As String
        Dim enc As Encoding
        Dim post_data As Byte()
        Dim req As HttpWebRequest
        Dim res As HttpWebResponse
        Dim intWRec As Integer = 0
        Dim intWLen As Integer = 0

        Dim intSt As Integer
        Dim strResult As String = ""
        Dim Msg As String = ""
        Dim posW1 As Integer = 0
        Dim posW2 As Integer = 0
        Dim strAPI As String = ""

        ORCA_API_Send_Shinryo = ""

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        url = "http://" & strORCA_HOST & ":" & strORCA_PORT & "/api21/medicalmodv2?class=" & strWClass
        enc = System.Text.Encoding.UTF8
        post_data = enc.GetBytes(strWData)
        req = CType(WebRequest.Create(url), System.Net.HttpWebRequest)
        req.Method = "POST"
        req.ContentType = strORCA_CONTENT_TYPE
        req.ContentLength = post_data.Length
        req.Credentials = New System.Net.NetworkCredential(strORCA_USER, strORCA_PASSWD)
        res = Nothing

        Try
            'POST送信
            Dim reqStream As IO.Stream = req.GetRequestStream()
            reqStream.Write(post_data, 0, post_data.Length)
            reqStream.Close()

            intSt = Write_LogData("API送信0:" & strNowORCAKanjyaCode, "")

            System.Threading.Thread.Sleep(10)
            'レスポンスを取得する
            res = CType(req.GetResponse(), System.Net.HttpWebResponse)
        Catch ex As WebException
            If ex.Status = WebExceptionStatus.ProtocolError Then
                Dim errorResponse As HttpWebResponse = ex.Response
                ' HTTPステータスコード
                Dim statusCode As Integer = errorResponse.StatusCode
                ' レスポンスクローズ
                errorResponse.Close()
            Else
                Console.WriteLine(ex.Message)
            End If
            ' 失敗
            intSt = Write_LogData("API送信エラー:" & ex.Message, "")
        End Try

        Try
            ' 成功
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If res Is Nothing = False Then
                Dim resStream As Stream = res.GetResponseStream()
                Dim sr As StreamReader = New StreamReader(resStream)
                strResult = sr.ReadToEnd()

                posW1 = strResult.IndexOf("<Api_Result type=")
                strAPI = strResult.Substring(posW1 + 26, 2)
                posW1 = strResult.IndexOf("<Api_Result_Message type=")
                posW2 = strResult.IndexOf("</Api_Result_Message>")
                Msg = strResult.Substring(posW1 + 34, posW2 - posW1 - 34)

                sr.Close()
                resStream.Close()
                res.Close()

                intSt = Write_LogData("API送信1:" & strNowORCAKanjyaCode, "結果=" & strAPI & "  " & Msg)

                ' This endpoint's completion text differs from the one the ADL calls check, so
                ' each function compares against its own literal.
                If Msg = "登録処理終了" Then
                    ORCA_API_Send_Shinryo = ""
                Else
                    ORCA_API_Send_Shinryo = "登録エラー：" & strAPI & " " & Msg
                End If
            Else
                ORCA_API_Send_Shinryo = "登録エラー２：予期しないエラーが発生しました。"
            End If

        Catch ex As Exception
            If res Is Nothing = False Then res.Close()
            ORCA_API_Send_Shinryo = "登録エラー：エラー発生(" & ex.Message & ")"
        End Try

        req = Nothing
    End Function
    ''' <summary>
    ''' Parses push-event JSON text into the module-level push arrays and returns the number of
    ''' records, or -1 when parsing or the walk throws. The arrays are cleared first, so fields
    ''' absent from this reply never keep values from an earlier one, except at index 0, which is
    ''' not cleared.
    ''' </summary>
    Public Function Set_PushData(ByVal strWData As String) As Integer
        Dim wAccess As Integer
        Dim strORCA_API_Head As String = ""
        Dim strORCA_Data As String = ""
        Dim strORCA_Data_C As String = ""
        Dim strORCA_Data_M As String = ""
        Dim intRecCount1 As Integer = 0
        Dim intRecCount2 As Integer = 0
        Dim intRecCount3 As Integer = 0
        Dim blnW As Boolean = False

        Set_PushData = 0

        Try

            'データクリア
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            For intRecCount1 = 1 To 100
                strPushUUID(intRecCount1) = ""
                strPushID(intRecCount1) = ""
                strPushEvent(intRecCount1) = ""
                strPushUser(intRecCount1) = ""
                strPushPatient_Mode(intRecCount1) = ""
                strPushPatient_ID(intRecCount1) = ""
                strPushRequest_Number(intRecCount1) = ""
                strPushAccept_Date(intRecCount1) = ""
                strPushAccept_Time(intRecCount1) = ""
                strPushAccept_Id(intRecCount1) = ""
                strPushDepartment_Code(intRecCount1) = ""
                strPushPhysician_Code(intRecCount1) = ""
                strPushInsurance_Combination_Number(intRecCount1) = ""
                strPushInformation_Date(intRecCount1) = ""
                strPushInformation_Time(intRecCount1) = ""
                strPushPerform_Date(intRecCount1) = ""
                strPushAdmission_Date(intRecCount1) = ""
                strPushDischarge_Date(intRecCount1) = ""
                strPushtime(intRecCount1) = ""
                intPushMedical_Information(intRecCount1) = 0
                For intRecCount2 = 1 To 100
                    strPushMedical_Information_Insurance_Combination_Number(intRecCount1, intRecCount2) = ""
                    strPushMedical_Information_Department_Code(intRecCount1, intRecCount2) = ""
                    strPushMedical_Physician_Code(intRecCount1, intRecCount2) = ""
                    strPushMedical_Invoice_Number(intRecCount1, intRecCount2) = ""
                Next intRecCount2
            Next intRecCount1

            ' DeserializeObject without a target type gives a JSON token tree, and Children is
            ' bound late. Text that deserializes to Nothing makes that call throw, which gives -1.
            Dim wJson = JsonConvert.DeserializeObject(strWData)
            intPushDataCount = 0
            ' intWCount restarts at 0 so that the first data property becomes record 1. intWCount2
            ' and intWCount3 are reset by each body property instead.
            intWCount = 0
            GetJChildren(wJson.Children)
            Set_PushData = intPushDataCount

            If intPushDataCount > 0 Then
                wAccess = Write_LogData("Push Data取得完了", "件数=" & intPushDataCount.ToString())

            End If
        Catch ex As Exception
            Set_PushData = -1
            wAccess = Write_LogData("エラー発生:Set_PushData", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Recursively walks a token list, remembering the last property name in jName and storing each
    ''' primitive value into the field chosen by that name and the current record and slot. A
    ''' property named data opens the next record number, and the property's value is visited by the
    ''' recursive call at the end of the loop. Object tokens reach only that call. Routing uses
    ''' names alone, so a name such as id is stored wherever it appears, and values found before the
    ''' first data property land in record 0.
    ''' </summary>
    Private Sub GetJChildren(ByVal jTokens As JEnumerable(Of JToken))
        Dim wAccess As Integer
        Dim strOrgKey As String = ""
        Dim strOrgValue As String = ""

        wAccess = 0

        Try
            For Each jToken1 As JToken In jTokens
                If jToken1.Type <> JTokenType.Object Then
                    If jToken1.Type = JTokenType.Property Then
                        Dim jProp = DirectCast(jToken1, JProperty)
                        jName = jProp.Name
                        Debug.Print("Property Name = " & jProp.Name)

                        If jName = "data" Then
                            intWCount += 1
                        ElseIf jName = "body" Then 'uuid，id，event，time，Patient_Mode，Patient_ID，Request_Number，Accept_Date，Accept_Time，Accept_Id，Department_Code，Physician_Code
                            ' "body" restarts the Medical_Information slot and entry counters, so the
                            ' entries of each record are numbered and counted from 1.
                            intWCount2 = 0
                            intWCount3 = 0
                        End If
                    Else
                        ' Each element of the array is walked through its own children while
                        ' blnArry is raised. Primitive elements have no children, so plain values
                        ' directly inside an array are not stored. The Exit Sub then ends this
                        ' call and skips the recursion and count update below. When the array is a
                        ' property's value it is the only token in the list, so no sibling is
                        ' skipped.
                        If jToken1.Type = JTokenType.Array Then
                            Debug.Print("Array Start >>> ")
                            blnArry = True
                            Dim jArray = jToken1.ToArray()
                            For Each jToken2 As JToken In jArray
                                GetJChildren(jToken2.Children) '子要素を処理
                            Next

                            Debug.Print("<<< Array End")
                            blnArry = False
                            Exit Sub
                        Else
                            'プロパティ名とその値を表示
                            Debug.Print(jName & " Value = " & jToken1.ToString())
                            If jName = "uuid" Then
                                strPushUUID(intWCount) = jToken1.ToString()
                            ElseIf jName = "id" Then
                                strPushID(intWCount) = jToken1.ToString()
                            ElseIf jName = "event" Then
                                strPushEvent(intWCount) = jToken1.ToString()
                            ElseIf jName = "time" Then
                                strPushtime(intWCount) = jToken1.ToString()
                                ' Advances the poll window: when this event is later than the
                                ' saved date and time, the eight characters starting at index 11
                                ' of its time become strGetLastTime. That fits a value such as
                                ' yyyy-MM-dd HH:mm:ss, where the time starts at index 11.
                                ' strGetLastDate is not changed, and a time that DateTime.Parse
                                ' cannot read throws and ends the parse with -1.
                                If DateTime.Parse(strGetLastDate & " " & strGetLastTime) < DateTime.Parse(strPushtime(intWCount)) Then
                                    strGetLastTime = strPushtime(intWCount).Substring(11, 8)
                                    blnUpdate = True
                                End If
                            ElseIf jName = "Patient_Mode" Then
                                strPushPatient_Mode(intWCount) = jToken1.ToString()
                            ElseIf jName = "Patient_ID" Then
                                strPushPatient_ID(intWCount) = jToken1.ToString()
                            ElseIf jName = "Request_Number" Then
                                strPushRequest_Number(intWCount) = jToken1.ToString()
                            ElseIf jName = "Accept_Date" Then
                                strPushAccept_Date(intWCount) = jToken1.ToString()
                            ElseIf jName = "Accept_Time" Then
                                strPushAccept_Time(intWCount) = jToken1.ToString()
                            ElseIf jName = "Accept_Id" Then
                                strPushAccept_Id(intWCount) = jToken1.ToString()
                            ElseIf jName = "Department_Code" Then
                                ' Outside an array the code belongs to the record itself. Inside
                                ' one it goes to the current Medical_Information slot, intWCount2.
                                If blnArry = False Then
                                    strPushDepartment_Code(intWCount) = jToken1.ToString()
                                Else
                                    strPushMedical_Information_Department_Code(intWCount, intWCount2) = jToken1.ToString()
                                End If
                            ElseIf jName = "Physician_Code" Then
                                If blnArry = False Then
                                    strPushPhysician_Code(intWCount) = jToken1.ToString()
                                Else
                                    strPushMedical_Physician_Code(intWCount, intWCount2) = jToken1.ToString()
                                End If
                            ElseIf jName = "Insurance_Combination_Number" Then
                                If blnArry = False Then
                                    strPushInsurance_Combination_Number(intWCount) = jToken1.ToString()
                                Else
                                    ' Inside an array, each Insurance_Combination_Number opens the
                                    ' next slot, so an entry's Department_Code, Physician_Code and
                                    ' Invoice_Number land in that slot only if they come after it
                                    ' in the JSON. Blank numbers still take a slot but are not
                                    ' counted: values A, blank, B give intWCount2 = 3 and
                                    ' intPushMedical_Information = 2.
                                    intWCount2 += 1

                                    If jToken1.ToString().Trim().Length > 0 Then
                                        intWCount3 += 1
                                        strPushMedical_Information_Insurance_Combination_Number(intWCount, intWCount2) = jToken1.ToString()
                                    End If
                                    intPushMedical_Information(intWCount) = intWCount3
                                End If
                            ElseIf jName = "Invoice_Number" Then
                                ' Invoice_Number always goes to the per-slot array, whether or not
                                ' blnArry is set, using the slot opened by the last
                                ' Insurance_Combination_Number.
                                strPushMedical_Invoice_Number(intWCount, intWCount2) = jToken1.ToString()

                            ElseIf jName = "Information_Date" Then
                                strPushInformation_Date(intWCount) = jToken1.ToString()
                            ElseIf jName = "Information_Time" Then
                                strPushInformation_Time(intWCount) = jToken1.ToString()
                            ElseIf jName = "Perform_Date" Then
                                strPushPerform_Date(intWCount) = jToken1.ToString()
                            ElseIf jName = "Admission_Date" Then
                                strPushAdmission_Date(intWCount) = jToken1.ToString()
                            ElseIf jName = "Discharge_Date" Then
                                strPushDischarge_Date(intWCount) = jToken1.ToString()
                            End If
                        End If
                    End If
                End If
                ' For a property this visits its value, which is how primitive values reach the
                ' storing branch with jName already set. A primitive has no children, so the
                ' recursion stops there.
                GetJChildren(jToken1.Children) '子要素を処理
            Next

        Catch ex As Exception
            wAccess = Write_LogData("エラー発生:GetJChildren", ex.Message)
            ' An exception at any depth sets intWCount to 0 and is thrown on, so the walk stops
            ' and Set_PushData returns -1.
            intWCount = 0
            Throw
        End Try
        ' Every call that finishes its loop runs this line. The outermost call writes last, so the
        ' value left is the final record number.
        intPushDataCount = intWCount

    End Sub
End Module
