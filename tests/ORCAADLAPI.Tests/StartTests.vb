''' <summary>Start behind the trial dialog, and File → 終了.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_TrialContinuesAndLoadsSettings_FileEndCloses()
        Fresh_Main_Form()
        Write_Ini("API_HOST=127.0.0.1", "Interval=5")
        Answer("ライセンス確認", "試用する")
        Main_Form.Show()
        Assert.EndsWith(" - 試用中", Main_Form.Text)
        Assert.Equal(5000, Main_Form.Timer1.Interval)
        Assert.Contains("$Patient_ID$", strSendADLBase)
        Assert.True(Main_Form.mnuHelpManual.Enabled)

        Dim form As frmMain = Main_Form
        form.mnuFileEnd.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub Start_EmptyApiHostShowsFirstStartMessageAndOrcaSettings()
        Fresh_Main_Form()
        Write_Ini("API_HOST=")
        Answered.Clear()
        Answer("ライセンス確認", "試用する")
        Answer("初回起動", "OK")
        Answer("ORCA_APIの設定", "キャンセル")
        Main_Form.Show()
        Assert.Equal({"ライセンス確認", "初回起動", "ORCA_APIの設定"}, Answered)
        Main_Form.Close()
    End Sub

End Class
