Public NotInheritable Class AboutBox

    Public FormOrigine As Form1

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Name and version of the program's own assembly.
        Dim info As New ApplicationServices.AssemblyInfo(GetType(AboutBox).Assembly)
        Me.Text = "Informazioni su " & info.Title
        LabelProductName.Text = info.ProductName
        LabelVersion.Text = "Versione " & info.Version.ToString
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Form2 keeps one instance and calls Show each time, so closing only hides the window.
    ''' </summary>
    Private Sub AboutBox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        e.Cancel = True
    End Sub

End Class
