Public Class Download

    'Variabile contenente la destinazione di salvataggio del download
    Dim Destinazione As String = System.IO.Path.GetTempPath & "GarreFenSetup.exe"

    '******************************

    'Pulsante Scarica Versione
    Private Sub BScarica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BScarica.Click

        'Creo il Web Client
        Dim client As New System.Net.WebClient
        AddHandler client.DownloadProgressChanged, AddressOf client_DownloadProgressChanged
        AddHandler client.DownloadFileCompleted, AddressOf client_DownloadFileCompleted
        'Scarico il file
        client.DownloadFileAsync(New Uri("http://www.gadget-updates.example/gadget/GarreFenSetup.exe"), Destinazione)
        'Scrivo la label
        LScaricamento.Text = "Scaricamento in corso..."

    End Sub

    'Evento scricamento in corso
    Private Sub client_DownloadProgressChanged(ByVal sender As System.Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)

        'Calcolo la percentuale
        Dim ricevuti As Double = e.BytesReceived
        Dim totale As Double = e.TotalBytesToReceive
        Dim percentage As Double = ricevuti / totale * 100

        'Visualizzo la progress bar (solo se il server ha indicato la dimensione del file)
        If totale > 0 Then Progress.Value = CInt(Math.Truncate(percentage))

    End Sub

    'Evento fine scaricamento
    Private Sub client_DownloadFileCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        'Se lo scaricamento non è riuscito lo segnalo e lascio il pulsante 'scarica' per riprovare
        If e.Error IsNot Nothing Or e.Cancelled Then
            LScaricamento.Text = "Scaricamento non riuscito. Clicca su 'Scarica adesso' per riprovare"
            Exit Sub
        End If
        'Cambio il messaggio
        LScaricamento.Text = "Scaricamento Completato. Clicca su 'Installa adesso' per iniziare l'aggiornamento"
        'Nascondo il Pulsante 'scarica'
        BScarica.Visible = False

    End Sub

    '******************************

    'Evento Caricamento form
    Private Sub Download_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Scarico le note di rilascio e le scrivo
        Dim client As New System.Net.WebClient
        Try
            Note.Text = client.DownloadString("http://www.gadget-updates.example/gadget/note.txt")
        Catch
            Note.Text = "Non è stato possibile scaricare le note di rilascio."
        End Try
        'Tolgo la selezione
        Note.Select(0, 0)
        'Tolgo il focus
        BScarica.Focus()

    End Sub

    '******************************

    'Evento pulsante Installa Versione
    Private Sub BInstalla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BInstalla.Click

        MsgBox("Verrà eseguito adesso l'aggiornamento. Seguire le istruzioni della finestra che apparirà e consentire l'aggiornamento.", MsgBoxStyle.Information)
        System.Diagnostics.Process.Start(Destinazione)
        Me.Close()

    End Sub

End Class
