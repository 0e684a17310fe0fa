' Draws a small filled triangle near the right edge of a UI element to show sort direction,
' pointing up for ascending and down for descending.
Option Explicit On
Option Infer On
Option Strict On

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Documents
Imports System.Windows.Media

Public Class SortAdorner
  Inherits System.Windows.Documents.Adorner

  Private lcl_AscGeometry As Geometry = Geometry.Parse("M 0,5 L 10,5 L 5,0 Z")
  Private lcl_DescGeometry As Geometry = Geometry.Parse("M 0,0 L 10,0 L 5,5 Z")

  Private lcl_Direction As ListSortDirection = ListSortDirection.Ascending

  Public Property Direction() As ListSortDirection
    Get
      Return lcl_Direction
    End Get
    Set(value As ListSortDirection)
      lcl_Direction = value
    End Set
  End Property

  Public Sub New(element As UIElement, dir As ListSortDirection)
    MyBase.New(element)
    Me.Direction = dir
  End Sub
  Protected Overrides Sub OnRender(drawingContext As DrawingContext)
    MyBase.OnRender(drawingContext)

    ' An element narrower than 20 gets no arrow.
    If AdornedElement.RenderSize.Width < 20 Then Exit Sub
    ' Places the 10-by-5 triangle 5 units from the right edge and centred vertically; width 100
    ' and height 25 give an offset of (85, 10).
    drawingContext.PushTransform(New TranslateTransform(AdornedElement.RenderSize.Width - 15, (AdornedElement.RenderSize.Height - 5) / 2))
    drawingContext.DrawGeometry(Brushes.Black, Nothing, If(Me.Direction = ListSortDirection.Ascending, lcl_AscGeometry, lcl_DescGeometry))
    drawingContext.Pop()
  End Sub

End Class
