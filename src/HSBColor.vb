Namespace HBS

    ''' <summary>
    ''' Colours as hue, saturation and brightness, with the hue on the 0-255 scale of the gadget's
    ''' colour setting (My.Settings.Hue).
    ''' </summary>
    Public Class HSBColor

        ''' <summary>
        ''' Moves the hue of c by val steps of 255 to the full turn, in either direction, and keeps
        ''' saturation, brightness and alpha. Greys have no hue and come back unchanged.
        ''' </summary>
        Public Shared Function ShiftHue(ByVal c As Color, ByVal val As Integer) As Color
            ' Brightness is the largest component and saturation the spread below it, so both are
            ' kept by keeping the largest and the smallest component.
            Dim massimo As Integer = Math.Max(c.R, Math.Max(c.G, c.B))
            Dim minimo As Integer = Math.Min(c.R, Math.Min(c.G, c.B))
            Dim delta As Double = massimo - minimo
            If delta = 0 Then Return c

            ' Hue in sixths of the turn: 0 red, 2 green, 4 blue.
            Dim tinta As Double
            If massimo = c.R Then
                tinta = (CInt(c.G) - c.B) / delta
            ElseIf massimo = c.G Then
                tinta = 2 + (CInt(c.B) - c.R) / delta
            Else
                tinta = 4 + (CInt(c.R) - c.G) / delta
            End If
            tinta += val * 6 / 255
            tinta -= 6 * Math.Floor(tinta / 6)

            Dim settore As Integer = CInt(Math.Floor(tinta)) Mod 6
            Dim frazione As Double = tinta - Math.Floor(tinta)
            Dim sale As Integer = CInt(Math.Round(minimo + delta * frazione))
            Dim scende As Integer = CInt(Math.Round(massimo - delta * frazione))
            Select Case settore
                Case 0 : Return Color.FromArgb(c.A, massimo, sale, minimo)
                Case 1 : Return Color.FromArgb(c.A, scende, massimo, minimo)
                Case 2 : Return Color.FromArgb(c.A, minimo, massimo, sale)
                Case 3 : Return Color.FromArgb(c.A, minimo, scende, massimo)
                Case 4 : Return Color.FromArgb(c.A, sale, minimo, massimo)
                Case Else : Return Color.FromArgb(c.A, massimo, minimo, scende)
            End Select
        End Function

    End Class

End Namespace
