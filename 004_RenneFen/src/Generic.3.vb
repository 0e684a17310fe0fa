' Shared helpers for the nurse application. Care-plan documents are stored in ExtDocuments under
' the fixed Student_Key 99900000 with Document_Type 'CarePlan', and three functions look them up,
' list them or find their highest sequence number. Other functions map list enums to list names
' and summarise a visit's medicines. Others find a SQL Express data folder, compare parent
' addresses, parse medication frequencies into weekday masks and fill user-initial pickers. Every
' query goes through DB_Access.Run_SQL_Select with NA_Globals.DBType and closes its reader in a
' Finally block. Option Compare Text makes every "=" and Select Case on strings here
' case-insensitive, but not .Contains, .StartsWith or List lookups.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB
Imports ProjStuf

Partial Module Generic

    ''' <summary>
    ''' Returns a new, empty ExtDocument rather than Nothing when no row matches or the query fails,
    ''' so callers must test its fields to know whether a document was found.
    ''' </summary>
    Public Function GetCarePlanEDoc(ByVal schlNo As Integer, ByVal sDescrip As String) As NAV4_DBAcc.ExtDocument

        Dim sSQL As String
        Dim retVal As New NAV4_DBAcc.ExtDocument
        Dim rsData As SqlDataReader = Nothing
        Dim shrtDescrip As String

        ' The trimmed description is passed through Double_Quotes before it is placed inside the
        ' single-quoted SQL literal below.
        shrtDescrip = Double_Quotes(sDescrip.Trim)
        ' Only school numbers 1 to 999 add a prefix, e.g. schlNo 12 with "Asthma" looks up "12 -
        ' Asthma". A schlNo of 0 or 1000 looks up the bare description.
        If schlNo > 0 AndAlso schlNo < 1000 Then
            shrtDescrip = schlNo.ToString & " - " & shrtDescrip
        End If
        sSQL = "Select * From ExtDocuments (Nolock)"
        sSQL &= " Where Student_Key = 99900000"
        sSQL &= " And Document_Type = 'CarePlan'"
        sSQL &= " And ShortDescription = '" & shrtDescrip & "'"

        Try
            rsData = DB_Access.Run_SQL_Select(NA_Globals.DBType, sSQL, CommandType.Text)
            If rsData.HasRows Then
                ' Only the first matching row is used; any further rows with the same description
                ' are ignored.
                If Not rsData.Read() Then Exit Try
                ' Columns are read by ordinal 0 to 9, so this depends on the column order that
                ' "Select *" returns from ExtDocuments.
                retVal.Student_Key = CatchNullI(rsData, 0)
                retVal.Document_Type = CatchNullC(rsData, 1)
                retVal.Seq_No = CatchNullS(rsData, 2)
                retVal.ShortDescription = CatchNullC(rsData, 3)
                retVal.LongDescription = CatchNullC(rsData, 4)
                retVal.FileName = CatchNullC(rsData, 5)
                retVal.FileExtension = CatchNullC(rsData, 6)
                retVal.SaveDate = CatchNullD(rsData, 7)
                retVal.LastChangeDate = CatchNullD(rsData, 8)
                retVal.BlobData = CatchNullY(rsData, 9)

            End If


        Catch ex As Exception
            ' Failures are only logged, and only when uiTrace is set; the caller still gets the
            ' empty document.
            If uiTrace Then
                Logit.LogMulti("Generic.GetMeds4Vst: Error - " & ex.Message)
            End If

        Finally
            ' Runs on every path, including when the select threw before rsData was assigned, in
            ' which case it is passed Nothing.
            DB_Access.CloseDataReader(rsData)

        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Max returns a single row, so the loop reads at most once. The result is 0 when the query
    ''' fails or yields a negative value.
    ''' </summary>
    Public Function GetCarePlanHighestSeqNo() As Short

        Dim sSQL As String
        Dim retVal As Short = 0
        Dim rsData As SqlDataReader = Nothing

        sSQL = "Select Max(Seq_No) as num From ExtDocuments (Nolock)"
        sSQL &= " Where Student_Key = 99900000"
        sSQL &= " And Document_Type = 'CarePlan'"

        Try
            rsData = DB_Access.Run_SQL_Select(NA_Globals.DBType, sSQL, CommandType.Text)
            If rsData.HasRows Then
                Do While rsData.Read
                    retVal = drShrt(rsData, "Num")
                    ' A negative maximum is replaced by 0, e.g. -3 becomes 0, while 7 is returned
                    ' as 7.
                    If retVal >= 0 Then Exit Do
                    retVal = 0
                    Exit Do
                Loop
            End If


        Catch ex As Exception
            If uiTrace Then
                Logit.LogMulti("Generic.GetMeds4Vst: Error - " & ex.Message)
            End If

        Finally
            DB_Access.CloseDataReader(rsData)

        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Returns the stored short descriptions sorted by SQL, trimmed, with duplicates kept. An empty
    ''' collection means no care plans were found or the query failed.
    ''' </summary>
    Public Function GetCarePlanList() As Collection(Of String)

        Dim sSQL As String
        Dim retVal As New Collection(Of String)
        Dim rsData As SqlDataReader = Nothing
        Dim CPDescrip As String

        sSQL = "Select ShortDescription From ExtDocuments (Nolock)"
        sSQL &= " Where Student_Key = 99900000"
        sSQL &= " And Document_Type = 'CarePlan'"
        sSQL &= " Order By ShortDescription"

        Try
            rsData = DB_Access.Run_SQL_Select(NA_Globals.DBType, sSQL, CommandType.Text)
            If rsData.HasRows Then
                Do While rsData.Read
                    ' The "" default given to drStr is what is trimmed and added for that row.
                    CPDescrip = drStr(rsData, "ShortDescription", "").Trim
                    retVal.Add(CPDescrip)
                Loop
            End If


        Catch ex As Exception
            If uiTrace Then
                Logit.LogMulti("Generic.GetMeds4Vst: Error - " & ex.Message)
            End If

        Finally
            DB_Access.CloseDataReader(rsData)

        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Translates a SelectLists value into the list name string. Several names differ from the enum
    ''' member, e.g. Catheter_Size gives "DB_Level", Cath_Size gives "Catheter_Size" and Screener
    ''' gives "Ketone_Urine", so this table must be read rather than inferred from names.
    ''' </summary>
    Public Function GetListName(ByVal indx As Integer) As String

        Dim sList As String = ""

        Select Case indx
            Case SelectLists.Allergies
                sList = "Allergies"
            Case SelectLists.CallReason
                sList = "Intervention"
            Case SelectLists.Objective_Assess
                sList = "Obj_Assess"
            Case SelectLists.CustomList2
                sList = "Custom_List2"
            Case SelectLists.CustomList
                sList = "Custom_List"
            Case SelectLists.DetailedTypes
                sList = "Med_Measure"
            Case SelectLists.Frequencies
                sList = "Med_Frequency"
            Case SelectLists.DetailedQty
                sList = "Med_Duration"
            Case SelectLists.ReleaseTo
                sList = "Release_To"
            Case SelectLists.PrivacyBreach
                sList = "Privacy_ToWhom"
            Case SelectLists.PrivacyReason
                sList = "Privacy_Reason"
            Case SelectLists.Exemptions
                sList = "Exemptions"
            Case SelectLists.VisitTypes
                sList = "Visit_Types"
            Case SelectLists.Catheter_Size
                sList = "DB_Level"
            Case SelectLists.Eye_Chart
                sList = "Eye_Chart"
            Case SelectLists.SBHC_Release
                sList = "Med_Release"
            Case SelectLists.SchedMedMissed
                sList = "SchedMedMissed"
            Case SelectLists.Screenings
                sList = "Screenings"
            Case SelectLists.Vision_Acuity
                sList = "Vision_Acuity"
            Case SelectLists.Complaints
                sList = "Complaints"
            Case SelectLists.CustomList3
                sList = "Custom2_List"
            Case SelectLists.OxTher_Calibrate
                sList = "OxTher_Callist"
            Case SelectLists.Cath_Size
                sList = "Catheter_Size"
            Case SelectLists.Cath_Types
                sList = "Cath_Type"
            Case SelectLists.Feedings
                sList = "Feeding_Method"
            Case SelectLists.Flush_Types
                sList = "Flush_Type"
            Case SelectLists.Treatments
                sList = "Care_Type"
            Case SelectLists.Ostomy_Types
                sList = "Ostomy_Type"
            Case SelectLists.Med_Delivery
                sList = "Delivery_Type"
            Case SelectLists.Oxygen_Types
                sList = "Oxygen_Type"
            Case SelectLists.NAProc_Locs
                sList = "Proc_Locs"
            Case SelectLists.NAProc_Position
                sList = "Proc_Position"
            Case SelectLists.Suction_Types
                sList = "Suction_Type"
            Case SelectLists.NAProc_SupLocs
                sList = "Proc_Sup_Locs"
            Case SelectLists.Trach_Types
                sList = "Trach_Type"
            Case SelectLists.Tube_Types
                sList = "Tube_Type"
            Case SelectLists.User_Position
                sList = "User_Position"
            Case SelectLists.Visit_Contacted
                sList = "Visit_Contacted"
            Case SelectLists.Med_Brought_By
                sList = "Med_Brought_By"
            Case SelectLists.Pain_Scale
                sList = "Pain_Scale"
            Case SelectLists.Proc_CuffSize
                sList = "Proc_CuffSize"
            Case SelectLists.Proc_Bp_Sites
                sList = "Proc_BPSite"
            Case SelectLists.AdminTasks
                sList = "AdminTasks"
            Case SelectLists.ScrnRefOutc
                sList = "ScrnRefOutc"
            Case SelectLists.Hygiene_Supps
                sList = "Hygiene_Supplies"
            Case SelectLists.Visit_Results
                sList = "Visit_Results"
            Case SelectLists.MedDispensed
                sList = "MedDisp"
            Case SelectLists.Custom3_List
                sList = "Custom3_List"
            Case SelectLists.DrugReasons
                sList = "DrugReason"
            Case SelectLists.DrugResult
                sList = "DrugResult"
            Case SelectLists.Alert_Type
                sList = "Alert_Type"
            Case SelectLists.Temp_Taken
                sList = "TempTaken"
            Case SelectLists.ToDo_List
                sList = "To_Do_Types"
            Case SelectLists.Med_Route
                sList = "Med_Route"
            Case SelectLists.Observe_Dentition
                sList = "Observe_Dental"
            Case SelectLists.UrineColor
                sList = "UrineColor"
            Case SelectLists.UrineClarity
                sList = "UrineClarity"
            Case SelectLists.BM_Type
                sList = "BowelColor"
            Case SelectLists.BM_Other
                sList = "BowelOther"
            Case SelectLists.BM_Volume
                sList = "BowelVolume"
            Case SelectLists.Referred_By
                sList = "Referred_By"
            Case SelectLists.SignsSymptoms
                sList = "SignsSymptoms"
            Case SelectLists.BPSupLevel
                sList = "AutoScrnDev"
            Case SelectLists.Screener
                sList = "Ketone_Urine"
            Case SelectLists.Ketone_Blood
                sList = "Ketone_Blood"
            Case SelectLists.BGProcSupInt
                sList = "BGProc_Intervs"
            Case SelectLists.Preferences
                sList = "Preferences"
            ' Any unmapped value yields "???" instead of an empty string or an exception.
            Case Else
                sList = "???"
        End Select

        Return sList

    End Function

    ''' <summary>
    ''' Builds a summary such as "Med given (ASP, IBU)" from the distinct, sorted medicine codes
    ''' recorded for a student, or returns "" when none are found or the query fails.
    ''' </summary>
    Public Function GetMeds4Vst(ByVal StudKey As Integer, ByVal VstNo As Short, ByVal RevNo As Short) As String

        Dim retVal As String = ""
        Dim MedCd As String
        Dim sSQL As String
        Dim rsData As SqlDataReader = Nothing

        sSQL = "Select Distinct Med_Code From Visit_Meds as vm (Nolock)"
        sSQL = sSQL & " Left Join MedsList as ml (Nolock)"
        sSQL = sSQL & " On vm.Med_Key = ml.Med_Key"
        sSQL = sSQL & " Where Student_Key = " & StudKey.ToString
        ' A VstNo of 0 or less leaves the visit unfiltered and covers all of the student's visits.
        ' In that case RevNo is ignored even when it is 0 or more.
        If VstNo > 0 Then
            sSQL = sSQL & " And Visit_No = " & VstNo.ToString
            ' A negative RevNo keeps every revision of the chosen visit.
            If RevNo >= 0 Then
                sSQL = sSQL & " And Revision_No = " & RevNo.ToString
            End If
        End If
        sSQL = sSQL & " Order By Med_Code"

        Try
            rsData = DB_Access.Run_SQL_Select(NA_Globals.DBType, sSQL, CommandType.Text)
            If rsData.HasRows Then
                Do While rsData.Read
                    ' Because of the left join, a Visit_Meds row with no MedsList match has no
                    ' code, and it is skipped by the length test below.
                    MedCd = drStr(rsData, "Med_Code", "").Trim
                    If MedCd.Length > 0 Then
                        ' The first non-blank code opens the "Med given (" prefix; each later code
                        ' is preceded by ", ".
                        If retVal.Length = 0 Then
                            retVal = "Med given ("
                        Else
                            retVal = retVal & ", "
                        End If
                        retVal = retVal & MedCd
                    End If
                Loop

                ' The closing parenthesis is added only if at least one code was written, so a
                ' student whose meds all lack codes still gets "".
                If retVal.Length > 0 Then
                    retVal = retVal & ")"
                End If

            End If


        Catch ex As Exception
            If uiTrace Then
                Logit.LogMulti("Generic.GetMeds4Vst: Error - " & ex.Message)
            End If

        Finally
            DB_Access.CloseDataReader(rsData)

        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Searches the local machine registry for SQL Server instances whose Setup key reports an
    ''' Express edition. It returns the "&lt;SQLDataRoot&gt;\Data\" folder of the first one that
    ''' holds the database file, or "" if none does.
    ''' </summary>
    Public Function GetSQLDataLocation(ByVal dbName As String) As String

        Dim retVal As String = ""
        Dim KeyNames() As String
        Dim instName As String
        Dim edition As String
        Dim fldrPath As String

        Dim key As RegistryKey = Registry.LocalMachine
        Dim subKey As RegistryKey = key.OpenSubKey("Software\\Microsoft\\Microsoft SQL Server\\", False)
        Dim instKey As RegistryKey
        Dim setupKey As RegistryKey = Nothing

        If subKey Is Nothing Then Return ""
        KeyNames = subKey.GetSubKeyNames()
        If KeyNames.Length = 0 Then
            subKey.Close()
            Return ""
        End If

        For idx As Integer = 0 To KeyNames.GetUpperBound(0)
            instName = KeyNames(idx)
            ' StartsWith is a case-sensitive .NET comparison and is not affected by Option Compare
            ' Text.
            If instName.StartsWith("MSSQL.") Then
                instKey = subKey.OpenSubKey(instName, False)
                If instKey IsNot Nothing Then instKey.Close()
                ' The previous instance's Setup key is closed before the next is opened, so at
                ' most one is held; the last one is closed after the loop.
                If setupKey IsNot Nothing Then setupKey.Close()
                setupKey = subKey.OpenSubKey(instName & "\\Setup\\", False)
                If setupKey Is Nothing Then Continue For
                edition = setupKey.GetValue("Edition", "").ToString
                ' String.Contains is case-sensitive, so the edition text must contain "Express"
                ' exactly.
                If edition.Contains("Express") Then
                    fldrPath = setupKey.GetValue("SQLDataRoot").ToString
                    If fldrPath.Length > 0 Then
                        If Directory.Exists(fldrPath) Then
                            ' Example: a SQLDataRoot of "C:\SQL\MSSQL" becomes
                            ' "C:\SQL\MSSQL\Data", and if that folder exists,
                            ' "C:\SQL\MSSQL\Data\".
                            If Not fldrPath.EndsWith("\") Then fldrPath = fldrPath & "\"
                            fldrPath = fldrPath & "Data"
                            If Directory.Exists(fldrPath) Then
                                fldrPath = fldrPath & "\"
                                ' Appends ".mdf" only when missing, so "NurseDB" and "NurseDB.MDF"
                                ' both test a single .mdf file. The appended name carries over to
                                ' later instances without being doubled.
                                If Not dbName.ToLower.EndsWith(".mdf") Then dbName = dbName & ".mdf"
                                If File.Exists(fldrPath & dbName) Then
                                    ' The folder with its trailing backslash is returned, not the
                                    ' full file path.
                                    retVal = fldrPath
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

        If setupKey IsNot Nothing Then setupKey.Close()
        subKey.Close()

        Return retVal

    End Function

    ''' <summary>
    ''' Returns the distinct, non-blank school state codes in sorted order, or an empty collection
    ''' when the query fails and the handler does not rethrow.
    ''' </summary>
    Public Function GetStateList() As Collection(Of String)

        Dim sSQL As String
        Dim rsList As SqlDataReader = Nothing
        Dim retList As Collection(Of String)
        Dim thisOne As String

        retList = New Collection(Of String)

        Try
            sSQL = "Select Distinct State From Schools Order by State"

            rsList = DB_Access.Run_SQL_Select(NA_Globals.DBType, sSQL)
            If rsList.HasRows Then
                Do While rsList.Read
                    thisOne = CatchNullC(rsList, 0).Trim
                    If thisOne.Length > 0 Then
                        retList.Add(thisOne)
                    End If
                Loop
            End If

        Catch ex As Exception
            ' The error goes to errhdlr with the Retry action. The module-level rethrow flag it
            ' returns decides whether the exception propagates.
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Retry, 235420, "State codes not Fetched!", ex, "No remedy is available.", "Generic:GetStateList")
            If rethrow Then
                ' A bare Throw rethrows the original exception with its stack trace; the Finally
                ' block still closes the reader.
                Throw
            End If

        Finally
            DB_Access.CloseDataReader(rsList)

        End Try

        Return retList
    End Function

    ''' <summary>
    ''' True only when both a "Mother" and a "Father" contact exist and the mother's non-blank
    ''' address fields match the father's. Contact_Type is matched case-insensitively because of
    ''' Option Compare Text.
    ''' </summary>
    Public Function Is_Same_Addr(ByRef cntx As ContLinks) As Boolean

        Dim retVal As Boolean
        Dim MContLnk As ContLink = Nothing
        Dim FContLnk As ContLink = Nothing
        Dim bothFound As Integer

        ' bothFound is used as bit flags: 1 means a mother was seen and 2 means a father was seen,
        ' so 3 means both.
        bothFound = 0
        For Idx As Integer = 0 To cntx.Count - 1
            Select Case cntx(Idx).Contact_Type
                Case "Mother"
                    MContLnk = cntx(Idx)
                    ' Adds 1 only while the mother bit is clear. A later "Mother" entry still
                    ' replaces MContLnk if it comes before any father.
                    If (bothFound Mod 2) = 0 Then bothFound = bothFound + 1

                Case "Father"
                    FContLnk = cntx(Idx)
                    ' Adds 2 only while the father bit is clear, i.e. while bothFound is 0 or 1.
                    ' Example: Mother then Father gives 1 and then 3, which ends the loop.
                    If bothFound < 2 Then bothFound = bothFound + 2

            End Select
            If bothFound = 3 Then Exit For
        Next

        ' If either parent is missing, retVal keeps its default False.
        If bothFound = 3 Then
            retVal = True
            ' Each field is compared only when the mother's value is non-blank. The comparison
            ' ignores case but not surrounding spaces, so "Main St " differs from "Main St". A
            ' blank mother field never causes a mismatch, whatever the father has.
            If MContLnk.ContactData.Address1.Trim.Length > 0 AndAlso
                      String.Compare(MContLnk.ContactData.Address1, FContLnk.ContactData.Address1, True) <> 0 Then
                retVal = False

            ElseIf MContLnk.ContactData.Address2.Trim.Length > 0 AndAlso
                      String.Compare(MContLnk.ContactData.Address2, FContLnk.ContactData.Address2, True) <> 0 Then
                retVal = False

            ElseIf MContLnk.ContactData.City.Trim.Length > 0 AndAlso
                      String.Compare(MContLnk.ContactData.City, FContLnk.ContactData.City, True) <> 0 Then
                retVal = False

            ElseIf MContLnk.ContactData.State.Trim.Length > 0 AndAlso
                      String.Compare(MContLnk.ContactData.State, FContLnk.ContactData.State, True) <> 0 Then
                retVal = False

            ElseIf MContLnk.ContactData.Zip.Trim.Length > 0 AndAlso
                      String.Compare(MContLnk.ContactData.Zip, FContLnk.ContactData.Zip, True) <> 0 Then
                retVal = False

            ElseIf MContLnk.ContactData.Email.Trim.Length > 0 AndAlso
                      String.Compare(MContLnk.ContactData.Email, FContLnk.ContactData.Email, True) <> 0 Then
                retVal = False

            ElseIf MContLnk.ContactData.Address1.Trim.Length = 0 AndAlso
                    MContLnk.ContactData.Address2.Trim.Length = 0 AndAlso
                    MContLnk.ContactData.City.Trim.Length = 0 AndAlso
                    MContLnk.ContactData.Zip.Trim.Length = 0 AndAlso
                    MContLnk.ContactData.Email.Trim.Length = 0 Then
                retVal = False
            End If

        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Scans MedsLst_All for the first entry with this key. The result is True only when that
    ''' entry's Prescription is 2, and False when the key is absent.
    ''' </summary>
    Public Function isProtocolMed(ByVal medKey As Short) As Boolean

        For idx As Integer = 0 To MedsLst_All.Count - 1
            If MedsLst_All(idx).Med_Key = medKey Then
                Return MedsLst_All(idx).Prescription = 2
            End If
        Next idx

        Return False

    End Function

    ''' <summary>
    ''' Convenience overload that discards the normalised text.
    ''' </summary>
    Public Function isStrength_NA(ByVal txt As String) As Boolean
        Dim str As String = ""
        Return isStrength_NA(txt, str)
    End Function

    Public Function isStrength_NA(ByVal txt As String, ByRef revisedTxt As String) As Boolean

        Dim retVal As Boolean = False

        ' Padding with spaces lets " NA " match as a whole word at either end. "5 mg na" matches,
        ' while "NAPROXEN" and "DNA" do not.
        txt = " " & txt.Trim.ToUpper & " "

        ' NA is tested before N/A. When neither matches, revisedTxt keeps the caller's value.
        If txt.Contains(" NA ") Then
            retVal = True
            revisedTxt = "NA"
        ElseIf txt.Contains(" N/A ") Then
            retVal = True
            revisedTxt = "N/A"
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Returns an 8-character mask. Positions 0-6 hold the digit for Sunday through Saturday, or a
    ''' space when the day is excluded. Position 7 is "D" for every day, "X" for an empty frequency,
    ''' "P" for PRN, or a space.
    ''' </summary>
    Public Function MedDays(ByVal freq As String) As String

        Dim retVal As String = "0123456D"
        Dim addons As String
        Dim spcIdx As Integer

        freq = freq.Trim.ToUpper
        If freq.Length = 0 Then Return "0123456X"

        If freq = "DAILY" Then Return "0123456D"

        ' Frequencies starting with any other letter, such as "Q4H" or "BID", keep the all-days
        ' mask and only the PRN check applies.
        If "MTWFS".Contains(freq.Substring(0, 1)) Then
            Select Case freq.Length
                ' Single letters map to one day, so "T" means Tuesday and "S" means Saturday.
                ' Thursday and Sunday have no one-letter form here.
                Case 1
                    If freq = "M" Then
                        Return " 1      "
                    ElseIf freq = "T" Then
                        Return "  2     "
                    ElseIf freq = "W" Then
                        Return "   3    "
                    ElseIf freq = "F" Then
                        Return "     5  "
                    ElseIf freq = "S" Then
                        Return "      6 "
                    Else
                        Return "0123456D"
                    End If

                ' Two-letter codes that are not listed, e.g. "MW", fall back to the all-days mask.
                Case 2
                    If freq = "MO" Then
                        Return " 1      "
                    ElseIf freq = "TU" Then
                        Return "  2     "
                    ElseIf freq = "WE" Then
                        Return "   3    "
                    ElseIf freq = "TH" Then
                        Return "    4   "
                    ElseIf freq = "FR" Then
                        Return "     5  "
                    ElseIf freq = "SA" Then
                        Return "      6 "
                    ElseIf freq = "SU" Then
                        Return "0       "
                    Else
                        Return "0123456D"
                    End If

            End Select

            ' Without a hyphen, longer text such as "MONDAY" keeps the all-days mask.
            If freq.Contains("-") Then

                ' Only the text before the first space is parsed, and hyphens are added at both
                ' ends so each day token can be matched as "-X-".
                addons = freq & " "
                spcIdx = addons.IndexOf(" "c)
                addons = addons.Substring(0, spcIdx)
                addons = "-" & addons & "-"

                ' Each unlisted day is blanked, and "D" is cleared as soon as any day is missing.
                ' Only the tokens SU, M, T/TU, W, TH, F and S/SA are recognised, so "MO-WE" blanks
                ' every day. Example: "M-W-F PRN" becomes " 1 3 5  ".
                If Not addons.Contains("-SU-") Then retVal = retVal.Replace("0", " ").Replace("D", " ")

                If Not addons.Contains("-M-") Then retVal = retVal.Replace("1", " ").Replace("D", " ")
                If Not (addons.Contains("-T-") OrElse addons.Contains("-TU-")) Then retVal = retVal.Replace("2", " ").Replace("D", " ")
                If Not addons.Contains("-W-") Then retVal = retVal.Replace("3", " ").Replace("D", " ")
                If Not addons.Contains("-TH-") Then retVal = retVal.Replace("4", " ").Replace("D", " ")
                If Not addons.Contains("-F-") Then retVal = retVal.Replace("5", " ").Replace("D", " ")
                If Not (addons.Contains("-S-") OrElse addons.Contains("-SA-")) Then retVal = retVal.Replace("6", " ").Replace("D", " ")
            End If
        End If

        ' PRN anywhere replaces the last character, e.g. " 1 3 5  " becomes " 1 3 5 P" and "Q4H
        ' PRN" becomes "0123456P". "DAILY" and the one- or two-letter codes have already returned
        ' and never get "P".
        If freq.Contains("PRN") Then retVal = retVal.Substring(0, 7) & "P"

        Return retVal

    End Function

    ''' <summary>
    ''' Counts screenings whose type and measure match and whose date is exactly scrnDat.
    ''' DateTime.Compare includes the time of day, so differing times do not count.
    ''' </summary>
    Public Function NumScreensOnDay(ByRef scrns As Screenings, ByVal scrnTyp As String,
                                ByVal scrnMeas As String, ByVal scrnDat As Date) As Integer

        Dim retVal As Integer = 0
        Dim scrnMode As String

        scrnTyp = scrnTyp.Trim.ToUpper
        ' A blank type or a blank measure (after removing "+") counts nothing.
        If scrnTyp.Length = 0 Then Return 0

        ' Plus signs are removed from both sides, so a measure given as "Pass+" counts stored
        ' "PASS" entries and the reverse. The stored type is upper-cased but not trimmed.
        scrnMeas = scrnMeas.Replace("+", "").Trim.ToUpper
        If scrnMeas.Length = 0 Then Return 0

        For idx As Integer = 0 To scrns.Count - 1
            If scrns(idx).Screening_Type.ToUpper = scrnTyp AndAlso
                DateTime.Compare(scrns(idx).Screening_Date, scrnDat) = 0 Then
                scrnMode = scrns(idx).Screening_Measure.Replace("+", "").Trim.ToUpper
                If scrnMeas = scrnMode Then retVal = retVal + 1
            End If
        Next idx

        Return retVal

    End Function

    ''' <summary>
    ''' Overload that hides users whose name starts with ".".
    ''' </summary>
    Public Sub Load_NurseInits(ByVal cntrl As System.Windows.Controls.ComboBox, ByVal UsrLst As NA_Users,
                               ByVal showName As Boolean, ByVal showSYS As Boolean)

        Load_NurseInits(cntrl, UsrLst, showName, showSYS, True)

    End Sub

    ''' <summary>
    ''' Clears and refills the combo box with one entry per distinct initials-and-school pair. Each
    ''' entry's text is unique regardless of case, and the school number is passed along with the
    ''' text.
    ''' </summary>
    Public Sub Load_NurseInits(ByVal cntrl As System.Windows.Controls.ComboBox, ByVal UsrLst As NA_Users,
                               ByVal showName As Boolean, ByVal showSYS As Boolean, ByVal hideSome As Boolean)

        Dim preLst As List(Of String) = New List(Of String)
        Dim postLst As List(Of String) = New List(Of String)
        Dim userINIT As String
        Dim thisOne As String
        Dim schlNo As Integer

        cntrl.Items.Clear()

        For idx As Integer = 0 To UsrLst.Count - 1
            userINIT = UsrLst(idx).Initials
            If Not showSYS Then
                ' Because of Option Compare Text, "sys" is also excluded when showSYS is False.
                If userINIT = "SYS" OrElse userINIT = "***" Then Continue For
            End If
            If hideSome Then
                If UsrLst(idx).User_Name.StartsWith(".", StringComparison.InvariantCultureIgnoreCase) Then Continue For
            End If

            schlNo = UsrLst(idx).School_No
            thisOne = userINIT & "|" & schlNo.ToString
            ' Keyed as "INIT|school", so the same initials at two schools pass here, but the text
            ' check below can still drop the second. Example: "AB" at schools 1 and 2 with
            ' showName False adds only "AB" with school 1.
            If Not preLst.Contains(thisOne) Then
                preLst.Add(thisOne)
                thisOne = userINIT
                If showName Then
                    thisOne = thisOne & " - " & UsrLst(idx).User_Name
                End If
                ' List.Contains compares case-sensitively, so both the stored and looked-up texts
                ' are upper-cased to make this check case-insensitive. The item itself keeps its
                ' original case.
                If Not postLst.Contains(thisOne.ToUpper) Then
                    postLst.Add(thisOne.ToUpper)
                    CntrlHelpers.Add_cbo_Item(cntrl, thisOne, schlNo)
                End If
            End If

        Next idx

    End Sub

    ''' <summary>
    ''' Overload for a dispSimpleList that hides users whose name starts with ".".
    ''' </summary>
    Public Sub Load_NurseInits(ByVal col As dispSimpleList, ByVal UsrLst As NA_Users,
                               ByVal showName As Boolean, ByVal showSYS As Boolean)

        Load_NurseInits(col, UsrLst, showName, showSYS, True)

    End Sub


    ''' <summary>
    ''' Same filtering and de-duplication as the combo-box version, but fills a dispSimpleList with
    ''' dispSimpleItem(schlNo, text) entries after clearing it.
    ''' </summary>
    Public Sub Load_NurseInits(ByVal col As dispSimpleList, ByVal UsrLst As NA_Users,
                               ByVal showName As Boolean, ByVal showSYS As Boolean, ByVal hideSome As Boolean)

        Dim preLst As List(Of String) = New List(Of String)
        Dim postLst As List(Of String) = New List(Of String)
        Dim userINIT As String
        Dim thisOne As String
        Dim schlNo As Integer

        col.Clear()

        For idx As Integer = 0 To UsrLst.Count - 1
            userINIT = UsrLst(idx).Initials
            If Not showSYS Then
                If userINIT = "SYS" OrElse userINIT = "***" Then Continue For
            End If
            If hideSome Then
                If UsrLst(idx).User_Name.StartsWith(".", StringComparison.InvariantCultureIgnoreCase) Then Continue For
            End If

            schlNo = UsrLst(idx).School_No
            thisOne = userINIT & "|" & schlNo.ToString
            If Not preLst.Contains(thisOne) Then
                preLst.Add(thisOne)

                thisOne = userINIT
                If showName Then
                    thisOne = thisOne & " - " & UsrLst(idx).User_Name
                End If
                If Not postLst.Contains(thisOne.ToUpper) Then
                    postLst.Add(thisOne.ToUpper)
                    col.Add(New dispSimpleItem(schlNo, thisOne))
                End If
            End If

        Next idx

    End Sub

End Module
