' Restores a window's saved size and position from application settings. SetWindow chooses a group
' of settings by the window's name and reads that group's height, width, top and left into locals.
' It passes top and left through SharedFns.CheckLocation, applies all four values to the window
' and asks it to redraw. If the settings file cannot be read, it is deleted and the settings are
' reloaded. Any other error goes to the shared error handler, which decides whether to rethrow.
' Option Compare Text makes the Select Case string matches below ignore case.
Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off

Imports NAV4_DBAcc
Imports RenneFen.NA_GainAccess

Partial Module Generic


#Region "Previously Located in GenLib.vb"

#Region "Window Functions"

	''' <summary>
	''' The window passed in must be of the class that matches wndName, or DirectCast throws
	''' InvalidCastException, which the general handler reports. A name that matches no case leaves
	''' the window untouched with no error. The reference is never reassigned; only the window's
	''' properties are set.
	''' </summary>
	Public Sub SetWindow(wndName As String, ByRef wnd As Object)

		Try
			Dim height As Integer
			Dim width As Integer
			Dim top As Integer
			Dim left As Integer

			' The name is upper-cased, so "Admin" and "admin" both reach the "ADMIN" case. Each
			' case has the same steps, differing only in the settings keys and the window class.
			Select Case wndName.ToUpper
				Case Is = "ADMIN"
					height = My.Settings.Admin_Height
					width = My.Settings.Admin_Width
					top = My.Settings.Admin_Top
					left = My.Settings.Admin_Left
					' Option Strict On forbids late binding on Object, so wnd is cast to its
					' concrete class before Width, Height, Top and Left can be set.
					With DirectCast(wnd, Admin)
						.Width = width
						.Height = height
						' Top and left go to CheckLocation after they are read and before they are
						' applied, so any change it makes to them by reference reaches the window.
						' Width and height are not passed and are applied as stored.
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						' InvalidateVisual asks WPF to lay out and render the window again, so the
						' new size and position show without waiting for another change.
						.InvalidateVisual()
					End With
				Case Is = "CONTROLPANEL"
					' The ControlPanel settings use the CP_ prefix rather than the full window
					' name, so a new setting for this window must follow that prefix.
					height = My.Settings.CP_Height
					width = My.Settings.CP_Width
					top = My.Settings.CP_Top
					left = My.Settings.CP_Left
					With DirectCast(wnd, ControlPanel)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "DAYSMEDSPROCS"
					height = My.Settings.DaysMedsProcs_Height
					width = My.Settings.DaysMedsProcs_Width
					top = My.Settings.DaysMedsProcs_Top
					left = My.Settings.DaysMedsProcs_Left
					With DirectCast(wnd, DaysMedsProcs)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With

				Case Is = "STUDPICT"
					height = My.Settings.StudPict_Height
					width = My.Settings.StudPict_Width
					top = My.Settings.StudPict_Top
					left = My.Settings.StudPict_Left
					With DirectCast(wnd, StudPict)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "NA_GAINACCESS"
					height = My.Settings.NA_GainAccess_Height
					width = My.Settings.NA_GainAccess_Width
					top = My.Settings.NA_GainAccess_Top
					left = My.Settings.NA_GainAccess_Left
					With DirectCast(wnd, NA_GainAccess)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "NICNOCPROG"
					height = My.Settings.NicNocProg_Height
					width = My.Settings.NicNocProg_Width
					top = My.Settings.NicNocProg_Top
					left = My.Settings.NicNocProg_Left
					With DirectCast(wnd, NicNocProg)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()

					End With
				Case Is = "STUDENTINFO"
					height = My.Settings.StudentInfo_Height
					width = My.Settings.StudentInfo_Width
					top = My.Settings.StudentInfo_Top
					left = My.Settings.StudentInfo_Left
					With DirectCast(wnd, StudentInfo)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "VISITDTL"
					height = My.Settings.VisitDtl_Height
					width = My.Settings.VisitDtl_Width
					top = My.Settings.VisitDtl_Top
					left = My.Settings.VisitDtl_Left
					With DirectCast(wnd, VisitDtl)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "VISITS"
					height = My.Settings.Visits_Height
					width = My.Settings.Visits_Width
					top = My.Settings.Visits_Top
					left = My.Settings.Visits_Left
					With DirectCast(wnd, Visits)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "TODO_CLOCK"
					height = My.Settings.ToDo_Clock_Height
					width = My.Settings.ToDo_Clock_Width
					top = My.Settings.ToDo_Clock_Top
					left = My.Settings.ToDo_Clock_Left
					With DirectCast(wnd, ToDo_Clock)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "TODO_EDIT"
					height = My.Settings.ToDo_Edit_Height
					width = My.Settings.ToDo_Edit_Width
					top = My.Settings.ToDo_Edit_Top
					left = My.Settings.ToDo_Edit_Left
					With DirectCast(wnd, ToDo_Edit)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "GRPSCREEN"
					height = My.Settings.GrpScreen_Height
					width = My.Settings.GrpScreen_Width
					top = My.Settings.GrpScreen_Top
					left = My.Settings.GrpScreen_Left
					With DirectCast(wnd, GrpScreen)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "MEDENTRY"
					height = My.Settings.MedEntry_Height
					width = My.Settings.MedEntry_Width
					top = My.Settings.MedEntry_Top
					left = My.Settings.MedEntry_Left
					With DirectCast(wnd, MedEntry)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "IMMNOTC"
					height = My.Settings.ImmNotc_Height
					width = My.Settings.ImmNotc_Width
					top = My.Settings.ImmNotc_Top
					left = My.Settings.ImmNotc_Left
					With DirectCast(wnd, ImmNotc)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "ADMINCP"
					height = My.Settings.AdminCP_Height
					width = My.Settings.AdminCP_Width
					top = My.Settings.AdminCP_Top
					left = My.Settings.AdminCP_Left
					With DirectCast(wnd, AdminCP)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "PGMACCESS"
					height = My.Settings.PgmAccess_Height
					width = My.Settings.PgmAccess_Width
					top = My.Settings.PgmAccess_Top
					left = My.Settings.PgmAccess_Left
					With DirectCast(wnd, PgmAccess)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "SLIDINGSCALE"
					height = My.Settings.SlidingScale_Height
					width = My.Settings.SlidingScale_Width
					top = My.Settings.SlidingScale_Top
					left = My.Settings.SlidingScale_Left
					With DirectCast(wnd, SlidingScale)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				' Select Case compares the whole string, so "SLIDINGSCALECALC" reaches this case
				' and not the earlier "SLIDINGSCALE" one, even though one name begins with the
				' other.
				Case Is = "SLIDINGSCALECALC"
					height = My.Settings.SlidingScaleCalc_Height
					width = My.Settings.SlidingScaleCalc_Width
					top = My.Settings.SlidingScaleCalc_Top
					left = My.Settings.SlidingScaleCalc_Left
					With DirectCast(wnd, SlidingScaleCalc)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "IMPAIRASSESS"
					height = My.Settings.ImpairAssess_Height
					width = My.Settings.ImpairAssess_Width
					top = My.Settings.ImpairAssess_Top
					left = My.Settings.ImpairAssess_Left
					With DirectCast(wnd, ImpairAssess)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "LOC8CNTX"
					height = My.Settings.Loc8Cntx_Height
					width = My.Settings.Loc8Cntx_Width
					top = My.Settings.Loc8Cntx_Top
					left = My.Settings.Loc8Cntx_Left
					With DirectCast(wnd, Loc8Cntx)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				Case Is = "LOC8PICT"
					height = My.Settings.Loc8Pict_Height
					width = My.Settings.Loc8Pict_Width
					top = My.Settings.Loc8Pict_Top
					left = My.Settings.Loc8Pict_Left
					With DirectCast(wnd, Loc8Pict)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
				' The last case has no Case Else after it, so an unknown name ends the Select with
				' nothing applied.
				Case Is = "ENDOFYEAR"
					height = My.Settings.EndOfYear_Height
					width = My.Settings.EndOfYear_Width
					top = My.Settings.EndOfYear_Top
					left = My.Settings.EndOfYear_Left
					With DirectCast(wnd, EndOfYear)
						.Width = width
						.Height = height
						SharedFns.CheckLocation(top, left)
						.Top = top
						.Left = left
						.InvalidateVisual()
					End With
			End Select

		Catch xcp As System.Configuration.ConfigurationException
			' A settings file that will not load raises ConfigurationException. Its inner
			' exception is cast to ConfigurationErrorsException to get the path of that file,
			' which is then deleted. The window keeps its current size and position for this call.
			System.IO.File.Delete(DirectCast(xcp.InnerException, Configuration.ConfigurationErrorsException).Filename)
			' Reload re-reads the settings after the deletion, so later reads of My.Settings no
			' longer hit the file that failed and use default values instead.
			My.Settings.Reload()
		Catch ex As Exception
			' The flags are combined with Or, so the handler both shows a message box and writes
			' to the log.
			Dim action As Error_Handler.ErrActions = Error_Handler.ErrActions.Msgbx Or Error_Handler.ErrActions.WriteToLog
			' The window name goes into the message and "Generic.SetWindow" names the source. The
			' handler's answer is stored in the module-level rethrow variable.
			rethrow = errhdlr.HandleError(action, 235307, "Error opening form " & wndName & ".", ex,
			"No remedy is available.", "Generic.SetWindow")
			' Throw with no argument rethrows the caught exception with its original stack trace,
			' so the caller sees where the error began.
			If rethrow Then Throw
		End Try
	End Sub

#End Region 'Window Functions

#End Region 'Previously Located in GenLib.vb ------------------------------------------------------------------------------------------------------------

End Module
