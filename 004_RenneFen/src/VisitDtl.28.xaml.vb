Imports NAV4_DBAcc.NAV4_DBAcc
Imports System.IO.File
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NA_rtfEditor
Imports DorvaLor
Imports System.Data.SqlClient

Partial Public Class VisitDtl
    Inherits System.Windows.Window
    '********************************************************************************
    '*  Namespace:                  RenneFen - Nav4 Database UI
    '*  Class:                      VisitDtl - This Main Window is the Data Entry Screen for Institutional Health Care Data
    '*  Description:                Nav4 Database Program                           
    '*  Special Instructions:       None
    '********************************************************************************

    ''' <summary>
    ''' Double-clicking the student label opens the student chooser as a modal dialog. The Handles
    ''' clause works only because lbl_Student above is declared WithEvents. Renaming that field, or
    ''' dropping WithEvents from it, stops this handler from compiling.
    ''' </summary>
    Private Sub lbl_Student_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles lbl_Student.MouseDoubleClick
        ' ShowDialog blocks this handler until the chooser closes. Its Nullable(Of Boolean) result
        ' is discarded, so OK and cancel are treated the same here. WPF throws
        ' InvalidOperationException if ShowDialog is called on a window that is already visible or
        ' has already been closed. Visit_Choose_Student must therefore refer to a window in
        ' neither state on every double-click, including the second and later ones.
        Visit_Choose_Student.ShowDialog()
    End Sub
End Class
