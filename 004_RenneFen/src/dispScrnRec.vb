' Turns one student screening into a display row for a tree view: a label made of the screening
' type and date, two text columns, and three background brushes chosen per screening type. The
' second constructor copies the student's key, gender and age at the screening date along with the
' screening's own fields. Assigning Screening_Value then runs SetColDisplay, which fills Column1,
' Column2 and their brushes from the value, Result, ExtraInfo, gender and age. Later assignments
' to Screening_Measure or Screening_Value redraw the columns, while Notes and Screening_Date keep
' a trailing "*" on the date in step with whether notes exist. FindSourceIndex maps a row back to
' its source screening by type, measure and date.
Option Compare Text
#Region " DispScrnRec "
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Windows.Media

Imports System.ComponentModel


''' <summary>
''' Only Text, IsEnabled, IsChecked and IsSelected raise PropertyChanged; the Column text and brush
''' properties change without notification, so a bound view sees new values only when it rereads
''' them.
''' </summary>
Public Class dispScrnRec
    Implements IdispRec, INotifyPropertyChanged

    
#Region " INotifyPropChanged  "
    Private lclText As String = ""
    Private lclIsEnabled As Boolean = False
    Private lclIsSelected As Boolean = False
    Private lclIsChecked As Boolean = False

    ' lclText is the datastorage for the name/age property that gets displayed in the GUI
    Public Overloads Property Text As String Implements IdispRec.Text
        Get
            ' The getter rebuilds the label from ToString on every read, so a string given to the
            ' setter is replaced at the next read; the setter's only lasting effect is the change
            ' notification.
            lclText = ToString()
            Return lclText
        End Get
        Set(ByVal value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property

    ' Handles the IsEnabled property for the treeviewItem's Checkbox
    Public Property IsEnabled As Boolean Implements IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(ByVal value As Boolean)
            lclIsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    Public Property IsChecked() As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(ByVal value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property

    Public Property IsSelected() As Boolean Implements IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(ByVal value As Boolean)
            lclIsSelected = value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    ' PropertyChanged is the default name for INotifyPropetry events
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        ' The name passed in must match the property name exactly, or a bound view will not
        ' refresh that property.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

#End Region ' INotifyPropChanged  

    ' Holds the StudentKey of the parent Student
    Private lclStudent_Key As Integer
    ''' <summary>
    ''' Copied from the student by the second constructor; it is -1 after the default constructor.
    ''' </summary>
    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            lclStudent_Key = value
        End Set
    End Property
    ' ----------------------------------------------------------------------------------------

    ' These variables are used by the Tree
    Private lclScreening_Type As String
    Private lclScreening_Date As String

    ''' <summary>
    ''' Builds an empty row. lclScreening_Type must be set to "" before the Screening_Measure and
    ''' Screening_Value assignments, because each of those setters calls SetColDisplay, which reads
    ''' the type's Length and returns at once only when it is empty.
    ''' </summary>
    Public Sub New()
        gndr = ""
        ageInMos = 0
        ageYrs = 0
        ageMos = 0
        lclStudent_Key = -1
        lclScreening_Type = ""
        lclScreening_Date = ""
        Screening_Measure = ""
        Screening_Value = ""
        ' The field is set directly rather than through Completed, so Column0_Clr is assigned
        ' separately below.
        lclCompleted = True

        allScrns = New Screenings()

        lclNotes = ""
        lclResult = "N/A"
        lclExtraInfo = ""

        lclColumn1 = ""
        lclColumn2 = ""

        lclColumn0_Clr = brush_Window
        lclColumn1_Clr = brush_Window
        lclColumn2_Clr = brush_Window
    End Sub

    ''' <summary>
    ''' Builds the row for one screening of one student. Gender, ages, type, date, notes, result,
    ''' extra info and measure are all set before Screening_Value, whose setter runs the single
    ''' column calculation; the measure goes straight into its field so its setter does not run that
    ''' calculation early, before the value exists.
    ''' </summary>
    Public Sub New(ByRef stud As Student, ByRef scrn As Screening)
        Dim curStud As Student = stud
        lclStudent_Key = curStud.Student_Key

        gndr = curStud.Gender
        ' A birth date before 1900, such as an unset date, leaves all ages at 0, which later skips
        ' the Ht/Wt percentile colouring.
        If curStud.Date_of_Birth < #1/1/1900# Then
            ageInMos = 0
            ageYrs = 0
            ageMos = 0
        Else
            ' Calc_Age returns months at the screening date. Years are clamped to 3..18 with
            ' months zeroed at either bound, while ageInMos keeps the unclamped count. Example:
            ' 100 months gives 8 years 4 months; 30 months gives 3 years 0 months; 230 months
            ' gives 19, clamped to 18 years 0 months.
            ageInMos = Calc_Age(curStud.Date_of_Birth, scrn.Screening_Date)
            ageYrs = ageInMos \ 12
            If ageYrs < 3 Then
                ageYrs = 3
                ageMos = 0
            ElseIf ageYrs > 18 Then
                ageYrs = 18
                ageMos = 0
            Else
                ageMos = ageInMos Mod 12
            End If
        End If
        ' Kept for Get_BP_Color, which receives the student's screening collection; setting
        ' curStud to Nothing only clears the local variable.
        allScrns = curStud.Screenz
        curStud = Nothing

        ' Disect out a single Screening_Type for this specific child
        Dim lscrnOne As Screening = scrn
        lclScreening_Type = lscrnOne.Screening_Type
        ' A non-blank note marks the date with a trailing "*" after the MM/dd/yy text. The Notes
        ' and Screening_Date setters keep the same rule, and the date comparisons in this class
        ' strip the "*" first.
        If lscrnOne.Notes.Trim.Length > 0 Then
            lclScreening_Date = lscrnOne.Screening_Date.ToString("MM/dd/yy") & "*"
            lclNotes = lscrnOne.Notes.Trim
        Else
            lclScreening_Date = lscrnOne.Screening_Date.ToString("MM/dd/yy")
            lclNotes = ""
        End If
        lclResult = lscrnOne.Result
        lclExtraInfo = lscrnOne.ExtraInfo

        lclScreening_Measure = lscrnOne.Screening_Measure
        Screening_Value = lscrnOne.Screening_Value
        ' Incomplete screenings get the required brush in column 0, matching what the Completed
        ' setter does.
        If lscrnOne.Completed Then
            lclCompleted = True
            lclColumn0_Clr = brush_Window
        Else
            lclCompleted = False
            lclColumn0_Clr = brush_Required
        End If
        lscrnOne = Nothing
    End Sub

    ' To access items w/i allScrns collection, need an index to the appropriate screenings of the indicated Screening_Type
    ' Find the index to lStud.Screenz.screening_Date for Screening_Value = lStud.Screenz(x).screening_Type
    '    where v = [0 .. screenz.count-1]

    ' This variation is used when reCalculating the studentResults AFTER the screenings are all "squirreled away"
    Public Function FindSourceIndex(ByVal scrns As Screenings) As Integer
        ' Linear scan that returns the first screening whose type and measure equal this row's
        ' (case-insensitive under Option Compare Text) and whose date, formatted MM/dd/yy, equals
        ' this row's date without its "*". It returns -1 when nothing matches or the collection is
        ' empty; with duplicates the lowest index wins.
        For i As Integer = 0 To scrns.Count - 1
            With scrns(i)
                If .Screening_Type = lclScreening_Type Then
                    If .Screening_Measure = lclScreening_Measure Then
                        If .Screening_Date.ToString("MM/dd/yy") = Screening_Date.Replace("*", "") Then
                            Return i
                        End If
                    End If
                End If
            End With
        Next

        Return -1
    End Function
    ' This variation is used when rebuilding the tree.  In it both the source and TMP screenings exist in the same collection and its important to get the right one!
    Public Function FindSourceIndex(ByVal scrns As dispScrnRecs) As Integer
        ' Same match against other display rows, but the "*" is stripped from both dates, so a row
        ' with notes still matches one without. When several rows qualify, the one with the lowest
        ' index is returned.
        For i As Integer = 0 To scrns.Count - 1
            With scrns.Item(i)
                If .Screening_Type = lclScreening_Type Then
                    If .Screening_Measure = lclScreening_Measure Then
                        If .Screening_Date.Replace("*", "") = Screening_Date.Replace("*", "") Then
                            Return i
                        End If
                    End If
                End If
            End With
        Next

        Return -1
    End Function

    Private lclScreening_Measure As String
    ''' <summary>
    ''' Changing the measure redraws the columns from the stored value, so the Near/Far/Color label
    ''' for Vision, or the Hearing Column2 text, follows the new measure at once.
    ''' </summary>
    Public Property Screening_Measure As String
        Get
            Return lclScreening_Measure
        End Get
        Set(value As String)
            lclScreening_Measure = value
            SetColDisplay(lclScreening_Value)
        End Set
    End Property

    Private lclScreening_Value As String
    ''' <summary>
    ''' Every assignment recalculates both columns and their brushes. Because the Result and
    ''' ExtraInfo setters do not redraw, assigning this property is how the display picks up their
    ''' changes.
    ''' </summary>
    Public Property Screening_Value As String
        Get
            Return lclScreening_Value
        End Get
        Set(value As String)
            lclScreening_Value = value
            SetColDisplay(lclScreening_Value)
        End Set
    End Property

    ''' <summary>
    ''' Recomputes Column1, Column2 and their brushes. Both columns start blank with the window
    ''' brush and stay that way when the type is empty, the date is unusable, or the type matches
    ''' none of the branches below.
    ''' </summary>
    Public Sub SetColDisplay(ByVal inpScreening_Value As String)
        Dim lSmallPct As String = ""

        ' These value are used in the "interpolateStats" call for both Hgt/Wt calc for BMI bgColor
        Dim lAvg As String = ""
        Dim ltmpStr As String = ""

        Dim Vision_Near As String = ""
        Dim Vision_Far As String = ""

        lclColumn1 = ""
        lclColumn1_Clr = brush_window
        lclColumn2 = ""
        lclColumn2_Clr = brush_window
        ' The type tests below use = under Option Compare Text, so "vision" also selects the
        ' Vision branch; StartsWith on the measure and String.IndexOf are unaffected and stay
        ' case-sensitive.
        If lclScreening_Type.Length = 0 Then
            Return

        Else
            Dim valu As Integer       ' Used to determine if right, wrong, both or none need attention
            ltmpStr = Me.Screening_Date.Replace("*", "")
            ' The date with "*" removed must parse and be later than 1900; otherwise nothing is
            ' drawn and Is_Abnormal_Screening is not called.
            If IsDate(ltmpStr) AndAlso CDate(ltmpStr) > #1/1/1900# Then
                ' valu is read differently per type. Vision maps its ranges, or its value mod 4,
                ' onto the two columns, while Hearing, Acanthosis and Dental only test whether it
                ' is 0.
                valu = Is_Abnormal_Screening(lclScreening_Type, inpScreening_Value, gndr, ageYrs)
            Else
                Return
            End If

            If lclScreening_Type = "Vision" Then
                Dim doColor As Boolean = True
                ' VisionParse fills three parts, and ltmpStr is reused as the second output,
                ' overwriting the date it held. Each non-empty part then goes through
                ' VisionAssureValid.
                VisionParse(inpScreening_Value, Vision_Far, ltmpStr, Vision_Near)
                If Vision_Far.Length > 0 Then : VisionAssureValid(Vision_Far) : End If
                If ltmpStr.Length > 0 Then : VisionAssureValid(ltmpStr) : End If
                ' With ShowVisBothEyes, Column1 joins the second and first parsed parts and
                ' Column2 shows the third; otherwise Column1 shows the second part and Column2 the
                ' first.
                If NA_Globals.ShowVisBothEyes Then
                    If Vision_Near.Length > 0 Then : VisionAssureValid(Vision_Near) : End If
                    ' "20/" is removed from the whole joined text. For example, "20/40" and
                    ' "20/30" become "40; 30", so Column1 reads "Far - 40; 30".
                    ltmpStr = (ltmpStr & "; " & Vision_Far).Replace("20/", "")
                    ' Vision_Far is reused here to carry the third parsed part into Column2.
                    Vision_Far = Vision_Near
                    ' The measure's prefix picks the label, case-sensitively, and any other
                    ' measure gets the Far label. Color blanks the values and forces valu to 0 so
                    ' no abnormal brush can come from it; doColor later resets Column2's brush.
                    If Me.Screening_Measure.StartsWith("Near") Then
                        lclColumn1 = "Near - " & ltmpStr
                    ElseIf Me.Screening_Measure.StartsWith("Far") Then
                        lclColumn1 = "Far - " & ltmpStr
                    ElseIf Me.Screening_Measure.StartsWith("Color") Then
                        ' need to override the value since it could conflict with "fail" issues
                        doColor = False
                        lclColumn1 = "Color"
                        ltmpStr = ""
                        Vision_Far = ""
                        Vision_Near = ""
                        valu = 0
                    Else
                        lclColumn1 = "Far - " & ltmpStr
                    End If
                    lclColumn2 = Vision_Far
                    ' Result takes precedence over valu. Fail paints both columns with the error
                    ' brush, and N/A replaces both texts, "Color" included, with "N/A"; only other
                    ' results use valu.
                    If String.Compare(lclResult, "Fail", True) = 0 Then
                        lclColumn1_Clr = brush_Error
                        lclColumn2_Clr = brush_Error
                    ElseIf String.Compare(lclResult, "N/A", True) = 0 Then
                        lclColumn1 = "N/A"
                        lclColumn2 = "N/A"
                        lclColumn1_Clr = brush_Window
                        lclColumn2_Clr = brush_Window
                    Else
                        ' Here valu is read by range: 1 to 3 marks Column1, exactly 4 marks
                        ' Column2, above 4 marks both, and 0 or less marks neither. Example: valu
                        ' 6 paints both columns with the required brush.
                        If valu <= 0 Then
                            lclColumn1_Clr = brush_Acceptable
                            lclColumn2_Clr = brush_Acceptable
                        ElseIf valu > 0 AndAlso valu < 4 Then
                            lclColumn1_Clr = brush_Required
                            lclColumn2_Clr = brush_Acceptable
                        ElseIf valu = 4 Then
                            lclColumn1_Clr = brush_Acceptable
                            lclColumn2_Clr = brush_Required
                        ElseIf valu > 4 Then
                            lclColumn1_Clr = brush_Required
                            lclColumn2_Clr = brush_Required
                        End If
                    End If
                    ' This runs after the Result check, so a Color row keeps the window brush in
                    ' Column2 even when Result is Fail.
                    If Not doColor Then lclColumn2_Clr = brush_window
                Else
                    ' Unlike the both-eyes case, "20/" is left in the text here.
                    If Me.Screening_Measure.StartsWith("Near") Then
                        lclColumn1 = "Near - " & ltmpStr
                    ElseIf Me.Screening_Measure.StartsWith("Far") Then
                        lclColumn1 = "Far - " & ltmpStr
                    ElseIf Me.Screening_Measure.StartsWith("Color") Then
                        ' need to override the value since it could conflict with "fail" issues
                        doColor = False
                        lclColumn1 = "Color"
                        ltmpStr = ""
                        Vision_Far = ""
                        valu = 0
                    Else
                        lclColumn1 = "Far - " & ltmpStr
                    End If
                    lclColumn2 = Vision_Far
                    ' After reduction, 2 marks Column1, 1 marks Column2 and 3 marks both. Example:
                    ' valu 6 gives 2, so only Column1 gets the required brush; valu 4 gives 0, so
                    ' both stay acceptable.
                    valu = valu Mod 4 ' Get rid of 4s and 8s
                    If String.Compare(lclResult, "Fail", True) = 0 Then
                        lclColumn1_Clr = brush_Error
                        lclColumn2_Clr = brush_Error
                    ElseIf String.Compare(lclResult, "N/A", True) = 0 Then
                        lclColumn1 = "N/A"
                        lclColumn2 = "N/A"
                        lclColumn1_Clr = brush_Window
                        lclColumn2_Clr = brush_Window
                    Else
                        If valu = 2 Then ' Left needs attention only
                            lclColumn1_Clr = brush_Required
                            lclColumn2_Clr = brush_Acceptable
                        ElseIf valu = 1 Then ' Right needs attention only
                            lclColumn1_Clr = brush_Acceptable
                            lclColumn2_Clr = brush_Required
                        ElseIf valu = 3 Then ' Both need attention
                            lclColumn1_Clr = brush_Required
                            lclColumn2_Clr = brush_Required
                        Else ' No need, COLOR either does not matter or done correctly
                            lclColumn1_Clr = brush_Acceptable
                            lclColumn2_Clr = brush_Acceptable
                        End If
                    End If
                    If Not doColor Then lclColumn2_Clr = brush_window
                End If

            ElseIf lclScreening_Type = "Hearing" Then
                ' Column2 shows the measure without "+", blanked when it is "0".
                lclColumn2 = Me.Screening_Measure.Replace("+", "")
                If lclColumn2 = "0" Then : lclColumn2 = "" : End If
                If String.Compare(lclResult, "Fail", True) = 0 Then
                    lclColumn1 = "Fail"
                ElseIf String.Compare(lclResult, "N/A", True) = 0 Then
                    lclColumn1 = "N/A"
                ElseIf Did_Pass(inpScreening_Value, dflt_Hearing_Pass_Level) = True Then
                    lclColumn1 = "Normal"
                Else
                    lclColumn1 = "Abnormal"
                End If

                If String.Compare(lclColumn1, "Fail", True) = 0 Then
                    lclColumn1_Clr = brush_Error

                ElseIf String.Compare(lclColumn1, "N/A", True) = 0 Then
                    lclColumn1_Clr = brush_window

                Else
                    If valu = 0 Then
                        lclColumn1_Clr = brush_Acceptable
                    Else
                        lclColumn1_Clr = brush_Required
                    End If
                End If

            ElseIf lclScreening_Type = "Spinal" Then
                ' Precedence runs as follows: a "Prior Treatment" measure (ignoring "+" and case)
                ' wins over Result; then Fail; then N/A; then an empty or "N/A" value, which
                ' counts as Normal.
                lclColumn2 = inpScreening_Value.Trim
                If String.Compare(Me.Screening_Measure.Replace("+", ""), "Prior Treatment", True) = 0 Then
                    lclColumn1 = "Treatment"
                    lclColumn2 = "N/A"
                ElseIf String.Compare(lclResult, "Fail", True) = 0 Then
                    lclColumn1 = "Fail"
                ElseIf String.Compare(lclResult, "N/A", True) = 0 Then
                    lclColumn1 = "N/A"
                    lclColumn2 = "N/A"
                ElseIf lclColumn2.Length = 0 OrElse String.Compare(lclColumn2, "N/A", True) = 0 Then
                    lclColumn1 = "Normal"
                    lclColumn2 = ""
                Else
                    ' The brush from Set_Spinal_Clr is compared with the error and required
                    ' brushes as hex strings, so matching is by colour rather than by brush
                    ' object. Error gives Refer, required gives Rescreen, and any other colour
                    ' gives Normal.
                    Select Case clsRGB.ConvertBrush2Hex(Set_Spinal_Clr(lclColumn2))
                        Case clsRGB.ConvertBrush2Hex(brush_Error) : lclColumn1 = "Refer"
                        Case clsRGB.ConvertBrush2Hex(brush_Required) : lclColumn1 = "Rescreen"
                        Case Else : lclColumn1 = "Normal"
                    End Select
                End If

                If lclColumn1 = "Treatment" Then
                    lclColumn1_Clr = brush_Error
                ElseIf String.Compare(lclColumn1, "Fail", True) = 0 Then
                    lclColumn1_Clr = brush_Error
                ElseIf String.Compare(lclColumn1, "N/A", True) = 0 Then
                    lclColumn1_Clr = brush_window
                Else
                    ' This is a substring search over the space-separated list 1 to 20. Values
                    ' such as "7" or "15" take the Set_Spinal_Clr brush, while text not found in
                    ' the list keeps the window brush.
                    If " 1 2 3 4 5 6 7 8 9 10 11 12 13 14 15 16 17 18 19 20".IndexOf(lclColumn2) > -1 Then
                        lclColumn1_Clr = Set_Spinal_Clr(lclColumn2)
                    Else
                        lclColumn1_Clr = brush_window
                    End If
                End If

            ElseIf lclScreening_Type = "Ht/Wt" Then
                ' HtWtParse fills height and weight from the value. Column1 shows them like 50"/60
                ' lbs., and Column2 shows the BMI to one decimal, e.g. 16.87 shown as 16.9.
                Dim BMI As Double = 0D
                Dim Ht, Wt As Double
                Ht = 0D : Wt = 0D
                HtWtParse(inpScreening_Value, Ht, Wt)
                BMI = Calc_BMI(Ht, Wt)
                lclColumn1 = Ht.ToString & """/" & Wt.ToString & " lbs."
                lclColumn2 = BMI.ToString("##0.0")

                ' ageYrs is 0 only when the birth date was unusable or the default constructor was
                ' used, since otherwise it is clamped to 3..18; in that case both brushes stay at
                ' the window colour.
                If ageYrs <> 0 Then
                    InterpolateStats(gndr, CType(ageYrs, Int16), ageMos, "W", Wt, ltmpStr, lSmallPct, lAvg)
                    ' Column1's color must be read from ltmpStr here, before the BMI call below
                    ' overwrites it; Column2's color comes from lSmallPct of that BMI call.
                    lclColumn1_Clr = Set_HtWt_Clr(ltmpStr)
                    InterpolateStats(gndr, CType(ageYrs, Int16), ageMos, "B", BMI, ltmpStr, lSmallPct, lAvg)
                    lclColumn2_Clr = Set_BMI_Clr(lSmallPct)
                End If
            ElseIf lclScreening_Type = "Acanthosis" Then
                ' The Prior Treatment rule matches Spinal's. Otherwise a blank or "0" value counts
                ' as no finding, giving Normal with an empty Column2, and any other value is shown
                ' and labelled Abnormal unless Result says Fail or N/A.
                If String.Compare(Me.Screening_Measure.Replace("+", ""), "Prior Treatment", True) = 0 Then
                    lclColumn1 = "Treatment"
                    lclColumn2 = "N/A"
                Else
                    If inpScreening_Value.Trim = "" OrElse inpScreening_Value = "0" Then
                        lclColumn2 = ""
                    Else
                        lclColumn2 = inpScreening_Value
                    End If
                    If String.Compare(lclResult, "Fail", True) = 0 Then
                        lclColumn1 = "Fail"
                    ElseIf String.Compare(lclResult, "N/A", True) = 0 Then
                        lclColumn1 = "N/A"
                    ElseIf lclColumn2.Length = 0 Then
                        lclColumn1 = "Normal"
                    Else
                        lclColumn1 = "Abnormal"
                    End If
                End If

                If lclColumn1 = "Treatment" Then
                    lclColumn1_Clr = brush_Error
                ElseIf String.Compare(lclColumn1, "Fail", True) = 0 Then
                    lclColumn1_Clr = brush_Error
                ElseIf String.Compare(lclColumn1, "N/A", True) = 0 Then
                    lclColumn1_Clr = brush_Window
                Else
                    If valu = 0 Then
                        lclColumn1_Clr = brush_Acceptable
                    Else
                        lclColumn1_Clr = brush_Required
                    End If
                End If

            ElseIf lclScreening_Type = "Dental" OrElse lclScreening_Type = "Head Lice" Then
                ' Only Result decides the text: Pass or blank gives Pass, Fail gives Fail, and
                ' anything else gives N/A.
                If String.Compare(lclResult, "Pass", True) = 0 OrElse lclResult.Trim.Length = 0 Then
                    lclColumn1 = "Pass"
                ElseIf String.Compare(lclResult, "Fail", True) = 0 Then
                    lclColumn1 = "Fail"
                Else
                    lclColumn1 = "N/A"
                End If
                lclColumn2 = ""
                If String.Compare(lclColumn1, "Fail", True) = 0 Then
                    lclColumn1_Clr = brush_Error

                ElseIf String.Compare(lclColumn1, "N/A", True) = 0 Then
                    lclColumn1_Clr = brush_window

                Else
                    ' A passing Head Lice row is coloured from ExtraInfo through Set_HeadLice_Clr,
                    ' ignoring valu; Dental uses valu as Hearing does.
                    If lclScreening_Type = "Head Lice" Then
                        lclColumn1_Clr = Set_HeadLice_Clr(lclExtraInfo)
                    Else
                        If valu = 0 Then
                            lclColumn1_Clr = brush_Acceptable
                        Else
                            lclColumn1_Clr = brush_Required
                        End If
                    End If
                End If

            ElseIf lclScreening_Type = "Blood Press" Then
                Dim BP_diasolic As Double = 0
                Dim BP_sistolic As Double = 0
                Dim lDias As String = ""
                Dim lSis As String = ""


                ' Column1 shows the raw reading, blanked when it holds only "/", "0" and spaces,
                ' e.g. "0/0" or "000 / 00".
                lclColumn1 = inpScreening_Value
                ' BloodPressure value is in lclColumn1 value, lclColumn2 value is pulse
                If lclColumn1.Replace("/", "").Replace("0", "").Replace(" ", "").Length = 0 Then
                    lclColumn1 = ""


                End If

                ' The appropriate lclColumn2 (pulse) value is in the lclExtraInfo field, delimited by "|" 
                ' Need to extract that value
                BP_Parse(inpScreening_Value, lDias, lSis)
                ' BP_Parse splits the reading into two strings, which ParseDbl turns into numbers;
                ' CInt rounds them when they are passed to Get_BP_Color.
                BP_diasolic = ParseDbl(lDias)
                BP_sistolic = ParseDbl(lSis)
                ltmpStr = lclExtraInfo
                ' The pulse is the part of ExtraInfo before the first "|", or all of it when there
                ' is none; e.g. "72|88" gives "72", which then passes through MakeZeroBlank.
                Dim iPos As Integer = ltmpStr.IndexOf("|"c)
                If iPos > -1 Then ltmpStr = ltmpStr.Substring(0, iPos)
                lclColumn2 = MakeZeroBlank(ltmpStr)

                ' Fail wins. N/A from either Result or the shown reading gives the window brush;
                ' otherwise Get_BP_Color decides from the readings, the student's screenings, the
                ' date already checked by IsDate, gender and age. Column2's brush is not set here,
                ' so the pulse keeps the window brush.
                If String.Compare(lclResult, "Fail", True) = 0 Then
                    lclColumn1_Clr = brush_Error
                ElseIf String.Compare(lclResult, "N/A", True) = 0 OrElse String.Compare(lclColumn1, "N/A", True) = 0 Then
                    lclColumn1_Clr = brush_Window

                Else
                    lclColumn1_Clr = Get_BP_Color(allScrns, CInt(BP_diasolic), CInt(BP_sistolic), CType(Me.Screening_Date.Replace("*", ""), Date), gndr, ageYrs)
                End If

            ElseIf lclScreening_Type = "Drug" Then
                ' Column1 shows ExtraInfo with the window brush and Column2 shows the value.
                ' Column2's brush follows Result: Pass or blank gives acceptable, Fail gives
                ' error, N/A gives window, and anything else gives required.
                lclColumn1 = lclExtraInfo
                lclColumn1_Clr = brush_window
                lclColumn2 = inpScreening_Value
                If String.Compare(lclResult, "Pass", True) = 0 OrElse lclResult.Trim.Length = 0 Then
                    lclColumn2_Clr = brush_Acceptable
                ElseIf String.Compare(lclResult, "Fail", True) = 0 Then
                    lclColumn2_Clr = brush_Error
                ElseIf String.Compare(lclResult, "N/A", True) = 0 Then
                    lclColumn2_Clr = brush_window
                Else
                    lclColumn2_Clr = brush_Required
                End If

            End If
        End If
        Return
    End Sub

    Private lclCompleted As Boolean
    ''' <summary>
    ''' Keeps Column0_Clr in step: incomplete rows get the required brush and completed ones the
    ''' window brush. No PropertyChanged is raised.
    ''' </summary>
    Public Property Completed As Boolean
        Get
            Return lclCompleted
        End Get
        Set(ByVal value As Boolean)
            lclCompleted = value
            If lclCompleted Then
                lclColumn0_Clr = brush_window
            Else
                lclColumn0_Clr = brush_Required
            End If
        End Set
    End Property
    ''' <summary>
    ''' Used only as the collection passed to Get_BP_Color when drawing Blood Press rows.
    ''' </summary>
    Private allScrns As Screenings ' Holds all the screenings as backreferences to the source student

    ''' <summary>
    ''' Setting the type does not redraw the columns; a caller changing it should then assign
    ''' Screening_Value or call SetColDisplay.
    ''' </summary>
    Public Property Screening_Type As String
        Get
            Return lclScreening_Type
        End Get
        Set(ByVal value As String)
            lclScreening_Type = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text, not a Date. After each assignment the setter adds or removes the trailing
    ''' "*" so it matches whether Notes is non-empty; this relies on lclNotes being set, which both
    ''' constructors do.
    ''' </summary>
    Public Property Screening_Date As String
        Get
            Return lclScreening_Date
        End Get
        Set(ByVal value As String)
            lclScreening_Date = value
            If lclNotes.Length > 0 AndAlso Not lclScreening_Date.Contains("*") Then
                lclScreening_Date &= "*"
            ElseIf lclNotes.Length = 0 AndAlso lclScreening_Date.Contains("*") Then
                lclScreening_Date = lclScreening_Date.Replace("*", "")
            End If
        End Set
    End Property

    Private lclNotes As String
    ''' <summary>
    ''' Stored trimmed, so whitespace-only notes count as none and remove the "*" from the date.
    ''' </summary>
    Public Property Notes As String
        Get
            Return lclNotes
        End Get
        Set(value As String)
            lclNotes = value.Trim
            If lclNotes.Length > 0 AndAlso Not lclScreening_Date.Contains("*") Then
                lclScreening_Date &= "*"
            ElseIf lclNotes.Length = 0 AndAlso lclScreening_Date.Contains("*") Then
                lclScreening_Date = lclScreening_Date.Replace("*", "")
            End If

        End Set
    End Property

    Private lclResult As String
    ''' <summary>
    ''' Trimmed on assignment. SetColDisplay compares it case-insensitively with Pass, Fail and N/A,
    ''' but assigning it does not redraw the columns.
    ''' </summary>
    Public Property Result As String
        Get
            Return lclResult
        End Get
        Set(value As String)
            lclResult = value.Trim
        End Set
    End Property

    Private lclExtraInfo As String
    ''' <summary>
    ''' Trimmed on assignment; it supplies the Blood Press pulse (the part before "|"), the Drug
    ''' Column1 text and the Head Lice brush.
    ''' </summary>
    Public Property ExtraInfo As String
        Get
            Return lclExtraInfo
        End Get
        Set(value As String)
            lclExtraInfo = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Builds the tree label: the type, followed by the date in brackets when there is one, e.g.
    ''' "Vision [MM/dd/yy*]" for a row with notes. The Text getter returns this.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim lStr As String = lclScreening_Type
        If lclScreening_Date.Length > 0 Then
            lStr &= " [" & lclScreening_Date & "]"
        End If

        Return lStr
    End Function

    Private lclColumn1 As String
    Public Property Column1 As String
        Get
            Return lclColumn1
        End Get
        Set(ByVal value As String)
            lclColumn1 = value
        End Set
    End Property
    ''' <summary>
    ''' Column 0's brush reflects only completion state; SetColDisplay never touches it.
    ''' </summary>
    Private lclColumn0_Clr As SolidColorBrush
    Public Property Column0_Clr As SolidColorBrush
        Get
            Return lclColumn0_Clr
        End Get
        Set(value As SolidColorBrush)
            lclColumn0_Clr = value
        End Set
    End Property
    Private lclColumn1_Clr As SolidColorBrush
    Public Property Column1_Clr As SolidColorBrush
        Get
            Return lclColumn1_Clr
        End Get
        Set(value As SolidColorBrush)
            lclColumn1_Clr = value
        End Set
    End Property

    Private lclColumn2 As String
    Public Property Column2 As String
        Get
            Return lclColumn2
        End Get
        Set(ByVal value As String)
            lclColumn2 = value
        End Set
    End Property
    Private lclColumn2_Clr As SolidColorBrush
    Public Property Column2_Clr As SolidColorBrush
        Get
            Return lclColumn2_Clr
        End Get
        Set(value As SolidColorBrush)
            lclColumn2_Clr = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by the constructors and read by SetColDisplay for the abnormal check, the
    ''' percentile lookups and the blood pressure colour. ageYrs is 3..18, or 0 when the age is
    ''' unknown.
    ''' </summary>
    Private gndr As String
    Private ageInMos As Integer
    Private ageYrs As Integer
    Private ageMos As Integer

End Class ' dispScrnRec
#End Region ' disoScrnRec 
