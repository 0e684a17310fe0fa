' Colour-scheme settings for the UI, how they are stored in the Lists table, and a cache of report
' names for combo boxes. A clsClrScheme holds a font and a set of brushes. It packs them to and
' from a "Key=Value;..." string that becomes a Lists row's Key_Value under Section_Name 'Colors'.
' clsClrSchemes loads those rows, picks out the user's current scheme through the
' ColorList/ColorIndex entries, and writes single items back according to their Status code.
' clsDispRpts keeps report names and display texts as alternating pairs, filling combo boxes and
' mapping a chosen text back to its report name.
Option Compare Text
Option Explicit On
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows.Media
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

''' <summary>
''' One colour scheme. School_No and CS_Name come from the Lists row's own columns, while the font
''' and brushes travel in the serialized Key_Value string. Status marks what PutListItem should do.
''' </summary>
Public Class clsClrScheme
    Implements INotifyPropertyChanged

#Region "Basic Properties & Private Variables"
    Private lcl_School_No As Integer = 0
    Private lcl_CS_Name As String = ""
    Private lcl_Status As Integer = 0

    ''' <summary>
    ''' These defaults stay in place for any key that the stored string lacks or SerialFrom skips.
    ''' </summary>
    Private lcl_CS_Font As String = "Tahoma"
    Private lcl_CS_FontSize As Single = 14.0
    Private lcl_CS_Top As New SolidColorBrush(Colors.PapayaWhip)
    Private lcl_CS_Bottom As New SolidColorBrush(Colors.Tan)
    Private lcl_CS_Border As New SolidColorBrush(Colors.Brown)
    Private lcl_CS_Error As New SolidColorBrush(Colors.LightCoral)
    Private lcl_CS_Required As New SolidColorBrush(Colors.Yellow)
    Private lcl_CS_Acceptable As New SolidColorBrush(Colors.LightGreen)
    Private lcl_CS_Dark As New SolidColorBrush(Colors.Peru)
    Private lcl_CS_Dark_Text As New SolidColorBrush(Colors.BlanchedAlmond)
    Private lcl_CS_Focus As New SolidColorBrush(Colors.BlanchedAlmond)
    Private lcl_CS_Button_Focus As New SolidColorBrush(Colors.LemonChiffon)

#End Region

#Region "Properties requires for INotifyPropertyChanged"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Exposed objects to get and set the properties"
    Property CS_Acceptable() As SolidColorBrush
        Get
            Return lcl_CS_Acceptable
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Acceptable = value
            Call NotifyPropertyChanged("CS_Acceptable")
        End Set
    End Property

    Property CS_Border() As SolidColorBrush
        Get
            Return lcl_CS_Border
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Border = value
            Call NotifyPropertyChanged("CS_Border")
        End Set
    End Property

    Property CS_Bottom() As SolidColorBrush
        Get
            Return lcl_CS_Bottom
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Bottom = value
            Call NotifyPropertyChanged("CS_Bottom")
        End Set
    End Property

    Property CS_Button_Focus() As SolidColorBrush
        Get
            Return lcl_CS_Button_Focus
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Button_Focus = value
            Call NotifyPropertyChanged("CS_Button_Focus")
        End Set
    End Property

    Property CS_Dark() As SolidColorBrush
        Get
            Return lcl_CS_Dark
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Dark = value
            Call NotifyPropertyChanged("CS_Dark")
        End Set
    End Property

    Property CS_Dark_Text() As SolidColorBrush
        Get
            Return lcl_CS_Dark_Text
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Dark_Text = value
            Call NotifyPropertyChanged("CS_Dark_Text")
        End Set
    End Property

    Property CS_Error() As SolidColorBrush
        Get
            Return lcl_CS_Error
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Error = value
            Call NotifyPropertyChanged("CS_Error")
        End Set
    End Property

    Property CS_Focus() As SolidColorBrush
        Get
            Return lcl_CS_Focus
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Focus = value
            Call NotifyPropertyChanged("CS_Focus")
        End Set
    End Property

    Property CS_Font() As String
        Get
            Return lcl_CS_Font
        End Get
        Set(value As String)
            lcl_CS_Font = value
            Call NotifyPropertyChanged("CS_Font")
        End Set
    End Property

    Property CS_FontSize() As Single
        Get
            Return lcl_CS_FontSize
        End Get
        Set(value As Single)
            lcl_CS_FontSize = value
            Call NotifyPropertyChanged("CS_FontSize")
        End Set
    End Property

    Property CS_Name() As String
        Get
            Return lcl_CS_Name
        End Get
        Set(value As String)
            lcl_CS_Name = value
            Call NotifyPropertyChanged("CS_Name")
        End Set
    End Property

    Property CS_Required() As SolidColorBrush
        Get
            Return lcl_CS_Required
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Required = value
            Call NotifyPropertyChanged("CS_Required")
        End Set
    End Property

    Property CS_Top() As SolidColorBrush
        Get
            Return lcl_CS_Top
        End Get
        Set(value As SolidColorBrush)
            lcl_CS_Top = value
            Call NotifyPropertyChanged("CS_Top")
        End Set
    End Property

    ''' <summary>
    ''' School_No and Status raise no PropertyChanged, so bound controls do not refresh when they
    ''' change.
    ''' </summary>
    Property School_No() As Integer
        Get
            Return lcl_School_No
        End Get
        Set(value As Integer)
            lcl_School_No = value
        End Set
    End Property

    Property Status() As Integer
        Get
            Return lcl_Status
        End Get
        Set(value As Integer)
            lcl_Status = value
        End Set
    End Property
#End Region

#Region "Public methods"
    ''' <summary>
    ''' The brushes are assigned by reference, so the copy shares the same SolidColorBrush objects
    ''' as the source. Going through the setters raises PropertyChanged on the new object only.
    ''' </summary>
    Public Function Copy() As clsClrScheme
        Dim cls As New clsClrScheme

        cls.School_No = lcl_School_No
        cls.CS_Name = lcl_CS_Name
        cls.Status = lcl_Status

        cls.CS_Font = lcl_CS_Font
        cls.CS_FontSize = lcl_CS_FontSize
        cls.CS_Top = lcl_CS_Top
        cls.CS_Bottom = lcl_CS_Bottom
        cls.CS_Border = lcl_CS_Border
        cls.CS_Error = lcl_CS_Error
        cls.CS_Required = lcl_CS_Required
        cls.CS_Acceptable = lcl_CS_Acceptable
        cls.CS_Dark = lcl_CS_Dark
        cls.CS_Dark_Text = lcl_CS_Dark_Text
        cls.CS_Focus = lcl_CS_Focus
        cls.CS_Button_Focus = lcl_CS_Button_Focus

        Return cls
    End Function
#End Region

#Region "Private methods"
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
#End Region

#Region "Serial from/to"
    ''' <summary>
    ''' Parses a string like "Font=Tahoma;Fontsize=14;Top=..." into the fields. Unknown keys are
    ''' ignored, and the fields are set directly, so no PropertyChanged is raised and bound controls
    ''' are not told of the new values.
    ''' </summary>
    Public Sub SerialFrom(ByVal inpStr As String)
        Dim spltChr As Char = ";"
        Dim spltStrs() As String = inpStr.Split(spltChr)
        ' With no ';' at all, Split returns a single element, so a one-setting string such as
        ' "Font=Arial" is ignored entirely.
        If spltStrs.GetUpperBound(0) <= 0 Then Exit Sub

        Dim str As String
        Dim pstn As Integer
        Dim key As String
        Dim val As String
        Dim fc As Integer = spltStrs.GetUpperBound(0)
        For tmp = 0 To fc
            str = spltStrs(tmp).Trim
            pstn = str.IndexOf("="c)
            ' The '=' must sit at position 3 or later, so every key needs at least three
            ' characters. "Top=" passes with pstn = 3.
            If pstn > 2 Then
                key = str.Substring(0, pstn).Trim.ToUpper
                ' Text ending at the '=' has no value, so that key keeps its current setting.
                If pstn + 1 < str.Length Then
                    val = str.Substring(pstn + 1).Trim
                    Select Case key
                        Case "FONT"
                            If val.Length = 0 Then val = "Tahoma"
                            lcl_CS_Font = val

                        ' The size is parsed as an integer with 14 as the fallback, so a stored
                        ' "14.5" does not keep its fraction.
                        Case "FONTSIZE"
                            If val.Length = 0 Then val = "14"
                            lcl_CS_FontSize = SharedFns.ParseInt(val, 14)

                        Case "TOP"
                            lcl_CS_Top = clsRGB.ConvertHex2Brush(val)

                        Case "BOTTOM"
                            lcl_CS_Bottom = clsRGB.ConvertHex2Brush(val)

                        Case "BORDER"
                            lcl_CS_Border = clsRGB.ConvertHex2Brush(val)

                        Case "ERROR"
                            lcl_CS_Error = clsRGB.ConvertHex2Brush(val)

                        Case "REQUIRED"
                            lcl_CS_Required = clsRGB.ConvertHex2Brush(val)

                        Case "ACCEPTABLE"
                            lcl_CS_Acceptable = clsRGB.ConvertHex2Brush(val)

                        Case "DARK"
                            lcl_CS_Dark = clsRGB.ConvertHex2Brush(val)

                        Case "DARK_TEXT"
                            lcl_CS_Dark_Text = clsRGB.ConvertHex2Brush(val)

                        Case "FOCUS"
                            lcl_CS_Focus = clsRGB.ConvertHex2Brush(val)

                        Case "BUTTON_FOCUS"
                            lcl_CS_Button_Focus = clsRGB.ConvertHex2Brush(val)

                    End Select
                End If
            End If
        Next tmp

    End Sub

    ''' <summary>
    ''' Writes keys in mixed case, for example "Fontsize". SerialFrom upper-cases keys before
    ''' matching, so the output reads back in. Name and school are not included.
    ''' </summary>
    Public Function SerialTo() As String
        Dim retStr As String
        Dim spltChr As String = ";"

        retStr = "Font=" & lcl_CS_Font
        retStr = retStr & spltChr & "Fontsize=" & lcl_CS_FontSize.ToString
        retStr = retStr & spltChr & "Top=" & clsRGB.ConvertBrush2Hex(lcl_CS_Top)
        retStr = retStr & spltChr & "Bottom=" & clsRGB.ConvertBrush2Hex(lcl_CS_Bottom)
        retStr = retStr & spltChr & "Border=" & clsRGB.ConvertBrush2Hex(lcl_CS_Border)
        retStr = retStr & spltChr & "Error=" & clsRGB.ConvertBrush2Hex(lcl_CS_Error)
        retStr = retStr & spltChr & "Required=" & clsRGB.ConvertBrush2Hex(lcl_CS_Required)
        retStr = retStr & spltChr & "Acceptable=" & clsRGB.ConvertBrush2Hex(lcl_CS_Acceptable)
        retStr = retStr & spltChr & "Dark=" & clsRGB.ConvertBrush2Hex(lcl_CS_Dark)
        retStr = retStr & spltChr & "Dark_Text=" & clsRGB.ConvertBrush2Hex(lcl_CS_Dark_Text)
        retStr = retStr & spltChr & "Focus=" & clsRGB.ConvertBrush2Hex(lcl_CS_Focus)
        retStr = retStr & spltChr & "Button_Focus=" & clsRGB.ConvertBrush2Hex(lcl_CS_Button_Focus)

        Return retStr
    End Function
