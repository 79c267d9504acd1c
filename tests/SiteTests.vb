''' <summary>
''' The site jobs through Form1, with the stand-in engine (MONO_BROWSER_ENGINE=webkit) fetching
''' from the site stand-in, which runs in this process.
''' </summary>
Public Class SiteTests

    Private Const Port As Integer = 8791
    ''' <summary>
    ''' Folder where the local site server keeps uploaded files; UploadTests reads them from here.
    ''' </summary>
    Friend Shared ReadOnly Store As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' The shared initializer starts the server once for the class; StartMain asserts Started so
    ''' the initializer runs before any test needs the server.
    ''' </summary>
    Private Shared ReadOnly Started As Boolean = StartSites()

    Private Shared Function StartSites() As Boolean
        Sites.Start(Port, Store,
                    {"hrdlog=AB1CDE:hrdpass", "eqsl=JA1XYZ:pass1", "eqsl=JA2ABC:pass2", "eqsl=JA3QRP:pass3"})
        ' Maps each site's origin to a path on the local server at Port, so the browser's requests
        ' for those sites go there.
        Environment.SetEnvironmentVariable("WEBKIT_STUB_SITES", "https://hrdlog.net=http://127.0.0.1:" & Port & "/hrdlog;https://www.eqsl.cc=http://127.0.0.1:" & Port & "/eqsl")
        Return True
    End Function

    ''' <summary>Starts the program with these settings, as a user who saved them would.</summary>
    Friend Shared Function StartMain(hrdlogPassword As String) As Form1
        Assert.True(Started)
        ' The ini holds all three eQSL accounts, and the HRDLOG file has 3 records while the
        ' second eQSL file has 2, as the upload tests expect.
        Dim dir As String = NewProgramDir()
        WriteFile(dir, "Upload_adi.ini",
                  "[HRDLOG]" & vbCrLf & "UserName_hrdlog=AB1CDE" & vbCrLf & "Password_hrdlog=" & hrdlogPassword & vbCrLf &
                  "[eQSL.cc]" & vbCrLf & "Callsign_eQSLcc_1=JA1XYZ" & vbCrLf & "Password_eQSLcc_1=pass1" & vbCrLf &
                  "Callsign_eQSLcc_2=JA2ABC" & vbCrLf & "Password_eQSLcc_2=pass2" & vbCrLf &
                  "Callsign_eQSLcc_3=JA3QRP" & vbCrLf & "Password_eQSLcc_3=pass3" & vbCrLf &
                  "[ADIF]" & vbCrLf & "fileName_adi_hrdlog=" & WriteFile(dir, "hrd.adi", "<CALL:4>W1AW <EOR>" & vbLf & "<CALL:5>K1ABC <EOR>" & vbLf & "<CALL:6>JA1XYZ <EOR>" & vbLf) & vbCrLf &
                  "fileName_adi_eQSLcc_1=" & WriteFile(dir, "one.adi", "<CALL:6>JA1XYZ <EOR>" & vbLf) & vbCrLf &
                  "fileName_adi_eQSLcc_2=" & WriteFile(dir, "two.adi", "<CALL:6>JA2ABC <EOR>" & vbLf & "<CALL:6>JA2ABD <EOR>" & vbLf) & vbCrLf)
        Dim main As New Form1
        main.Show()
        Return main
    End Function

    ''' <summary>Does what loads a page, and gives the text of the page once it has loaded.</summary>
    Friend Shared Function Loads(main As Form1, action As Action) As String
        Dim loaded As Boolean = False
        ' The handler is attached before the action runs so a page that completes quickly is not
        ' missed, and it is removed afterwards so later loads cannot set a flag nobody reads.
        Dim handler As WebBrowserDocumentCompletedEventHandler = Sub() loaded = True
        AddHandler main.WebBrowser1.DocumentCompleted, handler
        action()
        WaitUntil(Function() loaded)
        RemoveHandler main.WebBrowser1.DocumentCompleted, handler
        Return main.WebBrowser1.Document.Body.InnerText
    End Function

    <Fact>
    Public Sub HrdlogLogInAndLogOut()
        Using main As Form1 = StartMain("hrdpass")
            ' Button1 becomes usable only some time after start-up, so this waits for it.
            WaitUntil(Function() main.Button1.Enabled)
            Assert.Contains("Members operations", Loads(main, AddressOf main.Button1.PerformClick))
            Assert.True(main.Button2.Enabled)
            Assert.True(main.Button4.Enabled)

            Loads(main, AddressOf main.Button4.PerformClick)
            ' After logging out, opening the upload page shows the login form again, proving the
            ' session ended.
            Assert.Contains("User Name:", Loads(main, Sub() main.WebBrowser1.Navigate("https://hrdlog.net/Loadlog.aspx")))
        End Using
    End Sub

    <Fact>
    Public Sub HrdlogWrongPasswordLeavesUploadDisabled()
        Using main As Form1 = StartMain("wrong")
            WaitUntil(Function() main.Button1.Enabled)
            ' With a wrong password the login page comes back, and upload stays disabled.
            Assert.Contains("User Name:", Loads(main, AddressOf main.Button1.PerformClick))
            Assert.False(main.Button2.Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData(2, "JA1XYZ")>
    <InlineData(3, "JA2ABC")>
    <InlineData(4, "JA3QRP")>
    Public Sub EqslLogInAndLogOutForEachAccount(radio As Integer, callsign As String)
        Using main As Form1 = StartMain("hrdpass")
            WaitUntil(Function() main.Button1.Enabled)
            ' Choosing an account loads a page itself, so the click is wrapped in Loads; upload
            ' stays disabled until that account logs in.
            Loads(main, Sub() CType(main.Controls("RadioButton" & radio), RadioButton).Checked = True)
            Assert.True(main.Button1.Enabled)
            Assert.True(main.Button4.Enabled)
            Assert.False(main.Button2.Enabled)

            Assert.Contains("Welcome " & callsign, Loads(main, AddressOf main.Button1.PerformClick))
            Assert.True(main.Button2.Enabled)

            Loads(main, AddressOf main.Button4.PerformClick)
            ' After logout the upload page asks for a callsign again.
            Assert.Contains("Callsign:", Loads(main, Sub() main.WebBrowser1.Navigate("https://www.eqsl.cc/qslcard/enterADIF.cfm")))
        End Using
    End Sub

End Class
