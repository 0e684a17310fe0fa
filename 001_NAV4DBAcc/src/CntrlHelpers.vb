Option Compare Text
#Region "Imports statements"
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports System.Text
Imports System.IO
Imports System.Configuration
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Documents
Imports System.Windows.Controls
Imports System.Data.SqlClient
#End Region

''' <summary>
''' Shared helpers for WPF lists, drop-downs and grids. Most helpers expect the items to be
''' ComboBoxItem, ListBoxItem or ListViewItem objects created by the Add_ and Insert_ helpers, and
''' cast to those types. Option Compare Text applies to this file, so the =, &lt;, &lt;= operators
''' and Select Case on strings ignore case here. String.Compare, StartsWith and Contains are method
''' calls and are not affected.
''' </summary>
Public Module CntrlHelpers

    Public sortColumns As New Dictionary(Of ListView, GridViewColumnHeader)
    Public sortAdorners As New Dictionary(Of ListView, SortAdorner)

#Region "add_"
#Region "add_cbo_Item"
    ''' <summary>
    ''' Items added without a key carry -999. Get_cbo_SelectedKey returns -999 for them, not -1.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Add_cbo_Item(ByRef cbo As ComboBox, txt As String)
        Add_cbo_Item(cbo, txt, -999, False)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Add_cbo_Item(ByRef cbo As ComboBox, txt As String, slctd As Boolean)
        Add_cbo_Item(cbo, txt, -999, slctd)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Add_cbo_Item(ByRef cbo As ComboBox, txt As String, ky As Integer)
        Add_cbo_Item(cbo, txt, ky, False)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Add_cbo_Item(ByRef cbo As ComboBox, txt As String, ky As Integer, slctd As Boolean)
        Dim cbi As New ComboBoxItem With {
            .Content = txt,
            .Tag = ky,
            .IsSelected = slctd
        }
        cbo.Items.Add(cbi)
    End Sub
#End Region

#Region "add_lst_Item"
    ''' <summary>
    ''' Items added without a key carry -999 in Tag.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Add_lst_Item(ByRef lb As ListBox, txt As String)
        Add_lst_Item(lb, txt, -999, False)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Add_lst_Item(ByRef lb As ListBox, txt As String, slctd As Boolean)
        Add_lst_Item(lb, txt, -999, slctd)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Add_lst_Item(ByRef lb As ListBox, txt As String, ky As Integer)
        Add_lst_Item(lb, txt, ky, False)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Add_lst_Item(ByRef lb As ListBox, txt As String, ky As Integer, slctd As Boolean)
        Dim lbi As New ListBoxItem With {
            .Content = txt,
            .Tag = ky,
            .IsSelected = slctd
        }
        lb.Items.Add(lbi)
    End Sub
#End Region

#Region "add_lv_Item"
    ''' <summary>
    ''' Items added without a key carry -999 in Tag.
    ''' </summary>
    Public Sub Add_lv_Item(ByRef lv As ListView, txt As String)
        Add_lv_Item(lv, txt, -999, False)
    End Sub

    Public Sub Add_lv_Item(ByRef lv As ListView, txt As String, slctd As Boolean)
        Add_lv_Item(lv, txt, -999, slctd)
    End Sub

    Public Sub Add_lv_Item(ByRef lv As ListView, txt As String, ky As Integer)
        Add_lv_Item(lv, txt, ky, False)
    End Sub

    Public Sub Add_lv_Item(ByRef lv As ListView, txt As String, ky As Integer, slctd As Boolean)
        Dim lvi As New ListViewItem With {
            .Content = txt,
            .Tag = ky,
            .IsSelected = slctd
        }
        lv.Items.Add(lvi)
    End Sub
#End Region

#End Region

#Region "cbo_"
    ''' <summary>
    ''' Returns the index of the item equal to txt, or otherwise of the last item before the first
    ''' item that sorts after txt. The items are assumed to be in ascending order. For "Apple",
    ''' "Banana", "Cherry" with txt "Bz", "Cherry" is the first item after "Bz", so the index of
    ''' "Banana" (1) is returned. Returns -1 when the first item already sorts after txt, or when no
    ''' item sorts after it.
    ''' </summary>
    Public Function cbo_FindClosestMatch(ByRef ctrl As ComboBox, txt As String) As Integer
        Dim i As Integer
        Dim item_txt As String
        Dim cmprRslt As Integer
        Dim nearest As Integer = -1
        Dim len_txt As Integer = txt.Length
        If len_txt = 0 OrElse ctrl.Items.Count = 0 Then Return nearest
        ' All items are assumed to be of the same kind as the first item. A list that mixes
        ' ComboBoxItems with plain objects fails in the cast.
        Dim cbi_type As Boolean = ctrl.Items(0).GetType().ToString().Contains("ComboBoxItem")
        For i = 0 To ctrl.Items.Count - 1
            If cbi_type Then
                Dim cbi As ComboBoxItem = CType(ctrl.Items(i), ComboBoxItem)
                If cbi.Content Is Nothing Then
                    item_txt = ""
                Else
                    item_txt = cbi.Content.ToString().Trim()
                End If
                cbi = Nothing
            Else
                item_txt = ctrl.Items(i).ToString().Trim()
            End If
            If item_txt.Length = 0 Then Continue For
            ' Short items are padded with spaces to txt's length before comparing. For example,
            ' "Ab" becomes "Ab " against "Abc", and since the space sorts before "c", the item
            ' counts as before txt.
            cmprRslt = String.Compare(item_txt.PadRight(len_txt), txt, StringComparison.InvariantCultureIgnoreCase)
            If cmprRslt = -1 Then
                If item_txt.StartsWith(txt, StringComparison.InvariantCultureIgnoreCase) Then
                    nearest = i
                    Exit For
                End If
            ElseIf cmprRslt = 0 Then
                nearest = i
                Exit For
            Else
                ' The first item that sorts after txt ends the search, and the previous index is
                ' returned (-1 if that item is the first).
                nearest = i - 1
                Exit For
            End If
        Next
        Return nearest
    End Function

#Region "cbo_IsReadOnly"
    ''' <summary>
    ''' IsReadOnly has an effect only on an editable ComboBox, so IsEditable is forced on. The
    ''' combobox stays enabled so its text can still be selected and copied. Disabling each item
    ''' keeps the user from picking another entry. Every item must be a ComboBoxItem.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub cbo_IsReadOnly(ByRef cbo As System.Windows.Controls.ComboBox, bool As Boolean)
        ' Makes a ComboBox (dropdown) control readonly.
        ' is like disabled but visually different
        ' with text highlighted
        '
        cbo.IsReadOnly = bool
        cbo.IsEditable = True
        cbo.IsEnabled = True
        Dim cbi As ComboBoxItem
        For nn As Integer = 0 To cbo.Items.Count - 1
            cbi = CType(cbo.Items(nn), ComboBoxItem)
            cbi.IsEnabled = Not bool
            cbi.Focusable = Not bool
        Next
    End Sub
#End Region

#Region "cbo_Load_from_col"
    ''' <summary>
    ''' Replaces all items with the strings in col, in the same order, with an optional blank entry
    ''' first. Errors are logged only when tracing is on.
    ''' </summary>
    Public Function cbo_Load_from_col(ByRef cntrl As System.Windows.Controls.ComboBox,
                                            col As ObjectModel.Collection(Of String),
                                       add_Blank As Boolean) As Integer
        ' OBJECTIVE: Format a standard ComboBox (dropdown) control
        '            based on the datarows in the collection of strings.
        ' NOTES:     added so can use disp_Layouts or user columns.
        '-------------------------------------------------------------
        Dim cnt As Integer = 0
        Dim itm As String
        Dim msgTxt As String

        Try
            '...set the combobox items from the collection...
            cntrl.Items.Clear()
            cntrl.BeginInit()
            If add_Blank Then
                Add_cbo_Item(cntrl, " ")
            End If

            If col.Count = 0 Then  '...nothing else to do...
                ' EndInit must match the BeginInit above, including on this early return.
                cntrl.EndInit() '...inserted 11/7/2014...
                Return 0
            End If

            For Each itm In col
                Add_cbo_Item(cntrl, itm)
            Next
            cntrl.EndInit()
        Catch ex As Exception
            msgTxt = "Share_Rpts.cbo_Load_from_col: Error - " & ex.Message
            If StartDB.dbaTrace Then StartDB.logit.LogMulti(msgTxt)
        End Try
        Return cnt
    End Function
#End Region
#Region "cbo_Load_from_INI"
    ''' <summary>
    ''' Loads one configuration section; see the five-argument overload.
    ''' </summary>
    Public Function cbo_Load_from_INI(dbtyp As Short,
                                  ByRef cntrl As ComboBox,
                                      Section As String) As Integer
        Return cbo_Load_from_INI(dbtyp, cntrl, Section, False, False)
    End Function

    Public Function cbo_Load_from_INI(dbtyp As Short,
                                  ByRef cntrl As ComboBox,
                                      Section As String,
                                      add_Blank As Boolean) As Integer
        Return cbo_Load_from_INI(dbtyp, cntrl, Section, add_Blank, False)
    End Function

    ''' <summary>
    ''' Clears the combobox and fills it with the values of one configuration section. With twoflds,
    ''' each entry reads "name - value". The blank entry is added before the empty-section check, so
    ''' it appears even when the section has no entries. The returned count comes from Get_INI and
    ''' does not include the blank entry.
    ''' </summary>
    Public Function cbo_Load_from_INI(dbtyp As Short, ByRef cntrl As ComboBox,
                                      Section As String,
                                      add_Blank As Boolean, twoflds As Boolean) As Integer
        ' OBJECTIVE: Format a standard ComboBox (dropdown) control 
        '            based on entries in the database configuration file.
        ' NOTES:     Load the entries from the INI file into a temp table,
        '            use LINQ to query against this temp table,
        '            and place the entries into a combobox.
        ' RETURN:    the count of items loaded.
        '-------------------------------------------------------------
        Dim cnt As Integer = 0
        Dim itm As String
        Dim msgTxt As String

        Try
            Dim ini_Clr As New Ini_Data()
            cnt = ini_Clr.Get_INI(dbtyp, Section)

            ' Items are cleared only after Get_INI returns, so a failure there leaves the old
            ' items in place.
            cntrl.Items.Clear()
            cntrl.BeginInit()
            If add_Blank Then
                Add_cbo_Item(cntrl, " ")
            End If
            If cnt = 0 Then  '...nothing else to do...
                cntrl.EndInit()
                Return 0
            End If

            For Each kvp As IniDatum In ini_Clr
                itm = kvp.Key_Value
                If twoflds Then
                    itm = kvp.Key_Name & " - " & itm
                End If
                Add_cbo_Item(cntrl, itm)  '...add the item to the collection...
            Next
            cntrl.EndInit()
        Catch ex As Exception
            msgTxt = "Share_Rpts.cbo_Load_from_INI: Error - " & ex.Message
            If StartDB.dbaTrace Then StartDB.logit.LogMulti(msgTxt)
        End Try
        Return cnt
    End Function
#End Region
#Region "cbo_Load_from_Tbl"
    Public Sub cbo_Load_from_Tbl(dbtyp As Short,
                                 ByRef ctrl As System.Windows.Controls.ComboBox,
                                 tbl As String, fld As String)
        cbo_Load_from_Tbl(dbtyp, ctrl, tbl, fld, "", "", "")
    End Sub

    Public Sub cbo_Load_from_Tbl(dbtyp As Short,
                                     ByRef ctrl As System.Windows.Controls.ComboBox,
                                     tbl As String,
                                      fld As String,
                                     fld2 As String)
        cbo_Load_from_Tbl(dbtyp, ctrl, tbl, fld, fld2, "", "")
    End Sub

    Public Sub cbo_Load_from_Tbl(dbtyp As Short,
                                     ByRef ctrl As System.Windows.Controls.ComboBox,
                                     tbl As String, fld As String, fld2 As String,
                                     sql_clause As String)
        cbo_Load_from_Tbl(dbtyp, ctrl, tbl, fld, fld2, sql_clause, "")
    End Sub

    ''' <summary>
    ''' Fills the combobox from one column of a table, optionally joined with a second column as "a
    ''' - b". Duplicate texts are dropped, and the first occurrence is kept in reader order.
    ''' </summary>
    Public Sub cbo_Load_from_Tbl(dbtyp As Short,
                                 ByRef ctrl As System.Windows.Controls.ComboBox,
                                  tbl As String, fld As String,
                                 fld2 As String, sql_clause As String, FmtStr As String)
        ' OBJECTIVE: Format a standard ComboBox (dropdown) control 
        '            based on a databases table.
        ' NOTES: Parms tbl & fld can be the same.
        '        But if fld2 is the same as fld then no second field added.
        '        Add optional condition clause.  5/8/2013.
        '        Added FmtStr to allow other than string output. 1/9/2015.
        '-------------------------------------------------------------
        Dim msgTxt As String
        Dim do_fld2 As Boolean
        Dim do_fmt As Boolean
        Dim da_rd As SqlDataReader = Nothing
        Dim items As List(Of String)
        Dim inInit As Boolean = False

        Try
            ' The items are cleared before the query runs, so a failed query leaves the control
            ' empty or partly filled.
            ctrl.Items.Clear()

            '...some clean up...
            do_fld2 = (fld2.Trim.Length > 0)
            do_fmt = (FmtStr.Length > 0)

            '...create the sql...
            msgTxt = "SELECT " & fld & " AS FldData"
            ' tbl, fld, fld2 and sql_clause go into the SQL as text, not as parameters. Each must
            ' already be a valid column, table or condition.
            If do_fld2 Then msgTxt &= ", " & fld2 & " AS FldData2"
            ' The SQL Server NOLOCK hint reads without waiting on locks, so the list can include
            ' rows that are not yet committed.
            msgTxt &= " FROM " & tbl & " (Nolock)" 'Nolock for performance.
            If sql_clause.Trim.Length > 0 Then msgTxt &= " WHERE " & sql_clause

            da_rd = StartDB.DB_Access.Run_SQL_Select(dbtyp, msgTxt)

            '...get list of items to put in combobox...
            items = New List(Of String)
            ' With no rows, the control stays empty and BeginInit is not called.
            If da_rd.HasRows Then
                ctrl.BeginInit()
                inInit = True
                While da_rd.Read
                    msgTxt = GenDB.CatchNullToString(da_rd, 0)
                    ' FmtStr treats the first column as a number. Text that CDbl cannot convert
                    ' throws, which ends the load in the Catch (and ends the control's init there)
                    ' and keeps the items added so far.
                    If do_fmt Then msgTxt = SharedFns.BLZ(CDbl(msgTxt).ToString(FmtStr))
                    If do_fld2 Then
                        msgTxt &= " - " & GenDB.CatchNullToString(da_rd, 1)
                    End If
                    ' Duplicates are checked on the final text, after formatting and after the
                    ' second field is added.
                    If items.Contains(msgTxt) Then Continue While  '...already added...
                    items.Add(msgTxt) '...add the item to the collection...
                    Add_cbo_Item(ctrl, msgTxt)
                End While
                inInit = False
                ctrl.EndInit()
            End If
            Return
        Catch ex As Exception
            ' A row that failed part way leaves the control in BeginInit; the next load's
            ' BeginInit would throw.
            If inInit Then ctrl.EndInit()
            '...put up an error message...
            With StartDB.DB_Access.Error_Hndlr
                ' Error_Hndlr decides through StartDB.rethrow whether the error is thrown on to
                ' the caller.
                StartDB.rethrow = .HandleError(Error_Handler.ErrActions.ErrMsg, 235425, "Error retrieving list items from database.", ex, "No remedy is available.", "CntrlHelpers:cbo_Load_from_Tbl")
            End With
            If StartDB.rethrow Then Throw
            Return
        Finally
            ' The reader is closed on every path, including the early returns.
            StartDB.DB_Access.CloseDataReader(da_rd)
        End Try
    End Sub
