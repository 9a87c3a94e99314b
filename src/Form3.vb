''' <summary>
''' The waiting window over the gadget. Form2 sets its text, colours and opacity, and Form1's
''' TimerControlloPosizioniRelative docks it at Form1's Left + 50, Top + 70.
''' </summary>
Public Class Form3
    Public FormOrigine As Form1
End Class
