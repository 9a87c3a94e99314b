' Stand-in for wyDay.Controls.VistaMenu, the outside component that puts images on the items of a
' classic ContextMenu and that no package registry here serves. It holds only what Form2.Designer.vb
' calls: SetImage makes the item owner-drawn, and the item is measured and drawn with its image
' beside its text.
Imports System.ComponentModel

Public Class VistaMenu
    Inherits Component
    Implements ISupportInitialize

    Private Const Margine As Integer = 4

    Private ReadOnly immagini As New Dictionary(Of MenuItem, Image)

    Public Property ContainerControl As ContainerControl

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

    Public Sub SetImage(ByVal item As MenuItem, ByVal image As Image)
        If Not immagini.ContainsKey(item) Then
            AddHandler item.MeasureItem, AddressOf MisuraVoce
            AddHandler item.DrawItem, AddressOf DisegnaVoce
        End If
        immagini(item) = image
        ' Every item given an image is owner-drawn here, on any Windows version; VistaMenu instead
        ' hands the image to the native menu as a bitmap on Vista and later, and owner-draws only
        ' on older systems.
        item.OwnerDraw = True
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Private Sub MisuraVoce(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
        Dim item As MenuItem = CType(sender, MenuItem)
        Dim immagine As Image = immagini(item)
        Dim testo As Size = TextRenderer.MeasureText(e.Graphics, item.Text, SystemInformation.MenuFont)
        e.ItemWidth = Margine + immagine.Width + Margine + testo.Width + Margine
        e.ItemHeight = Math.Max(immagine.Height, testo.Height) + Margine
    End Sub

    Private Sub DisegnaVoce(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        Dim item As MenuItem = CType(sender, MenuItem)
        Dim immagine As Image = immagini(item)
        Dim selezionata As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        e.Graphics.FillRectangle(If(selezionata, SystemBrushes.Highlight, SystemBrushes.Menu), e.Bounds)
        e.Graphics.DrawImage(immagine, e.Bounds.Left + Margine, e.Bounds.Top + (e.Bounds.Height - immagine.Height) \ 2, immagine.Width, immagine.Height)
        Dim zonaTesto As New Rectangle(e.Bounds.Left + Margine + immagine.Width + Margine, e.Bounds.Top, e.Bounds.Width - immagine.Width - 2 * Margine, e.Bounds.Height)
        Dim colore As Color = If(Not item.Enabled, SystemColors.GrayText, If(selezionata, SystemColors.HighlightText, SystemColors.MenuText))
        TextRenderer.DrawText(e.Graphics, item.Text, SystemInformation.MenuFont, zonaTesto, colore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub

End Class