#End Region
#Region "chk_cbo_Input"
    ''' <summary>
    ''' Refuses a key when the text it would produce is not the start of any item. The caller beeps
    ''' and the key is swallowed. Tab and Enter pass through untouched.
    ''' </summary>
    Public Sub chk_cbo_Input(ByRef sender As Object, ByRef e As TextCompositionEventArgs)
        ' Moves the cursor to the next combobox string that starts with the current letter typed.
        ' NOTES: The content of the combobox must be a "string", a "ComboBoxItem",
        '        or something that overrides "ToString".
        Dim txt As String = ""
        Dim rv As Integer = Chk_KeyPress(e, "Text", txt)
        Select Case rv
            Case Res.NoAction '...normal processing...
                Dim cbo As ComboBox = CType(sender, ComboBox)
                ' Matches against the whole text after the key, not just the typed character.
                If chk_cbo_StartsWith(cbo, txt, "") Then Exit Sub
            Case Res.User_Complete '...user is done with data entry...
                Exit Sub
        End Select
        SharedFns.SoundBeep()
        e.Handled = True
    End Sub
#End Region
#Region "chk_cbo_StartsWith"
    ''' <summary>
    ''' Returns True when some item starts with txt, ignoring case under the invariant culture. It
    ''' does not select anything.
    ''' </summary>
    Public Function chk_cbo_StartsWith(ByRef ctrl As System.Windows.Controls.ComboBox, txt As String, after_char As String) As Boolean
        ' OBJECTIVE: look for the next item in the combobox that
        '            starts with all the chars in txt.
        ' NOTES:  If after_char is not empty, only look at 
        '         the text following the after_char.
        ' RETURN: True if found, false otherwise.
        '------------------------------------------------------
        Dim i As Integer
        Dim indxChar As Integer
        Dim item_txt As String
        Dim result As Boolean = False

        Dim len_txt As Integer = txt.Length
        If len_txt = 0 OrElse ctrl.Items.Count = 0 Then Return result
        ' Parsing happens only when after_char is exactly one character. For "12 - Red" with
        ' after_char "-", only "Red" is compared. An item that ends with after_char compares as
        ' empty and never matches. An item without after_char is compared whole.
        Dim do_parse As Boolean = after_char.Length = 1
        Dim cbi_type As Boolean = ctrl.Items(0).GetType().ToString().Contains("ComboBoxItem")
        For i = 0 To ctrl.Items.Count - 1
            If cbi_type Then
                Dim cbi As ComboBoxItem = CType(ctrl.Items(i), ComboBoxItem)
                If cbi.Content Is Nothing Then
                    item_txt = ""
                Else
                    item_txt = cbi.Content.ToString().Trim()
                End If
                cbi = Nothing
            Else
                item_txt = ctrl.Items(i).ToString().Trim()
            End If
            If item_txt.Length = 0 Then Continue For
            '...see if we want just the part of the item_txt that follows after_char...
            If do_parse Then
                indxChar = item_txt.IndexOf(after_char)
                If indxChar > -1 Then
                    If item_txt.Length - 1 > indxChar Then
                        item_txt = item_txt.Substring(indxChar + 1).TrimStart()
                    Else
                        item_txt = ""
                    End If
                End If
            End If
            If item_txt.StartsWith(txt, StringComparison.InvariantCultureIgnoreCase) Then
                result = True
                Exit For
            End If
        Next
        Return result
    End Function
#End Region
#End Region

#Region "Chk_KeyPress"
    ''' <summary>Results of Chk_KeyPress</summary>
    Public Enum Res
        NoEntry = -1
        NoAction = 0
        User_Complete = 1
    End Enum

    ''' <summary>
    ''' Checks one typed key for a field type and builds allTxt, the text as it would read after the
    ''' key. This function never writes the control. The key reaches the control only when e.Handled
    ''' is left False. A caller that needs a filled-in date or time must copy allTxt back itself.
    ''' Filter names match without regard to case ("date" acts as "Date"). A name that is not listed
    ''' below, such as "Text", accepts every character.
    ''' </summary>
    Public Function Chk_KeyPress(e As System.Windows.Input.TextCompositionEventArgs,
                                 fltrType As String, ByRef allTxt As String) As Integer
        ' OBJECTIVE: See if the typed char is allowed.
        ' RETURN: Possible Values: 
        '   NoEntry(-1) Char invalid. 
        '   NoAction(0) Char OK but do not handle. 
        '   User_Complete(1) Char is valid/handled, allTxt containsBldr string so far. 
        '   For a datagrid cell, the datatype is determined by what 
        '       is returned in e.OriginalSource.Content.GetType.ToString.
        '   For TextBox or RichTextBox, the datatype comes from the fltrType parm.
        ' NOTES: When extended ASCII key are pressed, depending on
        '        the active codepage, the Unicode char passed to
        '        e.Text is the char at the ASCII value
        '        (Chr(asc(e.Text))).
        '-------------------------------------------------------------
        'NOTES: Need a programming switch to enable inserts; otherwise,
        ' overwrite existing char.  (Note: Success, Complete, and Overflow 
        ' are used by enterLib.)   5/15/2008.
        '
        '...parameter data...
        Dim val_rslt As Integer = Res.NoAction
        Dim keyPInt As Integer '...the numeric value of the key pressed...
        ' e.Text can hold more than one character. Only the first one is classified, but the whole
        ' string is inserted into allTxt.
        Dim selChar As String = e.Text

        '...if no key pressed, just return...
        If selChar.Length = 0 Then
            e.Handled = False
            Return val_rslt
        End If

        '...get the text in the cell or box...
        Dim selStart As Integer '...starting point of selected text...
        Dim selLen As Integer   '...length of selected text...
        ' The source is matched by type name, so any class whose name ends in DataGridCell or
        ' TextBox takes these paths. When the source is neither, allTxt keeps the value the caller
        ' passed in ByRef, and the selection is treated as position 0 with length 0.
        If e.OriginalSource.GetType().ToString.EndsWith("DataGridCell") Then
            Dim gridCell As DataGridCell = CType(e.OriginalSource, DataGridCell)
            '...figure out what type of element is in the cell...
            If gridCell.Content.GetType().ToString().EndsWith("TextBox") Then
                Dim txtBx As TextBox = CType(gridCell.Content, TextBox)
                allTxt = txtBx.Text
                selStart = txtBx.SelectionStart   '...starting point of selected text...
                selLen = txtBx.SelectionLength    '...length of selected text...
            Else
                allTxt = ""
                selStart = 0
                selLen = 0
            End If
        ElseIf e.OriginalSource.GetType().ToString.EndsWith("TextBox") Then
            Dim txtBx As TextBox = CType(e.OriginalSource, TextBox)
            allTxt = txtBx.Text
            selStart = txtBx.SelectionStart   '...starting point of selected text...
            selLen = txtBx.SelectionLength    '...length of selected text...
        End If

        '...process the key pressed...
        '   if val_rslt gets set to NoEntry, beep and set handled to true.
        keyPInt = Asc(selChar)
        ' Asc converts through the current code page, so codes above 127 depend on that page. The
        ' cases below rely only on codes under 128.
        Select Case keyPInt
            Case 3 '...Control-C = Copy.  Allowed...So let it happen and return...
                '...we only care if it is passed in the preview event...
                e.Handled = False
                Return Res.NoAction
            Case 8  '...ASCII 008 is a backspace...
                ' Computes the text after a backspace without passing the key on. For "abcd" with
                ' the caret at 2 and nothing selected, the result is "acd". With the selection
                ' starting at 1 for 2 characters, the result is "ad". With the caret at 0, the
                ' text is unchanged.
                If selStart > 0 AndAlso selStart <= allTxt.Length Then
                    If selLen > 0 Then '...replace the selected text with the backspace...
                        If (selStart + selLen) >= allTxt.Length Then
                            allTxt = allTxt.Substring(0, selStart)
                        Else
                            allTxt = allTxt.Substring(0, selStart) & allTxt.Substring((selStart + selLen))
                        End If
                    Else
                        '...remove the char to the left of the cursor,
                        If selStart >= allTxt.Length Then
                            allTxt = allTxt.Substring(0, selStart - 1)
                        Else
                            allTxt = allTxt.Substring(0, selStart - 1) & allTxt.Substring(selStart)
                        End If
                    End If
                End If
                ' Handled is True, so the control gets no text input for this key. The result
                ' exists only in allTxt.
                e.Handled = True
                Return Res.NoAction
            Case 9, 13  '...ASCII 009 = Tab, 013 = Enter...Allowed...
                '...let it happen...
                e.Handled = False
                ' Tab and Enter leave allTxt as it was and report User_Complete so the caller can
                ' end data entry.
                Return Res.User_Complete  '...user says done with data entry...
            Case 22  '..Allowed...(Ctrl-V: Paste.)
                '...let it happen...
                e.Handled = False
                Return Res.NoAction
            Case 24  '..Allowed...(Ctrl-X: Cut.) But not sure how to disable after key down event occurs.
                '...let it happen...
                e.Handled = False
                Return Res.NoAction
            Case 26  '..NOT Allowed...(Ctrl-z: Undo.)
                '...don't do anything.  minimize possible action x-fer...
                e.Handled = False
                Return Res.NoAction
            ' A space is refused only for Date, Integer and Real. Every other filter falls through
            ' to the insertion step.
            Case 32  '...ASCII 032 is a space...Not allowed for numeric or date...
                Select Case fltrType
                    Case "Date", "Integer", "Real"
                        val_rslt = Res.NoEntry
                End Select
            Case 40  '...the left paren...Only allowed once for phone...
                Select Case fltrType
                    Case "Integer", "Real", "Date", "Time"
                        val_rslt = Res.NoEntry
                    Case "Phone"
                        If allTxt.Contains("(") Then
                            val_rslt = Res.NoEntry
                        End If
                End Select
            Case 41  '...the right paren...Only allowed once for phone...
                Select Case fltrType
                    Case "Integer", "Real", "Date", "Time"
                        val_rslt = Res.NoEntry
                    Case "Phone"
                        If allTxt.Contains(")") Then
                            val_rslt = Res.NoEntry
                        End If
                End Select
            Case 44  '...the comma...Not allowed for date, phone or time...
                Select Case fltrType
                    Case "Date", "Phone", "Time"
                        val_rslt = Res.NoEntry
                End Select
            Case 45  '...the minus sign.  Can be negative num...or special char for date/time...
                Select Case fltrType
                    Case "Integer", "Real"
                        ' A minus sign is accepted for numbers only on empty text or with the
                        ' caret at 0. Any minus signs already present are removed here, and the
                        ' insertion step below puts the typed one in front.
                        If allTxt.Length = 0 OrElse selStart = 0 Then
                            '...for numeric, typing in a negative num...
                            allTxt = allTxt.Trim.Replace("-", "")
                        Else
                            val_rslt = Res.NoEntry
                        End If
                    Case "Date"
                        '...date, could use as special separator char...
                        If allTxt.Length = 0 Then
                            val_rslt = Res.NoEntry
                        Else
                            ' The swap to "/" changes only the copy in allTxt. e.Text is not
                            ' changed, and Handled stays False.
                            selChar = "/"
                        End If
                    Case "Time"
                        val_rslt = Res.NoEntry
                End Select
            Case 46  '...the period...only allowed with reals (one is enough...)
                Select Case fltrType
                    Case "Date", "Phone", "Time", "Integer"
                        val_rslt = Res.NoEntry
                    Case "Real"
                        If allTxt.Contains(".") Then
                            '...only one allowed...
                            val_rslt = Res.NoEntry
                        End If
                End Select
            Case 47  '...the forward slash.  special separator char for date/time...
                Select Case fltrType
                    Case "Phone", "Time", "Integer", "Real"
                        val_rslt = Res.NoEntry
                    ' When the whole text is selected, the text is treated as empty. Since
                    ' SelectionStart + SelectionLength can never exceed the length, Length =
                    ' selLen - selStart holds only for start 0 with a full selection, or for empty
                    ' text. For example, "1/2/23" selected from 0 for 6 characters counts as
                    ' empty.
                    Case "Date"
                        ' Use today if date is empty.
                        '...inserted thanksgiving, 2014...
                        If allTxt.Length = (selLen - selStart) Then allTxt = ""
                        '...set up the mm/dd/yy format...
                        Dim pos As Integer = allTxt.IndexOf("/")
                        ' Looks for a second slash only when the first slash is not the last
                        ' character. "1/2" followed by "/" is accepted, but "1/2/" followed by "/"
                        ' is refused because a second slash already exists.
                        If pos > -1 AndAlso allTxt.Length > (pos + 1) Then
                            pos = allTxt.IndexOf("/", pos + 1)
                            If pos > -1 Then
                                val_rslt = Res.NoEntry
                            End If
                        ElseIf allTxt.Length = 0 Then
                            '...the text is empty.  fill in today's date...
                            allTxt = Date.Today.ToString("M/dd/yy")
                            ' On empty text the slash fills in today's date as month without a
                            ' leading zero, then a two-digit day and a two-digit year. Handled is
                            ' True, so the slash itself is not typed. User_Complete tells the
                            ' caller to take allTxt.
                            e.Handled = True
                            Return Res.User_Complete
                        End If
                End Select
            ' Digits are accepted for every filter, including Phone and Date.
            Case 48 To 57  '...number...always allowed...
            Case 58  '...Allowed with time or file system stuff...
                Select Case fltrType
                    Case "Phone", "Integer", "Real", "Date"
                        val_rslt = Res.NoEntry
                    ' A colon is accepted once for Time and FileName. A full selection counts as
                    ' empty, using the same rule as the date slash.
                    Case "Time", "FileName"
                        '...does not like certain chars in filenames, so make sure others are not used,
                        If allTxt.Length = (selLen - selStart) Then allTxt = ""
                        If allTxt.Contains(":") Then
                            val_rslt = Res.NoEntry
                        ElseIf fltrType = "Time" AndAlso allTxt.Length = 0 Then
                            '...the text is empty.  fill in the Time...
                            allTxt = SharedFns.FmtTime(CInt(Date.Now.ToString("HHmm")))
                            ' On empty Time text, the colon fills in the current time. HHmm is
                            ' read as an integer, so 14:05 gives 1405 and 09:30 gives 930 (the
                            ' leading zero is dropped) before FmtTime formats it.
                            e.Handled = True
                            Return Res.User_Complete
                        End If
                End Select
            Case Else  '...everything else...
                ' Letters and any other characters not handled above are refused for numeric, date
                ' and phone fields.
                Select Case fltrType
                    Case "Integer", "Real", "Date", "Phone"
                        val_rslt = Res.NoEntry
                    Case "Time"
                        ' String.Contains is an ordinal check, so "apm" and "APM" are tested
                        ' separately. Lowercase a, p and m are shifted by 32 to uppercase; for
                        ' example, 97 ("a") becomes 65 ("A"). This shift changes allTxt only.
                        If Not "APM".Contains(selChar) Then
                            '...convert the char to uppercase...
                            If "apm".Contains(selChar) Then
                                selChar = Chr(Asc(selChar) - 32) '...convert to upper case...
                            Else
                                val_rslt = Res.NoEntry
                            End If
                        End If
                    ' FileName accepts letters and the listed symbols here. Digits, space, comma,
                    ' period, minus, the parentheses, slash and a single colon are settled by the
                    ' earlier cases.
                    Case "FileName"
                        '...does not like certain chars in filenames...
                        If Not ("~!@#$%^&*_+={}[]\;<>?" & "ABCDEFGHIJKLMNOPQRSTUVWXYZ" &
                                "abcdefghijklmnopqrstuvwxyz").Contains(selChar) Then
                            val_rslt = Res.NoEntry
                        End If
                End Select
        End Select

        ' NoEntry beeps and swallows the key, so the control never sees it.
        If val_rslt = Res.NoEntry Then
            SharedFns.SoundBeep()
            e.Handled = True
        Else
            '...insert the pressed key into the all text string...
            If selStart >= 0 AndAlso selStart <= allTxt.Length Then
                If selLen > 0 Then
                    If (selStart + selLen) >= allTxt.Length Then
                        allTxt = allTxt.Substring(0, selStart) & selChar
                    Else
                        allTxt = allTxt.Substring(0, selStart) & selChar & allTxt.Substring((selStart + selLen))
                    End If
                ElseIf selStart >= allTxt.Length Then
                    allTxt &= selChar
                Else
                    allTxt = allTxt.Substring(0, selStart) & selChar & allTxt.Substring(selStart)
                End If
            End If
            e.Handled = False
        End If

        ' Returns NoAction for an accepted key that needs no further handling, NoEntry for a
        ' refused key, and User_Complete only from the early returns above.
        Return val_rslt
    End Function
