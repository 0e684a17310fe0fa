Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel

Partial Public Class RptChartHtWt
    Inherits NABaseRpt

    Friend WithEvents Img_Chart As GrapeCity.ActiveReports.SectionReportModel.Picture
    Friend WithEvents txt_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents PT_0 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_1 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_2 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_3 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_4 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_5 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_6 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_7 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_8 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_9 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_10 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_11 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_12 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_13 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents PT_14 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H0 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H1 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H2 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H3 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H4 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H5 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H6 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents pt_H7 As GrapeCity.ActiveReports.SectionReportModel.Shape
End Class
