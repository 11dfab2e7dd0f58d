Imports System.IO

Public Class frmOptionWorkFileDelete

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'キャンセルの場合は、フォームを閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the .txt files in the top level of the work folder whose creation time is on or
    ''' before the reference day in txtSDay, then logs the count, reports it and closes the form.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim iRet As Integer = 0
        Dim iFileCount As Integer = 0

        Dim strWorkFolder As String = Get_AppPath2() & "\work"
        Dim aryFiles As String()
        Dim strCreateDate As String

        Dim intCT As Integer

        If (MessageBox.Show("基準日以前のADL連携ファイルを削除しますか？", "削除確認", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            iRet = Write_LogData("作業ファイル削除開始", "基準日=" & txtSDay.Text)

            'フォルダからファイルの一覧を取得する
            aryFiles = System.IO.Directory.GetFiles(strWorkFolder, "*.txt", System.IO.SearchOption.TopDirectoryOnly)

            ' With no .txt files, nothing is logged or shown and the form stays open.
            If aryFiles.Length > 0 Then
                '取得したファイル数分繰り返す(※フォルダ及びサブディレクトリは除く)
                For intCT = 0 To aryFiles.Length - 1
                    'ファイルの作成日時を求める
                    strCreateDate = System.IO.File.GetCreationTime(aryFiles(intCT))
                    '作成日時が基準日以前なら削除する
                    If (DateTime.Parse(strCreateDate) <= DateTime.Parse(txtSDay.Text & " " & "23:59:59")) Then
                        File.Delete(aryFiles(intCT))
                        iFileCount += 1
                    End If
                Next

                iRet = Write_LogData("ADL連携ファイル削除", "削除ファイル数=" & iFileCount.ToString)

                MessageBox.Show(iFileCount.ToString & "件のファイルを削除しました。", ("正常終了"),
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)

                Me.Close()
            End If

        Catch ex As Exception
            ' Files deleted before the failure stay deleted, and the form stays open for another
            ' try.
            iRet = Write_LogData("エラー発生：ADL連携ファイル削除開始", ex.Message)
            MessageBox.Show(ex.Message, ("エラー発生"),
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
        End Try

        ' Reached on both success and error paths because the Catch does not rethrow; the early
        ' Exit Sub leaves before the wait cursor is set.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub frmOptionWorkFileDelete_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon

        Me.txtSDay.Value = Date.Today
        ' The default reference day is four days before today, so with the default, files created
        ' in the last four days survive.
        Me.txtSDay.Text = DateAdd(DateInterval.Day, -4, Date.Today)
    End Sub
End Class
