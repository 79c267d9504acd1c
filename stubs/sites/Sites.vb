' Stand-in for the two sites that Upload_adi drives, HRDLOG.net (under /hrdlog) and eQSL.cc
' (under /eqsl), served by one HttpListener on 127.0.0.1. It serves the pages that Form1 reads,
' built from Form1's own strings and ids: login, the members' page, upload and logout. Sessions go
' by cookie; an upload is kept under <store>/<site>/<account>/ and answered with the number of
' records (<EOR>) that the file holds.
'
'   mono Sites.exe PORT STORE hrdlog=USER:PASSWORD eqsl=CALLSIGN:PASSWORD ...
Public Module Sites

    Private ReadOnly accounts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly sessions As New Dictionary(Of String, String)
    Private store As String

    Sub Main(args As String())
        Start(CInt(args(0)), args(1), args.Skip(2).ToArray())
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Serves the sites on 127.0.0.1:port for the accounts given as site=name:password.</summary>
    Public Sub Start(port As Integer, storeFolder As String, logins As String())
        store = storeFolder
        For Each login As String In logins
            Dim parts As String() = login.Split({"="c}, 2)
            Dim nameAndPassword As String() = parts(1).Split({":"c}, 2)
            accounts(parts(0) & "/" & nameAndPassword(0)) = nameAndPassword(1)
        Next
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim serve As New Threading.Thread(
            Sub()
                Do
                    Dim context As HttpListenerContext = listener.GetContext()
                    Try
                        Answer(context)
                    Catch ex As Exception
                        Console.Error.WriteLine(ex)
                        context.Response.Abort()
                    End Try
                Loop
            End Sub) With {.IsBackground = True}
        serve.Start()
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim pathParts As String() = request.Url.AbsolutePath.ToLowerInvariant().TrimStart("/"c).Split({"/"c}, 2)
        Dim site As String = pathParts(0)
        Dim page As String = If(pathParts.Length > 1, pathParts(1), "")
        Dim cookie As Cookie = request.Cookies(site)
        Dim account As String = Nothing
        SyncLock sessions
            If cookie IsNot Nothing Then sessions.TryGetValue(site & "/" & cookie.Value, account)
        End SyncLock
        Dim form As Dictionary(Of String, String) = Nothing
        Dim file As KeyValuePair(Of String, Byte()) = Nothing
        If request.HttpMethod = "POST" Then ReadForm(request, form, file)

        Dim html As String
        Select Case site & "/" & page
            Case "hrdlog/login.aspx", "eqsl/qslcard/index.cfm", "eqsl/qslcard/loginfinish.cfm"
                Dim userField As String = If(site = "hrdlog", "ctl00$ContentPlaceHolder1$tbUser", "Callsign")
                Dim passwordField As String = If(site = "hrdlog", "ctl00$ContentPlaceHolder1$tbPassword", "EnteredPassword")
                Dim password As String = Nothing
                If form IsNot Nothing AndAlso form.ContainsKey(userField) AndAlso accounts.TryGetValue(site & "/" & form(userField), password) AndAlso
                   form.ContainsKey(passwordField) AndAlso form(passwordField) = password Then
                    account = form(userField)
                    Dim token As String = Guid.NewGuid().ToString("N")
                    SyncLock sessions
                        sessions(site & "/" & token) = account
                    End SyncLock
                    context.Response.SetCookie(New Cookie(site, token, "/"))
                    html = MembersPage(site, account)
                Else
                    html = LoginPage(site)
                End If
            Case "hrdlog/logout.aspx", "eqsl/qslcard/logout.cfm"
                If cookie IsNot Nothing Then
                    SyncLock sessions
                        sessions.Remove(site & "/" & cookie.Value)
                    End SyncLock
                End If
                html = LoginPage(site)
            Case "hrdlog/loadlog.aspx", "eqsl/qslcard/enteradif.cfm", "eqsl/qslcard/uploadfile.cfm"
                If account Is Nothing Then
                    html = LoginPage(site)
                ElseIf file.Key Is Nothing Then
                    html = UploadPage(site)
                Else
                    Dim folder As String = Path.Combine(store, site, account)
                    Directory.CreateDirectory(folder)
                    IO.File.WriteAllBytes(Path.Combine(folder, Path.GetFileName(file.Key)), file.Value)
                    ' Records are only counted by their <EOR> marks, and no field is checked, so a
                    ' file the real sites would reject in part or in whole is answered here with
                    ' its full count.
                    Dim records As Integer = Regex.Matches(Encoding.UTF8.GetString(file.Value), "<eor>", RegexOptions.IgnoreCase).Count
                    html = "<p>" & WebUtility.HtmlEncode(Path.GetFileName(file.Key)) & ": " & records & " records received for " & account & "</p>" &
                           If(site = "hrdlog", "<a href=""Logout.aspx"">Logout</a>", "")
                End If
            Case Else
                context.Response.StatusCode = 404
                html = "Not found"
        End Select
        Dim bytes As Byte() = Encoding.UTF8.GetBytes("<html><body>" & html & "</body></html>")
        context.Response.ContentType = "text/html; charset=utf-8"
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Function LoginPage(site As String) As String
        If site = "hrdlog" Then
            Return "<h1>HRDLOG.net</h1><form method=""post"" action=""Login.aspx"">" &
                   "User Name: <input type=""text"" name=""ctl00$ContentPlaceHolder1$tbUser"" id=""ctl00$ContentPlaceHolder1$tbUser""><br>" &
                   "Password: <input type=""password"" name=""ctl00$ContentPlaceHolder1$tbPassword"" id=""ctl00$ContentPlaceHolder1$tbPassword""><br>" &
                   "<input type=""submit"" name=""ctl00$ContentPlaceHolder1$LoginButton"" value=""Login""></form>"
        End If
        Return "<h1>eQSL.cc</h1><form method=""post"" action=""LoginFinish.cfm"">" &
               "Callsign: <input type=""text"" name=""Callsign"" id=""Callsign""><br>" &
               "Password: <input type=""password"" name=""EnteredPassword"" id=""EnteredPassword""><br>" &
               "<input type=""submit"" value=""Log In""></form>"
    End Function

    Private Function MembersPage(site As String, account As String) As String
        If site = "hrdlog" Then
            Return "<h1>Members operations</h1><p>" & account & "</p><a href=""Loadlog.aspx"">Upload</a><br><a href=""Logout.aspx"">Logout</a>"
        End If
        Return "<p>Welcome " & account & "</p><a href=""EnterADIF.cfm"">Upload ADIF Log File</a><br><a href=""logout.cfm"">Log Out</a>"
    End Function

    Private Function UploadPage(site As String) As String
        If site = "hrdlog" Then
            Return "<h1>Load logbook</h1><form method=""post"" action=""Loadlog.aspx"" enctype=""multipart/form-data"">" &
                   "<input type=""file"" name=""ctl00$ContentPlaceHolder1$FileUpload2"" id=""ctl00_ContentPlaceHolder1_FileUpload2""><br>" &
                   "<input type=""submit"" name=""ctl00$ContentPlaceHolder1$BtnUploadADIF"" value=""Upload""></form><a href=""Logout.aspx"">Logout</a>"
        End If
        Return "<form action=""logout.cfm""><input type=""submit"" value=""Log Out""></form>" &
               "<form method=""post"" action=""UploadFile.cfm"" enctype=""multipart/form-data"">ADIF File to Upload: " &
               "<input type=""file"" name=""Filename""><br><input type=""submit"" value=""Upload""></form>"
    End Function

    ''' <summary>Reads a posted form: its fields, and the first file of a multipart form.</summary>
    Private Sub ReadForm(request As HttpListenerRequest, ByRef fields As Dictionary(Of String, String), ByRef file As KeyValuePair(Of String, Byte()))
        Dim latin1 As Encoding = Encoding.GetEncoding(28591)
        Dim body As String
        Using reader As New StreamReader(request.InputStream, latin1)
            body = reader.ReadToEnd()
        End Using
        fields = New Dictionary(Of String, String)
        Dim boundary As Match = Regex.Match(If(request.ContentType, ""), "boundary=(.+)$")
        If Not boundary.Success Then
            For Each pair As String In body.Split("&"c).Where(Function(p) p.Contains("="))
                Dim parts As String() = pair.Split({"="c}, 2)
                fields(WebUtility.UrlDecode(parts(0))) = Encoding.UTF8.GetString(latin1.GetBytes(WebUtility.UrlDecode(parts(1))))
            Next
            Return
        End If
        For Each part As String In body.Split({"--" & boundary.Groups(1).Value}, StringSplitOptions.None)
            Dim head As Integer = part.IndexOf(vbCrLf & vbCrLf)
            If head < 0 Then Continue For
            Dim name As String = Regex.Match(part.Substring(0, head), "name=""([^""]*)""").Groups(1).Value
            Dim fileName As Match = Regex.Match(part.Substring(0, head), "filename=""([^""]*)""")
            Dim content As String = part.Substring(head + 4, part.Length - head - 6)
            If fileName.Success AndAlso fileName.Groups(1).Value <> "" AndAlso file.Key Is Nothing Then
                file = New KeyValuePair(Of String, Byte())(fileName.Groups(1).Value, latin1.GetBytes(content))
            ElseIf Not fileName.Success Then
                fields(name) = Encoding.UTF8.GetString(latin1.GetBytes(content))
            End If
        Next
    End Sub

End Module