#End Region

End Class

' ============================================================================
Public Class clsClrSchemes
    Inherits ObservableCollection(Of clsClrScheme)

#Region "New/Count/CreateNewName() subs/functions"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Hides the inherited Count property with a function that returns the same value.
    ''' </summary>
    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' Builds a scheme name that differs from existing ones by adding a number one higher than any
    ''' used suffix. With base "Color Scheme" and existing "Color Scheme" and "Color Scheme2", the
    ''' exact match sets nxtNo to 1, then the suffix "2" raises it to 3, giving "Color Scheme3".
    ''' With no name starting with the base, the base comes back unnumbered.
    ''' </summary>
    Public Function CreateNewName(ByVal curName As String) As String
        Dim retNm As String
        Dim baseNm As String
        Dim curNm As String
        Dim nxtNo As Integer
        Dim numVal As Integer
        Dim tmp As Integer

        ' An empty result from stripping falls back to "Color Scheme", so an empty or all-digit
        ' input still yields a usable name.
        baseNm = GenTools.stripTrailingNos(curName)
        If baseNm.Length = 0 Then baseNm = "Color Scheme"

        nxtNo = 0
        For tmp = 0 To Count() - 1
            curNm = MyBase.Item(tmp).CS_Name
            ' StartsWith here is case-sensitive, while the "=" below ignores case because of
            ' Option Compare Text.
            If curNm.StartsWith(baseNm) Then
                If nxtNo = 0 AndAlso curNm = baseNm Then
                    nxtNo = 1
                Else
                    ' The text after the base is parsed with a fallback of 0.
                    numVal = SharedFns.ParseInt(curNm.Substring(baseNm.Length), 0)
                    If numVal >= nxtNo Then nxtNo = numVal + 1
                End If
            End If
        Next tmp

        retNm = baseNm
        If nxtNo > 0 Then retNm = retNm & nxtNo.ToString
        CreateNewName = retNm
    End Function
#End Region

#Region "Get_Index/InUse() subs/functions"
    ''' <summary>
    ''' Finds a scheme by trimmed name, ignoring case. A School_No from 1 to 999 limits the search
    ''' to that school and returns its first match. Any other value searches every school and
    ''' prefers the match with the lowest School_No. Returns -1 when nothing matches.
    ''' </summary>
    Function Get_Index(ByVal schlNo As Integer, ByVal txt As String) As Integer
        Dim oneSchl As Boolean
        oneSchl = (schlNo > 0) AndAlso (schlNo < 1000)

        Dim tmpNo As Integer
        Dim retNo As Integer
        Dim tmp As Integer

        ' Starting at 999 means that, in the all-schools search, a match whose School_No is above
        ' 999 is never chosen.
        tmpNo = 999
        retNo = -1

        txt = txt.Trim
        For tmp = 0 To Count() - 1
            If Not oneSchl OrElse schlNo = MyBase.Item(tmp).School_No Then
                If String.Compare(txt, MyBase.Item(tmp).CS_Name, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    If oneSchl Then Return tmp
                    ' With ">=", a tie on School_No goes to the later item. Matches at School_No 5
                    ' (index 2) and 0 (index 7) return 7.
                    If tmpNo >= MyBase.Item(tmp).School_No Then
                        tmpNo = MyBase.Item(tmp).School_No
                        retNo = tmp
                    End If
                End If
            End If
        Next tmp
        Return retNo
    End Function

    ''' <summary>
    ''' Reads the user's ColorList entry, keyed by "&gt;" plus the connection string's User ID, and
    ''' splits it into scheme names. A stored "[A][B]" loses its '[' to become "A]B]", loses the
    ''' last ']' to become "A]B", then splits into {"A", "B"}. String.Split always returns at least
    ''' one element, so an empty entry gives {""}.
    ''' </summary>
    Public Function Get_InUseList() As String()
        Dim fldNm As String = SharedFns.Get_ParmVal(ProjStuf.NA_Globals.ConnectionStringMain, "User ID", ";")
        Dim tmpStr As String = ProjStuf.DB_Access.Get_from_Lists(ProjStuf.NA_Globals.DBType, "ColorList", ">" & fldNm, "").Replace("[", "")
        tmpStr = Share_Rpts.StrDeb(tmpStr)
        ' The length check leaves a lone "]" in place, and that then splits into two empty names.
        If tmpStr.Length > 1 Then
            If tmpStr.EndsWith("]") Then tmpStr = tmpStr.Substring(0, tmpStr.Length - 1)
        End If

        Return tmpStr.Split("]"c)
    End Function
#End Region

#Region "GetList/PutList subs/functions"
    ''' <summary>
    ''' Refills the collection from the Lists rows in section 'Colors' that satisfy schlLst, which
    ''' is inserted verbatim as a SQL condition. Returns the index of the user's current scheme, or
    ''' -1. On an error it logs and returns what it has, and the collection may then be partly
    ''' filled.
    ''' </summary>
    Public Function GetList(ByVal schlLst As String) As Integer
        Dim retLoc As Integer
        retLoc = -1

        Try
            ' Clearing first raises the collection-reset notification, so bound lists empty even
            ' if the load below fails.
            Me.Clear()

            ' Get current color scheme
            Dim inuseArr() As String = Get_InUseList()
            Dim fldNm As String
            Dim tmpVal As String
            Dim tmpVal2 As Integer
            Dim curSchm As String

            If inuseArr.Length = 0 Then
                curSchm = ""
            Else
                fldNm = SharedFns.Get_ParmVal(ProjStuf.NA_Globals.ConnectionStringMain, "User ID", ";")
                tmpVal = ProjStuf.DB_Access.Get_from_Lists(ProjStuf.NA_Globals.DBType, "ColorIndex", ">" & fldNm, "")
                tmpVal2 = SharedFns.ParseInt(tmpVal, -1)

                ' ColorIndex is a zero-based position in the in-use list. An unparseable or
                ' out-of-range value leaves no current scheme.
                If tmpVal2 > -1 Then
                    If tmpVal2 >= 0 AndAlso tmpVal2 <= inuseArr.GetUpperBound(0) Then
                        curSchm = inuseArr(tmpVal2)
                    Else
                        curSchm = ""
                    End If

                Else
                    curSchm = ""
                End If

            End If

            'Lists Table (Section_Name='Colors')
            Dim tmpSql As String = "Select * from Lists Where Section_Name = 'Colors' And "
            ' Ordering by Key_Name and then School_No groups rows with the same name together,
            ' lowest school first.
            tmpSql &= schlLst & " Order by Key_Name, School_No"

            Dim tmpCls As clsClrScheme
            Dim idr As SqlClient.SqlDataReader = Nothing
            Try : idr = ProjStuf.DB_Access.Run_SQL_Select(ProjStuf.NA_Globals.DBType, tmpSql)
                If idr.HasRows Then
                    Do While idr.Read
                        tmpCls = New clsClrScheme
                        ' Loaded items keep Status 0, so PutListItem ignores them until a caller
                        ' changes Status.
                        tmpCls.SerialFrom(GenDB.drStr(idr, "Key_Value"))
                        tmpCls.School_No = GenDB.drShrt(idr, "School_No")
                        tmpCls.CS_Name = GenDB.drStr(idr, "Key_Name")

                        ' Add to list
                        Me.Add(tmpCls)
                        ' The name test ignores case. Later matches overwrite earlier ones, so
                        ' with one name in several schools the last row, the one with the highest
                        ' School_No, wins.
                        If tmpCls.CS_Name = curSchm Then retLoc = Me.Count - 1
                    Loop
                End If

            Catch ex As Exception
                Share_Rpts.Put2LogFile("clsClrSchemes.GetList: Error - " & ex.Message)
                Return retLoc
            Finally
                ' The Finally closes the reader even on the early Return in the Catch above.
                ProjStuf.DB_Access.CloseDataReader(idr)
            End Try

        Catch ex As Exception
            Share_Rpts.Put2LogFile("clsClrSchemes.GetList: Error - " & ex.Message)
        End Try

        Return retLoc
    End Function

    ''' <summary>
    ''' Writes one item to the Lists table based on its Status: -1 deletes, 1 updates and 2 inserts.
    ''' 0, any other value and an out-of-range index do nothing. Errors are only logged, and Status
    ''' is not reset here, so the caller must clear it after a save.
    ''' </summary>
    Public Sub PutListItem(ByVal indx As Integer)
        If indx < 0 OrElse indx >= Me.Count Then Exit Sub
        If MyBase.Item(indx).Status = 0 Then Exit Sub
        Dim tmpSql As String


        ' Rows are found by School_No, Section_Name 'Colors' and Key_Name, so delete and update
        ' act on the item's current CS_Name.
        If MyBase.Item(indx).Status = -1 Then ' Deleting
            tmpSql = "Delete From Lists Where School_No = " & MyBase.Item(indx).School_No.ToString
            tmpSql = tmpSql & " And Section_Name = 'Colors'"
            tmpSql = tmpSql & " And Key_Name = '" & GenDB.Double_Quotes(MyBase.Item(indx).CS_Name) & "'"
            Try : ProjStuf.DB_Access.Run_SQL_Cmd(ProjStuf.NA_Globals.DBType, tmpSql)
            Catch ex As Exception
                Share_Rpts.Put2LogFile("clsClrSchemes.PutList: Deletion Error - " & ex.Message)
            End Try


        ElseIf MyBase.Item(indx).Status = 1 Then ' Updating
            ' Only Key_Value is rewritten. A renamed item matches rows by its new name, so the row
            ' under the old name stays unchanged.
            tmpSql = "Update Lists Set Key_Value = '" & GenDB.Double_Quotes(MyBase.Item(indx).SerialTo) & "'"
            tmpSql = tmpSql & " Where School_No = " & MyBase.Item(indx).School_No.ToString
            tmpSql = tmpSql & " And Section_Name = 'Colors'"
            tmpSql = tmpSql & " And Key_Name = '" & GenDB.Double_Quotes(MyBase.Item(indx).CS_Name) & "'"
            Try : ProjStuf.DB_Access.Run_SQL_Cmd(ProjStuf.NA_Globals.DBType, tmpSql)
            Catch ex As Exception
                Share_Rpts.Put2LogFile("clsClrSchemes.PutList: Update Error - " & ex.Message)
            End Try


        ElseIf MyBase.Item(indx).Status = 2 Then ' Adding
            ' The positional VALUES list relies on Lists having exactly the columns School_No,
            ' Section_Name, Key_Name and Key_Value in that order.
            tmpSql = "Insert Into Lists Values(" & MyBase.Item(indx).School_No.ToString
            tmpSql = tmpSql & ", 'Colors', '" & GenDB.Double_Quotes(MyBase.Item(indx).CS_Name) & "', '"
            tmpSql = tmpSql & GenDB.Double_Quotes(MyBase.Item(indx).SerialTo) & "')"
            Try : ProjStuf.DB_Access.Run_SQL_Cmd(ProjStuf.NA_Globals.DBType, tmpSql)
            Catch ex As Exception
                Share_Rpts.Put2LogFile("clsClrSchemes.PutList: Addition Error - " & ex.Message)
            End Try

        End If

    End Sub
#End Region

End Class

''' <summary>
''' Holds pairs in sequence: an even index holds a report name and the next odd index holds the text
''' shown in a combo box. Put2Cbo adds a pair by two Add calls, one per entry.
''' </summary>
Public Class clsDispRpts
    Inherits List(Of String)

#Region "New/Count() subs/functions"
    Public Sub New()
    End Sub

    Public Function Count() As Integer
        Return MyBase.Count
    End Function
#End Region

#Region "GetRpt(cbo) function"
    ''' <summary>
    ''' Maps the combo's selected text back to its report name by comparing against the odd entries,
    ''' ignoring case. Returns "" when nothing is selected or the text is not in the list.
    ''' </summary>
    Public Function GetRpt(ByRef cbo As ComboBox) As String
        Dim inpStr As String = CntrlHelpers.Get_cbo_SelectedText(cbo).Trim

        If inpStr.Length = 0 Then
            Return ""
        End If

        For tmpLoc = 1 To Me.Count - 1 Step 2
            If String.Compare(inpStr, MyBase.Item(tmpLoc), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                Return MyBase.Item(tmpLoc - 1)
            End If
        Next

        Return ""
    End Function
#End Region

#Region "Put2Cbo(cbo) function"
    ''' <summary>
    ''' Adds the display text for a report to the combo box. A pair already in the list is reused;
    ''' otherwise a new pair is built from the report's short description, but only when the user's
    ''' access check returns 1.
    ''' </summary>
    Public Sub Put2Cbo(ByRef cbo As ComboBox, ByVal tabName As String, ByVal rptName As String, Optional ByVal prefx As String = "", Optional rptTitle As String = "")
        ' Lookups in Open_IRpts and the access check use the name without '*', but the cached pair
        ' keeps rptName as given.
        Dim tmpName As String = rptName.Replace("*", "")
        prefx = prefx.Trim
        Dim hasPrefx As Boolean = prefx.Length > 0

        ' The search stops at Count - 2 so that tmp + 1 always exists.
        For tmp = 0 To Me.Count - 2 Step 2
            If String.Compare(rptName, MyBase.Item(tmp), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                If hasPrefx Then
                    ' With a prefix, a cached pair is reused only if its text starts with that
                    ' prefix, matching case. Otherwise the loop goes on and a new pair may be
                    ' added. Without a prefix, a text cached earlier with a prefix is reused as it
                    ' stands.
                    If MyBase.Item(tmp + 1).StartsWith(prefx) Then
                        CntrlHelpers.Add_cbo_Item(cbo, MyBase.Item(tmp + 1))
                        Exit Sub
                    End If
                Else
                    CntrlHelpers.Add_cbo_Item(cbo, MyBase.Item(tmp + 1))
                    Exit Sub
                End If
            End If
        Next

        ' An empty short description means nothing is added to the list or the combo box.
        Dim rptTx As String = ProjStuf.Open_IRpts.Get_ListItem(tmpName).ShortDescrip
        If rptTx.Length > 0 Then
            Dim tmpStr As String = ""

            ' The tab name picks the access area for the check. A tab not listed leaves the area
            ' as "".
            Select Case tabName
                Case "tab_SI_General"
                    tmpStr = "Student"
                Case "tab_SI_Contacts"
                    tmpStr = "Student"
                Case "tab_SI_Visits"
                    tmpStr = "Visit"
                Case "tab_SI_Medications"
                    tmpStr = "Student"
                Case "tab_SI_Alerts", "tab_SI_Alerts2"
                    tmpStr = "Student"
                Case "tab_SI_Immunizations"
                    tmpStr = "Immunizations"
                Case "tab_SI_Screenings"
                    tmpStr = "Screenings"
                Case "tab_SI_Procedures"
                    tmpStr = "Student"
                Case "tab_SI_Comments"
                    tmpStr = "Student"
                Case "tab_SI_IHPs"
                    tmpStr = "Student"
                Case "tab_SI_Documents"
                    tmpStr = "Student"
            End Select

            ' With prefix "Visit" and description "Daily Log", the combo gets "Visit: Daily Log".
            ' A non-blank rptTitle replaces the description before the prefix is added.
            If 1 = ProjStuf.UserAccess.GetAccess(tmpStr, tmpName) Then
                If rptTitle.Trim.Length > 0 Then rptTx = rptTitle
                If hasPrefx Then rptTx = prefx & ": " & rptTx
                ' Name and text are added as a pair, so even and odd positions stay aligned for
                ' GetRpt and the search above.
                MyBase.Add(rptName)
                MyBase.Add(rptTx)
                CntrlHelpers.Add_cbo_Item(cbo, rptTx)
            End If
        End If
    End Sub
#End Region


End Class
