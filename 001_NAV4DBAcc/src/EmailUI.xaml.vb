Option Compare Text
Imports System.IO
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Compose dialog. The three lists are read into their text boxes on load and rebuilt from them
''' when focus leaves. The body is returned as HTML or RTF, depending on ReturnHTML.
''' </summary>
Public Class EmailUI
    'Remember the current dimensions and postion, so that they can be reused easily. -- 12/07/22
    Dim lastTop As Integer = 0
    Dim lastLeft As Integer = 0
    Dim lastHt As Integer = 0
    Dim lastWid As Integer = 0

    'Temp variables to store props
    Dim lcl_DfltDir As String = IO.Directory.GetCurrentDirectory()
    Dim lclReturnHTML As Boolean = True

    Public SendTo As List(Of String)
    Public CC As List(Of String)
    Public Attachments As List(Of String)

    Private CRLF As String = Convert.ToChar(13) & Convert.ToChar(10)

#Region "Constructor and Loading and Saving"
    Private Sub EmailUI_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        'First initialize the containers
        DisplayInfo.Text = ""
        ' SendTo, CC and Attachments must be assigned before the window loads, because col.Count
        ' on Nothing throws a NullReferenceException.
        DelimList_Set(SendTo, txt_SendTo)
        DelimList_Set(CC, txt_CC)
        DelimList_Set(Attachments, txt_Attachments)
    End Sub
    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        'Remember the current location, so that it can be reused easily on the dialog in the future: -- 12/07/22
        lastTop = CInt(Me.Top Mod 10000)
        lastLeft = CInt(Me.Left Mod 10000)
    End Sub
    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        'Remember the current dimentions, so that they can be reused easily on the dialog in the future: -- 12/07/22
        lastHt = CInt(Me.ActualHeight Mod 10000)
        lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Initialize any controls.
        StartDB.SetWindow("EmailUI", Me)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>Use this to input the body of the message you want to e-mail</summary>
    Public Property Body() As String
        Get
            ' The format is picked from ReturnHTML when Body is read, not when it was set.
            If lclReturnHTML Then
                Return SharedFns.Rtf2Html(rtb_Body).Trim
            End If
            Return CntrlHelpers.GetRTF(rtb_Body).Trim
        End Get
        Set(value As String)
            ' Text starting with "{" is treated as RTF; anything else is loaded as plain text.
            If value.StartsWith("{") Then
                CntrlHelpers.SetRTF(rtb_Body, value)
            Else
                CntrlHelpers.SetText(rtb_Body, value)
            End If
        End Set
    End Property
    ''' <summary>When populated, will set the folder for the file dialog box</summary>
    Public Property DefaultDir() As String
        Get
            Return lcl_DfltDir
        End Get
        Set(value As String)
            lcl_DfltDir = value
        End Set
    End Property
    ''' <summary>If True, return the Body as HTML (default)</summary>
    Public Property ReturnHTML() As Boolean
        Get
            Return lclReturnHTML
        End Get
        Set(value As Boolean)
            lclReturnHTML = value
        End Set
    End Property
    ''' <summary>Who the e-mail is from.</summary>
    Public Property SentFrom() As String
        Get
            Return txt_From.Text.Trim()
        End Get
        Set(value As String)
            txt_From.Text = value
        End Set
    End Property
    ''' <summary>The subject of the e-mail</summary>
    Public Property Subject() As String
        Get
            Return txt_Subject.Text.Trim()
        End Get
        Set(value As String)
            txt_Subject.Text = value
        End Set
    End Property
#End Region

