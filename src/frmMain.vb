' Main window of a linking tool that, on a timer, calls Start_ADL_Renkei and keeps failed items in
' an error list whose entries can be re-queued. At load it shows a password dialog, reads the
' command line and the settings, and sets the timer interval, starting at once when the command
' line begins with START. Start and Interrupt both go through Set_Start, which enables or disables
' the timer-related controls together, so the settings menus can only be opened while stopped.
' Error list entries are three fields separated by semicolons, and the third is a file path.
' Retrying moves that file from the work folder to strForderName and removes the entry.
Option Strict Off
Option Explicit On

Imports System.IO
Imports ElteNix.WS.Windows.Forms

Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lngResult As Integer

        '体験期間日数、製品ID
        intFreeDay = 21
        strProductID1 = "S"
        strProductID2 = "L"

        ' パスワード発行方式　(1:変更可　2:変更出来ない　3:暗号化パスワードをアプリに埋め込み)
        intPassHoushiki = 1
        strMemberHP = "http://www.eltenix.example/pass/member_orca_adl_api.htm"

        ' After this dialog closes, intUserComplet decides the run: -1 ends the program, 0 adds a
        ' trial mark to the title, and 1 is also set by the debug token below.
        Dim dlg As New frmKaniPass

        dlg.ShowInTaskbar = False
        dlg.ShowDialog(Me) ' (Me)で親FormのNewを行う。
        dlg.Dispose()

        Dim strCommand As String = Get_CommandLine() ' コマンドラインから渡されたパラメータを取得する

        If strCommand.Length > 0 Then
            ' The debug token is removed and the rest trimmed, so "Debug55 START" becomes "START"
            ' and still matches the check at position 0 further down.
            If strCommand.IndexOf("Debug55") >= 0 Then
                intUserComplet = 1 ' デバック用の起動方式
                strCommand = strCommand.Replace("Debug55", "").Trim()
            End If
        End If

        ' End stops the process at once, before any settings are read or the window is shown.
        If intUserComplet = -1 Then '終了処理
            End
        End If
        '------------------------------------------------------
        ' ORCAデータ取得
        '------------------------------------------------------
        lngResult = Get_Sys()
        ' The three settings loaders run in this order, and their results are ignored;
        ' strORCA_HOST and strInterval are read only after they have run.
        lngResult = Get_Sys_ORCAAPI()
        lngResult = Get_Sys_ORCAAPI_Cloud()
        strSendADLBase = My.Resources.ADL_Base

        If intUserComplet = 0 Then
            Me.Text = Me.Text & " - 試用中"

        End If

        'メニューを整理
        mnuHelpManual.Enabled = System.IO.File.Exists(Get_AppPath2() & "\manual.pdf")

        ' An empty host is treated as a first run, and the connection settings dialog opens before
        ' the timer is configured.
        If strORCA_HOST.Length = 0 Then
            MessageBox.Show("ORCAの接続設定を行って下さい。", "初回起動", MessageBoxButtons.OK, MessageBoxIcon.Information)
            frmOptionORCA_API.ShowDialog(Me)
        End If

        Dim intTime As Integer = 0
        ' Integer.Parse throws on an empty or non-numeric interval, and nothing here catches it.
        intTime = Integer.Parse(strInterval) '時間間隔

        ' Values outside 1 to 60 seconds fall back to 60, so 0 or 90 gives 60000 ms, while 5 gives
        ' 5000 ms.
        If intTime < 1 OrElse intTime > 60 Then
            intTime = 60
        End If

        Timer1.Interval = intTime * 1000

        strStartMode = "0"
        ' Only the first five characters are compared, so "START" or "STARTX" both start the
        ' linking; strStartMode stays "0" otherwise.
        If strCommand.Length >= 5 AndAlso strCommand.Substring(0, 5) = "START" Then
            ' The handler is called directly: the button is not clickable before the form is shown.
            cmdStart_Click(cmdStart, EventArgs.Empty)
            strStartMode = "1"
        End If

    End Sub

    Private Sub mnuFileEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileEnd.Click
        Me.Close()
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim dlg1 As New frmAbout2

        dlg1.ShowInTaskbar = False
        dlg1.ShowDialog(Me) ' (Me)で親FormのNewを行う。
        dlg1.Dispose()
    End Sub

    Private Sub mnuHelpManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpManual.Click
        Dim strManual As String = System.IO.Path.Combine(Get_AppPath2(), "manual.pdf")
        ' Mono's shell execute does not hand a document to xdg-open on Linux, so it is called there.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The path is wrapped in quotes so a folder name with spaces reaches xdg-open as one
            ' argument.
            System.Diagnostics.Process.Start("xdg-open", """" & strManual & """")
        Else
            System.Diagnostics.Process.Start(strManual)
        End If
    End Sub

    Private Sub mnuHelpVerUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpVerUp.Click
        Dim lngResult As Integer = 0

        '自動バージョンアップ更新
        strUpdateURL = "http://www.eltenix.example/update/ORCA_ADL_API.html"
        ' The update result is not checked; strUpdateURL must be set before Auto_Update is called.
        lngResult = Auto_Update()

    End Sub

    Private Sub mnuToolDeleteWorkFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolDeleteWorkFile.Click
        Dim dlgS As New frmOptionWorkFileDelete

        Try

            dlgS.ShowInTaskbar = False
            dlgS.ShowDialog(Me) '(Me)で親FormのNewの呼び出し元を行う。
            dlgS.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub mnuToolOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolOption.Click
        Dim dlgS As New frmOption
        Try

            dlgS.ShowInTaskbar = False
            dlgS.ShowDialog(Me) '(Me)で親FormのNewの呼び出し元を行う。
            dlgS.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub mnuToolORCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolORCA.Click
        Dim dlgS As New frmOptionORCA_API
        Try

            dlgS.ShowInTaskbar = False
            dlgS.ShowDialog(Me) '(Me)で親FormのNewの呼び出し元を行う。
            dlgS.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub mnuToolORCA_Cloud_Click(sender As Object, e As EventArgs) Handles mnuToolORCA_Cloud.Click
        Dim dlgS As New frmOptionORCA_API_Cloud
        Try

            dlgS.ShowInTaskbar = False
            dlgS.ShowDialog(Me) '(Me)で親FormのNewの呼び出し元を行う。
            dlgS.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' The timer is disabled while the work runs so a long run cannot be re-entered by the next
    ''' tick, and it is re-enabled afterward, so the interval counts from the end of each run.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim lngResult As Integer

        Cursor.Current = Cursors.WaitCursor

        Timer1.Enabled = False

        lngResult = Start_ADL_Renkei()
        If strRetryAuto = "1" Then
            '自動リトライ中
            intRetryCount += 1
            ' intRetryCount counts ticks. With intRetry = 3, ticks 1 and 2 only count, and tick 3
            ' calls AutoRetry and resets the count to 0.
            If intRetryCount >= intRetry Then
                lngResult = AutoRetry()
                intRetryCount = 0 'リトライカウント初期化
            End If
        End If

        Timer1.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only entries whose result field contains the registration error 99 text are moved back for
    ''' linking, and other entries stay in the list; it always returns 0.
    ''' </summary>
    Private Function AutoRetry() As Integer
        Dim intCount As Integer = 0
        Dim intMax As Integer = 0
        Dim lngResult As Integer = 0
        Dim spl() As String
        Dim strAllData As String = ""
        Dim strPath As String = ""
        Dim intIndex As Integer = 0

        If lisErrorData.Items.Count > 0 Then
            intMax = lisErrorData.Items.Count - 1
            With lisErrorData
                '----------------------------------------------------------------------------------------------------
                'エラーリストのデータをWorkフォルダに移動して
                '連携データをWorkフォルダに戻し、連携処理をしなおす。
                '----------------------------------------------------------------------------------------------------
                For intCount = 0 To intMax
                    ' Items are read at intIndex, not intCount: removing an item shifts the next
                    ' one into the same slot, so the index advances only for kept entries, while
                    ' the loop still runs once per original entry.
                    strAllData = .Items.Item(intIndex)  'エラーデータ格納
                    spl = strAllData.Split(";")

                    If spl.Length = 3 Then

                        If spl(1).IndexOf("結果=登録エラー：99") >= 0 Then
                            ' The work folder prefix under the application path is swapped for
                            ' strForderName. A path without that prefix is left unchanged, so the
                            ' file is moved onto its own path.
                            strPath = spl(2).Replace(Get_AppPath2() & "\work", strForderName)
                            lngResult = File_Move(spl(2), strPath)
                            lngResult = Write_LogData("リトライ処理開始  " & spl(0), "ファイル=" & spl(2))
                            .Items.RemoveAt(intIndex)
                            Continue For
                        End If

                    End If
                    intIndex += 1
                Next
            End With
        End If

        Return 0
    End Function

    Private Sub cmdInterrupt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInterrupt.Click
        Dim lngResult As Integer = 0

        Timer1.Enabled = False

        ' Turning the timer off first means no further tick starts after the buttons and menus are
        ' re-enabled.
        lngResult = Set_Start(False)

    End Sub

    ''' <summary>
    ''' Unlike AutoRetry, this moves every three-field entry whatever its result, but only after the
    ''' user confirms; entries that do not split into three fields stay.
    ''' </summary>
    Private Sub cmdRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetry.Click
        Dim intCount As Integer = 0
        Dim intMax As Integer = 0
        Dim lngResult As Integer = 0
        Dim spl() As String
        Dim strAllData As String = ""
        Dim strPath As String = ""
        Dim intIndex As Integer = 0

        If lisErrorData.Items.Count > 0 Then
            intMax = lisErrorData.Items.Count - 1
            If MessageBox.Show("エラーデータをリトライ出きるようにしますか？", "リトライ処理確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                With lisErrorData
                    For intCount = 0 To intMax
                        ' Reads at intIndex: a moved entry is removed and the next one shifts up,
                        ' while an entry that is not three fields stays and is stepped past.
                        strAllData = .Items.Item(intIndex)  'エラーデータ格納
                        spl = strAllData.Split(";")

                        If spl.Length = 3 Then
                            strPath = spl(2).Replace(Get_AppPath2() & "\work", strForderName)
                            lngResult = File_Move(spl(2), strPath)
                            lngResult = Write_LogData("リトライ処理開始  " & spl(0), "ファイル=" & spl(2))
                            .Items.RemoveAt(intIndex)
                        Else
                            intIndex += 1
                        End If
                    Next
                End With
            End If
        End If

    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Dim lngResult As Integer = 0

        Timer1.Enabled = True
        lngResult = Set_Start(True)

    End Sub

    ''' <summary>
    ''' True enables Interrupt and disables Start, Retry and the Tool and Help menus; false reverses
    ''' this. No value is returned, so callers get 0.
    ''' </summary>
    Private Function Set_Start(ByVal blnWork As Boolean) As Integer

        cmdStart.Enabled = Not blnWork
        cmdInterrupt.Enabled = blnWork
        cmdRetry.Enabled = Not blnWork
        mnuTool.Enabled = Not blnWork
        mnuHelp.Enabled = Not blnWork

        If blnWork Then
            ' Resetting the count makes the first automatic retry come intRetry ticks after each
            ' start.
            intRetryCount = 0 'リトライカウント初期化
            Me.GroupBox2.Text = "エラーデータ情報  　排他エラー 自動リトライ中"
        Else
            Me.GroupBox2.Text = "エラーデータ情報"
        End If

    End Function

    ''' <summary>
    ''' Test handler that only parses one fixed sample file with Get_ADL_File_Data.
    ''' </summary>
    Private Sub cmdTest1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest1.Click
        Dim lngResult As Integer
        Dim strPath As String

        strPath = "D:\source_backup\eltenix\VS_2008Source\ORCA_ADL_API\サンプル99990041201909.txt"

        lngResult = Get_ADL_File_Data(strPath)

    End Sub

    Private Sub cmdTest2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest2.Click
        Dim lngResult As Integer = 0

        Dim strJSon As String = ""
        Dim strResponse As String = ""
        Dim intCount As Integer = 0
        Dim intMax As Integer = 0
        Dim strPath As String

        strPath = "D:\source_backup\eltenix\VS_2008Source\ORCA_ADL_API\連携ファイル_20191002\20191002104518786_99991647201908.txt"
        lngResult = Get_ADL_File_Data(strPath)
        ' Set_ADL_Data builds the request text from the parsed file. An empty result sends
        ' nothing, and strResponse stays empty.
        strJSon = Set_ADL_Data(1)

        If strJSon.Length > 0 Then
            ' The fixed cloud proxy host selects the cloud sender, and any other host uses the
            ' direct sender.
            If strORCA_HOST = "ap-proxy.orca-ng.org" Then
                strResponse = ORCA_API_Send_ADL_Cloud(strJSon)
            Else
                strResponse = ORCA_API_Send_ADL(strJSon)
            End If
        End If

        Debug.Print(strResponse)

    End Sub

End Class
