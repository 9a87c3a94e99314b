Option Strict On

Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging


Public Class Form1

    Dim opacita As Integer ' uso per il fade in 
    Private bitmap As Bitmap
    Private bitmapOriginale As Bitmap
    Public FormControlli As Form2 ' Form2 è la form che contiene i controlli grafici

    Public DISTANZA_x As Integer = 21 ' punto del form in cui verranno agganciati i controlli
    Public DISTANZA_Y As Integer = 5

    Public coloreTrasparenza As Drawing.Color = Color.Black
    ''' <summary>
    ''' Cache of the unshifted colours, indexed 0 to 500 in each direction. bitmapOriginale must be
    ''' at most 501 by 501 pixels.
    ''' </summary>
    Dim Originale(500, 500) As Color
    Dim OriginaleScansionata As Boolean

    ' fade-in effect 
    Public Sub SetBitmap(ByVal bitmap As Bitmap)
        SetBitmap(bitmap, 255)
    End Sub

    Public Sub SetBitmap(ByVal hueShift As Integer)
        bitmap = ShiftaHueBitmap(hueShift)
        SetBitmap(bitmap, 255)
    End Sub


    Public Sub SetBitmap(ByVal bitmap As Bitmap, ByVal opacity As Byte) ' level of transparency (0 is transparent and 255 is opaque)
        ' Per-pixel alpha (AC_SRC_ALPHA with ULW_ALPHA) needs an alpha channel.
        ' SetPerPixelBitmapFilename catches this ApplicationException separately from load errors.
        If bitmap.PixelFormat <> PixelFormat.Format32bppArgb Then Throw New ApplicationException("The bitmap must be 32ppp with alpha-channel.")

        Dim screenDC As IntPtr = Win32.GetDC(IntPtr.Zero)
        Dim memDC As IntPtr = Win32.CreateCompatibleDC(screenDC)
        Dim hBitmap As IntPtr = IntPtr.Zero
        Dim oldBitmap As IntPtr = IntPtr.Zero

        Try
            hBitmap = bitmap.GetHbitmap(Color.FromArgb(0))
            oldBitmap = Win32.SelectObject(memDC, hBitmap)

            Dim size As New Win32.Size(bitmap.Width, bitmap.Height)
            Dim pointSource As New Win32.Point(0, 0)
            Dim topPos As New Win32.Point(Left, Top)
            Dim blend As New Win32.BLENDFUNCTION
            blend.BlendOp = Win32.AC_SRC_OVER
            blend.BlendFlags = 0
            blend.SourceConstantAlpha = opacity
            blend.AlphaFormat = Win32.AC_SRC_ALPHA

            Win32.UpdateLayeredWindow(Handle, screenDC, topPos, size, memDC, pointSource, 0, blend, Win32.ULW_ALPHA)
        Finally
            Win32.ReleaseDC(IntPtr.Zero, screenDC)
            If hBitmap <> IntPtr.Zero Then
                ' The original object goes back into the memory DC before hBitmap is deleted,
                ' because a GDI bitmap still selected into a DC cannot be deleted.
                Win32.SelectObject(memDC, oldBitmap)
                Win32.DeleteObject(hBitmap)
            End If
            Win32.DeleteDC(memDC)
        End Try

        ' Keeps this form reachable until UpdateLayeredWindow, which was passed its Handle, has
        ' returned.
        GC.KeepAlive(Me) ' don't ask
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' UpdateLayeredWindow only works on a window created with WS_EX_LAYERED, so every
            ' SetBitmap call depends on this style.
            cp.ExStyle = cp.ExStyle Or Win32.WS_EX_LAYERED
            Return cp
        End Get
    End Property

    Public Function ShiftaHueBitmap(ByRef val As Integer) As Bitmap

        Dim bmOriginal As Bitmap = bitmapOriginale ' immagine sorgente
        Dim i As Integer, j As Integer
        Dim colorePixel As Color
        Dim grDest As Graphics = Graphics.FromImage(bitmapOriginale)
        Dim nuovoColore As Drawing.Color

        For i = 0 To bitmapOriginale.Width - 1
            For j = 0 To bitmapOriginale.Height - 1 ' scans the pixels      
                ' Once the cache is filled, every shift reads the first-scanned colours. A hue
                ' value is therefore absolute, not added to the previous shift, even though
                ' bmOriginal is rewritten in place.
                If OriginaleScansionata = True Then
                    'ellimina la necessita di scansionare i pixel se sono gia stati scansionati
                    'fa guadagnare tempo di cpu 
                    colorePixel = Originale(i, j)
                Else
                    '*** esegue la scansione di tutti i pixel solo una volta 
                    colorePixel = bmOriginal.GetPixel(i, j)
                    Originale(i, j) = colorePixel
                End If

                'shifta il colore dei pixen non trasparenti
                If colorePixel.A > 0 Then
                    nuovoColore = HBS.HSBColor.ShiftHue(colorePixel, val)
                    bmOriginal.SetPixel(i, j, nuovoColore)
                    ' coloreTrasparenza follows the shifted colour of pixel (100, 100). If that
                    ' pixel is transparent, it keeps its previous value, which starts as Black.
                    If i = 100 And j = 100 Then
                        coloreTrasparenza = nuovoColore
                    End If
                End If
            Next
        Next
        grDest.Dispose()
        OriginaleScansionata = True
        ' This is bitmapOriginale itself, not a copy, so callers share the object that later
        ' shifts overwrite.
        Return bmOriginal
    End Function

    'imposta il percorso del file bitmap 
    Private Sub SetPerPixelBitmapFilename(ByVal fileName As String)
        Dim b As Bitmap

        Try
            ' A file that is not a Bitmap gives Nothing here. b.Clone then throws and lands in the
            ' "Could not open image file" handler.
            b = TryCast(Bitmap.FromFile(fileName), Bitmap)
            bitmapOriginale = CType(b.Clone, Bitmap)
            b = ShiftaHueBitmap(0)
            SetBitmap(b, 255)
        Catch ex As ApplicationException
            MessageBox.Show(Me, ex.Message, "Error with bitmap.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Could not open image file.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        If (bitmap IsNot Nothing) Then bitmap.Dispose()
        bitmap = b ' assign the member variable
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Win32.SetWindowPos(MyBase.Handle, 1, 0, 0, 0, 0, 19)
        AddOwnedForm(FormControlli)

    End Sub


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The hue shift edits this bitmap's pixels, so it works on a clone of the resource.
        bitmapOriginale = CType(My.Resources.gadget.Clone, Bitmap)

        SetBitmap(My.Settings.Hue)

        ' The bitmap was just drawn opaque. Drop it to 0 so Timer1 can fade it in from invisible.
        SetBitmap(bitmap, 0)

        Win32.SetWindowPos(MyBase.Handle, 1, 0, 0, 0, 0, 1043)

        ' A PositionX of -1 means no saved position. The first run places the form 300 px left of
        ' the working-area width and 300 px down, then saves that position.
        If My.Settings.PositionX = -1 Then
            Dim workingRectangle As Rectangle = Screen.PrimaryScreen.WorkingArea
            Me.Left = workingRectangle.Width - 300 'taskbar dependant
            Me.Top = 300
            My.Settings.PositionX = Me.Left
            My.Settings.PositionY = Me.Top
            My.Settings.Save()
        Else
            Me.Left = My.Settings.PositionX
            Me.Top = My.Settings.PositionY
        End If

        Timer1.Enabled = True

    End Sub


    Private Sub Form1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        CreazioneForm2()
    End Sub


    Public Sub CreazioneForm2()
        FormControlli = New Form2
        FormControlli.FormOrigine = Me
        Me.SendToBack() ' invia overform1 nuovamente dietro gli altri form
        Win32.SendMessage(Me.Handle, 5, IntPtr.Zero, IntPtr.Zero)

        AddOwnedForm(FormControlli)
        FormControlli.SendToBack()
        Win32.SendMessage(FormControlli.Handle, 5, IntPtr.Zero, IntPtr.Zero)

        FormControlli.Show()
    End Sub


    Public Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        UpdateStyles()
    End Sub

    ' The WndProc. otteniamo l'avviso prima che cerchi di attivare
    ' e richiamiamo SetBitmap per reimmostare il form
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' After the power message, the saved position is restored, the controls window is
        ' realigned, and the bitmap is pushed again, ending fully opaque.
        If m.Msg = 536 Then ' 536 è il messaggio WM_POWERBROADCAST, inviato a tutte le form anche al ripristino dopo apertura del coperchio laptop
            Me.Left = My.Settings.PositionX
            Me.Top = My.Settings.PositionY
            FormControlli.Left = Me.Left + DISTANZA_x
            FormControlli.Top = Me.Top + DISTANZA_Y
            Me.Show()
            SetBitmap(bitmap, 254)
            SetBitmap(bitmap, 255)
        ElseIf m.Msg <> 6 Then ' 6 = WM_ACTIVATE
            MyBase.WndProc(m)
        End If
    End Sub

    ' controlli sul fade in 
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' With Interval 50 and steps of 30, opacity runs 30, 60 … 240, then 270 clamps to 255.
        ' That is 9 ticks, about 450 ms.
        opacita += 30
        If (opacita > 255) Then opacita = 255

        If (opacita = 255) Then
            Timer1.Enabled = False
        End If

        ' Called by our timer.
        SetBitmap(bitmap, CByte(opacita))
    End Sub

    'gestione dello spostamento con mouse con il drag 'n' drop sulla form 
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' Dragging over either window goes through Form2's handlers, so both windows move
        ' together.
        FormControlli.Form2_MouseDown(sender, e) ' mouse event managed by Form2, and no by this form!!!
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        FormControlli.Form2_MouseMove(sender, e)
    End Sub

    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        FormControlli.Form2_MouseUp(sender, e)
    End Sub



    Private Sub Link1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Link1.MouseDown
        If e.Button = MouseButtons.Left Then
            FormControlli.CliccatoLink1_Click()
        End If
    End Sub

    Private Sub Link2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Link2.MouseDown
        If e.Button = MouseButtons.Left Then
            FormControlli.CliccatoLink2_Click()
        End If
    End Sub

    Private Sub Link3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Link3.MouseDown
        If e.Button = MouseButtons.Left Then
            FormControlli.CliccatoLink3_Click()
        End If
    End Sub

    Private Sub Link4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Link4.MouseDown
        If e.Button = MouseButtons.Left Then
            FormControlli.CliccatoOpzioni_Click()
        End If
    End Sub

    Private Sub TimerControlloPosizioniRelative_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerControlloPosizioniRelative.Tick
        ' questo timer è l'ultimo tentativo per gestire la possibilita di rilevare tramite timer.
        ' i movimenti o la possibilita di ritornare nella corretta posizione  al ricevimento del messaggio di windows che annuncia
        ' al programma il risveglio dallo stato di sonno.
        ' questa routine normalmente non deve fare nulla,ma serve per riportare alla corretta posizione i controlli figli
        ' a seguito di operazioni anomale
        Try
            ' Docking offsets are (DISTANZA_x, DISTANZA_Y) for the controls window and (50, 70)
            ' for sopra. This timer is enabled from the designer, so it can tick before
            ' CreazioneForm2 runs. The empty Catch absorbs the resulting errors.
            If FormControlli.Left <> (Me.Left + DISTANZA_x) Then FormControlli.Left = Me.Left + DISTANZA_x
            If FormControlli.Top <> (Me.Top + DISTANZA_Y) Then FormControlli.Top = Me.Top + DISTANZA_Y
            If FormControlli.sopra.Left <> (Me.Left + 50) Then FormControlli.sopra.Left = Me.Left + 50
            If FormControlli.sopra.Top <> (Me.Top + 70) Then FormControlli.sopra.Top = Me.Top + 70
        Catch
        End Try
    End Sub



End Class ' Form1
