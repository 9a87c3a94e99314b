Imports System.Text.RegularExpressions

''' <summary>One test for each job of the gadget, started as My.MyApplication starts it.</summary>
Public Class Lavori
    Inherits Banco

    ''' <summary>
    ''' Prepara has reset every setting, so this start begins from the default position and the
    ''' saved hue 40.
    ''' </summary>
    <Test> Public Sub Avvio_TintaSalvataPrimaPosizioneDissolvenzaEFinestreAgganciate()
        Programma.Settings.Hue = 40
        Dim gadget As Form1 = AvviaGadget()
        Dim controlli As Form2 = gadget.FormControlli
        Attendi(Function() Not gadget.Timer1.Enabled)
        ' The private fade counter ends at 255, fully opaque, when Timer1 stops.
        Assert.AreEqual(255, Campo(gadget, "opacita"))
        Dim disegnata As Bitmap = DirectCast(Campo(gadget, "bitmap"), Bitmap)
        ' The drawn bitmap is the resource recoloured by 40 of the 255 hue steps; only its
        ' top-left pixel is compared.
        Assert.AreEqual(HBS.HSBColor.ShiftHue(Programma.Resources.gadget.GetPixel(0, 0), 40).ToArgb(), disegnata.GetPixel(0, 0).ToArgb())
        ' With default settings, the first start saves a position 300 pixels left of the working
        ' area's right edge and 300 down. For example, a 1920-wide area gives PositionX 1620.
        Assert.AreEqual({Screen.PrimaryScreen.WorkingArea.Width - 300, 300}, {Programma.Settings.PositionX, Programma.Settings.PositionY})
        Assert.AreEqual(New Point(Programma.Settings.PositionX, 300), gadget.Location)
        ' The waiting window is docked by a timer, not at once, so the test waits for it.
        Attendi(Function() controlli.sopra.Location = gadget.Location + New Size(50, 70))
        Assert.AreEqual(gadget.Location + New Size(gadget.DISTANZA_x, gadget.DISTANZA_Y), controlli.Location)
        Assert.IsTrue(controlli.sopra.Visible)

        ' A later start uses the saved position.
        Programma.Settings.PositionX = 120
        ' PositionY is still the 300 saved by the first start, so the second gadget opens at 120,
        ' 300.
        Assert.AreEqual(New Point(120, 300), AvviaGadget().Location)
    End Sub

    <Test> Public Sub Connessione_FuoriLineaMostraInConnessioneFinchéIlServerRisponde()
        ' Nothing listens on PortaChiusa (PortaLibera stops its listener), so every request
        ' through this proxy fails.
        Server.Proxy(Server.PortaChiusa)
        Dim controlli As Form2 = AvviaGadget().FormControlli
        ' The re-check timer is switched on once the first check has failed.
        Attendi(Function() controlli.TimerRicontrollaConnessione.Enabled)
        Assert.AreEqual("In connessione..", controlli.sopra.LabelAttesa.Text)
        Assert.IsFalse(Connesso(controlli))

        ' The checker's next round finds the server; the 3 s re-poll then loads the previews.
        Server.Proxy(Server.PortaAggiornato)
        ' Running one check on a background thread avoids waiting up to 30 s for the next round.
        ' It also leaves this thread free to pump messages in Attendi.
        Dim controllo As New Threading.Thread(AddressOf controlli.ControllaSeComputerEConnesso) With {.IsBackground = True}
        controllo.Start()
        ' MotoreBrowser records each Go call, so a first address means the previews were
        ' requested.
        Attendi(Function() Motore.Indirizzi.Count > 0)
        Assert.IsTrue(Connesso(controlli))
        Assert.IsFalse(controlli.TimerRicontrollaConnessione.Enabled)
        Assert.AreEqual("Caricamento in corso..", controlli.sopra.LabelAttesa.Text)
    End Sub

    <Test> Public Sub Anteprime_DopoTreSecondiEDalMenuPoiLaPaginaGadgetSiMostra()
        Dim controlli As Form2 = AvviaGadgetInLinea().FormControlli
        ' An interval of 600000 ms (10 minutes) shows that the 3 s first refresh has already run.
        Assert.AreEqual(600000, controlli.TimerAggiornamentoAnteprime.Interval)
        Dim prima As Integer = Motore.Indirizzi.Count
        Assert.Greater(prima, 0)
        ' The click navigates at once, adding exactly one address.
        controlli.MenuItem6.PerformClick()
        Assert.AreEqual(prima + 1, Motore.Indirizzi.Count)
        Dim pagina As New Uri(Motore.Indirizzi.Last())
        ' The defaults give numero=10, velocita=0 and classifica=generale, so the server lists up
        ' to 10 sites at scrollamount 0 + 1 = 1. Only the prefix is checked because the value
        ' after t= changes.
        StringAssert.StartsWith("http://www.zalrovia.example/gadget/gadget_query.aspx?numero=10&velocita=0&classifica=generale&t=", pagina.OriginalString)

        ' No real engine raises DocumentCompleted, so the test raises it with the page's address.
        Chiama(controlli, GetType(Form2), "WebBrowser1_DocumentCompleted", controlli.WebBrowser1, New WebBrowserDocumentCompletedEventArgs(pagina))
        Assert.AreEqual(32, controlli.WebBrowser1.Top)
        Attendi(Function() Not controlli.Timer1.Enabled)
        ' When the fade ends, the controls window is fully opaque and the waiting window fully
        ' transparent.
        Assert.AreEqual(1, controlli.Opacity)
        Assert.AreEqual(0, controlli.sopra.Opacity)
    End Sub

    <Test> Public Sub LinkDettagli_AnnullatoDentroApertoFuoriEClickRiportato()
        Dim controlli As Form2 = AvviaGadgetInLinea().FormControlli
        Dim dettagli As New WebBrowserNavigatingEventArgs(New Uri("http://www.zalrovia.example/dettagli.aspx?id=3"), "")
        ' The server prints the click before it answers. Because the text is already captured when
        ' the call returns, the gadget sends the report within the handler.
        Dim ricevuti As String = ClickRicevuti(Sub() Chiama(controlli, GetType(Form2), "WebBrowser1_Navigating", controlli.WebBrowser1, dettagli))
        Assert.IsTrue(dettagli.Cancel)
        Assert.AreEqual("click: c=" & controlli.OttieniComp(), ricevuti.Trim())

        ' A preview-page address is not cancelled, so it loads in the embedded browser.
        Dim altra As New WebBrowserNavigatingEventArgs(New Uri("http://www.zalrovia.example/gadget/gadget_query.aspx?numero=10"), "")
        Chiama(controlli, GetType(Form2), "WebBrowser1_Navigating", controlli.WebBrowser1, altra)
        Assert.IsFalse(altra.Cancel)
    End Sub

    <Test> Public Sub BottoniDelGadget_ApronoLaPaginaERiportanoIlClick()
        Dim gadget As Form1 = AvviaGadgetInLinea()
        Dim ricevuti As String = ClickRicevuti(
            Sub()
                For Each bottone As PictureBox In {gadget.Link1, gadget.Link2, gadget.Link3}
                    Premi(bottone, MouseButtons.Left, 5, 5, "OnMouseDown")
                Next
                ' A right press sends no report, so three reports come from the three left
                ' presses.
                Premi(gadget.Link1, MouseButtons.Right, 5, 5, "OnMouseDown")
            End Sub)
        Assert.AreEqual(3, Regex.Matches(ricevuti, "click: c=" & gadget.FormControlli.OttieniComp()).Count)
    End Sub

    <Test> Public Sub Opzioni_ValoriSalvatiColoreCheRitingeEOkCheNasconde()
        ' The hue is stored on the 0-255 scale, and the slider shows a different number: 51 shows
        ' as 54, and 100 saves as 168.
        Programma.Settings.Hue = 51
        Programma.Settings.OpzioniClassifiche = 4
        Dim gadget As Form1 = AvviaGadget()
        Premi(gadget.Link4, MouseButtons.Left, 5, 5, "OnMouseDown")
        ' The options window lives in Form2's private field op.
        Dim op As Opzioni = DirectCast(Campo(gadget.FormControlli, "op"), Opzioni)
        Assert.IsTrue(op.Visible)
        Assert.AreEqual(54, op.TrackBar1.Value)
        Assert.AreEqual(4, op.ComboClassifiche.SelectedIndex)
        StringAssert.IsMatch("^ZalroVia Gadget \d+\.\d+$", op.LabelVersione.Text)

        op.TrackBar1.Value = 100
        ' Setting Value does not raise Scroll, so OnScroll is invoked directly to save and
        ' repaint.
        Chiama(op.TrackBar1, GetType(TrackBar), "OnScroll", EventArgs.Empty)
        Assert.AreEqual(168, Programma.Settings.Hue)
        Dim disegnata As Bitmap = DirectCast(Campo(gadget, "bitmap"), Bitmap)
        Assert.AreEqual(HBS.HSBColor.ShiftHue(Programma.Resources.gadget.GetPixel(0, 0), 168).ToArgb(), disegnata.GetPixel(0, 0).ToArgb())

        ' The fan-page picture, with no browser here to open its page, leaves the options open.
        Chiama(op.PictureBox2, GetType(Control), "OnClick", EventArgs.Empty)
        Assert.IsTrue(op.Visible)

        ' Button2 only hides the window; it is not disposed, so the same instance can be shown
        ' again.
        op.Button2.PerformClick()
        Assert.IsFalse(op.Visible)
        Assert.IsFalse(op.IsDisposed)
    End Sub

    <Test> Public Sub ControlloManuale_AggiornatoNuovaVersioneEServerAssente()
        Dim controlli As Form2 = AvviaGadgetInLinea().FormControlli
        ' Messaggi answers each message box with OK and keeps its text.
        Using messaggi As New Messaggi
            controlli.MenuItem3.PerformClick()
            ' With the server offering 1.0, the gadget is up to date: one message appears and no
            ' Download window opens.
            Assert.IsFalse(Application.OpenForms.OfType(Of Download).Any())
            Server.Proxy(Server.PortaNuovaVersione)
            controlli.MenuItem3.PerformClick()
            Assert.IsTrue(Application.OpenForms.OfType(Of Download).Single().Visible)
            Server.Proxy(Server.PortaChiusa)
            controlli.MenuItem3.PerformClick()
            ' There are two texts for three clicks because the newer-version case opens the
            ' Download window instead of a message box.
            Assert.AreEqual({"Non è attualmente disponibile una versione di GarreFen più aggiornata.",
                             "Non è stato possibile verificare la presenza di aggiornamenti:" & vbCrLf & "verificare nuovamente più tardi."}, messaggi.Testi)
        End Using
    End Sub

    <Test> Public Sub Download_NoteScaricamentoConAvanzamentoPoiInstalla()
        ' With no server, the window still opens, and the failed download is not shown as done.
        Server.Proxy(Server.PortaChiusa)
        ' Even with no server, the window opens and shows a failure text in place of the notes.
        Dim fallito As New Download
        fallito.Show()
        StringAssert.StartsWith("Non è stato possibile scaricare le note", fallito.Note.Text)
        fallito.BScarica.PerformClick()
        ' The download runs without blocking, so the test waits until the label leaves its
        ' in-progress text.
        Attendi(Function() fallito.LScaricamento.Text <> "Scaricamento in corso...")
        StringAssert.StartsWith("Scaricamento non riuscito.", fallito.LScaricamento.Text)
        ' After a failure the download button stays visible, so the user can try again.
        Assert.IsTrue(fallito.BScarica.Visible, "'Installa adesso' stays hidden")
        Server.Proxy(Server.PortaAggiornato)

        Dim finestra As New Download
        finestra.Show()
        StringAssert.StartsWith("Novità della versione:", finestra.Note.Text)
        finestra.BScarica.PerformClick()
        Attendi(Function() Not finestra.BScarica.Visible)
        Assert.AreEqual(100, finestra.Progress.Value)
        StringAssert.StartsWith("Scaricamento Completato.", finestra.LScaricamento.Text)
        ' The server runs in this process and reads files from the same folder as this assembly,
        ' so this is the file it served. The copy saved in the temp folder must match it byte for
        ' byte.
        Dim servito As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Banco).Assembly.Location), "GarreFenSetup.exe")
        CollectionAssert.AreEqual(IO.File.ReadAllBytes(servito), IO.File.ReadAllBytes(IO.Path.Combine(IO.Path.GetTempPath(), "GarreFenSetup.exe")))

        Using messaggi As New Messaggi
            finestra.BInstalla.PerformClick()
            StringAssert.StartsWith("Verrà eseguito adesso l'aggiornamento.", messaggi.Testi.Single())
        End Using
        ' The install click shows its message, starts the downloaded setup and disposes the
        ' window.
        Assert.IsTrue(finestra.IsDisposed, "the setup started and the window closed")
    End Sub

    <Test> Public Sub Informazioni_NomeVersioneESiRiapreDopoLaChiusura()
        Dim controlli As Form2 = AvviaGadget().FormControlli
        ' The about box is one instance kept in a private field of Form2 and reused on every
        ' click.
        Dim informazioni As AboutBox = DirectCast(Campo(controlli, "FormAboutBox"), AboutBox)
        controlli.MenuItem4.PerformClick()
        Assert.IsTrue(informazioni.Visible)
        Assert.AreEqual({"GarreFen", "Versione 1.0.0.0"}, {informazioni.LabelProductName.Text, informazioni.LabelVersion.Text})
        informazioni.OKButton.PerformClick()
        Assert.IsFalse(informazioni.Visible)
        controlli.MenuItem4.PerformClick()
        Assert.IsTrue(informazioni.Visible)
    End Sub

    <Test> Public Sub Trascinamento_MuoveLeTreFinestreESalva_IlDestroApreIlMenuConLeIcone()
        Dim gadget As Form1 = AvviaGadget()
        Dim controlli As Form2 = gadget.FormControlli
        Attendi(Function() controlli.sopra.Location = gadget.Location + New Size(50, 70))
        Dim prima As Point() = {gadget.Location, controlli.Location, controlli.sopra.Location}
        ' Pressing at (10, 10) and moving to (40, 30) drags by (30, 20). All three windows move by
        ' that offset, and the new position is saved.
        Premi(gadget, MouseButtons.Left, 10, 10, "OnMouseDown")
        Premi(gadget, MouseButtons.None, 40, 30, "OnMouseMove")
        ' The window has followed the mouse, so the button comes up at the same point of it.
        Premi(gadget, MouseButtons.Left, 10, 10, "OnMouseUp")
        Dim spostamento As New Size(30, 20)
        Assert.AreEqual(prima.Select(Function(p) p + spostamento), {gadget.Location, controlli.Location, controlli.sopra.Location})
        Assert.AreEqual(gadget.Location, New Point(Programma.Settings.PositionX, Programma.Settings.PositionY))

        ' Items with images are owner-drawn, so a DrawItem handler sees each item that gets
        ' painted. Distinct removes repaints of the same item.
        Dim disegnate As New List(Of String)
        For Each voce As MenuItem In controlli.ContextMenuStrip1.MenuItems
            AddHandler voce.DrawItem, Sub(s, e) disegnate.Add(DirectCast(s, MenuItem).Text)
        Next
        ' Without this, the menu opened by the right click would stay open and the test could not
        ' go on.
        AddHandler controlli.ContextMenuStrip1.Popup, Sub() ChiudiMenu(controlli)
        Premi(controlli, MouseButtons.Right, 20, 20, "OnMouseUp")
        CollectionAssert.AreEquivalent({"Opzioni", "Aggiorna Anteprime Adesso", "Controlla Aggiornamenti", "Informazioni", "Chiudi il Gadget"}, disegnate.Distinct())
    End Sub

    ''' <summary>Half a second after the menu opens, dismisses it as a click elsewhere would.</summary>
    Private Shared Sub ChiudiMenu(ByVal controlli As Form2)
        Dim attesa As New Threading.Thread(
            Sub()
                Threading.Thread.Sleep(500)
                controlli.BeginInvoke(
                    Sub()
                        ' Tracker is a non-public member of Mono's Menu. Its Deactivate closes the
                        ' menu that is open, and it runs on the UI thread through BeginInvoke.
                        Dim tracciatore As Object = GetType(Menu).GetProperty("Tracker", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(controlli.ContextMenuStrip1)
                        tracciatore.GetType().GetMethod("Deactivate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(tracciatore, Nothing)
                    End Sub)
            End Sub)
        attesa.IsBackground = True
        attesa.Start()
    End Sub

    <Test> Public Sub Chiudi_TerminaIlProgramma()
        ' The program runs in its own process, so ending the process does not end the test run.
        Using programma As Process = Process.Start(New ProcessStartInfo("mono", """" & GetType(Chiusura).Assembly.Location & """") With {.UseShellExecute = False})
            Assert.IsTrue(programma.WaitForExit(60000), "still running after 60 s")
            ' Chiusura sets exit code 1 before the click, so 0 shows that the close item ended the
            ' process itself.
            Assert.AreEqual(0, programma.ExitCode)
        End Using
    End Sub

    <Test> Public Sub RipresaDopoLaSospensione_PosizioneSalvataEControlliRiallineati()
        Dim gadget As Form1 = AvviaGadget()
        Programma.Settings.PositionX = 200
        Programma.Settings.PositionY = 150
        gadget.Location = New Point(0, 0)
        ' 536 is WM_POWERBROADCAST. Form1's WndProc answers it by moving back to the saved
        ' position, overriding the 0, 0 set just before.
        Chiama(gadget, GetType(Form1), "WndProc", Message.Create(gadget.Handle, 536, IntPtr.Zero, IntPtr.Zero))
        Assert.AreEqual(New Point(200, 150), gadget.Location)
        ' The controls window follows, keeping its offset of DISTANZA_x, DISTANZA_Y from the
        ' gadget.
        Assert.AreEqual(New Point(200 + gadget.DISTANZA_x, 150 + gadget.DISTANZA_Y), gadget.FormControlli.Location)
    End Sub

End Class
