' Prints one detail row per student from a flat string list that holds four entries per student:
' key, name, grade and a code. DataInitialize asks for as many Student_Key rows as there are
' complete groups of four, and these rows only drive the detail band. Detail_Format reads each
' group by rowIdx and sizes the row to the address's line count.
Option Compare Text
Public Class RptOregonComplSub3
    Inherits NABaseRpt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        lcl_Data = New List(Of String)
    End Sub

    Private lcl_Data As List(Of String)
    Public Property Data As List(Of String)
        Set(value As List(Of String))
            lcl_Data = value
        End Set
        Get
            Data = lcl_Data
        End Get
    End Property

    Private Sub RptOregonComplSub3_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ShowRecordCount = False

    End Sub

    Private Sub RptOregonComplSub3_DataInitialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        Dim lcl_SQL As String
        ' Fewer than four entries make no complete student. Otherwise, 12 entries give Top 3.
        If lcl_Data.Count < 4 Then
            lcl_SQL = "Select Student_Key From Students Where Student_Key < -999"
        Else
            lcl_SQL = "Select Top " & (lcl_Data.Count \ 4).ToString & " Student_Key From Students"
        End If
        ReportData.RetrieveData(1, lcl_SQL)
        dr = ReportData.Recordset
    End Sub
    Private rowIdx As Integer
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Try
            ' This guard covers the case where no complete group remains. For example, 10 entries
            ' allow rowIdx 0 and 1 only.
            If (rowIdx * 4) >= lcl_Data.Count Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                StopReading = True
                Exit Sub
            End If
            Dim stu_key As Integer = rowIdx * 4
            Dim lcl_add As String = Get_Student_Address(CInt(lcl_Data(stu_key)))
            txt_Parent.Text = lcl_add
            ' Row height follows the line breaks in the address: 3 carriage returns give (3+2)/5 =
            ' 1.0.
            Dim lcl_height As Single = (Count_Chars(lcl_add, System.Convert.ToChar(13)) + 2) / 5.0F
            txt_StudName.Text = lcl_Data(stu_key + 1)
            txt_Grade.Text = lcl_Data(stu_key + 2)
            chk_NoRec.Checked = (lcl_Data(stu_key + 3) = "7")
            txt_StudName.Height = lcl_height - chk_NoRec.Height
            txt_Grade.Height = lcl_height
            txt_Parent.Height = lcl_height
            Field1.Height = lcl_height
            Field2.Height = lcl_height
            Field3.Height = lcl_height
            Field4.Height = lcl_height
            Field5.Height = lcl_height
            Do_Events()
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptOregonComplSub3:Format")
        Finally
            ' The Finally block advances rowIdx even after an error, so a failing group is skipped
            ' rather than retried, and reading stops after the last complete group.
            rowIdx += 1
            If (rowIdx * 4) >= lcl_Data.Count Then
                StopReading = True
            End If
        End Try
    End Sub

End Class
