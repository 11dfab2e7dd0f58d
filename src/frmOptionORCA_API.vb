''' <summary>
''' <para>TITLE       : ORCA-APIの設定フォーム</para>
''' <para>FILENAME    : frmOptionORCA_API.vb</para>
''' <para>NAMESPACE   : ORCA_ADL_API</para>
''' </summary>
Public Class frmOptionORCA_API

    ' キャンセルボタンクリック
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ' 保存ボタンクリック
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' 入力値をセット
        strORCA_HOST = Me.txtHost.Text
        strORCA_PORT = Me.txtPort.Text
        strORCA_USER = Me.txtUser.Text
        strORCA_PASSWD = Me.txtPassword.Text

        ' システム情報レコードに書き込む
        Dim subReturn As Integer = Put_Sys_ORCAAPI()

        ' フォームを閉じる
        Me.Close()
    End Sub

    ' フォームロード
    Private Sub frmOptionORCA_API_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = frmMain.Icon

        ' システム情報レコードをセット
        Me.txtHost.Text = strORCA_HOST
        Me.txtPort.Text = strORCA_PORT
        Me.txtUser.Text = strORCA_USER
        Me.txtPassword.Text = strORCA_PASSWD

    End Sub

End Class
