' Defines a draggable progress window that shows one file's progress and the progress of a whole
' set, each as a caption and a bar. The four properties read and write the named text boxes and
' progress bars directly, so callers drive the display through them. The window's last position is
' kept in curX and curY, which dragging updates and SetLocation puts back.
Option Compare Text

Imports System.Windows
Public Class FTP_Trans
    Private curX As Double
    Private curY As Double

    Public Sub New()

        InitializeComponent()
        ' Records the starting position so that SetLocation has a place to return to before any
        ' drag happens.
        Me.curX = Me.Left
        Me.curY = Me.Top

    End Sub

    Private Sub FTP_Trans_MouseMove(sender As Object, e As Input.MouseEventArgs) Handles Me.MouseMove
        If e.LeftButton = Input.MouseButtonState.Pressed Then
            ' Dragging only with the left button held lets other mouse moves pass through
            ' unchanged.
            Me.DragMove()
            ' DragMove returns when the button is released, so this is the final screen position
            Me.curX = Me.Left
            Me.curY = Me.Top
            e.Handled = True
        End If

    End Sub
    Public Property file1_Text As String
        Get
            Return tb_1File.Text
        End Get
        Set(value As String)
            ' Writing only when the text differs avoids redundant control updates when a caller
            ' sets the same caption on every step.
            If tb_1File.Text <> value Then tb_1File.Text = value
        End Set
    End Property
    Public Property file1_Value As Double
        Get
            Return pb_1File.Value
        End Get
        Set(value As Double)
            If pb_1File.Value <> value Then pb_1File.Value = value

        End Set
    End Property
    Public Property files_Text As String
        Get
            Return tb_Files.Text
        End Get
        Set(value As String)
            If tb_Files.Text <> value Then tb_Files.Text = value
        End Set
    End Property
    Public Property files_Value As Double
        Get
            Return pb_Files.Value
        End Get
        Set(value As Double)
            If pb_Files.Value <> value Then pb_Files.Value = value
        End Set
    End Property
    ''' <summary>
    ''' Moves the window back to the last recorded position, and touches Top or Left only when it
    ''' has drifted.
    ''' </summary>
    Private Sub SetLocation()
        If Me.Top <> Me.curY Then Me.Top = Me.curY
        If Me.Left <> Me.curX Then Me.Left = Me.curX
    End Sub

End Class
