''' <summary>
''' Tests drive Form1 from a fresh program folder whose Upload_adi.ini is written beforehand, then
''' check the account radio buttons, the ADIF label with its record count, the counting routine on
''' its own, and the Help and Exit menu items. SetUp prepares that folder and returns the path of
''' the eQSL file it wrote, so the label can be compared against it. The count is added to the label
''' only after messages are pumped, so tests wait for it rather than asserting at once.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Four CALL tags in three cases sit on three lines, and the count test expects 3, so the two
    ''' records sharing the third line count once; the PROGRAMID line holds no CALL and adds
    ''' nothing.
    ''' </summary>
    Private Const Records As String = "<CALL:6>JA1XYZ <QSO_DATE:8>20260101 <eor>" & vbCrLf &
                                      "<call:5>K1ABC <eor>" & vbCrLf &
                                      "<Call:4>W1AW <EOR><CALL:4>W2AW <EOR>" & vbCrLf &
                                      "<PROGRAMID:6>HAMLOG" & vbCrLf

    ''' <summary>Writes the ini of a program that was set up with the given HRDLOG file.</summary>
    Private Shared Function SetUp(hrdlogFile As String) As String
        ' NewProgramDir clears the module's strings and points fileName_ini into this folder, so
        ' the ini written below is the one Form1 reads.
        Dim dir As String = NewProgramDir()
        Dim one As String = WriteFile(dir, "one.adi", "<CALL:6>JA1XYZ <EOR>" & vbLf)
        ' eQSL slot 2 holds only spaces, and the test expects RadioButton3 disabled, so a blank
        ' callsign switches that slot off.
        WriteFile(dir, "Upload_adi.ini",
                  "[HRDLOG]" & vbCrLf & "UserName_hrdlog=AB1CDE" & vbCrLf & "Password_hrdlog=pw" & vbCrLf &
                  "[eQSL.cc]" & vbCrLf & "Callsign_eQSLcc_1=JA1XYZ" & vbCrLf & "Callsign_eQSLcc_2=  " & vbCrLf &
                  "Callsign_eQSLcc_3=JA3QRP" & vbCrLf &
                  "[ADIF]" & vbCrLf & "fileName_adi_hrdlog=" & hrdlogFile & vbCrLf &
                  "fileName_adi_eQSLcc_1=" & one & vbCrLf)
        Return one
    End Function

    <Fact>
    Public Sub NextStartShowsTheAccountsAndCountsTheFile()
        ' The HRDLOG file sits outside the program folder, so the label must show the ini's path
        ' exactly as written.
        Dim hrd As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        File.WriteAllText(hrd, Records)
        Dim one As String = SetUp(hrd)
        Using main As New Form1
            main.Show()
            Assert.Equal("HRDLOG.net : AB1CDE", main.RadioButton1.Text)
            Assert.Equal("eQSL.cc　① : JA1XYZ", main.RadioButton2.Text)
            Assert.True(main.RadioButton2.Enabled)
            Assert.False(main.RadioButton3.Enabled)
            Assert.True(main.RadioButton4.Enabled)
            Assert.Equal("eQSL.cc　③ : JA3QRP", main.RadioButton4.Text)
            Assert.Equal("Upload する ADIF ： " & hrd, main.Label1.Text)
            ' The label first shows the path alone; " : 3 件" is appended later, so this pumps
            ' messages until it appears.
            WaitUntil(Function() main.Label1.Text = "Upload する ADIF ： " & hrd & " : 3 件")

            ' Switching accounts rewrites the label immediately, with that account's file and
            ' count, and switching back restores the HRDLOG count.
            main.RadioButton2.Checked = True
            Assert.Equal("Upload する ADIF ： " & one & " : 1 件", main.Label1.Text)
            main.RadioButton1.Checked = True
            Assert.Equal("Upload する ADIF ： " & hrd & " : 3 件", main.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingHrdlogFileLeavesTheLabelWithoutACount()
        SetUp("/no/such/file.adi")
        Using main As New Form1
            main.Show()
            ' The file does not exist, so after 1.5 seconds of pumping no count may have been
            ' added.
            Pump(1.5)
            Assert.DoesNotContain("件", main.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CountTakesLinesHoldingCallInAnyCase()
        Dim dir As String = NewProgramDir()
        ' The module field is set and the routine called directly, without any window.
        count_file_adif_rec_filename = WriteFile(dir, "a.adi", Records)
        count_file_adif_rec_sub()
        Assert.Equal(3, count_file_adif_rec)
        ' An empty file must give 0.
        count_file_adif_rec_filename = WriteFile(dir, "empty.adi", "")
        count_file_adif_rec_sub()
        Assert.Equal(0, count_file_adif_rec)
    End Sub

    <Fact>
    Public Sub HelpShowsTheHelpTextAndExitClosesTheProgram()
        SetUp("/no/such/file.adi")
        Dim main As New Form1
        main.Show()
        Dim text As String = Nothing
        ' The watcher is armed before the click because the message box is modal and PerformClick
        ' returns only after it closes; the timer fires inside that modal loop.
        WhenOpen(Of Form)(Sub(f)
                              ' The message box draws its text; read it from the window's fields.
                              text = String.Join("|", f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                                                 .Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))))
                              f.Close()
                          End Sub)
        main.HelpToolStripMenuItem.PerformClick()
        Assert.Contains("ＡＤＩＦファイルのアップロード", text)
        Assert.Contains("接続先は HRDLOG.net と eQSL.cc の２ケ所です。", text)

        ' main is not in a Using block because Exit is expected to dispose it.
        main.ExitToolStripMenuItem.PerformClick()
        WaitUntil(Function() main.IsDisposed)
    End Sub

End Class
