''' <summary>The settings dialogs save through Put_Sys* what Get_Sys* reads back.</summary>
Public Class SettingsTests

    <Fact>
    Public Sub OrcaApiDialog_SaveWritesWhatGetSysOrcaApiReads_CancelKeepsIt()
        Write_Ini("API_HOST=oldhost", "API_PORT=8000")
        Get_Sys_ORCAAPI()
        Using dlg As New frmOptionORCA_API
            dlg.Show()
            Assert.Equal("oldhost", dlg.txtHost.Text)
            dlg.txtHost.Text = "orca.local"
            dlg.txtPort.Text = "8100"
            dlg.txtUser.Text = "ormaster"
            dlg.txtPassword.Text = "pw"
            dlg.cmdSave.PerformClick()
        End Using
        strORCA_HOST = ""
        Get_Sys_ORCAAPI()
        Assert.Equal({"orca.local", "8100", "ormaster", "pw"}, {strORCA_HOST, strORCA_PORT, strORCA_USER, strORCA_PASSWD})

        Using dlg As New frmOptionORCA_API
            dlg.Show()
            dlg.txtHost.Text = "changed"
            dlg.cmdCancel.PerformClick()
        End Using
        Get_Sys_ORCAAPI()
        Assert.Equal("orca.local", strORCA_HOST)
    End Sub

    <Fact>
    Public Sub OptionDialog_SaveWritesWhatGetSysReads()
        Write_Ini()
        Get_Sys()
        Using dlg As New frmOption
            dlg.Show()
            dlg.txtForder.Text = "/tmp/watch"
            dlg.txtOutForder.Text = "/tmp/out"
            dlg.txtInterval.Text = "5"
            dlg.chkLog.Checked = True
            dlg.chkHatia.Checked = True
            dlg.txtRetry.Text = "3"
            dlg.cmdSave.PerformClick()
        End Using
        Get_Sys()
        Assert.Equal({"/tmp/watch", "/tmp/out", "5", "1", "1", "3"},
                     {strForderName, strOutForderName, strInterval, strSendData2Log, strRetryAuto, intRetry.ToString})
    End Sub

    <Fact>
    Public Sub OptionDialog_NonNumericRetryIsRefusedAndWritesNothing()
        Write_Ini()
        Get_Sys()
        Answered.Clear()
        Answer("指定エラー", "OK")
        Using dlg As New frmOption
            dlg.Show()
            dlg.txtForder.Text = "/tmp/watch"
            dlg.txtRetry.Text = "abc"
            dlg.cmdSave.PerformClick()
            Assert.True(dlg.Visible)
        End Using
        Assert.Equal({"指定エラー"}, Answered)
        Assert.Equal({"[Option]"}, IO.File.ReadAllLines(Ini_Path()))
    End Sub

    <Fact>
    Public Sub CloudDialog_SaveWritesWhatGetSysOrcaApiCloudReads()
        Write_Ini()
        Get_Sys_ORCAAPI_Cloud()
        Using dlg As New frmOptionORCA_API_Cloud
            dlg.Show()
            dlg.txtP12FileName.Text = "/tmp/client.p12"
            dlg.txtP12Password.Text = "secret"
            dlg.cmdSave.PerformClick()
        End Using
        strP12FileName = ""
        Get_Sys_ORCAAPI_Cloud()
        Assert.Equal({"/tmp/client.p12", "secret"}, {strP12FileName, strP12Password})
    End Sub

    <Fact>
    Public Sub SettingsLoad_MissingKeysTakeDefaultsAndLongValuesAreCut()
        Write_Ini("API_HOST=" & New String("h"c, 300))
        Get_Sys()
        Get_Sys_ORCAAPI()
        Assert.Equal({"", "60", "0", "10"}, {strForderName, strInterval, strRetryAuto, intRetry.ToString})
        Assert.Equal(New String("h"c, 255), strORCA_HOST)
        Assert.Equal({"8000", "10"}, {strORCA_PORT, intORCA_API_Interval.ToString})
    End Sub

    <Fact>
    Public Sub SettingsLoad_NonIntegerRetryThrows()
        Write_Ini("Retry=x")
        Assert.Throws(Of FormatException)(Function() Get_Sys())
    End Sub

End Class
