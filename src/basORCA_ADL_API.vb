' Polls an input folder for fixed-width text records, turns one file per pass into an ADL and
' pressure-ulcer evaluation request, and hands that request to an ORCA API sender.
' Start_ADL_Renkei drives each pass in this order: Check_ADLFile picks a .txt file,
' Move_RenkeiFile moves it into a work folder, Get_ADL_File_Data parses it into module fields, and
' Set_ADL_Data fills a text template from those fields. The steps pass data only through the
' module-level fields, so Get_ADL_File_Data must run before Set_ADL_Data, and Set_ADL_Data itself
' rewrites intTaiinDay. Get_Sys and Put_Sys read and write the folder and retry settings in an ini
' file next to the executable.
Imports System.Text
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Transactions
Imports System.Text.Encoding
Imports System.Runtime.CompilerServices

Module basORCA_ADL_API
    Public strNowORCAKanjyaCode As String       'ORCA患者番号
    ''' <summary>
    ''' Watched input folder, read from the ForderName key by Get_Sys; Check_ADLFile looks only at
    ''' its top level.
    ''' </summary>
    Public strForderName As String = ""
    ''' <summary>
    ''' Held as text and written back unchanged by Put_Sys; Get_Sys falls back to "60" when the ini
    ''' has no Interval key.
    ''' </summary>
    Public strInterval As String = "60"
    Public strStartMode As String = "0"
    Public strOutForderName As String = ""
    ''' <summary>
    ''' Holds the raw text of the SaveLog key; Get_Sys defaults it to an empty string, not "0".
    ''' </summary>
    Public strSendData2Log As String = "0"
    Public strRetryAuto As String = "0"
    ''' <summary>
    ''' Parsed from the Retry key with Integer.Parse, so a non-numeric ini value makes Get_Sys
    ''' throw; the ini default is 10.
    ''' </summary>
    Public intRetry As Integer = 0
    Public intRetryCount As Integer = 0
    '
    Public strADLPatientCode As String = ""
    ''' <summary>
    ''' Admission date as yyyy-mm-dd, rebuilt from the record's eight-digit field.
    ''' </summary>
    Public strADLAdmission_Date As String = ""
    ''' <summary>
    ''' First day of the record's month as yyyy-mm-01, or the admission date when admission falls
    ''' later in that month; Set_ADL_Data derives the month end from it.
    ''' </summary>
    Public strADLPerform_Date As String = ""
    ''' <summary>
    ''' Mode character taken from the record; "1" means the record carries day data to parse, and
    ''' Start_ADL_Renkei reports "3" as a deletion.
    ''' </summary>
    Public strADLMode As String = "0"
    ''' <summary>
    ''' Row is an item code and column a day of the month; Get_ADL_File_Data clears only indexes
    ''' from 1 upward.
    ''' </summary>
    Public strADLFileData(110, 31) As String
    ''' <summary>
    ''' Request template; Set_ADL_Data replaces its $...$ placeholders on a copy and leaves this
    ''' field unchanged.
    ''' </summary>
    Public strSendADLBase As String = ""
    ''' <summary>
    ''' Day of the month on which the stay starts within the perform month, or 0 when admission was
    ''' in an earlier month, so every "day &gt;= intNyuinDay" test passes.
    ''' </summary>
    Public intNyuinDay As Integer = 0
    ''' <summary>
    ''' Last stay day within the perform month; 31 stands for no discharge that month until
    ''' Set_ADL_Data swaps it for the real month end.
    ''' </summary>
    Public intTaiinDay As Integer = 31
    ''' <summary>
    ''' ADLファイル有無チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Check_ADLFile() As String
        Dim TextFiles As String()
        Dim strResult As String = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Only .txt files directly in the folder are seen; GetFiles throws when the folder name is
        ' empty or the folder is missing, and that exception reaches the caller uncaught.
        TextFiles = System.IO.Directory.GetFiles(strForderName, "*.txt", System.IO.SearchOption.TopDirectoryOnly)
        If TextFiles.Length > 0 Then
            ' Takes whichever file GetFiles lists first, so one file is handled per call and the
            ' rest wait for later calls; GetFiles promises no order.
            strResult = TextFiles(0)
        End If
        Return strResult
    End Function
    ''' <summary>
    ''' ADLの初期値
    ''' </summary>
    ''' <param name="intWEndDay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Create_Initial_Data(intWEndDay As Integer) As String
        Dim intLoop As Integer
        Dim strResult As String
        Dim strWWork As String

        strResult = ""
        intLoop = 0
        strWWork = ""
        Try
            For intLoop = 1 To 31
                ' Reads the module's intNyuinDay and intTaiinDay, so it must run after
                ' Get_ADL_File_Data has set them for the current record.
                If intLoop >= intNyuinDay AndAlso intLoop <= intTaiinDay AndAlso intLoop <= intWEndDay Then
                    strWWork = "0"
                Else
                    strWWork = ""
                End If
                strResult = strResult & strWWork
                ' A comma after every field but the last keeps exactly 31 fields, with 30 commas,
                ' even when trailing days are empty.
                If Not (intLoop = 31) Then
                    strResult = strResult & ","
                End If
            Next
        Catch ex As Exception

        End Try
        Return strResult

    End Function
    ''' <summary>
    ''' 褥瘡の初期値
    ''' </summary>
    ''' <param name="intWEndDay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Create_Initial_Data_R(intWEndDay As Integer) As String
        Dim intLoop As Integer
        Dim strResult As String
        Dim strWWork As String

        strResult = ""
        intLoop = 0
        strWWork = ""
        Try
            For intLoop = 1 To 31
                If intLoop >= intNyuinDay AndAlso intLoop <= intTaiinDay AndAlso intLoop <= intWEndDay Then
                    strWWork = "-"
                Else
                    strWWork = ""
                End If
                strResult = strResult & strWWork
                If Not (intLoop = 31) Then
                    strResult = strResult & ","
                End If
            Next
        Catch ex As Exception

        End Try
        Return strResult

    End Function
    ''' <summary>
    ''' ADLファイルを読み込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_ADL_File_Data(strWName As String) As Integer
        Dim intRet As Integer
        Dim intLoop As Integer = 0
        Dim intWLoop As Integer = 0
        Dim intDayLoop As Integer = 0
        Dim strAll As String = ""
        Dim intCount As Integer = 0
        Dim intN As Integer = 0
        Dim strDaywork(31) As String
        Dim strTimework(31) As String
        Dim strMessagework(31) As String
        Dim strResultwork(31) As String
        Dim strScorework(31) As String
        Dim strSep(31) As String
        Dim strline() As String
        Dim strWADLMode As String
        Dim strWork As String = ""
        Dim strWDischarge_Date As String = ""
        Dim strWPerform_Date As String = ""

        strWADLMode = "1"
        Try
            ' Clears the grid first so marks from the previous file do not carry into this one.
            For intLoop = 1 To 110
                For intWLoop = 1 To 31
                    strADLFileData(intLoop, intWLoop) = ""
                Next
            Next
            ' Offsets below count decoded characters, not bytes, so a multibyte character before a
            ' field shifts every later field by what Encoding.Default decodes.
            Dim Reader As New System.IO.StreamReader(strWName, System.Text.Encoding.Default)
            Using (Reader)
                strAll = Reader.ReadToEnd()
                Reader.Close()
                ' Splits on CRLF only, so a file with bare LF line ends reads as a single record.
                strline = strAll.Split(New String() {vbCrLf}, StringSplitOptions.None)
                ' The piece after the last line break is a record too when it is not empty.
                intN = strline.Count - 1
                If strline(intN).Length = 0 Then intN -= 1
                For intLoop = 0 To intN
                    ' Parsing through Integer drops leading zeros, so "0000001234" becomes "1234";
                    ' a non-numeric field throws.
                    strADLPatientCode = Integer.Parse(strline(intLoop).Substring(64, 10).Trim).ToString
                    strWork = strline(intLoop).Substring(4018, 8).Trim
                    ' The field is read as yyyymmdd and rebuilt as yyyy-mm-dd so Date.Parse and
                    ' the yyyy-mm prefix checks below can use it.
                    strADLAdmission_Date = strWork.Substring(0, 4) & "-" & strWork.Substring(4, 2) & "-" & strWork.Substring(6, 2)
                    strWork = strline(intLoop).Substring(74, 6).Trim
                    ' Only year and month come from offset 74; the day is fixed to 01.
                    strWPerform_Date = strWork.Substring(0, 4) & "-" & strWork.Substring(4, 2) & "-01"
                    ' Clamping to the admission date keeps the perform date inside the stay when
                    ' admission is mid-month.
                    If Date.Parse(strWPerform_Date) < Date.Parse(strADLAdmission_Date) Then
                        strWPerform_Date = strADLAdmission_Date
                    End If
                    strADLPerform_Date = strWPerform_Date
                    ' Not trimmed, unlike the admission field; this read needs the record to be at
                    ' least 4038 characters long.
                    strWork = strline(intLoop).Substring(4030, 8)
                    strWDischarge_Date = strWork.Substring(0, 4) & "-" & strWork.Substring(4, 2) & "-" & strWork.Substring(6, 2)
                    intNyuinDay = 0
                    ' Compares the yyyy-mm prefixes: admission on day 10 of the perform month
                    ' gives intNyuinDay 10, while admission in an earlier month leaves 0.
                    If strADLPerform_Date.Substring(0, 7) = strADLAdmission_Date.Substring(0, 7) Then
                        intNyuinDay = Integer.Parse(strADLAdmission_Date.Substring(8, 2))
                    End If
                    intTaiinDay = 31
                    ' Discharge on day 20 of the perform month gives 20; no discharge in that
                    ' month keeps 31.
                    If strADLPerform_Date.Substring(0, 7) = strWDischarge_Date.Substring(0, 7) Then
                        intTaiinDay = Integer.Parse(strWDischarge_Date.Substring(8, 2))
                    End If
                    strWADLMode = strline(intLoop).Substring(80, 1).Trim
                    strADLMode = strWADLMode
                    ' Only mode "1" fills strADLFileData; for other modes the grid stays blank.
                    If strWADLMode = "1" Then
                        For intDayLoop = 1 To 31
                            strSep(intDayLoop) = strline(intLoop).Substring(81 + intDayLoop, 1)
                            strResultwork(intDayLoop) = strline(intLoop).Substring(112 + intDayLoop, 1)
                            strTimework(intDayLoop) = strline(intLoop).Substring(143 + ((intDayLoop - 1) * 3), 3)
                            ' Each day has a 100-character block of fifty two-character item codes
                            ' starting at 236, so day 31's block ends at character 3336, where the
                            ' message blocks begin.
                            strDaywork(intDayLoop) = strline(intLoop).Substring(236 + ((intDayLoop - 1) * 100), 100)
                            ' Ten characters per day; only the first four are used, one each for
                            ' rows 101 to 104.
                            strMessagework(intDayLoop) = strline(intLoop).Substring(3336 + ((intDayLoop - 1) * 10), 10)
                            ' The first two of each day's ten characters hold that day's total
                            ' score for row 110.
                            strScorework(intDayLoop) = strline(intLoop).Substring(3708 + ((intDayLoop - 1) * 10), 10)
                        Next
                        For intDayLoop = 1 To 31
                            strADLFileData(101, intDayLoop) = strMessagework(intDayLoop).Substring(0, 1)
                            strADLFileData(102, intDayLoop) = strMessagework(intDayLoop).Substring(1, 1)
                            strADLFileData(103, intDayLoop) = strMessagework(intDayLoop).Substring(2, 1)
                            strADLFileData(104, intDayLoop) = strMessagework(intDayLoop).Substring(3, 1)
                            strADLFileData(110, intDayLoop) = strScorework(intDayLoop).Substring(0, 2)
                            For intWLoop = 0 To 99 Step 2
                                strWork = strDaywork(intDayLoop).Substring(intWLoop, 2)
                                ' Only slots that Is_Numeric accepts after trimming set a mark;
                                ' for example " 7" sets row 7 of that day to "1", since
                                ' Integer.Parse accepts the leading space.
                                If Is_Numeric(strWork.Trim) Then
                                    strADLFileData(Integer.Parse(strWork), intDayLoop) = "1"
                                End If
                            Next
                        Next
                    End If
                Next
            End Using
            ' A file with no record gives -1 too, so the previous file's globals are not sent.
            intCount = If(intN < 0, -1, 0)
        Catch ex As Exception
            ' Any parse, range or read error ends the whole file with -1.
            intCount = -1
            intRet = Write_LogData("エラー発生(Get_ADL_File_Data)：", ex.Message)
        End Try

        Return intCount

    End Function
    ''' <summary>
    ''' Ｆｏｒｍ上のレジストリ最新化
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Get_Sys() As Integer
        Dim sRet As Integer
        Dim Sb As New System.Text.StringBuilder
        Dim strFName As String
        Dim intResult As Integer = 0

        ' Values longer than this buffer are cut off by GetPrivateProfileString.
        Sb.Capacity = 256
        strFName = Get_AppPath2()
        ' Adds the separator only when it is missing, so the path is right whether or not
        ' Get_AppPath2 ends with a backslash.
        If Not strFName.EndsWith("\") Then
            strFName += "\"
        End If
        strFName += Get_AppExeName2() & ".ini"
        ' One StringBuilder can be reused because each call rewrites its contents from the start.
        sRet = GetPrivateProfileString("Option", "ForderName", "", Sb, Sb.Capacity, strFName)
        strForderName = Sb.ToString
        sRet = GetPrivateProfileString("Option", "Interval", "60", Sb, Sb.Capacity, strFName)
        strInterval = Sb.ToString
        sRet = GetPrivateProfileString("Option", "OutForderName", "", Sb, Sb.Capacity, strFName)
        strOutForderName = Sb.ToString
        sRet = GetPrivateProfileString("Option", "SaveLog", "", Sb, Sb.Capacity, strFName)
        strSendData2Log = Sb.ToString
        sRet = GetPrivateProfileString("Option", "RetryAuto", "0", Sb, Sb.Capacity, strFName)
        strRetryAuto = Sb.ToString
        sRet = GetPrivateProfileString("Option", "Retry", "10", Sb, Sb.Capacity, strFName)
        intRetry = Integer.Parse(Sb.ToString)

        Return intResult
    End Function
    ''' <summary>
    ''' Renkeiファイルを作業用フォルダに移動
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Move_RenkeiFile(strWWName As String) As String
        Dim strResult As String = ""
        Dim intRet As Integer
        Dim strWWork As String
        Dim strNewName As String

        Try
            ' Strips the watched folder prefix to leave the file name, whatever the separator.
            strWWork = System.IO.Path.GetFileName(strWWName)
            strNewName = Get_AppPath2() + "\work\" + strWWork
            ' CreateDirectory does nothing when the folder already exists, so it can run on every
            ' call.
            System.IO.Directory.CreateDirectory(Get_AppPath2() + "\work")
            intRet = Write_LogData("ファイル発見", strWWName)
            ' A file with the same name left from an earlier pass is deleted first, so the move
            ' replaces it.
            If File_Found(strNewName) Then
                System.IO.File.Delete(strNewName)
            End If
            intRet = File_Move(strWWName, strNewName)
            ' A return value of 1 from File_Move is treated as failure.
            If intRet = 1 Then
                intRet = Write_LogData("エラー", "ファイル移動不可")
                Return ""
            End If
            strResult = strNewName
        Catch ex As Exception
            intRet = Write_LogData("エラー Move_PatientFile:", ex.Message)
            strResult = ""
        End Try

        Return strResult
    End Function
    ''' <summary>
    ''' Ｆｏｒｍ上のパラメター寄せ込み
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Put_Sys() As Integer
        Dim sRet As Integer
        Dim strFName As String
        Dim intResult As Integer = 0

        strFName = Get_AppPath2()
        If Not strFName.EndsWith("\") Then
            strFName += "\"
        End If
        strFName += Get_AppExeName2() & ".ini"
        sRet = WritePrivateProfileString("Option", "ForderName", strForderName, strFName)
        sRet = WritePrivateProfileString("Option", "Interval", strInterval, strFName)
        sRet = WritePrivateProfileString("Option", "OutForderName", strOutForderName, strFName)
        sRet = WritePrivateProfileString("Option", "SaveLog", strSendData2Log, strFName)
        sRet = WritePrivateProfileString("Option", "RetryAuto", strRetryAuto, strFName)
        ' Stored as text; Get_Sys parses it back to an integer.
        sRet = WritePrivateProfileString("Option", "Retry", intRetry.ToString, strFName)

        Return intResult
    End Function
    ''' <summary>
    ''' Builds the request text by filling strSendADLBase's placeholders from the parsed fields.
    ''' Mode 3 sends defaults for the whole stay, mode 1 sends the file's marks with defaults on
    ''' unmarked days, and any other mode leaves every daily and flag item empty. On any error it
    ''' shows a message box and returns "", which the caller treats as nothing to send.
    ''' </summary>
    Public Function Set_ADL_Data(intWMode As Integer) As String
        Dim intLoop As Integer = 0
        Dim intWLoop As Integer = 0
        Dim strResult As String = ""
        Dim strHidukeDDate As String
        Dim intGetumatuDay As Integer
        Dim intSyonitiDay As Integer
        Dim strWDayData As String
        Dim strEvaluationData(110) As String
        Dim strWork As String

        intGetumatuDay = 31
        intSyonitiDay = 1
        'APIに送るADL一覧をパラメターから抽出
        Try
            ' The date string from Get_GetumatuDay is read as holding the last day of the perform
            ' month at characters 8-9, for example 30 for a 30-day month.
            strHidukeDDate = Get_GetumatuDay(strADLPerform_Date)
            intGetumatuDay = Integer.Parse(strHidukeDDate.Substring(8, 2))
            ' Narrows the "no discharge" value 31 to the month's length; this writes the module
            ' field, so a later call for the same record sees the narrowed value.
            If intTaiinDay = 31 Then
                intTaiinDay = intGetumatuDay
            End If
            ' intSyonitiDay is the first stay day in the month, the day whose marks decide the
            ' single-value flag rows.
            If intNyuinDay = 0 Then
                intSyonitiDay = 1
            Else
                intSyonitiDay = intNyuinDay
            End If
            'ADL　を初期写しADLファイル中にないのは初期この段階で設定
            If intWMode = 3 Then
                For intLoop = 1 To 110
                    strEvaluationData(intLoop) = ""
                    If intLoop <= 9 Then
                        strEvaluationData(intLoop) = Create_Initial_Data(intGetumatuDay)
                    Else
                        Select Case intLoop
                            Case 10, 11
                                strEvaluationData(intLoop) = "0"
                            Case 12 To 18
                                strEvaluationData(intLoop) = Create_Initial_Data(intGetumatuDay)
                            Case 19 To 28
                                strEvaluationData(intLoop) = "0"
                            Case 29 To 39
                                strEvaluationData(intLoop) = Create_Initial_Data(intGetumatuDay)
                            Case 81 To 86
                                strEvaluationData(intLoop) = Create_Initial_Data(intGetumatuDay)
                            Case 91
                                strEvaluationData(intLoop) = Create_Initial_Data(intGetumatuDay)
                            Case 101 To 104
                                strEvaluationData(intLoop) = Create_Initial_Data(intGetumatuDay)
                            Case 110
                                strEvaluationData(intLoop) = Create_Initial_Data_R(intGetumatuDay)
                            Case Else
                                strEvaluationData(intLoop) = ""
                        End Select
                    End If
                Next
            Else
                ' Other modes start with all rows empty, so only the mode 1 branch below fills
                ' them.
                For intLoop = 1 To 110
                    strEvaluationData(intLoop) = ""
                Next
            End If

            If intWMode = 1 Then
                For intLoop = 1 To 110
                    If intLoop <= 9 Then
                        For intWLoop = 1 To 31
                            ' Same day filter as Create_Initial_Data, but a non-blank grid cell
                            ' replaces the "0". Example: intNyuinDay 10, month end 30 and a mark
                            ' on day 12 give nine empty fields, "0","0","1", "0" through day 30,
                            ' then an empty day 31.
                            If intWLoop >= intNyuinDay AndAlso intWLoop <= intTaiinDay AndAlso intWLoop <= intGetumatuDay Then
                                strWDayData = "0"
                                If strADLFileData(intLoop, intWLoop).Trim.Length > 0 Then
                                    strWDayData = strADLFileData(intLoop, intWLoop)
                                End If
                            Else
                                strWDayData = ""
                            End If
                            If Not (intWLoop = 31) Then
                                strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData & ","
                            Else
                                strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData
                            End If
                        Next
                    Else
                        Select Case intLoop
                            Case 10, 11
                                ' Flag rows take one value: "1" only if the file marked that row
                                ' on the first stay day; marks on later days are ignored.
                                If strADLFileData(intLoop, intSyonitiDay) = "1" Then
                                    strEvaluationData(intLoop) = "1"
                                Else
                                    strEvaluationData(intLoop) = "0"
                                End If
                            Case 12 To 18
                                For intWLoop = 1 To 31
                                    If intWLoop >= intNyuinDay AndAlso intWLoop <= intTaiinDay AndAlso intWLoop <= intGetumatuDay Then
                                        strWDayData = "0"
                                        If strADLFileData(intLoop, intWLoop).Trim.Length > 0 Then
                                            strWDayData = strADLFileData(intLoop, intWLoop)
                                        End If
                                    Else
                                        strWDayData = ""
                                    End If
                                    If Not (intWLoop = 31) Then
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData & ","
                                    Else
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData
                                    End If
                                Next
                            Case 19 To 28           '特養いずれれ必要な項目
                                If strADLFileData(intLoop, intSyonitiDay) = "1" Then
                                    strEvaluationData(intLoop) = "1"
                                Else
                                    strEvaluationData(intLoop) = "0"
                                End If
                            Case 29 To 39           '特養いずれ必要な項目
                                For intWLoop = 1 To 31
                                    If intWLoop >= intNyuinDay AndAlso intWLoop <= intTaiinDay AndAlso intWLoop <= intGetumatuDay Then
                                        strWDayData = "0"
                                        If strADLFileData(intLoop, intWLoop).Trim.Length > 0 Then
                                            strWDayData = strADLFileData(intLoop, intWLoop)
                                        End If
                                    Else
                                        strWDayData = ""
                                    End If
                                    If Not (intWLoop = 31) Then
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData & ","
                                    Else
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData
                                    End If
                                Next
                            Case 81 To 86
                                For intWLoop = 1 To 31
                                    If intWLoop >= intNyuinDay AndAlso intWLoop <= intTaiinDay AndAlso intWLoop <= intGetumatuDay Then
                                        strWDayData = "0"
                                        If strADLFileData(intLoop, intWLoop).Trim.Length > 0 Then
                                            strWDayData = strADLFileData(intLoop, intWLoop)
                                        End If
                                    Else
                                        strWDayData = ""
                                    End If
                                    If Not (intWLoop = 31) Then
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData & ","
                                    Else
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData
                                    End If
                                Next
                            Case 91 '処方
                                For intWLoop = 1 To 31
                                    If intWLoop >= intNyuinDay AndAlso intWLoop <= intTaiinDay AndAlso intWLoop <= intGetumatuDay Then
                                        strWDayData = "0"
                                        If strADLFileData(intLoop, intWLoop).Trim.Length > 0 Then
                                            strWDayData = strADLFileData(intLoop, intWLoop)
                                        End If
                                    Else
                                        strWDayData = ""
                                    End If
                                    If Not (intWLoop = 31) Then
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData & ","
                                    Else
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData
                                    End If
                                Next
                            Case 101 To 104 '褥瘡
                                For intWLoop = 1 To 31
                                    If intWLoop >= intNyuinDay AndAlso intWLoop <= intTaiinDay AndAlso intWLoop <= intGetumatuDay Then
                                        strWDayData = "0"
                                        If strADLFileData(intLoop, intWLoop).Trim.Length > 0 Then
                                            strWDayData = strADLFileData(intLoop, intWLoop)
                                        End If
                                    Else
                                        strWDayData = ""
                                    End If
                                    If Not (intWLoop = 31) Then
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData & ","
                                    Else
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData
                                    End If
                                Next
                            Case 110 '褥瘡
                                For intWLoop = 1 To 31
                                    ' Row 110 defaults to "-" instead of "0" and copies the
                                    ' two-character score when the cell is not blank.
                                    strWDayData = "-"
                                    If intWLoop >= intNyuinDay AndAlso intWLoop <= intTaiinDay AndAlso intWLoop <= intGetumatuDay Then
                                        strWDayData = "-"
                                        If strADLFileData(intLoop, intWLoop).Trim.Length > 0 Then
                                            strWDayData = strADLFileData(intLoop, intWLoop)
                                        End If
                                    Else
                                        strWDayData = ""
                                    End If
                                    If Not (intWLoop = 31) Then
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData & ","
                                    Else
                                        strEvaluationData(intLoop) = strEvaluationData(intLoop) & strWDayData
                                    End If
                                Next
                            Case Else
                                strEvaluationData(intLoop) = ""
                        End Select
                    End If
                Next
            End If
            ' Replacing on a local copy keeps strSendADLBase reusable for the next file.
            strWork = strSendADLBase
            strWork = strWork.Replace("$Patient_ID$", strADLPatientCode)
            strWork = strWork.Replace("$Admission_Date$", strADLAdmission_Date)
            strWork = strWork.Replace("$Perform_Date$", strADLPerform_Date)
            ' Each non-empty row from 1 to 100 fills "$aEvaluation_Daily_NN$" with a two-digit
            ' number; for example, row 5 fills "$aEvaluation_Daily_05$". A row left empty keeps
            ' its placeholder in the text.
            For intLoop = 1 To 100
                If strEvaluationData(intLoop).Length > 0 Then
                    strHidukeDDate = "$aEvaluation_Daily_" & intLoop.ToString("00") & "$"
                    strWork = strWork.Replace(strHidukeDDate, strEvaluationData(intLoop))
                End If
            Next
            ' Flag rows 10, 11 and 19 to 28 also fill a second placeholder without "_Daily_"; the
            ' loop above has already put the same value into their Daily form.
            For intLoop = 10 To 11
                If strEvaluationData(intLoop).Length > 0 Then
                    strHidukeDDate = "$aEvaluation" & intLoop.ToString("00") & "$"
                    strWork = strWork.Replace(strHidukeDDate, strEvaluationData(intLoop))
                End If
            Next
            For intLoop = 19 To 28
                If strEvaluationData(intLoop).Length > 0 Then
                    strHidukeDDate = "$aEvaluation" & intLoop.ToString("00") & "$"
                    strWork = strWork.Replace(strHidukeDDate, strEvaluationData(intLoop))
                End If
            Next
            ' Rows 101 to 104 and 110 are replaced even when empty, so in modes other than 1 and 3
            ' these placeholders become empty strings.
            strWork = strWork.Replace("$aEvaluation_Daily_a$", strEvaluationData(101))
            strWork = strWork.Replace("$aEvaluation_Daily_b$", strEvaluationData(102))
            strWork = strWork.Replace("$aEvaluation_Daily_c$", strEvaluationData(103))
            strWork = strWork.Replace("$aEvaluation_Daily_d$", strEvaluationData(104))
            strWork = strWork.Replace("$aDesignr_Total_Score_Daily$", strEvaluationData(110))
            strResult = strWork
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("エラー発生(Set_ADL_Data)：" & ex.Message)
            strResult = ""
        End Try
        Return strResult
    End Function
    ''' <summary>
    ''' ADL情報の連携を開始する関数
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Start_ADL_Renkei() As Integer
        Dim strADL_Patient As String
        Dim strResult As String
        Dim intResult As Integer
        Dim strJson_Return As String = ""
        Dim strWWName As String

        strADL_Patient = ""
        'フォルダ内にテキストファイル有り？
        '　ファイル作業用フォルダに移動　（.ini内で設定）
        '　テキストファイルから情報取得
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        strResult = Check_ADLFile()
        If strResult.Length > 0 Then
            frmMain.lisData.Items.Add("ファイル発見：" & strResult)
            strWWName = Move_RenkeiFile(strResult)
            If strWWName.Length > 0 Then
                frmMain.lisData.Items.Add("作業領域へファイル移動：" & strWWName)
                intResult = Get_ADL_File_Data(strWWName)
                If intResult = 0 Then
                    frmMain.lisData.Items.Add("ファイルデータ取得：正常終了")
                    strADL_Patient = Set_ADL_Data(Integer.Parse(strADLMode))
                    If strADL_Patient.Length > 0 Then
                        ' One particular cloud proxy host selects the cloud sender; any other host
                        ' uses the direct sender.
                        If strORCA_HOST = "ap-proxy.orca-ng.org" Then
                            strJson_Return = ORCA_API_Send_ADL_Cloud(strADL_Patient)
                        Else
                            strJson_Return = ORCA_API_Send_ADL(strADL_Patient)
                        End If
                        ' An empty reply counts as success, reported as a deletion for mode "3"
                        ' and as a registration otherwise.
                        If strJson_Return.Length = 0 Then
                            If strADLMode = "3" Then
                                strJson_Return = "医療区分・ADL 削除完了"
                            Else
                                strJson_Return = "医療区分・ADL 登録完了"
                            End If
                        End If
                        frmMain.lisData.Items.Add("患者番号=" & strADLPatientCode & "    結果：" & strJson_Return)
                        ' Replies starting with "登録エラー" are also added to the error list, along
                        ' with the work-file path, so the failed file can be found.
                        If strJson_Return.Substring(0, 5) = "登録エラー" Then
                            frmMain.lisErrorData.Items.Add("患者番号=" & strADLPatientCode & " ;  結果=" & strJson_Return & "  ; " & strWWName)
                        End If
                    End If
                End If
            End If
            Exit Function
        End If
        Return 0
    End Function
End Module
