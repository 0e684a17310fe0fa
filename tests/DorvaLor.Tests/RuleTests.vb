Imports DorvaLor
Imports NAV4_DBAcc
Imports Xunit

''' <summary>The rules under the reports: criteria to SQL, table joins, state immunization categories, screening limits.</summary>
<Collection("Reports")>
Public Class RuleTests
    Implements IClassFixture(Of ReportFixture)

    Public Sub New(fixture As ReportFixture)
    End Sub

    Private Shared Function Item(col As String, typ As sqlItem.sqlItemDataType, comps As String, sel As String) As sqlItem
        Return New sqlItem(0) With {.Type = sqlItem.sqlItemType.Direct, .Level = 1, .DataType = typ, .DataLength = 40,
                                    .TableName = "Students", .ColumnName = col, .Comparators = comps, .DataSelected = sel}
    End Function

    <Fact>
    Public Sub SQL_Where_turns_each_comparator_into_its_condition()
        Dim abbr As String = Share_Rpts.Table_Abbr("Students")
        Dim crit As New sqlItems
        crit.Add(Item("Last_Name", sqlItem.sqlItemDataType.StringItem, "%", "oe"))
        Dim w As String = crit.SQL_Where(New GenericReport)
        Assert.StartsWith("Where ", w)
        Assert.Contains(abbr & ".Last_Name Like '%oe%'", w)

        crit = New sqlItems
        crit.Add(Item("Date_of_Birth", sqlItem.sqlItemDataType.DateItem, "-", "1/1/2016 - 1/1/2015"))
        w = crit.SQL_Where(New GenericReport)
        ' Bounds given high to low are swapped.
        Assert.Contains(".Date_of_Birth Between '2015/01/01' And '2016/01/01'", w)

        ' A date that is no date gives no condition at all.
        crit = New sqlItems
        crit.Add(Item("Enrolled", sqlItem.sqlItemDataType.DateItem, "=", "not a date"))
        Assert.Equal("", crit.SQL_Where(New GenericReport))
    End Sub

    <Fact>
    Public Sub SQL_From_joins_the_tables_on_their_keys()
        Dim tbls As New ObjectModel.Collection(Of String) From {"Students", "Visit_Log"}
        Dim from As String = New sqlItems().SQL_From(tbls)
        Assert.Equal("From Students As Std (NoLock) Left Join Visit_Log as VL (NoLock) On Std.Student_Key = VL.Student_Key", from.Trim)
        ' The main table named in capitals, as the table list spells it: each table is joined once.
        tbls = New ObjectModel.Collection(Of String) From {"STUDENTS", "Visit_Log", "Visit_Meds"}
        from = New sqlItems().SQL_From(tbls)
        Assert.Contains("Left Join Visit_Meds", from)
        Assert.DoesNotContain("Join Students", from)
    End Sub

    <Fact>
    Public Sub GetSQLStatement_leaves_no_empty_or_unjoined_sort()
        ' With no sort chosen, the assessment list has no Order By at all.
        Assert.DoesNotContain("Order By", clsRptList.Get_RptByName("ImpAssess").GetSQLStatement(1))
        ' The non-compliant list drops an immunization-name sort, since that table is not joined.
        Dim rpt As GenericReport = clsRptList.Get_RptByName("ImmNonCompStuds")
        rpt.sqlClause_OrderBy = "Order By " & Share_Rpts.Table_Abbr("State_Immunizations") & ".Immuniz_Name asc"
        Assert.DoesNotContain("Immuniz_Name", rpt.GetSQLStatement(1))
    End Sub

    <Fact>
    Public Sub GetSQLStatement_counts_a_handed_over_sub_select_with_no_column_list()
        ' SQL Server reads a parenthesized word after the derived table's name as its column list.
        For Each name As String In {"Visit_Mid", "Visit_TchrSumry"}
            Dim rpt As GenericReport = clsRptList.Get_RptByName(name)
            RptStuf.SQL_Stmt_Set(rpt, "Select VL.Student_Key, VL.Visit_No From Visit_Log As VL Order By VL.Visit_No")
            Assert.EndsWith("From Visit_Log As VL ) as tmp", rpt.GetSQLStatement(0))
        Next
    End Sub

    <Fact>
    Public Sub State_rules_rank_the_immunization_categories()
        Dim why As String = ""
        ' A permanent medical exemption outranks an incomplete series, which outranks up to date.
        Assert.Equal(CInt(ImmVaccine.Category.Perm_Med), State_ImmReqs.OR_Category_Primary(New List(Of Integer) From {ImmVaccine.Category.Incomplete, ImmVaccine.Category.Perm_Med}, why))
        Assert.Equal(CInt(ImmVaccine.Category.Incomplete), State_ImmReqs.OR_Category_Primary(New List(Of Integer) From {ImmVaccine.Category.Up_To_Date, ImmVaccine.Category.Incomplete}, why))
        ' Tdap is not required below grade 7.
        Assert.Equal(CInt(ImmVaccine.Category.Not_Reqd), State_ImmReqs.OR_IsRequiredIn(1019, 120, 5, #9/1/2024#, why))
        Assert.Equal("Not required", why)
    End Sub

    <Fact>
    Public Sub Calc_BMI_and_screening_limits()
        Assert.Equal(22.9, Share_Rpts.Calc_BMI(66, 142), 1)
        ' Too small a height or weight gives no BMI.
        Assert.Equal(0, Share_Rpts.Calc_BMI(20, 100))
        Assert.Equal(0, Share_Rpts.Is_Abnormal_Screening("Spinal", "N/A"))
        Assert.Equal(1, Share_Rpts.Is_Abnormal_Screening("Spinal", "6"))
        Assert.Equal(2, Share_Rpts.Is_Abnormal_Screening("Spinal", "8"))
        Assert.Equal(3, Share_Rpts.Is_Abnormal_Screening("Spinal", "curved"))
        ' A blank dental result is no pass.
        Assert.Equal(0, Share_Rpts.Is_Abnormal_Screening("Dental", "OK"))
        Assert.Equal(1, Share_Rpts.Is_Abnormal_Screening("Dental", ""))
    End Sub

    <Fact>
    Public Sub Elapsed_Time_keeps_a_missing_time_on_the_clock()
        ' A missing start is five minutes before the end, a missing end five after the start.
        Dim tin As Integer = 0, tout As Integer = 1002
        Assert.Equal(5, Share_Rpts.Elapsed_Time(tin, tout))
        Assert.Equal(957, tin)
        tin = 1058 : tout = 0
        Assert.Equal(5, Share_Rpts.Elapsed_Time(tin, tout))
        Assert.Equal(1103, tout)
        ' After 23:55 the end is midnight.
        tin = 2358 : tout = 0
        Assert.Equal(2, Share_Rpts.Elapsed_Time(tin, tout))
    End Sub
End Class

<CollectionDefinition("Reports", DisableParallelization:=True)>
Public Class ReportsCollection
End Class
