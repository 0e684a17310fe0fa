Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents

Namespace NA_rtfEditor

    ''' <summary>
    ''' The program's rich-text box: a menu (ControlMenu) and a title line over a WPF RichTextBox whose
    ''' text goes in and out as RTF or as plain text. A text may also stand in a file: Generic.RTF_Control_Fill
    ''' then marks the box with UseTextFromFile and RTF_FileName, and the title line shows that file's name.
    ''' </summary>
    Public Class RTFBox
        Inherits UserControl

        Private ReadOnly menuArea As New ContentControl
        Private ReadOnly titleBox As New TextBox With {.IsReadOnly = True, .Visibility = Visibility.Collapsed}
        Private ReadOnly rtb As New RichTextBox With {.VerticalScrollBarVisibility = ScrollBarVisibility.Auto}
        Private fileName As String = ""

        Public Sub New()
            Dim panel As New DockPanel
            DockPanel.SetDock(menuArea, Dock.Top)
            DockPanel.SetDock(titleBox, Dock.Top)
            panel.Children.Add(menuArea)
            panel.Children.Add(titleBox)
            panel.Children.Add(rtb)
            Content = panel
        End Sub

        ''' <summary>False keeps RTF_Control_Fill from reading a "&lt;&lt;RTF_FileName=...&gt;&gt;" text as a file.</summary>
        Public Property AllowFile As Boolean = True

        ''' <summary>True while the text shown is the content of the file RTF_FileName.</summary>
        Public Property UseTextFromFile As Boolean

        ''' <summary>The file the text comes from ("" for none); shown in the title line.</summary>
        Public Property RTF_FileName As String
            Get
                Return fileName
            End Get
            Set(value As String)
                fileName = If(value, "")
                titleBox.Text = fileName
                titleBox.Visibility = If(fileName.Trim.Length = 0, Visibility.Collapsed, Visibility.Visible)
            End Set
        End Property

        ''' <summary>Style of the title line (a TextBox).</summary>
        Public Property TitleStyle As Style
            Get
                Return titleBox.Style
            End Get
            Set(value As Style)
                titleBox.Style = value
            End Set
        End Property

        ''' <summary>Buttons and lists the window shows above the text.</summary>
        Public Property ControlMenu As Object
            Get
                Return menuArea.Content
            End Get
            Set(value As Object)
                menuArea.Content = value
            End Set
        End Property

        Public Property IsReadOnly As Boolean
            Get
                Return rtb.IsReadOnly
            End Get
            Set(value As Boolean)
                rtb.IsReadOnly = value
            End Set
        End Property

        ''' <summary>The document as plain text; setting it replaces the document.</summary>
        Public Property Text As String
            Get
                Return AllText().Text
            End Get
            Set(value As String)
                AllText().Text = value
            End Set
        End Property

        Public Sub Clear()
            rtb.Document.Blocks.Clear()
        End Sub

        ''' <summary>
        ''' Replaces the document. RTF (text that begins "{\rtf") is loaded as RTF; any other text, "" included,
        ''' as plain text. Malformed RTF throws, which RTF_Control_Fill catches.
        ''' </summary>
        Public Sub SetRTF(rtf As String)
            If rtf.TrimStart.StartsWith("{\rtf") Then
                Using stream As New MemoryStream(System.Text.Encoding.Latin1.GetBytes(rtf))
                    AllText().Load(stream, DataFormats.Rtf)
                End Using
            Else
                Text = rtf
            End If
        End Sub

        ''' <summary>The document as RTF.</summary>
        Public Function GetRTF() As String
            Using stream As New MemoryStream
                AllText().Save(stream, DataFormats.Rtf)
                Return System.Text.Encoding.Latin1.GetString(stream.ToArray)
            End Using
        End Function

        Private Function AllText() As TextRange
            Return New TextRange(rtb.Document.ContentStart, rtb.Document.ContentEnd)
        End Function

    End Class

End Namespace
