''' <summary>
''' Options window that saves each user choice to application settings and pushes changes back to
''' the owning form held in FormOrigine. Inizializzato must be called once after construction to
''' fill the combo boxes, the link list and the search text from saved settings. After that, the
''' change handlers write the new index or value to My.Settings and save it; preview-related choices
''' also ask FormOrigine.FormControlli to refresh previews. The track bar drives a hue value through
''' FormOrigine.SetBitmap, and the search box schedules a delayed refresh through a timer. Closing
''' only hides the window, so the same instance and its filled lists are reused.
''' </summary>
Public Class Opzioni

    ''' <summary>
    ''' Owning form that the scroll, timer and settings handlers call into; it has to be assigned
    ''' before the window is used, or those calls throw NullReferenceException.
    ''' </summary>
    Public FormOrigine As Form1
    ''' <summary>
    ''' Offset subtracted from the track bar value before scaling, so the track bar at this position
    ''' yields a hue of 0 and positions below it yield negative values.
    ''' </summary>
    Public ColoreIniziale As Integer = 34

    'Inizializza
    Public linkClassifiche As New List(Of String)
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormOrigine.SetBitmap(CInt((TrackBar1.Value - ColoreIniziale) / TrackBar1.Maximum * 255))
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' The subtraction and division are done in Double and the result is rounded on assignment
        ' to Integer with banker's rounding; for example, with Maximum 200 and Value 134, (134 -
        ' 34) / 200 * 255 = 127.5, stored as 128.
        Dim colore As Integer = (((TrackBar1.Value - ColoreIniziale) / TrackBar1.Maximum) * 255)
        FormOrigine.SetBitmap(colore)
        ' The hue is stored and saved on every scroll step, so the last position survives a
        ' restart even if the window is never closed.
        My.Settings.Hue = colore
        My.Settings.Save()
    End Sub

    Private Sub Opzioni_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the form instance, its filled combo boxes and linkClassifiche
        ' alive, so Inizializzato does not need to run again; Button2's Close also lands here and
        ' only hides the window.
        Me.Hide()
        e.Cancel = True
    End Sub

    Public Sub Inizializzato()
        TextRicerca.Text = My.Settings.TestoRicerca

        ' Items are appended and never cleared, so a second call would duplicate every list entry
        ' and linkClassifiche. Each combo must be filled before its SelectedIndex is restored
        ' below, otherwise the saved index is out of range and the assignment throws.
        ComboClassifiche.Items.Add("Apri la pagina di accesso a tutte le Classifiche")
        ComboClassifiche.Items.Add("Apri la Classifica TOP 100 Generale")
        ComboClassifiche.Items.Add("Apri la Classifica Animali (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Blog (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Cartoni & Manga (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Computer (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Cultura (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Disegno (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Donne (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Forum (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Giochi (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Internet (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Lavoro (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Moda (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Musica (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Pagine Personali (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Portali (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Salute (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Scienza (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Scuola (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Shopping (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Sport (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Tecnologia (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Telefonia (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Turismo (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Umorismo (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Utilità (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Varie (TOP 40)")
        ComboClassifiche.Items.Add("Apri la Classifica Volontariato (TOP 40)")

        ' Index-aligned with ComboClassifiche: entry 0 is the page listing all rankings and
        ' entries 1 to 28 follow the same category order, so a selected index picks its link
        ' directly.
        linkClassifiche.Add("http://www.zalrovia.example/classifiche.aspx")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=animali")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Blog")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Cartoni")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Computer")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Cultura")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Disegno")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Donne")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Forum")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Giochi")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Internet")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Lavoro")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Moda")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Musica")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Pagine Personali")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Portali")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Salute")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Scienza")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Scuola")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Shopping")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Sport")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Tecnologia")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Telefonia")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Turismo")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Umorismo")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Utilità")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Varie")
        linkClassifiche.Add("http://www.zalrovia.example/cgi-bin/classifica.aspx?categoria=Volontariato")

        Trace.WriteLine(My.Settings.OpzioniClassifiche)
        ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, so
        ' AggiornaSettings does not run for these restores.
        ComboClassifiche.SelectedIndex = My.Settings.OpzioniClassifiche

        ComboAnteprime.Items.Add("Mostra anteprime di una classifica")
        ComboAnteprime.Items.Add("Mostra anteprime secondo le parole che seguono...")
        ComboAnteprime.Items.Add("Mostra anteprime dei Nuovi Siti")
        ' This assignment does raise SelectedIndexChanged, whose handler writes the value back and
        ' sets whether the search box or the sub-ranking combo is visible. The initial layout
        ' therefore comes from here.
        ComboAnteprime.SelectedIndex = My.Settings.OpzioniAnteprime

        ' Unlike ComboClassifiche, this list has no all-rankings entry, so the same category sits
        ' one index lower here; for example, Animali is 1 here and 2 in ComboClassifiche.
        ComboSubClassifiche.Items.Add("TOP 100 Generale")
        ComboSubClassifiche.Items.Add("Animali (TOP 40)")
        ComboSubClassifiche.Items.Add("Blog (TOP 40)")
        ComboSubClassifiche.Items.Add("Cartoni & Manga (TOP 40)")
        ComboSubClassifiche.Items.Add("Computer (TOP 40)")
        ComboSubClassifiche.Items.Add("Cultura (TOP 40)")
        ComboSubClassifiche.Items.Add("Disegno (TOP 40)")
        ComboSubClassifiche.Items.Add("Donne (TOP 40)")
        ComboSubClassifiche.Items.Add("Forum (TOP 40)")
        ComboSubClassifiche.Items.Add("Giochi (TOP 40)")
        ComboSubClassifiche.Items.Add("Internet (TOP 40)")
        ComboSubClassifiche.Items.Add("Lavoro (TOP 40)")
        ComboSubClassifiche.Items.Add("Moda (TOP 40)")
        ComboSubClassifiche.Items.Add("Musica (TOP 40)")
        ComboSubClassifiche.Items.Add("Pagine Personali (TOP 40)")
        ComboSubClassifiche.Items.Add("Portali (TOP 40)")
        ComboSubClassifiche.Items.Add("Salute (TOP 40)")
        ComboSubClassifiche.Items.Add("Scienza (TOP 40)")
        ComboSubClassifiche.Items.Add("Scuola (TOP 40)")
        ComboSubClassifiche.Items.Add("Shopping (TOP 40)")
        ComboSubClassifiche.Items.Add("Sport (TOP 40)")
        ComboSubClassifiche.Items.Add("Tecnologia (TOP 40)")
        ComboSubClassifiche.Items.Add("Telefonia (TOP 40)")
        ComboSubClassifiche.Items.Add("Turismo (TOP 40)")
        ComboSubClassifiche.Items.Add("Umorismo (TOP 40)")
        ComboSubClassifiche.Items.Add("Utilità (TOP 40)")
        ComboSubClassifiche.Items.Add("Varie (TOP 40)")
        ComboSubClassifiche.Items.Add("Volontariato (TOP 40)")
        ComboSubClassifiche.SelectedIndex = My.Settings.OpzioniSubClassifiche

        ComboElementi.Items.Add("10 siti in rotazione")
        ComboElementi.Items.Add("25 siti in rotazione")
        ComboElementi.Items.Add("50 siti in rotazione")
        ComboElementi.Items.Add("75 siti in rotazione")
        ComboElementi.SelectedIndex = My.Settings.OpzioniAnteprimeMostra

        ComboVelocita.Items.Add("Lenta")
        ComboVelocita.Items.Add("Media")
        ComboVelocita.Items.Add("Veloce")
        ComboVelocita.Items.Add("Velocissima")
        ComboVelocita.SelectedIndex = My.Settings.OpzioniAnteprimeVelocita

        ' Changing Checked from code raises CheckStateChanged when the value differs, which runs
        ' AggiornaSettings and saves the same value back.
        VerificareAggiornamenti.Checked = My.Settings.OpzioniVerificaAggiornamenti

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub ComboAnteprime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboAnteprime.SelectedIndexChanged

        ' Saved here as well as in AggiornaSettings because this handler also runs for changes
        ' made from code, such as the restore in Inizializzato.
        My.Settings.OpzioniAnteprime = ComboAnteprime.SelectedIndex
        My.Settings.Save()

        ' Index 1 (keyword mode) shows the search box and its examples, and index 0 (a single
        ' ranking) shows the sub-ranking combo. Any other index, including 2 or -1, hides both
        ' groups.
        If ComboAnteprime.SelectedIndex = 1 Then
            ClassificaLabel.Visible = False
            ComboSubClassifiche.Visible = False
            TextRicerca.Visible = True
            LabelEsempi.Visible = True
        ElseIf ComboAnteprime.SelectedIndex = 0 Then
            TextRicerca.Visible = False
            LabelEsempi.Visible = False
            ClassificaLabel.Visible = True
            ComboSubClassifiche.Visible = True
        Else
            TextRicerca.Visible = False
            LabelEsempi.Visible = False
            ClassificaLabel.Visible = False
            ComboSubClassifiche.Visible = False
        End If
    End Sub

    Private Sub Opzioni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myFileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Dim versioneCompleta As String = myFileVersionInfo.ProductMajorPart & "." & myFileVersionInfo.ProductMinorPart
        LabelVersione.Text = "ZalroVia Gadget " & versioneCompleta
    End Sub

    ''' <summary>
    ''' The text is saved on every key released. Turning the timer off and on restarts its 900 ms
    ''' countdown. Previews are refreshed only after typing pauses, and never for empty text.
    ''' </summary>
    Private Sub TextRicerca_KeyUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextRicerca.KeyUp
        My.Settings.TestoRicerca = TextRicerca.Text
        My.Settings.Save()
        If Not TextRicerca.Text = "" Then
            TimerUpdateRitardato.Enabled = False
            TimerUpdateRitardato.Enabled = True
        End If
    End Sub

    Private Sub TimerUpdateRitardato_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUpdateRitardato.Tick
        ' Disabling first makes the timer one-shot, so previews refresh once per typing pause
        ' rather than repeatedly at the timer interval.
        TimerUpdateRitardato.Enabled = False
        FormOrigine.FormControlli.UpdateAnteprime()
        ' Focus goes back to the search box so the user can keep typing after the refresh.
        TextRicerca.Focus()
    End Sub

    Public Sub AggiornaSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboElementi.SelectionChangeCommitted, ComboVelocita.SelectionChangeCommitted, ComboAnteprime.SelectionChangeCommitted, VerificareAggiornamenti.CheckStateChanged, ComboClassifiche.SelectionChangeCommitted, ComboSubClassifiche.SelectionChangeCommitted
        ' The sender's identity selects which setting to write; only one branch matches per event,
        ' so one handler can serve all six controls.
        If sender Is ComboClassifiche Then
            ' An index of -1 means no selection and is skipped, so a cleared combo never stores -1
            ' for Inizializzato to restore later.
            If Not ComboClassifiche.SelectedIndex = -1 Then
                My.Settings.OpzioniClassifiche = ComboClassifiche.SelectedIndex
            End If
        End If
        ' Choices from ComboClassifiche and the update checkbox are only stored. The preview mode,
        ' count, speed and sub-ranking choices also call UpdateAnteprime, after the setting is
        ' assigned but before it is saved.
        If sender Is ComboAnteprime Then
            If Not ComboAnteprime.SelectedIndex = -1 Then
                My.Settings.OpzioniAnteprime = ComboAnteprime.SelectedIndex
                FormOrigine.FormControlli.UpdateAnteprime()
            End If
        End If
        If sender Is ComboElementi Then
            If Not ComboElementi.SelectedIndex = -1 Then
                My.Settings.OpzioniAnteprimeMostra = ComboElementi.SelectedIndex
                FormOrigine.FormControlli.UpdateAnteprime()
            End If
        End If
        If sender Is ComboVelocita Then
            If Not ComboVelocita.SelectedIndex = -1 Then
                My.Settings.OpzioniAnteprimeVelocita = ComboVelocita.SelectedIndex
                FormOrigine.FormControlli.UpdateAnteprime()
            End If
        End If
        If sender Is ComboSubClassifiche Then
            If Not ComboSubClassifiche.SelectedIndex = -1 Then
                My.Settings.OpzioniSubClassifiche = ComboSubClassifiche.SelectedIndex
                FormOrigine.FormControlli.UpdateAnteprime()
            End If
        End If
        If sender Is VerificareAggiornamenti Then
            My.Settings.OpzioniVerificaAggiornamenti = VerificareAggiornamenti.Checked
        End If
        ' One Save covers whichever branch ran, and it also runs when the sender matches none of
        ' them.
        My.Settings.Save()

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' Opens a fixed web address with the shell's default handler. Any failure, such as no
        ' registered browser, is swallowed so the click never raises an error.
        Try
            System.Diagnostics.Process.Start(" http://www.facebook.com/home.php?#/pages/ZalroVia/100000000000?ref=ts")
        Catch
        End Try
    End Sub
End Class
