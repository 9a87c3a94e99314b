' Stand-in for the two servers that GarreFen talks to and that can't be had here: the directory's
' (www.zalrovia.example) and the updates' (www.gadget-updates.example). It answers both on one local
' port, and the gadget reaches it through the http_proxy environment variable.
'   StandInServer PORT NEWEST_VERSION      e.g.  StandInServer 8088 1.1
' The sites come from siti.txt (name, address, category, one per line, tab-separated); the release
' notes and the setup are the files note.txt and GarreFenSetup.exe (stubs/setup) beside it.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text

Public Module StandInServer

    Sub Main(ByVal args As String())
        Start(CInt(args(0)), Version.Parse(args(1)))
        Console.WriteLine("Stand-in server on port " & args(0) & ", newest version " & args(1))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Answers on the port from a background thread until the returned listener is stopped.
    ''' </summary>
    Public Function Start(ByVal port As Integer, ByVal newest As Version) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://+:" & port & "/")
        listener.Start()
        Dim thread As New Threading.Thread(Sub() Serve(listener, newest))
        thread.IsBackground = True
        thread.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As HttpListener, ByVal newest As Version)
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return ' the listener was stopped
            End Try
            Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(context, newest))
        End While
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext, ByVal newest As Version)
        Dim url As Uri = context.Request.Url
        Dim query As NameValueCollection = context.Request.QueryString
        Dim status As Integer = 200
        Dim contentType As String = "text/plain; charset=utf-8"
        Dim body As Byte()
        Select Case (url.Host & url.AbsolutePath).ToLowerInvariant()
            Case "www.zalrovia.example/gadget/check_connessione.html"
                contentType = "text/html; charset=utf-8"
                body = Encoding.UTF8.GetBytes("<html><body>OK</body></html>")
            Case "www.zalrovia.example/gadget/controlla_versione.aspx"
                Dim asked As Version = Nothing
                If Version.TryParse(query("versione"), asked) Then
                    body = Encoding.UTF8.GetBytes(If(asked >= newest, "AGGIORNATO", "NONAGGIORNATO"))
                Else
                    status = 400
                    body = Encoding.UTF8.GetBytes("versione must be Major.Minor")
                End If
            Case "www.zalrovia.example/gadget/gadget_window.aspx"
                Console.WriteLine("click: c=" & query("c"))
                body = Encoding.UTF8.GetBytes("OK")
            Case "www.zalrovia.example/gadget/gadget_query.aspx"
                contentType = "text/html; charset=utf-8"
                body = Encoding.UTF8.GetBytes(PreviewPage(query))
            Case "www.gadget-updates.example/gadget/note.txt"
                body = File.ReadAllBytes(Beside("note.txt"))
            Case "www.gadget-updates.example/gadget/garrefensetup.exe"
                contentType = "application/octet-stream"
                body = File.ReadAllBytes(Beside("GarreFenSetup.exe"))
            Case Else
                status = 404
                body = Encoding.UTF8.GetBytes("Not found")
        End Select
        context.Response.StatusCode = status
        context.Response.ContentType = contentType
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    ''' <summary>
    ''' Up to numero sites, those of the category classifica ("generale" is every site), or those
    ''' holding a word of ricerca, or else the newest first; each links to its details page.
    ''' </summary>
    Private Function PreviewPage(ByVal query As NameValueCollection) As String
        Dim sites = File.ReadAllLines(Beside("siti.txt"), Encoding.UTF8).
            Select(Function(line, index) New With {.Id = index + 1, .Fields = line.Split(ControlChars.Tab)})
        Dim classifica As String = query("classifica")
        Dim ricerca As String = query("ricerca")
        If classifica IsNot Nothing Then
            If Not classifica.Equals("generale", StringComparison.OrdinalIgnoreCase) Then
                sites = sites.Where(Function(s) s.Fields(2).Equals(classifica, StringComparison.OrdinalIgnoreCase))
            End If
        ElseIf ricerca IsNot Nothing Then
            Dim words As String() = ricerca.Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            sites = sites.Where(Function(s) words.Any(Function(w) String.Join(" ", s.Fields).IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0))
        Else
            sites = sites.Reverse()
        End If
        Dim page As New StringBuilder("<html><head><title>GarreFen gadget</title></head><body>")
        page.AppendFormat("<marquee direction=""up"" scrollamount=""{0}"">", CInt(query("velocita")) + 1)
        For Each s In sites.Take(CInt(query("numero")))
            page.AppendFormat("<p><a href=""http://www.zalrovia.example/dettagli.aspx?id={0}"">{1}</a><br>{2}</p>",
                              s.Id, WebUtility.HtmlEncode(s.Fields(0)), WebUtility.HtmlEncode(s.Fields(1)))
        Next
        Return page.Append("</marquee></body></html>").ToString()
    End Function

    Private Function Beside(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
    End Function

End Module
