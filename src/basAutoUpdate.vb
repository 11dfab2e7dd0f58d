Imports System.IO
Imports System.Net

Module basAutoUpdate

    ''' <summary>
    ''' Address of the update page that Check_Update reads and compares against;
    ''' Download_Update_File derives the executable's address from it by replacing ".html" with
    ''' ".exe", so ".../app.html" becomes ".../app.exe".
    ''' </summary>
    Public strUpdateURL As String
    ''' <summary>
    ''' Set only by Check_Update when the page names a different version, then shown in
    ''' Auto_Update's confirmation prompt.
    ''' </summary>
    Public strUpdate_Version As String

    ''' <summary>
    ''' Returns 1 only when checking or prompting throws; otherwise it returns 0, even after a
    ''' declined or failed download, because Download_Update_File reports its own errors; a
    ''' successful download leads to Application.Restart.
    ''' </summary>
    Public Function Auto_Update() As Integer
        Dim iRet As Integer = 0

        Dim bKetsuka As Boolean = False
        Dim iDown_Result As Integer

        Try
            '最新の更新ファイルが存在するかチェックする
            bKetsuka = Check_Update()
            If bKetsuka = True Then
                Dim result As DialogResult = _
                    MessageBox.Show(("最新版 " & strUpdate_Version & "に更新しますか？"), ("更新確認"), MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question)

                If result = Windows.Forms.DialogResult.Yes Then
                    iDown_Result = Download_Update_File()
                    'ダウンロード正常終了の場合
                    If iDown_Result = 0 Then
                        Application.Restart()
                    End If
                End If
            Else
                MessageBox.Show(("最新のバージョンです。"), ("更新版なし"), MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                iRet = 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, ("エラー発生"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            iRet = 1
        End Try

        Return (iRet)

    End Function

    Public Function Check_Update() As Boolean

        Dim strHTMLData As String = ""

        ' The comparison is plain text equality, so any differing version on the page, older or
        ' newer, counts as an update.
        Dim myVersionData As String = String.Format("Ver-{0}", My.Application.Info.Version.ToString)
        Dim strGetData As String
        Dim intSt As Integer = 0
        Dim intEd As Integer = 0

        Dim rFlag As Boolean = False

        Try
            Using webclient As New WebClient
                'Shift_JIS でデータを取得する
                webclient.Encoding = System.Text.Encoding.GetEncoding(932)
                strGetData = webclient.DownloadString(strUpdateURL)
            End Using

            intSt = strGetData.IndexOf("Ver-", 0)
            If intSt >= 0 Then
                intEd = strGetData.IndexOf(" は", intSt)
                strHTMLData = strGetData.Substring(intSt, intEd - intSt)
            End If
            'アプリケーションのバージョンと比較する
            ' A page without the version marker offers no update.
            If strHTMLData.Length > 0 AndAlso strHTMLData <> myVersionData Then
                rFlag = True
                'バージョン格納
                strUpdate_Version = strHTMLData
            Else
                rFlag = False
            End If
        Catch ex As Exception
            ' An unreachable or unreadable page is reported by Auto_Update, not taken as the latest.
            Throw
        End Try

        Return rFlag

    End Function

    Public Function Download_Update_File() As Integer
        Dim strDownFile As String
        Dim strNewFile As String = ""
        Dim iFileRetc As Integer = 0

        Dim strapp As String = Get_AppExeName2()
        Dim strapppath As String = Get_AppPath2() & "\"

        strDownFile = strUpdateURL.Replace(".html", ".exe")

        Try
            If (File_Found(strapppath & strapp & ".old")) Then
                File.Delete(strapppath & strapp & ".old")
            End If

            ' Renaming the current executable to .old frees the .exe name for the download; an
            ' earlier .old is deleted first because File.Move fails when the target already
            ' exists.
            File.Move(strapppath & strapp & ".exe", strapppath & strapp & ".old")

            ' The check below treats an empty result as success and any other text as an error
            ' message to display.
            strNewFile = DownLoadFile_VBOnly(strDownFile, strapppath & strapp & ".exe")

            If strNewFile.Length = 0 Then
                iFileRetc = 0
            Else
                'エラーの場合、旧oldファイルを正しく戻す
                File.Move(strapppath & strapp & ".old", strapppath & strapp & ".exe")
                MessageBox.Show(strNewFile, ("エラー発生"),
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
                iFileRetc = 1
            End If

        Catch ex As Exception
            ' An exception here returns 1 without showing any message.
            iFileRetc = 1
        End Try

        Return iFileRetc

    End Function

End Module
