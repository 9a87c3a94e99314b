<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits FormCheNonVaSotto

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenu
        Me.OpzioniItem = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.ChiudiItem = New System.Windows.Forms.MenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAggiornamentoAnteprime = New System.Windows.Forms.Timer(Me.components)
        Me.VistaMenu1 = New wyDay.Controls.VistaMenu(Me.components)
        Me.TimerControlloAggiornamenti = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRicontrollaConnessione = New System.Windows.Forms.Timer(Me.components)
        CType(Me.VistaMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 524)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.ScrollBarsEnabled = False
        Me.WebBrowser1.Size = New System.Drawing.Size(258, 136)
        Me.WebBrowser1.TabIndex = 4
        Me.WebBrowser1.Url = New System.Uri("", System.UriKind.Relative)
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.OpzioniItem, Me.MenuItem1, Me.MenuItem6, Me.MenuItem5, Me.MenuItem3, Me.MenuItem4, Me.MenuItem2, Me.ChiudiItem})
        '
        'OpzioniItem
        '
        Me.VistaMenu1.SetImage(Me.OpzioniItem, My.Resources.Resources.Settings_small)
        Me.OpzioniItem.Index = 0
        Me.OpzioniItem.Text = "Opzioni"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'MenuItem6
        '
        Me.VistaMenu1.SetImage(Me.MenuItem6, My.Resources.Resources.Refresh_small)
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "Aggiorna Anteprime Adesso"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'MenuItem3
        '
        Me.VistaMenu1.SetImage(Me.MenuItem3, My.Resources.Resources.Download_small)
        Me.MenuItem3.Index = 4
        Me.MenuItem3.Text = "Controlla Aggiornamenti"
        '
        'MenuItem4
        '
        Me.VistaMenu1.SetImage(Me.MenuItem4, My.Resources.Resources.System__4__small)
        Me.MenuItem4.Index = 5
        Me.MenuItem4.Text = "Informazioni"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 6
        Me.MenuItem2.Text = "-"
        '
        'ChiudiItem
        '
        Me.VistaMenu1.SetImage(Me.ChiudiItem, My.Resources.Resources._89)
        Me.ChiudiItem.Index = 7
        Me.ChiudiItem.Text = "Chiudi il Gadget"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(181, 6)
        '
        'Timer2
        '
        Me.Timer2.Interval = 55
        '
        'TimerAggiornamentoAnteprime
        '
        Me.TimerAggiornamentoAnteprime.Enabled = True
        Me.TimerAggiornamentoAnteprime.Interval = 3000
        '
        'VistaMenu1
        '
        Me.VistaMenu1.ContainerControl = Me
        '
        'TimerControlloAggiornamenti
        '
        Me.TimerControlloAggiornamenti.Enabled = True
        Me.TimerControlloAggiornamenti.Interval = 10000
        '
        'TimerRicontrollaConnessione
        '
        Me.TimerRicontrollaConnessione.Interval = 3000
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(5, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(260, 150)
        Me.Controls.Add(Me.WebBrowser1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form2"
        Me.Opacity = 0.01
        Me.ShowInTaskbar = False
        Me.Text = "Form2"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(5, Byte), Integer), CType(CType(191, Byte), Integer))
        CType(Me.VistaMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents TimerAggiornamentoAnteprime As System.Windows.Forms.Timer
    Friend WithEvents VistaMenu1 As wyDay.Controls.VistaMenu
    Friend WithEvents OpzioniItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ChiudiItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents TimerControlloAggiornamenti As System.Windows.Forms.Timer
    Friend WithEvents TimerRicontrollaConnessione As System.Windows.Forms.Timer
End Class
