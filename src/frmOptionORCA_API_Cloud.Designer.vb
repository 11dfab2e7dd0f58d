<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmOptionORCA_API_Cloud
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtP12FileName = New WakoTextBoxEx.WakoTextBoxEx()
        Me.cmdSansyo = New System.Windows.Forms.Button()
        Me.txtP12Password = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtP12Password)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmdSansyo)
        Me.GroupBox1.Controls.Add(Me.txtP12FileName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(571, 203)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "設定"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(195, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "証明書ファイル(PKCS#12形式)"
        '
        'txtP12FileName
        '
        Me.txtP12FileName.BackColor = System.Drawing.Color.White
        Me.txtP12FileName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtP12FileName.Location = New System.Drawing.Point(18, 51)
        Me.txtP12FileName.Name = "txtP12FileName"
        Me.txtP12FileName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtP12FileName.OutBackColor = System.Drawing.Color.White
        Me.txtP12FileName.Size = New System.Drawing.Size(540, 22)
        Me.txtP12FileName.TabIndex = 2
        '
        'cmdSansyo
        '
        Me.cmdSansyo.Location = New System.Drawing.Point(486, 86)
        Me.cmdSansyo.Name = "cmdSansyo"
        Me.cmdSansyo.Size = New System.Drawing.Size(71, 36)
        Me.cmdSansyo.TabIndex = 3
        Me.cmdSansyo.Text = "参照(&B)"
        Me.cmdSansyo.UseVisualStyleBackColor = True
        '
        'txtP12Password
        '
        Me.txtP12Password.BackColor = System.Drawing.Color.White
        Me.txtP12Password.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtP12Password.Location = New System.Drawing.Point(17, 149)
        Me.txtP12Password.Name = "txtP12Password"
        Me.txtP12Password.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtP12Password.OutBackColor = System.Drawing.Color.White
        Me.txtP12Password.Size = New System.Drawing.Size(367, 22)
        Me.txtP12Password.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "パスワード"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(589, 30)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(107, 41)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "保存(&S)"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(589, 108)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(107, 41)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "キャンセル"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmOptionORCA_API_Cloud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(702, 237)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptionORCA_API_Cloud"
        Me.Text = "ORCA_API_クラウド版の設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtP12Password As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSansyo As System.Windows.Forms.Button
    Friend WithEvents txtP12FileName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
