Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports NAV4_DBAcc
Imports Xunit

''' <summary>
''' The layouts written for StudentInfo, Admin and VisitDtl, read as data by the rules WPF loads them with: a state
''' set in XAML runs its handler inside InitializeComponent, before the controls declared after it exist;
''' CntrlHelpers.GetControl finds numbered siblings only in a Grid, DockPanel or StackPanel; a binding path must name
''' a property of the record the code fills the control with; captions and items the code reads back must match.
''' </summary>
Public Class LayoutTests
    Private Shared ReadOnly X As XNamespace = "http://schemas.microsoft.com/winfx/2006/xaml"

    Private Shared Function Layout(file As String) As XElement()
        Dim dir As String = AppContext.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "004_RenneFen"))
            dir = Directory.GetParent(dir.TrimEnd(Path.DirectorySeparatorChar)).FullName
        Loop
        Return XDocument.Load(Path.Combine(dir, "004_RenneFen", "src", file)).Descendants().ToArray()
    End Function

    Private Shared Function NameOf_(e As XElement) As String
        Return If(CStr(e.Attribute(X + "Name")), If(CStr(e.Attribute("Name")), ""))
    End Function

    Private Shared Function Named(doc As XElement(), name As String) As XElement
        Return doc.Single(Function(e) NameOf_(e) = name)
    End Function

    <Fact>
    Public Sub ControlCheckedInXaml_ItsHandlerTouchesNoLaterControl()
        ' layout, control, a control its Checked handler touches (StudentInfo.12, Admin.11, pg2b_Admin)
        For Each c In {({"StudentInfo.3.xaml", "opt_AA2_Alert", "lv_AA2sList"}), ({"StudentInfo.3.xaml", "opt_Relation_0", "txt_RelPhone_0"}),
                       ({"Admin.xaml", "opt_Acts_0", "cmd_DoIt"}), ({"Admin.xaml", "opt_ListType_0", "cmd_ListDelete"}),
                       ({"Admin.xaml", "chk_ExportSave", "txt_StudMove"})}
            Dim doc = Layout(c(0))
            Dim ctl = Named(doc, c(1))
            If CStr(ctl.Attribute("IsChecked")) = "True" Then
                Assert.True(Array.IndexOf(doc, Named(doc, c(2))) < Array.IndexOf(doc, ctl), c(1) & " is checked before " & c(2) & " exists")
            End If
        Next
    End Sub

    <Fact>
    Public Sub NumberedControlsReadThroughGetControl_SitInAGridDockPanelOrStackPanel()
        For Each c In {({"StudentInfo.3.xaml", "txt_BloodPressure_"}), ({"VisitDtl.xaml", "opt_Type_"}), ({"StudentInfo.3.xaml", "chk_Hearing_"}),
                       ({"StudentInfo.3.xaml", "opt_Relation_"}), ({"Admin.xaml", "txt_School_"}), ({"Admin.xaml", "opt_Acts_"})}
            Dim group = Layout(c(0)).Where(Function(e) Regex.IsMatch(NameOf_(e), "^" & c(1) & "\d+$")).ToArray()
            Assert.NotEmpty(group)
            For Each e In group
                Assert.Contains(e.Parent.Name.LocalName, {"Grid", "DockPanel", "StackPanel"})
            Next
        Next
    End Sub

    <Fact>
    Public Sub BindingPaths_NamePropertiesOfTheRecordsTheCodeFillsIn()
        Dim admin = Layout("Admin.xaml")
        ' dg_ImmReqs holds dispImmReq (Admin.12); cbo_Teachers holds Teacherlst_All's Teacher.
        For Each b In Named(admin, "dg_ImmReqs").Descendants().Select(Function(e) CStr(e.Attribute("Binding"))).Where(Function(s) s IsNot Nothing)
            Assert.NotNull(GetType(dispImmReq).GetProperty(b.Replace("{Binding ", "").TrimEnd("}"c)))
        Next
        Dim teacherPath As String = CStr(Named(admin, "cbo_Teachers").Attribute("DisplayMemberPath"))
        Assert.Contains(GetType(Teacher).GetProperties(), Function(p) p.Name = teacherPath AndAlso p.GetIndexParameters().Length = 0)
        ' Fill_MedsList fills cbo_Medlist with ComboBoxItems: a member path would blank their text.
        Assert.Null(Named(Layout("StudentInfo.3.xaml"), "cbo_Medlist").Attribute("DisplayMemberPath"))
    End Sub

    <Fact>
    Public Sub CaptionsItemsAndSizesTheCodeReadsBack_AreTheLayouts()
        Dim admin = Layout("Admin.xaml")
        ' b.xaml.vb opens the grid for editing only on this caption; Admin.15 picks the letter by these indexes.
        Assert.Equal("Allow _Changes", CStr(Named(admin, "cmd_ChgImms").Attribute("Content")))
        Assert.Equal({"General", "Physical Exam", "Scoliosis Screening", "Permission to Share"},
                     Named(admin, "cbo_FormLtrTypes").Elements().Select(Function(e) e.Value).ToArray())
        ' AA2_Checked sets column 0 to 11* or 0*; the description and dates column takes the rest.
        Dim cols = Named(Layout("StudentInfo.3.xaml"), "grd_AA2").Descendants().Where(Function(e) e.Name.LocalName = "ColumnDefinition")
        Assert.Equal({"11*", "89*"}, cols.Select(Function(e) CStr(e.Attribute("Width"))).ToArray())
    End Sub
End Class
