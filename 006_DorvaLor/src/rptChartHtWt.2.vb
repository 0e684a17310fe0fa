' At report start, the code finds the boys' height/weight chart image in the program folder or its
' AuxFiles subfolder and stores that folder in chartPath. It then requires the girls' chart in the
' same folder, and cancels the report with a message if either image is missing. When data is
' initialized, it counts the distinct student keys in the incoming reader, closes that reader and
' swaps in a new query.
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc

Partial Public Class RptChartHtWt
  Inherits NABaseRpt

  Private Sub RptChartHtWt_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
    ShowRecordCount = False
    Dim imgfn As String = AppPath_pgm & "BoysHtWt.jpg"
    Dim imgPth As String
    If IO.File.Exists(imgfn) Then
      chartPath = AppPath_pgm
    Else
      ' The fallback folder is tried only when the image is not directly in the program folder.
      imgPth = AddSubDir(AppPath_pgm, "AuxFiles")
      imgfn = imgPth & "BoysHtWt.jpg"
      If IO.File.Exists(imgfn) Then
        chartPath = imgPth
      Else
        imgfn = "The file '" & imgfn & "' could not be located." & CRLF
        imgfn = imgfn & "This file is required to display the Ht/Wt data." & CRLF
        imgfn &= "Please download this chart from the Nurse's Aide website."
        SharedFns.ShowMsg(imgfn, "Error in report Generation")
        CancelAR(Me)
        Exit Sub
      End If
    End If
    ' The girls' chart is looked up only in the folder where the boys' chart was found.
    imgfn = chartPath & "GirlsHtWt.jpg"
    If Not IO.File.Exists(imgfn) Then
      imgfn = "The file '" & imgfn & "' could not be located." & CRLF
      imgfn = imgfn & "This file is required to display the Ht/Wt data." & CRLF
      imgfn &= "Please download this chart from the Nurse's Aide website."
      SharedFns.ShowMsg(imgfn, "Error in report Generation")
      CancelAR(Me)
      Exit Sub
    End If
    ' These are reached only when both images exist.
    Scrns = New Screenings
    tStudnts = New Students
    stdList = New List(Of Integer)
  End Sub

  Private Sub RptChartHtWt_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

    Dim stdKey As Integer
    Dim ct As Integer = 0

    Try
      If Cancelled OrElse dr Is Nothing Then Exit Sub
      While dr.Read
        stdKey = drInt(dr, "Student_key")   ' students should only be listed one time
        ' there may be 2 or more screening records for a single student
        If Not stdList.Contains(stdKey) Then
          stdList.Add(stdKey)
          ct += 1
        End If
      End While
      DB_Access.CloseDataReader(dr)

      ReportData.callingForm.Progress = ct
      ' The distinct count sets both the progress value and the TOP limit of the replacement
      ' query.
      ReportData.RetrieveData(1, "Select top " & ct.ToString & " Student_Key from Students (Nolock)")
      dr = ReportData.Recordset

    Catch ex As Exception
      Err_Hndler(ex, ReportData.UserCancelled, "RptChartHtWt:DataInitialize")
    End Try
  End Sub

End Class