#End Region

#Region "Clone_Combobox"
    ''' <summary>
    ''' Replaces the target's items with copies of the source's items. Plain items become
    ''' ComboBoxItems with key -999. The item kind is decided by the first source item.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Clone_Combobox(ByRef cbo_src As ComboBox, ByRef cbo_targ As ComboBox)
        ' Clones a combobox.
        '
        Dim i As Integer
        Dim cbi As ComboBoxItem

        cbo_targ.Items.Clear()
        If cbo_src.Items.Count = 0 Then
            Exit Sub
        End If
        Dim cbo_type As Boolean = CStr(cbo_src.Items(0).GetType.ToString()).Contains("ComboBoxItem")
        Try
            cbo_targ.BeginInit()
            For i = 0 To cbo_src.Items.Count - 1
                If cbo_type Then
                    cbi = CType(cbo_src.Items(i), ComboBoxItem)
                    cbo_targ.Items.Add(Copy_cbo_Item(cbi))
                Else
                    Add_cbo_Item(cbo_targ, cbo_src.Items(i).ToString())
                End If
            Next
        Catch ex As Exception
            StartDB.Put2LogFile("CntrlHelpers.Clone_Combobox: Error - " & ex.Message)
        Finally
            ' EndInit in Finally matches BeginInit even when a copy fails. The early exit above
            ' returns before BeginInit.
            cbo_targ.EndInit()
        End Try
    End Sub
#End Region

#Region "Copy_cbo_Item"
    ''' <summary>
    ''' Content and Tag are assigned, so both items refer to the same objects. This suits string
    ''' content. A visual element as Content cannot be shown in two items at once.
    ''' </summary>
    Public Function Copy_cbo_Item(ByRef cbi As ComboBoxItem) As ComboBoxItem
        ' Copy one combobox item to another.
        ' OBJECTIVE: To clone list boxes.
        '
        Dim withItems As New ComboBoxItem
        With cbi
            withItems.Content = .Content
            withItems.Tag = .Tag
            withItems.IsSelected = .IsSelected
        End With
        Return withItems
    End Function
#End Region

#Region "Copy_lst_Item"
    ''' <summary>
    ''' Same copy rule as Copy_cbo_Item: Content and Tag are shared, not duplicated.
    ''' </summary>
    Public Function Copy_lst_Item(ByRef lbi As ListBoxItem) As ListBoxItem
        ' Copy one list box item to another.
        ' OBJECTIVE: To clone list boxes.
        '
        Dim withItems As New ListBoxItem
        With lbi
            withItems.Content = .Content
            withItems.Tag = .Tag
            withItems.IsSelected = .IsSelected
        End With
        Return withItems
    End Function
#End Region

#Region "dg_"
    ''' <summary>
    ''' The grid must already be displayed and templated. A virtualized row or cell may not exist
    ''' yet, so the grid may scroll and the lookup is retried once. Can still return Nothing when
    ''' the cell is not generated.
    ''' </summary>
    Public Function dg_GetCell(ByRef dgGrid As DataGrid, nRow As Integer, nCol As Integer) As DataGridCell
        ' OBJECTIVE: Retrieve a cell from the DataGrid.
        ' RETURN:    Cell [ii, jj] of the specified DataGrid.
        '            If there is no cell at that location return null.
        ' NOTES: The data grid must already be displayed.
        '        If the cell we want is not visible, scroll the grid.
        '-------------------------------------------------------------

        '...make sure the indices are legal...
        If nRow < 0 OrElse nRow >= dgGrid.Items.Count Then
            Return Nothing
        End If
        Dim dgRow As DataGridRow = dg_GetRow(dgGrid, nRow)
        If dgRow Is Nothing Then     '...the row is out of bounds...
            Return Nothing
        End If

        Dim dgCell As DataGridCell = Nothing

        Dim dgPresenter As Primitives.DataGridCellsPresenter
        Dim rowObj As DependencyObject = dgRow
        dgPresenter = dg_GetVisualChild2(rowObj)
        If dgPresenter IsNot Nothing Then
            '...try to get the cell...
            dgCell = TryCast(dgPresenter.ItemContainerGenerator.ContainerFromIndex(nCol), DataGridCell)
            If dgCell Is Nothing Then
                '...try scrolling it into view and try again...
                dgGrid.ScrollIntoView(dgGrid.Items(nRow), dgGrid.Columns(nCol))
                dgCell = TryCast(dgPresenter.ItemContainerGenerator.ContainerFromIndex(nCol), DataGridCell)
            End If
        End If
        Return dgCell
    End Function
#Region "dg_GetRow"
    ''' <summary>
    ''' ContainerFromIndex returns Nothing for a virtualized row that is not on screen. The grid is
    ''' brought up to date and scrolled to the row before the second try. This can move the visible
    ''' part of the grid.
    ''' </summary>
    Public Function dg_GetRow(ByRef dgGrid As DataGrid, nRow As Integer) As DataGridRow
        ' OBJECTIVE: Retrieve row nRow from the DataGrid.
        ' RETURN:    the specified row.
        ' NOTES: If the row is not visible, this will bring it into view.
        '        If the row index is out of range, it will return null.
        '-------------------------------------------------------------
        '...make sure the index is legal...
        If nRow < 0 OrElse nRow >= dgGrid.Items.Count Then
            Return Nothing
        End If

        Dim dgRow As DataGridRow = TryCast(dgGrid.ItemContainerGenerator.ContainerFromIndex(nRow), DataGridRow)
        If dgRow Is Nothing Then
            dgGrid.UpdateLayout()
            dgGrid.ScrollIntoView(dgGrid.Items(nRow))
            dgRow = CType(dgGrid.ItemContainerGenerator.ContainerFromIndex(nRow), DataGridRow)
        End If

        Return dgRow
    End Function

#End Region
    ''' <summary>
    ''' Depth-first search of the visual tree that returns the first DataGridCellsPresenter found.
    ''' Any exception stops the whole search and returns Nothing.
    ''' </summary>
    Public Function dg_GetVisualChild2(ByRef dgRow As DependencyObject) As Primitives.DataGridCellsPresenter
        ' OBJECTIVE: Retrieve the cells presenter visual child
        '            of a particular element from the DataGrid.
        ' RETURN:    a DataGridCellsPresenter item.
        '-------------------------------------------------------------
        Dim visualChild As DependencyObject
        Dim castedChild As Primitives.DataGridCellsPresenter = Nothing

        For ii As Integer = 0 To VisualTreeHelper.GetChildrenCount(dgRow) - 1
            visualChild = VisualTreeHelper.GetChild(dgRow, ii)
            Try
                castedChild = TryCast(visualChild, Primitives.DataGridCellsPresenter)
                If castedChild Is Nothing Then
                    castedChild = dg_GetVisualChild2(visualChild)
                End If
                If castedChild Is Nothing Then Continue For
                Exit For
            Catch
                castedChild = Nothing
                Exit For
            End Try
        Next

        Return castedChild
    End Function
#Region "dg_Refresh"
    ''' <summary>
    ''' Commits any pending edit, closes the edit state, and refreshes the view. WPF refuses
    ''' Items.Refresh during an edit or add transaction, so CommitEdit and CancelEdit must run
    ''' first. busy is Static and shared by all grids. It stops a handler that runs during the
    ''' refresh from starting another refresh.
    ''' </summary>
    Public Sub dg_Refresh(ByRef dgGrid As DataGrid)
        ' OBJECTIVE: Refresh the DataGrid.
        ' NOTES:     Similar to .Refresh() in previous versions
        '            of the PDS GUI.
        '-------------------------------------------------------------
        Static busy As Boolean = False

        If busy Then Exit Sub

        Try
            busy = True
            dgGrid.CommitEdit()
            dgGrid.CancelEdit()
            dgGrid.Items.Refresh()
        Catch ex As Exception
            StartDB.Put2LogFile("CntrlHelpers.dg_Refresh: Error - " & ex.Message)
        Finally
            busy = False
        End Try
    End Sub
#End Region
#Region "dg_SetCellFocus"
    ''' <summary>
    ''' Focuses the cell, puts focus in its TextBox, ComboBox or TextBlock, and starts editing. A
    ''' TextBox gets all its text selected. Any failure, including a cell with no Content, is
    ''' swallowed and skips BeginEdit. busy blocks re-entry from focus handlers.
    ''' </summary>
    Public Sub dg_SetCellFocus(dgGrid As DataGrid,
                               nRow As Integer, nCol As Integer)
        ' OBJECTIVE:  To set the focus on a particular cell in the DataGrid.
        ' RETURNS:    Nothing.
        ' NOTES: Since a DataGrid is a scrollable window,
        '        the specified cell need not be visible.
        '        If it is not visible, the grid will scroll to bring it into view.
        '        If the contents of the cell are in a TextBox, select all.
        '---------------------------------------------------------------------
        Static busy As Boolean = False
        Dim cel As DataGridCell
        Dim nam As String

        If busy Then Exit Sub

        Try
            busy = True
            cel = dg_GetCell(dgGrid, nRow, nCol)
            If cel IsNot Nothing Then    '...cell found...
                cel.Focus()
                nam = cel.Content.GetType().ToString()
                If nam.EndsWith("TextBox") Then
                    Try
                        Dim tb As TextBox = TryCast(cel.Content, TextBox)
                        If tb Is Nothing Then Exit Try
                        tb.SelectionStart = 0
                        tb.SelectionLength = tb.Text.Length
                        tb.Focus()
                    Catch ex As Exception
                    End Try
                ElseIf nam.EndsWith("ComboBox") Then
                    Try
                        Dim cbo As ComboBox = TryCast(cel.Content, ComboBox)
                        If cbo Is Nothing Then Exit Try
                        cbo.Focus()
                    Catch ex As Exception
                    End Try
                ElseIf nam.EndsWith("TextBlock") Then
                    Try
                        Dim tbl As TextBlock = TryCast(cel.Content, TextBlock)
                        If tbl Is Nothing Then Exit Try
                        tbl.Focus()
                    Catch ex As Exception
                    End Try
                End If
            End If
            ' BeginEdit acts on the grid's current cell, which the focus calls above have just
            ' moved.
            dgGrid.BeginEdit()
        Catch

        Finally
            busy = False
        End Try
    End Sub
#End Region
#Region "dg_SetCursorPosn"
    ''' <summary>
    ''' Puts the caret at posn in the cell's TextBox with nothing selected. Values below 1 go to 0,
    ''' and values past the end go to the end; for "abc", posn 5 puts the caret at 3. Other cell
    ''' contents are left alone.
    ''' </summary>
    Public Sub dg_SetCursorPosn(dgGrid As DataGrid,
                                nRow As Integer, nCol As Integer,
                                posn As Integer)
        ' OBJECTIVE:  Set the cursor in the identified column,
        '             and row to location posn.
        ' RETURNS:    Nothing.
        ' NOTES: Code properties of the column to call this to get behaviors like
        '        moveCtrl = GenColProps.None or GenColProps.Home,
        '        kpF2Replc = True or kpF2Insrt = True 
        '---------------------------------------------------------------------
        Dim cel As DataGridCell
        Dim nam As String

        cel = dg_GetCell(dgGrid, nRow, nCol)
        If cel Is Nothing Then    '...cell not found...
            Exit Sub
        End If
        nam = cel.Content.GetType().ToString()
        If nam.EndsWith("TextBox") Then
            Try
                Dim tb As TextBox = CType(cel.Content, TextBox)
                If tb.Text.Length = 0 OrElse posn < 1 Then
                    tb.SelectionStart = 0
                ElseIf tb.Text.Length < posn Then
                    tb.SelectionStart = tb.Text.Length
                Else
                    tb.SelectionStart = posn
                End If
                tb.SelectionLength = 0
                tb = Nothing
            Catch ex As Exception
            End Try
        ElseIf nam.EndsWith("TextBlock") Then
        End If
    End Sub
#End Region
#End Region

