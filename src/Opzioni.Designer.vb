<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Opzioni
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
        Me.components = New System.ComponentModel.Container
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.VerificareAggiornamenti = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboClassifiche = New System.Windows.Forms.ComboBox
        Me.ComboAnteprime = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextRicerca = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboElementi = New System.Windows.Forms.ComboBox
        Me.ComboVelocita = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.LabelVersione = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TimerUpdateRitardato = New System.Windows.Forms.Timer(Me.components)
        Me.ComboSubClassifiche = New System.Windows.Forms.ComboBox
        Me.ClassificaLabel = New System.Windows.Forms.Label
        Me.LabelEsempi = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrackBar1
        '
        Me.TrackBar1.LargeChange = 1
        Me.TrackBar1.Location = New System.Drawing.Point(17, 28)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(306, 45)
        Me.TrackBar1.TabIndex = 0
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBar1.Value = 34
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.colore
        Me.PictureBox1.Location = New System.Drawing.Point(26, 51)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(288, 17)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'VerificareAggiornamenti
        '
        Me.VerificareAggiornamenti.AutoSize = True
        Me.VerificareAggiornamenti.Checked = True
        Me.VerificareAggiornamenti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VerificareAggiornamenti.Location = New System.Drawing.Point(17, 331)
        Me.VerificareAggiornamenti.Name = "VerificareAggiornamenti"
        Me.VerificareAggiornamenti.Size = New System.Drawing.Size(285, 17)
        Me.VerificareAggiornamenti.TabIndex = 6
        Me.VerificareAggiornamenti.Text = "Verifica automaticamente la presenza di aggiornamenti "
        Me.VerificareAggiornamenti.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Colore del gadget"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 231)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(298, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Opzioni per il bottone 'Classifiche' sul gadget"
        '
        'ComboClassifiche
        '
        Me.ComboClassifiche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClassifiche.FormattingEnabled = True
        Me.ComboClassifiche.Location = New System.Drawing.Point(27, 259)
        Me.ComboClassifiche.Name = "ComboClassifiche"
        Me.ComboClassifiche.Size = New System.Drawing.Size(287, 21)
        Me.ComboClassifiche.TabIndex = 5
        '
        'ComboAnteprime
        '
        Me.ComboAnteprime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAnteprime.FormattingEnabled = True
        Me.ComboAnteprime.Location = New System.Drawing.Point(30, 120)
        Me.ComboAnteprime.Name = "ComboAnteprime"
        Me.ComboAnteprime.Size = New System.Drawing.Size(284, 21)
        Me.ComboAnteprime.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 15)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Opzioni Anteprime Siti"
        '
        'TextRicerca
        '
        Me.TextRicerca.Location = New System.Drawing.Point(30, 149)
        Me.TextRicerca.Name = "TextRicerca"
        Me.TextRicerca.Size = New System.Drawing.Size(169, 20)
        Me.TextRicerca.TabIndex = 2
        Me.TextRicerca.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 190)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Mostra"
        '
        'ComboElementi
        '
        Me.ComboElementi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboElementi.FormattingEnabled = True
        Me.ComboElementi.Location = New System.Drawing.Point(67, 187)
        Me.ComboElementi.Name = "ComboElementi"
        Me.ComboElementi.Size = New System.Drawing.Size(116, 21)
        Me.ComboElementi.TabIndex = 3
        '
        'ComboVelocita
        '
        Me.ComboVelocita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboVelocita.FormattingEnabled = True
        Me.ComboVelocita.Location = New System.Drawing.Point(231, 187)
        Me.ComboVelocita.Name = "ComboVelocita"
        Me.ComboVelocita.Size = New System.Drawing.Size(83, 21)
        Me.ComboVelocita.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(186, 190)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Velocità"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 304)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 15)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Opzioni di Aggiornamento"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(274, 424)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 24)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LabelVersione
        '
        Me.LabelVersione.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelVersione.AutoSize = True
        Me.LabelVersione.Location = New System.Drawing.Point(181, 5)
        Me.LabelVersione.Name = "LabelVersione"
        Me.LabelVersione.Size = New System.Drawing.Size(139, 13)
        Me.LabelVersione.TabIndex = 16
        Me.LabelVersione.Text = "ZalroVia Gadget Ver. 1.0"
        Me.LabelVersione.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(6, 379)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(309, 12)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Puoi cliccare col tasto destro sul Gadget per ulteriori opzioni"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(6, 398)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(270, 12)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Ricorda anche che puoi spostare il Gadget dove vuoi"
        '
        'TimerUpdateRitardato
        '
        Me.TimerUpdateRitardato.Interval = 900
        '
        'ComboSubClassifiche
        '
        Me.ComboSubClassifiche.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSubClassifiche.FormattingEnabled = True
        Me.ComboSubClassifiche.Location = New System.Drawing.Point(80, 149)
        Me.ComboSubClassifiche.Name = "ComboSubClassifiche"
        Me.ComboSubClassifiche.Size = New System.Drawing.Size(234, 21)
        Me.ComboSubClassifiche.TabIndex = 19
        Me.ComboSubClassifiche.Visible = False
        '
        'ClassificaLabel
        '
        Me.ClassificaLabel.AutoSize = True
        Me.ClassificaLabel.Location = New System.Drawing.Point(27, 152)
        Me.ClassificaLabel.Name = "ClassificaLabel"
        Me.ClassificaLabel.Size = New System.Drawing.Size(51, 13)
        Me.ClassificaLabel.TabIndex = 20
        Me.ClassificaLabel.Text = "Classifica"
        Me.ClassificaLabel.Visible = False
        '
        'LabelEsempi
        '
        Me.LabelEsempi.AutoSize = True
        Me.LabelEsempi.Location = New System.Drawing.Point(200, 152)
        Me.LabelEsempi.Name = "LabelEsempi"
        Me.LabelEsempi.Size = New System.Drawing.Size(118, 13)
        Me.LabelEsempi.TabIndex = 21
        Me.LabelEsempi.Text = "Esempi: calcio, disegno"
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = My.Resources.Resources.diventa_fan
        Me.PictureBox2.InitialImage = My.Resources.Resources.diventa_fan
        Me.PictureBox2.Location = New System.Drawing.Point(6, 425)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(262, 22)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'Opzioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(321, 453)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.ClassificaLabel)
        Me.Controls.Add(Me.ComboSubClassifiche)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LabelVersione)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboVelocita)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboElementi)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextRicerca)
        Me.Controls.Add(Me.ComboAnteprime)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboClassifiche)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.VerificareAggiornamenti)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.LabelEsempi)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Opzioni"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opzioni - ZalroVia Gadget"
        Me.TopMost = True
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents VerificareAggiornamenti As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboClassifiche As System.Windows.Forms.ComboBox
    Friend WithEvents ComboAnteprime As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextRicerca As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboElementi As System.Windows.Forms.ComboBox
    Friend WithEvents ComboVelocita As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents LabelVersione As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TimerUpdateRitardato As System.Windows.Forms.Timer
    Friend WithEvents ComboSubClassifiche As System.Windows.Forms.ComboBox
    Friend WithEvents ClassificaLabel As System.Windows.Forms.Label
    Friend WithEvents LabelEsempi As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
