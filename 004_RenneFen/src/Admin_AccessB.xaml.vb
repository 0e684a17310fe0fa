' Handles the Admin window's student-move option buttons, their focus help text and the red, green
' and blue colour-scheme sliders. Checking an option reshapes the move panel for Export, Import or
' Archive. Import and Archive are refused when Chk4OpenForms reports open forms given a fixed list
' of form names, and the choice falls back to Export. An empty path box is then seeded with a
' default folder. Each slider stores its channel in the shared rgbVals, and the combined hex
' colour becomes a brush in the CS_Current slot picked by the selected list item's Tag.
Option Compare Text

Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Speech.Synthesis
Imports System.Windows.Media.Animation

Imports NAS = RenneFen.ProjStuf.NA_Globals.Admin_Settings
Imports NVS = RenneFen.ProjStuf.Saved_NAV4Option
Imports NAV4_DBAcc.SharedFns
Imports RenneFen.GenTools
Imports RenneFen.clsValidation
Imports RenneFen.ProjStuf
Imports DorvaLor.Share_Rpts

Partial Public Class Admin
    Inherits System.Windows.Window


    Private Sub opt_StudMove_Checked(sender As Object, e As RoutedEventArgs) Handles opt_StudMove_0.Checked, opt_StudMove_1.Checked, opt_StudMove_2.Checked
        Dim msg As String = ""
        Dim dirPath As String = ""
        Dim dbName As String = ""
        Dim dg As System.Collections.ObjectModel.Collection(Of String)
        Dim opt As RadioButton = Nothing
        ' ResolveControlIndex returns the button's index and sets opt; -1 means the sender was not
        ' matched.
        Dim idx As Integer = ResolveControlIndex(sender, opt)
        If idx = -1 Then Exit Sub               'skip if IDX not found
        ' The handler skips unless IsChecked is True; a Nothing value counts as unchecked.
        If Not opt.IsChecked.GetValueOrDefault() Then Exit Sub
        txt_StudMove.IsReadOnly = False         'allow manual entry of path
        Select Case idx
            Case 0  'Export
                Grid.SetRow(cbo_MoveGrade, 0)
                cbo_MoveGrade.Visibility = Visibility.Visible
                chk_ExportSave.IsChecked = True
                chk_ExportSave.Content = "Save encrypted data here"
                chk_ExportSave.IsEnabled = False
                ' ChrW(95) is an underscore, so WPF shows "Export" with the letter after it as the
                ' access key.
                cmd_StudMove_1.Content = "Exp" & ChrW(95) & "ort"
            Case 1  'Import
                cbo_MoveGrade.Visibility = Visibility.Collapsed
                chk_ExportSave.IsChecked = True
                chk_ExportSave.Content = "Get encrypted data here"
                chk_ExportSave.IsEnabled = False
                cmd_StudMove_1.Content = "Imp" & ChrW(95) & "ort"
            Case 2  'Archive
                Grid.SetRow(cbo_MoveGrade, 2)
                cbo_MoveGrade.Visibility = Visibility.Visible
                ' Only Archive lets the user change the save checkbox, starting it unchecked;
                ' Export and Import force it checked and lock it.
                chk_ExportSave.IsEnabled = True
                chk_ExportSave.IsChecked = False
                chk_ExportSave.Content = "Save encrypted data here"
                cmd_StudMove_1.Content = "Arc" & ChrW(95) & "hive"
        End Select
        ' The panel is already reconfigured here. Setting opt_StudMove_0 on refusal re-enters this
        ' handler with idx 0, which redoes the layout for Export.
        If idx > 0 Then    'Import or Archive
            dg = New System.Collections.ObjectModel.Collection(Of String)
            dg.Add("Admin")
            dg.Add("AdminCP")
            dg.Add("StartUp")
            dg.Add("ProgBar")
            dg.Add("nncloc")
            dg.Add("Error_Disp")
            If Chk4OpenForms(dg) Then
                msg = "You must close all Student Information and Visit forms" & CRLF
                msg &= "before you will be allowed to "
                If idx = 1 Then
                    msg &= "import"
                Else
                    msg &= "archive"
                End If
                msg &= " the selected students." & CRLF & CRLF
                msg &= "Program will not execute at this time."
                ShowMsg(msg, "Process must run Stand-Alone")
                opt_StudMove_0.IsChecked = True
                Exit Sub        'quit now
            End If
        End If
        ' The path is filled only when blank, so a typed path survives switching options. The
        ' fallback order is the data folder's Backup subfolder, then the folder of
        ' NA_Globals.CurDB, then the data folder itself.
        If txt_StudMove.Text.Trim.Length = 0 Then
            dirPath = uiAppPath_data & "Backup\"
            If IO.Directory.Exists(dirPath) = False Then
                ' Split_PthFn replaces dirPath with the path part of NA_Globals.CurDB; dbName is
                ' not used afterwards.
                Split_PthFn(NA_Globals.CurDB, dirPath, dbName)
                If IO.Directory.Exists(dirPath) = False Then    'should never happen
                    dirPath = uiAppPath_data        'make last effort
                End If
            End If
            txt_StudMove.Text = dirPath
        End If
    End Sub
    Private Sub opt_StudMove_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles opt_StudMove_0.GotFocus, opt_StudMove_1.GotFocus, opt_StudMove_2.GotFocus
        Dim opt As RadioButton = Nothing
        Dim idx As Integer = ResolveControlIndex(eventSender, opt)
        If idx = -1 Then Exit Sub               'skip if IDX not found
        Select Case idx
            Case 0  'Export
                DisplayInfo.Text = "Allows creating a text file that may be passed to another school."
            Case 1  'Import
                DisplayInfo.Text = "Allows bringing in student data from another school."
            Case 2  'Archive
                DisplayInfo.Text = "Provides a way to archive a grade once they have graduated from this school."
        End Select
    End Sub
    Private Sub sldr_ClrScheme_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles sldr_ClrSchemeRedPart.ValueChanged,
        sldr_ClrSchemeGreenPart.ValueChanged, sldr_ClrSchemeBluePart.ValueChanged
        ' A drag by the user clears the named-colour choice, while code-driven moves with
        ' prog_ctrl set keep it. The Nothing check covers the handler firing before the combo
        ' exists.
        If prog_ctrl = False Then       'don't clear the selected index if change is from ProgCtrl
            If cbo_NamedColors IsNot Nothing Then cbo_NamedColors.SelectedIndex = -1
        End If
        Dim sldr As Slider = DirectCast(sender, Slider)
        ' Sliders are matched by a substring of their Name; any other slider exits before brushes
        ' are touched.
        If sldr.Name.Contains("RedPart") Then
            ' CType rounds the Double to the nearest integer, with halves going to even: 127.5
            ' gives 128 and 126.5 gives 126.
            rgbVals.rgbRed = CType(sldr.Value, Integer)
        ElseIf sldr.Name.Contains("GreenPart") Then
            rgbVals.rgbGreen = CType(sldr.Value, Integer)
        ElseIf sldr.Name.Contains("BluePart") Then
            rgbVals.rgbBlue = CType(sldr.Value, Integer)
        Else
            Exit Sub
        End If
        sldr = Nothing
        ' BrushClr is set to Transparent on every slider change, before the brush is built from
        ' rgbHex.
        rgbVals.BrushClr = System.Windows.Media.Brushes.Transparent
        ' With no element selected, only rgbVals changes and no scheme colour is updated.
        If lst_CS_Elements.SelectedIndex > -1 Then      'check for valid selection
            Dim newBrush As SolidColorBrush = clsRGB.ConvertHex2Brush(rgbVals.rgbHex)
            ' Tags 1 to 8 and 10 each map to one CS_Current brush, and Update_ClrTab_Colors gets
            ' the same number. Any other tag, including 9, leaves the scheme unchanged.
            Select Case CType(lst_CS_Elements.SelectedItem, ListBoxItem).Tag.ToString()
                Case "1"
                    CS_Current.CS_Top = newBrush
                    Update_ClrTab_Colors(1)
                Case "2"
                    CS_Current.CS_Bottom = newBrush
                    Update_ClrTab_Colors(2)
                Case "3"
                    CS_Current.CS_Border = newBrush
                    Update_ClrTab_Colors(3)
                Case "4"
                    CS_Current.CS_Error = newBrush
                    Update_ClrTab_Colors(4)
                Case "5"
                    CS_Current.CS_Required = newBrush
                    Update_ClrTab_Colors(5)
                Case "6"
                    CS_Current.CS_Focus = newBrush
                    Update_ClrTab_Colors(6)
                Case "7"
                    CS_Current.CS_Dark = newBrush
                    Update_ClrTab_Colors(7)
                Case "8"
                    CS_Current.CS_Dark_Text = newBrush
                    Update_ClrTab_Colors(8)
                Case "10"
                    CS_Current.CS_Acceptable = newBrush
                    Update_ClrTab_Colors(10)
            End Select
        End If
    End Sub
End Class
