<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Link1 = New System.Windows.Forms.PictureBox
        Me.Link2 = New System.Windows.Forms.PictureBox
        Me.Link3 = New System.Windows.Forms.PictureBox
        Me.Link4 = New System.Windows.Forms.PictureBox
        Me.TimerControlloPosizioniRelative = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Link1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Link2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Link3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Link4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'Link1
        '
        Me.Link1.BackColor = System.Drawing.Color.Red
        Me.Link1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Link1.Location = New System.Drawing.Point(22, 172)
        Me.Link1.Name = "Link1"
        Me.Link1.Size = New System.Drawing.Size(258, 16)
        Me.Link1.TabIndex = 0
        Me.Link1.TabStop = False
        '
        'Link2
        '
        Me.Link2.BackColor = System.Drawing.Color.Red
        Me.Link2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Link2.Location = New System.Drawing.Point(21, 189)
        Me.Link2.Name = "Link2"
        Me.Link2.Size = New System.Drawing.Size(258, 16)
        Me.Link2.TabIndex = 1
        Me.Link2.TabStop = False
        '
        'Link3
        '
        Me.Link3.BackColor = System.Drawing.Color.Red
        Me.Link3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Link3.Location = New System.Drawing.Point(21, 206)
        Me.Link3.Name = "Link3"
        Me.Link3.Size = New System.Drawing.Size(258, 16)
        Me.Link3.TabIndex = 2
        Me.Link3.TabStop = False
        '
        'Link4
        '
        Me.Link4.BackColor = System.Drawing.Color.Red
        Me.Link4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Link4.Location = New System.Drawing.Point(21, 224)
        Me.Link4.Name = "Link4"
        Me.Link4.Size = New System.Drawing.Size(258, 16)
        Me.Link4.TabIndex = 3
        Me.Link4.TabStop = False
        '
        'TimerControlloPosizioniRelative
        '
        Me.TimerControlloPosizioniRelative.Enabled = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.gadget
        Me.ClientSize = New System.Drawing.Size(284, 264)
        Me.Controls.Add(Me.Link4)
        Me.Controls.Add(Me.Link3)
        Me.Controls.Add(Me.Link2)
        Me.Controls.Add(Me.Link1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.Text = "GarreFen"
        CType(Me.Link1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Link2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Link3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Link4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Link1 As System.Windows.Forms.PictureBox
    Friend WithEvents Link2 As System.Windows.Forms.PictureBox
    Friend WithEvents Link3 As System.Windows.Forms.PictureBox
    Friend WithEvents Link4 As System.Windows.Forms.PictureBox
    Friend WithEvents TimerControlloPosizioniRelative As System.Windows.Forms.Timer

End Class