#Region "Form2Front"
    ''' <summary>
    ''' Brings the first window whose Title equals frm_id to the front. Under Option Compare Text
    ''' the match ignores case.
    ''' </summary>
    Public Sub Form2Front(frm_id As String)
        ' OBJECTIVE: Switch existing window to foreground.
        '-------------------------------------------------------------
        Dim indx As Integer
        Dim form_id As String
        For indx = 0 To Application.Current.Windows.Count - 1
            Try
                form_id = Application.Current.Windows(indx).Title
            Catch ex As Exception
                ' A window whose title cannot be read is treated as not matching.
                form_id = "Not Found"
            End Try
            If form_id = frm_id Then
                Form2Front(Application.Current.Windows(indx))
                Exit For
            End If
        Next indx
    End Sub
    ''' <summary>
    ''' Activates the window and makes it visible if it was hidden or collapsed.
    ''' </summary>
    Public Sub Form2Front(frm As Window)
        ' OBJECTIVE: Switch existing menu-based window to foreground.
        '-------------------------------------------------------------
        frm.Activate()
        If frm.Visibility <> Visibility.Visible Then frm.Visibility = Visibility.Visible

    End Sub
#End Region

#Region "Get_cbo_index"
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_cbo_index(ByRef ctrl As System.Windows.Controls.ComboBox,
                                  txt As String) As Integer
        Return Get_cbo_index(ctrl, txt, False, "", True)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_cbo_index(ByRef ctrl As System.Windows.Controls.ComboBox,
                                  txt As String, are_sorted As Boolean) As Integer
        Return Get_cbo_index(ctrl, txt, are_sorted, "", True)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_cbo_index(ByRef ctrl As System.Windows.Controls.ComboBox,
                                  txt As String, are_sorted As Boolean, after_char As String) As Integer
        Return Get_cbo_index(ctrl, txt, are_sorted, after_char, True)
    End Function

    ''' <summary>
    ''' Finds the index of the item whose text matches txt. First the selected item is checked, then
    ''' every item is scanned in order. If nothing is found and exactMatch is False, the search is
    ''' retried with the last character of txt removed. When do_parse is set, only the part of the
    ''' item after after_char is compared. Returns -1 for empty txt, an empty list, or no match.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_cbo_index(ByRef ctrl As ComboBox, txt As String,
                      are_sorted As Boolean, after_char As String, exactMatch As Boolean) As Integer
        ' OBJECTIVE: locate an item inside a combobox.
        ' NOTES: Was get_cbo_index.  Renamed to Get_cbo_index.  3/25/2013.
        '        Changed index to an integer.  If -1, the item was not found. 3/26/2013.
        '        Replaces cbo_Get_Index. 12/13/2015.
        ' RETURN: index if found, otherwise -1.
        '----------------------------------------------------------------
        Dim indx As Integer
        Dim indxChar As Integer
        Dim nrow As Integer
        Dim item_txt As String
        Dim item_txt2 As String
        ' busy is Static, so it is shared by every call on every combobox. It is raised only
        ' around the shortened retry, so the retry skips the selected-item check.
        Static busy As Boolean
        Dim result As Integer = -1
        Dim len_txt As Integer = txt.Length
        If len_txt = 0 OrElse ctrl.Items.Count = 0 Then Return result
        '...Only parse if after_char is a single character.  4/12/2017.
        Dim do_parse As Boolean = after_char.Length = 1

        ' Checks the selected item first, so a value that is already selected is returned without
        ' a scan.
        If Not busy Then
            '...is the answer the same as the previous search?
            nrow = ctrl.SelectedIndex
            If nrow > -1 AndAlso nrow < ctrl.Items.Count Then
                item_txt = ctrl.Items(nrow).ToString.Trim
                '...accommodate the after_char situation...
                If do_parse Then
                    indxChar = item_txt.IndexOf(after_char)
                    If indxChar > -1 Then
                        If item_txt.Length - 1 > indxChar Then
                            item_txt = item_txt.Substring(indxChar + 1).TrimStart()
                        Else
                            item_txt = ""
                        End If
                    End If
                End If
                ' For a partial match, only the first len_txt characters of the item are compared.
                If Not exactMatch Then
                    If item_txt.Length > len_txt Then
                        item_txt = item_txt.Substring(0, len_txt)
                    End If
                End If
                If String.Compare(txt, item_txt, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return nrow

            End If
        End If

        '...we need to check for a different match...
        Dim exitFound As Boolean

        '...changed to ComboBoxItems.  3/29/2013... 
        Dim cbi_type As Boolean = ctrl.Items(0).GetType.ToString.Contains("ComboBoxItem")
        exitFound = False
        For indx = 0 To ctrl.Items.Count - 1
            If cbi_type Then
                Dim cbi As ComboBoxItem = CType(ctrl.Items(indx), ComboBoxItem)
                If cbi.Content Is Nothing Then
                    item_txt = ""
                Else
                    item_txt = cbi.Content.ToString.Trim
                End If
                cbi = Nothing
            Else
                item_txt = ctrl.Items(indx).ToString.Trim
            End If
            If item_txt.Length > 0 Then
                If do_parse Then
                    indxChar = item_txt.IndexOf(after_char)
                    If indxChar > -1 Then
                        If item_txt.Length - 1 > indxChar Then
                            item_txt = item_txt.Substring(indxChar + 1).TrimStart()
                        Else
                            item_txt = ""
                        End If
                    End If
                End If
                If len_txt < item_txt.Length Then
                    item_txt2 = item_txt.Substring(0, len_txt)
                Else
                    item_txt2 = item_txt
                End If
                ' This compare ignores case under the current culture, while the selected-item
                ' check above uses the invariant culture.
                If String.Compare(txt, item_txt2, True) = 0 Then
                    If exactMatch Then
                        ' Under Option Compare Text this test ignores case. Given the prefix
                        ' already matched, it passes only when the item is no longer than txt. For
                        ' txt "Red", "Red" passes and "Reddish" does not.
                        If item_txt = item_txt2 Then
                            result = indx
                            exitFound = True
                            Exit For
                        End If
                    Else
                        result = indx
                        exitFound = True
                        Exit For
                    End If

                ElseIf are_sorted AndAlso txt < item_txt Then
                    ' With are_sorted, the first item that sorts after txt ends the scan. An exact
                    ' search then returns -1. A partial search returns that following item; for
                    ' example, txt "Bz" over "Apple", "Banana", "Cherry" returns the index of
                    ' "Cherry".
                    exitFound = True
                    If exactMatch Then
                        Exit For
                    Else
                        result = indx
                        Exit For
                    End If
                End If

            End If
        Next indx

        ' An exact search never retries with a shorter text.
        If exitFound OrElse exactMatch Then Return result

        '...didn't find it.  If exact match is unnecessary,
        '   try to find a partial match...
        txt = txt.Substring(0, len_txt - 1)
        ' Retries with one less character. For txt "Blx" over "Black", "Blue", "Red" without
        ' are_sorted, the retry with "Bl" returns the index of "Black". The retries stop when txt
        ' is empty, which returns -1.
        busy = True
        result = Get_cbo_index(ctrl, txt, are_sorted, after_char, exactMatch)
        busy = False

        Return result
    End Function
#End Region
    ''' <summary>
    ''' Returns the index of the first ComboBoxItem whose Tag parses to ky. Every item must be a
    ''' ComboBoxItem. Items added without a key carry -999, so ky -999 finds the first of them.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_cbo_index(ByRef ctrl As ComboBox, ky As Integer) As Integer
        ' Gets the combobox index of the item containing the key.
        Dim cbi As ComboBoxItem
        For i As Integer = 0 To ctrl.Items.Count - 1
            cbi = CType(ctrl.Items(i), ComboBoxItem)
            If cbi.Tag IsNot Nothing AndAlso ky = SharedFns.ParseInt(cbi.Tag.ToString(), -1) Then Return i
            cbi = Nothing
        Next
        Return -1
    End Function
#Region "Get_cbo_SelectedKey"
    ''' <summary>
    ''' Returns the parsed Tag of the selected item. Returns -1 when nothing is selected, the item
    ''' is not a ComboBoxItem, the Tag is Nothing, or the Tag does not parse. A stored key of -1
    ''' looks the same as these cases. Items added without a key return -999.
    ''' </summary>
    Public Function Get_cbo_SelectedKey(ByRef cbo As ComboBox) As Integer
        ' Gets the key of the current item from the cmbx_Select control.
        '
        Dim nam As String
        Dim indx As Integer = cbo.SelectedIndex
        If indx = -1 Then
            Return -1
        End If
        Try
            Dim itm As ComboBoxItem = CType(cbo.Items(indx), ComboBoxItem)
            nam = itm.Tag.ToString.Trim()
            Return SharedFns.ParseInt(nam, -1)
        Catch ex As Exception
            Return -1
        End Try
    End Function
#End Region
#Region "Get_cbo_SelectedText"
    ''' <summary>
    ''' Returns the trimmed Content of a selected ComboBoxItem. A plain item falls back to its
    ''' untrimmed ToString. Returns "" when nothing is selected.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_cbo_SelectedText(ByRef cbo As ComboBox) As String
        ' Gets the text of the current item from the cmbx_Select control.
        '
        Dim indx As Integer = cbo.SelectedIndex
        If indx = -1 Then
            Return ""
        End If
        Try
            Dim itm As ComboBoxItem = CType(cbo.Items(indx), ComboBoxItem)
            Return itm.Content.ToString.Trim()
        Catch ex As Exception
            Return cbo.Items(indx).ToString
        End Try
    End Function
#End Region

#Region "Get_cbo_Text"
    ''' <summary>
    ''' Same text rule as Get_cbo_SelectedText, for any index. Returns "" when the index is out of
    ''' range.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_cbo_Text(ByRef cbo As ComboBox, indx As Integer) As String
        '
        ' Gets the text of the combobox item at position indx.
        '
        Dim itm As ComboBoxItem

        If indx < 0 OrElse indx >= cbo.Items.Count Then
            Return ""
        End If
        Try
            itm = CType(cbo.Items(indx), ComboBoxItem)
            Return itm.Content.ToString.Trim()
        Catch ex As Exception
            Return cbo.Items(indx).ToString
        End Try
    End Function
#End Region

#Region "Get_Form_Index"
    Public Function Get_Form_Index(frm_id As String) As Integer

        Return Get_Form_Index(frm_id, 0)
    End Function

    ''' <summary>
    ''' prop 0 matches the window class name, prop 1 matches the start of the title, and any other
    ''' value acts as 0. Only titles are cut to frm_id's length, so "Orders" matches the title
    ''' "Orders - 5". Under Option Compare Text the match ignores case. Returns -1 for an empty
    ''' frm_id.
    ''' </summary>
    Public Function Get_Form_Index(frm_id As String, prop As Integer) As Integer
        ' OBJECTIVE: Change the foreground to a window if it is running.
        '            Seen if old PDS programs are running.
        ' NOTES: prop should be 0 if it is the class name, 1 if it is the window title.
        '        Allow the Form_id to be the begin of the string, in case it is
        '        too long to display.
        ' RETURN: Index into Application.Windows for the element associated
        '         with requested string, -1 if not found. Combines previous
        '         two types into one.
        '-------------------------------------------------------------
        Dim ii As Integer
        Dim prop_text As String
        Dim result As Integer = -1
        Dim frm_nmLen As Integer = frm_id.Length

        If frm_nmLen > 0 Then
            '...loop thru's all the windows...
            For ii = 0 To Application.Current.Windows.Count - 1
                Select Case prop
                    Case 0
                        prop_text = Application.Current.Windows(ii).GetType().Name
                    Case 1
                        prop_text = Application.Current.Windows(ii).Title
                    Case Else
                        prop_text = Application.Current.Windows(ii).GetType().Name
                End Select
                If prop_text.Length > frm_nmLen AndAlso prop = 1 Then
                    prop_text = prop_text.Substring(0, frm_nmLen)
                End If
                If prop_text = frm_id Then
                    result = ii
                    Exit For
                End If
            Next ii
        End If
        Return result
    End Function
#End Region
#Region "Get_lst_index"
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lst_index(ByRef ctrl As ListBox, txt As String) As Integer
        Return Get_lst_index(ctrl, txt, False, True)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lst_index(ByRef ctrl As ListBox, txt As String, are_sorted As Boolean) As Integer
        Return Get_lst_index(ctrl, txt, are_sorted, True)
    End Function

    ''' <summary>
    ''' Same search as the full Get_cbo_index, without after_char. Reads item text through
    ''' Get_lst_ItemText, so items that are not ListBoxItems, or that have no Content, compare as ""
    ''' and are skipped.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lst_index(ByRef ctrl As System.Windows.Controls.ListBox, txt As String,
                                  are_sorted As Boolean, exactMatch As Boolean) As Integer
        '
        ' OBJECTIVE: locate an item inside a listbox.
        ' NOTES: Replaces lst_Get_Index.  12/26/2014.
        '        Copied from Get_cbo_index.  1/12/2015.
        ' RETURN: index if found, otherwise -1.
        '
        Dim ii As Integer
        Dim item_txt As String
        Dim trunc_text As String
        Static busy As Boolean
        Dim result As Integer = -1
        Dim len_txt As Integer = txt.Length
        If len_txt = 0 OrElse ctrl.Items.Count = 0 Then Return result

        If Not busy Then
            '...is the answer the same as the previous search?
            ii = ctrl.SelectedIndex   '...selected pointer...
            If ii > -1 AndAlso ii < ctrl.Items.Count Then
                trunc_text = Get_lst_ItemText(ctrl, ii).Trim
                If Not exactMatch Then
                    If trunc_text.Length > len_txt Then
                        trunc_text = trunc_text.Substring(0, len_txt)
                    End If
                End If
                If String.Compare(txt, trunc_text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return ii
            End If
        End If

        '...we need to check for a different match...
        '   first locate one that matches through len_txt chars...
        Dim exitFound As Boolean

        '...changed to ListBoxItems.  3/29/2013... 
        exitFound = False
        For ii = 0 To ctrl.Items.Count - 1
            item_txt = Get_lst_ItemText(ctrl, ii).Trim
            If item_txt.Length > 0 Then
                If len_txt < item_txt.Length Then
                    trunc_text = item_txt.Substring(0, len_txt)
                Else
                    trunc_text = item_txt
                End If
                If String.Compare(txt, trunc_text, True) = 0 Then
                    If exactMatch Then
                        ' Under Option Compare Text this passes only when the item is no longer
                        ' than txt.
                        If item_txt = trunc_text Then
                            result = ii
                            exitFound = True
                            Exit For
                        End If
                    Else
                        result = ii
                        exitFound = True
                        Exit For
                    End If

                ElseIf are_sorted AndAlso txt < item_txt Then
                    exitFound = True
                    If exactMatch Then
                        Exit For
                    Else
                        result = ii
                        Exit For
                    End If
                End If

            End If
        Next ii

        If exitFound OrElse exactMatch Then Return result

        '...didn't find it.  try to find a partial match...
        txt = txt.Substring(0, len_txt - 1)

        ' Retries with one less character; busy skips the selected-item check on the retry.
        busy = True
        result = Get_lst_index(ctrl, txt, are_sorted, exactMatch)
        busy = False

        Return result
    End Function
#End Region
    ''' <summary>
    ''' Returns the index of the first item whose key equals ky. Every item must be a ListBoxItem
    ''' with a non-empty Tag.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lst_index(ByRef ctrl As ListBox, ky As Integer) As Integer
        For ii As Integer = 0 To ctrl.Items.Count - 1
            If ky = Get_lst_ItemKey(ctrl, ii) Then Return ii
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns -1 for an index out of range or a Tag that does not parse. A Tag of Nothing throws.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lst_ItemKey(ByRef lv As ListBox, indx As Integer) As Integer
        ' OBJECTIVE: Retrieve a ListBoxItem.Tag object 
        '            from a ListBoxItem (as an integer value).
        '------------------------------------------------------------------------
        Dim lbi As ListBoxItem
        Dim nam As String
        Dim result As Integer = -1

        If indx < 0 OrElse indx >= lv.Items.Count Then
            Return result
        End If
        lbi = CType(lv.Items(indx), ListBoxItem)
        nam = lbi.Tag.ToString()
        Return SharedFns.ParseInt(nam, -1)
    End Function

#Region "Get_lst_ItemText"
    ''' <summary>
    ''' Returns "" for an index out of range, an item that is not a ListBoxItem, or Content that is
    ''' Nothing.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lst_ItemText(ByRef lb As ListBox, indx As Integer) As String
        ' OBJECTIVE: Get the text from the identified item from a ListBox.
        '------------------------------------------------------------------
        Dim nam As String = ""
        If indx >= 0 AndAlso indx < lb.Items.Count Then
            Dim lbi As ListBoxItem = TryCast(lb.Items(indx), ListBoxItem)
            If lbi IsNot Nothing AndAlso lbi.Content IsNot Nothing Then
                nam = lbi.Content.ToString
            End If
        End If
        Return nam
    End Function
#End Region
    ''' <summary>
    ''' Builds "[Red][Blue]" from the selected items in list order, with each text trimmed. Blank
    ''' texts are left out. Every item must be a ListBoxItem with Content.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lst_ItemsSelected(ByRef lv As ListBox) As String
        ' OBJECTIVE: Creates a string containing all items currently selected
        '            from a ListBox.
        ' NOTES: The items are delimited thusly: [] 
        '------------------------------------------------------------------------
        Dim lbi As ListBoxItem
        Dim nam As String
        Dim result As String = ""
        For ii As Integer = 0 To lv.Items.Count - 1
            lbi = CType(lv.Items(ii), ListBoxItem)
            If lbi.IsSelected Then
                nam = lbi.Content.ToString.Trim()
                If nam.Length > 0 Then
                    result &= "[" & nam & "]"
                End If
            End If
            lbi = Nothing
        Next
        Return result
    End Function

#Region "Get_lst_Selections"
    ''' <summary>
    ''' Same "[a][b]" format as Get_lst_ItemsSelected, but the text is not trimmed and items that
    ''' are not ListBoxItems are skipped. The output is read back by Set_lst_Selections. Texts
    ''' containing "[" or "]" do not survive that round trip.
    ''' </summary>
    Public Function Get_lst_Selections(ByRef lst As System.Windows.Controls.ListBox) As String
        ' OBJECTIVE:  Get a list of the selected items in a listbox
        '             separated by square brackets.
        '             Works on both normal and multi-select listboxes.
        ' RETURNS:    A delimited list of selected items, separated
        '             by brackets (just like Get_lv_Selections()).
        ' NOTE:       Was Get_lv_Selections() before renames.
        '-------------------------------------------------------------------
        Dim txt As String = ""
        Dim txt2 As String
        Dim elmnt As ListBoxItem

        For indx As Integer = 0 To lst.Items.Count - 1
            elmnt = TryCast(lst.Items(indx), ListBoxItem)
            If elmnt Is Nothing Then Continue For
            If elmnt.IsSelected Then
                txt2 = elmnt.Content.ToString()
                If txt2.Trim.Length > 0 Then
                    txt = txt & "[" & txt2 & "]"
                End If
            End If
        Next indx
        Return txt
    End Function
#End Region

#Region "Get_lv_index"
    Public Function Get_lv_index(ByRef ctrl As ListView, txt As String) As Integer
        Return Get_lv_index(ctrl, txt, False, True)
    End Function

    Public Function Get_lv_index(ByRef ctrl As ListView, txt As String, are_sorted As Boolean) As Integer
        Return Get_lv_index(ctrl, txt, are_sorted, True)
    End Function

    ''' <summary>
    ''' Same search as Get_lst_index over ListViewItems. Get_lv_ItemText casts every item, so all
    ''' items must be ListViewItems with Content.
    ''' </summary>
    Public Function Get_lv_index(ByRef ctrl As System.Windows.Controls.ListView, txt As String,
                                 are_sorted As Boolean, exactMatch As Boolean) As Integer
        ' OBJECTIVE: locate an item inside a listview.
        ' NOTES: renamed Get_lv_index.  3/25/2013.
        '        Changed to return index into listview.
        '        -1 if not found.  3/25/2013.
        ' RETURN: index if found, otherwise -1.
        '------------------------------------------------------------
        Dim ii As Integer
        Dim item_txt As String
        Dim trunc_text As String
        Static busy As Boolean
        Dim result As Integer = -1
        Dim len_txt As Integer = txt.Length
        If len_txt = 0 OrElse ctrl.Items.Count = 0 Then Return result

        If Not busy Then
            '...is the answer the same as the previous search?
            ii = ctrl.SelectedIndex   '...selected pointer...
            If ii > -1 AndAlso ii < ctrl.Items.Count Then
                trunc_text = Get_lv_ItemText(ctrl, ii).Trim
                If Not exactMatch Then
                    If trunc_text.Length > len_txt Then
                        trunc_text = trunc_text.Substring(0, len_txt)
                    End If
                End If
                If String.Compare(txt, trunc_text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return ii
            End If
        End If

        '...we need to check for a different match...
        '   first locate one that matches through len_txt chars...
        Dim exitFound As Boolean

        '...changed to ListViewItems.  3/29/2013... 
        exitFound = False
        For ii = 0 To ctrl.Items.Count - 1
            item_txt = Get_lv_ItemText(ctrl, ii).Trim
            If item_txt.Length > 0 Then
                If len_txt < item_txt.Length Then
                    trunc_text = item_txt.Substring(0, len_txt)
                Else
                    trunc_text = item_txt
                End If
                If String.Compare(txt, trunc_text, True) = 0 Then
                    If exactMatch Then
                        If item_txt = trunc_text Then
                            result = ii
                            exitFound = True
                            Exit For
                        End If
                    Else
                        result = ii
                        exitFound = True
                        Exit For
                    End If

                ElseIf are_sorted AndAlso txt < item_txt Then
                    exitFound = True
                    If exactMatch Then
                        Exit For
                    Else
                        result = ii
                        Exit For
                    End If
                End If

            End If
        Next ii

        If exitFound OrElse exactMatch Then Return result

        '...didn't find it.  try to find a partial match...
        txt = txt.Substring(0, len_txt - 1)

        ' Retries with one less character; busy skips the selected-item check on the retry.
        busy = True
        result = Get_lv_index(ctrl, txt, are_sorted, exactMatch)
        busy = False

        Return result
    End Function
#End Region
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lv_ItemsChecked(ByRef lv As ListView) As String
        Return Get_lv_ItemsChecked(lv, "[]")
    End Function

    ''' <summary>
    ''' Only the first two characters of delim are used. "[]" gives "[a][b]". "~" gives "~a~b". An
    ''' empty delim also gives "~a~b", with no closing mark. The first item decides the kind:
    ''' dispSimpleItem, or else dispClrItem for every item.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Get_lv_ItemsChecked(ByRef lv As ListView, delim As String) As String
        ' OBJECTIVE: Creates a string containing all items currently checked
        '            from a ListView.
        ' NOTES: The items are delimited thusly: ~item~item~
        '        or by the first two characters of the delim parm
        '        ([]{}<> normally used).
        '------------------------------------------------------------------------
        Dim txt As String
        Dim bulletStart As String
        Dim bulletEnd As String
        Dim result As String = ""

        Select Case delim.Length
            Case 0
                bulletStart = "~"
                bulletEnd = ""
            Case 1
                bulletStart = delim
                bulletEnd = ""
            Case Else
                bulletStart = delim.Substring(0, 1)
                bulletEnd = delim.Substring(1, 1)
        End Select
        '...process according to what kind of list we have...
        If lv.Items.Count > 0 Then
            If TypeOf lv.Items(0) Is dispSimpleItem Then
                '...normal dispSimpleList...
                Dim withItems As dispSimpleItem
                For ii As Integer = 0 To lv.Items.Count - 1
                    withItems = CType(lv.Items(ii), dispSimpleItem)
                    If withItems.IsChecked Then
                        txt = withItems.Text.Trim
                        If txt.Length > 0 Then
                            result &= bulletStart & txt & bulletEnd
                        End If
                    End If
                    withItems = Nothing
                Next
            Else
                '...dispClrList...
                Dim withItems As dispClrItem
                For ii As Integer = 0 To lv.Items.Count - 1
                    withItems = CType(lv.Items(ii), dispClrItem)
                    If withItems.IsChecked Then
                        txt = withItems.Text.Trim
                        If txt.Length > 0 Then
                            result &= bulletStart & txt & bulletEnd
                        End If
                    End If
                    withItems = Nothing
                Next
            End If
        End If
        Return result
    End Function
#Region "Get_lv_ItemsSelected"
    Public Function Get_lv_ItemsSelected(ByRef lv As ListView) As String
        Return Get_lv_ItemsSelected(lv, "[]")
    End Function

    ''' <summary>
    ''' Same delimiter rules as Get_lv_ItemsChecked, but it reads IsSelected, and every item must be
    ''' a dispSimpleItem.
    ''' </summary>
    Public Function Get_lv_ItemsSelected(ByRef lv As ListView, delim As String) As String
        ' OBJECTIVE: Creates a string containing all items currently selected
        '            from a ListView.
        ' NOTES: The items are delimited thusly: ~item~item~
        '        or by the first two characters of the delim parm
        '        ([]{}<> normally used).
        '------------------------------------------------------------------------
        Dim withItems As dispSimpleItem
        Dim txt As String
        Dim bulletStart As String
        Dim bulletEnd As String
        Dim result As String = ""

        Select Case delim.Length
            Case 0
                bulletStart = "~"
                bulletEnd = ""
            Case 1
                bulletStart = delim
                bulletEnd = ""
            Case Else
                bulletStart = delim.Substring(0, 1)
                bulletEnd = delim.Substring(1, 1)
        End Select

        For ii As Integer = 0 To lv.Items.Count - 1
            withItems = CType(lv.Items(ii), dispSimpleItem)
            If withItems.IsSelected Then
                txt = withItems.Text.Trim
                If txt.Length > 0 Then
                    result &= bulletStart & txt & bulletEnd
                End If
            End If
            withItems = Nothing
        Next
        Return result
    End Function
#End Region
#Region "Get_lv_ItemText"
    ''' <summary>
    ''' Every item must be a ListViewItem with Content. lv_Load_from_INI adds plain strings, which
    ''' this cast does not accept.
    ''' </summary>
    Public Function Get_lv_ItemText(ByRef lv As System.Windows.Controls.ListView, indx As Integer) As String
        ' OBJECTIVE: Retrieve the Text of a ListViewItem from a ListView.
        '-------------------------------------------------------------
        Dim nam As String = ""

        If indx >= 0 AndAlso indx < lv.Items.Count Then
            nam = CType(lv.Items(indx), ListViewItem).Content.ToString
        End If

        Return nam
    End Function
#End Region
#Region "Get_Text_AfterDelete"
    ''' <summary>
    ''' For PreviewKeyDown, before the key changes the text. With nothing selected in "abcd" and the
    ''' caret at 2, Backspace gives "acd" and Delete gives "abd". With the caret at the end,
    ''' Backspace gives "abc" and Delete leaves "abcd"; with the caret at 0, Backspace leaves
    ''' "abcd". With "bc" selected, either key gives "ad". A selection covering the whole text gives
    ''' "". Returns "" when the source is not a TextBox.
    ''' </summary>
    Public Function Get_Text_AfterDelete(ByVal e As System.Windows.Input.KeyEventArgs) As String
        ' Gets the text in a TextBox after a Delete or Backspace key has been pressed.
        ' NOTE: to be used with the PreviewKeyDown event (so event is not handled yet)
        ' Accounts for a selection being active.
        Dim allTxt As String = ""
        Dim bkSpc As Integer = If(e.Key = Key.Back, 1, 0)
        Try
            '...get the text in the text box...
            Dim txtBx As TextBox = TryCast(e.OriginalSource, TextBox)
            If txtBx Is Nothing Then Return allTxt
            Dim selStart As Integer     '...starting point of selected text...
            Dim selLen As Integer       '...length of selected text...
            With txtBx
                selStart = .SelectionStart  '...starting point of selected text...
                selLen = .SelectionLength   '...count of selected chars...
                allTxt = .Text
                ' Backspace at the start removes nothing before the caret, and a selection is
                ' removed alone, whichever key.
                If selStart <= 0 AndAlso bkSpc = 1 Then
                    selStart = 0
                    bkSpc = 0
                End If
                If selLen > 0 Then bkSpc = 0
            End With
            If selLen >= allTxt.Length Then
                '...deleted char IS in selected text...
                allTxt = ""
            ElseIf (selStart + selLen) >= allTxt.Length Then
                allTxt = allTxt.Substring(0, selStart - bkSpc)
            Else    '...backspace or DELETE key has been pressed...
                allTxt = allTxt.Substring(0, selStart - bkSpc) _
                       & allTxt.Substring(selStart + selLen + If(selLen = 0 AndAlso e.Key = Key.Delete, 1, 0))
            End If
        Catch ex As Exception
            StartDB.Put2LogFile("CntrlHelpers.Get_Text_AfterDelete: Error - " & ex.Message)
        End Try
        Return allTxt
    End Function
#End Region
#Region "GetControl-buttons,checkbox,grpbox,label,radbutton,textboxes"
#Region "GetControl(Button)"
    ''' <summary>
    ''' Finds a sibling control of the same kind by replacing the trailing digits of this control's
    ''' name with Index. For example, "btnSave3" with Index 12 looks for "btnSave12". The first
    ''' character is never treated as a digit. FindName searches the name scope, not only the direct
    ''' parent. Returns a new Button that is not on any form when there is no parent, no match, a
    ''' match of another type, or a parent that is not a Grid, DockPanel, StackPanel or Control.
    ''' Callers can check Parent to tell this case apart.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.Button, Index As Integer) As System.Windows.Controls.Button
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.

        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   Might need to calculate ICnt.  See bkmrk.vb: Controls_TextBoxes.GetControl(). 6/13/2018.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New Button
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New Button
            Return CType(obj, Button)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_Button: Error -- " & ex.Message)
            Return New Button
        End Try

    End Function
#End Region
#Region "GetControl(CheckBox)"
    ''' <summary>
    ''' Same lookup as GetControl(Button); returns an unattached CheckBox when nothing matches.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.CheckBox, Index As Integer) As System.Windows.Controls.CheckBox
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.
        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   7/7/2016.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New CheckBox
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New CheckBox
            Return CType(obj, CheckBox)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_Checkbox: Error -- " & ex.Message)
            Return New CheckBox
        End Try

    End Function

#End Region
#Region "GetControl(ComboBox)"
    ''' <summary>
    ''' Same lookup as GetControl(Button); returns an unattached ComboBox when nothing matches.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.ComboBox, Index As Integer) As System.Windows.Controls.ComboBox
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.
        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   7/7/2016.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New ComboBox
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New ComboBox
            Return CType(obj, ComboBox)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_Combobox: Error -- " & ex.Message)
            Return New ComboBox
        End Try

    End Function

