' Plain stand-in for the maker's licence/trial dialog. It keeps the check in force: the trial
' runs intFreeDay days from the first start, which it records in a file of its own; no licence
' server is reached and no key exists, so a password is always refused.
Imports System.IO

Namespace ElteNix.WS.Windows.Forms

    Public Module basKaniPass
        Public intFreeDay As Integer
        Public strProductID1 As String = ""
        Public strProductID2 As String = ""
        Public intPassHoushiki As Integer
        Public strMemberHP As String = ""
        ''' <summary>0: trial, -1: end the program.</summary>
        Public intUserComplet As Integer = -1
    End Module

    Public Class frmKaniPass
        Inherits Form

        Private ReadOnly txtPassword As New TextBox With {.Location = New Point(20, 110), .Size = New Size(380, 22), .UseSystemPasswordChar = True}
        Private ReadOnly cmdPassword As New Button With {.Location = New Point(410, 106), .Size = New Size(120, 30), .Text = "登録"}
        Private ReadOnly cmdTrial As New Button With {.Location = New Point(20, 150), .Size = New Size(250, 34), .Text = "試用する(&T)"}
        Private ReadOnly cmdEnd As New Button With {.Location = New Point(280, 150), .Size = New Size(250, 34), .Text = "終了(&X)"}

        Public Sub New()
            Dim intLeft As Integer = Get_Trial_DaysLeft()

            Text = "ライセンス確認"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(550, 200)
            Controls.Add(New Label With {.Location = New Point(20, 15), .AutoSize = True, .Text = "製品ID：" & strProductID1 & strProductID2})
            Controls.Add(New Label With {.Location = New Point(20, 40), .AutoSize = True,
                                         .Text = If(intLeft > 0, "試用期間　残り " & intLeft & " 日", "試用期間は終了しました")})
            Controls.Add(New Label With {.Location = New Point(20, 65), .AutoSize = True, .Text = "パスワードの発行：" & strMemberHP})
            Controls.Add(New Label With {.Location = New Point(20, 90), .AutoSize = True, .Text = "パスワード"})
            Controls.AddRange({txtPassword, cmdPassword, cmdTrial, cmdEnd})
            cmdTrial.Enabled = intLeft > 0
            intUserComplet = -1

            AddHandler cmdPassword.Click, Sub()
                                              MessageBox.Show("パスワードが正しくありません。", "ライセンス確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                          End Sub
            AddHandler cmdTrial.Click, Sub()
                                           intUserComplet = 0
                                           Close()
                                       End Sub
            AddHandler cmdEnd.Click, Sub() Close()
        End Sub

        ''' <summary>
        ''' The days of the trial left. The first start is recorded on the first call; a record that
        ''' can't be read, or a clock set before it, leaves no days.
        ''' </summary>
        Private Shared Function Get_Trial_DaysLeft() As Integer
            Dim strFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ElteNix")
            Dim strFile As String = Path.Combine(strFolder, strProductID1 & strProductID2 & ".trial")
            Dim dtFirst As Date

            If Not File.Exists(strFile) Then
                Directory.CreateDirectory(strFolder)
                File.WriteAllText(strFile, Date.Today.ToString("yyyy-MM-dd"))
            End If
            If Not Date.TryParseExact(File.ReadAllText(strFile).Trim(), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture,
                                      Globalization.DateTimeStyles.None, dtFirst) OrElse Date.Today < dtFirst Then
                Return 0
            End If
            Return Math.Max(intFreeDay - CInt((Date.Today - dtFirst).TotalDays), 0)
        End Function

    End Class

    ''' <summary>A plain about box with the program's name and version.</summary>
    Public Class frmAbout2
        Inherits Form

        Public Sub New()
            Dim asmName As Reflection.AssemblyName = Reflection.Assembly.GetEntryAssembly().GetName()
            Dim cmdOK As New Button With {.Location = New Point(230, 80), .Size = New Size(90, 30), .Text = "OK", .DialogResult = DialogResult.OK}

            Text = "バージョン情報"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(340, 125)
            Controls.Add(New Label With {.Location = New Point(20, 20), .AutoSize = True, .Text = Application.ProductName})
            Controls.Add(New Label With {.Location = New Point(20, 45), .AutoSize = True, .Text = asmName.Name & "  Ver-" & asmName.Version.ToString()})
            Controls.Add(cmdOK)
            AcceptButton = cmdOK
        End Sub

    End Class

End Namespace
