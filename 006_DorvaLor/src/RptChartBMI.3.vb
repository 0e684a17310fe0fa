' Prints one BMI-for-age chart section per student key in stdList, and ends the report when the
' keys run out. Each Detail.Format pass loads one student and picks the boys' or girls' chart
' image. It then blanks the table rows and markers and fills them from that student's
' height/weight screenings. Each marker is placed by age and computed BMI. stdIdx and chartFile
' carry state between passes, and Option Compare Text makes the string tests here, such as Gender
' and chartFile, case-insensitive.
Option Compare Text
Option Strict On

Imports NAV4_DBAcc

Partial Public Class RptChartBMI
    Inherits NABaseRpt

    ''' <summary>
    ''' Path of the image now in Img_Chart. It starts as Nothing, so the first student always loads
    ''' an image; later passes reload only when the gender-based path changes.
    ''' </summary>
    Private chartFile As String
    ''' <summary>
    ''' Index into stdList of the key the next Format pass will print; it starts at 0 and goes up by
    ''' one per pass, including passes that print nothing.
    ''' </summary>
    Private stdIdx As Integer           'Report count

    ''' <summary>
    ''' Runs once per student. Each pass fills the section for stdList(stdIdx) and then advances stdIdx,
    ''' until every key has been used.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

        ' idx is both the screening index and the table row: screening n goes into the txt_*n
        ' boxes and PT_n.
        Dim idx, ageMos As Integer
        Dim nameTxt As String
        Dim dob As Date
        Dim imgPath As String
        Dim boy As Boolean
        Dim dateTxt, wtTxt, htTxt As String
        Dim bmiTxt, notesTxt, ageTxt As String
        Dim ht, wt, bmi As Double
        Dim ptX, ptY As Single

        ' Any exception below, such as a missing chart image or a failed load, goes to Err_Hndler;
        ' because stdIdx += 1 is inside the Try, a failure before it leaves stdIdx unchanged.
        Try
            ' Once every key has been used, or the list is empty on the first pass, StopReading
            ' ends the report and no section is filled.
            If stdList.Count <= stdIdx Then
                StopReading = True
            Else
                ' Clearing first keeps the previous student's row out of tStudnts, so tStudnts(0)
                ' below always refers to the key just loaded.
                tStudnts.Clear()
                ' Reset to visible because a previous pass may have hidden the section for a key
                ' that failed to load.
                Detail.Visible = True
                ' The filter string is built straight from the key's ToString; the returned value
                ' must equal exactly 1 for the section to be filled.
                If 1 = tStudnts.Load_col("Student_Key = " & stdList(stdIdx).ToString, False) Then
                    nameTxt = tStudnts(0).FullName(False)                'Get Students name and format
                    dob = tStudnts(0).Date_of_Birth
                    ' With the M/d/yy format, month and day print without leading zeros and the
                    ' year as two digits.
                    nameTxt &= "   DOB: " & dob.ToString("M/d/yy")
                    txt_Name.Text = nameTxt

                    ' Under Option Compare Text a lowercase "m" also counts as male; any other
                    ' value, including blank, gets the girls' chart.
                    If tStudnts(0).Gender = "M" Then
                        boy = True
                        imgPath = chartPath & "BoysBMI.jpg"
                    Else
                        boy = False
                        imgPath = chartPath & "GirlsBMI.jpg"
                    End If
                    ' Comparing against the cached path avoids reopening the file when consecutive
                    ' students share a gender.
                    If imgPath <> chartFile Then     'Image does not need to be set on sequential reports
                        Dim oldImg As System.Drawing.Image = Img_Chart.Image
                        ' The new image is assigned before the old one is disposed, so the control
                        ' never holds a disposed image; Image.FromFile keeps the file open until
                        ' its image is disposed.
                        Img_Chart.Image = System.Drawing.Image.FromFile(imgPath)
                        If oldImg IsNot Nothing Then oldImg.Dispose()
                        chartFile = imgPath
                    End If
                    ' Every row and marker is blanked before filling, so a student with fewer
                    ' screenings than the last one shows no leftover values.
                    txt_Date0.Text = ""
                    txt_Age0.Text = ""
                    txt_Wt0.Text = ""
                    txt_Ht0.Text = ""
                    txt_BMI0.Text = ""
                    txt_Comments0.Text = ""
                    PT_0.Visible = False
                    txt_Date1.Text = ""
                    txt_Age1.Text = ""
                    txt_Wt1.Text = ""
                    txt_Ht1.Text = ""
                    txt_BMI1.Text = ""
                    txt_Comments1.Text = ""
                    PT_1.Visible = False
                    txt_Date2.Text = ""
                    txt_Age2.Text = ""
                    txt_Wt2.Text = ""
                    txt_Ht2.Text = ""
                    txt_BMI2.Text = ""
                    txt_Comments2.Text = ""
                    PT_2.Visible = False
                    txt_Date3.Text = ""
                    txt_Age3.Text = ""
                    txt_Wt3.Text = ""
                    txt_Ht3.Text = ""
                    txt_BMI3.Text = ""
                    txt_Comments3.Text = ""
                    PT_3.Visible = False
                    txt_Date4.Text = ""
                    txt_Age4.Text = ""
                    txt_Wt4.Text = ""
                    txt_Ht4.Text = ""
                    txt_BMI4.Text = ""
                    txt_Comments4.Text = ""
                    PT_4.Visible = False
                    txt_Date5.Text = ""
                    txt_Age5.Text = ""
                    txt_Wt5.Text = ""
                    txt_Ht5.Text = ""
                    txt_BMI5.Text = ""
                    txt_Comments5.Text = ""
                    PT_5.Visible = False
                    txt_Date6.Text = ""
                    txt_Age6.Text = ""
                    txt_Wt6.Text = ""
                    txt_Ht6.Text = ""
                    txt_BMI6.Text = ""
                    txt_Comments6.Text = ""
                    PT_6.Visible = False
                    txt_Date7.Text = ""
                    txt_Age7.Text = ""
                    txt_Wt7.Text = ""
                    txt_Ht7.Text = ""
                    txt_BMI7.Text = ""
                    txt_Comments7.Text = ""
                    PT_7.Visible = False
                    txt_Date8.Text = ""
                    txt_Age8.Text = ""
                    txt_Wt8.Text = ""
                    txt_Ht8.Text = ""
                    txt_BMI8.Text = ""
                    txt_Comments8.Text = ""
                    PT_8.Visible = False
                    txt_Date9.Text = ""
                    txt_Age9.Text = ""
                    txt_Wt9.Text = ""
                    txt_Ht9.Text = ""
                    txt_BMI9.Text = ""
                    txt_Comments9.Text = ""
                    PT_9.Visible = False
                    txt_Date10.Text = ""
                    txt_Age10.Text = ""
                    txt_Wt10.Text = ""
                    txt_Ht10.Text = ""
                    txt_BMI10.Text = ""
                    txt_Comments10.Text = ""
                    PT_10.Visible = False
                    txt_Date11.Text = ""
                    txt_Age11.Text = ""
                    txt_Wt11.Text = ""
                    txt_Ht11.Text = ""
                    txt_BMI11.Text = ""
                    txt_Comments11.Text = ""
                    PT_11.Visible = False
                    txt_Date12.Text = ""
                    txt_Age12.Text = ""
                    txt_Wt12.Text = ""
                    txt_Ht12.Text = ""
                    txt_BMI12.Text = ""
                    txt_Comments12.Text = ""
                    PT_12.Visible = False
                    txt_Date13.Text = ""
                    txt_Age13.Text = ""
                    txt_Wt13.Text = ""
                    txt_Ht13.Text = ""
                    txt_BMI13.Text = ""
                    txt_Comments13.Text = ""
                    PT_13.Visible = False
                    ' PT_14 has no matching text row; the fifteenth screening is plotted but not
                    ' listed.
                    PT_14.Visible = False

                    ' Pull all the weight/height screenings for this student
                    idx = Scrns.Get_Scrns(tStudnts(0).Student_Key, "Ht/Wt")
                    ' With no screenings Max is -1 and the loop body never runs, leaving the blank
                    ' table and hidden markers.
                    Dim Max As Integer = Scrns.Count() - 1
                    idx = 0

                    ' The loop visits every screening, but only indexes 0 to 14 reach a control;
                    ' the Select Case ignores the rest.
                    While idx <= Max
                        With Scrns.Item(idx)

                            ' Dates earlier than 1/3/1900 print as blank text, though the same
                            ' date is still passed to Calc_Age.
                            If .Screening_Date < #1/3/1900# Then
                                dateTxt = ""
                            Else
                                ' The M/dd/yy format always pads the day to two digits and never
                                ' pads the month.
                                dateTxt = .Screening_Date.ToString("M/dd/yy")
                            End If

                            ' Fills ht with height and wt with weight. The BMI formula below
                            ' treats them as inches and pounds.
                            .HtWtParse(ht, wt)         ' Height and weight of this screening
                            ' htTxt holds height and wtTxt holds weight. They are placed into the Ht and
                            ' Wt boxes to match.
                            htTxt = ht.ToString
                            ' Default ToString formatting is used, so fractional readings print
                            ' with as many decimals as the Double needs.
                            wtTxt = wt.ToString
                            ' Age in whole months from date of birth to the screening date; \ 12
                            ' and Mod 12 below split it into years and months.
                            ageMos = SharedFns.Calc_Age(dob, .Screening_Date)
                            ' Ages above 240 months print blank. Only the text is affected: ageMos
                            ' keeps its full value, so the X position below still uses it.
                            If ageMos > 240 Then
                                ageTxt = ""
                            Else
                                ' Ages from 217 to 240 months are folded into the 18th year: 230
                                ' gives 216 + 2 = 218, printed "18y 2m", and 240 gives 216, "18y
                                ' 0m". Unlike the over-240 case, this changes ageMos itself, so
                                ' the marker's X uses the folded value.
                                If ageMos > 216 Then ageMos = 216 + (ageMos Mod 12)
                                ' Example: 100 months gives 100 \ 12 = 8 and 100 Mod 12 = 4, so
                                ' "8y 4m".
                                ageTxt = (ageMos \ 12).ToString & "y " & (ageMos Mod 12).ToString("0") & "m"
                            End If
                            notesTxt = .Notes
                        End With

                        ' A height of 1.0 or less, including 0 from a missing reading, gives BMI
                        ' 0; that prints "0.0" and still places the marker using bmi = 0.
                        If ht > 1.0 Then             'math requires we have a height
                            ' Pounds divided by 2.2046 give kilograms and inches divided by 39.37
                            ' give metres, so this is kg/m². Example: 100 and 60 give 45.36 /
                            ' 1.524² = 45.36 / 2.3226 ≈ 19.53.
                            bmi = wt / 2.2046 / (ht / 39.37) ^ 2
                        Else
                            bmi = 0.0
                        End If
                        ' The ##0.0 format always shows one decimal and at least one integer
                        ' digit, so 19.53 prints "19.5" and 0 prints "0.0".
                        bmiTxt = bmi.ToString("##0.0")
                        ' X grows with age in years divided by 3.05, plus 0.01, minus 1/24.
                        ' Example: 120 months gives 10 / 3.05 + 0.01 − 0.0417 ≈ 3.247.
                        ptX = CSng((((ageMos / 12.0F) / 3.05) + (1 / 100)) - (1 / 24))       ' X %
                        If boy Then
                            ' Y falls as BMI rises: (36 − bmi) / 3.26 + 0.49 − 1/24. BMI 19.53
                            ' gives 16.47 / 3.26 + 0.4483 ≈ 5.50, BMI 0 gives ≈ 11.49, and BMI
                            ' above 36 drives the (36 − bmi) term negative.
                            ptY = CSng(((36 - bmi) / 3.26) + (49 / 100) - (1 / 24))   ' Y %
                        Else
                            ptY = CSng(((36 - bmi) / 3.26) + (49 / 100) - (1 / 24))   ' Y %
                        End If

                        ' The screening's position in Scrns picks the row, so rows follow whatever
                        ' order Get_Scrns returns.
                        Select Case idx
                            Case 0
                                Me.txt_Date0.Text = dateTxt
                                Me.txt_Age0.Text = ageTxt
                                Me.txt_Wt0.Text = wtTxt
                                Me.txt_Ht0.Text = htTxt
                                Me.txt_BMI0.Text = bmiTxt
                                Me.txt_Comments0.Text = notesTxt
                                ' Top takes the BMI-based value and Left the age-based one; both
                                ' are in the same units as the controls' other positions.
                                Me.PT_0.Top = (ptY)
                                Me.PT_0.Left = (ptX)
                                Me.PT_0.Visible = True
                            Case 1
                                Me.txt_Date1.Text = dateTxt
                                Me.txt_Age1.Text = ageTxt
                                Me.txt_Wt1.Text = wtTxt
                                Me.txt_Ht1.Text = htTxt
                                Me.txt_BMI1.Text = bmiTxt
                                Me.txt_Comments1.Text = notesTxt
                                Me.PT_1.Top = (ptY)
                                Me.PT_1.Left = (ptX)
                                Me.PT_1.Visible = True
                            Case 2
                                Me.txt_Date2.Text = dateTxt
                                Me.txt_Age2.Text = ageTxt
                                Me.txt_Wt2.Text = wtTxt
                                Me.txt_Ht2.Text = htTxt
                                Me.txt_BMI2.Text = bmiTxt
                                Me.txt_Comments2.Text = notesTxt
                                Me.PT_2.Top = (ptY)
                                Me.PT_2.Left = (ptX)
                                Me.PT_2.Visible = True
                            Case 3
                                Me.txt_Date3.Text = dateTxt
                                Me.txt_Age3.Text = ageTxt
                                Me.txt_Wt3.Text = wtTxt
                                Me.txt_Ht3.Text = htTxt
                                Me.txt_BMI3.Text = bmiTxt
                                Me.txt_Comments3.Text = notesTxt
                                Me.PT_3.Top = (ptY)
                                Me.PT_3.Left = (ptX)
                                Me.PT_3.Visible = True
                            Case 4
                                Me.txt_Date4.Text = dateTxt
                                Me.txt_Age4.Text = ageTxt
                                Me.txt_Wt4.Text = wtTxt
                                Me.txt_Ht4.Text = htTxt
                                Me.txt_BMI4.Text = bmiTxt
                                Me.txt_Comments4.Text = notesTxt
                                Me.PT_4.Top = (ptY)
                                Me.PT_4.Left = (ptX)
                                Me.PT_4.Visible = True
                            Case 5
                                Me.txt_Date5.Text = dateTxt
                                Me.txt_Age5.Text = ageTxt
                                Me.txt_Wt5.Text = wtTxt
                                Me.txt_Ht5.Text = htTxt
                                Me.txt_BMI5.Text = bmiTxt
                                Me.txt_Comments5.Text = notesTxt
                                Me.PT_5.Top = (ptY)
                                Me.PT_5.Left = (ptX)
                                Me.PT_5.Visible = True
                            Case 6
                                Me.txt_Date6.Text = dateTxt
                                Me.txt_Age6.Text = ageTxt
                                Me.txt_Wt6.Text = wtTxt
                                Me.txt_Ht6.Text = htTxt
                                Me.txt_BMI6.Text = bmiTxt
                                Me.txt_Comments6.Text = notesTxt
                                Me.PT_6.Top = (ptY)
                                Me.PT_6.Left = (ptX)
                                Me.PT_6.Visible = True
                            Case 7
                                Me.txt_Date7.Text = dateTxt
                                Me.txt_Age7.Text = ageTxt
                                Me.txt_Wt7.Text = wtTxt
                                Me.txt_Ht7.Text = htTxt
                                Me.txt_BMI7.Text = bmiTxt
                                Me.txt_Comments7.Text = notesTxt
                                Me.PT_7.Top = (ptY)
                                Me.PT_7.Left = (ptX)
                                Me.PT_7.Visible = True
                            Case 8
                                Me.txt_Date8.Text = dateTxt
                                Me.txt_Age8.Text = ageTxt
                                Me.txt_Wt8.Text = wtTxt
                                Me.txt_Ht8.Text = htTxt
                                Me.txt_BMI8.Text = bmiTxt
                                Me.txt_Comments8.Text = notesTxt
                                Me.PT_8.Top = (ptY)
                                Me.PT_8.Left = (ptX)
                                Me.PT_8.Visible = True
                            Case 9
                                Me.txt_Date9.Text = dateTxt
                                Me.txt_Age9.Text = ageTxt
                                Me.txt_Wt9.Text = wtTxt
                                Me.txt_Ht9.Text = htTxt
                                Me.txt_BMI9.Text = bmiTxt
                                Me.txt_Comments9.Text = notesTxt
                                Me.PT_9.Top = (ptY)
                                Me.PT_9.Left = (ptX)
                                Me.PT_9.Visible = True
                            Case 10
                                Me.txt_Date10.Text = dateTxt
                                Me.txt_Age10.Text = ageTxt
                                Me.txt_Wt10.Text = wtTxt
                                Me.txt_Ht10.Text = htTxt
                                Me.txt_BMI10.Text = bmiTxt
                                Me.txt_Comments10.Text = notesTxt
                                Me.PT_10.Top = (ptY)
                                Me.PT_10.Left = (ptX)
                                Me.PT_10.Visible = True
                            Case 11
                                Me.txt_Date11.Text = dateTxt
                                Me.txt_Age11.Text = ageTxt
                                Me.txt_Wt11.Text = wtTxt
                                Me.txt_Ht11.Text = htTxt
                                Me.txt_BMI11.Text = bmiTxt
                                Me.txt_Comments11.Text = notesTxt
                                Me.PT_11.Top = (ptY)
                                Me.PT_11.Left = (ptX)
                                Me.PT_11.Visible = True
                            Case 12
                                Me.txt_Date12.Text = dateTxt
                                Me.txt_Age12.Text = ageTxt
                                Me.txt_Wt12.Text = wtTxt
                                Me.txt_Ht12.Text = htTxt
                                Me.txt_BMI12.Text = bmiTxt
                                Me.txt_Comments12.Text = notesTxt
                                Me.PT_12.Top = (ptY)
                                Me.PT_12.Left = (ptX)
                                Me.PT_12.Visible = True
                            Case 13
                                Me.txt_Date13.Text = dateTxt
                                Me.txt_Age13.Text = ageTxt
                                Me.txt_Wt13.Text = wtTxt
                                Me.txt_Ht13.Text = htTxt
                                Me.txt_BMI13.Text = bmiTxt
                                Me.txt_Comments13.Text = notesTxt
                                Me.PT_13.Top = (ptY)
                                Me.PT_13.Left = (ptX)
                                Me.PT_13.Visible = True
                            ' The fifteenth screening has only a marker, because no text boxes
                            ' exist for row 14.
                            Case 14
                                Me.PT_14.Top = (ptY)
                                Me.PT_14.Left = (ptX)
                                Me.PT_14.Visible = True
                            ' Screenings after the fifteenth are neither listed nor plotted.
                            Case Else

                        End Select

                        idx += 1          ' Bump to the next screening reading.
                    End While
                Else
                    ' A key that does not load exactly one student prints no section.
                    Detail.Visible = False
                End If
            End If

            ' Advanced on every pass, including the stopping pass and passes where the key did not
            ' load, so each key is tried once.
            stdIdx += 1

        Catch ex As Exception
            ' The location tag passed to Err_Hndler identifies this handler in its output.
            Err_Hndler(ex, ReportData.UserCancelled, "RptChartBMI:Detail")
        End Try
    End Sub

End Class