#End Region
#Region "GetControl(ListBox)"
    ''' <summary>
    ''' Same lookup as GetControl(Button); returns an unattached ListBox when nothing matches.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.ListBox, Index As Integer) As System.Windows.Controls.ListBox
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.
        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   7/7/2016.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New ListBox
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New ListBox
            Return CType(obj, ListBox)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_ListBox: Error -- " & ex.Message)
            Return New ListBox
        End Try

    End Function

#End Region
#Region "GetControl(ListView)"
    ''' <summary>
    ''' Same lookup as GetControl(Button); returns an unattached ListView when nothing matches.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.ListView, Index As Integer) As System.Windows.Controls.ListView
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.
        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   7/7/2016.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New ListView
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New ListView
            Return CType(obj, ListView)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_ListView: Error -- " & ex.Message)
            Return New ListView
        End Try

    End Function

#End Region
#Region "GetControl(RadioButton)"
    ''' <summary>
    ''' Same lookup as GetControl(Button); returns an unattached RadioButton when nothing matches.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.RadioButton, Index As Integer) As System.Windows.Controls.RadioButton
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.
        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   7/7/2016.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New RadioButton
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New RadioButton
            Return CType(obj, RadioButton)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_RadioButton: Error -- " & ex.Message)
            Return New RadioButton
        End Try

    End Function

