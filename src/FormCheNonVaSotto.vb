''' <summary>
''' Base class of Form2, the controls window docked on the gadget.
''' </summary>
Public Class FormCheNonVaSotto

End Class
