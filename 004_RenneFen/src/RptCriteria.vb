' Builds, in order, a flat list of report-criteria entries grouped under ten Level 0 section
' headers, from Students (Demographics) through IHP. Each Level 1 entry names a table and column,
' a data type and length, a comparator string and a Translate flag. Some entries also carry an
' AdditionalClause with [Table] and [MainClause] placeholders. Each entry's Index is startIndex
' plus the number of entries already added, so entries that depend on configuration shift the
' numbering of everything after them. BuildDispList and BuildTreeView read the same list in order
' and pass each Index on to the UI item they create.
Option Explicit On
Imports System.Windows.Controls
''' <summary>
''' Holds the criteria entries in the order they were added, and both builder functions rely on that
''' order rather than on sorting or lookup. Moving a block of Add calls changes the on-screen order
''' and the Index of every entry after it.
''' </summary>
Public Class RptCriteria
    Inherits DorvaLor.sqlItems

    ''' <summary>
    ''' Leaves the collection empty. BuildDispList then returns an empty list, but BuildTreeView
    ''' needs at least one header entry, so an instance made this way must be filled before a tree
    ''' is built from it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Each entry takes startIndex + MyBase.Count as its Index, with Count read before that entry
    ''' is added. Take startIndex 100 on a single-school setup whose user is neither NotDefined nor
    ''' StandAlone and whose state list has one item: the Students header gets 100 and Full name
    ''' gets 101. With several schools, School number takes 101 and Full name moves to 102. Any
    ''' fixed index values held elsewhere therefore depend on the same configuration.
    ''' </summary>
    Public Sub New(startIndex As Integer) 'Needs to be kept effectively in sync with menu coding, kludge-Q until proper menu engine.
        MyBase.New()
        Dim str_Temp As String

        'Students (Demographics)
        Dim si As New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Section headers follow one pattern: HEADER type, Level 0, DataType none, no table,
        ' column or comparators, and Translate False. Level 0 is what BuildDispList uses to
        ' disable the row and what BuildTreeView uses to start a new top-level node.
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        ' Padding widens the header text to 120 characters with trailing spaces. For this
        ' 23-character title, 97 spaces are appended; a title already 120 characters or longer is
        ' left unchanged.
        si.DisplayText = "Students (Demographics)".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        ' Adding the entry raises Count, which gives the next entry the following Index.
        Me.Add(si)

        ' School number is offered when there is more than one school, or when the user type is
        ' NotDefined or StandAlone. The same three-way test guards the school entries for
        ' screenings, visits and teachers, so all four appear or disappear together and shift
        ' later indices by up to four.
        If ProjStuf.allSchls.Count > 1 OrElse ProjStuf.CurrentUser = ProjStuf.UserType.NotDefined OrElse ProjStuf.CurrentUser = ProjStuf.UserType.StandAlone Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            ' The combination of timeBit, DataLength 1 and Translate True recurs for Gender,
            ' Student's teacher, Vaccine name, Medication given, Procedure performed, On-Going,
            ' Medication, Procedure, Teacher, Teacher's grade and IHP type.
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
            si.DisplayText = "School number" : si.TableName = "Students" : si.ColumnName = "School_No"
            ' School number entries carry the comparator string {^&|~, which lacks the colon found
            ' in Gender's string and the colon and % found in Student's grade's string.
            si.Comparators = "{^&|~"
            si.Translate = True
            Me.Add(si)
        End If
        ' The State code entry is added only when GetStateList returns more than one item. It
        ' reads State from the Schools table even though it sits in the Students section, and
        ' unlike School number it is Translate False.
        If GetStateList.Count > 1 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
            si.DisplayText = "State code" : si.TableName = "Schools" : si.ColumnName = "State"
            si.Comparators = "{^&|~"
            si.Translate = False
            Me.Add(si)
        End If

        ' Full name puts three comma-separated columns into ColumnName instead of one. Its
        ' comparator string ^&| has none of the comparison symbols the single-name entries below
        ' offer.
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 40
        si.DisplayText = "Full name (sort only)" : si.TableName = "Students" : si.ColumnName = "Last_Name, First_Name, Middle_Initial"
        si.Comparators = "^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 40
        si.DisplayText = "Last name" : si.TableName = "Students" : si.ColumnName = "Last_Name"
        ' Last name and the two following name entries differ in comparators only by the colon
        ' that First name and Middle name add. Last name also allows 40 characters against 16 for
        ' the other two.
        si.Comparators = "=<>-%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 16
        si.DisplayText = "First name" : si.TableName = "Students" : si.ColumnName = "First_Name"
        si.Comparators = "=:<>-%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 16
        si.DisplayText = "Middle name" : si.TableName = "Students" : si.ColumnName = "Middle_Initial"
        si.Comparators = "=:<>-%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 16
        ' Student ID drops the <, > and - symbols that the name entries allow, keeping =, :, % and
        ' [ along with ^&|~.
        si.DisplayText = "Student ID" : si.TableName = "Students" : si.ColumnName = "Student_ID"
        si.Comparators = "=:%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Date entries in this class use shortDate with no DataLength assigned. Their comparator
        ' strings combine : = < > - with ^&|~, though the order of those symbols varies from entry
        ' to entry.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Date of birth" : si.TableName = "Students" : si.ColumnName = "Date_of_Birth"
        si.Comparators = "=:<>-^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Age reuses the Date_of_Birth column. Only its DisplayText and its longInteger data type
        ' set it apart from the Date of birth entry above, so TableName and ColumnName alone do
        ' not identify it.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.longInteger
        si.DisplayText = "Age" : si.TableName = "Students" : si.ColumnName = "Date_of_Birth" 'return years as an integer
        si.Comparators = "=<>-:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Date enrolled" : si.TableName = "Students" : si.ColumnName = "Enrolled"
        si.Comparators = "=:<>-^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        si.DisplayText = "Gender" : si.TableName = "Students" : si.ColumnName = "Gender"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 6
        ' Student's grade is stored against the Yr_Started_K column with DataLength 6 and
        ' Translate True; the label, not the column name, says what the user sees.
        si.DisplayText = "Student's grade" : si.TableName = "Students" : si.ColumnName = "Yr_Started_K"
        si.Comparators = "{%:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        si.DisplayText = "Student's teacher" : si.TableName = "Students" : si.ColumnName = "Teacher_Key"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        ' The SSN entry is added only when ShowSSN is set. Because it comes before the custom
        ' fields and every later section, its presence shifts each later Index by one.
        If ProjStuf.NA_Globals.ShowSSN Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 11
            si.DisplayText = "Social Security #" : si.TableName = "Students" : si.ColumnName = "SSN"
            si.Comparators = ":=%[^&|~"
            si.Translate = False
            Me.Add(si)
        End If
        'Custom student fields need to have their presence confirmed...
        str_Temp = ProjStuf.NA_Globals.Custom_Date_Name
        ' The first custom date label is taken from Custom_Date_Name without trimming, while the
        ' labels read below are trimmed first. A label made only of spaces would therefore still
        ' add this entry, but would not add the others.
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
            ' The configured label becomes the DisplayText, so the text shown follows the site
            ' setting while the column stays Custom_Date.
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "Custom_Date"
            si.Comparators = ":=<>-^&|~"
            si.Translate = False
            Me.Add(si)
        End If
        ' Each remaining custom field follows one pattern: read the Global setting, trim it, and
        ' add the entry only if text is left, using that text as its label.
        str_Temp = clsListParams.Value("Global", "Custom_Date2").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "Custom_Date2"
            si.Comparators = ":=<>-^&|~"
            si.Translate = False
            Me.Add(si)
        End If
        ' The four CustomYN entries are yesNo. Like every yesNo entry in this class, they take the
        ' comparator string =^&|.
        str_Temp = clsListParams.Value("Global", "CustomYN_1").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "CustomYN_1"
            si.Comparators = "=^&|"
            si.Translate = False
            Me.Add(si)
        End If
        str_Temp = clsListParams.Value("Global", "CustomYN_2").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "CustomYN_2"
            si.Comparators = "=^&|"
            si.Translate = False
            Me.Add(si)
        End If
        str_Temp = clsListParams.Value("Global", "CustomYN_3").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "CustomYN_3"
            si.Comparators = "=^&|"
            si.Translate = False
            Me.Add(si)
        End If
        str_Temp = clsListParams.Value("Global", "CustomYN_4").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "CustomYN_4"
            si.Comparators = "=^&|"
            si.Translate = False
            Me.Add(si)
        End If
        ' Setting key and column do not match in this group: Custom2 supplies the label for
        ' Insurance_Type, Custom supplies Custom, and Custom2_List supplies the Custom2 column.
        ' Among these four list entries, only Custom4 uses its own name for both.
        str_Temp = clsListParams.Value("Global", "Custom2").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            ' The four custom list entries share timeBit, DataLength 1024, Translate False and the
            ' comparator string {%:^&|~.
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1024
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "Insurance_Type"
            si.Comparators = "{%:^&|~"
            si.Translate = False
            Me.Add(si)
        End If
        str_Temp = clsListParams.Value("Global", "Custom").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1024
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "Custom"
            si.Comparators = "{%:^&|~"
            si.Translate = False
            Me.Add(si)
        End If
        str_Temp = clsListParams.Value("Global", "Custom2_List").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1024
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "Custom2"
            si.Comparators = "{%:^&|~"
            si.Translate = False
            Me.Add(si)
        End If
        str_Temp = clsListParams.Value("Global", "Custom4").Trim
        If str_Temp.Length > 0 Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1024
            si.DisplayText = str_Temp : si.TableName = "Students" : si.ColumnName = "Custom4"
            si.Comparators = "{%:^&|~"
            si.Translate = False
            Me.Add(si)
        End If
        ' This Notes entry, the two AlertNotes Notes entries and the teacher Building entry share
        ' the comparator string :{[%[^&|~. Most other long text fields, such as Screening notes or
        ' Med instructions, use :=[%^&|~ instead.
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 8000
        si.DisplayText = "Notes" : si.TableName = "Students" : si.ColumnName = "Notes"
        si.Comparators = ":{[%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 864
        ' Comments reads Notes from AlertNotes, the same column as the Notes entry in the alerts
        ' section, but its clause restricts matches to rows whose alert type is Comment.
        si.DisplayText = "Comments" : si.TableName = "AlertNotes" : si.ColumnName = "Notes"
        ' The other clauses leave [Table] as a placeholder, but this one resolves the AlertGeneral
        ' abbreviation through Table_Abbr while the constructor runs. Only [MainClause] is left to
        ' be replaced, and the Alert_Type test is tied to AlertGeneral rather than to this entry's
        ' own AlertNotes table.
        si.AdditionalClause = "(" & DorvaLor.Share_Rpts.Table_Abbr("AlertGeneral") & ".Alert_Type = 'Comment' And [MainClause])"
        si.Comparators = ":{[%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        ' Has document(s) treats ExtDocuments.Student_Key as a yesNo value. Its clause limits rows
        ' to the External Docus document type and wraps [MainClause] in Not; only the visit Has
        ' document(s) entry shares that Not.
        si.DisplayText = "Has document(s)" : si.TableName = "ExtDocuments" : si.ColumnName = "Student_Key"
        si.Comparators = "=^&|"
        si.AdditionalClause = "([Table].Document_Type = 'External Docus' And Not [MainClause])"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' This is the only BoolCheckBox entry. It holds longInteger data on Students.Student_Key,
        ' and its comparators &|~ lack even the ^ that every SQL entry carries.
        si.Type = DorvaLor.sqlItem.sqlItemType.BoolCheckBox : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.longInteger : si.DataLength = 1
        si.DisplayText = "Retrieved on Group Changes tab" : si.TableName = "Students" : si.ColumnName = "Student_Key"
        si.Comparators = "&|~"
        si.Translate = False
        Me.Add(si)

        'Immunization
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "Immunization".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        ' Vaccine name is read from State_Immunizations, while the other immunization entries read
        ' Immunizations.
        si.DisplayText = "Vaccine name" : si.TableName = "State_Immunizations" : si.ColumnName = "Immuniz_Code"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Vaccine date" : si.TableName = "Immunizations" : si.ColumnName = "Immunized_On"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.longInteger
        si.DisplayText = "Series number" : si.TableName = "Immunizations" : si.ColumnName = "Treatment_No"
        ' Series number is the one longInteger entry whose comparator string omits ~.
        si.Comparators = "=<>-:^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' DataLength values written as products, such as 1 * 16 here, are evaluated as the line
        ' runs; this one stores 16.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1 * 16
        si.DisplayText = "Exemption" : si.TableName = "Immunizations" : si.ColumnName = "Exemption"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Exemption date" : si.TableName = "Immunizations" : si.ColumnName = "Exemption_Date"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Next due date" : si.TableName = "Immunizations" : si.ColumnName = "Deferral_Date"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1 * 16
        si.DisplayText = "TB result" : si.TableName = "Immunizations" : si.ColumnName = "Imm_Result"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        ' Three notice-date entries share ImmunNotice.Notice_Date and are told apart only by
        ' AdditionalClause, which tests the first character of the Immunizations column. This
        ' entry excludes '*' and '['; the screening entry requires '*'; the visit entry requires
        ' '[' plus an exact visit tag.
        si.DisplayText = "Imm. notice sent (date)" : si.TableName = "ImmunNotice" : si.ColumnName = "Notice_Date"
        si.Comparators = ":=<>-^&|~" 'Possibly useful to match NULL (no date to match)
        ' A row whose Immunizations value is NULL also fails this test, because Left of NULL is
        ' NULL and NOT IN over NULL does not evaluate to true in SQL.
        si.AdditionalClause = "(Left([Table].Immunizations, 1) Not IN('*', '[') And [MainClause])"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1 * 3
        ' No AdditionalClause is set on this entry. Unlike the three notice-date entries, it does
        ' not separate immunization, screening and visit notices by the Immunizations prefix.
        si.DisplayText = "Imm. notice sent by (initials)" : si.TableName = "ImmunNotice" : si.ColumnName = "SentBy_Inits"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)

        'Screening
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "Screening".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Most screening entries are timeBit with Translate False and the comparator string
        ' {%:^&|~. They differ in DataLength: 12, 16, 3, 4, 40 and 30 in the order they appear.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 12
        si.DisplayText = "Screening name" : si.TableName = "Screenings" : si.ColumnName = "Screening_Type"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1 * 16
        si.DisplayText = "Vision type" : si.TableName = "Screenings" : si.ColumnName = "Screening_Measure"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Screening date" : si.TableName = "Screenings" : si.ColumnName = "Screening_Date"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1 * 3
        si.DisplayText = "Screened by" : si.TableName = "Screenings" : si.ColumnName = "Administered_By"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 4
        si.DisplayText = "Result" : si.TableName = "Screenings" : si.ColumnName = "Result"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Completed" : si.TableName = "Screenings" : si.ColumnName = "Completed"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Referred" : si.TableName = "Screenings" : si.ColumnName = "Referred"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Disposition is a charList entry with no DataLength assigned; every other charList entry
        ' in this class sets one.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList
        si.DisplayText = "Disposition" : si.TableName = "Screenings" : si.ColumnName = "Under_Care"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Rescreen" : si.TableName = "Screenings" : si.ColumnName = "Rescreen"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 40
        si.DisplayText = "Automated Screening" : si.TableName = "Screenings" : si.ColumnName = "Device"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 30
        ' Corrective lenses reads the general Condition column, and its clause limits it to rows
        ' whose Screening_Type is Vision. Assigning AdditionalClause after Translate makes no
        ' difference, since every property is set before Add.
        si.DisplayText = "Corrective lenses" : si.TableName = "Screenings" : si.ColumnName = "Condition"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        si.AdditionalClause = "([Table].Screening_Type = 'Vision' And [MainClause])"
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 1024
        si.DisplayText = "Screening notes" : si.TableName = "Screenings" : si.ColumnName = "Notes"
        si.Comparators = ":=[%^&|~"
        si.Translate = False
        Me.Add(si)
        ' Same school test as the Students section; when it fails, this entry is skipped and the
        ' visit and later indices drop by one.
        If ProjStuf.allSchls.Count > 1 OrElse ProjStuf.CurrentUser = ProjStuf.UserType.NotDefined OrElse ProjStuf.CurrentUser = ProjStuf.UserType.StandAlone Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
            si.DisplayText = "Screening recorded at school #" : si.TableName = "Screenings" : si.ColumnName = "School_No"
            si.Comparators = "{^&|~"
            si.Translate = True
            Me.Add(si)
        End If
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Screening notice sent (date)" : si.TableName = "ImmunNotice" : si.ColumnName = "Notice_Date"
        si.Comparators = ":=<>-^&|~" 'Possibly useful to match NULL (no date to match)
        ' The screening notice entry accepts only ImmunNotice rows whose Immunizations value
        ' starts with '*'.
        si.AdditionalClause = "(Left([Table].Immunizations, 1) = '*' And [MainClause])"
        si.Translate = False
        Me.Add(si)

        'Visit
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "Visit".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Visit date" : si.TableName = "Visit_Log" : si.ColumnName = "Visit_Date"
        si.Comparators = "-=:<>^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Time in and Time out use simpleTime with the same comparator string as Visit date, with
        ' Translate False.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.simpleTime
        si.DisplayText = "Time in" : si.TableName = "Visit_Log" : si.ColumnName = "Time_In"
        si.Comparators = "-=:<>^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.simpleTime
        si.DisplayText = "Time out" : si.TableName = "Visit_Log" : si.ColumnName = "Time_Out"
        si.Comparators = "-=:<>^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 3 * 4
        si.DisplayText = "Visit type" : si.TableName = "Visit_Log" : si.ColumnName = "Visit_Type"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1 * 3
        si.DisplayText = "Seen by" : si.TableName = "Visit_Log" : si.ColumnName = "Admitted_By"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 16
        si.DisplayText = "Released to" : si.TableName = "Visit_Log" : si.ColumnName = "ReleaseTo"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 3 * 4
        si.DisplayText = "Visit result" : si.TableName = "Visit_Log" : si.ColumnName = "VisitResult"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 255
        si.DisplayText = "Short description" : si.TableName = "Visit_Log" : si.ColumnName = "ShortDescrip"
        si.Comparators = ":=[%^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        ' Medication given and Procedure performed come from Visit_Meds and Visit_Procs. The
        ' medication and procedure sections below read MedGeneral and Procedures instead.
        si.DisplayText = "Medication given" : si.TableName = "Visit_Meds" : si.ColumnName = "Med_Key"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        si.DisplayText = "Procedure performed" : si.TableName = "Visit_Procs" : si.ColumnName = "Proc_No"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        si.DisplayText = "On-Going" : si.TableName = "Visit_Log" : si.ColumnName = "On_Going"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' The two long visit text fields are timeBit with DataLength 8000, not charData as the
        ' Students Notes entry is, and they carry the comparator string {%:^&|~.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 8000 'varchar(8000)
        si.DisplayText = "Student's explanation" : si.TableName = "Visit_Log" : si.ColumnName = "Student_Explanation"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 8000 'varchar(8000)
        si.DisplayText = "Nurse's observation" : si.TableName = "Visit_Log" : si.ColumnName = "Notes"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 8000
        ' Interventions is read from Visit_Meds, not Visit_Log, with the same timeBit and 8000
        ' length as the visit text fields.
        si.DisplayText = "Interventions" : si.TableName = "Visit_Meds" : si.ColumnName = "Interventions"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' The two temperature entries read MoreData2 and MoreData from Visit_Special as
        ' longInteger with DataLength 1. By their labels, the initial reading is in MoreData2 and
        ' the repeat reading is in MoreData.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.longInteger : si.DataLength = 1
        si.DisplayText = "Temperature initial" : si.TableName = "Visit_Special" : si.ColumnName = "MoreData2"
        si.Comparators = "=<>-:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.longInteger : si.DataLength = 1
        si.DisplayText = "Temperature repeat" : si.TableName = "Visit_Special" : si.ColumnName = "MoreData"
        si.Comparators = "=<>-:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 2 * 8
        si.DisplayText = "Contacted" : si.TableName = "Visit_Log" : si.ColumnName = "Contacted"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 2 * 16 'varchar32
        si.DisplayText = "Referred by" : si.TableName = "Visit_Log" : si.ColumnName = "SentFrom"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Assessment type reads Visit_Type from Visit_Special, a different table from the Visit
        ' type entry's Visit_Log column of the same name. This one is Translate True; the
        ' Visit_Log one is not.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 2 * 8 'nchar(16)
        si.DisplayText = "Assessment type" : si.TableName = "Visit_Special" : si.ColumnName = "Visit_Type"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Has document(s)" : si.TableName = "ExtDocuments" : si.ColumnName = "Student_Key"
        si.Comparators = "=^&|"
        ' The clause ties a document to one visit by requiring Seq_No divided by 100 to equal
        ' VL.Visit_No, so a Seq_No of 1200 matches visit 12. It names the alias VL directly rather
        ' than using a placeholder, so it relies on the query containing an alias VL with a
        ' Visit_No column.
        si.AdditionalClause = "([Table].Document_Type = 'Visit Docus' And (([Table].Seq_No / 100) = VL.Visit_No) And Not [MainClause])"
        si.Translate = False
        Me.Add(si)
        If ProjStuf.allSchls.Count > 1 OrElse ProjStuf.CurrentUser = ProjStuf.UserType.NotDefined OrElse ProjStuf.CurrentUser = ProjStuf.UserType.StandAlone Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
            si.DisplayText = "Visit recorded at school #" : si.TableName = "Visit_Log" : si.ColumnName = "School_No"
            si.Comparators = "{^&|~"
            si.Translate = True
            Me.Add(si)
        End If
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Visit notice sent (date)" : si.TableName = "ImmunNotice" : si.ColumnName = "Notice_Date"
        si.Comparators = ":=<>-^&|~" 'Possibly useful to match NULL (no date to match)
        ' The tag is built as '[' + visit number + '-' + revision number + ']', so visit 12 at
        ' revision 3 must match '[12-3]' exactly. The Left(...) = '[' test checks the first
        ' character of that same tag.
        si.AdditionalClause = "(Left([Table].Immunizations, 1) = '[' And [Table].Immunizations = '[' + CONVERT(varchar(3), VL.Visit_No) + '-' + CONVERT(varchar(1), VL.Revision_No) + ']' And [MainClause])"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 8000
        ' Administrative tasks points at Visit_Log.Student_Explanation with the same type, length
        ' and comparators as Student's explanation; only the label differs.
        si.DisplayText = "Administrative tasks" : si.TableName = "Visit_Log" : si.ColumnName = "Student_Explanation"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.longInteger : si.DataLength = 1
        ' Revision_No is the same column the visit notice tag places after the dash.
        si.DisplayText = "Revision number" : si.TableName = "Visit_Log" : si.ColumnName = "Revision_No"
        si.Comparators = "=<>-:^&|~"
        si.Translate = False
        Me.Add(si)

        'Medication
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "Medication".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        ' Medication reads Med_Key from MedGeneral, the same column name that Medication given
        ' reads from Visit_Meds.
        si.DisplayText = "Medication" : si.TableName = "MedGeneral" : si.ColumnName = "Med_Key"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 24
        si.DisplayText = "Med strength" : si.TableName = "MedGeneral" : si.ColumnName = "Strength"
        si.Comparators = ":=[%^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Instructions allows 2047 characters. The medication text entries use :=[%^&|~, apart
        ' from Dosage, which lists the same symbols starting with =.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 2047
        si.DisplayText = "Med instructions" : si.TableName = "MedGeneral" : si.ColumnName = "Instructions"
        si.Comparators = ":=[%^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Physician's signature is in file" : si.TableName = "MedGeneral" : si.ColumnName = "Phys_Sig"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Parent's signature is in file" : si.TableName = "MedGeneral" : si.ColumnName = "Parent_Sig"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Student may take home med" : si.TableName = "MedGeneral" : si.ColumnName = "Student_Take_Home"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        ' The two SHARS entries read SHARS_Reimb from different tables, MedGeneral here and
        ' Procedures later. Their labels differ only in the parenthesised suffix.
        si.DisplayText = "SHARS reimbursable (meds)" : si.TableName = "MedGeneral" : si.ColumnName = "SHARS_Reimb"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 24
        si.DisplayText = "Dosage" : si.TableName = "MedDoses" : si.ColumnName = "Dosage"
        si.Comparators = "=:[%^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.simpleTime
        ' Dosage time and Procedure time are the only simpleTime entries with Translate True; Time
        ' in and Time out leave it False.
        si.DisplayText = "Dosage time" : si.TableName = "MedDoses" : si.ColumnName = "Time_of_Day"
        si.Comparators = ":=<>-^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Dosage started" : si.TableName = "MedDoses" : si.ColumnName = "StartDate"
        si.Comparators = "-=:<>^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Dosage stopped" : si.TableName = "MedDoses" : si.ColumnName = "EndDate"
        si.Comparators = "-=:<>^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 2 * 8
        si.DisplayText = "Dosage frequency" : si.TableName = "MedDoses" : si.ColumnName = "Frequency"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Route allows 3 * 8, that is 24 characters, against 16 for Dosage frequency.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 3 * 8
        si.DisplayText = "Route of med administration" : si.TableName = "MedDoses" : si.ColumnName = "Route"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)

        'Procedure
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "Procedure".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        ' Procedure reads Proc_No from Procedures, the same column name that Procedure performed
        ' reads from Visit_Procs.
        si.DisplayText = "Procedure" : si.TableName = "Procedures" : si.ColumnName = "Proc_No"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 8000
        si.DisplayText = "Procedure instructions" : si.TableName = "Procedures" : si.ColumnName = "Notes"
        si.Comparators = ":=[%^&|~"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        ' The procedure signature entries read columns named Med_OrdersOnFile and
        ' Parent_PermOnFile but reuse the medication section's labels, so two entries in the list
        ' share each of those labels.
        si.DisplayText = "Physician's signature is in file" : si.TableName = "Procedures" : si.ColumnName = "Med_OrdersOnFile"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Parent's signature is in file" : si.TableName = "Procedures" : si.ColumnName = "Parent_PermOnFile"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "SHARS reimbursable (procedures)" : si.TableName = "Procedures" : si.ColumnName = "SHARS_Reimb"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.simpleTime
        si.DisplayText = "Procedure time" : si.TableName = "Procedures" : si.ColumnName = "Time_of_Day"
        si.Comparators = ":=<>-^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Procedure start date" : si.TableName = "Procedures" : si.ColumnName = "FromDate"
        si.Comparators = "-=:<>^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Procedure stop date" : si.TableName = "Procedures" : si.ColumnName = "ToDate"
        si.Comparators = "-=:<>^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 2 * 8
        si.DisplayText = "Procedure frequency" : si.TableName = "Procedures" : si.ColumnName = "Frequency"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 2 * 8
        si.DisplayText = "Self-care ability" : si.TableName = "Procedures" : si.ColumnName = "SelfCare"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)

        'Alerts/Allergies/Health History
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "Alerts/Allergies/Health History".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 100
        ' Alert type adds '=' to the usual list comparators, as the Alert entry does, while
        ' Allergy keeps {%:^&|~.
        si.DisplayText = "Alert type" : si.TableName = "AlertGeneral" : si.ColumnName = "Alert_Type"
        si.Comparators = "{=%:^&|~"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 100
        ' Alert and Allergy both read AlertAllergy. Their clauses restrict rows by Alert_Type to
        ' 'Alert' or 'Allergy', and they also differ in DataLength (100 against 16) and in whether
        ' '=' is offered.
        si.DisplayText = "Alert" : si.TableName = "AlertGeneral" : si.ColumnName = "AlertAllergy"
        si.AdditionalClause = "([Table].Alert_Type = 'Alert' And [MainClause])"
        si.Comparators = "{=%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charList : si.DataLength = 2 * 8
        si.DisplayText = "Allergy" : si.TableName = "AlertGeneral" : si.ColumnName = "AlertAllergy"
        si.AdditionalClause = "([Table].Alert_Type = 'Allergy' And [MainClause])"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        ' Confidential and the two Notes entries read AlertNotes, while alert type, alert text and
        ' the start and end dates read AlertGeneral.
        si.DisplayText = "Confidential?" : si.TableName = "AlertNotes" : si.ColumnName = "Confidential"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Start date" : si.TableName = "AlertGeneral" : si.ColumnName = "StartDate"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "End date" : si.TableName = "AlertGeneral" : si.ColumnName = "EndDate"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 254
        ' This Notes entry sets no AdditionalClause, whereas the Comments entry in the Students
        ' section limits the same AlertNotes.Notes column to Comment rows.
        si.DisplayText = "Notes" : si.TableName = "AlertNotes" : si.ColumnName = "Notes"
        si.Comparators = ":{[%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Notes date" : si.TableName = "AlertNotes" : si.ColumnName = "DateOfEntry"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)

        'Teacher
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "Teacher".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        si.DisplayText = "Teacher" : si.TableName = "Teachers" : si.ColumnName = "Teacher_Key"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        si.DisplayText = "Teacher's grade" : si.TableName = "Teachers" : si.ColumnName = "Grade"
        si.Comparators = "{%:^&|~"
        si.Translate = True
        Me.Add(si)
        ' Same school test as the other three school entries; this is the last of them, so it
        ' shifts only the Building entry and the Contact and IHP sections.
        If ProjStuf.allSchls.Count > 1 OrElse ProjStuf.CurrentUser = ProjStuf.UserType.NotDefined OrElse ProjStuf.CurrentUser = ProjStuf.UserType.StandAlone Then
            si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
            si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
            si.DisplayText = "School number" : si.TableName = "Teachers" : si.ColumnName = "School_No"
            si.Comparators = "{^&|~"
            si.Translate = True
            Me.Add(si)
        End If
        ' The entry's Index is fixed when it is created, before the label is looked up, so the
        ' order of these two steps does not affect numbering.
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        str_Temp = clsListParams.Value("Global", "TchrBldgText").Trim
        ' A blank or whitespace-only TchrBldgText falls back to the label Building, so unlike the
        ' custom student fields this entry is added in every configuration.
        If str_Temp.Length = 0 Then str_Temp = "Building"
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 40
        si.DisplayText = str_Temp : si.TableName = "Teachers" : si.ColumnName = "Building"
        si.Comparators = ":{[%[^&|~"
        si.Translate = False
        Me.Add(si)

        'Contact
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "Contact".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        ' Contact type is the one timeBit entry with no DataLength assigned, and it is Translate
        ' False.
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit
        si.DisplayText = "Contact type" : si.TableName = "Contact_Keys" : si.ColumnName = "Contact_Type"
        si.Comparators = "{%:^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 60
        ' Contact last name allows 60 characters against 40 for the student entry. Contact first
        ' name lacks the colon that the student first name offers.
        si.DisplayText = "Last name" : si.TableName = "Contacts" : si.ColumnName = "Last_Name"
        si.Comparators = "=<>-%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 16
        si.DisplayText = "First name" : si.TableName = "Contacts" : si.ColumnName = "First_Name"
        si.Comparators = "=<>-%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Lives with?" : si.TableName = "Contacts" : si.ColumnName = "LivesWith"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 20
        si.DisplayText = "City" : si.TableName = "Contacts" : si.ColumnName = "City"
        si.Comparators = "=%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 2
        ' This State code reads Contacts.State as 2-character text and is added unconditionally,
        ' unlike the Schools.State entry in the Students section, which depends on the state list.
        si.DisplayText = "State code" : si.TableName = "Contacts" : si.ColumnName = "State"
        si.Comparators = "=%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 11
        ' Zip code adds the < > - symbols that City and the contact State code lack.
        si.DisplayText = "Zip code" : si.TableName = "Contacts" : si.ColumnName = "Zip"
        si.Comparators = "=<>-%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 80
        si.DisplayText = "E-mail address" : si.TableName = "Contacts" : si.ColumnName = "Email"
        si.Comparators = ":=<>-%[^&|~"
        si.Translate = False
        Me.Add(si)
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 4096
        si.DisplayText = "Contact notes" : si.TableName = "Contacts" : si.ColumnName = "Notes"
        si.Comparators = ":=%[^&|~"
        si.Translate = False
        Me.Add(si)

        'IHP
        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.HEADER : si.Level = 0 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.none
        si.DisplayText = "IHP".PadRight(120, " ")
        si.TableName = "" : si.ColumnName = "" : si.Comparators = ""
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1
        ' IHP type reads IHP_No with timeBit, DataLength 1 and Translate True, the same
        ' combination as the other keyed entries.
        si.DisplayText = "IHP type" : si.TableName = "IHPs" : si.ColumnName = "IHP_No"
        si.Comparators = "{:^&|~"
        si.Translate = True
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 64
        si.DisplayText = "IHP name" : si.TableName = "IHPs" : si.ColumnName = "IHP_Name"
        si.Comparators = ":=[%^&|~"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "Start date" : si.TableName = "IHPs" : si.ColumnName = "FromDate"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.shortDate
        si.DisplayText = "End date" : si.TableName = "IHPs" : si.ColumnName = "ToDate"
        si.Comparators = ":=<>-^&|~"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.timeBit : si.DataLength = 1 * 3
        ' Created by is timeBit with length 3, like Screened by, Seen by and Imm. notice sent by,
        ' but it is the one of these four with Translate True.
        si.DisplayText = "Created by" : si.TableName = "IHPs" : si.ColumnName = "Created_By"
        si.Comparators = "{%:^&|~"
        si.Translate = True
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.yesNo
        si.DisplayText = "Med orders on file" : si.TableName = "IHPs" : si.ColumnName = "Med_OrdersOnFile"
        si.Comparators = "=^&|"
        si.Translate = False
        Me.Add(si)

        si = New DorvaLor.sqlItem(startIndex + MyBase.Count)
        si.Type = DorvaLor.sqlItem.sqlItemType.SQL : si.Level = 1 : si.DataType = DorvaLor.sqlItem.sqlItemDataType.charData : si.DataLength = 8000
        si.DisplayText = "Notes/instructions" : si.TableName = "IHPs" : si.ColumnName = "Notes"
        si.Comparators = ":=[%^&|~"
        si.Translate = False
        Me.Add(si)

    End Sub

    ''' <summary>
    ''' Produces a new flat list with one item per entry, in collection order, each carrying that
    ''' entry's Index and display text. Headers stay in the list as rows rather than being dropped.
    ''' </summary>
    Public Function BuildDispList(rptType As Integer) As NAV4_DBAcc.dispSimpleList
        Dim dsl As New NAV4_DBAcc.dispSimpleList()
        Dim ds As NAV4_DBAcc.dispSimpleItem, str_DispText As String

        For Each si As DorvaLor.sqlItem In Me
            str_DispText = si.DisplayText
            ' Indentation is six spaces per level. A Level 1 entry such as Last name becomes six
            ' spaces followed by Last name, while a Level 0 header keeps its text, already padded
            ' to 120 characters by the constructor.
            If si.Level > 0 Then str_DispText = Space(6 * si.Level) & str_DispText
            ' The display item carries the entry's Index, so a row can be related back to its
            ' criteria entry through that number.
            ds = New NAV4_DBAcc.dispSimpleItem(si.Index, str_DispText)
            ' Only entries above Level 0 are enabled, which leaves the ten section headers visible
            ' but disabled.
            ds.IsEnabled = si.Level > 0
            dsl.Add(ds)
        Next si
        Return dsl
    End Function

    ''' <summary>
    ''' Groups the entries into a two-level WPF tree: each Level 0 entry becomes a top-level node,
    ''' and the Level 1 entries after it become its children. A header node is added to the control
    ''' only when the next header arrives or the loop ends, so it arrives with all its children and
    ''' after EndInit.
    ''' </summary>
    Public Sub BuildTreeView(ByRef tv_Cntrl As TreeView)
        ' currItem holds the header node still being filled. firstLevel records that no header has
        ' been seen yet, so the first header has no earlier node to close.
        Dim currItem As TreeViewItem = Nothing, firstLevel As Boolean = True
        Dim tvi As TreeViewItem
        Dim str_DispText As String
        ' Clearing first makes a repeated call rebuild the tree rather than append a second copy
        ' of every section.
        tv_Cntrl.Items.Clear()
        For Each si As DorvaLor.sqlItem In Me
            str_DispText = si.DisplayText
            If si.Level = 0 Then 'Header
                ' A new header closes the previous one: EndInit ends the batch initialisation
                ' started by its BeginInit, and the finished node is then attached to the tree.
                If firstLevel = False Then
                    currItem.EndInit()
                    tv_Cntrl.Items.Add(currItem)
                Else
                    firstLevel = False
                End If
                ' The header node starts collapsed, takes the project's colour-scheme brush as
                ' background and border brush as text colour, and keeps the entry's Index in Tag.
                currItem = New TreeViewItem()
                currItem.BeginInit()
                currItem.Header = str_DispText
                currItem.Background = ProjStuf.brush_ColorScheme
                currItem.Foreground = ProjStuf.brush_Border
                currItem.IsExpanded = False
                currItem.Tag = si.Index
            ElseIf si.Level = 1 Then
                tvi = New TreeViewItem()
                tvi.BeginInit()
                tvi.Header = str_DispText
                tvi.Foreground = ProjStuf.brush_Border
                tvi.IsExpanded = False
                tvi.Tag = si.Index
                tvi.EndInit()
                currItem.Items.Add(tvi)
            End If
        Next si
        ' The last header is never followed by another, so it is closed and attached here. This
        ' also needs at least one header in the collection; otherwise currItem is still Nothing at
        ' this point.
        currItem.EndInit()
        tv_Cntrl.Items.Add(currItem)
    End Sub

End Class