#End Region
#Region "GetControl(TextBox)"
    ''' <summary>
    ''' Same lookup as GetControl(Button); returns an unattached TextBox when nothing matches.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.TextBox, Index As Integer) As System.Windows.Controls.TextBox
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.
        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   7/7/2016.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New TextBox
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New TextBox
            Return CType(obj, TextBox)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_TextBox: Error -- " & ex.Message)
            Return New TextBox
        End Try

    End Function

#End Region
#Region "GetControl(GroupBox)"
    ''' <summary>
    ''' Same lookup as GetControl(Button); returns an unattached GroupBox when nothing matches.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.GroupBox, Index As Integer) As System.Windows.Controls.GroupBox
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.
        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   7/7/2016.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New GroupBox
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New GroupBox
            Return CType(obj, GroupBox)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_GroupBox: Error -- " & ex.Message)
            Return New GroupBox
        End Try

    End Function

#End Region
#Region "GetControl(Label)"
    ''' <summary>
    ''' Same lookup as GetControl(Button); returns an unattached Label when nothing matches.
    ''' </summary>
    Public Function GetControl(ByRef cntrl As System.Windows.Controls.Label, Index As Integer) As System.Windows.Controls.Label
        'Attempts to get a control on the form(click).
        'The control must have the form names as the last two or
        '   more chars of its name.
        '***Possible precede control name without number thru index
        '   to avoid having to add it on each Fct call.***
        '   7/7/2016.
        Dim StrName As String
        Dim Parent As String
        Dim iCnt As Integer
        Dim ii As Integer
        Dim obj As Object
        Try
            If cntrl.Parent Is Nothing Then Return New Label
            StrName = cntrl.Name
            '...accommodates a control with a multidigit count...
            For ii = StrName.Length - 1 To 1 Step -1
                If Not "0123456789".Contains(StrName.Substring(ii, 1)) Then Exit For
                iCnt += 1
            Next
            StrName = StrName.Substring(0, StrName.Length - iCnt) & Index.ToString
            Parent = cntrl.Parent.GetType.ToString
            If Parent.EndsWith(".Grid") Then
                obj = CType(cntrl.Parent, Controls.Grid).FindName(StrName)
            ElseIf Parent.EndsWith(".DockPanel") Then
                obj = CType(cntrl.Parent, Controls.DockPanel).FindName(StrName)
            ElseIf Parent.EndsWith(".StackPanel") Then
                obj = CType(cntrl.Parent, Controls.StackPanel).FindName(StrName)
            Else
                obj = CType(cntrl.Parent, Controls.Control).FindName(StrName)
            End If

            If obj Is Nothing Then Return New Label
            Return CType(obj, Label)
        Catch ex As Exception
            If StartDB.dbaTrace Then StartDB.Put2LogFile("CntrlHelpers.GetControl_Label: Error -- " & ex.Message)
            Return New Label
        End Try

    End Function

#End Region
#End Region
#Region "GetElementFromPoint"
    ''' <summary>
    ''' Returns the data item under point, which is relative to the grid, or Nothing. The search
    ''' climbs from the hit element until it reaches a row container. It stops at the grid itself so
    ''' that items of a nested grid are not returned.
    ''' </summary>
    Public Function GetElementFromPoint(dGrd As System.Windows.Controls.DataGrid,
                                        point As System.Windows.Point) As Object
        '-------------------------------------------------------------
        Dim tstType As String = dGrd.GetType().Name
        Try
            ' A hit on a content element that is not a UIElement, such as text inside a TextBlock,
            ' gives Nothing here, and the method returns Nothing.
            Dim element As UIElement = TryCast(dGrd.InputHitTest(point), UIElement)

            While element IsNot Nothing
                If Not element.GetType().Name = tstType Then
                    Dim data_row As Object = dGrd.ItemContainerGenerator.ItemFromContainer(element)
                    ' ItemFromContainer returns UnsetValue for any element that is not an item
                    ' container, so the search keeps climbing.
                    If Not data_row.Equals(DependencyProperty.UnsetValue) Then
                        Return data_row
                    End If
                    element = TryCast(VisualTreeHelper.GetParent(element), UIElement)
                Else
                    Return Nothing
                End If
            End While
        Catch ex As Exception
            StartDB.Put2LogFile("CntrlHelpers.GetElementFromPoint: Error - " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as the DataGrid overload, but exceptions are not caught.
    ''' </summary>
    Public Function GetElementFromPoint(lst As System.Windows.Controls.ListBox,
                                        point As System.Windows.Point) As Object
        '-------------------------------------------------------------
        Dim tstType As String = lst.GetType().Name
        Dim element As UIElement = TryCast(lst.InputHitTest(point), UIElement)

        While element IsNot Nothing
            If Not element.GetType().Name = tstType Then
                Dim data_row As Object = lst.ItemContainerGenerator.ItemFromContainer(element)
                If Not data_row.Equals(DependencyProperty.UnsetValue) Then
                    Return data_row
                End If
                element = TryCast(VisualTreeHelper.GetParent(element), UIElement)
            Else
                Return Nothing
            End If
        End While
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as the DataGrid overload, but exceptions are not caught.
    ''' </summary>
    Public Function GetElementFromPoint(lv As System.Windows.Controls.ListView,
                                        point As System.Windows.Point) As Object
        '-------------------------------------------------------------
        Dim tstType As String = lv.GetType().Name
        Dim element As UIElement = TryCast(lv.InputHitTest(point), UIElement)

        While element IsNot Nothing
            If Not element.GetType().Name = tstType Then
                Dim data_row As Object = lv.ItemContainerGenerator.ItemFromContainer(element)
                If Not data_row.Equals(DependencyProperty.UnsetValue) Then
                    Return data_row
                End If
                element = TryCast(VisualTreeHelper.GetParent(element), UIElement)
            Else
                Return Nothing
            End If
        End While
        Return Nothing
    End Function
#End Region
#Region "grd_Resize"
    ''' <summary>
    ''' SizeChanged handler that rescales the visible columns to fill the grid. The grid's template
    ''' must already be applied. A margin of 2 is taken from the width for each visible column. With
    ''' one column, the column width is 4 less than the presenter's width; for a presenter of 300,
    ''' the column gets 296.
    ''' </summary>
    Public Sub grd_Resize(sender As Object, e As SizeChangedEventArgs)
        ' OBJECTIVE: Change the width of a AF_DataGrid.
        ' NOTES:     Generalized from the original lv_Resize procedure
        '            in LinkedVue app.
        '---------------------------------------------------------------
        Dim dgGrd As DataGrid
        Dim parent As Decorator
        Dim scrollViewer As ScrollViewer
        Dim itemPresenter As ItemsPresenter
        Dim totWidth As Double
        Dim totColWidth As Double
        Dim lastVisibleColIndx As Integer
        Dim margin As Integer
        Dim adjustment As Double
        Dim ii As Integer
        Dim clmWidth As Double
        If e.WidthChanged Then
            dgGrd = CType(sender, DataGrid)
            parent = TryCast(VisualTreeHelper.GetChild(dgGrd, 0), Decorator)
            If parent IsNot Nothing Then
                scrollViewer = TryCast(parent.Child, ScrollViewer)
                If scrollViewer IsNot Nothing Then
                    itemPresenter = TryCast(scrollViewer.Content, ItemsPresenter)
                    If itemPresenter IsNot Nothing Then
                        '...determine the increase of the surrounding frame,
                        '   if the scroll bar is visible let that be the maximum contraction...
                        '***guess at this point***
                        margin = 2

                        totWidth = itemPresenter.ActualWidth - margin
                        If totWidth < 5 Then totWidth = 5
                        If dgGrd.Columns.Count = 1 Then
                            '...if there is only one column, hook it to the grid width...
                            dgGrd.Columns(0).Width = totWidth - margin
                        Else
                            '...start with totColWidth with the width of any
                            '   columns that have their width explicitly set...
                            '   possibility that Colmn widths have already been set.
                            totColWidth = 0
                            lastVisibleColIndx = 0
                            For ii = 0 To dgGrd.Columns.Count - 1
                                If dgGrd.Columns(ii).Visibility = Visibility.Visible Then
                                    totWidth -= margin
                                    totColWidth += dgGrd.Columns(ii).ActualWidth
                                    lastVisibleColIndx = ii
                                End If
                            Next
                            ' Each visible column's ActualWidth is scaled by this ratio (an auto
                            ' column's declared Width.Value is only 1). For a presenter of 402
                            ' with three visible columns of 100, 100 and 200, the available width
                            ' is 400 - 6 = 394 and the ratio is 394 / 400 = 0.985.
                            adjustment = totWidth / totColWidth

                            '...resize the columns based on difference in grid size...
                            totColWidth = 0
                            For ii = 0 To dgGrd.Columns.Count - 1
                                If dgGrd.Columns(ii).Visibility = Visibility.Visible Then
                                    ' The last visible column takes whatever is left, minus one
                                    ' more margin, so rounding never leaves a gap. In the example
                                    ' above, two columns of 98.5 leave 394 - 197 - 2 = 195.
                                    If ii = lastVisibleColIndx Then
                                        '...make the width of the last visible column make up the difference
                                        '   allowing for one less margin...
                                        dgGrd.Columns(ii).Width = totWidth - totColWidth - margin
                                    Else
                                        clmWidth = (dgGrd.Columns(ii).ActualWidth * adjustment)
                                        ' A column never shrinks below its MinWidth. The width
                                        ' taken by that floor comes out of the last column.
                                        If clmWidth < dgGrd.Columns(ii).MinWidth Then
                                            clmWidth = dgGrd.Columns(ii).MinWidth
                                        End If

                                        totColWidth += clmWidth
                                        dgGrd.Columns(ii).Width = clmWidth
                                    End If
                                End If
                            Next
                        End If
                        dgGrd.InvalidateVisual()

                    End If
                End If
            End If
        End If
    End Sub
#End Region
#Region "Insert_cbo_Item"
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Insert_cbo_Item(ByRef cbo As ComboBox, locn As Integer, txt As String)
        Insert_cbo_Item(cbo, locn, txt, -999, False)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Insert_cbo_Item(ByRef cbo As ComboBox, locn As Integer, txt As String, slctd As Boolean)
        Insert_cbo_Item(cbo, locn, txt, -999, slctd)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Insert_cbo_Item(ByRef cbo As ComboBox, locn As Integer, txt As String, ky As Integer)
        Insert_cbo_Item(cbo, locn, txt, ky, False)
    End Sub

    ''' <summary>
    ''' A location at or past the end appends the item, and a negative location inserts at the top.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Insert_cbo_Item(ByRef cbo As ComboBox, locn As Integer, txt As String, ky As Integer, slctd As Boolean)
        Dim cbi As New ComboBoxItem With {
            .Content = txt,
            .Tag = ky,
            .IsSelected = slctd
        }
        If locn >= cbo.Items.Count OrElse cbo.Items.Count = 0 Then
            cbo.Items.Add(cbi)
            Exit Sub
        End If
        If locn < 0 Then
            locn = 0
        End If
        cbo.Items.Insert(locn, cbi)
    End Sub
#End Region
#Region "Insert_lst_Item"
    <System.Runtime.CompilerServices.Extension()>
    Public Sub Insert_lst_Item(ByRef lb As ListBox, locn As Integer, txt As String)
        Insert_lst_Item(lb, locn, txt, -999, False)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Insert_lst_Item(ByRef lb As ListBox, locn As Integer, txt As String, slctd As Boolean)
        Insert_lst_Item(lb, locn, txt, -999, slctd)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Insert_lst_Item(ByRef lb As ListBox, locn As Integer, txt As String, ky As Integer)
        Insert_lst_Item(lb, locn, txt, ky, False)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub Insert_lst_Item(ByRef lb As ListBox, locn As Integer, txt As String, ky As Integer, slctd As Boolean)
        Dim lbi As New ListBoxItem With {
            .Content = txt,
            .Tag = ky,
            .IsSelected = slctd
        }
        If locn >= lb.Items.Count OrElse lb.Items.Count = 0 Then
            lb.Items.Add(lbi)
        Else
            If locn < 0 Then
                locn = 0
            End If
            lb.Items.Insert(locn, lbi)
        End If

    End Sub
#End Region
#Region "Insert_lst_TxtNum"
    ''' <summary>
    ''' Inserts before the first item whose text sorts at or after txt. Under Option Compare Text
    ''' this ignores case, and equal texts go before the existing item. The list must already be in
    ''' this order. Every item must be a ListBoxItem with Content. A blank text always goes to the
    ''' top.
    ''' </summary>
    Public Sub Insert_lst_TxtNum(ByRef lb As ListBox, txt As String, ky As Integer)
        ' Inserts an item into a ListBox, keeping the items in text order.
        ' A blank item goes to the top of the list.
        Dim lbi As New ListBoxItem With {
            .Content = txt,
            .Tag = ky,
            .IsSelected = False
        }
        If lb.Items.Count = 0 Then
            lb.Items.Add(lbi)
            Exit Sub
        End If
        If txt.Trim.Length = 0 Then
            lb.Items.Insert(0, lbi)
            Exit Sub
        End If
        Dim ii As Integer
        For ii = 0 To lb.Items.Count - 1
            If txt <= CType(lb.Items(ii), ListBoxItem).Content.ToString() Then
                lb.Items.Insert(ii, lbi)
                Exit Sub
            End If
        Next ii
        If ii >= lb.Items.Count Then
            lb.Items.Add(lbi)
        End If
    End Sub
#End Region
#Region "isAtEdge"
    ''' <summary>
    ''' A source that is not a TextBox reports True, so arrow handling goes ahead. Any posn other
    ''' than 0 tests the end of the text.
    ''' </summary>
    Public Function isAtEdge(ByVal e As System.Windows.Input.KeyEventArgs, posn As Integer) As Boolean
        '...Selection is at an edge of the text (start or end).  Return True.
        ' NOTE: Called if left or right arrow key is pressed.
        ' INPUTS:
        '   posn: 0 = at start of text, 1 = at end.
        Dim txtBx As TextBox = TryCast(e.OriginalSource, TextBox)
        If txtBx Is Nothing Then Return True
        With txtBx
            If posn = 0 Then
                Return (.SelectionStart = 0)
            Else
                Return (.SelectionStart + .SelectionLength >= .Text.Length)
            End If
        End With
    End Function
#End Region

#Region "lst_Load_from_INI"
    Public Function lst_Load_from_INI(dbtyp As Short, ByRef cntrl As System.Windows.Controls.ListBox,
                                      Section As String) As Integer
        Return lst_Load_from_INI(dbtyp, cntrl, Section, False, False)
    End Function

    Public Function lst_Load_from_INI(dbtyp As Short, ByRef cntrl As System.Windows.Controls.ListBox,
                                      Section As String, add_Blank As Boolean) As Integer
        Return lst_Load_from_INI(dbtyp, cntrl, Section, add_Blank, False)
    End Function

    ''' <summary>
    ''' Same rules as cbo_Load_from_INI, for a ListBox.
    ''' </summary>
    Public Function lst_Load_from_INI(dbtyp As Short, ByRef cntrl As System.Windows.Controls.ListBox,
                                      Section As String,
                                      add_Blank As Boolean, twoflds As Boolean) As Integer
        ' OBJECTIVE: Format a standard ListBox control 
        '            based on entries in the database configuration file.
        ' NOTES:     Load the entries from the INI file into a temp table,
        '            use LINQ to query against this temp table,
        '            and place the entries into a listbox.
        ' RETURN:    the count of items loaded.
        '-------------------------------------------------------------
        Dim cnt As Integer = 0
        Dim itm As String
        Dim msgTxt As String

        Try
            Dim ini_Clr As New Ini_Data()
            cnt = ini_Clr.Get_INI(dbtyp, Section)

            cntrl.Items.Clear()
            cntrl.BeginInit()
            If add_Blank Then
                Add_lst_Item(cntrl, " ")
            End If
            If cnt = 0 Then  '...nothing else to do...
                cntrl.EndInit()
                Return 0
            End If

            For Each kvp As IniDatum In ini_Clr
                itm = kvp.Key_Value
                If twoflds Then
                    itm = kvp.Key_Name & " - " & itm
                End If
                Add_lst_Item(cntrl, itm)  '...add the item to the collection...
            Next
            cntrl.EndInit()
        Catch ex As Exception
            msgTxt = "Share_Rpts.lst_Load_from_INI: Error - " & ex.Message
            If StartDB.dbaTrace Then StartDB.logit.LogMulti(msgTxt)
        End Try
        Return cnt
    End Function
#End Region
#Region "lst_Load_from_Tbl"
    Public Sub lst_Load_from_Tbl(dbtyp As Short, ByRef ctrl As System.Windows.Controls.ListBox,
                                     tbl As String, fld As String)
        lst_Load_from_Tbl(dbtyp, ctrl, tbl, fld, "", "", "")
    End Sub

    Public Sub lst_Load_from_Tbl(dbtyp As Short, ByRef ctrl As System.Windows.Controls.ListBox,
                                      tbl As String, fld As String, fld2 As String)
        lst_Load_from_Tbl(dbtyp, ctrl, tbl, fld, fld2, "", "")
    End Sub

    Public Sub lst_Load_from_Tbl(dbtyp As Short, ByRef ctrl As System.Windows.Controls.ListBox,
                              tbl As String, fld As String, fld2 As String, sql_clause As String)
        lst_Load_from_Tbl(dbtyp, ctrl, tbl, fld, fld2, sql_clause, "")
    End Sub

    ''' <summary>
    ''' Same rules as cbo_Load_from_Tbl, for a ListBox. The table and field names are inserted as
    ''' SQL text.
    ''' </summary>
    Public Sub lst_Load_from_Tbl(dbtyp As Short, ByRef ctrl As System.Windows.Controls.ListBox,
                                  tbl As String, fld As String, fld2 As String,
                                  sql_clause As String, FmtStr As String)
        ' OBJECTIVE: Format a standard List box control 
        '            based on a databases table.
        ' NOTES: Parms tbl & fld can be the same.
        '        But if fld2 is the same as fld then no second field added.
        '        Add optional condition clause.  5/8/2013.
        '        Added FmtStr to allow other than string output. 1/9/2015.
        '-------------------------------------------------------------
        Dim msgTxt As String
        Dim do_fld2 As Boolean
        Dim do_fmt As Boolean
        Dim da_rd As SqlDataReader = Nothing
        Dim items As New List(Of String)
        Dim inInit As Boolean = False

        Try
            ctrl.Items.Clear()

            '...some clean up...
            do_fld2 = (fld2.Trim.Length > 0)
            do_fmt = (FmtStr.Length > 0)

            '...create the sql...
            msgTxt = "SELECT " & fld & " AS FldData"
            If do_fld2 Then msgTxt &= ", " & fld2 & " AS FldData2"
            msgTxt &= " FROM " & tbl & " (Nolock)" 'Nolock for performance.
            If sql_clause.Trim.Length > 0 Then msgTxt &= " WHERE " & sql_clause

            da_rd = StartDB.DB_Access.Run_SQL_Select(dbtyp, msgTxt)

            '...get list of items to put in listbox...
            If da_rd.HasRows Then
                ' With no rows, the control stays empty and BeginInit is not called.
                ctrl.BeginInit()
                inInit = True
                While da_rd.Read
                    msgTxt = GenDB.CatchNullToString(da_rd, 0)
                    If do_fmt Then msgTxt = SharedFns.BLZ(CDbl(msgTxt).ToString(FmtStr))
                    If do_fld2 Then
                        msgTxt &= " - " & GenDB.CatchNullToString(da_rd, 1)
                    End If
                    ' The list holds ListBoxItems, so the texts added are kept apart for the check.
                    If items.Contains(msgTxt) Then Continue While  '...already added...
                    items.Add(msgTxt)
                    Add_lst_Item(ctrl, msgTxt)
                End While
                inInit = False
                ctrl.EndInit()
            End If
            Return
        Catch ex As Exception
            ' A row that failed part way leaves the control in BeginInit; the next load's
            ' BeginInit would throw.
            If inInit Then ctrl.EndInit()
            '...put up an error message...
            With StartDB.DB_Access.Error_Hndlr
                StartDB.rethrow = .HandleError(Error_Handler.ErrActions.ErrMsg, 235425, "Error retrieving list items from database.", ex, "No remedy is available.", "CntrlHelpers:lst_Load_from_Tbl")
            End With
            If StartDB.rethrow Then Throw
            Return
        Finally
            StartDB.DB_Access.CloseDataReader(da_rd)
        End Try
    End Sub
#End Region

#Region "lv_"
    ''' <summary>
    ''' Every item must be a ListViewItem.
    ''' </summary>
    Public Function lv_CountSelected(ByRef lv As ListView) As Integer
        Dim withItems As ListViewItem
        Dim cnt As Integer = 0
        For ii As Integer = 0 To lv.Items.Count - 1
            withItems = CType(lv.Items(ii), ListViewItem)
            If withItems.IsSelected Then cnt += 1
        Next
        Return cnt
    End Function
    ''' <summary>
    ''' Disables and unfocuses every item while the list itself stays enabled, so it can still
    ''' scroll. Every item must be a ListViewItem.
    ''' </summary>
    Public Sub lv_IsReadOnly(ByRef lv As ListView, bool As Boolean)
        ' makes a Listview control readonly
        'as of now this code only works on disabling the entire listview
        'listviews having individual items check/unchecked will require different handling
        ' The same is true for the listbox.
        '...is like disabled but visually different
        ' with text highlighted    
        lv.IsEnabled = True
        Dim lvi As ListViewItem
        For nn As Integer = 0 To lv.Items.Count - 1
            lvi = CType(lv.Items(nn), ListViewItem)
            lvi.IsEnabled = Not bool
            lvi.Focusable = Not bool
        Next
    End Sub
    Public Function lv_Load_from_INI(dbtyp As Short, ByRef cntrl As System.Windows.Controls.ListView,
                                      Section As String) As Integer
        Return lv_Load_from_INI(dbtyp, cntrl, Section, False, False)
    End Function

    Public Function lv_Load_from_INI(dbtyp As Short, ByRef cntrl As System.Windows.Controls.ListView,
                                  Section As String,
                                      add_Blank As Boolean) As Integer
        Return lv_Load_from_INI(dbtyp, cntrl, Section, add_Blank, False)
    End Function

    ''' <summary>
    ''' Adds plain strings, not ListViewItems. Helpers that cast to ListViewItem (Get_lv_ItemText,
    ''' lv_CountSelected, lvItems_Set, lv_IsReadOnly) do not accept these items. There is no Try, so
    ''' errors from Get_INI reach the caller. The blank entry is not counted in the result.
    ''' </summary>
    Public Function lv_Load_from_INI(dbtyp As Short, ByRef cntrl As System.Windows.Controls.ListView,
                                  Section As String,
                                      add_Blank As Boolean, twoflds As Boolean) As Integer
        ' OBJECTIVE: Format a standard ListView control 
        '            based on entries in the database configuration file.
        ' NOTES:     Load the entries from the INI file into a temp table,
        '            use LINQ to query against this temp table,
        '            and place the entries into a listview.
        ' RETURN:    the count of items loaded.
        '-------------------------------------------------------------
        Dim cnt As Integer
        Dim ini_Clr As New Ini_Data()

        cnt = ini_Clr.Get_INI(dbtyp, Section)

        cntrl.Items.Clear()
        cntrl.BeginInit()
        If add_Blank Then
            cntrl.Items.Add(" ")
        End If
        If cnt > 0 Then
            For Each kvp As IniDatum In ini_Clr
                Dim itm As String = kvp.Key_Value
                If twoflds Then
                    itm = kvp.Key_Name & " - " & itm
                End If
                cntrl.Items.Add(itm)  '...add the item to the collection...
            Next
        End If
        cntrl.EndInit()
        Return cnt
    End Function
#End Region
#Region "lv_Resize"
    Public Sub lv_Resize(sender As Object, e As SizeChangedEventArgs)
        lv_Resize(sender, e, True)
    End Sub

    Public Sub lv_Resize(sender As Object, e As SizeChangedEventArgs, lastColOnly As Boolean)
        ' OBJECTIVE: Change the width of the columns of a ListView.
        '            Expand them to fit.
        ' NOTES: Was written for SharedItems.  Moved to DBA_Helpers.
        '        to allow for general use.  10/30/2013.
        '        Add usage of lastColOnly to allow only last column
        '        to change.  8/6/2015.
        '-------------------------------------------------------------
        If e.WidthChanged Then
            Dim lv As ListView = TryCast(sender, ListView)
            If lv IsNot Nothing Then
                lv_Resize_Sub(lv, lastColOnly)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resizes the GridView columns to fill the ListView. It exits when the template has not built
    ''' the visual tree yet, or when the view is not a GridView. Six units are kept free for the
    ''' border, and the width never goes below 5.
    ''' </summary>
    Public Sub lv_Resize_Sub(ByRef lv As ListView, lastColOnly As Boolean)
        If VisualTreeHelper.GetChildrenCount(lv) = 0 Then Exit Sub

        Dim parent As Decorator = TryCast(VisualTreeHelper.GetChild(lv, 0), Decorator)
        If parent IsNot Nothing Then
            Dim scrollViewer As ScrollViewer = TryCast(parent.Child, ScrollViewer)
            If scrollViewer IsNot Nothing Then
                Dim itemPresenter As ItemsPresenter = TryCast(scrollViewer.Content, ItemsPresenter)
                If itemPresenter IsNot Nothing Then
                    Dim grdView As GridView = TryCast(lv.View, GridView)
                    If grdView IsNot Nothing Then

                        Dim sz As Double = itemPresenter.ActualWidth - 6
                        If sz < 5 Then sz = 5
                        If grdView.Columns.Count = 1 Then
                            grdView.Columns(0).Width = sz
                            Exit Sub
                        End If
                        Dim totWidth As Double = 0.0
                        Dim totColWidth As Double = 0.0
                        For ii As Integer = 0 To grdView.Columns.Count - 1
                            totWidth += grdView.Columns(ii).ActualWidth
                        Next
                        If lastColOnly Then
                            '...calculate new width for last column...
                            totColWidth = sz - totWidth + grdView.Columns(grdView.Columns.Count - 1).Width
                            If totColWidth < 5 Then totColWidth = 5
                            grdView.Columns(grdView.Columns.Count - 1).Width = totColWidth
                            Exit Sub
                        End If
                        '...change width of all columns according to difference...
                        Dim adjustment As Double = sz / totWidth   '...new total of columns...
                        For ii As Integer = 0 To grdView.Columns.Count - 1
                            With grdView.Columns(ii)
                                .Width = .Width * adjustment  '...change width of this column...
                            End With
                        Next

                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "lv_CheckItems"
    ''' <summary>
    ''' Checks exactly the items whose whole text equals one of the parts of lst, ignoring case. All
    ''' other items are unchecked. A delimiter longer than one character is first turned into a tab,
    ''' so any tab already in lst also splits. An empty delim means "~". "~Red~Blue" splits into "",
    ''' "Red" and "Blue".
    ''' </summary>
    Public Sub lv_CheckItems(ByRef dispCol As dispClrList, lst As String, delim As String)
        '...check the listview items from an array of items from a 
        '   delimited string... 
        Dim txt As String
        Dim list() As String
        Dim delimChar As Char

        If delim.Length > 1 Then
            lst = lst.Replace(delim, vbTab)
            delimChar = ControlChars.Tab
        ElseIf delim.Length = 1 Then
            delimChar = Convert.ToChar(delim)
        Else
            delimChar = "~"c
        End If

        list = lst.Split(delimChar)
        For ii As Integer = 0 To dispCol.Count - 1
            Dim withItems As dispClrItem = dispCol(ii)
            withItems.IsChecked = False
            txt = withItems.Text
            For jj As Integer = 0 To list.Length - 1
                If String.Compare(txt, list(jj), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    '...the two items are the same...
                    withItems.IsChecked = True
                    Exit For
                End If
            Next jj
            withItems = Nothing
        Next ii
    End Sub

    ''' <summary>
    ''' Same rules as the dispClrList overload.
    ''' </summary>
    Public Sub lv_CheckItems(ByRef dispCol As dispSimpleList, lst As String, delim As String)
        '...check the listview items from an array of items from a 
        '   delimited string... 
        Dim txt As String
        Dim list() As String
        Dim delimChar As Char

        If delim.Length > 1 Then
            lst = lst.Replace(delim, vbTab)
            delimChar = ControlChars.Tab
        ElseIf delim.Length = 1 Then
            delimChar = Convert.ToChar(delim)
        Else
            delimChar = "~"c
        End If

        list = lst.Split(delimChar)
        For ii As Integer = 0 To dispCol.Count - 1
            Dim withItems As dispSimpleItem = dispCol(ii)
            withItems.IsChecked = False
            txt = withItems.Text
            For jj As Integer = 0 To list.Length - 1
                If String.Compare(txt, list(jj), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    '...the two items are the same...
                    withItems.IsChecked = True
                    Exit For
                End If
            Next jj
            withItems = Nothing
        Next ii
    End Sub

    ''' <summary>
    ''' Always splits on "~".
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub lv_SelectItems(ByRef dispCol As dispClrList, lst As String)
        lv_CheckItems(dispCol, lst, "~")
    End Sub
    <System.Runtime.CompilerServices.Extension()>
    Public Sub lv_SelectItems(ByRef dispCol As dispSimpleList, lst As String)
        lv_CheckItems(dispCol, lst, "~")
    End Sub
#End Region
#Region "lvItems_Set"
    Public Sub lvItems_Set(ByRef lv As ListView, lst As String)
        lvItems_Set(lv, lst, "~")
    End Sub

    ''' <summary>
    ''' Selects, rather than checks, the ListViewItems whose Content text matches a part of lst,
    ''' ignoring case under the current culture. Delimiter rules are as in lv_CheckItems. Every item
    ''' must be a ListViewItem with Content.
    ''' </summary>
    Public Sub lvItems_Set(ByRef lv As ListView, lst As String, delim As String)
        '...select the listview items from an array of items from a 
        '   delimited string... 
        Dim txt As String
        Dim list() As String
        Dim delimChar As Char

        If delim.Length > 1 Then
            lst = lst.Replace(delim, vbTab)
            delimChar = ControlChars.Tab
        ElseIf delim.Length = 1 Then
            delimChar = Convert.ToChar(delim)
        Else
            delimChar = "~"c
        End If

        list = lst.Split(delimChar)
        For ii As Integer = 0 To lv.Items.Count - 1
            Dim withItems As ListViewItem = CType(lv.Items(ii), ListViewItem)
            withItems.IsSelected = False
            txt = withItems.Content.ToString()
            For jj As Integer = 0 To list.Length - 1
                If String.Compare(txt, list(jj), True) = 0 Then
                    '...the two items are the same...
                    withItems.IsSelected = True
                    Exit For
                End If
            Next jj
            withItems = Nothing
        Next ii
    End Sub
#End Region
#Region "Set_cbo_Selected"
    Public Sub Set_cbo_Selected(ByRef cbo As ComboBox,
                                ByRef itm As ComboBoxItem,
                                slctd As Boolean)
        ' Sets the selected status of the identified ComboBoxItem
        '
        itm.IsSelected = slctd
    End Sub
    ''' <summary>
    ''' Selecting another index first clears the current selection. An index out of range only
    ''' clears, or does nothing. Every touched item must be a ComboBoxItem.
    ''' </summary>
    Public Sub Set_cbo_Selected(ByRef cbo As ComboBox,
                                ByRef indx As Integer,
                                slctd As Boolean)
        ' Sets the selected status of the identified ComboBoxItem
        '
        Dim itmIndx As Integer = cbo.SelectedIndex
        If itmIndx = -1 Then
            If slctd AndAlso indx > -1 AndAlso indx < cbo.Items.Count Then
                CType(cbo.Items(indx), ComboBoxItem).IsSelected = True
            End If
        ElseIf slctd Then
            If itmIndx <> indx Then
                CType(cbo.SelectedItem, ComboBoxItem).IsSelected = False
                If indx > -1 AndAlso indx < cbo.Items.Count Then
                    CType(cbo.Items(indx), ComboBoxItem).IsSelected = True
                End If
            End If
        Else  '...not selected...
            If indx > -1 AndAlso indx < cbo.Items.Count Then
                CType(cbo.Items(indx), ComboBoxItem).IsSelected = False
            End If
        End If
    End Sub
#End Region

#Region "set_cbo_Value"
    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_cbo_Value(ByRef ctrl As System.Windows.Controls.ComboBox,
                             txt As String)
        set_cbo_Value(ctrl, txt, False, "", True)
    End Sub
    ''' <summary>
    ''' A Boolean third argument picks the are_sorted overload and an Integer picks this one. An
    ''' index of -1 clears the selection and shows txt as typed text, which is visible only when the
    ''' combobox is editable. Any other index selects that item and shows its text.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_cbo_Value(ByRef ctrl As System.Windows.Controls.ComboBox,
                             txt As String,
                             indx As Integer)
        If indx = -1 Then '...trying to add a new item to an editable combobox...
            ctrl.SelectedIndex = indx
            ctrl.Text = txt
        Else
            ctrl.SelectedIndex = indx
            ctrl.Text = Get_cbo_Text(ctrl, indx)
            '...Don't want to set f1dat_val of these controls 10/23/2014.
        End If
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_cbo_Value(ByRef ctrl As System.Windows.Controls.ComboBox,
                             txt As String,
                             are_sorted As Boolean)
        set_cbo_Value(ctrl, txt, are_sorted, "", True)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_cbo_Value(ByRef ctrl As System.Windows.Controls.ComboBox,
                             txt As String,
                             are_sorted As Boolean,
                             after_char As String)
        set_cbo_Value(ctrl, txt, are_sorted, after_char, True)
    End Sub

    ''' <summary>
    ''' A missing item gives index -1, which clears the selection and shows txt.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub set_cbo_Value(ByRef ctrl As System.Windows.Controls.ComboBox,
                             txt As String,
                             are_sorted As Boolean,
                             after_char As String,
                             exactMatch As Boolean)
        ' OBJECTIVE: Set the selected value of a combobox control.
        ' NOTES:  If the item is not in the box, exit without error.
        ' RETURN: Nothing.
        '-----------------------------------------------------------
        Dim indx As Integer = Get_cbo_index(ctrl, txt, are_sorted, after_char, exactMatch)
        set_cbo_Value(ctrl, txt, indx)
    End Sub
#End Region
#Region "Set_lst_Selections"
    ''' <summary>
    ''' Selects the items named in "[a][b]" text, ignoring case, and moves them to the top in their
    ''' current list order. For A, B, C, D with "[C][A]", A stays first and C moves to second,
    ''' giving A, C, B, D. busy stops selection handlers from re-entering. Every item must be a
    ''' ListBoxItem with Content. Errors are logged and end the pass.
    ''' </summary>
    Public Sub Set_lst_Selections(ByRef lst As System.Windows.Controls.ListBox,
                                  txtStr As String)
        ' OBJECTIVE:  Finds and selects the items from the delimited string.
        ' RETURNS:    Select the identified items in the listbox
        '             passed in.
        ' NOTES:     Handles multi-select list boxes.
        '            Assumes the delimiter is "]"!!!
        '            Was Set_lv_ItemFromString.  Renamed from Set_lv_ItemFromString 
        '             to Set_lv_Selections.  3/27/2013.
        '            Renamed from Set_lv_ItemFromString to Set_lv_StrSelections.
        '            8/1/2015.
        '            renames from Set_lv_StrSelections to Set_lst_Selections
        '                    1/12/2015.
        '----------------------------------------------------------------
        Dim nam As String
        Dim ii As Integer
        Dim jj As Integer
        Dim nextIndx As Integer = 0
        Static busy As Boolean = False
        Dim elmnt As ListBoxItem
        Dim list() As String

        If busy Then Exit Sub

        Try
            ' Blank input leaves the selections as they are. Otherwise every item not named is
            ' deselected.
            If txtStr.Trim.Length = 0 Then
                Exit Sub
            End If

            busy = True
            txtStr = txtStr.Replace("[", "")
            list = txtStr.Split("]"c)
            jj = list.Length - 1
            For ii = 0 To lst.Items.Count - 1
                elmnt = CType(lst.Items(ii), ListBoxItem)
                With elmnt
                    .IsSelected = False
                    If .Content.ToString.Trim.Length > 0 Then
                        For indx As Integer = 0 To jj
                            If String.Compare(.Content.ToString.Trim, list(indx), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                                ' After RemoveAt and Insert, the items between nextIndx and ii
                                ' each shift down by one. The next loop index therefore still
                                ' points at the first unchecked item.
                                If nextIndx < ii Then   '...bring it to the top of the list...
                                    lst.Items.RemoveAt(ii)
                                    lst.Items.Insert(nextIndx, elmnt)
                                End If
                                nextIndx += 1
                                .IsSelected = True
                                Exit For
                            End If
                        Next indx
                    End If
                End With
            Next ii
            Exit Sub
        Catch ex As Exception
            nam = "CntrlHelpers.Set_lst_Selections: Error - " & ex.Message
            StartDB.Put2LogFile(nam)
        Finally
            busy = False
        End Try
    End Sub
#End Region
#Region "Set_lv_Selections"
    ''' <summary>
    ''' Despite the name, this sets IsChecked on dispSimpleItems from "[a][b]" text, comparing
    ''' trimmed text in uppercase. Every item must be a dispSimpleItem.
    ''' </summary>
    Public Sub Set_lv_Selections(ByRef lv As System.Windows.Controls.ListView,
                                 txtStr As String)
        ' OBJECTIVE:  Find and select the items from the delimited string.
        ' RETURNS:    Select the identified items in the listview
        '             passed in.
        ' NOTES:     Built using set_lv_ItemFromString().
        '            Handles multi-select list boxes.
        '         1.Finds and selects the item from the listview passed in based
        '             on the string read in.
        '            2.Assumes the delimiter is "]"!!!
        '            Was Set_lv_ItemFromString.  Renamed from Set_lv_ItemFromString 
        '             to Set_lv_Selections.  3/27/2013.
        '            Renamed from Set_lv_ItemFromString to Set_lv_StrSelections.
        '            8/1/2015.
        '----------------------------------------------------------------
        Dim item_txt As String
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        txtStr = txtStr.Replace("[", "")
        Dim list() As String = txtStr.Split("]"c)
        jj = list.Length - 1
        For ii = 0 To lv.Items.Count - 1
            Dim itm As dispSimpleItem = CType(lv.Items(ii), dispSimpleItem)
            item_txt = itm.Text.ToUpper.Trim
            itm.IsChecked = False
            For kk = 0 To jj
                If item_txt = list(kk).ToUpper.Trim Then
                    itm.IsChecked = True
                    Exit For
                End If
            Next kk
        Next ii
    End Sub
#End Region

#Region "set_rt_"
    ''' <summary>
    ''' Saves the whole document as RTF into memory. The stream position is reset to 0 so the reader
    ''' starts at the beginning.
    ''' </summary>
    Public Function GetRTF(ByRef rtb As System.Windows.Controls.RichTextBox) As String
        ' OBJECTIVE: Returns the content of the RichTextBox as an RTF string.
        '-------------------------------------------------------------
        Dim txtRange As New TextRange(rtb.Document.ContentStart, rtb.Document.ContentEnd)
        Try
            Using rtfMemoryStream As New IO.MemoryStream()
                Using rtfStreamWriter As New IO.StreamWriter(rtfMemoryStream)
                    txtRange.Save(rtfMemoryStream, DataFormats.Rtf)
                    rtfMemoryStream.Flush()
                    rtfMemoryStream.Position = 0
                    Return New IO.StreamReader(rtfMemoryStream).ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Whitespace-only input clears the document. Otherwise the string is written as UTF-8 and
    ''' loaded as RTF, replacing the whole content.
    ''' </summary>
    Public Sub SetRTF(ByRef rtb As System.Windows.Controls.RichTextBox, rtf As String)
        ' OBJECTIVE: Loads the incoming RTF string to the RichTextBox.
        '-------------------------------------------------------------
        If rtf.Trim.Length = 0 Then
            '...nothing to do, maybe clear the control...
            rtb.Document.Blocks.Clear()
        Else
            Try
                Dim txtRange As New TextRange(rtb.Document.ContentStart, rtb.Document.ContentEnd)
                Using rtfMemoryStream As New IO.MemoryStream()
                    Using rtfStreamWriter As New IO.StreamWriter(rtfMemoryStream)
                        rtfStreamWriter.Write(rtf)
                        ' The writer must be flushed before the rewind; otherwise the stream is
                        ' still empty when Load reads it.
                        rtfStreamWriter.Flush()
                        rtfMemoryStream.Seek(0, IO.SeekOrigin.Begin)
                        txtRange.Load(rtfMemoryStream, DataFormats.Rtf)
                    End Using
                End Using
            Catch ex As Exception
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same steps as SetRTF, but the string is loaded as plain text.
    ''' </summary>
    Public Sub SetText(ByRef rtb As System.Windows.Controls.RichTextBox, txt As String)
        ' OBJECTIVE: Loads the incoming plain text string to the RichTextBox.
        '-------------------------------------------------------------
        If txt.Trim.Length = 0 Then
            '...nothing to do, maybe clear the control...
            rtb.Document.Blocks.Clear()
        Else
            Try
                Dim txtRange As New TextRange(rtb.Document.ContentStart, rtb.Document.ContentEnd)
                Using txtMemoryStream As New IO.MemoryStream()
                    Using txtStreamWriter As New IO.StreamWriter(txtMemoryStream)
                        txtStreamWriter.Write(txt)
                        txtStreamWriter.Flush()
                        txtMemoryStream.Seek(0, IO.SeekOrigin.Begin)
                        txtRange.Load(txtMemoryStream, DataFormats.Text)
                    End Using
                End Using
            Catch ex As Exception
                Throw
            End Try
        End If
    End Sub
#End Region

#Region "sl_"
#Region "sl_Load_from_INI"
    ''' <summary>
    ''' Clears the collection and fills it from one configuration section, with an optional blank
    ''' entry first. With twoflds, each entry reads "name - value". The count excludes the blank
    ''' entry.
    ''' </summary>
    Public Function sl_Load_from_INI(dbtyp As Short, ByRef sl As dispClrList,
                                     Section As String) As Integer
        Return sl_Load_from_INI(dbtyp, sl, Section, False, False)
    End Function

    Public Function sl_Load_from_INI(dbtyp As Short, ByRef sl As dispClrList,
                                     Section As String,
                                     add_Blank As Boolean) As Integer
        Return sl_Load_from_INI(dbtyp, sl, Section, add_Blank, False)
    End Function

    Public Function sl_Load_from_INI(dbtyp As Short, ByRef sl As dispClrList,
                                     Section As String, add_Blank As Boolean, twoflds As Boolean) As Integer
        ' OBJECTIVE: Format a colored items listview (dropdown)
        '            based on entries in the database configuration file.
        ' NOTES:     Load the entries from the INI file into a temp table,
        '            use LINQ to query against this temp table,
        '            and place the entries into the listview.
        ' RETURN:    the count of items loaded.
        '-------------------------------------------------------------
        Dim cnt As Integer
        Dim itm As String
        Dim ini_Clr As New Ini_Data()
        cnt = ini_Clr.Get_INI(dbtyp, Section)
        sl.Clear()
        If add_Blank Then sl.Add(New dispClrItem(" "))
        If cnt > 0 Then
            For Each kvp As IniDatum In ini_Clr
                itm = kvp.Key_Value
                If twoflds Then
                    itm = kvp.Key_Name & " - " & itm
                End If
                sl.Add(New dispClrItem(itm)) '...add the item to the collection...
            Next
        End If
        Return cnt
    End Function

    Public Function sl_Load_from_INI(dbtyp As Short, ByRef sl As dispSimpleList,
                                     Section As String) As Integer
        Return sl_Load_from_INI(dbtyp, sl, Section, False, False)
    End Function

    Public Function sl_Load_from_INI(dbtyp As Short, ByRef sl As dispSimpleList,
                                     Section As String,
                                     add_Blank As Boolean) As Integer
        Return sl_Load_from_INI(dbtyp, sl, Section, add_Blank, False)
    End Function

    ''' <summary>
    ''' Same rules as the dispClrList overload.
    ''' </summary>
    Public Function sl_Load_from_INI(dbtyp As Short, ByRef sl As dispSimpleList,
                                     Section As String, add_Blank As Boolean, twoflds As Boolean) As Integer
        ' OBJECTIVE: Format a simple items listview (dropdown)
        '            based on entries in the database configuration file.
        ' NOTES:     Load the entries from the INI file into a temp table,
        '            use LINQ to query against this temp table,
        '            and place the entries into the listview.
        ' RETURN:    the count of items loaded.
        '-------------------------------------------------------------
        Dim cnt As Integer
        Dim itm As String
        Dim ini_Clr As New Ini_Data()
        cnt = ini_Clr.Get_INI(dbtyp, Section)
        sl.Clear()
        If add_Blank Then sl.Add(New dispSimpleItem(" "))
        If cnt > 0 Then
            For Each kvp As IniDatum In ini_Clr
                itm = kvp.Key_Value
                If twoflds Then
                    itm = kvp.Key_Name & " - " & itm
                End If
                sl.Add(New dispSimpleItem(itm)) '...add the item to the collection...
            Next
        End If
        Return cnt
    End Function
#End Region
#End Region

End Module
