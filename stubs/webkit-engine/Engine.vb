' Stand-in for the browser engine that Mono's WebBrowser control loads when
' MONO_BROWSER_ENGINE=webkit: the assembly mono-webkit (stubs/mono-webkit) makes its class
' Mono.WebKit.WebBrowser from this one. It is no browser: it fetches pages over HTTP with
' cookies, parses their elements as far as Upload_adi's Form1 reaches them, runs click and submit
' on them, and shows each page's text plainly in the control. Addresses that start with a site
' named in WEBKIT_STUB_SITES ("https://site=http://local/prefix;...") are fetched from the local
' address instead. Of the members that nothing reaches, properties give nothing and methods
' throw NotSupportedException.
Namespace Mono.WebKit

    ''' <summary>
    ''' Every member of Mono.WebBrowser.IWebBrowser but CreateNewWindow, whose delegate returns a
    ''' value and so cannot be declared in Visual Basic; Mono.WebKit.WebBrowser adds it.
    ''' </summary>
    Public Class Engine
        Implements INavigation

        Private host As Control
        Private ReadOnly view As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
        Private ReadOnly cookies As New CookieContainer()
        Private page As Node
        Friend Address As String

        Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            host = Control.FromHandle(handle)
            host.Controls.Add(view)
            Return True
        End Function

        ''' <summary>The local address for an address of a site that WEBKIT_STUB_SITES names.</summary>
        Friend Shared Function Mapped(url As String) As String
            For Each pair As String In If(Environment.GetEnvironmentVariable("WEBKIT_STUB_SITES"), "").Split(";"c)
                Dim parts As String() = pair.Split({"="c}, 2)
                If parts.Length = 2 AndAlso parts(0) <> "" AndAlso url.StartsWith(parts(0), StringComparison.OrdinalIgnoreCase) Then
                    Return parts(1) & url.Substring(parts(0).Length)
                End If
            Next
            Return url
        End Function

        ''' <summary>
        ''' Fetches url (relative to the page shown), posting body where there is one, and raises the
        ''' load events for the new page from the message loop.
        ''' </summary>
        Friend Sub Open(url As String, Optional body As Byte() = Nothing, Optional contentType As String = Nothing)
            Dim target As String = Mapped(If(Address Is Nothing, url, New Uri(New Uri(Address), url).ToString()))
            Dim html As String
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create(target), HttpWebRequest)
                request.CookieContainer = cookies
                If body IsNot Nothing Then
                    request.Method = "POST"
                    request.ContentType = contentType
                    Using stream As Stream = request.GetRequestStream()
                        stream.Write(body, 0, body.Length)
                    End Using
                End If
                Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                    html = reader.ReadToEnd()
                    target = response.ResponseUri.ToString()
                End Using
            Catch ex As WebException
                html = "<html><body>" & WebUtility.HtmlEncode(target & ": " & ex.Message) & "</body></html>"
            End Try
            Address = target
            page = Node.Parse(html, Me)
            Dim loaded As Node = page
            ' A timer, not BeginInvoke, so that what the handlers throw reaches the message loop.
            Dim later As New Timer With {.Interval = 1}
            AddHandler later.Tick,
                Sub()
                    later.Dispose()
                    Show(target, loaded)
                End Sub
            later.Start()
        End Sub

        ''' <summary>Raises the load events for a page that has been fetched, and shows its text.</summary>
        Private Sub Show(url As String, loaded As Node)
            RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(url, ""))
            RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(url))
            view.Text = loaded.Body.InnerText
            RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(url))
        End Sub

        ''' <summary>
        ''' Asks for the file to upload in a modal window with the title of the browser's own, and gives
        ''' the path typed into it once Enter is pressed, or Nothing where the window is closed.
        ''' </summary>
        Friend Function ChooseFile() As String
            Using dialog As New Form With {.Text = "アップロードするファイルの選択", .Width = 600, .Height = 80}
                Dim box As New TextBox With {.Dock = DockStyle.Top}
                dialog.Controls.Add(box)
                ' Mono's SendKeys delivers the typed characters after the Enter key, so the window
                ' closes only once they have landed.
                AddHandler box.KeyDown, Sub(sender, e) If e.KeyCode = Keys.Enter Then dialog.BeginInvoke(New MethodInvoker(Sub() dialog.DialogResult = DialogResult.OK))
                Return If(dialog.ShowDialog(host.FindForm()) = DialogResult.OK, box.Text, Nothing)
            End Using
        End Function

        ''' <summary>Submits form with its fields, the clicked button's among them, as a browser does.</summary>
        Friend Sub Submit(form As Node, clicked As Node)
            Dim fields As New List(Of Node)
            For Each field As Node In form.Descendants()
                Dim type As String = field.GetAttribute("type").ToLowerInvariant()
                If (field.Name = "input" OrElse field.Name = "textarea") AndAlso field.GetAttribute("name") <> "" AndAlso
                   (field Is clicked OrElse Not {"submit", "image", "button", "reset"}.Contains(type)) AndAlso
                   (Not {"checkbox", "radio"}.Contains(type) OrElse field.HasAttribute("checked")) Then
                    fields.Add(field)
                End If
            Next
            Dim action As String = If(form.GetAttribute("action") = "", Address, form.GetAttribute("action"))
            If form.GetAttribute("method").ToLowerInvariant() <> "post" Then
                Open(action.Split("?"c)(0) & "?" & String.Join("&", fields.Select(Function(f) Encoded(f))))
            ElseIf form.GetAttribute("enctype").ToLowerInvariant() <> "multipart/form-data" Then
                Open(action, Encoding.UTF8.GetBytes(String.Join("&", fields.Select(Function(f) Encoded(f)))), "application/x-www-form-urlencoded")
            Else
                Dim boundary As String = "----stub" & Guid.NewGuid().ToString("N")
                Dim body As New MemoryStream()
                For Each field As Node In fields
                    Dim head As String = "--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & field.GetAttribute("name") & """"
                    Dim content As Byte()
                    If field.GetAttribute("type").ToLowerInvariant() = "file" Then
                        Dim file As String = field.GetAttribute("value")
                        head &= "; filename=""" & Path.GetFileName(file) & """" & vbCrLf & "Content-Type: application/octet-stream"
                        content = If(file = "", {}, IO.File.ReadAllBytes(file))
                    Else
                        content = Encoding.UTF8.GetBytes(field.GetAttribute("value"))
                    End If
                    Dim headBytes As Byte() = Encoding.UTF8.GetBytes(head & vbCrLf & vbCrLf)
                    body.Write(headBytes, 0, headBytes.Length)
                    body.Write(content, 0, content.Length)
                    body.Write({13, 10}, 0, 2)
                Next
                Dim last As Byte() = Encoding.UTF8.GetBytes("--" & boundary & "--" & vbCrLf)
                body.Write(last, 0, last.Length)
                Open(action, body.ToArray(), "multipart/form-data; boundary=" & boundary)
            End If
        End Sub

        Private Shared Function Encoded(field As Node) As String
            Return WebUtility.UrlEncode(field.GetAttribute("name")) & "=" & WebUtility.UrlEncode(field.GetAttribute("value"))
        End Function

        Public Sub Go(url As String) Implements INavigation.Go
            Open(url)
        End Sub

        Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
            Open(url)
        End Sub

        Public ReadOnly Property Document As IDocument
            Get
                Return page
            End Get
        End Property

        Public ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Initialized As Boolean
            Get
                Return host IsNot Nothing
            End Get
        End Property

        ' What the control asks of every engine, which this one has no use for.
        Public Sub Shutdown()
        End Sub

        Public Sub Activate()
        End Sub

        Public Sub Deactivate()
        End Sub

        Public Sub FocusOut()
        End Sub

        Public Sub FocusIn(focus As FocusOption)
        End Sub

        Public Sub Resize(width As Integer, height As Integer)
        End Sub

        ' Mono's control reloads the page whenever it is enabled or disabled, as around every modal
        ' window, and has no document until the load finishes: the page is shown again at once, as
        ' it was fetched.
        Public Sub Reload() Implements INavigation.Reload
            If page IsNot Nothing Then Show(Address, page)
        End Sub

        Public Sub Reload(option1 As ReloadOption) Implements INavigation.Reload
            Reload()
        End Sub

        Public Sub Unsupported() Implements INavigation.Home, INavigation.Stop
            Throw New NotSupportedException()
        End Sub

        Public Function UnsupportedMove() As Boolean Implements INavigation.Back, INavigation.Forward
            Throw New NotSupportedException()
        End Function

        Public Sub ExecuteScript(script As String)
            Throw New NotSupportedException()
        End Sub

        Public Sub Render(html As String)
            Throw New NotSupportedException()
        End Sub

        Public Sub Render(data As Byte())
            Throw New NotSupportedException()
        End Sub

        Public Sub Render(html As String, uri As String, contentType As String)
            Throw New NotSupportedException()
        End Sub

        Public Sub Unsupported(index As Integer) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub

        Public Sub Unsupported(index As Integer, relative As Boolean) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub

        Public ReadOnly Property Window As IWindow
        Public Property Offline As Boolean
        Public ReadOnly Property CanMove As Boolean Implements INavigation.CanGoBack, INavigation.CanGoForward
        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount

        Public Event KeyDown As NodeEventHandler
        Public Event KeyPress As NodeEventHandler
        Public Event KeyUp As NodeEventHandler
        Public Event MouseClick As NodeEventHandler
        Public Event MouseDoubleClick As NodeEventHandler
        Public Event MouseDown As NodeEventHandler
        Public Event MouseEnter As NodeEventHandler
        Public Event MouseLeave As NodeEventHandler
        Public Event MouseMove As NodeEventHandler
        Public Event MouseUp As NodeEventHandler
        Public Event Focus As EventHandler
        Public Event Alert As AlertEventHandler
        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event ProgressChanged As ProgressChangedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler
        Public Event StatusChanged As StatusChangedEventHandler
        Public Event SecurityChanged As SecurityChangedEventHandler
        Public Event ContextMenuShown As ContextMenuEventHandler
        Public Event NavigationRequested As NavigationRequestedEventHandler

    End Class

End Namespace
