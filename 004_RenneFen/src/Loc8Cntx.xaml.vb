Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc

Class Loc8Cntx
  ''' <summary>
  ''' Backing list for lv_Matching, filled by Search_and_Fill. The click and key handlers keep at
  ''' most one item checked, and cmd_Return_Click returns that item's Key.
  ''' </summary>
  Private disp_SL_Matching As New dispSimpleList
  ''' <summary>
  ''' Students linked to the checked contact. lv_Matching_SelectionChanged refills it, and every new
  ''' search clears it.
  ''' </summary>
  Private disp_SL_Related As New dispSimpleList
  ''' <summary>
  ''' Reused for each address lookup; the address is shown only when Get_Contacts reports exactly
  ''' one row for the key.
  ''' </summary>
  Private Contax As New Contacts

  Public Sub New()
    InitializeComponent()
    Call SetWindow("Loc8Cntx", Me)
  End Sub

  Private Sub Loc8Cntx_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    ' The saved values are the ones that Form_LocationChanged and Form_SizeChanged last stored.
    Call SetWindowValues("Loc8Cntx", lastHt, lastWid, lastTop, lastLeft)  ' remember these values
  End Sub

  Private Sub Loc8Cntx_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
    Dim sPos As Integer

    DisplayInfo.Text = ""
    ' The empty first entry means "any type". If the type is empty and the last name is empty too,
    ' Search_and_Fill returns without querying.
    Call cbo_Types.Add_cbo_Item("")
    Call cbo_Types.Add_cbo_Item("Mother")
    Call cbo_Types.Add_cbo_Item("Father")
    Call cbo_Types.Add_cbo_Item("Guardian")
    Call cbo_Types.Add_cbo_Item("Emergency")
    Call cbo_Types.Add_cbo_Item("Doctor")
    Call cbo_Types.Add_cbo_Item("Dentist")
    Call cbo_Types.Add_cbo_Item("Specialist")
    Call cbo_Types.Add_cbo_Item("Hospital")

    Pass_Data = Pass_Data.Trim
    ' A leading "-" becomes a space, which Search_and_Fill later trims away. A lone "-" therefore
    ' ends up as an empty last name, and "-Smith" is searched as "Smith".
    If Pass_Data.StartsWith("-") Then
      If Pass_Data.Length = 1 Then
        Pass_Data = " "
      Else
        Pass_Data = " " & Pass_Data.Substring(1)
      End If
    End If

    ' Pass_Data is read as "lastname|type": the text before "|" goes to the last-name box, and the
    ' rest (trimmed, with "+" removed) picks the combo entry.
    sPos = Pass_Data.IndexOf("|")
    If sPos = -1 Then
      txt_Last_Name.Text = Pass_Data
      Pass_Data = ""
    Else
      txt_Last_Name.Text = MaxLength(Pass_Data, sPos)
      If sPos = Pass_Data.Length - 1 Then
        Pass_Data = ""
      Else
        ' Example: " Smith|Mother+" has sPos = 6, so this leaves "Mother+", which the next line
        ' turns into "Mother".
        Pass_Data = Pass_Data.Substring(sPos + 1).Trim
      End If
    End If
    Pass_Data = Pass_Data.Replace("+", "")
    cbo_Types.SelectedIndex = cbo_Types.Get_cbo_index(Pass_Data)
    ' Cleared so the caller's value does not stay in the shared variable after it has been used.
    Pass_Data = ""

    ' The search runs at once with the passed name and type, so the list is already filled when
    ' the window appears.
    Call Search_and_Fill()

  End Sub

  Private lastTop As Integer = 0
  Private lastLeft As Integer = 0
  Private lastHt As Integer = 0
  Private lastWid As Integer = 0

  Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
    ' Mod 10000 keeps each stored value under 10000 in magnitude before it is saved on closing.
    lastTop = Top Mod 10000
    lastLeft = Left Mod 10000

  End Sub
  Private Sub Form_SizeChanged(ByVal sender As System.Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
    lastHt = Me.ActualHeight Mod 10000
    lastWid = Me.ActualWidth Mod 10000
  End Sub

  Private Sub Form_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
    Try
      ' Modifiers must equal Control exactly, so only plain Ctrl+Enter is swallowed with a beep;
      ' Ctrl+Shift+Enter passes through.
      If e.KeyboardDevice.Modifiers = ModifierKeys.Control Then
        If e.Key = Key.Enter Then
          SoundBeep()
          e.Handled = True
        End If
      End If
    Catch ex As Exception
      Put2LogFile("Loc8Cntx_PreviewKeyDown: Error - " & ex.Message)
    End Try
  End Sub

  Private Sub cmd_Exit_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Exit.Click
    ' An empty Pass_Data tells the caller that no contact was chosen.
    Pass_Data = ""
    Me.Close()
End Sub

  Private cmdRtrnBusy As Boolean
  Private Sub cmd_Return_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Return.Click
    Dim x As Integer
    Dim cKey As Integer

    ' Ignores a second click while one is still being handled. Finally resets the flag, so an
    ' exception cannot leave the button stuck.
    If cmdRtrnBusy = True Then Exit Sub

    Try
      cmdRtrnBusy = True

    ' If no item is checked, the loop ends with x = Count (for 3 unchecked items, x = 3), and the
    ' next test treats that as "nothing selected".
    For x = 0 To disp_SL_Matching.Count - 1
      If disp_SL_Matching.Item(x).IsChecked Then Exit For
    Next x

    If x >= disp_SL_Matching.Count Then
      ShowMsg("Please select a name so that you can use it" & CRLF &
                    "on the previous form.", "No Name Selected")
    Else
        cKey = disp_SL_Matching.Item(x).Key
      ' The caller receives the contact key as a decimal string in the shared Pass_Data.
      Pass_Data = cKey.ToString
      Me.Close()
    End If

    Catch ex As Exception
      Put2LogFile("Loc8Contx.cmd_Return_Click: Error - " & ex.Message)

    Finally
      cmdRtrnBusy = False
    End Try
End Sub

Private cmdSrchBusy As Boolean
  Private Sub cmd_Search_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Search.Click
    ' Same re-entry guard as cmd_Return_Click, using its own flag.
    If cmdSrchBusy = True Then Exit Sub

    Try
      cmdSrchBusy = True

      Call Search_and_Fill()

    Catch ex22 As Exception
      Put2LogFile("Loc8Contx.cmd_Search_Click: Error - " & ex22.Message)

    Finally
      cmdSrchBusy = False
    End Try
  End Sub

  Private Sub Check_KeyPress_Text(ByVal sender As System.Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_First_Name.PreviewTextInput, txt_Last_Name.PreviewTextInput, txt_Address.PreviewTextInput
    KeypressValidate_Text(sender, e)
  End Sub

  Private Sub txt_MouseUp(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_First_Name.IsMouseCaptureWithinChanged, txt_Last_Name.IsMouseCaptureWithinChanged, txt_Address.IsMouseCaptureWithinChanged
    MouseClickInTextbox(sender)
  End Sub

  Private Sub txt_Address_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles txt_Address.GotFocus
    DisplayInfo.Text = "This area is used to display the address info of the selected contact."
  End Sub
  Private Sub txt_First_Name_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles txt_First_Name.GotFocus
    DisplayInfo.Text = "Enter the first name for which to search."
  End Sub
  Private Sub txt_Last_Name_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles txt_Last_Name.GotFocus
    DisplayInfo.Text = "Enter the last name for which to search."
  End Sub

  Private Sub cbo_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles cbo_Types.PreviewTextInput
    Call chk_cbo_Input(sender, e)
  End Sub
  Private Sub cbo_Types_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cbo_Types.GotFocus
    DisplayInfo.Text = "Select the type of contact for which to search."
  End Sub

  ''' <summary>
  ''' Header clicks sort the list by Text, except for the two names excluded below. Checking a box
  ''' in lv_Matching unchecks every other item, then reloads the address and the related students.
  ''' Checking a box in lv_Related moves the checked items to the top. Unchecking triggers nothing
  ''' here.
  ''' </summary>
  Private Sub Listview_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    Dim oType As String
    Dim LvName As String

    If e.Source IsNot Nothing Then
      oType = e.OriginalSource.GetType.ToString
      If oType.EndsWith("GridViewColumnHeader") Then
        LvName = CType(sender, ListView).Name
        If LvName <> "lv_ObsrvListHL" _
        AndAlso LvName <> "lv_ObsrvListDental" Then
          Call ListViewSort(sender, e)
        End If
      ElseIf oType.EndsWith("CheckBox") Then
        LvName = CType(sender, ListView).Name
        Dim dg = CType(CType(e.OriginalSource, CheckBox).DataContext, dispSimpleItem)
        If dg.IsChecked = True Then
          If LvName = "lv_Matching" Then
            Dim dgIdx As Integer = disp_SL_Matching.IndexOf(dg)
            For idx As Integer = 0 To disp_SL_Matching.Count - 1
              If idx <> dgIdx Then disp_SL_Matching.Item(idx).IsChecked = False
            Next
            Call lv_Matching_SelectionChanged()
            lv_Matching.Items.Refresh()
          ElseIf LvName = "lv_Related" Then
            Call lv_Sort(lv_Related, "Put_Checks2Top")
          End If
        End If
      End If
    End If

    ' Marked handled in every case, so the click never reaches parent handlers.
    e.Handled = True

  End Sub

  Private Sub ListViewSort(ByVal sender As Object, ByVal e As RoutedEventArgs)
    Dim lv As ListView
    If e Is Nothing Then Exit Sub
    ' Only column-header clicks sort; any other source leaves the list untouched.
    If TypeOf (e.OriginalSource) Is System.Windows.Controls.GridViewColumnHeader Then
      lv = TryCast(sender, ListView)
    Else
      Exit Sub
    End If

    If lv Is Nothing Then Exit Sub
    Call lv_Sort(lv, "Text")

  End Sub
  ''' <summary>
  ''' Maps a ListView to its backing list by name and sorts that list in place. Refresh is needed
  ''' because ItemsSource still points at the same list object. Any other list only beeps.
  ''' </summary>
  Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)
    Dim LvNam As String

    LvNam = lv.Name
    If LvNam = "lv_Matching" Then
      disp_SL_Matching.SortByField(colName, False)
    ElseIf LvNam = "lv_Related" Then
      disp_SL_Related.SortByField(colName, False)
    Else
      SoundBeep()
    End If

    lv.Items.Refresh()

  End Sub

  Private Sub lv_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lv_Matching.MouseUp, lv_Related.MouseUp
    Dim LvNam As String
    Dim itemPoint As Point
    Dim clickedData As Object

    ' when user clicks or ctrl/clicks checkbox or listview item
    e.Handled = True
    Dim element = CType(sender, ListView)
    itemPoint = e.GetPosition(element)
    clickedData = GetElementFromPoint(element, itemPoint)
    If clickedData IsNot Nothing Then
      LvNam = CType(sender, ListView).Name
      Dim dg = CType(clickedData, dispSimpleItem)
      If LvNam = "lv_Matching" Then
        ' The toggled value is computed before the clearing loop runs. Clearing resets dg too, so
        ' reading dg.IsChecked afterwards would always check the item.
        Dim bTmp As Boolean = Not dg.IsChecked
        ' Only checking clears the others; unchecking leaves the rest of the list as it was, so at
        ' most one item stays checked.
        If bTmp Then
          For idx As Integer = 0 To disp_SL_Matching.Count - 1
            disp_SL_Matching.Item(idx).IsChecked = False
          Next
        End If
        dg.IsChecked = bTmp
        lv_Matching.Items.Refresh()
        ' Re-sorts after toggling, so the checked contact moves to the top of lv_Matching.
        Call lv_Sort(lv_Matching, "Put_Checks2Top")

      ElseIf LvNam = "lv_Related" Then
        ' lv_Related uses single highlight: every IsSelected flag is cleared, then the clicked
        ' item is marked.
        For idx As Integer = 0 To disp_SL_Related.Count - 1
          disp_SL_Related.Item(idx).IsSelected = False
        Next
        dg.IsSelected = True
        lv_Related.Items.Refresh()

      End If
    End If

  End Sub

  Private Sub lv_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lv_Matching.PreviewKeyDown, lv_Related.PreviewKeyDown
    ' prevent scrolling past first or last file
    If e.Key = Key.Space Then
      ' Space is swallowed in both lists. Only lv_Matching uses it to toggle a check, following
      ' the same one-checked rule as a mouse click.
      e.Handled = True
      If CType(sender, ListView).Name = "lv_Matching" Then
        ' select or unselect listbox item
        Dim lvIdx = lv_Matching.SelectedIndex
        If lvIdx > -1 Then
          Dim dg = CType(lv_Matching.SelectedItem, dispSimpleItem)
          Dim bTmp As Boolean = Not dg.IsChecked
          If bTmp Then
            ' lvIdx is reused as the loop counter; its earlier value is no longer needed because
            ' dg already holds the selected item.
            For lvIdx = 0 To disp_SL_Matching.Count - 1
              disp_SL_Matching.Item(lvIdx).IsChecked = False
            Next
          End If
          dg.IsChecked = bTmp
          lv_Matching.Items.Refresh()
          Call lv_Sort(lv_Matching, "Put_Checks2Top")
        End If
      End If

    Else
      ' Every other key goes to the shared navigation handler.
      Call lv_Process_NavigationKeys(sender, e)

    End If

  End Sub
  Private Sub lv_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles lv_Matching.PreviewLostKeyboardFocus, lv_Related.PreviewLostKeyboardFocus
    ' When focus really leaves the list, it scrolls back to the first item. Otherwise the event is
    ' marked handled so other handlers do not act on it.
    If lv_HasLostFocus(sender, e) Then
      Dim TmpLV = TryCast(sender, ListView)
      If TmpLV IsNot Nothing Then Call lv_Scroll2Index(TmpLV, 0)
    Else
      'prevent client code for this event
      e.Handled = True
    End If

  End Sub
  Private Sub lv_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles lv_Matching.SizeChanged, lv_Related.SizeChanged
    Call lv_Resize(sender, e)
  End Sub

  Private Sub lv_Matching_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_Matching.GotFocus
    DisplayInfo.Text = "Select the contact to use on the previous form."
  End Sub

  Private Sub lv_Matching_SelectionChanged()
    Dim sql, fName, mName, lName As String
    Dim idx, cKey As Integer
    Dim addrStrng As String = ""
    Dim rdrUnknwn As SqlClient.SqlDataReader = Nothing

    cKey = 0
    ' Same search as cmd_Return_Click: idx equals Count when nothing is checked. That case clears
    ' the address and returns with the related list already cleared.
    For idx = 0 To disp_SL_Matching.Count - 1
      If disp_SL_Matching.Item(idx).IsChecked Then Exit For
    Next
    disp_SL_Related.Clear()
    If idx < disp_SL_Matching.Count Then
      cKey = disp_SL_Matching.Item(idx).Key
      ' idx now holds the row count from Get_Contacts. Any count other than 1 leaves addrStrng
      ' empty, so the address box is cleared.
      idx = Contax.Get_Contacts(cKey)
      If idx = 1 Then
        With Contax.Item(0)
          fName = .Address1.Trim
          If fName.Length > 0 Then
            If addrStrng.Length > 0 Then addrStrng &= CRLF
            addrStrng &= fName
          End If
          fName = .Address2.Trim
          If fName.Length > 0 Then
            If addrStrng.Length > 0 Then addrStrng &= CRLF
            addrStrng &= fName
          End If
          ' City, state and zip share one line, and blank parts are skipped. Example: "Austin",
          ' "TX", "78701" gives "Austin, TX  78701"; with no city it gives "TX  78701".
          fName = .City.Trim
          mName = .State.Trim
          If fName.Length > 0 And mName.Length > 0 Then
            fName = fName & ", " & mName
          ElseIf fName.Length <= 0 AndAlso mName.Length > 0 Then
            fName = mName
          End If
          mName = .Zip.Trim
          If fName.Length > 0 And mName.Length > 0 Then
            fName = fName & "  " & mName
          ElseIf fName.Length <= 0 AndAlso mName.Length > 0 Then
            fName = mName
          End If
          If fName.Length > 0 Then
            If addrStrng.Length > 0 Then addrStrng &= CRLF
            addrStrng &= fName
          End If

          fName = .Home_Phone.Trim
          If fName.Length > 0 Then
            If addrStrng.Length > 0 Then addrStrng &= CRLF
            addrStrng &= "Home: " & fName
          End If
          fName = .Office_Phone.Trim
          If fName.Length > 0 Then
            ' The extension is added only when an office phone exists.
            mName = .Office_Phone_ext.Trim
            If mName.Length > 0 Then fName = fName & "  ext " & mName
            If addrStrng.Length > 0 Then addrStrng &= CRLF
            addrStrng &= "Office: " & fName
          End If

        End With
      End If
    Else
      txt_Address.Text = ""
      Exit Sub
    End If
    txt_Address.Text = addrStrng

    ' Restricts the students to active schools. An empty list falls back to "School_No = 999";
    ' otherwise the list text is placed as-is inside IN(...).
    lName = allSchls.ListofActiveSchools.Trim
    If lName.Length = 0 Then
      lName = "School_No = 999"
    Else
      lName = "School_No IN(" & lName & ")"
    End If

    sql = "Select s.Student_Key, s.Last_Name, s.First_Name, s.Middle_Initial"
    sql &= " From Students as s (Nolock) Left Join Contact_Keys as c (Nolock)"
    sql &= " On s.Student_Key = c.Source_Key"
    ' cKey is an Integer, so only digits enter the SQL. Because the Where tests Contact_Key,
    ' students without a matching Contact_Keys row drop out despite the Left Join.
    sql = sql & " Where Contact_Key = " & cKey.ToString
    sql = sql & " And " & lName
    sql &= " Order By s.Last_Name, s.First_Name, s.Middle_Initial"

    Try
      rdrUnknwn = DB_Access.Run_SQL_Select(NA_Globals.DBType, sql)

      If rdrUnknwn.HasRows Then
        Do While rdrUnknwn.Read
          idx = CatchNullI(rdrUnknwn, 0)
          ' Only rows with a positive student key are added to the list.
          If idx > 0 Then
            Dim newItem As New dispSimpleItem
            newItem.Key = idx
            lName = CatchNullC(rdrUnknwn, 1).Trim
            fName = CatchNullC(rdrUnknwn, 2).Trim
            mName = CatchNullC(rdrUnknwn, 3).Trim
            newItem.Text = Bld_Name(lName, fName, mName, False)
            disp_SL_Related.Add(newItem)
          End If
        Loop

        ' ItemsSource is assigned only when rows come back.
        lv_Related.ItemsSource = disp_SL_Related

      End If

    Catch unk As Exception
      Put2LogFile("Loc8Cntx.lv_Matching_SelectionChanged: Error - " & unk.Message)


    Finally
      ' The reader is closed on every path, including errors; it is still Nothing if
      ' Run_SQL_Select threw.
      DB_Access.CloseDataReader(rdrUnknwn)
    End Try

  End Sub

  Private Sub lv_Related_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_Related.GotFocus
    DisplayInfo.Text = "This is a list of students that have the selected contact."
  End Sub

  Public Sub Search_and_Fill()
    Dim sql, fName, lName As String
    Dim nameLen As Integer
    Dim srchOn As Boolean
    Dim rdrUnknwn As SqlClient.SqlDataReader = Nothing

    Try
      ' Both lists and the address are cleared first, so an early Exit Sub leaves the form empty
      ' rather than showing old results.
      disp_SL_Matching.Clear()
      disp_SL_Related.Clear()
      txt_Address.Text = ""

      sql = "Select Distinct cont.Contact_Key, ky.Contact_Type, cont.Last_Name, "
      sql = sql & "cont.First_Name, cont.Middle_Initial from "
      sql = sql & "Contacts as cont (Nolock) Left Join Contact_Keys as ky (Nolock) "
      sql = sql & "On ky.Contact_Key = cont.Contact_Key"

      srchOn = False
      lName = txt_Last_Name.Text.Trim
      fName = txt_First_Name.Text.Trim
      If lName.Length > 0 OrElse fName.Length > 0 Then
        ' Names match by prefix: "Sm" produces "Left(cont.Last_Name,2) = 'Sm'". A last name of "-"
        ' counts as empty.
        If lName.Length > 0 AndAlso lName <> "-" Then      ' last name must be at least one character
          sql = sql & " WHERE Left(cont.Last_Name,"
          'lName.Length should be converted to a text value
          nameLen = lName.Length
          sql = sql & nameLen.ToString & ") = '" & Double_Quotes(lName) & "'"
          srchOn = True
        Else
          lName = ""
        End If
        If fName.Length > 0 Then
          If srchOn Then
            sql = sql & " And "
          Else
            sql = sql & " WHERE "
            srchOn = True
          End If
          sql = sql & "Left(cont.First_Name,"
          nameLen = fName.Length
          sql = sql & nameLen.ToString & ") = '" & Double_Quotes(fName) & "'"
        End If
      End If

      fName = cbo_Types.Text.Trim
      If fName.Length > 0 Then
        If srchOn Then
          sql = sql & " AND "
        Else
          sql = sql & " Where "
        End If
        ' Padding with "******" keeps Substring(0, 6) from failing on short text such as "Doc".
        ' Because of Option Compare Text, "emerge" also matches, and it selects every type whose
        ' first nine characters are "Emergency".
        If ("Emerge" = (fName & "******").Substring(0, 6)) Then
          sql = sql & "Left(ky.Contact_Type, 9) = 'Emergency'"
        Else
          sql = sql & "ky.Contact_Type = '" & Double_Quotes(fName) & "'"
        End If
      ElseIf lName.Length = 0 Then
        Exit Sub
      End If

      sql = sql & " Order By cont.Last_Name, cont.First_Name, cont.Middle_Initial, cont.Contact_Key"

      ' Query failures are reported with their own message. If HandleError asks for a rethrow, the
      ' outer Catch catches it and reports it again.
      Try
        rdrUnknwn = DB_Access.Run_SQL_Select(NA_Globals.DBType, sql)

      Catch uxcptn As Exception
        sql = "Error when attempting to find Contacts in database."
        sql = sql & CRLF & "Contacts not Found!"
        Rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235299, sql, uxcptn,
                  "No remedy is available.", "Loc8Cntx.Search_and_Fill")
        If Rethrow Then
          Throw
        End If
        Exit Sub
      End Try

      ' Distinct includes Contact_Type, so a contact with several types appears once per type,
      ' shown as "name (type)".
      If rdrUnknwn.HasRows Then
        Do While rdrUnknwn.Read
          Dim newItem As New dispSimpleItem
          sql = Bld_Name(CatchNullC(rdrUnknwn, 2), CatchNullC(rdrUnknwn, 3),
                         CatchNullC(rdrUnknwn, 4))
          sql = sql & " (" & CatchNullC(rdrUnknwn, 1) & ")"
          newItem.Text = sql
          newItem.Key = CatchNullI(rdrUnknwn, 0)
          newItem.IsEnabled = True    ' check box flag
          disp_SL_Matching.Add(newItem)
        Loop

      End If

      lv_Matching.ItemsSource = disp_SL_Matching
      ' A single result is only highlighted, not checked. Space can then check it, but Return
      ' still requires a checked item.
      If disp_SL_Matching.Count = 1 Then lv_Matching.SelectedIndex = 0

    Catch ex As Exception
      Dim Err_Msg As String
      Err_Msg = "Error putting contact data on form."
      Rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235300, Err_Msg, ex,
              "No remedy is available.", "Loc8Cntx.frm:Search_and_Fill")
      If Rethrow Then
        Throw
      End If

    Finally
      ' Closes the reader on every path, including the early exits and the rethrow.
      DB_Access.CloseDataReader(rdrUnknwn)
    End Try
  End Sub

End Class
