' Builds the catalogue of editable settings, each a clsListParam holding an INI section, a key, a
' display name, a value type and either a numeric range or a list of allowed choices, and offers
' lookups and control-filling helpers over it. The constructor adds the fixed entries in a set
' order. For administrators it then adds one Server/Local entry per key of the Data_Source
' section, placing each with InsertByAlpha. DisplayList shows the display names of one RefNo
' group, GetIndex and GetKeyName turn a section plus display name back into a position or a key,
' and cboFill loads a ComboBox from the entry at a position. The shared Value property reads and
' writes a setting, briefly changing the shared DB_Access.School_No, and Option Compare Text makes
' every string =, < and Select Case here ignore case.
Option Compare Text
Option Explicit On

Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor
Imports System.Collections.ObjectModel
Imports System.Windows.Controls

''' <summary>
''' Positions are plain List indexes, so an index from GetIndex stays valid for cboFill and
''' Me(index) only until the list changes. In the entries built here each RefNo goes with exactly
''' one section: 100 Global, 101 Abnormal_Screen, 102 Backup, 103 ProtocolMeds, 104 Data_Source, 105
''' Backup_SQL, 106 E-mail, 107 HearingHzLevel. Filtering by RefNo in DisplayList therefore has the
''' same effect as filtering by section.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> Friend Class clsListParams : Inherits List(Of clsListParam)

    ''' <summary>
    ''' Default constructor - define all the parameters
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        '   clear all existing items
        Me.Clear()

        '   define individual items, add to collection
        Dim rtn As String
        ' Each block starts from a fresh clsListParam, so no settings carry over from the entry
        ' before it. The variable itm is only reused as a name.
        Dim itm As New clsListParam
        With itm
            .RefNo = 101
            .Section_Name = "Abnormal_Screen"
            .Key_Name = "Hearing"
            .Readable_Name = "Hearing"
            ' DataType decides which value fields an entry uses. Range entries set NumRangeLow and
            ' NumRangeHigh, List entries fill ListItems, and the constructor sets neither for Text
            ' and Date entries.
            .DataType = "Range"
            .Description = "Number of hearing tests failed (1-5) to qualify as abnormal"
            .NumRangeLow = 1
            .NumRangeHigh = 5
        End With
        ' Entries are appended in the order written here. That order is the one DisplayList shows
        ' and the one whose positions GetIndex returns, apart from the Data_Source entries that
        ' InsertByAlpha places later.
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 101
            .Section_Name = "Abnormal_Screen"
            .Key_Name = "Height"
            .Readable_Name = "Height (%-ile)"
            .DataType = "Range"
            .Description = "Percent range (1-25) in which a height is considered abnormal"
            .NumRangeLow = 1
            .NumRangeHigh = 25
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 101
            .Section_Name = "Abnormal_Screen"
            .Key_Name = "Vision"
            .Readable_Name = "Vision"
            .DataType = "List"
            .Description = "Acuity level at which vision is considered deficient"
            ' lst starts empty, so the Else branch copies exactly what the loader put into it from
            ' the Vision_Acuity list of the source that INILists.GetSource picks.
            Dim lst As New Collection(Of String)
            Dim idx As Integer
            ' When col_Load_from_INI returns 0, the four built-in acuities are used instead, so
            ' the entry still has choices.
            If Share_Rpts.col_Load_from_INI(INILists.GetSource(GetListName(19)), lst, "Vision_Acuity") = 0 Then
                .ListItems.Add("20/30")
                .ListItems.Add("20/40")
                .ListItems.Add("20/50")
                .ListItems.Add("20/60")
            Else
                ' Items are copied one at a time into the entry's own ListItems rather than
                ' replacing it with lst. The Eye_Chart entry further down handles its list the
                ' other way.
                For idx = 0 To lst.Count - 1
                    .ListItems.Add(lst.Item(idx))
                Next
            End If

        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 101
            .Section_Name = "Abnormal_Screen"
            .Key_Name = "Weight"
            .Readable_Name = "Weight (%-ile)"
            .DataType = "Range"
            .Description = "Percent range (1-25) in which a weight is considered abnormal"
            .NumRangeLow = 1
            .NumRangeHigh = 25
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            ' The Backup entries here and the Backup_SQL entries further down share the same keys
            ' and display names: Frequency, LastBackUp, RetentionNumber, OffsetDays and ProcessAt.
            ' Only the section tells them apart, which is why GetIndex and GetKeyName match on
            ' both. UseServerSched exists only under Backup.
            .RefNo = 102
            .Section_Name = "Backup"
            .Key_Name = "Frequency"
            .Readable_Name = "Frequency"
            .DataType = "List"
            .Description = "Select how often you want your back-up to be run."
            .ListItems.Add("None")
            .ListItems.Add("Daily")
            .ListItems.Add("Weekly")
            .ListItems.Add("Monthly")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 102
            .Section_Name = "Backup"
            .Key_Name = "LastBackUp"
            .Readable_Name = "Last back-up date"
            .DataType = "Date"
            .Description = "Specify when the last back-up was run (this is automatic, and should not be required)."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 102
            .Section_Name = "Backup"
            .Key_Name = "RetentionNumber"
            .Readable_Name = "Number to retain"
            .DataType = "Range"
            .Description = "Specify the number of back-up files (0-999) that are to be kept on your system."
            .NumRangeLow = 0
            .NumRangeHigh = 999
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 102
            .Section_Name = "Backup"
            .Key_Name = "OffsetDays"
            .Readable_Name = "Offset days"
            .DataType = "Range"
            .Description = "Specify the number of days from the beginning of the period that the back-up is to be run."
            .NumRangeLow = 0
            .NumRangeHigh = 30
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 102
            .Section_Name = "Backup"
            .Key_Name = "ProcessAt"
            .Readable_Name = "Process Upon..."
            .DataType = "List"
            .Description = "Select when you want your back-up to be run (upon logging on or upon logging off)."
            .ListItems.Add("Logon")
            .ListItems.Add("Logoff")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 102
            .Section_Name = "Backup"
            .Key_Name = "UseServerSched"
            .Readable_Name = "Use server schedule?"
            .DataType = "List"
            .Description = "Will you be using the back-up schedule determined by your administrator?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            ' Five entries, ListItem_0 to ListItem_4, share this section and the same eleven
            ' choices, ten frequencies plus N/A. The key counts from 0 while the display name
            ' counts from 1. So ListItem_0 shows as "Hearing Hz level (1)", and
            ' GetKeyName("HearingHzLevel", "Hearing Hz level (3)") returns ListItem_2.
            .RefNo = 107
            .Section_Name = "HearingHzLevel"
            .Key_Name = "ListItem_0"
            .Readable_Name = "Hearing Hz level (1)"
            .DataType = "List"
            .Description = "Select the Hz level for a hearing screening."
            .ListItems.Add("500 Hz")
            .ListItems.Add("1000 Hz")
            .ListItems.Add("2000 Hz")
            .ListItems.Add("3000 Hz")
            .ListItems.Add("4000 Hz")
            .ListItems.Add("5000 Hz")
            .ListItems.Add("6000 Hz")
            .ListItems.Add("7000 Hz")
            .ListItems.Add("8000 Hz")
            .ListItems.Add("9000 Hz")
            .ListItems.Add("N/A")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 107
            .Section_Name = "HearingHzLevel"
            .Key_Name = "ListItem_1"
            .Readable_Name = "Hearing Hz level (2)"
            .DataType = "List"
            .Description = "Select the Hz level for a hearing screening."
            .ListItems.Add("500 Hz")
            .ListItems.Add("1000 Hz")
            .ListItems.Add("2000 Hz")
            .ListItems.Add("3000 Hz")
            .ListItems.Add("4000 Hz")
            .ListItems.Add("5000 Hz")
            .ListItems.Add("6000 Hz")
            .ListItems.Add("7000 Hz")
            .ListItems.Add("8000 Hz")
            .ListItems.Add("9000 Hz")
            .ListItems.Add("N/A")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 107
            .Section_Name = "HearingHzLevel"
            .Key_Name = "ListItem_2"
            .Readable_Name = "Hearing Hz level (3)"
            .DataType = "List"
            .Description = "Select the Hz level for a hearing screening."
            .ListItems.Add("500 Hz")
            .ListItems.Add("1000 Hz")
            .ListItems.Add("2000 Hz")
            .ListItems.Add("3000 Hz")
            .ListItems.Add("4000 Hz")
            .ListItems.Add("5000 Hz")
            .ListItems.Add("6000 Hz")
            .ListItems.Add("7000 Hz")
            .ListItems.Add("8000 Hz")
            .ListItems.Add("9000 Hz")
            .ListItems.Add("N/A")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 107
            .Section_Name = "HearingHzLevel"
            .Key_Name = "ListItem_3"
            .Readable_Name = "Hearing Hz level (4)"
            .DataType = "List"
            .Description = "Select the Hz level for a hearing screening."
            .ListItems.Add("500 Hz")
            .ListItems.Add("1000 Hz")
            .ListItems.Add("2000 Hz")
            .ListItems.Add("3000 Hz")
            .ListItems.Add("4000 Hz")
            .ListItems.Add("5000 Hz")
            .ListItems.Add("6000 Hz")
            .ListItems.Add("7000 Hz")
            .ListItems.Add("8000 Hz")
            .ListItems.Add("9000 Hz")
            .ListItems.Add("N/A")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 107
            .Section_Name = "HearingHzLevel"
            .Key_Name = "ListItem_4"
            .Readable_Name = "Hearing Hz level (5)"
            .DataType = "List"
            .Description = "Select the Hz level for a hearing screening."
            .ListItems.Add("500 Hz")
            .ListItems.Add("1000 Hz")
            .ListItems.Add("2000 Hz")
            .ListItems.Add("3000 Hz")
            .ListItems.Add("4000 Hz")
            .ListItems.Add("5000 Hz")
            .ListItems.Add("6000 Hz")
            .ListItems.Add("7000 Hz")
            .ListItems.Add("8000 Hz")
            .ListItems.Add("9000 Hz")
            .ListItems.Add("N/A")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 106
            .Section_Name = "E-mail"
            .Key_Name = "Srvr_IP"
            .Readable_Name = "Mail server IP Address"
            .DataType = "Text"
            .Description = "IP Address of your Mail server"
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            ' All four E-mail entries are RefNo 106. The login ID and password are plain Text
            ' entries with no range or list.
            .RefNo = 106
            .Section_Name = "E-mail"
            .Key_Name = "Srvr_LoginID"
            .Readable_Name = "Mail server login ID"
            .DataType = "Text"
            .Description = "Login ID used for server authentication"
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 106
            .Section_Name = "E-mail"
            .Key_Name = "Srvr_LoginPswd"
            .Readable_Name = "Mail server login password"
            .DataType = "Text"
            .Description = "Password used for server authentication"
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 106
            .Section_Name = "E-mail"
            .Key_Name = "SMTP_Port"
            .Readable_Name = "Mail server's SMTP Port"
            .DataType = "Range"
            .Description = "Port used to send and receive e-mail"
            ' 1 to 65535 covers every nonzero TCP port number.
            .NumRangeLow = 1
            .NumRangeHigh = 65535
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 105
            .Section_Name = "Backup_SQL"
            .Key_Name = "Frequency"
            .Readable_Name = "Frequency"
            .DataType = "List"
            .Description = "Select how often you want your back-up to be run."
            .ListItems.Add("None")
            .ListItems.Add("Daily")
            .ListItems.Add("Weekly")
            .ListItems.Add("Monthly")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 105
            .Section_Name = "Backup_SQL"
            .Key_Name = "LastBackUp"
            .Readable_Name = "Last back-up date"
            .DataType = "Date"
            .Description = "Specify when the last back-up was run (this is automatic, and should not be required)."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 105
            .Section_Name = "Backup_SQL"
            .Key_Name = "RetentionNumber"
            .Readable_Name = "Number to retain"
            .DataType = "Range"
            .Description = "Specify the number of back-up files (0-999) that are to be kept on your system."
            .NumRangeLow = 0
            .NumRangeHigh = 999
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 105
            .Section_Name = "Backup_SQL"
            .Key_Name = "OffsetDays"
            .Readable_Name = "Offset days"
            .DataType = "Range"
            .Description = "Specify the number of days from the beginning of the period that the back-up is to be run."
            .NumRangeLow = 0
            .NumRangeHigh = 30
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 105
            .Section_Name = "Backup_SQL"
            .Key_Name = "ProcessAt"
            .Readable_Name = "Process Upon..."
            .DataType = "List"
            .Description = "Select when you want your back-up to be run (upon logging on or upon logging off)."
            .ListItems.Add("Logon")
            .ListItems.Add("Logoff")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            ' Global (RefNo 100) holds most of the entries. Its yes/no questions are List entries
            ' whose choices are "Yes" then "No", and cboFill adds them in that order.
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "AllowAddStudent"
            .Readable_Name = "Allow adding new students?"
            .DataType = "List"
            .Description = "Indicates whether the nurse can add new student records."
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "AllowDeleteStudent"
            .Readable_Name = "Allow deleting existing students?"
            .DataType = "List"
            .Description = "Indicates whether the nurse can delete student records."
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "AllowRecordsDelete"
            .Readable_Name = "Allow completely removing student records from the database?"
            .DataType = "List"
            .Description = "Indicates whether the nurse can completely remove all of a student's records."
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "BMI_Footnote"
            .Readable_Name = "BMI (elevated) footnote text"
            .DataType = "Text"
            .Description = "Specify the footnote text that will appear when an elevated BMI is reported."
        End With
        Me.Add(itm)

        '   RepRange - BMI  should not be included

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "BMI_Range"
            .Readable_Name = "BMI Range (for report)"
            .DataType = "List"
            .Description = "Select which range of BMI percentiles will be displayed on the report."
            ' The thirteen BMI_Range choices are five summary bands, then seven consecutive bands,
            ' then a catch-all. Several strings contain an en dash and a typographic apostrophe,
            ' so the same text retyped with a plain hyphen or apostrophe is a different string.
            .ListItems.Add("Less than 5th %-ile")
            .ListItems.Add("5th – 84th %-iles")
            .ListItems.Add("85th – 94th %-iles")
            .ListItems.Add("85th %-ile and higher")
            .ListItems.Add("95th %-ile and higher")
            .ListItems.Add("0 – 5th %-iles")
            .ListItems.Add("5+ – 10th %-iles")
            .ListItems.Add("10+ – 25th %-iles")
            .ListItems.Add("25+ – 75th %-iles")
            .ListItems.Add("75+ – 90th %-iles")
            .ListItems.Add("90+ – 95th %-iles")
            .ListItems.Add("95+ %-iles")
            .ListItems.Add("All BMI’s")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Custom_Date"
            .Readable_Name = "Custom date (1st)"
            .DataType = "Text"
            .Description = "Specify the name of the first custom date field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Custom_Date2"
            .Readable_Name = "Custom date (2nd)"
            .DataType = "Text"
            .Description = "Specify the name of the second custom date field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            ' Display names do not follow key order here. Custom2 shows as "Custom list (1st)" and
            ' Custom as "Custom list (2nd)", so GetKeyName("Global", "Custom list (1st)") returns
            ' "Custom2".
            .Key_Name = "Custom2"
            .Readable_Name = "Custom list (1st)"
            .DataType = "Text"
            .Description = "Specify the name of this second custom list field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Custom"
            .Readable_Name = "Custom list (2nd)"
            .DataType = "Text"
            .Description = "Specify the name of this first custom list field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Custom2_List"
            .Readable_Name = "Custom list (3rd)"
            .DataType = "Text"
            .Description = "Specify the name of this third custom list field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Custom4"
            .Readable_Name = "Custom list (4th)"
            .DataType = "Text"
            .Description = "Specify the name of this fourth custom list field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "CustomYN_1"
            .Readable_Name = "Custom yes/no (1st)"
            .DataType = "Text"
            .Description = "Specify the name of this first custom yes/no field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "CustomYN_2"
            .Readable_Name = "Custom yes/no (2nd)"
            .DataType = "Text"
            .Description = "Specify the name of this second custom yes/no field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "CustomYN_3"
            .Readable_Name = "Custom yes/no (3rd)"
            .DataType = "Text"
            .Description = "Specify the name of this third custom yes/no field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "CustomYN_4"
            .Readable_Name = "Custom yes/no (4th)"
            .DataType = "Text"
            .Description = "Specify the name of this fourth custom yes/no field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "ShowMenuOnly"
            .Readable_Name = "Display Control Panel without any image?"
            .DataType = "List"
            .Description = "Will the Control Panel be displayed with any associated image?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "StudentPix"
            .Readable_Name = "Display student pictures?"
            .DataType = "List"
            .Description = "Will student pictures be used?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "NurseDesig"
            .Readable_Name = "Health Services Personnel Designation"
            .DataType = "Text"
            .Description = "Indicate how you want to refer to your health services personnel (in report headers)."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "db_Level"
            .Readable_Name = "Hearing decibel level"
            .DataType = "Range"
            .Description = "Specify the decibel level used most frequently in hearing screenings."
            .NumRangeLow = 15
            .NumRangeHigh = 100
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Hearing_Tests"
            .Readable_Name = "Hearing tests"
            .DataType = "List"
            .Description = "Specify the hearing test MHz levels (500/1000/2000/4000/6000)."
            ' The 32 choices are every five-letter pattern of Y and N, each exactly once, grouped
            ' by how many N's they hold. That is one with none, five with one, ten with two, ten
            ' with three, five with four and one with five. The five positions match the five
            ' levels named in the description.
            .ListItems.Add("YYYYY")
            .ListItems.Add("YYYYN")
            .ListItems.Add("YYYNY")
            .ListItems.Add("YYNYY")
            .ListItems.Add("YNYYY")
            .ListItems.Add("NYYYY")
            .ListItems.Add("NNYYY")
            .ListItems.Add("NYNYY")
            .ListItems.Add("NYYNY")
            .ListItems.Add("NYYYN")
            .ListItems.Add("YNNYY")
            .ListItems.Add("YNYNY")
            .ListItems.Add("YNYYN")
            .ListItems.Add("YYNNY")
            .ListItems.Add("YYNYN")
            .ListItems.Add("YYYNN")
            .ListItems.Add("YYNNN")
            .ListItems.Add("YNYNN")
            .ListItems.Add("YNNYN")
            .ListItems.Add("YNNNY")
            .ListItems.Add("NYYNN")
            .ListItems.Add("NYNYN")
            .ListItems.Add("NYNNY")
            .ListItems.Add("NNYYN")
            .ListItems.Add("NNYNY")
            .ListItems.Add("NNNYY")
            .ListItems.Add("NNNNY")
            .ListItems.Add("NNNYN")
            .ListItems.Add("NNYNN")
            .ListItems.Add("NYNNN")
            .ListItems.Add("YNNNN")
            .ListItems.Add("NNNNN")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "MainFormImage"
            .Readable_Name = "Image that appears on the main form"
            .DataType = "Text"
            .Description = "Specify the name of the file that you want displayed on the main form."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "ImmReqsFile"
            .Readable_Name = "Immunization Requirements file"
            .DataType = "Text"
            .Description = "Enter the name of your immunization requirements file (leave blank for state file)."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "ImmConsExmptMos"
            .Readable_Name = "Imms: Months until Conscience exemption expires"
            .DataType = "Range"
            .Description = "Specify the number of months after the Conscience exemtion that it expires."
            .NumRangeLow = 0
            .NumRangeHigh = 180
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "MaxDisplayStuds"
            .Readable_Name = "Max. students displayed"
            .DataType = "Range"
            .Description = "Specify the maximum # of students to display (100-5000) in the Students list."
            .NumRangeLow = 100
            .NumRangeHigh = 5000
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "StudentLimit"
            .Readable_Name = "Max. students retrievable"
            .DataType = "Range"
            .Description = "Specify the maximum # of students(100-5000) viewable on the administrator's control panel."
            .NumRangeLow = 100
            .NumRangeHigh = 5000
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "MaxImmsDoses"
            .Readable_Name = "Max. # of Imms. Doses"
            .DataType = "Range"
            .Description = "Specify the maximum # of doses accepted for any immunization."
            .NumRangeLow = 6
            .NumRangeHigh = 18
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Med_Code_Name"
            .Readable_Name = "Med code field name"
            .DataType = "Text"
            .Description = "Specify the name of the field that contains clinic visit med codes."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Pict_Location"
            .Readable_Name = "Picture Location"
            .DataType = "Text"
            .Description = "Specify the location in which student pictures are stored."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "RptDelete"
            .Readable_Name = "Report retention (days)"
            .DataType = "Range"
            .Description = "Specify the # of days until a report file will be deleted."
            .NumRangeLow = 0
            .NumRangeHigh = 2555
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "StartDate"
            .Readable_Name = "School start date"
            .DataType = "Date"
            .Description = "Specify the date that school starts for the current year."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "AutoUpdScrn"
            .Readable_Name = "Screenings: Auto-complete old upon new entry"
            .DataType = "List"
            .Description = "Do you want old screenings to be marked as complete when a new screening is added?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "ScrnOpenDur"
            .Readable_Name = "Screenings: months until locked"
            .DataType = "Range"
            .Description = "Specify the # of months that a screening record may be edited."
            .NumRangeLow = 1
            .NumRangeHigh = 240
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Set_Refer_Tchr"
            .Readable_Name = "Set referring teacher?"
            .DataType = "List"
            .Description = "Do you want the referring teacher (clinic visits) set automatically?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Shared_Data_Dir"
            .Readable_Name = "Shared data directory"
            .DataType = "Text"
            .Description = "Specify the directory where shared data may be stored."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "ShowClock"
            .Readable_Name = "Show clock on To-Do form?"
            .DataType = "List"
            .Description = "Do you want to display the clock face on the To-Do form?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "ShowMedicaidNo"
            .Readable_Name = "Show Medicaid #?"
            .DataType = "List"
            .Description = "Do you want to display the Medicaid # on the Student Info > General tab?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "ShowSSN"
            .Readable_Name = "Show Social Security #?"
            .DataType = "List"
            .Description = "Do you want to display the SSN on the Student Info > General tab?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "ShowVisBothEyes"
            .Readable_Name = "Show Vision(both eyes) input?"
            .DataType = "List"
            .Description = "Do you want to display the input area for Vision, both eyes, on the Student Info > Screenings > Vision tab?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "TB_Positive"
            .Readable_Name = "TB Positive threshold"
            .DataType = "Range"
            .Description = "Specify the # at which a TB test is considered positive."
            .NumRangeLow = 1
            .NumRangeHigh = 20
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "TchrBldgText"
            .Readable_Name = "Teacher custom field name"
            .DataType = "Text"
            .Description = "Specify the name of the Teacher's custom data field."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "AlarmMinutes"
            .Readable_Name = "Time until alarms display"
            .DataType = "Range"
            .Description = "Specify the # of minutes before the NIC/NOC clock is activated."
            .NumRangeLow = 1
            .NumRangeHigh = 999
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "MilitaryTime"
            .Readable_Name = "Use military time?"
            .DataType = "List"
            .Description = "Do you want to display military time (like 13:45)?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Eye_Chart"
            .Readable_Name = "Vision eye chart"
            .DataType = "List"
            .Description = "Specify the eye chart used most frequently in vision screenings."
            ' This entry replaces ListItems with lst itself instead of copying into it, and it
            ' ignores the loader's return value. Unlike the two Vision_Acuity based entries it has
            ' no built-in fallback. GetSource is passed the plain name "Eye_Chart" here, not a
            ' GetListName result.
            Dim lst As Collection(Of String) = Nothing
            Share_Rpts.col_Load_from_INI(INILists.GetSource("Eye_Chart"), lst, "Eye_Chart")
            .ListItems = lst
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Vision_Acuity"
            .Readable_Name = "Vision screening default"
            .DataType = "List"
            .Description = "Specify the value to be set by default for vision screenings."
            Dim lst As New Collection(Of String)
            Dim idx As Integer
            ' This reads the same INI list as the Abnormal_Screen Vision entry. Its fallback has
            ' six values starting at 20/15, where that entry has four starting at 20/30.
            If Share_Rpts.col_Load_from_INI(INILists.GetSource(GetListName(19)), lst, "Vision_Acuity") = 0 Then
                .ListItems.Add("20/15")
                .ListItems.Add("20/20")
                .ListItems.Add("20/25")
                .ListItems.Add("20/30")
                .ListItems.Add("20/40")
                .ListItems.Add("20/50")
            Else
                For idx = 0 To lst.Count - 1
                    .ListItems.Add(lst.Item(idx))
                Next
            End If
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "VisitResultsHide"
            .Readable_Name = "Visits: Hide Visit Results list?"
            .DataType = "List"
            .Description = "Indicates whether the 'Visit Results' list is displayed on the 'General' tab."
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 100
            .Section_Name = "Global"
            .Key_Name = "Wt_Text"
            .Readable_Name = "Weight screening text"
            .DataType = "Text"
            .Description = "Specify the text you wish to use for highest weight category (CDC='obese')."
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            ' ProtocolMeds (RefNo 103) holds just these two Yes/No entries.
            .RefNo = 103
            .Section_Name = "ProtocolMeds"
            .Key_Name = "ListOnlyIfOK"
            .Readable_Name = "List only if OK?"
            .DataType = "List"
            .Description = "Should Protocol Meds for a student be listed only if authorized?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        itm = New clsListParam
        With itm
            .RefNo = 103
            .Section_Name = "ProtocolMeds"
            .Key_Name = "NeedParentOK"
            .Readable_Name = "Need parent OK?"
            .DataType = "List"
            .Description = "Do all Protocol Meds need parental authorization?"
            .ListItems.Add("Yes")
            .ListItems.Add("No")
        End With
        Me.Add(itm)

        ' Data_Source entries (RefNo 104) are added only if NA_Globals.IsAdministrator is true
        ' when the list is built. Otherwise DisplayList with 104 leaves the ListBox empty and
        ' GetIndex finds nothing in that section. The flag is read once, so a list built earlier
        ' keeps whatever it got then.
        If NA_Globals.IsAdministrator Then
            Dim broughtByIncluded As Boolean = False
            Dim VarGetIni = New Ini_Data
            ' Get_INI loads the Data_Source section for the current NA_Globals.DBType into
            ' VarGetIni. The loop then takes Key_Name from each element it yields.
            VarGetIni.Get_INI(NA_Globals.DBType, "Data_Source")
            For Each varSect In VarGetIni
                ' rtn first holds the raw key and is then reused as the display name, which
                ' differs only for the three keys renamed below.
                rtn = varSect.Key_Name
                ' String.Compare with True ignores case, so "EYE_CHART" is skipped like
                ' "Eye_Chart". db_Level, Eye_Chart and Vision_Acuity already exist above as Global
                ' entries with their own range or list, so skipping them keeps them from also
                ' appearing as Server/Local choices. The three Observe_ keys are skipped too.
                If Not (String.Compare(rtn, "db_Level", True) = 0 OrElse String.Compare(rtn, "Eye_Chart", True) = 0 OrElse String.Compare(rtn, "Vision_Acuity", True) = 0 OrElse
                        String.Compare(rtn, "Observe_Dental", True) = 0 OrElse String.Compare(rtn, "Observe_HeadLice", True) = 0 OrElse String.Compare(rtn, "Observe_Spinal", True) = 0) Then
                    ' This flag records whether Med_Brought_By was seen, so the block after the
                    ' loop adds that key only when the INI section did not list it.
                    broughtByIncluded = broughtByIncluded OrElse String.Compare(rtn, "Med_Brought_By", True) = 0
                    itm = New clsListParam
                    With itm
                        .RefNo = 104
                        .Section_Name = "Data_Source"
                        ' Key_Name keeps the raw INI key before rtn is overwritten, so a renamed
                        ' entry still maps back. For example, GetKeyName("Data_Source", "Nurse's
                        ' Observations") returns "Obj_Assess".
                        .Key_Name = rtn
                        ' Under Option Compare Text these Case labels also match other spellings
                        ' of case, such as "intervention". Any other key is shown unchanged as its
                        ' own display name.
                        Select Case rtn
                            Case "Intervention"
                                rtn = "Interventions"
                            Case "Complaints"
                                rtn = "Student's Explanations"
                            Case "Obj_Assess"
                                rtn = "Nurse's Observations"
                            Case Else
                                '   do nothing
                        End Select
                        .Readable_Name = rtn
                        .DataType = "List"
                        .Description = "Will your nurses get this information from the Server or their Local machine?"
                        .ListItems.Add("Server")
                        .ListItems.Add("Local")
                    End With
                    ' In a list holding only the fixed entries, the first Data_Source entry lands
                    ' at index 10. The Abnormal_Screen entries (0–3) and Backup entries (4–9) sort
                    ' before "Data_Source:", and "HearingHzLevel:Hearing Hz level (1)" at index 10
                    ' is the first that sorts after it. Later ones fall among the Data_Source
                    ' entries already placed, so that block stays in display-name order.
                    InsertByAlpha(itm)
                End If
            Next

            ' This guarantees a Med_Brought_By choice even when the INI section lacks it. Its raw
            ' key doubles as the display name, and it is placed in order like the rest.
            If Not broughtByIncluded Then
                itm = New clsListParam
                With itm
                    .RefNo = 104
                    .Section_Name = "Data_Source"
                    .Key_Name = "Med_Brought_By"
                    .Readable_Name = "Med_Brought_By"
                    .DataType = "List"
                    .Description = "Will your nurses get this information from the Server or their Local machine?"
                    .ListItems.Add("Server")
                    .ListItems.Add("Local")
                End With
                InsertByAlpha(itm)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Return number of entries in list
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Count() As Integer
        ' MyBase.Count is needed here, because calling Count() inside this function would call the
        ' function itself again and never return.
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' Fill a ComboBox based on the index
    ''' </summary>
    ''' <param name="cntrl"></param>
    ''' <param name="index"></param>
    ''' <remarks></remarks>
    Public Sub cboFill(ByRef cntrl As ComboBox, ByVal index As Integer)
        ' The ComboBox is cleared first, so repeated calls replace its items instead of appending.
        ' index must be between 0 and Count() - 1. The -1 that GetIndex returns for no match makes
        ' Me(index) throw after the clear, leaving the box empty.
        cntrl.Items.Clear()
        Dim itm As clsListParam
        Dim idx As Integer
        itm = Me(index)
        With itm
            ' Choices are added through Add_cbo_Item in ListItems order. The constructor gives
            ' Range, Text and Date entries no choices of their own.
            For idx = 0 To .ListItems.Count - 1
                Add_cbo_Item(cntrl, .ListItems(idx))
            Next idx
        End With
        itm = Nothing
    End Sub

    ''' <summary>
    ''' Fill a ListBox based on the RefNo
    ''' </summary>
    ''' <param name="cntrl"></param>
    ''' <param name="refNo"></param>
    ''' <remarks></remarks>
    Public Sub DisplayList(ByRef cntrl As ListBox, ByVal refNo As Integer)
        ' Walks the whole list in order and adds the display name of every entry whose RefNo
        ' matches. If nothing matches, the ListBox is left empty. The names shown are the same
        ' strings GetIndex and GetKeyName match on.
        cntrl.Items.Clear()
        Dim idx As Integer
        For idx = 0 To Count() - 1
            With Me(idx)
                If .RefNo = refNo Then
                    Add_lst_Item(cntrl, .Readable_Name)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Given the Section:Name, return the index into the collection
    ''' </summary>
    ''' <param name="Section"></param>
    ''' <param name="ReadableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIndex(ByVal Section As String, ByVal ReadableName As String) As Integer
        Dim idx As Integer
        Dim rtn As Integer = -1
        For idx = 0 To Count() - 1
            With Me(idx)
                ' Both section and display name must match, because display names repeat across
                ' sections. For example, "Frequency" exists in Backup at index 4 and again in
                ' Backup_SQL. The first match wins, -1 means no match, and Option Compare Text
                ' makes case differences irrelevant.
                If .Section_Name = Section AndAlso .Readable_Name = ReadableName Then
                    rtn = idx
                    Exit For
                End If
            End With
        Next
        Return rtn
    End Function

    ''' <summary>
    ''' Given the Section:Name, return the Key Name
    ''' </summary>
    ''' <param name="Section"></param>
    ''' <param name="ReadableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetKeyName(ByVal Section As String, ByVal ReadableName As String) As String
        Dim idx As Integer
        Dim rtn As String = ""
        For idx = 0 To Count() - 1
            With Me(idx)
                ' This is the same search as GetIndex but returns the stored key, or "" when
                ' nothing matches. For example, ("Global", "Custom list (2nd)") gives "Custom".
                If .Section_Name = Section AndAlso .Readable_Name = ReadableName Then
                    rtn = .Key_Name
                    Exit For
                End If
            End With
        Next
        Return rtn
    End Function

    ''' <summary>
    ''' Insert a new member into the Collection by Alpha order
    ''' </summary>
    ''' <param name="itm"></param>
    ''' <remarks></remarks>
    Private Sub InsertByAlpha(ByRef itm As clsListParam)

        '   force the value to conform to the pattern:
        Dim toCompare As String = itm.Section_Name + ":" + itm.Readable_Name

        '   look for the location that alphabetically precedes the new item
        Dim idx As Integer
        ' Inserts before the first entry whose "Section:Name" sorts after the new one, ignoring
        ' case because of Option Compare Text. The fixed entries are not sorted as a whole, so
        ' placement depends on the first larger entry met from the front, not on a fully ordered
        ' list. If no entry sorts after it, the item is appended.
        For idx = 0 To Count() - 1
            If toCompare < Me(idx).Section_Name + ":" + Me(idx).Readable_Name Then
                Insert(idx, itm)
                Exit Sub
            End If
        Next

        '   not found yet?  Must be at the end of the list
        Add(itm)

    End Sub

    ''' <summary>
    ''' Allow direct get() as if it were a property of the object
    ''' </summary>
    ''' <param name="Section">String - the appropriate INI section</param>
    ''' <param name="Key">String - the key value of the item within that section</param>
    ''' <remarks></remarks>
    Public Shared Property Value(ByVal Section As String, ByVal Key As String) As String
        Get
            ' rtn stays "" if GetSource or Get_from_Lists throws. The error is logged only when
            ' uiTrace is on, so the caller simply receives an empty string.
            Dim rtn As String = ""
            ' School_No is saved first so the Finally block can restore it whether or not the read
            ' succeeds. Other code using DB_Access sees the original school number again once the
            ' getter returns.
            Dim uiSaveNo As Short = DB_Access.School_No
            Try
                ' The source lookup is keyed by "Section:Key", for example "Global:StartDate".
                Dim iniNo As Short = INILists.GetSource(Section & ":" & Key)
                ' Only when the source number is 1 and numSchools is above 1 is School_No switched
                ' to 999, and only for this read. With one school, or any other source, the
                ' current school number is used. And evaluates both sides, which here just reads
                ' two values.
                If iniNo = 1 And numSchools > 1 Then
                    DB_Access.School_No = 999
                End If
                rtn = DB_Access.Get_from_Lists(iniNo, Section, Key, "")
            Catch ex As Exception
                If uiTrace Then Logit.LogMulti("clsListParams.Value(Get): Error - " & ex.Message)
            Finally
                DB_Access.School_No = uiSaveNo
            End Try
            Return rtn
        End Get
        Set(ByVal inpValue As String)
            ' The setter repeats the getter's steps: save School_No, switch to 999 for source 1
            ' when there are several schools, and restore it in Finally. The Finally block runs
            ' before the rethrown exception leaves the setter.
            Dim uiSaveNo As Short = DB_Access.School_No
            Try
                Dim iniNo As Short = INILists.GetSource(Section & ":" & Key)
                If iniNo = 1 And numSchools > 1 Then
                    DB_Access.School_No = 999
                End If
                DB_Access.Put_to_Lists(iniNo, Section, Key, inpValue, True)
            Catch ex As Exception
                ' Failures are rethrown, so the caller learns that the value was not stored. The
                ' log line appears only when uiTrace is on.
                If uiTrace Then Logit.LogMulti("clsListParams.Value(Set): Error - " & ex.Message)
                Throw
            Finally
                DB_Access.School_No = uiSaveNo
            End Try
        End Set
    End Property

End Class