#Region "Windows Smarts"
    Private Sub cmd_Cancel_Click(sender As Object, e As EventArgs) Handles cmd_Cancel.Click
        ' In WPF, setting DialogResult is only allowed when the window was opened with ShowDialog;
        ' otherwise it throws an InvalidOperationException.
        DialogResult = False
        Me.Hide()
        'Reset the appropriate members of the StartDB module when it is closing.
        SetWindowValues("EmailUI", lastHt, lastWid, lastTop, lastLeft)
    End Sub
    Private Sub cmd_Send_Click(sender As Object, e As EventArgs) Handles cmd_Send.Click
        DialogResult = True
        Me.Hide()
        'Reset the appropriate members of the StartDB module when it is closing.
        SetWindowValues("EmailUI", lastHt, lastWid, lastTop, lastLeft)
    End Sub
    Private Sub txt_Attachments_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_Attachments.GotFocus
        DisplayInfo.Text = "Enter the list of attachments in this input area."
    End Sub
    ''' <summary>
    ''' This runs each time focus leaves the box, so the list is rebuilt from whatever text was
    ''' typed.
    ''' </summary>
    Private Sub txt_Attachments_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_Attachments.PreviewLostKeyboardFocus
        Dim entry As String, cnt As Integer
        Dim rejectStg As String = ""

        'First read the content into Attachments
        DelimList_Get(Attachments, txt_Attachments, False)

        ' Walk backwards so that RemoveAt does not shift the entries still to be checked.
        For cnt = Attachments.Count - 1 To 0 Step -1
            entry = Attachments(cnt)
            If File.Exists(entry) Then Continue For

            If rejectStg.Length > 0 Then rejectStg &= CRLF
            rejectStg &= entry
            Attachments.RemoveAt(cnt)
        Next

        'Notify the user if there were any bogus file names
        If rejectStg.Length > 0 Then
            entry = "The following file"
            ' CRLF is only put between rejected entries, so finding it means two or more files
            ' were rejected.
            If rejectStg.Contains(CRLF) Then entry &= "s"
            entry &= " could not be found, and will be removed from the list:"
            entry &= CRLF & CRLF & rejectStg

            MessageBox.Show(entry, "File not Found", MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK)
        End If
    End Sub
    Private Sub cmd_Browse_Click(sender As Object, e As EventArgs) Handles cmd_Browse.Click
        Try
            Dim dlg As New Microsoft.Win32.OpenFileDialog()
            dlg.InitialDirectory = lcl_DfltDir
            dlg.Filter = "All files (*.*)|*.*"
            Dim retVal As Boolean? = dlg.ShowDialog()

            ' ShowDialog returns a Nullable(Of Boolean). Both Nothing and False mean no file was
            ' chosen.
            If Not retVal.HasValue Then Return  'No value returned, no need to proceed
            If Not retVal.Value Then Return 'Return value was false as a bool type

            'If we reach this point, dlg returned True
            For Each entry As String In dlg.FileNames
                Dim content As String = entry.Trim
                Dim idx As Integer
                Dim okToAdd As Boolean = False

                ' A case-insensitive match sets okToAdd, which here means the file is already
                ' listed, so it is not added twice.
                For idx = 0 To Attachments.Count - 1
                    If String.Compare(content, Attachments(idx), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        'This file has already been recorded, do not re-add
                        okToAdd = True
                        Exit For
                    End If
                Next
                If Not okToAdd Then Attachments.Add(content)
            Next

            ' Rewrite the text box from the list so it shows the merged, duplicate-free entries.
            DelimList_Set(Attachments, txt_Attachments)
        Catch ex As Exception
            SharedFns.ShowMsg("Could not Attach the desired file." & CRLF & _
                              "Error: " & ex.Message, "Error Attaching file")
        End Try
    End Sub
    Private Sub rtb_Body_GotFocus(sender As Object, e As RoutedEventArgs) Handles rtb_Body.GotFocus
        DisplayInfo.Text = "Add additional informational text at the top of this input area."
    End Sub
    Private Sub txt_CC_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_CC.GotFocus
        DisplayInfo.Text = "Add e-mail addresses for people to be copied in this input area."
    End Sub
    Private Sub txt_CC_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_CC.PreviewLostKeyboardFocus
        Dim entry As String, cnt As Integer
        Dim rejectStg As String = ""

        'First read the content into CC
        DelimList_Get(CC, txt_CC)

        For cnt = CC.Count - 1 To 0 Step -1
            entry = CC(cnt)
            If Validate_EmailAddr(entry) Then Continue For

            If rejectStg.Length > 0 Then rejectStg &= CRLF
            rejectStg &= entry
            CC.RemoveAt(cnt)
        Next

        'Notify the user if there were any bogus e-mail addresses
        If rejectStg.Length > 0 Then
            entry = "The following CC address"
            ' As with attachments, CRLF here means more than one address was rejected.
            If rejectStg.Contains(CRLF) Then entry &= "es are" Else entry &= " is"
            entry &= " not properly formed, and will be removed from the list:"
            entry &= CRLF & CRLF & rejectStg

            MessageBox.Show(entry, "Invalid CC Address", MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK)
        End If

    End Sub
    Private Sub txt_From_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_From.GotFocus
        DisplayInfo.Text = "Insert an e-mail address in this input area to indicate from whom this messages is sent."
    End Sub
    Private Sub txt_From_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_From.PreviewLostKeyboardFocus
        Dim entry As String = txt_From.Text.Trim

        ' An empty From is accepted; only a non-empty value that fails validation is cleared.
        If entry.Length = 0 Then Return
        If Validate_EmailAddr(entry) Then Return

        entry = "The 'From' address is not properly formed." & CRLF
        entry &= "It cannot be used and so will be removed."

        MessageBox.Show(entry, "Invalid 'From' Address", MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK)
        txt_From.Text = ""
    End Sub
    Private Sub txt_SendTo_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_SendTo.GotFocus
        DisplayInfo.Text = "Add e-mail addresses in this input area to indicate to whom this message will be sent."
    End Sub
    Private Sub txt_SendTo_PreviewLostKeyboardFocus(sender As Object, e As Input.KeyboardFocusChangedEventArgs) Handles txt_SendTo.PreviewLostKeyboardFocus
        Dim entry As String, cnt As Integer
        Dim rejectStg As String = ""

        'First read the content into SendTo
        DelimList_Get(SendTo, txt_SendTo)

        For cnt = SendTo.Count - 1 To 0 Step -1
            entry = SendTo(cnt)
            If Validate_EmailAddr(entry) Then Continue For

            If rejectStg.Length > 0 Then rejectStg &= CRLF
            rejectStg &= entry
            SendTo.RemoveAt(cnt)
        Next

        'Notify the user if there were any bogus e-mail addresses
        If rejectStg.Length > 0 Then
            entry = "The following Send To address"
            If rejectStg.Contains(CRLF) Then entry &= "es are" Else entry &= " is"
            entry &= " not properly formed, and will be removed from the list:"
            entry &= CRLF & CRLF & rejectStg

            MessageBox.Show(entry, "Invalid Send To Address", MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK)
        End If
    End Sub
    Private Sub txt_Subject_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_Subject.GotFocus
        DisplayInfo.Text = "Type in the topic of this e-mail in this input area."
    End Sub
#End Region

#Region "Helpers"
    Private Shared Sub DelimList_Get(ByRef col As List(Of String), ByRef cntrl As TextBox, Optional ByVal commaSplits As Boolean = True)
        '***************************************************************************
        ' Purpose: Fill a collection from the delimited list in the control.
        '       Accepts as delimiters both "; " and ", ", or only "; " when commaSplits
        '       is False (file names may hold commas).
        '
        '   Pramters: col -- the collection you want to retrieve via a call from a parameter
        '             cntrl -- The control you want to extract the strings listed from.
        '
        ' Returns: Nothing.
        '***************************************************************************
        Dim content As String = cntrl.Text.Trim()

        ' col is ByRef, so the caller's field is replaced with a new list on every call. Empty
        ' text gives an empty list, never Nothing.
        col = New List(Of String)
        If content.Length = 0 Then Return

        Dim entry As String, val As String = ""

        ' A trailing ";" makes sure the last value is flushed into col inside the loop.
        If Not content.EndsWith(";", StringComparison.InvariantCultureIgnoreCase) Then
            content &= ";"
        End If

        For idx As Integer = 0 To content.Length - 1
            entry = content.Substring(idx, 1)
            Select Case entry
                Case ";", If(commaSplits, ",", ";")
                    ' Consecutive delimiters add no empty entries; e.g. "a;;b" gives "a" and "b".
                    val = val.Trim()
                    If val.Length > 0 Then
                        col.Add(val)
                        val = ""
                    End If
                Case Else
                    val &= entry
            End Select
        Next

    End Sub
    Private Shared Sub DelimList_Set(ByRef col As List(Of String), ByRef cntrl As TextBox)
        '***************************************************************************
        ' Purpose: Set the control based off the members of a collection.
        '       Uses "; " as the delimiter between the items
        '
        '   Prms: col -- The collection that is currently being created
        '         cntrl -- The control where I will store this list of items
        '***************************************************************************
        Dim lclVal As String = ""

        For idx As Integer = 0 To col.Count - 1
            lclVal &= col(idx) & "; "
        Next idx

        ' Drops the final "; " separator; an empty list leaves the box empty.
        If lclVal.EndsWith("; ") Then lclVal = lclVal.Substring(0, lclVal.Length - 2)

        cntrl.Text = lclVal
    End Sub
    ''' <summary>
    ''' The pattern is not anchored, so IsMatch succeeds when any part of addr looks like an
    ''' address. Several addresses joined by "," or ";" also match.
    ''' </summary>
    Private Shared Function Validate_EmailAddr(addr As String) As Boolean
        Dim cln_regexp As String = "\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*([,;]\s*\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*)*"

        Return Regex.IsMatch(addr, cln_regexp)
    End Function
#End Region

End Class
