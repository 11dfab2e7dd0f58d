''' <summary>
''' Form for editing shared settings. On load it copies the module-level folder paths, interval, log
''' and auto-retry flags and retry count into its controls. The browse buttons fill the folder boxes
''' through Get_Forder. Save checks the retry count, writes the controls back to the shared values
''' and calls Put_Sys before closing. Cancel closes without writing anything.
''' </summary>
Public Class frmOption
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Call Me.Close()
    End Sub

    Private Sub cmdSansyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSansyo.Click
        Dim strFoldName As String
        strFoldName = Get_Forder("患者情報を監視するフォルダーの指定", Get_AppPath2)
        ' A zero-length result from the folder picker keeps the path already in the box.
        If strFoldName.Length > 0 Then
            txtForder.Text = strFoldName
        End If
    End Sub

    Private Sub cmdSansyo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSansyo2.Click
        Dim strFoldName As String
        strFoldName = Get_Forder("予約受付情報を出力するフォルダーの指定", Get_AppPath2)
        If strFoldName.Length > 0 Then
            txtOutForder.Text = strFoldName
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Dim retc As Integer

        ' The retry count is checked first, so a refused save leaves the shared settings as they
        ' were.
        If Is_Numeric(txtRetry.Text) = True Then
            intRetry = Integer.Parse(txtRetry.Text)
        Else
            System.Windows.Forms.MessageBox.Show( _
                  "数値を指定して下さい。", _
                  "指定エラー", _
                  System.Windows.Forms.MessageBoxButtons.OK, _
                  System.Windows.Forms.MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        strForderName = txtForder.Text
        strOutForderName = txtOutForder.Text
        strInterval = txtInterval.Text

        ' Check boxes are stored as "0" or "1" strings. The load handler treats only "1" as
        ' checked.
        strSendData2Log = "0"
        If chkLog.Checked = True Then
            strSendData2Log = "1"
        End If

        strRetryAuto = "0"
        If chkHatia.Checked = True Then
            strRetryAuto = "1"
        End If

        ' Put_Sys comes after every assignment above, so all of them are included in what it
        ' stores.
        retc = Put_Sys()

        Call Me.Close()
    End Sub

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon

        txtForder.Text = strForderName
        txtOutForder.Text = strOutForderName
        txtInterval.Text = strInterval

        ' Any value other than "1", including an empty string, leaves the box unchecked.
        chkLog.Checked = strSendData2Log = "1"

        chkHatia.Checked = strRetryAuto = "1"

        txtRetry.Text = intRetry.ToString

    End Sub
End Class
