' Handles the color-scheme tab of the Admin window: it saves which schemes are checked as in use
' for the current database login, and it loads a chosen scheme into the editor. Set4SelectedCS
' selects a row and makes its scheme CS_Current. It then labels the two buttons, locks or unlocks
' editing, repaints elements 1 to 12 through Update_ClrTab_Colors and loads the sliders through
' SetCS_Element. Repainting can raise CS_Current.Status from 0 to 1, so callers save Status first
' and put it back afterwards. Option Compare Text makes string comparisons here case-insensitive,
' including the button-caption test and the Select Case on element tags.
Option Compare Text
Imports Microsoft.VisualBasic
Imports System
Imports System.Data

Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls
Imports RenneFen.ProjStuf.clsInst
Imports RenneFen.ProjStuf.clsStud
Imports RenneFen.ProjStuf.clsUser
Imports RenneFen.ProjStuf.clsLvItems_Tag
Imports RenneFen.ProjStuf.MainWindow
Imports RenneFen.ProjStuf.BldQry_Admin
Imports RenneFen.ProjStuf.FormRef
Imports RenneFen.ProjStuf.clsFormData
Imports NAV4_DBAcc.Acc_DB
Imports NAV4_DBAcc
Imports DorvaLor

Imports System.ServiceProcess

Partial Public Class Admin
    Inherits System.Windows.Window

