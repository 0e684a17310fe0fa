' Stand-in for the report engine's WPF viewer (see README): a control that shows the pages of a
' report's document, one under the other, drawn by the engine's page painter.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports GrapeCity.ActiveReports.Document

Public Class Viewer
    Inherits UserControl

    ' Dots an inch of the page images; WPF shows 96 device-independent pixels to an inch.
    Private Const Dpi As Single = 96

    Public Sub LoadDocument(document As SectionDocument)
        Dim pages As New StackPanel
        For Each page As DocumentPage In document.Pages
            Dim bmp As New BitmapImage
            bmp.BeginInit()
            bmp.CacheOption = BitmapCacheOption.OnLoad
            bmp.StreamSource = New IO.MemoryStream(PagePainter.Png(page, Dpi * 2))
            bmp.EndInit()
            pages.Children.Add(New Image With {.Source = bmp, .Width = page.Width * Dpi, .Height = page.Height * Dpi, .Margin = New Thickness(8)})
        Next
        Content = New ScrollViewer With {.Content = pages, .HorizontalScrollBarVisibility = ScrollBarVisibility.Auto}
    End Sub
End Class
