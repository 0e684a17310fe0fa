' Loads vaccination requirement rules from an INI-style file into a list of vaccines, where each
' vaccine holds numbered doses and each dose holds numbered requirement records, then answers
' lookups against that list. FromFile must run first: it clears the list, rebuilds the dependency
' lists, folds the three polio codes into one, and parses each requirement field. The Count
' overloads, Get_Index, Get_MainVaccine, Get_Reqs, Get_SubstituteCodes, Has_Reqs and IsRequired
' then search the loaded vaccines by code. Shared helpers turn exemption text and vaccine names
' into numeric codes without touching the list. Option Compare Text makes the Select Case name
' matching in Get_ImmCode case-insensitive.
Option Compare Text

#Region "Imports statements"
Imports Microsoft.Win32
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
#End Region

''' <summary>
''' FromFile sets a Parent reference back to this list on each vaccine it adds. Lookups scan by
''' Immuniz_Code and stop at the first match, so a code loaded twice is reached only through its
''' first entry.
''' </summary>
<ComVisible(False)>
Public Class ImmRex
    Inherits Generic.List(Of ImmVaccine)

    ''' <summary>Exemption kinds as Get_ExemptType numbers them</summary>
    Public Enum ExempTypes
        ''' <remarks>Religious or conscientious: lapses ConsExmptMos months after its date</remarks>
        LongTerm = 8
    End Enum

#Region "Properties and Constructors"
    ''' <summary>
    ''' For each index entry, FromFile starts an inner list headed by that entry's vaccine code. It
    ''' then appends the codes of vaccines whose Required line named that head code. FromFile swaps
    ''' in a new outer list on each load.
    ''' </summary>
    Private lclDependencies As New Generic.List(Of Generic.List(Of Integer))
    ''' <summary>
    ''' Returns the live list, not a copy. A caller that keeps this reference across a later
    ''' FromFile holds the old lists, because FromFile builds a new list rather than clearing this
    ''' one.
    ''' </summary>
    Public ReadOnly Property Dependencies() As Generic.List(Of Generic.List(Of Integer))
        Get
            Return lclDependencies
        End Get
    End Property

    ''' <summary>
    ''' Reads the ImmConsExmptMos setting once per process and caches it in a Static local, using -1
    ''' as the not-yet-read marker. Later calls return the cached number, so a setting changed
    ''' afterwards is not seen. "0" is passed as the default for a missing setting.
    ''' </summary>
    Public Shared Function ConsExmptMos() As Integer
        Static cxm As Integer = -1

        ' If the stored setting is itself -1, the marker never clears and the lookup repeats on
        ' every call.
        If cxm = -1 Then
            cxm = ParseInt(DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "ImmConsExmptMos", "0"), 0)
        End If

        Return cxm
    End Function

#End Region

