Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Moment a delayed action was armed; Timer1 and Timer3 compare Now against it so they act only
    ''' after one or two seconds have passed.
    ''' </summary>
    Dim start As Date

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CreateDirectory does nothing when the folder already exists, so running it on every
        ' start is fine.
        Directory.CreateDirectory(strPath)
        Me.WindowState = FormWindowState.Maximized

        WebBrowser1.Location = New Point(300, 70)
        WebBrowser1.Size = New Size(1050, 620)

        Me.Text = " Upload_adi.exe  ver " & ver & "                         @EVVOTEC"


        ' Without the settings file the settings form is shown modally first, and the radio-button
        ' captions are not filled in on this path.
        If File.Exists(fileName_ini) = False Then
            Label1.Text = "Upload する ADIF ："
            Dim form2 As New Form2
            form2.ShowDialog(Me)
            form2.Dispose()
        Else

            IniFile.ini_read()

            RadioButton1.Text = "HRDLOG.net : " & UserName_hrdlog

            ' An eQSL.cc account slot whose callsign is blank or only spaces is disabled, so that
            ' slot cannot be selected.
            If Trim(Callsign_eQSLcc_1) <> "" Then
                RadioButton2.Text = "eQSL.cc　① : " & Callsign_eQSLcc_1
                RadioButton2.Enabled = True
            Else
                RadioButton2.Enabled = False
            End If

            If Trim(Callsign_eQSLcc_2) <> "" Then
                RadioButton3.Text = "eQSL.cc　② : " & Callsign_eQSLcc_2
                RadioButton3.Enabled = True
            Else
                RadioButton3.Enabled = False
            End If

            If Trim(Callsign_eQSLcc_3) <> "" Then
                RadioButton4.Text = "eQSL.cc　③ : " & Callsign_eQSLcc_3
                RadioButton4.Enabled = True
            Else
                RadioButton4.Enabled = False
            End If

            ' When the file is missing the label keeps no file name and no count is made;
            ' otherwise the count is deferred to Timer1, so it runs after Load has returned.
            If File.Exists(fileName_adi_hrdlog) = False Then

            Else
                Label1.Text = "Upload する ADIF ： " & fileName_adi_hrdlog
                fileName_adi = fileName_adi_hrdlog

                start = Now
                Timer1.Enabled = True
                Timer1.Interval = 100

            End If

        End If

        ' At start both flags are 0, and the HRDLOG test comes first in DocumentCompleted, so this
        ' login page is read by the HRDLOG branch.
        WebBrowser1.ScriptErrorsSuppressed = True
        WebBrowser1.Navigate("https://hrdlog.net/Login.aspx")

        web_flag_hrdlog = 0
        web_flag_eQSLcc = 0

        ' All action buttons start disabled; DocumentCompleted enables them once the expected page
        ' text is seen.
        Button1.Enabled = False
        Button2.Enabled = False
        Button4.Enabled = False

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Ticks at 100 ms do nothing until more than one second has passed since start. The first
        ' tick after that shows the count and stops the timer, so the count runs once.
        If (Now - start).TotalSeconds > 1 Then


            count_file_adif_rec_filename = fileName_adi

            count_file_adif_rec_sub()
            Label1.Text = "Upload する ADIF ： " & fileName_adi & " : " & count_file_adif_rec & " 件"
            Label1.Refresh()
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        With WebBrowser1
            .ScriptErrorsSuppressed = True

            ' Polls every 100 ms for the top-level window with this title, the file-selection
            ' dialog opened by the page's upload field; the timer keeps running until that window
            ' appears.
            hwindow = FindWindowA(vbNullString, "アップロードするファイルの選択")
            If hwindow <> 0 Then
                ' SendKeys goes to the active window, here the dialog. The full path is typed, with
                ' the characters SendKeys reads as keys put in braces, and Enter confirms it.
                SendKeys.Send(System.Text.RegularExpressions.Regex.Replace(fileName_adi, "[+^%~(){}]", "{$0}"))
                SendKeys.Send("{ENTER}")
                ' Stopping the timer here means the path is sent only once per upload.
                Timer2.Enabled = False

            End If
        End With

    End Sub

    ''' <summary>
    ''' Reads the loaded page's HTML and picks the next step from the flags. The tests form one
    ''' If/ElseIf chain, so the eQSL.cc branches are reached only when web_flag_hrdlog is not 0, 1
    ''' or 2. The eQSL radio buttons set it to 10, which opens that path. The HRDLOG radio button
    ''' sets web_flag_eQSLcc to 10, so HRDLOG states 3 and 4 match no branch.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        '    UserName :
        '    Password :

        If web_flag_hrdlog = 0 Then
            tmp = WebBrowser1.Document.Body.InnerHtml
            ' The login page is recognised only when both field labels are present, because
            ' Button1 fills exactly those fields.
            If InStr(tmp, "User Name:") > 0 Then
                If InStr(tmp, "Password:") > 0 Then
                    Button1.Enabled = True
                End If
            End If


        ElseIf web_flag_hrdlog = 1 Then
            tmp = WebBrowser1.Document.Body.InnerHtml
            ' This text appears after a successful login; it enables going to the upload page and
            ' logging out.
            If InStr(tmp, "Members operations") > 0 Then

                Button2.Enabled = True
                Button4.Enabled = True

            End If

        ElseIf web_flag_hrdlog = 2 Then
            tmp = WebBrowser1.Document.Body.InnerHtml
            ' On the upload page the upload is started directly, with no further click.
            If InStr(tmp, "Load logbook") > 0 Then

                Button3_hrdlog_sub()

            End If

        ElseIf web_flag_eQSLcc = 0 Then

            tmp = WebBrowser1.Document.Body.InnerHtml
            ' The eQSL login page is recognised by its Callsign label. Button4 is enabled here as
            ' well, so logout is already offered.
            If InStr(tmp, "Callsign:") > 0 Then

                Button1.Enabled = True
                Button4.Enabled = True

            End If


        ElseIf web_flag_eQSLcc = 1 Then

            'eQSL

            'アップロードするADIFファイル:

            'Member Edit/Modify QSL logbook data
            'Member Solicit QSL cards directly    <a href="https://www.eqsl.cc/QSLCard/EnterADIF.cfm">Upload ADIF Log File</a><br>

            tmp = WebBrowser1.Document.Body.InnerHtml
            ' Either of two page texts counts as a logged-in page, and each one separately enables
            ' Button2.
            If InStr(tmp, "Upload ADIF Log File") > 0 Then

                Button2.Enabled = True

            End If

            If InStr(tmp, "アップロードするADIFファイル:") > 0 Then

                Button2.Enabled = True

            End If


        ElseIf web_flag_eQSLcc = 2 Then

            'eQSL
            'ADIF File to Upload:
            'アップロードするADIFファイル:

            tmp = WebBrowser1.Document.Body.InnerHtml
            ' Both checks can call the upload if a page carries both texts; either one alone is
            ' enough to start it.
            If InStr(tmp, "ADIF File to Upload:") > 0 Then

                Button3_eqslcc_sub()

            End If

            If InStr(tmp, "アップロードするADIFファイル:") > 0 Then

                Button3_eqslcc_sub()

            End If

        End If


    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Runs Button3_eqslcc_sub once, after more than two seconds have passed since start;
        ' Button2_eqslcc_sub resets start and sets the interval.
        If (Now - start).TotalSeconds > 2 Then
            Button3_eqslcc_sub()
            Timer3.Enabled = False
        End If
    End Sub

    Private Sub Button2_hrdlog_sub()
        ' The flag is set before navigating, so the next DocumentCompleted looks for the upload
        ' page.
        web_flag_hrdlog = 2
        WebBrowser1.ScriptErrorsSuppressed = True
        WebBrowser1.Navigate("https://hrdlog.net/Loadlog.aspx")

    End Sub

    Private Sub Button2_eqslcc_sub()
        web_flag_eQSLcc = 2
        WebBrowser1.ScriptErrorsSuppressed = True
        WebBrowser1.Navigate("https://www.eqsl.cc/qslcard/enterADIF.cfm")


        ' start is reset here, because Timer3 measures its two seconds from it.
        start = Now
        Timer3.Interval = 100

    End Sub

    Private Sub Button3_hrdlog_sub()
        ' Timer2 is started before the file field is clicked, so it is already polling when the
        ' click opens the file dialog.
        web_flag_hrdlog = 3
        Timer2.Enabled = True
        Timer2.Interval = 100

        With WebBrowser1

            .Document.All.GetElementsByName("ctl00$ContentPlaceHolder1$FileUpload2").Item(0).InvokeMember("click")
            .Document.GetElementById("ctl00_ContentPlaceHolder1_FileUpload2").InvokeMember("focus")
            ' DoEvents lets pending window messages run, so the dialog can be looked for just
            ' below.
            Application.DoEvents()


            hwindow = FindWindowA(vbNullString, "アップロードするファイルの選択")
            ' If the dialog is already open at this point, the path is also queued to it one
            ' character at a time as WM_CHAR messages. PostMessage does not wait for them to be
            ' handled.
            If hwindow <> 0 Then

                Dim i As Integer
                For i = 1 To Len(fileName_adi)
                    ' Each character of the path is posted separately, only if the dialog is
                    ' already open here.
                    PostMessage(hwindow, WM_CHAR, AscW(Mid(fileName_adi, i, 1)), 0&)

                Next i
            End If

            .Document.GetElementById("ctl00_ContentPlaceHolder1_FileUpload2").InvokeMember("focus")
            Application.DoEvents()
            ' Clicking the page's own upload button submits the form with whatever file the dialog
            ' has accepted.
            .Document.All.GetElementsByName("ctl00$ContentPlaceHolder1$BtnUploadADIF").Item(0).InvokeMember("click")

        End With


    End Sub


    Private Sub Button3_eqslcc_sub()
        ' The flag moves to 3 so a reload of the upload page no longer matches state 2 and does
        ' not start a second upload.
        web_flag_eQSLcc = 3
        WebBrowser1.ScriptErrorsSuppressed = True

        Timer2.Enabled = True
        Timer2.Interval = 100

        With WebBrowser1

            ' The file input named Filename opens the dialog that Timer2 answers.
            .Document.All.GetElementsByName("Filename").Item(0).InvokeMember("click")

            hwindow = FindWindowA(vbNullString, "アップロードするファイルの選択")

            ' Forms is zero-based, so this submits the page's second form.
            .Document.Forms(1).InvokeMember("SUBMIT")

        End With

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ConfigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigToolStripMenuItem.Click
        Dim form2 As New Form2
        form2.ShowDialog(Me)
        form2.Dispose()
    End Sub

    ''' <summary>
    ''' Each entry is followed by CRLF, so the empty entries at the end add blank lines at the
    ''' bottom of the message box.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Dim help As New List(Of String)
        help.Add("　　　　　　　　ＡＤＩＦファイルのアップロード")
        help.Add("")
        help.Add("最初に「設定」ウインドウで Callsign , Password 及び")
        help.Add("　　　　　　　ADIF ファイル名を設定して下さい。")
        help.Add("")
        help.Add("アップロードするＡＤＩＦファイルは予めＨａｍｌｏｇで作成して下さい。")
        help.Add("")
        help.Add("接続先は HRDLOG.net と eQSL.cc の２ケ所です。")
        help.Add("")
        help.Add("希望する方をクリックしてから Log In して下さい。")
        help.Add("")
        help.Add("eQSL.cc の時にはＬｏｇＩｎが確実に完了するまで待って下さい。")
        help.Add("")
        help.Add("どちらも一度に大量のファイルのアップロードは避けて下さい。")
        help.Add("")
        help.Add("")
        help.Add("")

        Dim s As String = ""
        Dim i As Integer
        For i = 0 To help.Count - 1
            s = s & help(i) & vbCrLf
        Next
        MessageBox.Show(s)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' When Link_web matches neither string, the click does nothing.
        If Link_web = "HRDLOG.net" Then
            Button1_hrdlog_sub()
        ElseIf Link_web = "eQSL.cc" Then
            Button1_eQSLcc_sub()
        End If
    End Sub

    Private Sub Button1_hrdlog_sub()

        'UserName
        'Password

        web_flag_hrdlog = 1
        WebBrowser1.ScriptErrorsSuppressed = True

        With WebBrowser1

            ' The fields are filled by setting their value attributes, and then the page's own
            ' login button is clicked.
            .Document.GetElementById("ctl00$ContentPlaceHolder1$tbUser").SetAttribute("Value", UserName_hrdlog)
            .Document.GetElementById("ctl00$ContentPlaceHolder1$tbPassword").SetAttribute("Value", Password_hrdlog)

            .Document.All.GetElementsByName("ctl00$ContentPlaceHolder1$LoginButton").Item(0).InvokeMember("click")


        End With
    End Sub

    Private Sub Button1_eQSLcc_sub()

        ' The state moves to 1 so the page after login is checked for the upload link or label.
        web_flag_eQSLcc = 1
        WebBrowser1.ScriptErrorsSuppressed = True

        With WebBrowser1
            ' Callsign_eQSLcc and Password_eQSLcc hold whichever account the last eQSL radio
            ' button copied in; the first form on the page is submitted.
            .Document.GetElementById("Callsign").SetAttribute("Value", Callsign_eQSLcc)
            .Document.GetElementById("EnteredPassword").SetAttribute("Value", Password_eQSLcc)
            .Document.Forms(0).InvokeMember("Submit")
        End With
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Link_web = "HRDLOG.net" Then
            Button2_hrdlog_sub()
        ElseIf Link_web = "eQSL.cc" Then
            Button2_eqslcc_sub()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Link_web = "HRDLOG.net" Then
            Button4_hrdlog_sub()
        ElseIf Link_web = "eQSL.cc" Then
            Button4_eqslcc_sub()
        End If
    End Sub

    Private Sub Button4_hrdlog_sub()

        web_flag_hrdlog = 4
        WebBrowser1.ScriptErrorsSuppressed = True

        Dim e1 As HtmlElement = Nothing

        ' The loop clicks the first link whose text is exactly Logout and then stops; if no such
        ' link exists, nothing happens.
        For Each e1 In WebBrowser1.Document.GetElementsByTagName("A")
            If e1.InnerText = "Logout" Then
                e1.InvokeMember("Click")
                Exit For
            End If
        Next


    End Sub

    Private Sub Button4_eqslcc_sub()
        web_flag_eQSLcc = 4
        ' eQSL.cc logout is done by loading its logout address, not by clicking a link.
        WebBrowser1.Navigate("https://www.eqsl.cc/qslcard/logout.cfm")

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Resets HRDLOG to state 0 so its login page is read afresh, and puts web_flag_eQSLcc at
        ' 10, which matches no eQSL state. The buttons stay off until that page is recognised.
        Link_web = "HRDLOG.net"
        web_flag_hrdlog = 0
        web_flag_eQSLcc = 10

        Button1.Enabled = False
        Button2.Enabled = False
        Button4.Enabled = False
        RadioButton1.ForeColor = Color.Blue
        RadioButton2.ForeColor = Color.Black
        RadioButton3.ForeColor = Color.Black
        RadioButton4.ForeColor = Color.Black

        Url_web = "https://hrdlog.net/Login.aspx"
        WebBrowser1.Navigate(Url_web)

        ' An empty configured name leaves fileName_adi and the label from the previous selection.
        If fileName_adi_hrdlog <> "" Then
            fileName_adi = fileName_adi_hrdlog


            count_file_adif_rec_filename = fileName_adi
            count_file_adif_rec_sub()
            Label1.Text = "Upload する ADIF ： " & fileName_adi & " : " & count_file_adif_rec & " 件"
            Label1.Refresh()
        End If

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        ' The three eQSL handlers differ only in which slot's callsign, password and file name
        ' they copy into the shared variables used by the login and upload steps.
        Link_web = "eQSL.cc"
        web_flag_hrdlog = 10
        web_flag_eQSLcc = 0

        Button1.Enabled = False
        Button2.Enabled = False
        Button4.Enabled = False
        RadioButton1.ForeColor = Color.Black
        RadioButton2.ForeColor = Color.Blue
        RadioButton3.ForeColor = Color.Black
        RadioButton4.ForeColor = Color.Black

        Callsign_eQSLcc = Callsign_eQSLcc_1
        Password_eQSLcc = Password_eQSLcc_1

        Url_web = "https://www.eqsl.cc/qslcard/Index.cfm"
        WebBrowser1.Navigate(Url_web)


        ' The label shows whatever count_file_adif_rec holds after the counting call for this
        ' file.
        If fileName_adi_eQSLcc_1 <> "" Then
            fileName_adi = fileName_adi_eQSLcc_1

            count_file_adif_rec_filename = fileName_adi
            count_file_adif_rec_sub()
            Label1.Text = "Upload する ADIF ： " & fileName_adi & " : " & count_file_adif_rec & " 件"
            Label1.Refresh()
        End If

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        Link_web = "eQSL.cc"
        web_flag_hrdlog = 10
        web_flag_eQSLcc = 0

        Button1.Enabled = False
        Button2.Enabled = False
        Button4.Enabled = False
        RadioButton1.ForeColor = Color.Black
        RadioButton2.ForeColor = Color.Black
        RadioButton3.ForeColor = Color.Blue
        RadioButton4.ForeColor = Color.Black

        Callsign_eQSLcc = Callsign_eQSLcc_2
        Password_eQSLcc = Password_eQSLcc_2

        Url_web = "https://www.eqsl.cc/qslcard/Index.cfm"
        WebBrowser1.Navigate(Url_web)

        If fileName_adi_eQSLcc_2 <> "" Then
            fileName_adi = fileName_adi_eQSLcc_2

            count_file_adif_rec_filename = fileName_adi
            count_file_adif_rec_sub()
            Label1.Text = "Upload する ADIF ： " & fileName_adi & " : " & count_file_adif_rec & " 件"
            Label1.Refresh()
        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Link_web = "eQSL.cc"
        web_flag_hrdlog = 10
        web_flag_eQSLcc = 0

        Button1.Enabled = False
        Button2.Enabled = False
        Button4.Enabled = False
        RadioButton1.ForeColor = Color.Black
        RadioButton2.ForeColor = Color.Black
        RadioButton3.ForeColor = Color.Black
        RadioButton4.ForeColor = Color.Blue

        Callsign_eQSLcc = Callsign_eQSLcc_3
        Password_eQSLcc = Password_eQSLcc_3

        Url_web = "https://www.eqsl.cc/qslcard/Index.cfm"
        WebBrowser1.Navigate(Url_web)

        ' As with the other slots, an empty file name keeps the previous fileName_adi, so a later
        ' upload would send that earlier file.
        If fileName_adi_eQSLcc_3 <> "" Then
            fileName_adi = fileName_adi_eQSLcc_3

            count_file_adif_rec_filename = fileName_adi
            count_file_adif_rec_sub()
            Label1.Text = "Upload する ADIF ： " & fileName_adi & " : " & count_file_adif_rec & " 件"
            Label1.Refresh()
        End If

    End Sub


End Class
