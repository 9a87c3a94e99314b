<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Download
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Note = New System.Windows.Forms.TextBox
        Me.BScarica = New System.Windows.Forms.Button
        Me.Progress = New System.Windows.Forms.ProgressBar
        Me.LScaricamento = New System.Windows.Forms.Label
        Me.BInstalla = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(275, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "E' disponibile un aggiornamento per ZalroVia Gadget. "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Ecco i miglioramenti introdotti con la nuova versione:"
        '
        'Note
        '
        Me.Note.Location = New System.Drawing.Point(13, 60)
        Me.Note.Multiline = True
        Me.Note.Name = "Note"
        Me.Note.ReadOnly = True
        Me.Note.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Note.Size = New System.Drawing.Size(382, 160)
        Me.Note.TabIndex = 2
        '
        'BScarica
        '
        Me.BScarica.Image = Global.GarreFen.My.Resources.Resources.Download_small
        Me.BScarica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BScarica.Location = New System.Drawing.Point(106, 295)
        Me.BScarica.Name = "BScarica"
        Me.BScarica.Size = New System.Drawing.Size(201, 39)
        Me.BScarica.TabIndex = 3
        Me.BScarica.Text = "Scarica adesso"
        Me.BScarica.UseVisualStyleBackColor = True
        '
        'Progress
        '
        Me.Progress.Location = New System.Drawing.Point(13, 263)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(382, 23)
        Me.Progress.TabIndex = 4
        '
        'LScaricamento
        '
        Me.LScaricamento.AutoSize = True
        Me.LScaricamento.Location = New System.Drawing.Point(12, 247)
        Me.LScaricamento.Name = "LScaricamento"
        Me.LScaricamento.Size = New System.Drawing.Size(271, 13)
        Me.LScaricamento.TabIndex = 5
        Me.LScaricamento.Text = "Clicca su 'Scarica adesso' per scaricare l'aggiornamento"
        '
        'BInstalla
        '
        Me.BInstalla.Image = Global.GarreFen.My.Resources.Resources._78
        Me.BInstalla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BInstalla.Location = New System.Drawing.Point(106, 295)
        Me.BInstalla.Name = "BInstalla"
        Me.BInstalla.Size = New System.Drawing.Size(201, 39)
        Me.BInstalla.TabIndex = 7
        Me.BInstalla.Text = "Installa adesso"
        Me.BInstalla.UseVisualStyleBackColor = True
        '
        'Download
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 346)
        Me.Controls.Add(Me.BScarica)
        Me.Controls.Add(Me.BInstalla)
        Me.Controls.Add(Me.LScaricamento)
        Me.Controls.Add(Me.Progress)
        Me.Controls.Add(Me.Note)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Download"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aggiornamento disponibile"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents BScarica As System.Windows.Forms.Button
    Friend WithEvents Progress As System.Windows.Forms.ProgressBar
    Friend WithEvents LScaricamento As System.Windows.Forms.Label
    Friend WithEvents BInstalla As System.Windows.Forms.Button
End Class