#Region " Public Functions and Subs "
    ''' <summary>
    ''' Shadows replaces the inherited Count property with this function group. Code holding the
    ''' object as a List(Of ImmVaccine) still reaches the base property, which gives the same
    ''' number.
    ''' </summary>
    Public Shadows Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' Returns the dose count of the first vaccine with exactly this code, with no substitute
    ''' resolution. Returns 0 when no vaccine matches, so an unknown code looks the same as a
    ''' vaccine with no doses.
    ''' </summary>
    Public Shadows Function Count(imm_cod As Short) As Integer
        For x = 0 To Count() - 1
            If Item(x).Immuniz_Code = imm_cod Then
                Return Item(x).Doses.Count
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Returns the requirement count of dose dose_no on a vaccine with this code, or 0 when the
    ''' vaccine or dose is absent. If the first vaccine with that code lacks the dose, later
    ''' vaccines with the same code are still searched.
    ''' </summary>
    Public Shadows Function Count(imm_cod As Short, dose_no As Short) As Integer
        For x = 0 To Count() - 1
            If Item(x).Immuniz_Code = imm_cod Then
                For y = 0 To Item(x).Doses.Count - 1
                    If Item(x).Doses(y).DoseNo = dose_no Then
                        Return Item(x).Doses(y).Reqs.Count
                    End If
                Next
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Returns x, the number of requirement records read. The result is 0 when the file does not
    ''' exist or its Index section has no numeric Num. FN is ByRef but never assigned here.
    ''' </summary>
    Public Function FromFile(ByRef FN As String) As Integer
        Dim x As Integer, y As Integer,
            config_cod As Short, alt_series As Integer,
            cod As Integer, config_cod_txt As String
        Dim vals As String, reqSect As String
        Dim is_polio As Boolean = False

        ' Clearing and the fresh Dependencies list happen even when the file is missing, so a
        ' failed load leaves an empty set rather than the previous rules.
        Clear()
        lclDependencies = New Generic.List(Of Generic.List(Of Integer))

        ' Collects packed pairs of the form named code * 10000 + dependent code from Required
        ' lines. They are decoded into lclDependencies only after every entry is read, because the
        ' list a pair targets may belong to an entry later in the index.
        Dim piDependencies As New Generic.List(Of Integer)

        ' Starts with the three codes that Get_ImmCode gives for OPV, IPV and Polio. One of them
        ' is chosen to stand for polio, and the other two become its substitutes.
        Dim intCnt = New Generic.List(Of Integer)
        x = 0
        Dim immPolio As Short = 1014

        intCnt.Add(1002)
        intCnt.Add(1013)
        intCnt.Add(1014)

        If File.Exists(FN) Then
            ' Acc_DB.Immunz_Load is called before Immunz_All is scanned below.
            Acc_DB.Immunz_Load()
            Dim parts() As String,
                iVaccine As New ImmVaccine,
                iDose As New ImmDose

            ' The first Required entry of Immunz_All that is one of the three polio codes becomes
            ' immPolio; if none is, immPolio stays 1014. Removing it leaves the other two in their
            ' original order. For example, with IPV 1013 required, intCnt becomes {1002, 1014} and
            ' intCnt(0) is 1002.
            For y = 0 To Immunz_All.Count() - 1
                If Immunz_All(y).Required AndAlso intCnt.Contains(Immunz_All(y).Immuniz_Code) Then
                    immPolio = Immunz_All(y).Immuniz_Code
                    Exit For
                End If
            Next
            intCnt.Remove(immPolio)

            vals = Get_INI_Val(FN, "Index", "Num")
            If IsNumeric(vals) Then
                ' Counts read from the file go through Fix(Val(...) Mod 100), so an index Num of
                ' 105 reads only 5 entries. The same cap applies to dose and requirement counts
                ' below.
                For ndx = 1 To CInt(Fix(Val(vals) Mod 100))
                    vals = Get_INI_Val(FN, "Index", "Code" & ndx.ToString())

                    ' For an entry like "1014 - Polio", only the number before the dash is kept as
                    ' the code. The text decides is_polio by an uppercase search for POLIO. An
                    ' entry without a dash keeps its whole text as the number.
                    y = vals.IndexOf("-", StringComparison.InvariantCultureIgnoreCase)
                    config_cod_txt = ""

                    If y > -1 Then
                        is_polio = vals.ToUpper().Contains("POLIO")
                        vals = vals.Substring(0, y).Trim
                    End If

                    If IsNumeric(vals) Then
                        ' Codes are reduced Mod 10000, so 11006 becomes 1006.
                        config_cod = CShort(Fix(Val(vals) Mod 10000))

                        ' A new vaccine is made only when the code differs from the current
                        ' vaccine's stored, possibly remapped, code. Otherwise the entry extends
                        ' the current vaccine.
                        If iVaccine.Immuniz_Code <> config_cod Then
                            iVaccine = New ImmVaccine

                            ' This code mapping is repeated below for Dependencies and alt_series.
                            ' A polio-labelled entry becomes immPolio, any other entry carrying
                            ' one of the three polio codes becomes intCnt(0), and every other code
                            ' is kept. For example, with immPolio 1014, an unlabelled entry 1013
                            ' is stored as 1002.
                            If is_polio Then
                                iVaccine.Immuniz_Code = immPolio
                            Else

                                If intCnt.Contains(config_cod) OrElse config_cod = immPolio Then
                                    iVaccine.Immuniz_Code = CShort(intCnt(0))
                                Else
                                    iVaccine.Immuniz_Code = config_cod
                                End If
                            End If

                            iVaccine.Parent = Me
                            Add(iVaccine)

                            ' A new vaccine gets a fresh dose object, so the DoseNo test in the
                            ' dose loop starts over for it.
                            iDose = New ImmDose
                        End If

                        ' Adds one dependency list per index entry, headed by the mapped code, so
                        ' the head matches the low four digits used for alt_series below.
                        Dependencies.Add(New Generic.List(Of Integer))

                        If is_polio Then
                            Dependencies(Dependencies.Count() - 1).Add(CInt(immPolio))
                        Else

                            If intCnt.Contains(config_cod) OrElse config_cod = immPolio Then
                                Dependencies(Dependencies.Count() - 1).Add(intCnt(0))
                            Else
                                Dependencies(Dependencies.Count() - 1).Add(CInt(config_cod))
                            End If
                        End If

                        config_cod_txt = config_cod.ToString()
                        ' The remaining sections are named by the raw config code, not the mapped
                        ' one. For example, [1013] and [1013_2_1] are read even when the vaccine
                        ' is stored as 1002.
                        vals = Get_INI_Val(FN, config_cod_txt, "Num")
                        If IsNumeric(vals) Then
                            cod = CInt(Fix(Val(vals) Mod 100))

                            vals = Get_INI_Val(FN, config_cod_txt, "Substitute_Code").Trim()

                            ' For a polio entry with any substitute text, that text is replaced by
                            ' the two remaining polio codes joined by a space, such as "1002 1013"
                            ' when immPolio is 1014.
                            If is_polio AndAlso vals.Length > 0 Then
                                vals = ""

                                For nx = 0 To intCnt.Count() - 1
                                    If nx > 0 Then vals += " "
                                    vals += intCnt(nx).ToString()
                                Next

                            ElseIf intCnt.Contains(config_cod) OrElse config_cod = immPolio AndAlso vals.Length > 0 Then
                                ' AndAlso binds tighter than OrElse here. As a result, an entry
                                ' whose code is in intCnt takes intCnt(1) even with empty
                                ' Substitute_Code, while the immPolio code needs non-empty text.
                                vals = intCnt(1).ToString()
                            End If

                            iVaccine.Substitute_Code = vals

                            ' For a polio entry with any AltSeries text, the value points at
                            ' intCnt(0). The other polio-group codes get an empty value, and all
                            ' remaining entries keep the file text.
                            vals = Get_INI_Val(FN, config_cod_txt, "AltSeries").Trim()

                            If is_polio AndAlso vals.Length > 0 Then
                                iVaccine.AltSeries = intCnt(0).ToString()
                            ElseIf intCnt.Contains(config_cod) OrElse config_cod = immPolio Then
                                iVaccine.AltSeries = ""
                            Else
                                iVaccine.AltSeries = vals
                            End If

                            vals = Get_INI_Val(FN, config_cod_txt, "Required")

                            ' Appending "T" makes an empty Required value count as required; any
                            ' value starting with Y, T or 1 is required. For example, "1001" is
                            ' required because its first character is 1, while "No 1001" is not.
                            If "YT1".Contains((vals + "T").Substring(0, 1).ToUpper) Then
                                iVaccine.Is_Required = True
                            Else
                                iVaccine.Is_Required = False
                            End If

                            If vals.Length > 0 Then
                                ' The same Required text also serves as a space-separated list of
                                ' codes this entry depends on. Non-numeric words such as "Y" are
                                ' skipped.
                                parts = vals.Trim().Split(New Char() {" "c})

                                For j = 0 To parts.GetUpperBound(0)
                                    If IsNumeric(parts(j)) Then
                                        If is_polio Then
                                            ' Packs the named code into the upper digits and this
                                            ' entry's mapped code into the lower four. For
                                            ' example, "1001" on entry 1006 gives 1001*10000 +
                                            ' 1006 = 10011006. Repeated pairs are added only once.
                                            alt_series = (ParseInt(parts(j), 9999) * 10000) + immPolio
                                        Else
                                            If intCnt.Contains(config_cod) OrElse config_cod = immPolio Then
                                                alt_series = (ParseInt(parts(j), 9999) * 10000) + intCnt(0)
                                            Else
                                                alt_series = (ParseInt(parts(j), 9999) * 10000) + config_cod
                                            End If
                                        End If

                                        If Not piDependencies.Contains(alt_series) Then piDependencies.Add(alt_series)
                                    End If
                                Next
                            End If

                            ' Creates doses 1 to the section's Num. iDose is reused only when its
                            ' number already equals z, so new doses are appended to the current
                            ' vaccine in order.
                            For z = 1 To cod
                                If iDose.DoseNo <> z Then
                                    iDose = New ImmDose
                                    iDose.DoseNo = CShort(z)
                                    iVaccine.Doses.Add(iDose)
                                End If

                                vals = config_cod.ToString() & "_" & z.ToString()
                                ' The dose section "code_dose" gives the requirement count. Each
                                ' requirement is then read from "code_dose_req", for example
                                ' [1006_2_1].
                                config_cod_txt = Get_INI_Val(FN, vals, "Num")

                                If IsNumeric(config_cod_txt) Then
                                    For reqNo = 1 To CInt(Fix(Val(config_cod_txt) Mod 100))
                                        reqSect = vals & "_" & reqNo.ToString()
                                        Dim req As New ImmReq
                                        ' The record is attached to the dose before its fields are
                                        ' filled, so it is kept even when every field is missing.
                                        iDose.Reqs.Add(req)

                                        With req
                                            .Condition_No = CShort(reqNo)
                                            ' Holds nine placeholder characters, one per
                                            ' constraint group, and SetFlagPosn marks a position
                                            ' with X when the file supplies that group. The
                                            ' positions are: 0 age from, 1 age to, 2 dose from, 3
                                            ' dose to plus the Dose_Back switches, 4 after dose, 5
                                            ' grade from, 6 grade to, 7 dose within, 8 between
                                            ' doses.
                                            .Flags = "........."

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Imm_Type")
                                            If IsNumeric(config_cod_txt) Then
                                                ' Imm_Type is taken Mod 4, so 7 becomes 3. A type 3
                                                ' requirement marks the whole vaccine as a booster.
                                                .Imm_Type = CShort(Fix(Val(config_cod_txt) Mod 4))
                                                If .Imm_Type = 3 Then iVaccine.Is_Booster = True
                                            End If

                                            ' The trailing space makes an empty value safe to cut
                                            ' to one character. Only F or M is stored; anything
                                            ' else leaves Gender untouched.
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Gender").Trim() & " "
                                            config_cod_txt = config_cod_txt.Substring(0, 1).ToUpper()
                                            If "FM".Contains(config_cod_txt) Then .Gender = config_cod_txt

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Born_from")
                                            ' IsDate and CDate follow the current culture, so the
                                            ' same date text can parse differently under other
                                            ' regional settings.
                                            If IsDate(config_cod_txt) Then .Born_from = CDate(config_cod_txt)

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Born_to")
                                            If IsDate(config_cod_txt) Then .Born_to = CDate(config_cod_txt)

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Effective_date")
                                            If IsDate(config_cod_txt) Then .Effective_date = CDate(config_cod_txt)

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Ineffective_date")
                                            If IsDate(config_cod_txt) Then .Ineffective_date = CDate(config_cod_txt)

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Grade_from")
                                            If IsNumeric(config_cod_txt) Then
                                                ' Grades outside -3 to 12 are stored as 13 and leave
                                                ' flag 5 unmarked. For example, "15" gives 13 with
                                                ' the flag left as '.', while "-2" is kept and
                                                ' flagged.
                                                .Grade_from = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                If .Grade_from < -3 Or .Grade_from > 12 Then
                                                    .Grade_from = 13
                                                Else
                                                    .SetFlagPosn(5, "X")
                                                End If
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Grade_to")
                                            If IsNumeric(config_cod_txt) Then
                                                .Grade_to = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                If .Grade_to < -3 Or .Grade_to > 12 Then
                                                    .Grade_to = 13
                                                Else
                                                    .SetFlagPosn(6, "X")
                                                End If
                                            End If

                                            ' Age, dose, after-dose, between and within limits
                                            ' each come as year, month and day parts. Years and
                                            ' months are cut Mod 100 but days are not, and any one
                                            ' part present marks its group's flag.
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Age_from_yr")
                                            If IsNumeric(config_cod_txt) Then
                                                .Age_from_yr = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(0, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Age_from_mo")
                                            If IsNumeric(config_cod_txt) Then
                                                .Age_from_mo = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(0, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Age_from_day")
                                            If IsNumeric(config_cod_txt) Then
                                                .Age_from_day = CShort(Val(config_cod_txt))
                                                .SetFlagPosn(0, "X")
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Age_to_yr")
                                            If IsNumeric(config_cod_txt) Then
                                                .Age_to_yr = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(1, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Age_to_mo")
                                            If IsNumeric(config_cod_txt) Then
                                                .Age_to_mo = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(1, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Age_to_day")
                                            If IsNumeric(config_cod_txt) Then
                                                .Age_to_day = CShort(Val(config_cod_txt))
                                                .SetFlagPosn(1, "X")
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_from_yr")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_from_yr = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(2, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_from_mo")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_from_mo = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(2, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_from_day")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_from_day = CShort(Val(config_cod_txt))
                                                .SetFlagPosn(2, "X")
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_to_yr")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_to_yr = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(3, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_to_mo")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_to_mo = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(3, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_to_day")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_to_day = CShort(Val(config_cod_txt))
                                                .SetFlagPosn(3, "X")
                                            End If


                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_Back_1")
                                            ' Appending "*" makes an empty value false, unlike
                                            ' Required above, which defaults to true. A first
                                            ' character of Y, T or 1 turns the switch on, and both
                                            ' Dose_Back switches share flag 3 with the Dose_to
                                            ' limits.
                                            If "YT1".Contains((config_cod_txt & "*").Substring(0, 1).ToUpper()) Then
                                                .Dose_Back_1 = True
                                                .SetFlagPosn(3, "X")
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_Back_2")
                                            If "YT1".Contains((config_cod_txt & "*").Substring(0, 1).ToUpper()) Then
                                                .Dose_Back_2 = True
                                                .SetFlagPosn(3, "X")
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "After_dose_yr")
                                            If IsNumeric(config_cod_txt) Then
                                                .After_dose_yr = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(4, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "After_dose_mo")
                                            If IsNumeric(config_cod_txt) Then
                                                .After_dose_mo = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(4, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "After_dose_day")
                                            If IsNumeric(config_cod_txt) Then
                                                .After_dose_day = CShort(Val(config_cod_txt))
                                                .SetFlagPosn(4, "X")
                                            End If

                                            ' The two Recommended switches set no flag position.
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "After_dose_Recommended")
                                            If "YT1".Contains((config_cod_txt & "*").Substring(0, 1).ToUpper()) Then
                                                .After_Dose_Recommended = True
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Between2_dose_yr")
                                            If IsNumeric(config_cod_txt) Then
                                                .Between2_dose_yr = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(8, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Between2_dose_mo")
                                            If IsNumeric(config_cod_txt) Then
                                                .Between2_dose_mo = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(8, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Between2_dose_day")
                                            If IsNumeric(config_cod_txt) Then
                                                .Between2_dose_day = CShort(Val(config_cod_txt))
                                                .SetFlagPosn(8, "X")
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Between2_dose_Recommended")
                                            If "YT1".Contains((config_cod_txt & "*").Substring(0, 1).ToUpper()) Then
                                                .Between2_dose_Recommended = True
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_within_yr")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_within_yr = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(7, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_within_mo")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_within_mo = CShort(Fix(Val(config_cod_txt) Mod 100))
                                                .SetFlagPosn(7, "X")
                                            End If
                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Dose_within_day")
                                            If IsNumeric(config_cod_txt) Then
                                                .Dose_within_day = CShort(Val(config_cod_txt))
                                                .SetFlagPosn(7, "X")
                                            End If

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Accept_before_date")
                                            If IsDate(config_cod_txt) Then .Accept_before_date = CDate(config_cod_txt)

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "Invalid_to")
                                            If IsDate(config_cod_txt) Then .Invalid_to = CDate(config_cod_txt)

                                            config_cod_txt = Get_INI_Val(FN, reqSect, "RequiresPathItem").Trim()
                                            ' Stored trimmed, and empty when the key is absent.
                                            .RequiresPathItem = config_cod_txt
                                        End With

                                        ' Counts every requirement record across all vaccines and
                                        ' doses, and becomes the return value.
                                        x += 1
                                    Next
                                End If
                            Next
                        End If

                    End If
                Next
            End If
        End If

        ' Decodes each packed pair: the upper part selects the first dependency list headed by
        ' that code, and the lower four digits are appended there. For example, 10011006 adds 1006
        ' to the list headed 1001. A pair whose code heads no list is dropped.
        For j = 0 To piDependencies.Count - 1
            cod = piDependencies(j) \ 10000
            alt_series = piDependencies(j) Mod 10000

            For k = 0 To lclDependencies.Count - 1
                If lclDependencies(k)(0) = cod Then
                    lclDependencies(k).Add(alt_series)
                    Exit For
                End If
            Next
        Next

        Return x
    End Function

    ''' <summary>
    ''' Maps exemption text to a number by its first seven characters, padded with spaces and
    ''' compared in uppercase. For example, "Medical" gives 7, "Med" becomes "MED    " and gives 2,
    ''' and "Conscientious" gives 8. Unknown or empty text gives 2.
    ''' </summary>
    Public Shared Function Get_ExemptType(exmpt As String) As Integer
        Select Case (exmpt & "       ").Substring(0, 7).ToUpper()
            Case "RELIGIO", "CONSCIE"
                Return 8
            Case "MEDICAL"
                Return 7
            Case "IMMUNIT", "DISEASE", "GRANDFA", "COMPLET"
                Return 6
            ' Both spellings give 5.
            Case "PHILISO", "PHILOSO"
                Return 5
            Case "DEFERRE"
                Return 4
            Case "PROVISI"
                Return 3
            Case Else
                Return 2
        End Select
    End Function

    ''' <summary>
    ''' Fixed names map to built-in codes, and Option Compare Text lets "mmr" also give 1006. Any
    ''' other name is looked up in State_Immunizations by Immuniz_Name. The name passes through
    ''' Prep_Fld before going into the query, and 0 is ParseInt's fallback.
    ''' </summary>
    Public Shared Function Get_ImmCode(immName As String) As Integer
        Dim lclImm As Integer = 0

        Select Case immName
            Case "DTP", "DTP/DTaP"
                lclImm = 1001
            Case "OPV"
                lclImm = 1002
            Case "MMR"
                lclImm = 1006
            Case "MMR-V"
                lclImm = 1025
            Case "Measles"
                lclImm = 1007
            Case "Mumps"
                lclImm = 1008
            Case "Rubella"
                lclImm = 1009
            Case "Tdap"
                lclImm = 1019
            Case "Td"
                lclImm = 1012
            Case "IPV"
                lclImm = 1013
            Case "Polio"
                lclImm = 1014
            Case "Varicella"
                lclImm = 1010
            Case "Hepatitis B"
                lclImm = 1005
            Case "Hepatitis B (2D)"
                lclImm = 1024
            Case "PCV7"
                lclImm = 1015
            Case "PCV13"
                lclImm = 1027
            Case "PPV23"
                lclImm = 1016
            Case "Prevnar"
                lclImm = 1017
            Case "Pneumococcal"
                lclImm = 1018
            Case "PCV"
                lclImm = 1028
            Case "PPSV"
                lclImm = 1029
            Case "Meningococcal"
                lclImm = 1021
            Case "MCV4"
                lclImm = 1022
            Case "MPSV4"
                lclImm = 1023
            Case Else
                lclImm = ParseInt(DB_Access.ScalarResult(NA_Globals.DBType, "Select Immuniz_Code From State_Immunizations Where Immuniz_Name = " & Prep_Fld(immName)), 0)
        End Select

        Return lclImm
    End Function

    ''' <summary>
    ''' Returns the index of the first vaccine with exactly this code, or -1. Substitutes are not
    ''' considered.
    ''' </summary>
    Public Function Get_Index(immCod As Integer) As Integer
        For x = 0 To Count() - 1
            If Item(x).Immuniz_Code = immCod Then Return x
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Resolves a code to the vaccine that carries its rules. That is the code itself if a vaccine
    ''' has it, otherwise the last vaccine whose Substitute_Code text contains it, otherwise -1.
    ''' Code 1025 returns -1 even if a vaccine is stored under it.
    ''' </summary>
    Public Function Get_MainVaccine(immCod As Integer) As Integer

        Dim substitute = -1, immStr As String = immCod.ToString(), codeLen As Boolean = immStr.Length > 3

        'assume that there is no substitute for MMR-V
        If immCod = 1025 Then
            Return substitute
        End If

        ' An exact match returns at once, even after a substitute was found earlier, and later
        ' substitute matches overwrite earlier ones. The test is a substring search, made only for
        ' codes of four or more digits. For example, 1013 matches "1002 1013", while 101 is never
        ' tried.
        For x = 0 To Count() - 1

            If Item(x).Immuniz_Code = immCod Then
                Return immCod
            End If

            If codeLen AndAlso Item(x).Substitute_Code.Contains(immStr) Then
                substitute = Item(x).Immuniz_Code
            End If

        Next

        Return substitute
    End Function

    ''' <summary>
    ''' Returns the list's own vaccine for the resolved code, so changes to it alter the loaded
    ''' rules. When nothing resolves, it returns a new empty ImmVaccine that is not added to the
    ''' list.
    ''' </summary>
    Public Function Get_Reqs(immCod As Integer) As ImmVaccine
        immCod = Get_MainVaccine(immCod)

        If immCod = -1 Then
            Return New ImmVaccine
        End If

        For z = 0 To Count() - 1
            If Item(z).Immuniz_Code = immCod Then
                Return Item(z)
            End If
        Next

        Return New ImmVaccine
    End Function

    ''' <summary>
    ''' Converts the name with Get_ImmCode first. A name that is neither built in nor found in the
    ''' table arrives as code 0 and goes through the same exact-code lookup.
    ''' </summary>
    Public Overloads Function Get_SubstituteCodes(immName As String) As Collection(Of Short)
        Return Get_SubstituteCodes(Get_ImmCode(immName))
    End Function

    ''' <summary>
    ''' Looks up by exact code only, then splits Substitute_Code on single spaces. Empty pieces from
    ''' doubled spaces are skipped, and each other piece is converted with ParseInt using 0 as
    ''' fallback.
    ''' </summary>
    Public Overloads Function Get_SubstituteCodes(imm As Integer) As Collection(Of Short)
        Dim lclCol As New Collection(Of Short),
            parts As String, codes() As String

        Dim i = Get_Index(imm)

        If i > -1 Then
            parts = Item(i).Substitute_Code

            If parts.Length > 0 Then
                codes = parts.Split(New Char() {" "c})

                For x = 0 To codes.Length - 1
                    parts = codes(x)

                    If parts.Length > 0 Then
                        lclCol.Add(CShort(ParseInt(parts, 0)))
                    End If
                Next
            End If
        End If

        Return lclCol
    End Function

    ''' <summary>
    ''' Resolves substitutes first, so a code listed only as another vaccine's substitute reports
    ''' that vaccine's requirement status.
    ''' </summary>
    Public Function Has_Reqs(imm_cod As Short) As Boolean
        imm_cod = CShort(Get_MainVaccine(imm_cod))

        If imm_cod = -1 Then Return False

        Return IsRequired(imm_cod)
    End Function

    ''' <summary>
    ''' Returns true only when the first vaccine with this exact code has at least one dose and its
    ''' Required flag was set. A vaccine marked required with zero doses counts as not required.
    ''' </summary>
    Public Function IsRequired(imm_cod As Short) As Boolean
        For x = 0 To Count() - 1
            If Item(x).Immuniz_Code = imm_cod Then _
                Return (Item(x).Doses.Count > 0 AndAlso Item(x).Is_Required)

        Next

        Return False
    End Function
#End Region

End Class
