' Option Compare Text makes every string = and <> in this control ignore case, including the
' "Visit Docus" and "Refr" tests, the "M"/"P" tag tests and the Select Case on control names. The
' control manages documents stored with a student or in a shared system list. It loads ExtDocument
' rows into eDocs, mirrors each one as a dispVisit row in disp_extDocs that is bound to
' lv_Documents, and matches the two lists on Visit_No = Seq_No. Field edits, file picks and
' re-saves pass through AssureExtDocAdditions and Update_Edoc, which write to the database, while
' checked meds and procedures are linked to the current document through Doc_Seq_No. The owner
' sets Student_Key, Document_Type, Seq_No, NoChanges, Student_Rec and ParentForm, then assigns a
' "Refr…" string to Remote_Cmd, which computes the edit rights and fills the list.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Microsoft.Win32
Imports NAV4_DBAcc
Imports DorvaLor

Public Class uc_Docs
   Inherits System.Windows.Controls.UserControl

   ''' <summary>
   ''' Data rows for the group now shown, either this student's documents or the system list. Each
   ''' display row in disp_extDocs finds its row here through FindIndex.
   ''' </summary>
   Private eDocs As New ExtDocuments
   ''' <summary>
   ''' Collects, without duplicates, every non-blank path that SaveDocLocally wrote into
   ''' txt_DocDBName.
   ''' </summary>
   Private lclDocs2BDeleted As New List(Of String)
   ''' <summary>
   ''' Display rows bound to lv_Documents: Visit_No holds the document Seq_No, Visit_Type its file
   ''' extension, and Visit_Date its LastChangeDate as MM/dd/yy.
   ''' </summary>
   Private disp_extDocs As New dispVisits
   ''' <summary>
   ''' Rows for lv_MedsProcs: Key is a Med_Key or Proc_No, and Tag is "M" or "P" followed by that
   ''' item's Doc_Seq_No, for example "M3" for a med linked to document 3.
   ''' </summary>
   Private disp_MedProc As New dispSimpleList
   '
   Private DisplayInfo As New TextBlock
   ''' <summary>
   ''' Stays -1 until the owner sets Student_Key, and student documents are editable only when it is
   ''' above 0.
   ''' </summary>
   Private lclStudKey As Integer = -1
   Private lclSchoolNo As Short = 0
   Private lclDocType As String = "External Docus"
   ''' <summary>
   ''' For visit documents this is the base of a ten-number range; a base of 120 gives Seq_No values
   ''' 120 to 129.
   ''' </summary>
   Private lclSeq_No As Integer = 0
   ''' <summary>
   ''' Set by the owner to mark the control read only; it is read only when a refresh runs and in
   ''' opt_DocList_Checked, so it must be set before Remote_Cmd.
   ''' </summary>
   Private lclNoChanges As Boolean = False
   '
   Private DocTypeisVisit As Boolean = False
   ''' <summary>
   ''' Set by lv_PreviewKeyDown and read and cleared by lv_PreviewLostKeyboardFocus, so a Tab press
   ''' lets focus leave the list.
   ''' </summary>
   Private lvTabWasLastKey As Boolean = False
   ''' <summary>
   ''' Both rights start False and are only computed in the Remote_Cmd refresh, so nothing can be
   ''' edited before that runs.
   ''' </summary>
   Private canEdit_StudentDocs As Boolean = False
   Private canEdit_SystemDocs As Boolean = False
   '
   Private lclStudRec As New Student
   '
   Private lclParentForm As New StudentInfo

   ''' <summary>
   ''' The association group stays hidden until a refresh decides that meds and procedures can be
   ''' linked.
   ''' </summary>
   Public Sub New()

      InitializeComponent()

      Me.gb_Associate.Visibility = System.Windows.Visibility.Collapsed

      Me.lv_MedsProcs_Hdr.Header = "Meds & Procedures"

   End Sub

   ''' <summary>
   ''' Exposes the list that SaveDocLocally fills; the setter swaps in the owner's list.
   ''' </summary>
   Public Property docs2BDeleted() As List(Of String)
      Get
         Return lclDocs2BDeleted
      End Get
      Set(ByVal value As List(Of String))
         lclDocs2BDeleted = value
      End Set
   End Property

   Public Property Document_Type() As String
      Get
         Return lclDocType
      End Get
      Set(ByVal value As String)
         lclDocType = value
         ' Matching ignores case under Option Compare Text, so "visit docus" also switches the
         ' control into the ten-slot visit mode.
         DocTypeisVisit = (value = "Visit Docus")
      End Set
   End Property

   Public Property displayArea() As TextBlock
      Get
         Return DisplayInfo
      End Get
      Set(ByVal value As TextBlock)
         DisplayInfo = value
      End Set
   End Property

   Public Property NoChanges() As Boolean
      Get
         Return lclNoChanges
      End Get
      Set(ByVal value As Boolean)
         lclNoChanges = value
      End Set
   End Property

   Public Property ParentForm As StudentInfo
      Get
         Return lclParentForm
      End Get
      Set(value As StudentInfo)
         lclParentForm = value
      End Set
   End Property

   ''' <summary>
   ''' Reading returns the student key as text. Writing acts only when the value starts with "Refr",
   ''' and the four padding spaces keep Substring from throwing on short input such as "".
   ''' </summary>
   Public Property Remote_Cmd() As String
      Get
         Return lclStudKey.ToString
      End Get
      Set(ByVal value As String)
         If (value & "    ").Substring(0, 4) = "Refr" Then
            '
            '  Each uc_Docs instance is used in many places and each needs to know
            '  if it can be editted or not.  The 'lclNoChanges' flag is set by Parent
            '  form to indicate it is not in edittable mode and is to be readonly.
            '
            If DocTypeisVisit Then
               ' For visit documents only the read-only flag counts at this stage; every other
               ' type also needs WRITE access to tSI_Documents.
               canEdit_SystemDocs = Not lclNoChanges
            Else
               canEdit_SystemDocs = (UserAccess.GetAccess("tSI_Documents") = NA3_Util.UserAccess_Type.WRITE) AndAlso
                  Not lclNoChanges
            End If
            '
            canEdit_SystemDocs = canEdit_SystemDocs AndAlso (NA_Globals.UserLevel = 1)
            '
            canEdit_StudentDocs = (lclStudKey > 0) AndAlso canEdit_SystemDocs
            '
            canEdit_SystemDocs = (CurrentUser = UserType.Clinic) OrElse
              ((CurrentUser = UserType.StandAlone) AndAlso canEdit_SystemDocs)

            ' Student rights were taken before the Clinic/StandAlone rule replaced
            ' canEdit_SystemDocs, so a Clinic user gets system editing even when lclNoChanges is
            ' set, and any other user type gets none. The version check is a text comparison
            ' against "5.10.00".
            If DocTypeisVisit OrElse Not canEdit_StudentDocs OrElse
               NA_Globals.VersionNo_db < "5.10.00" Then
               Me.gb_Associate.Visibility = Visibility.Collapsed
            Else
               Me.gb_Associate.Visibility = Visibility.Visible
               '
               Fill_lv_MedProc()
            End If
            ' If eDocs already holds this student's rows, -1 lets Fill_Tab_Documents pick the
            ' group from its remembered state; otherwise 0 asks for the student list, which it
            ' switches to the system list when the database holds no student rows.
            If eDocs.Count > 0 AndAlso eDocs(0).Student_Key = lclStudKey Then
               Fill_Tab_Documents(-1)
            Else
               Fill_Tab_Documents(0)
            End If
         End If
      End Set
   End Property

   Public Property School_No() As Short
      Get
         Return lclSchoolNo
      End Get
      Set(ByVal value As Short)
         lclSchoolNo = value
      End Set
   End Property

   Public Property Seq_No() As Integer
      Get
         Return lclSeq_No
      End Get
      Set(ByVal value As Integer)
         lclSeq_No = value
      End Set
   End Property

   Public Property Student_Key() As Integer
      Get
         Return lclStudKey
      End Get
      Set(ByVal value As Integer)
         lclStudKey = value
      End Set
   End Property

   Public Property Student_Rec() As Student
      Get
         Return lclStudRec
      End Get
      Set(ByVal value As Student)
         lclStudRec = value
      End Set
   End Property

#Region "Event Procedures"

   ''' <summary>
   ''' Unlocks and blanks the entry fields and then registers an empty record, so it enters eDocs
   ''' and the list as soon as the button is pressed. The focus-loss handlers later fill in its path
   ''' and descriptions.
   ''' </summary>
   Private Sub cmd_AddDocu_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_AddDocu.Click
      Me.opt_docFN0.IsEnabled = True
      Me.opt_docFN1.IsEnabled = True
      '
      Me.txt_DocFileName.IsReadOnly = False
      Me.txt_DocDescrip.IsReadOnly = False
      Me.txt_DocExp.IsReadOnly = False
      Me.cmd_FindDocu.Visibility = Visibility.Visible
      Me.cmd_ShowDocu.Visibility = Visibility.Hidden
      '
      Me.opt_docFN0.IsChecked = True
      Me.txt_DocFileName.Text = ""
      Me.txt_DocDBName.Text = ""
      Me.txt_DocDescrip.Text = ""
      Me.txt_DocExp.Text = ""
      '
      Dim eDoc As New ExtDocument
      ' A record with Seq_No below 1 is numbered and appended to eDocs with a matching display
      ' row; the blank text boxes give it an empty name and descriptions.
      Me.AssureExtDocAdditions(eDoc)
      '
      Me.txt_DocFileName.Focus()
   End Sub

   Private Sub cmd_CopyDocu_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_CopyDocu.Click
      ' Passing True lets chk4DocumentFile write a local copy from the database when the database
      ' path box is blank.
      Dim localPath As String = chk4DocumentFile(True)
      If localPath.Length > 0 Then
         Dim imgBytes As Byte() = GetBlobDataFromFile(localPath)
         ' Here and elsewhere, more than 10 bytes counts as real document content.
         If imgBytes.Length > 10 Then
            ' The original key and type are saved first so that they can be put back if no
            ' sequence number is free at the destination.
            Dim eDoc As ExtDocument = Me.Get_CurrentDocument
            eDoc.BlobData = imgBytes
            eDoc.SaveDate = Date.Today
            Dim srcKey As Integer = eDoc.Student_Key
            Dim srcType As String = eDoc.Document_Type
            ' The caption set in opt_DocList_Checked gives the direction: "_Copy for Student"
            ' appears while the system list is shown, so it copies to this student under
            ' lclDocType; "_Copy to 'System'" copies to key 99900000 as "External Docus".
            If Me.cmd_CopyDocu.Content.ToString.Contains("Student") Then
               eDoc.Student_Key = Me.lclStudKey
               eDoc.Document_Type = lclDocType
            Else
               eDoc.Student_Key = 99900000
               eDoc.Document_Type = "External Docus"
            End If
            Dim nextSeq As Integer = Get_Next_Doc_SeqNo(eDoc.Student_Key, eDoc.Document_Type)
            ' Get_Next_Doc_SeqNo returns 0 only when a visit's ten-number range is already used
            ' up.
            If nextSeq < 1 Then
               eDoc.Student_Key = srcKey
               eDoc.Document_Type = srcType
               SoundBeep()
               ShowMsg("A maximum of 10 documents can be added to a Visit.", "Document Limit Reached")
               Exit Sub
            End If
            eDoc.Seq_No = nextSeq
            Me.Update_Edoc(eDoc)
            ' Checking the destination's option button raises opt_DocList_Checked, which reloads
            ' the list so the copy appears there.
            If Me.cmd_CopyDocu.Content.ToString.Contains("Student") Then
               Me.opt_DocList_0.IsChecked = True
            Else
               Me.opt_DocList_1.IsChecked = True
            End If
         Else
            localPath = "There was a problem saving this document." & CRLF
            localPath &= "Document could not be copied!"
            ShowMsg(localPath, "Internal Error")
         End If
      End If
   End Sub

   Private Sub cmd_DelDocu_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_DelDocu.Click
      Me.Delete_ExtDoc()
   End Sub

   Private Sub cmd_Doc_Resave_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Doc_Resave.Click
      ' Passing False means a blank database path is reported, not created.
      Dim localPath As String = chk4DocumentFile(False)
      If localPath.Length > 0 Then
         Dim imgBytes As Byte() = GetBlobDataFromFile(localPath)
         If imgBytes.Length > 10 Then
            Dim eDoc As ExtDocument = Me.Get_CurrentDocument
            Dim keyIndex As Integer
            Dim i As Integer
            '
            eDoc.BlobData = imgBytes
            ' The new date comes from the file's last write time, and the display row whose
            ' Visit_No equals the Seq_No gets it in MM/dd/yy form; the loop ends at the first
            ' match.
            eDoc.LastChangeDate = IO.File.GetLastWriteTime(localPath)
            Me.Update_Edoc(eDoc)
            keyIndex = Me.disp_extDocs.Count - 1
            For i = 0 To keyIndex
               If Me.disp_extDocs(i).Visit_No = eDoc.Seq_No Then
                  Me.disp_extDocs(i).Visit_Date = eDoc.LastChangeDate.ToString("MM/dd/yy")
                  Exit Sub
               End If
            Next
         Else
            localPath = "There was a problem saving this document." & CRLF
            localPath &= "Document could not be copied!"
            ShowMsg(localPath, "Internal Error")
         End If
      End If
   End Sub

   ''' <summary>
   ''' Lets the user browse for the original file, then stores its path and extension on the current
   ''' record and writes it.
   ''' </summary>
   Private Sub cmd_FindDocu_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_FindDocu.Click
      Dim fullFname As String
      Dim FnExt As String
      Dim specDir As String = ""
      Dim WillBeDirSpec As String = ""
      Dim WillBeFname As String = ""
      Dim dlg As New OpenFileDialog

      Try
         '
         '  Determine initial directory
         '
         FnExt = Me.txt_DocFileName.Text.Trim
         ' With no path entered, the search starts from the data folder with its per-user
         ' application-data segments stripped out.
         If FnExt.Length = 0 Then
            FnExt = EndDelim(uiAppPath_data)
            FnExt = FnExt.Replace("AppData\Roaming\Nurse's Aide\", "")
            FnExt = FnExt.Replace("Application Data\Nurse's Aide\", "")
         End If
         Split_PthFn(FnExt, WillBeDirSpec, WillBeFname)
         '
         If Not IO.Directory.Exists(WillBeDirSpec) Then
            ' Fallback order: the folder of the database copy, or the Backup subfolder when that
            ' box is blank, and finally the data folder itself.
            FnExt = Me.txt_DocDBName.Text.Trim
            If FnExt.Length = 0 Then
               WillBeDirSpec = EndDelim(uiAppPath_data) & "Backup\"
            Else
               Split_PthFn(FnExt, WillBeDirSpec, WillBeFname)
            End If
            '
            If Not IO.Directory.Exists(WillBeDirSpec) Then
               WillBeDirSpec = EndDelim(uiAppPath_data)
            End If
         End If
         '
         dlg.InitialDirectory = WillBeDirSpec
         dlg.CheckFileExists = True
         dlg.CheckPathExists = True
         dlg.ValidateNames = True
         dlg.Multiselect = False
         '
         FnExt = "All Files (*.*)|*.*"
         dlg.Filter = FnExt
         If FnExt.Contains("*." & NA_Globals.dfltPictFmt) Then
            dlg.DefaultExt = NA_Globals.dfltPictFmt
         Else
            dlg.DefaultExt = "jpg"
         End If
         dlg.FilterIndex = 1
         '
         dlg.ShowDialog()
         '
         fullFname = dlg.FileName
         ' A cancelled dialog leaves FileName empty, which ends the handler with nothing changed.
         If fullFname.Length = 0 Then Exit Sub
         '
         If fullFname.Length > 128 Then
            FnExt = "That filename exceeds 128 characters!" & CRLF & CRLF
            FnExt &= "Please select a valid path and file name which" & CRLF
            FnExt &= "does not exceed 128 characters in length."
            ShowMsg(FnExt, "Filename Too Long")
         Else
            '
            '  Get default file extension
            '
            Split_PthFn(fullFname, WillBeDirSpec, FnExt)
            '
            '  Display the selected path and file name
            '
            Me.txt_DocFileName.Text = fullFname
            '
            '  Assure the 'Delete' button is visible
            '
            Me.cmd_DelDocu.Visibility = Visibility.Visible
            '
            '   Get the file name extension and Update the database if they are different
            '   (i.e. this is a different file than what was previously reported.)
            '
            Split_FnExt(fullFname, specDir, WillBeFname)
            '
            Dim eDoc As ExtDocument = Me.Get_CurrentDocument
            ' Choosing the path already stored needs no database write.
            If eDoc.FileName = fullFname Then Exit Sub
            '
            Me.AssureExtDocAdditions(eDoc)
            eDoc.FileName = fullFname
            eDoc.FileExtension = WillBeFname
            '
            Split_PthFn(specDir, WillBeDirSpec, WillBeFname)
            Me.txt_DocDBName.Text = WillBeFname
            Me.Update_Edoc(eDoc)
         End If
      Catch ex As Exception
         ' The handler decides whether the exception is thrown again; if it isn't, the dialog
         ' result is simply dropped.
         rethrow = errhdlr.HandleError(CType(6, Error_Handler.ErrActions), 235549,
            "Error locating file.", ex, "No remedy is available.",
            "StudentInfo:cmd_FindDocu_Click")
         If rethrow Then Throw
      End Try
   End Sub

   Private Sub cmd_ShowDocu_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_ShowDocu.Click
      Me.SaveDocLocally(True)
   End Sub

   Private Sub Check_KeyPress_FileName(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_DocFileName.PreviewTextInput
      FldValidation.KeypressValidate_FileName(sender, e)
   End Sub

   Private Sub Check_KeyPress_Text(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) _
       Handles txt_DocDescrip.PreviewTextInput, txt_DocExp.PreviewTextInput
      FldValidation.KeypressValidate_Text(sender, e)
   End Sub

   Private Sub txt_2Speech_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles txt_DocExp.KeyUp
      Try
         ' Ctrl+Alt+S starts speech entry. A failed speech start leaves the text unchanged and is
         ' logged and shown by EnterTextViaSpeech.
         If ((e.KeyboardDevice.Modifiers And ModifierKeys.Control) = ModifierKeys.Control) AndAlso
            ((e.KeyboardDevice.Modifiers And ModifierKeys.Alt) = ModifierKeys.Alt) AndAlso
            (e.Key = Input.Key.S) Then
            '
            Dim sndr As TextBox = CType(sender, TextBox)
            EnterTextViaSpeech(sndr)
         End If
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' IsMouseCaptureWithinChanged fires both when a box gains mouse capture and when it loses it,
   ''' so MouseClickInTextbox runs twice for each click.
   ''' </summary>
   Private Sub txt_MouseUp(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_DocExp.IsMouseCaptureWithinChanged,
      txt_DocFileName.IsMouseCaptureWithinChanged, txt_DocDescrip.IsMouseCaptureWithinChanged
      '
      Dim sndr As TextBox = CType(sender, TextBox)
      MouseClickInTextbox(sndr)
   End Sub

   Private Sub txt_DocDescrip_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_DocDescrip.GotFocus
      FldValidation.GotFocusTasks(txt_DocDescrip, True)
      '
      Me.DisplayInfo.Text = "Enter a short description of this document."
   End Sub

   ''' <summary>
   ''' Runs only while the box is editable, and writes only when the trimmed text differs from the
   ''' stored short description; numbering a new record happens just before that write.
   ''' </summary>
   Private Sub txt_DocDescrip_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_DocDescrip.PreviewLostKeyboardFocus
      If Not Me.txt_DocDescrip.IsReadOnly Then
         Dim newStr As String = Me.txt_DocDescrip.Text.Trim
         Dim eDoc As ExtDocument = Me.Get_CurrentDocument
         If eDoc.ShortDescription <> newStr Then
            eDoc.ShortDescription = newStr
            Me.AssureExtDocAdditions(eDoc)
            Me.Update_Edoc(eDoc)
         End If
      End If
   End Sub

   Private Sub txt_DocExp_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_DocExp.GotFocus
      FldValidation.GotFocusTasks(txt_DocExp, True)
      '
      Me.DisplayInfo.Text = "Enter a complete derscription of this document."
   End Sub

   ''' <summary>
   ''' Unlike the short description, this makes sure the record exists before comparing, so leaving
   ''' the box can add a record even when the text is unchanged.
   ''' </summary>
   Private Sub txt_DocExp_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_DocExp.PreviewLostKeyboardFocus
      If Not Me.txt_DocExp.IsReadOnly Then
         Dim newStr As String = Me.txt_DocExp.Text.Trim
         Dim eDoc As ExtDocument = Me.Get_CurrentDocument
         '
         Me.AssureExtDocAdditions(eDoc)
         If eDoc.LongDescription <> newStr Then
            eDoc.LongDescription = newStr
            Me.Update_Edoc(eDoc)
         End If
      End If
   End Sub

   Private Sub txt_DocFileName_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_DocFileName.GotFocus
      FldValidation.GotFocusTasks(txt_DocFileName, True)
      '
      Me.DisplayInfo.Text = "Enter the file name of a document to be saved."
   End Sub

   ''' <summary>
   ''' A typed path is checked for length, for existence and for an extension, and it is written
   ''' only when all three pass; after each failure focus is pushed back to the box.
   ''' </summary>
   Private Sub txt_DocFileName_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_DocFileName.PreviewLostKeyboardFocus
      Dim newStr As String
      Dim criVar As String = ""
      Dim msg As String = ""
      Dim localPath As String = ""
      '
      If Me.txt_DocFileName.IsReadOnly Then Exit Sub
      '
      newStr = Me.txt_DocFileName.Text.Trim
      If newStr.Length = 0 Then Exit Sub
      '
      If newStr.Length > 128 Then
         msg = "That filename exceeds 128 characters!" & CRLF & CRLF
         msg &= "Please select a valid path and file name which" & CRLF
         msg &= "does not exceed 128 characters in length."
         ShowMsg(msg, "Filename Too Long")
         Me.txt_DocFileName.Focus()
      Else
         Dim eDoc As ExtDocument = Me.Get_CurrentDocument
         Me.AssureExtDocAdditions(eDoc)
         '
         If eDoc.FileName <> newStr Then
            ' FileName is replaced only for a file that exists, so a bad path leaves the stored
            ' record untouched.
            If Not IO.File.Exists(newStr) Then
               msg = "That file does not exist!" & CRLF & CRLF
               msg &= "Please enter a valid path and file name, or" & CRLF
               msg &= "use the 'Find Document..' button to the right."
               ShowMsg(msg, "File not Found")
               Me.txt_DocFileName.Focus()

               Exit Sub
            Else
               eDoc.FileName = newStr
               Split_FnExt(eDoc.FileName, msg, criVar)
               ' With no extension the new path stays on the record but isn't written, and the
               ' show button is hidden when the stored copy also lacks an extension or content.
               If criVar.Length = 0 Then
                  If eDoc.FileExtension.Length = 0 OrElse eDoc.BlobData.Length < 10 Then
                     Me.cmd_ShowDocu.Visibility = Visibility.Hidden
                  End If
                  msg = "The file name you specified does not include a file extension." & CRLF & CRLF
                  msg &= "A file extension is required in order to associate a program" & CRLF
                  msg &= "to be used to open and view the file."
                  ShowMsg(msg, "File Extension Required")
                  Me.txt_DocFileName.Focus()
               Else
                  eDoc.FileExtension = criVar
                  Split_PthFn(msg, localPath, criVar)
                  Me.txt_DocDBName.Text = criVar
                  Me.Update_Edoc(eDoc)
               End If
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Routed click handler for list views: a column header click sorts, and a checkbox click in an
   ''' enabled lv_MedsProcs applies the med and procedure links. The event is marked handled except
   ''' when the checkbox's list is disabled.
   ''' </summary>
   Private Sub Listview_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
      If e.Source Is Nothing Then
      Else
         Dim hitInfo As String = e.OriginalSource.GetType.ToString

         If hitInfo.EndsWith("GridViewColumnHeader") Then               '  Sort if header was clicked
            ListViewSort(sender, e)
         ElseIf hitInfo.EndsWith("CheckBox") Then
            Dim sndr As ListView = CType(sender, ListView)
            If sndr.IsEnabled Then
               hitInfo = sndr.Name

               Select Case hitInfo
                  Case "lv_MedsProcs"
                     lv_MedsProcs_SelectionChanged()
               End Select
            Else
               Exit Sub
            End If
         End If
      End If

      e.Handled = True
   End Sub

   ''' <summary>
   ''' Lists named lv_CustomList_ get two sorts, by Text and then "Put_Checks2Top"; every other list
   ''' sorts by its column's DisplayMemberBinding path, and beeps when the column has no binding.
   ''' </summary>
   Private Sub ListViewSort(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
      If e Is Nothing Then Exit Sub
      '
      Dim colHdr As GridViewColumnHeader = TryCast(e.OriginalSource, GridViewColumnHeader)
      If colHdr Is Nothing Then Exit Sub
      '
      Dim lv As ListView = TryCast(sender, ListView)
      If lv Is Nothing Then Exit Sub
      '
      Dim sortCol As String
      If lv.Name.StartsWith("lv_CustomList_") Then
         sortCol = "Text"

         lv_Sort(lv, sortCol)
         sortCol = "Put_Checks2Top"
         lv_Sort(lv, sortCol)

      ElseIf colHdr.Column Is Nothing Then
         SoundBeep()
         Exit Sub

      Else
         Dim columnBinding As System.Windows.Data.Binding = TryCast(colHdr.Column.DisplayMemberBinding, System.Windows.Data.Binding)
         If columnBinding Is Nothing Then
            SoundBeep()
            Exit Sub
         Else
            lv_Sort(lv, columnBinding.Path.Path)
         End If
      End If
   End Sub

   Private Sub ListViewSort_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
      ListViewSort(sender, e)
   End Sub

   ''' <summary>
   ''' Sorts disp_extDocs by the named field and then refreshes the view so the new order shows.
   ''' </summary>
   Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)
      disp_extDocs.SortByField(colName, False)
      '
      lv.Items.Refresh()
   End Sub

   ''' <summary>
   ''' Hit-tests the release point. For documents this makes a single selection by clearing all
   ''' others first; for meds and procedures it only adds the hit row to the selection.
   ''' </summary>
   Private Sub lv_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lv_Documents.MouseUp,
      lv_MedsProcs.MouseUp
      '
      Dim lView As ListView = CType(sender, ListView)
      Dim pos As System.Windows.Point = e.GetPosition(lView)
      Dim hitMe As Object = GetElementFromPoint(lView, pos)
      '
      If hitMe IsNot Nothing Then
         If CType(sender, ListView).Name = "lv_Documents" Then
            Dim dispVstRec As dispVisit = CType(hitMe, dispVisit)
            disp_extDocs.deSelectAll(Me.lv_Documents)
            dispVstRec.IsSelected = True
            Me.lv_Documents.SelectedItem = dispVstRec
         Else
            Dim dispMPRec As dispSimpleItem = CType(hitMe, dispSimpleItem)
            dispMPRec.IsSelected = True
            Me.lv_MedsProcs.SelectedItem = dispMPRec
         End If
      End If
      '
      e.Handled = True
   End Sub

   ''' <summary>
   ''' Tab is remembered so that the following focus loss lets focus leave; any other key goes to
   ''' the shared navigation handler.
   ''' </summary>
   Private Sub lv_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lv_Documents.PreviewKeyDown

      If e.Key = Input.Key.Tab Then
         Me.lvTabWasLastKey = True
      Else
         Me.lvTabWasLastKey = False

         lv_Process_NavigationKeys(sender, e)
      End If
   End Sub

   ''' <summary>
   ''' The Static guard, kept for each control instance, stops a nested call while one is running.
   ''' Focus may leave only after Tab or when lv_HasLostFocus agrees, and the list is then scrolled
   ''' back to its top; otherwise e.Handled keeps focus in the list.
   ''' </summary>
   Private Sub lv_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles lv_Documents.PreviewLostKeyboardFocus
      Static alreadyIn As Boolean = False

      If alreadyIn Then Exit Sub

      Try
         alreadyIn = True
         '
         If Me.lvTabWasLastKey OrElse lv_HasLostFocus(sender, e) Then
            Dim lv As ListView = TryCast(sender, ListView)
            If lv IsNot Nothing Then lv_Scroll2Index(lv, 0)
         Else
            e.Handled = True
         End If
         '
         Me.lvTabWasLastKey = False
      Catch ex As Exception
         Put2LogFile("StudentInfo.lv_PreviewLostKeyboardFocus: Error - " & ex.Message)
      Finally
         alreadyIn = False
      End Try
   End Sub

   Private Sub lv_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles lv_Documents.SizeChanged
      lv_Resize(sender, e)
   End Sub

   Private Sub lv_Documents_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles lv_Documents.GotFocus
      Me.DisplayInfo.Text = "Select the document that you want to review. Press <Shift><Del> to delete the entry."
   End Sub

   ''' <summary>
   ''' Only Shift exactly matches, so Ctrl+Shift+Del doesn't delete.
   ''' </summary>
   Private Sub lv_Documents_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles lv_Documents.KeyUp
      If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso e.Key = Input.Key.Delete Then
         Me.Delete_ExtDoc()
      End If
   End Sub

   ''' <summary>
   ''' The selected display row is traced back to its data row, and a blank ExtDocument is shown
   ''' when none matches.
   ''' </summary>
   Private Sub lv_Documents_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles lv_Documents.SelectionChanged
      '
      e.Handled = True
      Dim indx As Integer = Me.lv_Documents.SelectedIndex
      '
      If indx <> -1 Then
         Dim dispVstRec As dispVisit = CType(Me.lv_Documents.SelectedItem, dispVisit)
         indx = dispVstRec.FindIndex(eDocs)

         Dim objExtDoc As ExtDocument
         If indx > -1 Then
            objExtDoc = eDocs.Item(indx)
         Else
            objExtDoc = New ExtDocument
         End If
         Me.Fill_ExtDoc(objExtDoc)
      End If
   End Sub

   Private Sub lv_MedsProcs_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles lv_MedsProcs.GotFocus
      Me.DisplayInfo.Text = "Select the Med or Procedure that you want to associate with the selected document."
   End Sub

   ''' <summary>
   ''' Applies the checkboxes to the student record: a checked item takes the current document's
   ''' Seq_No, and an unchecked item is reset to 0 only if it pointed at this document. For example,
   ''' with document 3 shown, an unchecked "M5" is left alone and a checked one becomes "M3".
   ''' </summary>
   Private Sub lv_MedsProcs_SelectionChanged()
      Dim docIndex As Integer = 0
      Dim recChged As Boolean = False

      docIndex = Me.Get_CurrentDocument.Seq_No
      For Each dispItem As dispSimpleItem In Me.disp_MedProc
         ' Appending a space lets Substring work even on an empty Tag.
         If "M" = (dispItem.Tag & " ").Substring(0, 1) Then
            For Each medRec As MedGeneral In Me.lclStudRec.Medz
               If medRec.Med_Key = dispItem.Key Then
                  If dispItem.IsChecked Then
                     '
                     '  Marked as added to this Visit....
                     '
                     If medRec.Doc_Seq_No <> docIndex Then
                        medRec.Doc_Seq_No = docIndex
                        dispItem.Tag = "M" & docIndex.ToString

                        Me.lclParentForm.StudRecModified("Medz") = True
                        recChged = True
                     End If
                  Else
                     '
                     '  Marked as removed from this Visit....
                     '
                     If medRec.Doc_Seq_No = docIndex Then
                        medRec.Doc_Seq_No = 0
                        dispItem.Tag = "M0"

                        Me.lclParentForm.StudRecModified("Medz") = True
                        recChged = True
                     End If
                  End If
               End If
            Next
         ElseIf "P" = (dispItem.Tag & " ").Substring(0, 1) Then
            For Each Proc As Procedure In Me.lclStudRec.Procs
               If Proc.Proc_No = dispItem.Key Then
                  If dispItem.IsChecked Then
                     '
                     '  Marked as added to this Visit....
                     '
                     If Proc.Doc_Seq_No <> docIndex Then
                        Proc.Doc_Seq_No = docIndex
                        dispItem.Tag = "P" & docIndex.ToString

                        Me.lclParentForm.StudRecModified("Procs") = True
                        recChged = True
                     End If
                  Else
                     '
                     '  Marked as removed from this Visit....
                     '
                     If Proc.Doc_Seq_No = docIndex Then
                        Proc.Doc_Seq_No = 0
                        dispItem.Tag = "P0"

                        Me.lclParentForm.StudRecModified("Procs") = True
                        recChged = True
                     End If
                  End If
               End If
            Next
         End If
      Next

      ' The Student flag is recomputed from both list flags, so it also stays True from changes
      ' made earlier.
      Me.lclParentForm.StudRecModified("Student") =
         Me.lclParentForm.StudRecModified("Medz") Or Me.lclParentForm.StudRecModified("Procs")
   End Sub

   ''' <summary>
   ''' Switching between student (0) and system (1) lists clears the display and the fields,
   ''' reloads, and then sets the buttons for that group's rights.
   ''' </summary>
   Private Sub opt_DocList_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles opt_DocList_0.Checked,
      opt_DocList_1.Checked
      '
      Dim radButton As RadioButton = Nothing
      Dim indx As Integer = ResolveControlIndex(sender, radButton)
      '
      If indx <> -1 Then
         Me.disp_extDocs.Clear()
         '
         '  The following lines are necessary to make the listviews show only the specified
         '  items in disp_extDocs; otherwise, if two or more items were identically sorted,
         '  they seem to get overlayed and only show their last listitem item.
         '
         Me.lv_Documents.ItemsSource = Nothing
         Me.lv_Documents.ItemsSource = Me.disp_extDocs
         '
         Clear_Tab_ExtDocs()
         ' The system list is always loaded, but the student list only when the database holds
         ' rows for it. If Fill_Tab_Documents is already running, its guard makes this call return
         ' at once.
         If indx = 1 OrElse 0 < extDocsFor(lclStudKey) Then
            Fill_Tab_Documents(indx)
         End If
         '
         '  If Student docs are being shown, assure that 'Add' button is visible and the copy
         '  button shows to copy to the 'System Documents'.
         '   Other wise the opposite.
         '
         If indx = 0 Then
            '
            '  Showing document for this Student.
            '
            Me.Set_Access_Docs(Me.canEdit_StudentDocs)
            '
            If Not Me.lclNoChanges Then
               ' These settings come after Set_Access_Docs and override the visibility it just
               ' set.
               Me.cmd_AddDocu.Visibility = Visibility.Visible
               Me.cmd_DelDocu.Visibility = Visibility.Visible
            End If
            '
            If Me.canEdit_SystemDocs Then
               Me.cmd_CopyDocu.Visibility = Visibility.Visible
               Me.cmd_CopyDocu.Content = "_Copy to 'System'"
            Else
               Me.cmd_CopyDocu.Visibility = Visibility.Hidden
            End If
         Else
            '
            '  Showing System level documents.
            '
            Me.Set_Access_Docs(Me.canEdit_SystemDocs)
            '
            If Me.canEdit_SystemDocs Then
               '
               '  This block implies that the user is at the MASTER access level.
               '
               Me.cmd_AddDocu.Visibility = Visibility.Visible
               Me.cmd_DelDocu.Visibility = Visibility.Visible
               Me.cmd_CopyDocu.Visibility = Visibility.Visible
               Me.cmd_CopyDocu.Content = "_Copy for Student"
            Else
               '
               '  This block implies that the user is NOT at the MASTER access level.
               '
               Me.cmd_AddDocu.Visibility = Visibility.Hidden
               Me.cmd_DelDocu.Visibility = Visibility.Hidden
               Me.cmd_CopyDocu.Visibility = Visibility.Hidden
            End If
         End If
         '
         e.Handled = True
      End If
   End Sub

   Private Sub opt_DocList_GotKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs) Handles opt_DocList_0.GotKeyboardFocus,
      opt_DocList_1.GotKeyboardFocus
      '
      Dim radButton As RadioButton = Nothing
      Dim indx As Integer = ResolveControlIndex(sender, radButton)
      '
      If indx <> -1 Then
         If indx = 0 Then
            Me.DisplayInfo.Text = "Select this option to view any documents specific to " &
               "this student."
         Else
            Me.DisplayInfo.Text = "Select this option to view all documents available to " &
               "any student."
         End If
         e.Handled = True
      End If
   End Sub

   Private Sub opt_docFN_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles opt_docFN0.Checked, opt_docFN1.Checked
      '
      Me.Set_ReSaveBtnAsVisible(True)
   End Sub

   Private Sub opt_docFN_GotKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs) Handles opt_docFN0.GotKeyboardFocus, opt_docFN1.GotKeyboardFocus
      Try
         Dim radButton As RadioButton = Nothing
         Dim indx As Integer = ResolveControlIndex(sender, radButton)
         '
         If indx = -1 Then Exit Sub
         '
         If indx = 0 Then
            Me.DisplayInfo.Text = "Select this option to access the original document."
         Else
            Me.DisplayInfo.Text = "Select this option to access the document in the database."
         End If
         e.Handled = True
      Catch ex As Exception
         Put2LogFile("uc_Docs.opt_docFN_GotKeyboardFocus: Error - " & ex.Message)
      End Try
   End Sub

#End Region

   ''' <summary>
   ''' Makes sure the record has a place in both lists. A record with Seq_No below 1 is numbered,
   ''' filled from the text boxes and appended to eDocs with a new display row; a numbered record is
   ''' looked up by Visit_No. Either way the display row is refreshed and becomes the only
   ''' selection.
   ''' </summary>
   Private Sub AssureExtDocAdditions(ByRef edoc As ExtDocument)
      Dim atVisitNo As Integer
      Dim lastSeq As Integer
      Dim i As Integer

      ' A new record is assigned to the group whose option button is checked: this student or key
      ' 99900000.
      If edoc.Seq_No < 1 Then
         Dim fileId As String = ""
         Dim fileExt As String = ""
         '
         With edoc
            If opt_DocList_0.IsChecked Then
               .Student_Key = Me.lclStudKey
            Else
               .Student_Key = 99900000
            End If
            If Me.DocTypeisVisit Then
               ' Visit documents use the ten slots lclSeq_No+0 to lclSeq_No+9, told apart by
               ' Seq_No Mod 10. For example, with lclSeq_No 120 and existing rows 120 and 121,
               ' lastSeq is 1 and the new row gets 122. With no rows, lastSeq is -1 and the
               ' new row gets 120.
               lastSeq = -1
               For i = 0 To Me.eDocs.Count - 1
                  If Me.eDocs(i).Student_Key = .Student_Key Then
                     If lastSeq < Me.eDocs(i).Seq_No Mod 10 Then
                        lastSeq = Me.eDocs(i).Seq_No Mod 10
                     End If
                  End If
               Next i
               If lastSeq < 9 Then
                  .Seq_No = Me.lclSeq_No + lastSeq + 1
               Else
                  SoundBeep()
                  fileId = "A maximum of 10 documents can be added to a Visit."
                  fileId &= CRLF & "You already have 10 such dcuments, so this one cannot be added."
                  ShowMsg(fileId, "Document Limit Reached")

                  Exit Sub
               End If
            Else
               ' Outside visits the number is one more than the largest Seq_No in eDocs; for
               ' example rows 1, 2 and 5 give 6, and an empty list gives 1.
               lastSeq = 0
               For i = 0 To Me.eDocs.Count - 1
                  If lastSeq < Me.eDocs(i).Seq_No Then
                     lastSeq = Me.eDocs(i).Seq_No
                  End If
               Next i

               .Seq_No = lastSeq + 1
            End If
            .Document_Type = Me.lclDocType
            '
            .FileName = Me.txt_DocFileName.Text.Trim
            Split_FnExt(.FileName, fileId, fileExt)
            .FileExtension = fileExt
            '
            .LongDescription = Me.txt_DocExp.Text.Trim
            .ShortDescription = Me.txt_DocDescrip.Text.Trim
            '
            .SaveDate = Date.Today
            .LastChangeDate = .SaveDate
         End With

         ' The new display row is added blank at the end, and the block below fills it.
         Me.eDocs.Add(edoc)
         atVisitNo = Me.disp_extDocs.Count
         Me.disp_extDocs.Add(New dispVisit)
      Else
         ' When no display row matches, atVisitNo stays 0, so the first row is the one refreshed.
         Dim lastIndex As Integer = Me.disp_extDocs.Count - 1
         '
         atVisitNo = 0
         For i = 0 To lastIndex
            If Me.disp_extDocs(i).Visit_No = edoc.Seq_No Then
               atVisitNo = i
               Exit For
            End If
         Next i
      End If
      '
      Me.disp_extDocs.deSelectAll(Me.lv_Documents)
      With Me.disp_extDocs.Item(atVisitNo)
         .Visit_Date = edoc.LastChangeDate.ToString("MM/dd/yy")
         .Description = edoc.ShortDescription
         .Visit_Type = edoc.FileExtension
         .Visit_No = edoc.Seq_No

         .IsSelected = True
         Me.lv_Documents.SelectedItem = Me.disp_extDocs.Item(atVisitNo)
      End With
      '
      '   Link Source and Display lists of Documents so they automatically update each other
      '
      Me.lv_Documents.ItemsSource = Me.disp_extDocs

      Me.lv_Documents.ScrollIntoView(Me.disp_extDocs(Me.disp_extDocs.Count - 1))
   End Sub

   ''' <summary>
   ''' Returns the path to re-read into the database, or "" after a message has been shown. The
   ''' original-file choice needs a path that exists. The database-copy choice may first write that
   ''' copy when the box is blank and openIfPossible is True.
   ''' </summary>
   Private Function chk4DocumentFile(ByVal openIfPossible As Boolean) As String
      chk4DocumentFile = ""
      Dim localPath As String = ""
      Dim msg As String
      '
      If Me.opt_docFN0.IsChecked Then
         localPath = Me.txt_DocFileName.Text.Trim
         '
         If localPath.Length = 0 Then
            msg = "The 'Original file' input area is blank." & CRLF
            msg &= "There is no file to be saved to the database."
            ShowMsg(msg, "File not Specified")
            Exit Function
         End If
         '
         If Not IO.File.Exists(localPath) Then
            msg = "The 'Original file' no longer exists." & CRLF
            msg &= "It cannot be saved to the database."
            ShowMsg(msg, "File not Found")
            Exit Function
         End If
      ElseIf Me.opt_docFN1.IsChecked Then
         Do
            localPath = Me.txt_DocDBName.Text.Trim
            If localPath.Length = 0 Then
               If openIfPossible Then
                  '
                  '  Create the local file and retry retrieval.
                  '
                  Me.SaveDocLocally(False)
                  ' Clearing the flag allows just one more pass, so a path that is still blank
                  ' ends with the message rather than repeating.
                  openIfPossible = False
               Else
                  msg = "The 'Database file' input area is blank." & CRLF
                  msg &= "There is no file to be saved to the database."
                  ShowMsg(msg, "File not Specified")
                  Exit Function
               End If
            Else
               If Not IO.File.Exists(localPath) Then
                  msg = "The 'Database file' cannot be found." & CRLF
                  msg &= "It cannot be re-saved to the database."
                  ShowMsg(msg, "File not Found")
                  Exit Function
               End If

               Exit Do
            End If
         Loop
      Else
         msg = "Please select either the 'Original file' or the" & CRLF
         msg &= "'Database file' to be re-written to the database."
         ShowMsg(msg, "Select which File to Save")
         Exit Function
      End If

      Return localPath
   End Function

   ''' <summary>
   ''' Locks and blanks the entry area and hides its buttons; the option buttons for the list and
   ''' the Add button are left as they are.
   ''' </summary>
   Private Sub Clear_Tab_ExtDocs()
      Me.opt_docFN0.IsEnabled = False
      Me.opt_docFN1.IsEnabled = False
      '
      Me.txt_DocFileName.IsReadOnly = True
      Me.txt_DocDescrip.IsReadOnly = True
      Me.txt_DocExp.IsReadOnly = True
      Me.cmd_FindDocu.Visibility = Visibility.Hidden
      Me.cmd_DelDocu.Visibility = Visibility.Collapsed
      Me.cmd_ShowDocu.Visibility = Visibility.Hidden
      '
      Me.txt_DocFileName.Text = ""
      Me.txt_DocDBName.Text = ""
      Me.txt_DocDescrip.Text = ""
      Me.txt_DocExp.Text = ""
   End Sub

   ''' <summary>
   ''' Deletes the selected document after the user confirms, undoes any med or procedure links to
   ''' it, and then moves the selection. Returns True only when a deletion took place.
   ''' </summary>
   Private Function Delete_ExtDoc() As Boolean
      Dim msg As String
      Dim i As Integer
      Dim j As Integer
      Dim k As Integer
      Dim dispVstRec As dispVisit
      '
      If uiTrace Then Logit.LogMulti("StudentInfo.Delete_ExtDoc: Starting delete process.")
      '
      '  Assure that there is something to delete
      '
      If Me.lv_Documents.Items.Count = 0 Then
         If uiTrace Then Logit.LogMulti("StudentInfo.Delete_ExtDoc: Exiting since no documents in listview.")
         Return False
      End If
      '
      '  Assure that a row to be deleted is selected.
      '
      If Me.lv_Documents.SelectedIndex = -1 Then
         msg = "Please select the row that you want to delete."
         ShowMsg(msg, "Nothing to delete")
         If uiTrace Then Logit.LogMulti("StudentInfo.Delete_ExtDoc: Exiting since no document selected.")
         Return False
      End If
      '
      i = Me.lv_Documents.SelectedIndex
      ' i is the row position in the list view, and j the matching position in eDocs.
      dispVstRec = CType(Me.lv_Documents.SelectedItem, dispVisit)
      j = dispVstRec.FindIndex(eDocs)
      '
      If j = -1 Then
         '
         '  The item selected in the Documents display list was
         '  NOT found in the Documents data list.  This should
         '  not happen, but just in case, delete it from the
         '  documents display list.
         '
         Me.disp_extDocs.Remove(dispVstRec)
         Me.lv_Documents.Items.Refresh()
         If uiTrace Then Logit.LogMulti("StudentInfo.Delete_ExtDoc: Document item not found; deleting Documents list row item.")
         '
         '  Since the item was bad, exit rather than delete
         '  other, good items.
         '
         Return False
      End If
      '
      msg = "Are you sure that you want to delete the selected document?"
      If Not DocTypeisVisit Then
         msg &= CRLF & "This deletion will be permanent and there is no backup in the database."
      End If
      ' The dialog's default answer is No.
      If MessageBox.Show(msg, "Confirm Document Delete",
         MessageBoxButton.YesNo, MessageBoxImage.Question,
         MessageBoxResult.No) = MessageBoxResult.No Then
         Return False
      End If
      '
      Me.eDocs.DB_Delete(NA_Globals.DBType, Me.eDocs(j).Student_Key,
                        Me.eDocs(j).Document_Type, Me.eDocs(j).Seq_No)

      If uiTrace Then Logit.LogMulti("StudentInfo.Delete_ExtDoc: Removed " & Me.eDocs(j).Student_Key.ToString &
                                     " [" & Me.eDocs(j).Seq_No.ToString & "].")
      ' k is read before RemoveAt below, because eDocs(j) then refers to a different entry. The
      ' database row is deleted first. Then any med or procedure linked by that Seq_No is
      ' unlinked, only when the document belongs to this student.
      k = Me.eDocs(j).Seq_No
      For Each medRec As MedGeneral In Me.lclStudRec.Medz
         If medRec.Doc_Seq_No = k AndAlso Me.eDocs(j).Student_Key = Me.lclStudKey Then
            medRec.Doc_Seq_No = 0
            Me.lclParentForm.StudRecModified("Medz") = True
         End If
      Next
      For Each Proc As Procedure In Me.lclStudRec.Procs
         If Proc.Doc_Seq_No = k AndAlso Me.eDocs(j).Student_Key = Me.lclStudKey Then
            Proc.Doc_Seq_No = 0
            Me.lclParentForm.StudRecModified("Procs") = True
         End If
      Next
      Me.lclParentForm.StudRecModified("Student") = Me.lclParentForm.StudRecModified("Medz") OrElse Me.lclParentForm.StudRecModified("Procs")
      '
      Me.eDocs.RemoveAt(j)
      Me.disp_extDocs.Remove(dispVstRec)
      Me.lv_Documents.Items.Refresh()
      '
      If Me.disp_extDocs.Count = 0 Then
         ' With nothing left, the entry area is locked, but Add is still shown so a document can
         ' be entered.
         Me.Clear_Tab_ExtDocs()
         Me.cmd_AddDocu.Visibility = Visibility.Visible
      Else
         ' Both lists lost one row, so their counts match. Deleting the last of three rows (i = 2)
         ' selects the new last row, 1.
         If i >= Me.eDocs.Count Then
            '
            '  Deleted row was last in list, so select new last row.
            '
            i = Me.eDocs.Count - 1
         ElseIf i < 0 Then
            i = 0
         End If

         ' Moving through -1 makes SelectionChanged fire even when the index stays the same, so
         ' Fill_ExtDoc shows the row that took the deleted one's place.
         If Me.lv_Documents.SelectedIndex = i Then
            Me.lv_Documents.SelectedIndex = -1
         End If
         Me.lv_Documents.SelectedIndex = i
      End If
      If uiTrace Then Logit.LogMulti("StudentInfo.Delete_ExtDoc: Exiting procedure.")
      Return True
   End Function

   ''' <summary>
   ''' Counts database rows for the control's student key and document type. For visits only the
   ''' ten-number range is counted, so a base of 120 counts Seq_No 120 to 129; an empty or
   ''' unreadable result gives 0.
   ''' </summary>
   Private Function extDocsFor(ByVal studKy As Integer) As Integer
      Dim msg As String

      msg = "Select count(*) From ExtDocuments Where Student_Key = " & Me.lclStudKey.ToString
      msg &= " And Document_Type = " & GenDB.Prep_Fld(Me.lclDocType, 25)
      If Me.DocTypeisVisit Then
         msg &= " And Seq_No Between " & Me.lclSeq_No.ToString & " And " & CStr(Me.lclSeq_No + 9)
      End If
      msg = DB_Access.ScalarResult(NA_Globals.DBType, msg)

      Return ParseInt(msg, 0)
   End Function

   ''' <summary>
   ''' Copies the record into the fields and reapplies the med and procedure checks. The
   ''' database-copy option and the show button are chosen only when a stored copy has an extension
   ''' and more than 10 bytes.
   ''' </summary>
   Private Sub Fill_ExtDoc(ByVal eDoc As ExtDocument)
      With eDoc
         Me.txt_DocFileName.Text = .FileName
         Me.txt_DocDescrip.Text = .ShortDescription
         Me.txt_DocExp.Text = .LongDescription
         '
         '  Assure that the Meds & Procedures listview is properly selected
         '
         Me.lv_MedsProcs.ItemsSource = Nothing
         For Each dispItem As dispSimpleItem In Me.disp_MedProc
            ' The digits after the first character of a Tag are compared to Seq_No. "M3" gives 3,
            ' and a bare "M" turns into "0 " and gives 0.
            dispItem.IsChecked = (.Seq_No = CInt("0" & (dispItem.Tag & " ").Substring(1)))
         Next
         Me.lv_MedsProcs.ItemsSource = Me.disp_MedProc

         Me.opt_docFN0.IsChecked = True
         If Me.cmd_AddDocu.Visibility = Visibility.Visible Then
            Me.cmd_DelDocu.Visibility = Visibility.Visible
            Me.cmd_FindDocu.Visibility = Visibility.Visible
         End If
         ' Find and Delete show only when Add is visible, meaning the group can be edited.
         If eDoc.FileExtension.Length > 0 AndAlso eDoc.BlobData.Length > 10 Then
            Me.cmd_ShowDocu.Visibility = Visibility.Visible
            Me.opt_docFN1.IsChecked = True

            Me.Set_ReSaveBtnAsVisible(True)
         End If
      End With
   End Sub

   ''' <summary>
   ''' Builds the list of meds and procedures that can be linked, skipping any name already listed.
   ''' prevVersion gathers 1 for meds and 2 for procedures; one med plus any procedures gives 3 and
   ''' the header "Meds &amp; Procedures".
   ''' </summary>
   Private Sub Fill_lv_MedProc()
      Dim newText As String = ""
      Dim testCd As Integer
      Dim prevVersion As Integer
      Dim dispRow As dispSimpleItem
      Dim doneMeds As New List(Of String)
      '
      Me.disp_MedProc.Clear()
      ' Meds are walked from last to first, so when two share a Med_Code the later entry in Medz
      ' is the one kept.
      prevVersion = 0
      '
      For medIndx = Me.lclStudRec.Medz.Count - 1 To 0 Step -1
         With Me.lclStudRec.Medz.Item(medIndx)
            testCd = ProjStuf.MedsLst_All.Find_Index(.Med_Key)
            If testCd > -1 Then
               ' A med is left out when it is missing from MedsLst_All, when its Prescription
               ' value is 2, when it isn't available, or when its code is already listed.
               If 2 <> ProjStuf.MedsLst_All.Item(testCd).Prescription Then
                  newText = ProjStuf.MedsLst_All.Item(testCd).Med_Code
                  If .isAvailable AndAlso Not doneMeds.Contains(newText) Then
                     doneMeds.Add(newText)
                     '
                     dispRow = New dispSimpleItem
                     dispRow.Text = newText
                     dispRow.Key = .Med_Key
                     dispRow.Tag = "M" & .Doc_Seq_No.ToString
                     Me.disp_MedProc.Add(dispRow)
                     If prevVersion = 0 Then
                        prevVersion = 1
                     End If
                  End If
               End If
            End If
         End With
      Next
      For procIndx = 0 To Me.lclStudRec.Procs.Count - 1
         With Me.lclStudRec.Procs.Item(procIndx)
            ' A procedure with a negative Proc_No is skipped. Otherwise one is kept only when its
            ' ToDate is before 1/1/1900 or is today or later; dates from the recent start date
            ' through yesterday, and earlier ones, are dropped.
            If .Proc_No < 0 Then
               newText = ""
            Else
               '
               '  The following tests relative to the 'RECENT' date
               '
               If .ToDate < #1/1/1900# Then
                  testCd = 2        '  Keep record in list
               ElseIf .ToDate < SharedFns.Get_RecentStartDate() Then
                  testCd = 0        '  Drop record from list
               ElseIf .ToDate < Date.Today Then
                  testCd = 1        '  PRN'ish; keep in list, but probably should remove
               Else
                  testCd = 2        '  Keep in list, but cannot delete (still active)
               End If
               If testCd = 2 Then
                  newText = Get_Proc_Name(.Proc_No)
               Else
                  newText = ""
               End If
            End If
            ' Names are checked against the same doneMeds list, so a procedure named like a listed
            ' med code is not added.
            If newText.Length > 0 AndAlso Not doneMeds.Contains(newText) Then
               doneMeds.Add(newText)
               '
               dispRow = New dispSimpleItem
               dispRow.Text = newText
               dispRow.Key = .Proc_No
               dispRow.Tag = "P" & .Doc_Seq_No.ToString
               Me.disp_MedProc.Add(dispRow)
               If prevVersion < 2 Then
                  prevVersion = prevVersion + 2
               End If
            End If
         End With
      Next
      '
      Select Case prevVersion
         ' With nothing to link, the group is hidden and the list keeps its previous binding.
         Case 0
            Me.gb_Associate.Visibility = Visibility.Collapsed
            Exit Sub

         Case 1
            newText = "Medications"

         Case 2
            newText = "Procedures"

         Case 3
            newText = "Meds & Procedures"
      End Select
      Me.lv_MedsProcs_Hdr.Header = newText
      '
      Me.lv_MedsProcs.ItemsSource = Me.disp_MedProc
      ' The rows follow this control's enabled state.
      Me.disp_MedProc.AllEnabled(Me.lv_MedsProcs) = Me.IsEnabled
   End Sub

   ''' <summary>
   ''' Loads group 0 (this student) or 1 (system, key 99900000) into the lists, and -1 lets it
   ''' decide. The Static values remember the last group and key so that rows are read again only
   ''' when needed; alreadyIn blocks the nested calls started by setting the option buttons.
   ''' </summary>
   Private Sub Fill_Tab_Documents(ByVal indx As Integer)
      Static prevShowGrp As Integer = -2
      Static prevStudKey As Integer = -2
      '
      Static alreadyIn As Boolean = False
      '
      Dim mStudKy As Integer

      If alreadyIn Then Exit Sub

      Try
         ' With the system list last shown, -1 keeps it, and the call ends early when that list
         ' already has rows.
         alreadyIn = True
         '
         If prevShowGrp = 1 AndAlso indx <> 0 Then
            If indx < 0 Then indx = 1
            If indx <> 1 OrElse Me.disp_extDocs.Count <> 0 Then Exit Try
            '
         ElseIf indx < 0 Then
            ' On the first call a -1 only picks the option button by the database count and ends.
            ' Finally still records the group chosen.
            If prevShowGrp < 0 Then
               If 0 < extDocsFor(lclStudKey) Then
                  indx = 0
                  Me.opt_DocList_0.IsChecked = True
               Else
                  indx = 1
                  Me.opt_DocList_1.IsChecked = True
               End If

               Exit Try
            Else
               indx = 0
            End If
         ElseIf indx = 0 AndAlso 0 = extDocsFor(lclStudKey) Then
            indx = 1

            Me.opt_DocList_1.IsChecked = True
         End If
         '
         If prevShowGrp = -2 Then
            ' The first call starts from a locked, empty entry area and makes sure one list option
            ' is checked.
            Me.Clear_Tab_ExtDocs()
            If Not (Me.opt_DocList_0.IsChecked OrElse Me.opt_DocList_1.IsChecked) Then
               Me.opt_DocList_0.IsChecked = True
            End If
         End If
         Me.disp_extDocs.Clear()
         '
         If indx = 0 Then
            mStudKy = lclStudKey
            Me.opt_DocList_0.IsChecked = True
         Else
            mStudKy = 99900000
            Me.opt_DocList_1.IsChecked = True
         End If

         ' Visit documents are always read again because their range comes from lclSeq_No. Other
         ' types are read only when the key differs from the last one loaded.
         If DocTypeisVisit OrElse prevStudKey <> mStudKy Then
            Me.eDocs.Clear()
            If mStudKy = 99900000 Then
               Me.eDocs.Get_ExtDocs(mStudKy, "External Docus")
            Else
               If DocTypeisVisit Then
                  Me.eDocs.Get_ExtDocs(mStudKy, Me.lclDocType, Me.lclSeq_No)
               Else
                  Me.eDocs.Get_ExtDocs(mStudKy, Me.lclDocType)
               End If
            End If

            prevStudKey = mStudKy
         End If

         ' Each data row gets a display row whose Visit_No carries its Seq_No, which is the link
         ' every lookup in this control uses.
         If 0 < Me.eDocs.Count Then
            Dim dispVstRec As dispVisit
            For Each currDoc As ExtDocument In Me.eDocs
               dispVstRec = New dispVisit
               dispVstRec.Visit_Date = currDoc.LastChangeDate.ToString("MM/dd/yy")
               dispVstRec.Description = currDoc.ShortDescription
               dispVstRec.Visit_Type = currDoc.FileExtension
               dispVstRec.Visit_No = currDoc.Seq_No
               '
               Me.disp_extDocs.Add(dispVstRec)
            Next
         End If
         ' The two sorts are applied one after the other, date first and then description.
         Me.disp_extDocs.SortByField("Visit_Date", False)
         Me.disp_extDocs.SortByField("Description", False)
         '
         '   Link Source and Display lists of Documents so they automatically update each other
         '
         Me.lv_Documents.ItemsSource = Nothing
         '
         Me.lv_Documents.ItemsSource = Me.disp_extDocs
         ' The first row is selected and the controls are set by the rights of the group shown.
         ' Add and Delete also appear for a student list only when student editing is allowed, or
         ' in any group when system editing is allowed.
         If Me.disp_extDocs.Count > 0 Then
            Me.disp_extDocs.Item(0).IsSelected = True
            Me.lv_Documents.SelectedIndex = 0

            If Me.opt_DocList_0.IsChecked Then
               Me.Set_Access_Docs(Me.canEdit_StudentDocs)
            Else
               '
               '  If this is a visit document, the user must be able to edit visit information.
               '
               Me.Set_Access_Docs(Me.canEdit_SystemDocs)
            End If

            Me.cmd_FindDocu.Visibility = Visibility.Hidden
            If (indx = 0 AndAlso Me.canEdit_StudentDocs) OrElse Me.canEdit_SystemDocs Then
               Me.cmd_AddDocu.Visibility = Visibility.Visible
               Me.cmd_DelDocu.Visibility = Visibility.Visible
            Else
               Me.cmd_AddDocu.Visibility = Visibility.Hidden
               Me.cmd_DelDocu.Visibility = Visibility.Hidden
            End If
            Me.cmd_ShowDocu.Visibility = Visibility.Visible
         Else
            '
            '  No documents found
            '
            Me.Clear_Tab_ExtDocs()
         End If
      Catch ex As Exception
         Put2LogFile("StudentInfo.Fill_Tab_Documents: Error - " & ex.Message)
      Finally
         ' Runs on every exit, so an early Exit Try still updates the remembered group.
         prevShowGrp = indx
         alreadyIn = False
      End Try
   End Sub

   ''' <summary>
   ''' Returns the data row behind the first selected display row and selects row 0 when nothing is
   ''' selected. A blank ExtDocument comes back when the list is empty or no row matches, and
   ''' callers then treat it as new.
   ''' </summary>
   Private Function Get_CurrentDocument() As ExtDocument
      Dim objExtDoc As New ExtDocument
      '
      If Me.disp_extDocs.Count > 0 Then
         Dim indx As Integer
         indx = Me.disp_extDocs.FirstSelectedIndex
         If indx = -1 Then
            indx = 0
            Me.disp_extDocs(indx).IsSelected = True
         End If

         indx = Me.disp_extDocs.Item(indx).FindIndex(Me.eDocs)
         If indx > -1 Then
            objExtDoc = Me.eDocs.Item(indx)
         End If
      End If

      Return objExtDoc
   End Function

   ''' <summary>
   ''' Reads the largest Seq_No in the database for a key and type and returns one more. For visits
   ''' the range is limited: with base 120, no rows gives 121, a maximum of 125 gives 126, and a
   ''' maximum of 129 gives 0, meaning the range is full.
   ''' </summary>
   Public Function Get_Next_Doc_SeqNo(ByVal studKey As Integer, ByVal typ As String) As Integer
      Dim criVar As String
      Dim lastSeq As Integer
      Dim seqNo As Integer = 0

      criVar = "Select Max(Seq_No) From ExtDocuments"
      criVar &= " Where Student_Key = " & GenDB.Prep_Fld(studKey)
      criVar &= " And Document_Type = " & GenDB.Prep_Fld(typ, 25)
      If DocTypeisVisit Then
         criVar &= " And Seq_No Between " & Me.lclSeq_No.ToString & " And " & CStr(Me.lclSeq_No + 9)
      End If
      '
      criVar = DB_Access.ScalarResult(NA_Globals.DBType, criVar)
      ' A missing or unreadable maximum becomes -1, and anything not above 0 counts as no rows.
      lastSeq = ParseInt(criVar, -1)
      If lastSeq > 0 Then seqNo = lastSeq

      If Me.DocTypeisVisit Then
         If seqNo = 0 Then
            seqNo = Me.lclSeq_No
         ElseIf seqNo >= Me.lclSeq_No + 9 Then
            seqNo = -1
         End If
      End If
      Return seqNo + 1
   End Function

   Private Sub SaveDocLocally(ByVal ShowIt As Boolean)
      Dim eDoc As ExtDocument = Me.Get_CurrentDocument
      '
      Me.txt_DocDBName.Text = PrepareDoc(eDoc, ShowIt)
      ' Checking this option raises opt_docFN_Checked, which also checks again whether the re-save
      ' button should show.
      Me.opt_docFN1.IsChecked = True
      If Me.txt_DocDBName.Text.Trim.Length > 0 Then
         ' Only non-blank paths are recorded, and each one only once.
         If Not Me.lclDocs2BDeleted.Contains(Me.txt_DocDBName.Text.Trim) Then
            Me.lclDocs2BDeleted.Add(Me.txt_DocDBName.Text.Trim)
         End If
      End If

      Me.Set_ReSaveBtnAsVisible(True)
   End Sub

   ''' <summary>
   ''' Switches the entry fields between editable and read only. Add, Delete and the re-save check
   ''' follow the same setting.
   ''' </summary>
   Private Sub Set_Access_Docs(ByVal canEdit As Boolean)
      '
      '  Parameter enables or disables the controls
      '
      Me.opt_docFN0.IsEnabled = canEdit
      Me.opt_docFN1.IsEnabled = canEdit
      '
      Me.txt_DocFileName.IsReadOnly = Not canEdit
      Me.txt_DocDescrip.IsReadOnly = Not canEdit
      Me.txt_DocExp.IsReadOnly = Not canEdit
      '
      If canEdit Then
         Me.cmd_AddDocu.Visibility = Visibility.Visible
         Me.cmd_DelDocu.Visibility = Visibility.Visible

         Me.Set_ReSaveBtnAsVisible(True)
      Else
         Me.cmd_AddDocu.Visibility = Visibility.Collapsed
         Me.cmd_DelDocu.Visibility = Visibility.Collapsed

         Me.Set_ReSaveBtnAsVisible(False)
      End If
   End Sub

   ''' <summary>
   ''' The re-save button shows only when it is asked for, when the shown group can be edited, and
   ''' when the selected source box is not blank. For example, a checked database-copy option with
   ''' an empty txt_DocDBName keeps it hidden.
   ''' </summary>
   Private Sub Set_ReSaveBtnAsVisible(ByVal isVis As Boolean)
      Dim editOK As Boolean
      If Me.opt_DocList_0.IsChecked Then
         editOK = canEdit_StudentDocs
      Else
         editOK = canEdit_SystemDocs
      End If

      If isVis AndAlso editOK AndAlso
         ((Me.opt_docFN0.IsChecked AndAlso Me.txt_DocFileName.Text.Trim.Length > 0) OrElse
          (Me.opt_docFN1.IsChecked AndAlso Me.txt_DocDBName.Text.Trim.Length > 0)) Then
         Me.cmd_Doc_Resave.Visibility = Visibility.Visible
      Else
         Me.cmd_Doc_Resave.Visibility = Visibility.Hidden
      End If
   End Sub

   ''' <summary>
   ''' Refreshes the matching display row, loads the file's bytes when the record holds 10 bytes or
   ''' fewer, and then writes the record. It returns False without writing when the named file is
   ''' missing or yields under 10 bytes; otherwise it returns True.
   ''' </summary>
   Private Function Update_Edoc(ByVal edoc As ExtDocument) As Boolean
      '
      '   Use the following for loop to find the File List entry, if any and change it.
      '
      Dim keyIndex As Integer
      Dim i As Integer
      keyIndex = Me.disp_extDocs.Count - 1
      For i = 0 To keyIndex
         With Me.disp_extDocs.Item(i)
            If .Visit_No = edoc.Seq_No Then
               .Description = edoc.ShortDescription
               .Visit_Type = edoc.FileExtension

               Me.lv_Documents.Items.Refresh()
               Exit For
            End If
         End With
      Next

      ' A record with no stored content and a blank FileName skips the load and is still written.
      If (edoc.BlobData Is Nothing) OrElse (edoc.BlobData.Length <= 10) Then
         If edoc.FileName.Trim.Length > 0 Then
            If IO.File.Exists(edoc.FileName) Then
               edoc.BlobData = GetBlobDataFromFile(edoc.FileName)
               If edoc.BlobData Is Nothing OrElse edoc.BlobData.Length < 10 Then
                  Me.cmd_ShowDocu.Visibility = Visibility.Hidden
                  Return False
               End If
            Else
               Return False
            End If
         End If
      End If
      Me.eDocs.DB_UpdRec(edoc, -1)
      '
      Dim rtrn As Boolean = True
      ' The show button appears for any record written with an extension.
      If edoc.FileExtension.Length > 0 Then Me.cmd_ShowDocu.Visibility = Visibility.Visible

      Return rtrn
   End Function

 End Class
