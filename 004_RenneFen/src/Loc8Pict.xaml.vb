Option Strict On
Option Explicit On

Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.FldValidation
Imports NAV4_DBAcc.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports DorvaLor.Share_Rpts

Public Class Loc8Pict
	'lastTop, lastLeft, lastWid, lastHt are used to save the screen position/size
	'upon closing the form.
	Private lastTop As Integer = 0
	Private lastLeft As Integer = 0
	Private lastHt As Integer = 0
	Private lastWid As Integer = 0

	'- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
	'' Variables (in) 
	''		Pass_Data		- Contains the form's starting filename and location in pass_data
	''
	''Variables (out) 
	''		Pass_Data		- Contains the "Cancel" value if the use has canceled out of the form.
	''																					 Otherwise, contains the following values if "save_Click" is 
	''																					 activated:
	'''																							 filename location
	'- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
	Public Sub New()

		InitializeComponent()
		SetWindow("Loc8Pict", Me)

	End Sub

	Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyClass.LocationChanged
		'Used to save screen location

		lastTop = CInt(Top Mod 10000)
		lastLeft = CInt(Left Mod 10000)

	End Sub

	Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As SizeChangedEventArgs) Handles MyClass.SizeChanged
		'Used to save screen width and height
		
		lastHt = CInt(ActualHeight Mod 10000)
		lastWid = CInt(ActualWidth Mod 10000)
		
	End Sub

	Private Sub Form_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles MyClass.PreviewKeyDown
		'Piggy-back on all KeyDown events to add ENTER key functionality to form

		Try
			' Ctrl+Enter is answered with a beep, runs Save and is marked handled, which keeps it
			' from reaching the focused control.
			If e.KeyboardDevice.Modifiers = ModifierKeys.Control AndAlso e.Key = Key.Enter Then
				'User hit CTRL+ENTER. That simulates clicking the form's "Save" button
				SoundBeep()
				e.Handled = True
				cmd_Save_Click(sender, New RoutedEventArgs())
				
			End If
		
		Catch ex As Exception
			Put2LogFile("Loc8Pict_PreviewKeyDown: Error - " & ex.Message)
			'Just log the error
		End Try

	End Sub

	Private Sub Loc8Pict_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyClass.Closing
		'Save screen location prior to shutting down

		SetWindowValues("Loc8Pict", lastHt, lastWid, lastTop, lastLeft)
		
	End Sub

	Private Sub Loc8Pict_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles MyClass.Loaded


		Dim dir As String = ""
		Dim wrkStr As String = ""
		Dim origFN As String = ""
		Dim Ext As String = ""


		'* - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
		Add_cbo_Item(cbo_PicFormat, "bmp")
		Add_cbo_Item(cbo_PicFormat, "gif")
		Add_cbo_Item(cbo_PicFormat, "jpg")
		Add_cbo_Item(cbo_PicFormat, "rle")
		Add_cbo_Item(cbo_PicFormat, "wmf")
		
		'See if we already have a picture established for this student
		If Pass_Data.Length <> 0 Then
			'We have a pic already. show it
			'Show full filename with path
			Split_PthFn(Pass_Data, dir, origFN)

			If dir.Length = 0 Then
				' With no folder stored, the data Pictures folder is used; if it does not
				' exist the location is left blank.
				dir = uiAppPath_data & "Pictures\"
				If Directory.Exists(dir) = False Then dir = ""
			
			ElseIf dir.StartsWith("[App_Path]\") Then
				' "[App_Path]\" is 11 characters, so Substring(11) drops the token and its
				' backslash; "[App_Path]\Pictures\" becomes uiAppPath_data & "Pictures\".
				dir = uiAppPath_data & dir.Substring(11)
			
			End If
							
			txt_Location.Text = dir
			Split_FnExt(origFN, wrkStr, Ext)
			txt_Pict_Name.Text = wrkStr
			If Ext.Length = 0 Then Ext = NA_Globals.dfltPictFmt
			' Pass_Data is rebuilt as the full path for the existence check below, e.g.
			' "C:\Data\Pictures\" & "smith" & ".jpg".
			Pass_Data = dir & wrkStr & "." & Ext
			cbo_PicFormat.SelectedIndex = get_cbo_index(cbo_PicFormat,Ext)

			'Display pic on screen
			Try
				' A missing file clears the preview but leaves the location, name and format
				' filled in.
				If File.Exists(Pass_Data) Then
					img_Picture.Source = New BitmapImage(New Uri(Pass_Data, UriKind.Absolute))
					Do_Events
				
				Else
					img_Picture.Source = Nothing
				
				End If
				
			Catch ex As Exception
				rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235301, _
								"Error initializing form.", ex, _
								"No remedy is available.", "Loc8Pict.frm:FormLoaded")
				If rethrow Then Throw
				
			End Try

			' Only Save and Remove overwrite Pass_Data after this point, so closing the window
			' any other way reports "Cancel" rather than the rebuilt path above.
			Pass_Data = "Cancel"
			
		End If	'pass_Data.length

	End Sub

	Private Sub cmd_Browse_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_Browse.Click

		Dim openDlg As New Microsoft.Win32.OpenFileDialog
		Dim i As Integer
		Dim newFN As String
		Dim dir As String = ""
		Dim wrkStr As String = ""
		Dim origFN As String = ""
		Dim Ext As String = ""

		Try
			'* - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
			'Browse directories for the location of the picfile
			wrkStr = txt_Location.Text.Trim
			If wrkStr.Length = 0 Then
				wrkStr = EndDelim(My.Application.Info.DirectoryPath) & "Pictures\"
			End If
			openDlg.InitialDirectory = wrkStr
			openDlg.CheckFileExists = True
			openDlg.CheckPathExists = True
			openDlg.ValidateNames = True
			openDlg.Multiselect = False

			wrkStr = "Pictures|"
			' Builds a single filter entry, e.g. "Pictures|*.bmp;*.gif;*.jpg;*.rle;*.wmf",
			' which is why FilterIndex is 1. The CType requires every combo item to be a
			' ComboBoxItem.
			For i = 0 To cbo_PicFormat.Items.Count - 1
				If i > 0 Then wrkStr = wrkStr & ";"
				wrkStr = wrkStr & "*." & CType(cbo_PicFormat.Items(i), ComboBoxItem).Content.ToString()
			Next
			openDlg.Filter = wrkStr

			If wrkStr.Contains("*." & NA_Globals.dfltPictFmt) Then
				openDlg.DefaultExt = NA_Globals.dfltPictFmt
			Else openDlg.DefaultExt = "jpg"
			End If
			openDlg.FilterIndex = 1

			openDlg.ShowDialog()
			newFN = openDlg.FileName
			' FileName stays empty when the dialog is cancelled, so the current fields are
			' kept.
			If newFN.Length = 0 Then Exit sub

			Split_PthFn(newFN, dir, wrkStr)
			txt_Location.Text = dir
			Split_FnExt(wrkStr, origFN, Ext)
			txt_Pict_Name.Text = origFN
			' Without an extension the format and preview are left as they were.
			If Ext.Length = 0 Then Exit sub
			'Set the picture format to the right one
			cbo_PicFormat.SelectedIndex = get_cbo_index(cbo_PicFormat, Ext)

			' Inner Try so an unreadable image gives a message and keeps the chosen folder and
			' name instead of going to the general handler.
			Try
				img_Picture.Source = New BitmapImage(New Uri(newFN, UriKind.Absolute))
				'Throws an exception if the picture cannot be displayed...
			
			Catch ex As Exception
				wrkStr = "That student's picture cannot be displayed (" & newFN & ")." & _
									crlf & "Error: " & ex.Message
				ShowMsg(wrkStr, "Could display student's picture")
				If uiTrace Then Logit.LogMulti( _
							"Loc8Pict.cmd_Browse.Click: Error displaying picture: " & crlf & wrkStr)
				
			End Try
			
		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235549, "Error locating file.", ex, _
				 "No remedy is available.", "Loc8Pict:cmd_Browse_Click")
			If rethrow Then Throw
			
		End Try

	End Sub

	Private Sub cmd_Cancel_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_Cancel.Click

		Pass_Data = "Cancel"
		Close()

	End Sub

	Private Sub cmd_Remove_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_Remove.Click

		Pass_Data = ""	'Changing the picture info to an empty string will have the affect of removing 
		Close()					'the picture from the student's record.

	End Sub

	Private Sub cmd_Save_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_Save.Click

		' Static guard against re-entry while ShowMsg is open; Finally clears it even after
		' Exit Sub.
		Static inProc As Boolean	'So we don't double up
		Dim wrkStr As String
		Dim fn As String

		If inProc Then Return

		Try
			inProc = True

			fn = txt_Location.Text.Trim
			' A blank location, name or format leaves fn empty, and saving an empty string has
			' the same effect as Remove.
			If fn.Length > 0 Then
				wrkStr = txt_Pict_Name.Text.Trim
				If wrkStr.Length > 0 Then
					fn = fn & wrkStr
					wrkStr = get_cbo_SelectedText(cbo_PicFormat)
					If wrkStr.Length > 0 Then
						fn = fn & "." & wrkStr
					Else fn = ""
					End If
					
				Else fn = ""
					
				End If
				
			End If
			' The existence check applies only to a non-empty name, so an empty result always
			' closes the form.
			If fn.Length > 0 AndAlso File.Exists(fn) = False Then
				'Missing the actual picture file
				wrkStr = "The picture's filename that you specified:" & crlf & crlf
				wrkStr = wrkStr & "      " & fn & crlf & crlf
				wrkStr = wrkStr & "cannot be found. Please specify a picture" & crlf
				wrkStr = wrkStr & "and location that can be saved."
				ShowMsg(wrkStr, "Picture Not Found")
				Exit Sub
				
			End If

			'Return filename to specify the picture for the student
			Pass_Data = fn
			Close()

		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235303, "Error saving file name and location.", ex, _
				 "No remedy is available.", "Loc8Pict:cmd_Save_Click")
			If rethrow Then Throw
			
		Finally
			inProc = False
			
		End Try

	End Sub

	Private Sub Check_KeyPress_FileName(ByVal sender As Object, ByVal e As TextCompositionEventArgs) _
				Handles txt_Location.PreviewTextInput

		KeypressValidate_FileName(sender, e)

	End Sub

	Private Sub Check_KeyPress_Text(ByVal sender As Object, ByVal e As TextCompositionEventArgs) _
				Handles txt_Pict_Name.PreviewTextInput
		
		KeypressValidate_Text(sender, e)
		
	End Sub

	Private Sub txt_MouseUp(ByVal sender As Object, ByVal e As DependencyPropertyChangedEventArgs) _
		Handles txt_Location.IsMouseCaptureWithinChanged,
			txt_Pict_Name.IsMouseCaptureWithinChanged
		
		' The cast is valid only because just these two TextBoxes are wired to this handler.
		Dim txtbx As TextBox = CType(sender, TextBox)
		MouseClickInTextbox(txtbx)
		
	End Sub

	Private Sub txt_Location_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles txt_Location.GotFocus

		DisplayInfo.Text = "This is the folder name where the student's picture is stored."
		
	End Sub

	Private Sub txt_Location_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs) _
			Handles txt_Location.PreviewLostKeyboardFocus
		
		' Static guard, because ShowMsg and txt_Location.Focus below can raise this focus
		' event again before the first call ends.
		Static inproc as Boolean 'So we don't double up 
		
		Dim wrkStr As String
		Dim tmpStr As String
		Dim fn As String		'fn is Filename

		If inproc Then Return
		
		If txt_Location.IsReadOnly Then Exit Sub
		
		Try
			inproc = True
			
			tmpStr = txt_Location.Text.Trim
			If tmpStr.Length = 0 Then Exit Sub
			' The trailing backslash is needed because the folder is later joined directly to
			' the file name, here and in the other handlers.
			If tmpStr.EndsWith("\") = False Then
				tmpStr = tmpStr & "\"
			End If

			If Directory.Exists(tmpStr) = False Then
				wrkstr = "The specified directory could not be found." & crlf
				wrkstr = wrkstr & "Please enter an existing directory, or" & crlf
				wrkstr = wrkstr & "use the 'Browse' button to find the directory."
				ShowMsg(wrkstr, "Invalid Directory")
				txt_Location.Text = ""
				txt_Location.Focus()

			Else
				txt_Location.Text = tmpStr

				'Now, check if the picture exists
				wrkStr = txt_Pict_Name.Text.Trim
				If wrkStr.Length = 0 Then Exit Sub
				' With no extension typed, the combo's format is used, or ".*" when none is
				' chosen so Dir_FN can match any extension.
				If wrkStr.Contains(".") = False Then
					'Cobble the missing pieces together
					fn = First_Word(get_cbo_SelectedText(cbo_PicFormat))
					If fn.Length = 0 Then
						wrkStr = wrkStr & ".*"
					Else wrkStr = wrkStr & "." & fn
					End If

				End If
									 
				' Dir_FN's result is appended to the folder to build the preview path; an
				' empty result leaves the current preview unchanged.
				fn = Dir_FN(tmpStr & wrkStr)
				If fn.Length > 0 Then
					'We have a match
					
					Try
						img_Picture.Source = New BitmapImage(New Uri(tmpStr & fn, UriKind.Absolute))
						'Throws an exception if the picture cannot be displayed...
					
					Catch ex As Exception
						wrkStr = "That student's picture cannot be displayed (" & tmpStr & fn & ")." & _
											crlf & "Error: " & ex.Message
						ShowMsg(wrkStr, "Could display student's picture")
						If uiTrace Then Logit.LogMulti( _
									"Loc8Pict.txt_Location.PreviewLostKeyboardFocus: Error displaying picture: " & crlf & wrkStr)

					End Try
							
				End If
						
			End If

		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235305, _
							"Error checking filename.", ex, _
							"No remedy is available.", "Loc8Pict:Spec_Loc_Validating")
			If rethrow Then Throw
			
		Finally
			inproc = False
			
		End Try
			
		
	End Sub

	Private Sub txt_Pict_Name_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles txt_Pict_Name.GotFocus

		DisplayInfo.Text = "This is the file name of the student's picture."
		
	End Sub

	Private Sub txt_Pict_Name_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs) _
			Handles txt_Pict_Name.PreviewLostKeyboardFocus
		
		' VB names are not case sensitive, so inproc and inProc below are the same Static
		' flag.
		Static inproc as Boolean  'So we don't double up
		
		Dim wrkStr As String
		Dim tmpStr As String
		Dim fn As String		'fn is filename

		If inproc Then Return

		If txt_Pict_Name.IsReadOnly Then Exit Sub

		Try
			inProc = True
			
			tmpStr = txt_Location.Text.Trim
			' An empty location skips all checks without a message.
			If tmpStr.Length <> 0 Then

				If tmpStr.EndsWith("\") = False Then
					tmpStr = tmpStr & "\"
				End If

				If Directory.Exists(tmpStr) = False Then
					wrkstr = "The specified directory could not be found." & crlf
					wrkstr = wrkstr & "Please enter an existing directory, or" & crlf
					wrkstr = wrkstr & "use the 'Browse' button to find the directory."
					ShowMsg(wrkstr, "Invalid Directory")
					txt_Location.Text = ""
					txt_Location.Focus()

				Else
					txt_Location.Text = tmpStr

					'Now, check if the picture exists
					wrkStr = txt_Pict_Name.Text.Trim
					If wrkStr.Length = 0 Then Exit Sub

					If wrkStr.Contains(".") = False Then
						'Cobble the missing pieces together
						fn = First_Word(get_cbo_SelectedText(cbo_PicFormat))
						If fn.Length = 0 Then
							wrkStr = wrkStr & ".*"
						Else wrkStr = wrkStr & "." & fn
						End If

					End If

					' This preview has no inner Try, so an unreadable image goes to the
					' general handler below instead of the display message.
					fn = Dir_FN(tmpStr & wrkStr)
					If fn.Length > 0 Then
						'We have a match
						img_Picture.Source = New BitmapImage(New Uri(tmpStr & fn, UriKind.Absolute))
					End If
							
				End If

			End If

		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235304, _
					"Error checking filename.", ex, _
					"No remedy is available.", "Loc8Pict:txt_Pict_Name_PreviewLostKeyboardFocus")
			If rethrow Then Throw
			
		Finally
			inProc = False
			
		End Try

		
	End Sub

	Private Sub cbo_PreviewTextInput(ByVal sender As Object, ByVal e As TextCompositionEventArgs) _
					Handles cbo_PicFormat.PreviewTextInput
		
		chk_cbo_Input(sender, e)
		
	End Sub

	Private Sub cbo_PicFormat_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cbo_PicFormat.GotFocus

		DisplayInfo.Text = "This is the format used to store the student's picture."
		
	End Sub

	Private Sub cbo_PicFormat_SelectionChanged(ByVal sender As Object, ByVal e As Controls.SelectionChangedEventArgs) _
			Handles cbo_PicFormat.SelectionChanged
		
		Dim origFN As String
		Dim fn As String
		Dim loc As String
		
		origFN = First_Word(get_cbo_SelectedText(cbo_PicFormat))
		If origFN.Length = 0 Then Exit Sub
			
		fn = txt_Pict_Name.Text.Trim
		If fn.Length = 0 Then Exit Sub

		loc = txt_Location.Text.Trim
		' The location is used as typed, so the path is correct only when it already ends in
		' "\", which the focus handlers ensure.
		If loc.Length = 0 Then Exit Sub
			
		'OK has all the info required
		origFN = loc & fn & "." & origFN
		' Only an existing file replaces the preview; otherwise the previous picture stays on
		' screen.
		If File.Exists(origFN) Then
			'We have a match
			
			Try
				img_Picture.Source = New BitmapImage(New Uri(origFN, UriKind.Absolute))
						
			Catch ex As Exception
				fn = "That student's picture cannot be displayed (" & origFN & ")." & _
									crlf & "Error: " & ex.Message
				ShowMsg(fn, "Could display student's picture")
				If uiTrace Then Logit.LogMulti( _
									"Loc8Pict.cbo_PicFormat.SelectionChanged: Error displaying picture: " & crlf & fn)
										
			End Try
					
		End If
		
	End Sub

End Class 'Loc8Pict
