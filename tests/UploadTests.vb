''' <summary>
''' Upload adif through Form1: the file dialog that the stand-in engine opens is filled by Timer2
''' (FindWindowA and SendKeys), and the site stand-in keeps what it receives.
''' </summary>
Public Class UploadTests

    ''' <summary>
    ''' Logs in with the account of radio (Nothing: HRDLOG.net, chosen at start) and uploads, giving
    ''' the page that answers.
    ''' </summary>
    Private Shared Function Upload(main As Form1, Optional radio As RadioButton = Nothing) As String
        If radio IsNot Nothing Then SiteTests.Loads(main, Sub() radio.Checked = True)
        SiteTests.Loads(main, AddressOf main.Button1.PerformClick)
        Dim text As String = Nothing
        Dim handler As WebBrowserDocumentCompletedEventHandler = Sub() text = main.WebBrowser1.Document.Body.InnerText
        AddHandler main.WebBrowser1.DocumentCompleted, handler
        main.Button2.PerformClick()
        WaitUntil(Function() text IsNot Nothing AndAlso text.Contains("records"), 20)
        RemoveHandler main.WebBrowser1.DocumentCompleted, handler
        Return text
    End Function

    <Fact>
    Public Sub HrdlogUploadSendsTheHrdlogFile()
        Using main As Form1 = SiteTests.StartMain("hrdpass")
            WaitUntil(Function() main.Button1.Enabled)
            Assert.Contains("hrd.adi: 3 records received for AB1CDE", Upload(main))
            Assert.Equal(File.ReadAllText(fileName_adi_hrdlog), File.ReadAllText(Path.Combine(SiteTests.Store, "hrdlog", "AB1CDE", "hrd.adi")))
            Assert.Contains("User Name:", SiteTests.Loads(main, AddressOf main.Button4.PerformClick))
        End Using
    End Sub

    <Fact>
    Public Sub EqslUploadSendsTheChosenAccountsFile()
        Using main As Form1 = SiteTests.StartMain("hrdpass")
            WaitUntil(Function() main.Button1.Enabled)
            Assert.Contains("one.adi: 1 records received for JA1XYZ", Upload(main, main.RadioButton2))
            Assert.Contains("two.adi: 2 records received for JA2ABC", Upload(main, main.RadioButton3))
            Assert.Equal(File.ReadAllText(fileName_adi_eQSLcc_2), File.ReadAllText(Path.Combine(SiteTests.Store, "eqsl", "JA2ABC", "two.adi")))
        End Using
    End Sub

End Class
