<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Me.LabelAttesa = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelAttesa
        '
        Me.LabelAttesa.BackColor = System.Drawing.Color.Transparent
        Me.LabelAttesa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelAttesa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAttesa.ForeColor = System.Drawing.Color.White
        Me.LabelAttesa.Location = New System.Drawing.Point(0, 0)
        Me.LabelAttesa.Name = "LabelAttesa"
        Me.LabelAttesa.Size = New System.Drawing.Size(180, 60)
        Me.LabelAttesa.TabIndex = 0
        Me.LabelAttesa.Text = "Caricamento in corso.."
        Me.LabelAttesa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(180, 60)
        Me.Controls.Add(Me.LabelAttesa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form3"
        Me.ShowInTaskbar = False
        Me.Text = "Form3"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelAttesa As System.Windows.Forms.Label
End Class
