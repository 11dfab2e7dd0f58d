<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkLog = New System.Windows.Forms.CheckBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtInterval = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmdSansyo2 = New System.Windows.Forms.Button()
        Me.txtOutForder = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmdSansyo = New System.Windows.Forms.Button()
        Me.txtForder = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.chkHatia = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRetry = New WakoTextBoxEx.WakoTextBoxEx()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtRetry)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkHatia)
        Me.GroupBox1.Controls.Add(Me.chkLog)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.txtInterval)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.cmdSansyo2)
        Me.GroupBox1.Controls.Add(Me.txtOutForder)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.cmdSansyo)
        Me.GroupBox1.Controls.Add(Me.txtForder)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(549, 219)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "設定"
        '
        'chkLog
        '
        Me.chkLog.AutoSize = True
        Me.chkLog.Location = New System.Drawing.Point(9, 143)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(190, 19)
        Me.chkLog.TabIndex = 82
        Me.chkLog.Text = "送信データをログに出力する"
        Me.chkLog.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(181, 59)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(77, 15)
        Me.Label37.TabIndex = 81
        Me.Label37.Text = "（1－60秒）"
        '
        'txtInterval
        '
        Me.txtInterval.BackColor = System.Drawing.Color.White
        Me.txtInterval.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtInterval.Location = New System.Drawing.Point(115, 56)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtInterval.OutBackColor = System.Drawing.Color.White
        Me.txtInterval.Size = New System.Drawing.Size(54, 22)
        Me.txtInterval.TabIndex = 4
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 59)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(67, 15)
        Me.Label35.TabIndex = 3
        Me.Label35.Text = "監視間隔"
        '
        'cmdSansyo2
        '
        Me.cmdSansyo2.Location = New System.Drawing.Point(479, 89)
        Me.cmdSansyo2.Name = "cmdSansyo2"
        Me.cmdSansyo2.Size = New System.Drawing.Size(57, 34)
        Me.cmdSansyo2.TabIndex = 46
        Me.cmdSansyo2.Text = "参照"
        Me.cmdSansyo2.UseVisualStyleBackColor = True
        '
        'txtOutForder
        '
        Me.txtOutForder.BackColor = System.Drawing.Color.White
        Me.txtOutForder.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtOutForder.Location = New System.Drawing.Point(115, 93)
        Me.txtOutForder.Name = "txtOutForder"
        Me.txtOutForder.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtOutForder.OutBackColor = System.Drawing.Color.White
        Me.txtOutForder.Size = New System.Drawing.Size(351, 22)
        Me.txtOutForder.TabIndex = 45
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 96)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(92, 15)
        Me.Label23.TabIndex = 44
        Me.Label23.Text = "出力フォルダー"
        '
        'cmdSansyo
        '
        Me.cmdSansyo.Location = New System.Drawing.Point(479, 21)
        Me.cmdSansyo.Name = "cmdSansyo"
        Me.cmdSansyo.Size = New System.Drawing.Size(57, 34)
        Me.cmdSansyo.TabIndex = 2
        Me.cmdSansyo.Text = "参照"
        Me.cmdSansyo.UseVisualStyleBackColor = True
        '
        'txtForder
        '
        Me.txtForder.BackColor = System.Drawing.Color.White
        Me.txtForder.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtForder.Location = New System.Drawing.Point(115, 25)
        Me.txtForder.Name = "txtForder"
        Me.txtForder.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtForder.OutBackColor = System.Drawing.Color.White
        Me.txtForder.Size = New System.Drawing.Size(351, 22)
        Me.txtForder.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "監視フォルダー"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(569, 22)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(95, 45)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "保存(&S)"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(569, 101)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(95, 45)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "キャンセル"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'chkHatia
        '
        Me.chkHatia.AutoSize = True
        Me.chkHatia.Location = New System.Drawing.Point(9, 183)
        Me.chkHatia.Name = "chkHatia"
        Me.chkHatia.Size = New System.Drawing.Size(207, 19)
        Me.chkHatia.TabIndex = 83
        Me.chkHatia.Text = "排他エラーを自動でリトライする"
        Me.chkHatia.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(263, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 15)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "リトライ間隔"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(418, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 15)
        Me.Label3.TabIndex = 86
        Me.Label3.Text = "（回　）"
        '
        'txtRetry
        '
        Me.txtRetry.BackColor = System.Drawing.Color.White
        Me.txtRetry.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtRetry.Location = New System.Drawing.Point(352, 181)
        Me.txtRetry.Name = "txtRetry"
        Me.txtRetry.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtRetry.OutBackColor = System.Drawing.Color.White
        Me.txtRetry.Size = New System.Drawing.Size(54, 22)
        Me.txtRetry.TabIndex = 85
        '
        'frmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(671, 238)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.Text = "オプションの設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSansyo As System.Windows.Forms.Button
    Friend WithEvents txtForder As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSansyo2 As System.Windows.Forms.Button
    Friend WithEvents txtOutForder As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtInterval As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRetry As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkHatia As System.Windows.Forms.CheckBox
End Class
