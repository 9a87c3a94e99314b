''' <summary>The rules that the jobs rest on, and their branches and error paths.</summary>
Public Class Regole
    Inherits Banco

    ''' <summary>
    ''' ShiftHue works on a 0 to 255 hue scale, where 255 steps make a full turn; a shift moves the
    ''' hue only, keeping alpha, saturation, brightness and greys unchanged.
    ''' </summary>
    <Test> Public Sub ShiftHue_GiraNeiDueSensiETieneAlfaSaturazioneLuminositàEGrigi()
        Dim colore As Color = Color.FromArgb(200, 40, 110, 190)
        Assert.AreEqual(colore.ToArgb(), HBS.HSBColor.ShiftHue(colore, 0).ToArgb())
        Assert.AreEqual(colore.ToArgb(), HBS.HSBColor.ShiftHue(colore, 255).ToArgb())
        ' 168 and -87 differ by exactly 255, so a negative shift wraps around the scale to the
        ' same hue as the matching positive one.
        Assert.AreEqual(HBS.HSBColor.ShiftHue(colore, 168).ToArgb(), HBS.HSBColor.ShiftHue(colore, -87).ToArgb())
        ' 85 is a third of the 255-step turn, which carries pure red onto pure green.
        Assert.AreEqual(Color.FromArgb(255, 0, 255, 0).ToArgb(), HBS.HSBColor.ShiftHue(Color.Red, 85).ToArgb())
        Dim spostato As Color = HBS.HSBColor.ShiftHue(colore, 60)
        Assert.AreNotEqual(colore.ToArgb(), spostato.ToArgb())
        ' Alpha stays 200, and the largest and smallest channels stay 190 and 40, so brightness
        ' and saturation are kept while only which channel holds which value changes.
        Assert.AreEqual({200, 190, 40}, {spostato.A, Math.Max(spostato.R, Math.Max(spostato.G, spostato.B)), Math.Min(spostato.R, Math.Min(spostato.G, spostato.B))})
        ' A grey has equal channels and so no hue, which leaves any shift without effect.
        Assert.AreEqual(Color.FromArgb(90, 90, 90).ToArgb(), HBS.HSBColor.ShiftHue(Color.FromArgb(90, 90, 90), 100).ToArgb())
    End Sub

    <Test> Public Sub ShiftaHueBitmap_TintaAssolutaColoreTrasparenzaDalPixel100ETrasparentiIntatti()
        Dim rosso As Color = Color.FromArgb(255, 200, 60, 60)
        Using gadget As New Form1, altro As New Form1
            Dim immagine As New Bitmap(120, 120, Imaging.PixelFormat.Format32bppArgb)
            immagine.SetPixel(100, 100, rosso)
            ' The source image sits in a private field, so it is set through reflection; only
            ' pixel 100,100 is opaque and every other pixel is ARGB 0.
            GetType(Form1).GetField("bitmapOriginale", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(gadget, immagine)
            gadget.ShiftaHueBitmap(40)
            ' The second call with 40 still gives a single shift of 40, not 80, so each call works
            ' from bitmapOriginale rather than from the previous result.
            Dim risultato As Bitmap = gadget.ShiftaHueBitmap(40)
            Assert.AreEqual(HBS.HSBColor.ShiftHue(rosso, 40).ToArgb(), risultato.GetPixel(100, 100).ToArgb())
            ' The transparency colour is read back from pixel 100,100 of the shifted image, not of
            ' the original.
            Assert.AreEqual(risultato.GetPixel(100, 100).ToArgb(), gadget.coloreTrasparenza.ToArgb())
            ' Fully transparent pixels come out as ARGB 0, untouched by the shift.
            Assert.AreEqual(0, risultato.GetPixel(0, 0).ToArgb())

            ' A transparent pixel 100,100 leaves coloreTrasparenza as it was.
            GetType(Form1).GetField("bitmapOriginale", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(altro, New Bitmap(120, 120, Imaging.PixelFormat.Format32bppArgb))
            altro.ShiftaHueBitmap(40)
            Assert.AreEqual(Color.Black, altro.coloreTrasparenza)
        End Using
    End Sub

    <Test> Public Sub OttieniComp_TreCifrePerCarattereEDecodificaCompLoInverte()
        ' Never shown: its designer-enabled timers stop when it is disposed.
        Using controlli As New Form2
            Dim computer As New Devices.ComputerInfo
            ' The expected plain text is built the same way the code is checked against:
            ' backslashes in the user name become "|", followed by the OS name and the total
            ' physical memory.
            Dim frase As String = New ApplicationServices.User().Name.Replace("\", "|") & " | " & computer.OSFullName & " | " & computer.TotalPhysicalMemory
            Dim codice As String = controlli.OttieniComp()
            ' Each character of the text becomes exactly three digits.
            Assert.AreEqual(frase.Length * 3, codice.Length)
            Assert.AreEqual(frase, controlli.DecodificaComp(codice))
            ' Each three-digit group decodes to one character, independently of the others.
            Assert.AreEqual("A|", controlli.DecodificaComp("052111"))
            Assert.AreEqual("", controlli.DecodificaComp("114"), "codes of 127 or more are dropped")
        End Using
    End Sub

    <Test> Public Sub UpdateAnteprime_IndirizzoDiOgniModo()
        ' Display index 2 appears as numero=50 and speed index 3 as velocita=3 in every address
        ' below; sub-ranking 3 gives classifica=Cartoni.
        Programma.Settings.OpzioniAnteprimeMostra = 2
        Programma.Settings.OpzioniAnteprimeVelocita = 3
        Programma.Settings.OpzioniSubClassifiche = 3
        Dim controlli As Form2 = AvviaGadgetInLinea().FormControlli
        Dim prima As Integer = Motore.Indirizzi.Count
        ' This first call runs in the mode already saved, which produces the classifica address
        ' checked as the first entry below.
        controlli.UpdateAnteprime()
        Programma.Settings.OpzioniAnteprime = 2
        ' Mode 2 adds no filter, so its address goes straight from the speed to t=.
        controlli.UpdateAnteprime()
        Programma.Settings.OpzioniAnteprime = 3
        controlli.UpdateAnteprime()

        ' Mode 1 takes the words typed in the options, 900 ms after the last key.
        Programma.Settings.OpzioniAnteprime = 1
        ' The options window must be opened first, since the op field is only read after this
        ' click.
        controlli.CliccatoOpzioni_Click()
        Dim op As Opzioni = DirectCast(Campo(controlli, "op"), Opzioni)
        op.TextRicerca.Text = "calcio"
        Chiama(op.TextRicerca, GetType(Control), "OnKeyUp", New KeyEventArgs(Keys.O))
        ' The typed text is saved on the key press itself, while the request only follows after
        ' the delay, hence the wait.
        Assert.AreEqual("calcio", Programma.Settings.TestoRicerca)
        Attendi(Function() Motore.Indirizzi.Count = prima + 3)

        Dim inizio As String = "http://www.zalrovia.example/gadget/gadget_query.aspx?numero=50&velocita=3&"
        ' Every address, in any mode, ends with the machine code from OttieniComp and the current
        ' version.
        Dim fine As String = "&c=" & controlli.OttieniComp() & "&versione=" & CStr(Campo(controlli, "AttualeVersione"))
        Dim indirizzi As List(Of String) = Motore.Indirizzi.Skip(prima).ToList()
        StringAssert.StartsWith(inizio & "classifica=Cartoni&t=", indirizzi(0))
        StringAssert.StartsWith(inizio & "t=", indirizzi(1))
        StringAssert.StartsWith(inizio & "ricerca=calcio&t=", indirizzi(2))
        Assert.IsTrue(indirizzi.All(Function(indirizzo) indirizzo.EndsWith(fine)))
    End Sub

    <Test> Public Sub Classifiche_ComboLinkESottoclassificheAppaiatiPerIndice()
        Dim controlli As Form2 = AvviaGadget().FormControlli
        Dim op As Opzioni = DirectCast(Campo(controlli, "op"), Opzioni)
        ' ComboClassifiche and its link list carry two leading entries, the overview page and the
        ' general ranking, while the sub-ranking combo and categoria carry one, "Generale"; this
        ' is why the loop pairs category i with entry i + 1.
        Assert.AreEqual({29, 29, 28, 28}, {op.ComboClassifiche.Items.Count, op.linkClassifiche.Count, op.ComboSubClassifiche.Items.Count, controlli.categoria.Count})
        StringAssert.EndsWith("/classifiche.aspx", op.linkClassifiche(0))
        StringAssert.EndsWith("/classifica.aspx", op.linkClassifiche(1))
        StringAssert.Contains("Generale", op.ComboSubClassifiche.Items(0).ToString())
        For i As Integer = 1 To 27
            Dim nome As String = controlli.categoria(i)
            StringAssert.StartsWith(nome.ToLower(), op.ComboSubClassifiche.Items(i).ToString().ToLower())
            StringAssert.StartsWith("apri la classifica " & nome.ToLower(), op.ComboClassifiche.Items(i + 1).ToString().ToLower())
            StringAssert.EndsWith("?categoria=" & nome, op.linkClassifiche(i + 1))
        Next
    End Sub

    <Test> Public Sub ComboAnteprime_MostraSoloIControlliDelModo()
        Dim controlli As Form2 = AvviaGadget().FormControlli
        controlli.CliccatoOpzioni_Click()
        Dim op As Opzioni = DirectCast(Campo(controlli, "op"), Opzioni)
        For Each modo As Integer In {1, 2, 0}
            op.ComboAnteprime.SelectedIndex = modo
            Assert.AreEqual(modo, Programma.Settings.OpzioniAnteprime)
            ' Mode 0 shows only the ranking controls, mode 1 only the search controls, and mode 2
            ' hides all four.
            Assert.AreEqual({modo = 0, modo = 0, modo = 1, modo = 1}, {op.ClassificaLabel.Visible, op.ComboSubClassifiche.Visible, op.TextRicerca.Visible, op.LabelEsempi.Visible}, "mode " & modo)
        Next
    End Sub

    <Test> Public Sub AggiornaSettings_SalvaOgniSceltaEAggiornaLeAnteprimeTranneIlBottoneClassifiche()
        Dim controlli As Form2 = AvviaGadgetInLinea().FormControlli
        controlli.CliccatoOpzioni_Click()
        Dim op As Opzioni = DirectCast(Campo(controlli, "op"), Opzioni)
        Dim prima As Integer = Motore.Indirizzi.Count
        ' Choosing in the ranking combo is saved but sends no new address, unlike the four combos
        ' after it.
        Scegli(op.ComboClassifiche, 5)
        Assert.AreEqual(prima, Motore.Indirizzi.Count)
        Scegli(op.ComboElementi, 3)
        Scegli(op.ComboVelocita, 2)
        Scegli(op.ComboSubClassifiche, 4)
        Scegli(op.ComboAnteprime, 2)
        ' Each of the other four choices triggers one refresh, so four addresses are added.
        Assert.AreEqual(prima + 4, Motore.Indirizzi.Count)
        ' Display index 3 gives numero=75, and mode 2 leaves out any filter.
        StringAssert.Contains("numero=75&velocita=2&t=", Motore.Indirizzi.Last())
        Clicca(op.VerificareAggiornamenti)

        ' Reloading from storage shows that the choices were saved, not only kept in memory.
        Programma.Settings.Reload()
        With Programma.Settings
            Assert.AreEqual({5, 3, 2, 4, 2}, {.OpzioniClassifiche, .OpzioniAnteprimeMostra, .OpzioniAnteprimeVelocita, .OpzioniSubClassifiche, .OpzioniAnteprime})
            Assert.IsTrue(.OpzioniVerificaAggiornamenti)
        End With

        ' No selection leaves the saved choice alone.
        Scegli(op.ComboVelocita, -1)
        Assert.AreEqual(2, Programma.Settings.OpzioniAnteprimeVelocita)
    End Sub

    <Test> Public Sub ControlloAutomatico_TaceSeAggiornatoChiedeSeNuovoETaceSeSpentoNelleOpzioni()
        Programma.Settings.OpzioniVerificaAggiornamenti = True
        Dim controlli As Form2 = AvviaGadgetInLinea().FormControlli
        Dim scatta As Action = Sub() Chiama(controlli, GetType(Form2), "TimerControlloAggiornamenti_Tick", controlli, EventArgs.Empty)
        Using messaggi As New Messaggi(DialogResult.No)
            scatta()
            ' After a check with no news, the timer is set to run again one day later, 86,400,000
            ' ms.
            Assert.AreEqual(24 * 60 * 60 * 1000, controlli.TimerControlloAggiornamenti.Interval)
            Assert.IsEmpty(messaggi.Testi)
            ' From here on, the server reports a newer version.
            Server.Proxy(Server.PortaNuovaVersione)
            scatta()
            ' A newer version gives two messages, the offer and a reminder about the options;
            ' answering No opens no download window.
            Assert.AreEqual(2, messaggi.Testi.Count)
            StringAssert.StartsWith("E' disponibile una nuova versione di GarreFen.", messaggi.Testi(0))
            StringAssert.StartsWith("Ricorda che puoi modificare le impostazioni", messaggi.Testi(1))
            Assert.IsFalse(Application.OpenForms.OfType(Of Download).Any())

            controlli.CliccatoOpzioni_Click()
            ' The checkbox starts checked, so the click turns the automatic check off, and the
            ' next tick adds no message.
            Clicca(DirectCast(Campo(controlli, "op"), Opzioni).VerificareAggiornamenti)
            scatta()
            Assert.AreEqual(2, messaggi.Testi.Count)
        End Using
        ' The server still reports the newer version, so with the check switched back on,
        ' answering Yes shows the download window.
        Programma.Settings.OpzioniVerificaAggiornamenti = True
        Using messaggi As New Messaggi(DialogResult.Yes)
            scatta()
            Assert.IsTrue(Application.OpenForms.OfType(Of Download).Single().Visible)
        End Using
    End Sub

End Class
