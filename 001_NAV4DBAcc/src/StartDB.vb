' Holds shared program-wide state for the database access program, and restores or saves the size
' and position of five named windows through the application settings. SetWindow reads the stored
' height, width, top and left for a window name and applies them to the window object it is
' passed. SetWindowValues writes the supplied values back and saves the settings. Both methods
' send ordinary errors to the error handler on DB_Access, so that field must be set before they
' run. A damaged settings file is deleted and the settings are reloaded instead of being reported.
Option Compare Text
Imports System.IO
Imports System.Configuration
Imports System.Windows
Module StartDB
    ''' <summary>
    ''' Holds the result of the most recent HandleError call in this module; when it is True, the
    ''' caught exception is thrown again to the caller.
    ''' </summary>
    Friend rethrow As Boolean = False
    ''' <summary>
    ''' Carriage return followed by line feed, built from character codes 13 and 10.
    ''' </summary>
    Friend CRLF As String = Convert.ToChar(13) & Convert.ToChar(10)
    Friend _DB_VersionNo As Integer
    Friend NA_Globals As clsGlobals
    Friend DB_Access As Acc_DB
    Friend School_Number As Short

    Friend dbaTrace As Boolean
    Friend logit As Log2Ini

    ' pass string between windows
    Friend PassData As String = ""
    Friend BP_Assess As BloodPressures
    Friend Immunz_All As St_Immunz
    Friend TblsUpdated As TablesUpdated
    ''' <summary>
    ''' Writes to the log only when tracing is on and the text is not blank after trimming, so
    ''' whitespace-only text is dropped. logit must be assigned whenever dbaTrace is True.
    ''' </summary>
    Friend Sub Put2LogFile(ByVal txt As String)
        If dbaTrace AndAlso txt.Trim.Length > 0 Then logit.LogMulti(txt)
    End Sub
    ''' <summary>
    ''' wnd is cast to the concrete window type that matches the name. A name with no Case does
    ''' nothing. A window of the wrong type makes CType throw, and the general Catch below reports
    ''' it.
    ''' </summary>
    Friend Sub SetWindow(wndName As String, ByRef wnd As Object)
        Try
            Dim wht As Integer
            Dim wwid As Integer
            Dim wtop As Integer
            Dim wlft As Integer
            Select Case wndName.ToUpper
                Case "ERROR_DISP"
                    wht = My.Settings.Error_Disp_Height
                    wwid = My.Settings.Error_Disp_Width
                    wtop = My.Settings.Error_Disp_Top
                    wlft = My.Settings.Error_Disp_Left
                    Dim w As Error_Disp = CType(wnd, Error_Disp)
                    w.Width = wwid
                    w.Height = wht
                    ' The stored position goes through SharedFns.CheckLocation before it is
                    ' assigned, so the window is placed only with the values that the check
                    ' leaves.
                    SharedFns.CheckLocation(wtop, wlft)
                    w.Top = wtop
                    w.Left = wlft
                    ' Asks WPF to re-render the window at its new size and position.
                    w.InvalidateVisual()
                Case "PROGBAR"
                    wht = My.Settings.ProgBar_Height
                    wwid = My.Settings.ProgBar_Width
                    wtop = My.Settings.ProgBar_Top
                    wlft = My.Settings.ProgBar_Left
                    Dim w As ProgBar = CType(wnd, ProgBar)
                    w.Width = wwid
                    w.Height = wht
                    SharedFns.CheckLocation(wtop, wlft)
                    w.Top = wtop
                    w.Left = wlft
                    w.InvalidateVisual()
                Case "ACC_LVL"
                    wht = My.Settings.Acc_lvl_Height
                    wwid = My.Settings.Acc_lvl_Width
                    wtop = My.Settings.Acc_lvl_Top
                    wlft = My.Settings.Acc_lvl_Left
                    Dim w As Acc_Lvl = CType(wnd, Acc_Lvl)
                    w.Width = wwid
                    w.Height = wht
                    SharedFns.CheckLocation(wtop, wlft)
                    w.Top = wtop
                    w.Left = wlft
                    w.InvalidateVisual()
                Case "EMAILUI"
                    wht = My.Settings.EmailUI_Height
                    wwid = My.Settings.EmailUI_Width
                    wtop = My.Settings.EmailUI_Top
                    wlft = My.Settings.EmailUI_Left
                    Dim w As EmailUI = CType(wnd, EmailUI)
                    w.Width = wwid
                    w.Height = wht
                    SharedFns.CheckLocation(wtop, wlft)
                    w.Top = wtop
                    w.Left = wlft
                    w.InvalidateVisual()
                Case "DBSELECT"
                    wht = My.Settings.dbselect_Height
                    wwid = My.Settings.dbselect_Width
                    wtop = My.Settings.dbselect_Top
                    wlft = My.Settings.dbselect_Left
                    Dim w As dbselect = CType(wnd, dbselect)
                    w.Width = wwid
                    w.Height = wht
                    SharedFns.CheckLocation(wtop, wlft)
                    w.Top = wtop
                    w.Left = wlft
                    w.InvalidateVisual()
            End Select
        Catch exConfig As ConfigurationException
            ' The inner ConfigurationErrorsException carries the path of the settings file that
            ' failed to load. Deleting that file and reloading lets the settings fall back to
            ' their defaults.
            File.Delete((CType(exConfig.InnerException, ConfigurationErrorsException)).Filename)
            My.Settings.Reload()
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Disp_AND_Log, 235307, "Error opening form " & wndName & ".",
                                                        ex, "No remedy is available.", "Generic.SetWindow")
            If rethrow Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' A zero argument means "leave this setting unchanged". For example, ("PROGBAR", 0, 800, 0, 0)
    ''' updates only ProgBar_Width to 800. If all four values are zero, or the name is unknown, the
    ''' method returns early and Save is skipped.
    ''' </summary>
    Friend Sub SetWindowValues(wndName As String, ht As Integer, wid As Integer, tp As Integer, lft As Integer)
        'certain forms are saved.- set in start.vb
        'here is just fill the values ready for creating the setting file.
        Try
            If ht = 0 And wid = 0 And tp = 0 And lft = 0 Then Exit Sub
            Select Case wndName.ToUpper
                Case "PROGBAR"
                    If ht <> 0 Then My.Settings.ProgBar_Height = ht
                    If wid <> 0 Then My.Settings.ProgBar_Width = wid
                    If tp <> 0 Then My.Settings.ProgBar_Top = tp
                    If lft <> 0 Then My.Settings.ProgBar_Left = lft
                Case "ERROR_DISP"
                    If ht <> 0 Then My.Settings.Error_Disp_Height = ht
                    If wid <> 0 Then My.Settings.Error_Disp_Width = wid
                    If tp <> 0 Then My.Settings.Error_Disp_Top = tp
                    If lft <> 0 Then My.Settings.Error_Disp_Left = lft
                Case "ACC_LVL"
                    If ht <> 0 Then My.Settings.Acc_lvl_Height = ht
                    If wid <> 0 Then My.Settings.Acc_lvl_Width = wid
                    If tp <> 0 Then My.Settings.Acc_lvl_Top = tp
                    If lft <> 0 Then My.Settings.Acc_lvl_Left = lft
                Case "EMAILUI"
                    If ht <> 0 Then My.Settings.EmailUI_Height = ht
                    If wid <> 0 Then My.Settings.EmailUI_Width = wid
                    If tp <> 0 Then My.Settings.EmailUI_Top = tp
                    If lft <> 0 Then My.Settings.EmailUI_Left = lft
                Case "DBSELECT"
                    If ht <> 0 Then My.Settings.dbselect_Height = ht
                    If wid <> 0 Then My.Settings.dbselect_Width = wid
                    If tp <> 0 Then My.Settings.dbselect_Top = tp
                    If lft <> 0 Then My.Settings.dbselect_Left = lft
                Case Else
                    Exit Sub
            End Select
            ' Persists the changed values so that SetWindow reads them the next time it runs.
            My.Settings.Save()
        Catch exConfig As ConfigurationException
            ' Same recovery as in SetWindow: the unreadable settings file is removed and the
            ' defaults are reloaded, so nothing from this call is saved.
            File.Delete((CType(exConfig.InnerException, ConfigurationErrorsException)).Filename)
            My.Settings.Reload()
        Catch ex As Exception
            ' Reports with both display and logging. The handler's return value decides whether
            ' the exception goes on to the caller.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Disp_AND_Log, 235307, "Error saving form size/location: " & wndName & ".",
                                                        ex, "No remedy is available.", "Generic.SetWindow")
            If rethrow Then Throw
        End Try
    End Sub
End Module