#Region "AdminSchl callers"


    ''' <summary>
    ''' Joins the text of every checked scheme, each in brackets, so checking "Blue" and "Dark"
    ''' gives "[Blue][Dark]" and checking none gives an empty string. The result is stored under
    ''' "ColorList" with the key "&gt;" plus the login name.
    ''' </summary>
    Public Sub Put_InUseList()

        ' This local CurrentUser is a String and hides the class member of the same name that
        ' Set4SelectedCS compares with UserType values.
        Dim InUseList As String = "", CurrentUser As String, VIndx As Integer

        For VIndx = 0 To disp_SL_CS_List.Count - 1
            If disp_SL_CS_List(VIndx).IsChecked Then InUseList = InUseList & "[" & disp_SL_CS_List(VIndx).Text & "]"
        Next
        ' Takes the "User ID" entry from the main connection string, whose entries are separated
        ' by ";".
        CurrentUser = SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
        DB_Access.Put_to_Lists(NA_Globals.DBType, "ColorList", ">" & CurrentUser, InUseList)

    End Sub


#End Region


#Region "clr scheme management"


    ''' <summary>
    ''' Loads the scheme at row indx of disp_SL_CS_List into the editor; indx of -1 or less does
    ''' nothing. The Static InProgress flag blocks re-entry: if the selection and rebinding below
    ''' call this method again, that nested call returns at once.
    ''' </summary>
    Private Sub Set4SelectedCS(indx As Integer)
        Dim VIndx As Integer, FIndx As Integer, CS_name As String
        Static InProgress As Boolean

        If InProgress Then Exit Sub

        ' prog_ctrl is saved so the Finally block restores it on every exit, including the Exit
        ' Sub when the name is not found.
        Dim tmpCtrl As Boolean = prog_ctrl
        Try
            InProgress = True

            If indx > -1 Then
                ' Finds the scheme by its displayed name; -1 means no match, and then nothing on
                ' the tab changes.
                VIndx = CS_ColorSchemes.Get_Index(-1, disp_SL_CS_List(indx).Text)
                If VIndx = -1 Then Exit Sub

                ' prog_ctrl stays True only while the list is deselected and rebound. It is
                ' restored before SelectedIndex is set, so that assignment runs with the caller's
                ' value.
                prog_ctrl = True
                disp_SL_CS_List.deSelectAll(lv_CS_List)
                disp_SL_CS_List(indx).IsSelected = True
                ' Clearing ItemsSource and then setting it back to the same collection forces the
                ' ListView to rebind, so it shows the changed IsSelected flags.
                lv_CS_List.ItemsSource = Nothing
                lv_CS_List.ItemsSource = disp_SL_CS_List
                prog_ctrl = tmpCtrl

                lv_CS_List.SelectedIndex = indx
                CS_Current = CS_ColorSchemes(VIndx)
                CS_name = CS_Current.CS_Name

                ' Standalone or undefined users, and other users on schemes whose School_No is not
                ' 999, get Save/Remove when Status > 0 and Allow Changes/Add New otherwise. Other
                ' users on a School_No 999 scheme always get Allow Changes/Add New, and the name
                ' box shows CreateNewName of the scheme's name.
                If CurrentUser = UserType.NotDefined OrElse CurrentUser = UserType.StandAlone Then
                    If CS_Current.Status > 0 Then
                        cmd_Clr_SaveAs.Content = "_Save"
                        cmd_Clr_SaveAs.ToolTip = "Press this button to save this color scheme."
                        cmd_Clr_Delete.Content = "_Remove"
                        cmd_Clr_Delete.ToolTip = "Press this button to remove the selected color scheme."
                    Else
                        cmd_Clr_SaveAs.Content = "Allow _Changes"
                        cmd_Clr_SaveAs.ToolTip = "Press this button to allow changes to the selected color scheme."
                        cmd_Clr_Delete.Content = "_Add New"
                        cmd_Clr_Delete.ToolTip = "Press this button to add a new color scheme."
                    End If
                ElseIf CS_Current.School_No = 999 Then
                    CS_name = CS_ColorSchemes.CreateNewName(CS_name)
                    cmd_Clr_SaveAs.Content = "Allow _Changes"
                    cmd_Clr_SaveAs.ToolTip = "Press this button to allow changes to the selected color scheme."
                    cmd_Clr_Delete.Content = "_Add New"
                    cmd_Clr_Delete.ToolTip = "Press this button to add a new color scheme."
                Else
                    If CS_Current.Status > 0 Then
                        cmd_Clr_SaveAs.Content = "_Save"
                        cmd_Clr_SaveAs.ToolTip = "Press this button to save this color scheme."
                        cmd_Clr_Delete.Content = "_Remove"
                        cmd_Clr_Delete.ToolTip = "Press this button to remove the selected color scheme."
                    Else
                        cmd_Clr_SaveAs.Content = "Allow _Changes"
                        cmd_Clr_SaveAs.ToolTip = "Press this button to allow changes to the selected color scheme."
                        cmd_Clr_Delete.Content = "_Add New"
                        cmd_Clr_Delete.ToolTip = "Press this button to add a new color scheme."
                    End If
                End If

                ' Whether editing is locked is decided from the button caption set above, so the
                ' captions in the branches and this string must stay in step. The comparison
                ' ignores case.
                If cmd_Clr_SaveAs.Content.ToString = "Allow _Changes" Then
                    txt_ClrSchemeName.IsReadOnly = True
                    sp_ClrSliders.IsEnabled = False

                    txt_CS_Fontsize.IsEnabled = False
                    disp_SL_CS_Fonts.AllEnabled(lv_CS_Fonts) = False
                Else
                    txt_ClrSchemeName.IsReadOnly = False
                    sp_ClrSliders.IsEnabled = True

                    txt_CS_Fontsize.IsEnabled = True
                    disp_SL_CS_Fonts.AllEnabled(lv_CS_Fonts) = True
                End If
                txt_ClrSchemeName.Text = CS_name

                ' Checks only the font whose index matches CS_Font, so at most one font is
                ' checked. The checked font is then sorted within the list and the ListView is
                ' refreshed to show the new order.
                VIndx = disp_SL_CS_Fonts.Get_Index(CS_Current.CS_Font)
                For FIndx = 0 To disp_SL_CS_Fonts.Count - 1
                    disp_SL_CS_Fonts(FIndx).IsChecked = (VIndx = FIndx)
                Next
                disp_SL_CS_Fonts.SortByChecked()

                lv_CS_Fonts.Items.Refresh()

                txt_CS_Fontsize.Text = CS_Current.CS_FontSize.ToString

                ' Status is kept in FIndx because repainting raises a Status of 0 to 1. Restoring
                ' it means that showing a scheme does not switch its buttons to Save/Remove the
                ' next time it is selected.
                FIndx = CS_Current.Status
                For VIndx = 1 To 12
                    Update_ClrTab_Colors(VIndx)
                Next
                ' -1 makes SetCS_Element use whatever element is currently selected in
                ' lst_CS_Elements.
                SetCS_Element(-1)
                CS_Current.Status = FIndx
            End If

        Catch ex As Exception
            ' Errors are only logged. The Finally block still clears InProgress, so the next
            ' selection is processed.
            Share_Rpts.Put2LogFile("Admin.Set4SelectedCS: Error - " & ex.Message)
        Finally
            prog_ctrl = tmpCtrl
            InProgress = False
        End Try

    End Sub

    ''' <summary>
    ''' Puts the red, green and blue parts of one scheme element's brush into the three sliders.
    ''' indx is a row of lst_CS_Elements, and -1 means the selected row. When nothing is selected,
    ''' only rgbVals is reset.
    ''' </summary>
    Private Sub SetCS_Element(indx As Integer)
        Dim MyID As String, cBrush As SolidColorBrush, VIndx As Integer

        ' rgbVals is replaced on every call, even when no element is selected, so an older value
        ' is never carried over.
        rgbVals = New clsRGB

        If indx = -1 Then indx = lst_CS_Elements.SelectedIndex

        If indx > -1 Then

            ' Each list item must be a ListBoxItem with a Tag; otherwise the cast or ToString
            ' throws to the caller.
            MyID = CType(lst_CS_Elements.Items(indx), ListBoxItem).Tag.ToString

            ' Tags follow the element ids of Update_ClrTab_Colors. Tag "9" and any unlisted tag
            ' fall back to the CS_Top brush.
            Select Case MyID
                Case "1" : cBrush = CS_Current.CS_Top
                Case "2" : cBrush = CS_Current.CS_Bottom
                Case "3" : cBrush = CS_Current.CS_Border
                Case "4" : cBrush = CS_Current.CS_Error
                Case "5" : cBrush = CS_Current.CS_Required
                Case "6" : cBrush = CS_Current.CS_Focus
                Case "7" : cBrush = CS_Current.CS_Dark
                Case "8" : cBrush = CS_Current.CS_Dark_Text
                Case "10" : cBrush = CS_Current.CS_Acceptable
                Case Else : cBrush = CS_Current.CS_Top
            End Select
            ' The slider values read below come from this hex value through clsRGB.
            rgbVals.rgbHex = clsRGB.ConvertBrush2Hex(cBrush)

            ' Status is saved around the slider assignments and then restored, in case code run by
            ' the slider value changes alters it.
            VIndx = CS_Current.Status
            sldr_ClrSchemeRedPart.Value = rgbVals.rgbRed
            sldr_ClrSchemeGreenPart.Value = rgbVals.rgbGreen
            sldr_ClrSchemeBluePart.Value = rgbVals.rgbBlue
            CS_Current.Status = VIndx
        End If

    End Sub

    ''' <summary>
    ''' Repaints the controls of this tab for one element id from 1 to 12. Both gradient brushes use
    ''' CS_Top and CS_Bottom, so cases 1 and 2 both rebuild the Top-to-Bottom gradients. Case 2 and
    ''' case 7 both rebuild the Bottom-to-Dark gradients of the lists and the left panel.
    ''' </summary>
    Private Sub Update_ClrTab_Colors(clrTyp As Integer)
        Select Case clrTyp
            Case 1
                cmd_Clr_SaveAs.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Top, CS_Current.CS_Bottom)
                cmd_Clr_Delete.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Top, CS_Current.CS_Bottom)
                tab_CS_ColorsSub.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Top, CS_Current.CS_Bottom)
                tab_Admin_Colors2.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Top, CS_Current.CS_Bottom)

            Case 2
                cmd_Clr_SaveAs.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Top, CS_Current.CS_Bottom)
                cmd_Clr_Delete.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Top, CS_Current.CS_Bottom)
                lv_CS_List.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Bottom, CS_Current.CS_Dark)
                lv_CS_Fonts.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Bottom, CS_Current.CS_Dark)
                dp_CS_Left.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Bottom, CS_Current.CS_Dark)
                tab_CS_ColorsSub.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Top, CS_Current.CS_Bottom)
                tab_Admin_Colors2.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Top, CS_Current.CS_Bottom)

            ' The border brush is used as the text color of the buttons, labels and text boxes,
            ' and as the BorderBrush of the two list views.
            Case 3  ' set border colors of controls
                cmd_Clr_SaveAs.Foreground = CS_Current.CS_Border
                cmd_Clr_Delete.Foreground = CS_Current.CS_Border
                lv_CS_List.BorderBrush = CS_Current.CS_Border
                txt_ClrSchemeName.Foreground = CS_Current.CS_Border
                txt_ClrSchemeInput.Foreground = CS_Current.CS_Border
                txt_ClrSchemeWarning.Foreground = CS_Current.CS_Border
                txt_ClrSchemeError.Foreground = CS_Current.CS_Border
                txt_ClrSchemeAcceptable.Foreground = CS_Current.CS_Border
                lbl_CS_Elements.Foreground = CS_Current.CS_Border
                lst_CS_Elements.Foreground = CS_Current.CS_Border
                lbl_ClrSchemeRedPart.Foreground = CS_Current.CS_Border
                txt_ClrSchemeRedPart.Foreground = CS_Current.CS_Border
                lbl_ClrSchemeGreenPart.Foreground = CS_Current.CS_Border
                txt_ClrSchemeGreenPart.Foreground = CS_Current.CS_Border
                lbl_ClrSchemeBluePart.Foreground = CS_Current.CS_Border
                txt_ClrSchemeBluePart.Foreground = CS_Current.CS_Border
                lbl_ClrSchemeNamedColors.Foreground = CS_Current.CS_Border
                cbo_NamedColors.Foreground = CS_Current.CS_Border
                lbl_CS_Fontsize.Foreground = CS_Current.CS_Border
                txt_CS_Fontsize.Foreground = CS_Current.CS_Border
                lv_CS_Fonts.BorderBrush = CS_Current.CS_Border

            Case 4 : txt_ClrSchemeError.Background = CS_Current.CS_Error
            Case 5 : txt_ClrSchemeWarning.Background = CS_Current.CS_Required
            Case 6 : txt_ClrSchemeInput.Background = CS_Current.CS_Focus
            Case 7 : dp_CS_Left.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Bottom, CS_Current.CS_Dark)
                lv_CS_List.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Bottom, CS_Current.CS_Dark)
                lv_CS_Fonts.Background = clsRGB.ConvertBrushes2LinearGradientBrush(CS_Current.CS_Bottom, CS_Current.CS_Dark)

            Case 8 : lbl_ClrSchemeChoice.Foreground = CS_Current.CS_Dark_Text
                lbl_ClrSchemeName.Foreground = CS_Current.CS_Dark_Text
                lv_CS_List.Foreground = CS_Current.CS_Dark_Text
                lv_CS_Fonts.Foreground = CS_Current.CS_Dark_Text

            Case 9 ' does nothing atm
            Case 10 : txt_ClrSchemeAcceptable.Background = CS_Current.CS_Acceptable
            Case 11 ' set fonts for controls
                Dim newFont As System.Windows.Media.FontFamily

                ' A single FontFamily built from the scheme's font name is shared by every control
                ' below. lv_CS_Fonts is left out, so the font list keeps its own family.
                newFont = New System.Windows.Media.FontFamily(CS_Current.CS_Font)
                cmd_Clr_SaveAs.FontFamily = newFont
                cmd_Clr_Delete.FontFamily = newFont
                lbl_ClrSchemeChoice.FontFamily = newFont
                lbl_ClrSchemeName.FontFamily = newFont
                txt_ClrSchemeName.FontFamily = newFont
                txt_ClrSchemeInput.FontFamily = newFont
                txt_ClrSchemeWarning.FontFamily = newFont
                txt_ClrSchemeError.FontFamily = newFont
                txt_ClrSchemeAcceptable.FontFamily = newFont
                lbl_CS_Elements.FontFamily = newFont
                lst_CS_Elements.FontFamily = newFont
                lbl_ClrSchemeRedPart.FontFamily = newFont
                txt_ClrSchemeRedPart.FontFamily = newFont
                lbl_ClrSchemeGreenPart.FontFamily = newFont
                txt_ClrSchemeGreenPart.FontFamily = newFont
                lbl_ClrSchemeBluePart.FontFamily = newFont
                txt_ClrSchemeBluePart.FontFamily = newFont
                lbl_ClrSchemeNamedColors.FontFamily = newFont
                cbo_NamedColors.FontFamily = newFont
                lbl_CS_Fontsize.FontFamily = newFont
                txt_CS_Fontsize.FontFamily = newFont

            ' Unlike case 11, this case includes lv_CS_Fonts, so the font list follows the
            ' scheme's size but not its family.
            Case 12 ' font size
                cmd_Clr_SaveAs.FontSize = CS_Current.CS_FontSize
                cmd_Clr_Delete.FontSize = CS_Current.CS_FontSize
                lbl_ClrSchemeChoice.FontSize = CS_Current.CS_FontSize
                lbl_ClrSchemeName.FontSize = CS_Current.CS_FontSize
                txt_ClrSchemeName.FontSize = CS_Current.CS_FontSize
                txt_ClrSchemeInput.FontSize = CS_Current.CS_FontSize
                txt_ClrSchemeWarning.FontSize = CS_Current.CS_FontSize
                txt_ClrSchemeError.FontSize = CS_Current.CS_FontSize
                txt_ClrSchemeAcceptable.FontSize = CS_Current.CS_FontSize
                lbl_CS_Elements.FontSize = CS_Current.CS_FontSize
                lst_CS_Elements.FontSize = CS_Current.CS_FontSize
                lbl_ClrSchemeRedPart.FontSize = CS_Current.CS_FontSize
                txt_ClrSchemeRedPart.FontSize = CS_Current.CS_FontSize
                lbl_ClrSchemeGreenPart.FontSize = CS_Current.CS_FontSize
                txt_ClrSchemeGreenPart.FontSize = CS_Current.CS_FontSize
                lbl_ClrSchemeBluePart.FontSize = CS_Current.CS_FontSize
                txt_ClrSchemeBluePart.FontSize = CS_Current.CS_FontSize
                lbl_ClrSchemeNamedColors.FontSize = CS_Current.CS_FontSize
                cbo_NamedColors.FontSize = CS_Current.CS_FontSize
                lbl_CS_Fontsize.FontSize = CS_Current.CS_FontSize
                txt_CS_Fontsize.FontSize = CS_Current.CS_FontSize
                lv_CS_Fonts.FontSize = CS_Current.CS_FontSize
            ' Ids outside 1 to 12 leave here, before the Status update below.
            Case Else : Exit Sub
        End Select
        ' Any handled id, including 9, which paints nothing, raises Status from 0 to 1, and a
        ' higher Status is kept. For example, Status 0 with clrTyp 4 becomes 1, and Status 2 stays
        ' 2.
        If CS_Current.Status = 0 Then CS_Current.Status = 1

    End Sub


#End Region

End Class
