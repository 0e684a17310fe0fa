' Prints one height/weight growth chart per student, one student per Detail.Format pass, walking
' the keys in stdList with a Static index that survives between passes. For each key it loads the
' student, picks the boys' or girls' chart image, and clears every table row and plotted point. It
' then loads that student's "Ht/Wt" screenings into Scrns and writes each one to a numbered slot.
' Slots 0 through 8 get date, age, weight, height and BMI text, and slots 0 through 14 get a
' height point and a weight point placed on the chart. Option Compare Text makes the string
' comparisons here, such as the gender check and the image path check, ignore case.
Option Compare Text

Imports NAV4_DBAcc
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel

Partial Public Class RptChartHtWt
    Inherits NABaseRpt

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        ' Every real ImgPath ends in a chart file name, so this starting value never matches and
        ' the first student always loads an image; after that the image is reloaded only when the
        ' gender differs from the previous student's.
        Static PrevPath As String = "XYZ!@#"                'PrevPath initial value must be unique for each rpt
        Static std_Index As Int32 = 0                        'Must be Static so holds value across calls

        Dim ImgPath As String
        Dim sNxtDate As String
        Dim NxtAge As String
        Dim ix As Int32
        Dim StdName As String
        Dim DOB As Date
        Dim NxtWt As String
        Dim NxtHt As String
        Dim NxtHt1 As Double
        Dim NxtWt1 As Double
        Dim NxtBMI As String

        Dim ageMos As Int32
        Dim bmi As Double
        Dim ageX, htY, wtY As Single
        Dim isBoy As Boolean

        Try
            ' std_Index is the position in stdList of the next student; once it reaches the count,
            ' every key has been handled, so StopReading is set instead of loading anyone.
            If std_Index >= stdList.Count Then
                StopReading = True
            Else
                ' Cleared before the lookup so no row from the previous student stays in the
                ' collection.
                tStudnts.Clear()
                ' Visibility stays set on the section between passes, so it has to be turned back
                ' on after a key that failed to load has hidden it.
                Detail.Visible = True
                If tStudnts.Load_col("Student_Key = " & stdList(std_Index).ToString, False) = 1 Then
                    StdName = tStudnts(0).FullName(False)
                    DOB = tStudnts(0).Date_of_Birth
                    StdName = StdName & "   DOB: " & DOB.ToString("M/d/yy")
                    txt_Name.Text = StdName

                    If tStudnts(0).Gender = "M" Then
                        isBoy = True
                        ImgPath = chartPath & "BoysHtWt.jpg"
                    Else
                        isBoy = False
                        ImgPath = chartPath & "GirlsHtWt.jpg"
                    End If
                    If ImgPath <> PrevPath Then                                                   'only change if image has changed
                        ' The old image is held and disposed only after the new one is assigned,
                        ' so the control never points at a disposed image.
                        Dim oldImg As System.Drawing.Image = Img_Chart.Image
                        Img_Chart.Image = System.Drawing.Image.FromFile(ImgPath)
                        If oldImg IsNot Nothing Then oldImg.Dispose()
                        PrevPath = ImgPath
                    End If                 'load picture

                    ' Every slot is blanked and every point hidden first, so a student with fewer
                    ' screenings than the previous one shows no leftover values; after a student
                    ' with 5 rows, a student with 2 rows leaves slots 2 to 4 empty.
                    txt_Date0.Text = "" : txt_Age0.Text = "" : txt_Wt0.Text = "" : txt_Ht0.Text = ""
                    txt_BMI0.Text = ""
                    pt_H0.Visible = False : pt_W0.Visible = False

                    txt_Date1.Text = "" : txt_Age1.Text = "" : txt_Wt1.Text = "" : txt_Ht1.Text = ""
                    txt_BMI1.Text = ""
                    pt_H1.Visible = False : pt_W1.Visible = False

                    txt_Date2.Text = "" : txt_Age2.Text = "" : txt_Wt2.Text = "" : txt_Ht2.Text = ""
                    txt_BMI2.Text = ""
                    pt_H2.Visible = False : pt_W2.Visible = False

                    txt_Date3.Text = "" : txt_Age3.Text = "" : txt_Wt3.Text = "" : txt_Ht3.Text = ""
                    txt_BMI3.Text = ""
                    pt_H3.Visible = False : pt_W3.Visible = False

                    txt_Date4.Text = "" : txt_Age4.Text = "" : txt_Wt4.Text = "" : txt_Ht4.Text = ""
                    txt_BMI4.Text = ""
                    pt_H4.Visible = False : pt_W4.Visible = False

                    txt_Date5.Text = "" : txt_Age5.Text = "" : txt_Wt5.Text = "" : txt_Ht5.Text = ""
                    txt_BMI5.Text = ""
                    pt_H5.Visible = False : pt_W5.Visible = False

                    txt_Date6.Text = "" : txt_Age6.Text = "" : txt_Wt6.Text = "" : txt_Ht6.Text = ""
                    txt_BMI6.Text = ""
                    pt_H6.Visible = False : pt_W6.Visible = False

                    txt_Date7.Text = "" : txt_Age7.Text = "" : txt_Wt7.Text = "" : txt_Ht7.Text = ""
                    txt_BMI7.Text = ""
                    pt_H7.Visible = False : pt_W7.Visible = False

                    txt_Date8.Text = "" : txt_Age8.Text = "" : txt_Wt8.Text = "" : txt_Ht8.Text = ""
                    txt_BMI8.Text = ""
                    pt_H8.Visible = False : pt_W8.Visible = False

                    ' Slots 9 to 14 have only chart points and no text boxes.
                    pt_H9.Visible = False : pt_W9.Visible = False
                    pt_H10.Visible = False : pt_W10.Visible = False
                    pt_H11.Visible = False : pt_W11.Visible = False
                    pt_H12.Visible = False : pt_W12.Visible = False
                    pt_H13.Visible = False : pt_W13.Visible = False
                    pt_H14.Visible = False : pt_W14.Visible = False

                    ' Get_Scrns loads the student's "Ht/Wt" screenings into Scrns; its return
                    ' value is replaced at once by the loop counter, which also serves as the slot
                    ' number in the Select below.
                    ix = Scrns.Get_Scrns(tStudnts(0).Student_Key, "Ht/Wt")
                    For ix = 0 To (Scrns.Count - 1)
                        With Scrns(ix)
                            ' A date before 1/3/1900 prints blank, but the same date is still
                            ' passed to Calc_Age below.
                            If (.Screening_Date < #1/3/1900#) Then
                                sNxtDate = ""
                            Else
                                sNxtDate = .Screening_Date.ToString("M/dd/yy")
                            End If

                            ' Height and weight come back through these two Double arguments and
                            ' feed the text, the BMI and the point positions.
                            .HtWtParse(NxtHt1, NxtWt1)
                            NxtHt = NxtHt1.ToString
                            NxtWt = NxtWt1.ToString

                            ' The result is treated as months: divided by 12 for the years and
                            ' taken mod 12 for the months part.
                            ageMos = NAV4_DBAcc.SharedFns.Calc_Age(DOB, .Screening_Date)

                            ' Over 240 months the age text is blank; from 217 to 240 the years are
                            ' capped at 18 and the months kept, so 230 months becomes 216 + 2 =
                            ' 218 and prints "18y 2m".
                            If ageMos > (12 * 20) Then       'greater than 20 years
                                NxtAge = ""                                   'display nothing
                            Else
                                If ageMos > (12 * 18) Then ageMos = 12 * 18 + (ageMos Mod 12)  'chart is 0 - 18 years
                                NxtAge = (ageMos \ 12).ToString & "y " & (ageMos Mod 12).ToString("0") & "m"
                            End If

                        End With

                        ' The formula takes pounds and inches: 2.2046 converts pounds to kilograms
                        ' and 39.37 inches to meters, giving kg/m². For example, 100 lb and 60 in
                        ' give 45.36 / 1.524² ≈ 19.5. A height of 1 or less gives a BMI of 0
                        ' instead of dividing by a value near zero.
                        If NxtHt1 > 1.0# Then
                            bmi = NxtWt1 / 2.2046 / ((NxtHt1 / 39.37) ^ 2)
                        Else : bmi = 0.0#
                        End If
                        ' "##0.0" always shows one decimal place, so a BMI of 0 prints "0.0".
                        NxtBMI = bmi.ToString("##0.0")

                        ' Each reading becomes a chart position. ageX grows with age, while htY
                        ' and wtY shrink as height or weight grows, so larger values sit higher on
                        ' the image, and 12.5/300 is subtracted from all three. For a boy aged 120
                        ' months at 56 in and 70 lb: ageX = 2.99 + 0.45 − 0.042 ≈ 3.40, htY =
                        ' 20/7.1 + 0.57 − 0.042 ≈ 3.35, wtY = 160/39.2 + 3.52 − 0.042 ≈ 7.56.
                        If isBoy Then
                            ageX = ageMos / 12.0! * 0.299 + 0.45 - (12.5 / 300)
                            htY = (76 - NxtHt1) / 7.1 + 0.57 - (12.5 / 300)
                            wtY = (230 - NxtWt1) / 39.2 + 3.52 - (12.5 / 300)
                        Else
                            ' The girls' chart uses its own age scale and offset and slightly
                            ' different height and weight offsets; the height and weight scales
                            ' match the boys'.
                            ageX = ageMos / 12.0! * 0.294 + 0.43 - (12.5 / 300)
                            htY = (76 - NxtHt1) / 7.1 + 0.5 - (12.5 / 300)
                            wtY = (230 - NxtWt1) / 39.2 + 3.42 - (12.5 / 300)
                        End If

                        ' The loop counter picks the slot; a 16th or later screening matches no
                        ' Case and is neither listed nor plotted.
                        Select Case ix
                            Case 0
                                txt_Date0.Text = sNxtDate : txt_Age0.Text = NxtAge : txt_Wt0.Text = NxtWt
                                txt_Ht0.Text = NxtHt : txt_BMI0.Text = NxtBMI
                                pt_H0.Top = htY : pt_H0.Left = ageX : pt_H0.Visible = True

                                pt_W0.Top = wtY : pt_W0.Left = ageX : pt_W0.Visible = True
                            Case 1
                                txt_Date1.Text = sNxtDate : txt_Age1.Text = NxtAge : txt_Wt1.Text = NxtWt
                                txt_Ht1.Text = NxtHt : txt_BMI1.Text = NxtBMI
                                pt_H1.Top = htY : pt_H1.Left = ageX : pt_H1.Visible = True

                                pt_W1.Top = wtY : pt_W1.Left = ageX : pt_W1.Visible = True
                            Case 2
                                txt_Date2.Text = sNxtDate : txt_Age2.Text = NxtAge : txt_Wt2.Text = NxtWt
                                txt_Ht2.Text = NxtHt : txt_BMI2.Text = NxtBMI
                                pt_H2.Top = htY : pt_H2.Left = ageX : pt_H2.Visible = True

                                pt_W2.Top = wtY : pt_W2.Left = ageX : pt_W2.Visible = True
                            Case 3
                                txt_Date3.Text = sNxtDate : txt_Age3.Text = NxtAge : txt_Wt3.Text = NxtWt
                                txt_Ht3.Text = NxtHt : txt_BMI3.Text = NxtBMI
                                pt_H3.Top = htY : pt_H3.Left = ageX : pt_H3.Visible = True

                                pt_W3.Top = wtY : pt_W3.Left = ageX : pt_W3.Visible = True
                            Case 4
                                txt_Date4.Text = sNxtDate : txt_Age4.Text = NxtAge : txt_Wt4.Text = NxtWt
                                txt_Ht4.Text = NxtHt : txt_BMI4.Text = NxtBMI
                                pt_H4.Top = htY : pt_H4.Left = ageX : pt_H4.Visible = True
                                pt_W4.Top = wtY : pt_W4.Left = ageX : pt_W4.Visible = True
                            Case 5
                                txt_Date5.Text = sNxtDate : txt_Age5.Text = NxtAge : txt_Wt5.Text = NxtWt
                                txt_Ht5.Text = NxtHt : txt_BMI5.Text = NxtBMI
                                pt_H5.Top = htY : pt_H5.Left = ageX : pt_H5.Visible = True
                                pt_W5.Top = wtY : pt_W5.Left = ageX : pt_W5.Visible = True
                            Case 6
                                txt_Date6.Text = sNxtDate : txt_Age6.Text = NxtAge : txt_Wt6.Text = NxtWt
                                txt_Ht6.Text = NxtHt : txt_BMI6.Text = NxtBMI
                                pt_H6.Top = htY : pt_H6.Left = ageX : pt_H6.Visible = True
                                pt_W6.Top = wtY : pt_W6.Left = ageX : pt_W6.Visible = True
                            Case 7
                                txt_Date7.Text = sNxtDate : txt_Age7.Text = NxtAge : txt_Wt7.Text = NxtWt
                                txt_Ht7.Text = NxtHt : txt_BMI7.Text = NxtBMI
                                pt_H7.Top = htY : pt_H7.Left = ageX : pt_H7.Visible = True
                                pt_W7.Top = wtY : pt_W7.Left = ageX : pt_W7.Visible = True
                            Case 8
                                txt_Date8.Text = sNxtDate : txt_Age8.Text = NxtAge : txt_Wt8.Text = NxtWt
                                txt_Ht8.Text = NxtHt : txt_BMI8.Text = NxtBMI
                                pt_H8.Top = htY : pt_H8.Left = ageX : pt_H8.Visible = True
                                pt_W8.Top = wtY : pt_W8.Left = ageX : pt_W8.Visible = True
                            Case 9
                                ' Screenings 10 to 15 are only plotted and get no table row.
                                pt_H9.Top = htY : pt_H9.Left = ageX : pt_H9.Visible = True
                                pt_W9.Top = wtY : pt_W9.Left = ageX : pt_W9.Visible = True
                            Case 10
                                pt_H10.Top = htY : pt_H10.Left = ageX : pt_H10.Visible = True
                                pt_W10.Top = wtY : pt_W10.Left = ageX : pt_W10.Visible = True
                            Case 11
                                pt_H11.Top = htY : pt_H11.Left = ageX : pt_H11.Visible = True
                                pt_W11.Top = wtY : pt_W11.Left = ageX : pt_W11.Visible = True
                            Case 12
                                pt_H12.Top = htY : pt_H12.Left = ageX : pt_H12.Visible = True
                                pt_W12.Top = wtY : pt_W12.Left = ageX : pt_W12.Visible = True
                            Case 13
                                pt_H13.Top = htY : pt_H13.Left = ageX : pt_H13.Visible = True
                                pt_W13.Top = wtY : pt_W13.Left = ageX : pt_W13.Visible = True
                            Case 14
                                pt_H14.Top = htY : pt_H14.Left = ageX : pt_H14.Visible = True
                                pt_W14.Top = wtY : pt_W14.Left = ageX : pt_W14.Visible = True
                        End Select
                    Next ix
                Else
                    ' A key that does not load exactly one student prints no section.
                    Detail.Visible = False
                End If
            End If
            ' Advanced on every pass that reaches here, including the pass that sets StopReading
            ' and a pass whose key did not load a student.
            std_Index += 1

        Catch ex As Exception
            ' Errors from the lookup, the image load or the plotting go to the shared handler,
            ' together with the report's cancel flag and this handler's label.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptChartHtWt:Detail")
        End Try
    End Sub

End Class
