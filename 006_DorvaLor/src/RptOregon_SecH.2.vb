Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Partial Public Class RptOregon_SecH

#Region " Local Variable Declarations "

    Inherits NABaseRpt
    ''' <summary>
    ''' These controls are Private, so only code inside this class, across all of its partial parts,
    ''' can read or set them.
    ''' </summary>
    Private WithEvents lbl_30 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Declaration order here does not set where a control prints; ActiveReports places each
    ''' control by its own Location within the section it was added to, so lbl_29 listed before
    ''' lbl_03 says nothing about layout.
    ''' </summary>
    Private WithEvents lbl_29 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_03 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' TextBox controls get their printed value either from a DataField binding or from code that
    ''' sets Text before the section renders; each field holds Nothing until an instance is
    ''' assigned, so touching it earlier throws a NullReferenceException.
    ''' </summary>
    Private WithEvents txt_GradesServed As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Total_Enrollment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_StudsNotCounted As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_AdjustedEnrollment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Because these are WithEvents fields, a method in any partial part can handle their events
    ''' with a Handles clause, and assigning a new control to the field moves those handlers to the
    ''' new instance automatically.
    ''' </summary>
    Private WithEvents txt_Studs_K_7_HepA As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_31 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_32 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_01 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_StudsWithAll As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_04 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' The AllReq_ text boxes are interleaved with numbered labels; renaming any field means
    ''' updating every reference and Handles clause too, since Visual Basic binds them by name at
    ''' compile time.
    ''' </summary>
    Private WithEvents txt_AllReq_DTP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_05 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_AllReq_Varicella As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_06 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_AllReq_Measles As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_07 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_AllReq_Polio As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_08 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_AllReq_MMR As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_09 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_AllReq_HepB As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_11 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Changing a field's declared type from TextBox to Label or back changes which properties and
    ''' events code can use on it, so every reference must still compile against the new type.
    ''' </summary>
    Private WithEvents txt_MedExempts As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMedExempts As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NoRecord As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMed_Module As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_NonMed_HCP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' The NonMedEx_ text boxes follow the same pattern as the AllReq_ ones, with labels lbl_18 to
    ''' lbl_26 interleaved among them; the label numbers do not run in declaration order, so look a
    ''' label up by its name rather than by its position in this list.
    ''' </summary>
    Private WithEvents txt_NonMedEx_DTP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_20 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_21 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_19 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMedEx_Varicella As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_22 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMedEx_Polio As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_23 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMedEx_Measles As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_24 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMedEx_Rubella As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_NonMedEx_Mumps As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_NonMedEx_HepA As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_25 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMedEx_HepB As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_26 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_27 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Every control declared here, txt_AllNonMedExempts included, reaches the page only after it
    ''' is added to a section's Controls collection; a field that is declared but never added prints
    ''' nothing.
    ''' </summary>
    Private WithEvents txt_AllNonMedExempts As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' A PageBreak control starts a new page at its position within its section, so moving it
    ''' changes which controls print on the following page.
    ''' </summary>
    Private WithEvents PageBreak1 As GrapeCity.ActiveReports.SectionReportModel.PageBreak
    ''' <summary>
    ''' Label1 through Label10 keep default-style names unlike the lbl_ scheme; refer to them by
    ''' these exact names, as any rename breaks code that references them.
    ''' </summary>
    Private WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label

#End Region

End Class
