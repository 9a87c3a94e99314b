''' <summary>
''' Runs a desktop gadget window that shows previews generated by a server in an embedded browser.
''' The window stays aligned with a companion form (FormOrigine) and a waiting overlay (sopra), and
''' all three move together when dragged. Load fills the category list, starts a background thread
''' that checks a connection page every 30 seconds and stores the result in a shared one-item flag
''' list, and then requests the first previews. UpdateAnteprime builds the query from the user
''' settings, and DocumentCompleted decides whether the page counts as loaded, which starts the
''' cross-fade from overlay to gadget, or as lost connection, which starts a timer that retries once
''' the flag turns true. Detail links open in the system browser and are reported to the server, and
''' update checks run from a daily timer or from the menu.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Cleared by the first call to MostraNessunaConnessione, so that call shows nothing and only
    ''' later calls show the reconnecting overlay.
    ''' </summary>
    Dim PrimoTentativodiVerificaConnessione As Boolean = True
    ''' <summary>
    ''' -1 means no left-button drag is in progress; MouseDown stores the press point and MouseUp
    ''' resets it to -1.
    ''' </summary>
    Dim posX As Integer = -1
    Dim posY As Integer
    Public FormOrigine As Form1
    Dim op As New Opzioni
    Public sopra As New Form3
    Dim FormAboutBox As New AboutBox
    Public categoria As New List(Of String)
    Dim ValoreComp As String
    ''' <summary>
    ''' Holds one element, index 0, added in Load before the polling thread starts; the thread
    ''' writes it under SyncLock on the list, and other methods read index 0 to decide whether to
    ''' contact the server.
    ''' </summary>
    Dim ComputerEConnesso As New List(Of Boolean)
    Dim myBuildInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
    ''' <summary>
    ''' Major and minor product version joined with a dot, e.g. version 2.3.x.x gives "2.3"; it is
    ''' sent with preview queries and update checks.
    ''' </summary>
    Dim AttualeVersione = myBuildInfo.ProductMajorPart & "." & myBuildInfo.ProductMinorPart
    Public Sub ApriPagina(ByVal str As String)
        sopra.LabelAttesa.Text = "Caricamento in corso.."
        ' Stops any navigation still running so the new request replaces it.
        WebBrowser1.Stop()
        WebBrowser1.Navigate(str)
    End Sub
    Public Sub ClickWindow()
        If ComputerEConnesso(0) = True Then
            Dim client As New Net.WebClient
            Try
                ' Only the request matters; the reply is ignored and any failure is swallowed.
                client.DownloadString("http://www.zalrovia.example/gadget/gadget_window.aspx?c=" & ValoreComp)
            Catch
            End Try
            Trace.WriteLine("http://www.zalrovia.example/gadget/gadget_window.aspx?c=" & ValoreComp)
        End If
    End Sub
    Public Sub ControllaAggiornamento(ByVal manuale As Boolean)
        If ComputerEConnesso(0) = True Then
            ' A manual check always proceeds; an automatic one only when the setting allows it.
            If manuale = True Or (manuale = False And My.Settings.OpzioniVerificaAggiornamenti = True) Then
                Dim client As New Net.WebClient
                Try
                    Dim risposta As String
                    risposta = client.DownloadString("http://www.zalrovia.example/gadget/controlla_versione.aspx?versione=" & AttualeVersione)
                    ' Replies other than these two strings do nothing.
                    If risposta = "AGGIORNATO" Then
                        If manuale = True Then
                            MsgBox("Non è attualmente disponibile una versione di GarreFen più aggiornata.", MsgBoxStyle.Information)
                        Else
                            'NON FARE NIENTE
                        End If
                    ElseIf risposta = "NONAGGIORNATO" Then
                        ' Automatic checks ask before opening the download window; manual checks
                        ' open it directly.
                        If manuale = False Then
                            Dim risultato As MsgBoxResult
                            risultato = MsgBox("E' disponibile una nuova versione di GarreFen." & vbCrLf & "Vuoi accedere alla finestra per effettuare l'aggiornamento?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                            If risultato = MsgBoxResult.Yes Then
                                Dim Download As New Download
                                Download.Show()
                            ElseIf risultato = MsgBoxResult.No Then
                                MsgBox("Ricorda che puoi modificare le impostazioni di controllo automatico degli aggiornamenti accedendo alle opzioni di GarreFen.", MsgBoxStyle.Information)
                            End If
                        Else
                            Dim Download As New Download
                            Download.Show()
                        End If
                    End If
                Catch
                    ' Errors are reported only for manual checks, so an automatic check fails
                    ' silently.
                    If manuale = True Then
                        MsgBox("Non è stato possibile verificare la presenza di aggiornamenti:" & vbCrLf & "verificare nuovamente più tardi.", MsgBoxStyle.Information)
                    Else
                        'NON FARE NIENTE
                    End If
                End Try
            End If
        Else
            If manuale = True Then
                MsgBox("Non è stato possibile verificare la presenza di aggiornamenti:" & vbCrLf & "verificare nuovamente più tardi.", MsgBoxStyle.Information)
            Else
                'NON FARE NIENTE
            End If
        End If
    End Sub
    Public Sub UpdateAnteprime()
        CreaFormAttesa()
        ' Keeps the gadget almost invisible until a loaded preview page starts Timer1's fade-in.
        Me.Opacity = 0.001
        sopra.TransparencyKey = FormOrigine.coloreTrasparenza
        sopra.BackColor = FormOrigine.coloreTrasparenza
        If ComputerEConnesso(0) = True Then
            CreaFormAttesa()
            Trace.WriteLine("y" & op.TextRicerca.Text & "y")
            ' OpzioniAnteprimeMostra indexes this array, e.g. 2 requests 50 previews, so the
            ' setting must stay within 0 to 3.
            Dim numero_array As Integer() = {10, 25, 50, 75}
            ' OpzioniAnteprime picks the filter: 2 sends none, 1 sends the escaped search text, 0
            ' sends a category name, and any other value navigates nowhere. The t parameter
            ' carries the current time, so each URL differs from the previous one.
            If My.Settings.OpzioniAnteprime = 2 Then
                ApriPagina("http://www.zalrovia.example/gadget/gadget_query.aspx?numero=" & numero_array(My.Settings.OpzioniAnteprimeMostra) & "&velocita=" & My.Settings.OpzioniAnteprimeVelocita & "&t=" & Now.ToLongTimeString & "&c=" & ValoreComp & "&versione=" & AttualeVersione)
            ElseIf My.Settings.OpzioniAnteprime = 1 Then
                ApriPagina("http://www.zalrovia.example/gadget/gadget_query.aspx?numero=" & numero_array(My.Settings.OpzioniAnteprimeMostra) & "&velocita=" & My.Settings.OpzioniAnteprimeVelocita & "&ricerca=" & Uri.EscapeDataString(My.Settings.TestoRicerca) & "&t=" & Now.ToLongTimeString & "&c=" & ValoreComp & "&versione=" & AttualeVersione)
            ElseIf My.Settings.OpzioniAnteprime = 0 Then
                ' OpzioniSubClassifiche indexes the list filled in Load, e.g. 4 sends "Computer".
                ApriPagina("http://www.zalrovia.example/gadget/gadget_query.aspx?numero=" & numero_array(My.Settings.OpzioniAnteprimeMostra) & "&velocita=" & My.Settings.OpzioniAnteprimeVelocita & "&classifica=" & categoria(My.Settings.OpzioniSubClassifiche) & "&t=" & Now.ToLongTimeString & "&c=" & ValoreComp & "&versione=" & AttualeVersione)
            End If
        Else
            ' See MostraNessunaConnessione for why the very first call shows nothing.
            MostraNessunaConnessione()
        End If
    End Sub
    Public Sub CreaFormAttesa()
        ' The overlay starts nearly invisible, and Timer2 raises it by 0.1 per tick until it is
        ' opaque.
        sopra.Opacity = 0.001
        sopra.FormOrigine = FormOrigine
        Me.SendToBack()
        ' As an owned form, the overlay is kept in front of this window and is minimized and
        ' closed with it.
        Me.AddOwnedForm(sopra)
        sopra.SendToBack()
        sopra.Show()
        Timer2.Enabled = True
    End Sub
    Function OttieniComp() As String
        Dim frase As String, decodificata As String = ""
        ' Joins the user name (with backslashes turned into pipes), the OS name and the total
        ' physical memory, separated by " | ".
        frase = My.User.Name.Replace("\", "|") & " | " & My.Computer.Info.OSFullName & " | " & My.Computer.Info.TotalPhysicalMemory
        For i = 1 To frase.Length
            ' Each character becomes its character code minus 13, written as three digits, e.g.
            ' "A" (65) becomes "052", so the result has three digits per character.
            decodificata = decodificata & Format(Asc(Mid$(frase, i, 1)) - 13, "000")
        Next
        OttieniComp = decodificata
    End Function
    Function DecodificaComp(ByVal input As String) As String
        Dim decodificata As String = ""
        Dim NumeroDecodificato As Integer
        ' Reverses OttieniComp three digits at a time: "052" gives 52 + 13 = 65, which is "A";
        ' codes of 127 or more are dropped.
        For i = 1 To input.Length Step 3
            NumeroDecodificato = CDbl(Mid$(input, i, 3)) + 13
            If NumeroDecodificato < 127 Then decodificata = decodificata & Chr(NumeroDecodificato)
        Next
        DecodificaComp = decodificata
    End Function
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Computed once and sent as the c parameter of preview queries and click reports.
        ValoreComp = OttieniComp()
        ' Index 0 must exist before the thread starts and before UpdateAnteprime reads it. Because
        ' it starts as False, the first preview request at load normally takes the no-connection
        ' path.
        ComputerEConnesso.Add(False)
        Dim Thread As New Threading.Thread(AddressOf ControllaSeComputerEConnesso)
        ' Runs in the background so the endless polling loop does not keep the process alive.
        Thread.IsBackground = True
        Thread.Start()
        'RIEMPI CLASSIFICHE
        categoria.Add("generale")
        categoria.Add("animali")
        categoria.Add("Blog")
        categoria.Add("Cartoni")
        categoria.Add("Computer")
        categoria.Add("Cultura")
        categoria.Add("Disegno")
        categoria.Add("Donne")
        categoria.Add("Forum")
        categoria.Add("Giochi")
        categoria.Add("Internet")
        categoria.Add("Lavoro")
        categoria.Add("Moda")
        categoria.Add("Musica")
        categoria.Add("Pagine Personali")
        categoria.Add("Portali")
        categoria.Add("Salute")
        categoria.Add("Scienza")
        categoria.Add("Scuola")
        categoria.Add("Shopping")
        categoria.Add("Sport")
        categoria.Add("Tecnologia")
        categoria.Add("Telefonia")
        categoria.Add("Turismo")
        categoria.Add("Umorismo")
        categoria.Add("Utilità")
        categoria.Add("Varie")
        categoria.Add("Volontariato")
        Win32.CoInternetSetFeatureEnabled(21, 2, True)
        Trace.WriteLine("QUI")
        UpdateAnteprime()
        ' Places this window at the companion form's offsets so the two start aligned.
        Me.Left = FormOrigine.Left + FormOrigine.DISTANZA_x
        Me.Top = FormOrigine.Top + FormOrigine.DISTANZA_Y
        op.Inizializzato()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stops the overlay fade-in so the two timers don't push the overlay opacity in opposite
        ' directions.
        If Timer2.Enabled = True Then Timer2.Enabled = False
        ' Cross-fade: the gadget rises by 0.1 per tick while the overlay falls by 0.2, so the
        ' overlay is gone in about half the ticks the gadget needs.
        Me.Opacity += 0.1
        sopra.Opacity -= 0.2
        If Me.Opacity = 1 Then
            sopra.Opacity = 0
            Timer1.Enabled = False
        End If
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        sopra.Opacity += 0.1
        If sopra.Opacity = 1 Then
            Timer2.Enabled = False
        End If
    End Sub
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Trace.WriteLine(e.Url.AbsolutePath) 'PER CONTROLARE

        'PER CONTROLARE LA NAVIGAZIONE
        If InStr(1, LCase(WebBrowser1.DocumentTitle), "explorer") Then
            MostraNessunaConnessione()
        ElseIf InStr(1, e.Url.AbsolutePath, "gadget") Then
            WebBrowser1.Top = 32
            Timer1.Enabled = True
        End If
    End Sub
    Public Sub MostraNessunaConnessione()
        ' On later calls this cancels the fade-in, resets the overlay so Timer2 fades it in with
        ' the reconnecting text, and starts the timer that waits for the flag to turn true.
        If PrimoTentativodiVerificaConnessione = False Then
            Timer1.Enabled = False
            Timer2.Enabled = True
            sopra.Opacity = 0
            sopra.LabelAttesa.Text = "In connessione.."
            TimerRicontrollaConnessione.Enabled = True
        Else
            PrimoTentativodiVerificaConnessione = False
        End If
    End Sub
    Private Sub WebBrowser1_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        ' Detail links are kept out of the embedded browser; only http and https addresses are
        ' passed to the system browser, and other schemes are simply cancelled.
        If InStr(1, e.Url.AbsolutePath, "dettagli") Then
            e.Cancel = True
            If e.Url.Scheme = Uri.UriSchemeHttp OrElse e.Url.Scheme = Uri.UriSchemeHttps Then
                ApriPaginaBrowser(e.Url.AbsoluteUri)
            End If
        End If
    End Sub
    Public Sub ApriPaginaBrowser(ByVal u As String)
        'Per prima cosa, evidenziata come corretta, prova ad aprire la pagina col metodo standard, utilizzando il browser predefinito.
        Try
            ' Process.Start with a URL opens it in the default browser. If that throws, Internet
            ' Explorer is started with the URL as argument, and if that also fails nothing is
            ' shown.
            Process.Start(u)
        Catch
            Try
                'Se il metodo standard non riesce si usa quello alternativo, forzando per Internet Explorer.
                Dim ProcessProgramToOpenUrl As New Process()
                ProcessProgramToOpenUrl.StartInfo.FileName = "iexplore"
                ProcessProgramToOpenUrl.StartInfo.Arguments = u
                ProcessProgramToOpenUrl.Start()
            Catch
            End Try
        End Try
        Try
            ' The click is reported after the page opens, and errors here are ignored so they
            ' cannot affect the opening.
            ClickWindow()
        Catch
        End Try
    End Sub
    Private Sub TimerAggiornamentoAnteprime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAggiornamentoAnteprime.Tick
        UpdateAnteprime()
        ' The first interval comes from the designer; after the first tick, refreshes run every
        ' 600,000 ms, which is 10 minutes.
        TimerAggiornamentoAnteprime.Interval = 600000
    End Sub
    Public Sub CliccatoOpzioni_Click()
        op.FormOrigine = FormOrigine
        ' Maps Hue from 0–255 onto the track bar's 0–Maximum range, then adds ColoreIniziale; e.g.
        ' Maximum 100, Hue 51 and offset 0 give 20.
        op.TrackBar1.Value = My.Settings.Hue * op.TrackBar1.Maximum / 255 + op.ColoreIniziale
        op.Show()
    End Sub
    Public Sub CliccatoLink1_Click()
        ' OpzioniClassifiche selects the address in op.linkClassifiche.
        ApriPaginaBrowser(op.linkClassifiche(My.Settings.OpzioniClassifiche))
    End Sub
    Public Sub CliccatoLink2_Click()
        ApriPaginaBrowser("http://www.zalrovia.example/cgi-bin/nuovi.aspx")
    End Sub
    Public Sub CliccatoLink3_Click()
        ApriPaginaBrowser("http://www.zalrovia.example/iscritti.aspx")
    End Sub

    Private Sub ChiudiItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChiudiItem.Click
        End
    End Sub

    Private Sub OpzioniItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpzioniItem.Click
        CliccatoOpzioni_Click()
    End Sub

    Public Sub Form2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            posX = e.X
            posY = e.Y
        End If
    End Sub

    Public Sub Form2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Moves the gadget, the companion form and the overlay by the same offset from the press
        ' point, so all three stay aligned during the drag.
        If posX <> -1 Then
            Me.Left = Me.Left + e.X - posX
            Me.Top = Me.Top + e.Y - posY
            FormOrigine.Left = FormOrigine.Left + e.X - posX
            FormOrigine.Top = FormOrigine.Top + e.Y - posY
            sopra.Left = sopra.Left + e.X - posX
            sopra.Top = sopra.Top + e.Y - posY
            Me.TopMost = FormOrigine.TopMost
        End If
    End Sub

    Public Sub Form2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Applies the final offset, saves the companion form's position as the stored
            ' location, and ends the drag by resetting posX.
            Me.Left = Me.Left + e.X - posX
            Me.Top = Me.Top + e.Y - posY
            FormOrigine.Left = FormOrigine.Left + e.X - posX
            FormOrigine.Top = FormOrigine.Top + e.Y - posY
            sopra.Left = sopra.Left + e.X - posX
            sopra.Top = sopra.Top + e.Y - posY
            Me.TopMost = FormOrigine.TopMost
            'SALVATAGGIO IMPOSTAZIONI
            My.Settings.PositionX = FormOrigine.Left
            My.Settings.PositionY = FormOrigine.Top
            My.Settings.Save()
            posX = -1
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click opens the context menu at the pointer.
            ContextMenuStrip1.Show(Me, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ControllaAggiornamento(True)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        UpdateAnteprime()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        FormAboutBox.FormOrigine = FormOrigine
        FormAboutBox.Show()
    End Sub

    Private Sub TimerControlloAggiornamenti_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerControlloAggiornamenti.Tick
        ' After the first tick the check repeats every 24*60*60*1000 = 86,400,000 ms, once a day.
        TimerControlloAggiornamenti.Interval = 24 * 60 * 60 * 1000
        If My.Settings.OpzioniVerificaAggiornamenti Then ControllaAggiornamento(False)
    End Sub
    Private Sub TimerRicontrollaConnessione_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRicontrollaConnessione.Tick
        Trace.WriteLine(ComputerEConnesso)
        ' Polled until the background thread reports a connection; then the timer stops itself and
        ' reloads the previews.
        If ComputerEConnesso(0) = True Then
            TimerRicontrollaConnessione.Enabled = False
            UpdateAnteprime()
        End If
    End Sub
    Public Sub ControllaSeComputerEConnesso()
        ' Runs for the life of the process on the thread started in Load.
        While True
            Dim connessogiamandato As Boolean = False
            Dim HttpWResp As System.Net.HttpWebResponse = Nothing
            Try
                Dim HttpWReq As System.Net.WebRequest
                Dim encode As System.Text.Encoding
                Dim readStream As System.IO.StreamReader
                Dim risultato As String

                HttpWReq = System.Net.WebRequest.Create("http://www.zalrovia.example/gadget/check_connessione.html")
                ' With a 300 ms timeout, slower answers raise an exception and count as not
                ' connected.
                HttpWReq.Timeout = 300
                HttpWResp = HttpWReq.GetResponse()
                ' Reads the reply as code page 1252 text.
                encode = System.Text.Encoding.GetEncoding(1252)
                readStream = New System.IO.StreamReader(HttpWResp.GetResponseStream, encode)

                risultato = readStream.ReadToEnd

                HttpWResp.Close()
                readStream.Close()

                ' Any non-empty body counts as connected, and an empty body as not connected.
                If risultato <> "" Then
                    connessogiamandato = True
                End If
                SyncLock ComputerEConnesso
                    ComputerEConnesso(0) = connessogiamandato
                End SyncLock
            Catch
                'NON E' CONNESSO
                If HttpWResp IsNot Nothing Then HttpWResp.Close()
                SyncLock ComputerEConnesso
                    ComputerEConnesso(0) = False
                End SyncLock
            End Try
            ' Both branches wait 30 seconds, so the flag is refreshed at most every 30 seconds
            ' plus the request time.
            If ComputerEConnesso(0) Then
                'SE E' CONNESSO ATTNDE SOLO PER 30 SECONDI
                System.Threading.Thread.Sleep(30000)
            Else
                'SE E NON CONNESSO ALLORA ATTENDE 30 SECONDI
                System.Threading.Thread.Sleep(30000)
            End If
        End While
    End Sub
End Class
