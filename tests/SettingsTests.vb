<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SettingsTests

    <Fact>
    Public Sub FirstStartOpensSettingsBeforeTheMainWindow()
        ' A folder with no ini makes this a first start.
        NewProgramDir()
        Dim main As New Form1
        Dim shown As Boolean = False
        Dim shownWhenSettingsOpened As Boolean? = Nothing
        AddHandler main.Shown, Sub() shown = True
        ' Settings opens modally while Form1 is still starting, so Shown has not fired yet; Back
        ' closes it so start-up can continue.
        WhenOpen(Of Form2)(Sub(f)
                               shownWhenSettingsOpened = shown
                               f.BackToolStripMenuItem.PerformClick()
                           End Sub)
        main.Show()
        WaitUntil(Function() shown)
        ' xUnit fails Assert.False on Nothing, so this also fails if Form2 never opened.
        Assert.False(shownWhenSettingsOpened)
        Assert.StartsWith(" Upload_adi.exe  ver 0.02 ", main.Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub SaveWritesEveryValueAndTheWindowShowsThemAgain()
        NewProgramDir()
        Using f As New Form2
            f.Show()
            f.txtHrd_ID.Text = "AB1CDE"
            f.txtHrd_Pass.Text = "hrdpass"
            f.txteQSL_ID_1.Text = "JA1XYZ"
            f.txteQSL_Pass_1.Text = "pass1"
            f.txteQSL_ID_3.Text = "JA3QRP"
            f.txteQSL_Pass_3.Text = "pass3"
            ' What 参照 does with the chosen files.
            fileName_adi_hrdlog = "/logs/hrd.adi"
            fileName_adi_eQSLcc_1 = "/logs/one.adi"
            f.SaveToolStripMenuItem.PerformClick()
            ' The label reports the ini path followed by 保存完了.
            Assert.Equal(fileName_ini & " 保存完了", f.Label6.Text)
        End Using
        ' Clearing these module values makes the second window read them back from the ini rather
        ' than from memory.
        UserName_hrdlog = Nothing : Callsign_eQSLcc_3 = Nothing : fileName_adi_hrdlog = Nothing

        Using f As New Form2
            f.Show()
            Assert.Equal("AB1CDE", f.txtHrd_ID.Text)
            Assert.Equal("hrdpass", f.txtHrd_Pass.Text)
            Assert.Equal("JA1XYZ", f.txteQSL_ID_1.Text)
            ' Slot 2 was never filled, so it reads back empty.
            Assert.Equal("", f.txteQSL_ID_2.Text)
            Assert.Equal("pass3", f.txteQSL_Pass_3.Text)
            Assert.Equal("/logs/hrd.adi", f.txtHrd_adi.Text)
            Assert.Equal("/logs/one.adi", f.txteQSL_adi_1.Text)
            f.BackToolStripMenuItem.PerformClick()
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub IniKeepsOtherValuesAndGivesDefaultsForWhatIsMissing()
        ' The ini does not exist yet, so the first read returns the given default.
        Dim ini As String = NewProgramDir() & "/test.ini"
        Assert.Equal("none", IniFile.GetIni("HRDLOG", "UserName_hrdlog", "none", ini))
        IniFile.PutIni("HRDLOG", "UserName_hrdlog", "AB1CDE", ini)
        IniFile.PutIni("ADIF", "fileName_adi_hrdlog", "C:\Hamlog\a.adi", ini)
        IniFile.PutIni("HRDLOG", "Password_hrdlog", "secret", ini)
        ' Section and key match regardless of case, and this write replaces the earlier user name
        ' instead of adding a second key.
        IniFile.PutIni("hrdlog", "username_HRDLOG", "NEW1", ini)
        Assert.Equal("NEW1", IniFile.GetIni("HRDLOG", "UserName_hrdlog", "", ini))
        Assert.Equal("secret", IniFile.GetIni("HRDLOG", "Password_hrdlog", "", ini))
        Assert.Equal("C:\Hamlog\a.adi", IniFile.GetIni("ADIF", "fileName_adi_hrdlog", "", ini))
        ' A key is found only in its own section.
        Assert.Equal("", IniFile.GetIni("ADIF", "UserName_hrdlog", "", ini))
        Assert.Equal("dflt", IniFile.GetIni("eQSL.cc", "Callsign_eQSLcc_1", "dflt", ini))
        ' A blank account is passed as Nothing, which removes its key.
        IniFile.PutIni("HRDLOG", "Password_hrdlog", Nothing, ini)
        Assert.Equal("", IniFile.GetIni("HRDLOG", "Password_hrdlog", "", ini))
        Assert.Equal("NEW1", IniFile.GetIni("HRDLOG", "UserName_hrdlog", "", ini))
    End Sub

End Class
