''' <summary>
''' <para>TITLE       : ORCA-API-クラウド版の設定フォーム</para>
''' <para>FILENAME    : frmOptionORCA_API_Cloud.vb</para>
''' <para>NAMESPACE   : ORCA_ADL_API</para>
''' </summary>
Public Class frmOptionORCA_API_Cloud

    ' キャンセルボタンクリック
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing without writing back leaves strP12FileName and strP12Password holding their
        ' earlier values.
        Me.Close()
    End Sub

    ' 参照ボタンクリック
    Private Sub cmdSansyo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSansyo.Click

        ' ファイル選択ダイアログ
        Dim strFile As String = ""
        ' The filter offers .p12 certificate files first, with an all-files fallback.
        strFile = Get_FileName("", Get_AppPath2(), "証明書ファイル(*.p12)|*.p12|すべてのファイル(*.*)|*.*", "証明書ファイル")

        ' キャンセルクリック以外
        If strFile.Length > 0 Then
            ' Only the text box changes here; the shared values change only when Save is clicked.
            Me.txtP12FileName.Text = strFile
        End If
    End Sub

    ' 保存ボタンクリック
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' 入力値をセット
        strP12FileName = Me.txtP12FileName.Text
        ' Both shared values are set before Put_Sys_ORCAAPI_Cloud is called, since that call is
        ' passed no arguments.
        strP12Password = Me.txtP12Password.Text

        ' システム情報レコードに書き込む
        Dim subReturn As Integer = Put_Sys_ORCAAPI_Cloud()

        ' フォームを閉じる
        Me.Close()
    End Sub

    ' フォームロード
    Private Sub frmOptionORCA_API_Cloud_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = frmMain.Icon

        ' システム情報レコードをセット
        Me.txtP12FileName.Text = strP12FileName
        ' These are the same shared fields that Save assigns, so reopening the form shows the last
        ' saved input.
        Me.txtP12Password.Text = strP12Password

    End Sub

End Class
