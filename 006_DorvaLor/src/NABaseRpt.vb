' Serves as a shared base for ActiveReports section reports that read SQL Server rows through a
' GenericReport parameter object. The report engine drives it in order. ReportStart checks that
' UserData matches the parameter object's key, builds the standard page header and footer, and
' picks the orientation and a flat-file name. DataInitialize runs the two RetrieveData calls,
' cancels on zero records and registers one report field per reader column. FetchData then copies
' each reader row into those fields, and ReportEnd prints when the destination is the printer and
' releases the reader, the parameter object and the connection. The public reader dr and the page
' and record counters are state shared by these handlers, the footer updater and WriteFlatFile;
' Option Compare Text makes the = and <> string tests here case-insensitive.
Option Compare Text

Imports System.Data.SqlClient
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc

Partial Public Class NABaseRpt
    Inherits GrapeCity.ActiveReports.SectionReport
    ''''''' Private Variables ''''''''
    Private RptParms As GenericReport
    ''''' ky = a code used to verify RptParms ''''
    Private ky As String
    ''''' Misc. Working Fields/Variables ''''
    Private lclIsSubReport As Boolean
    ''''' [Private] SQL Command used to retrieve DATA ''''
    Private lclSQLSelect As String
    Private lclTag As String
    ''' <summary>
    ''' Once True, every later FetchData call reports end of data without reading. FetchData also
    ''' sets it itself when the reader is missing, closed or exhausted.
    ''' </summary>
    Private lclStopReading As Boolean
    ''' <summary>
    ''' Record counter shown in the footer by UpdateRecCount; PageStart reads it to work out
    ''' lclPageCntOffset.
    ''' </summary>
    Private lclCurRec As Integer
    Private lclShowRecCount As Boolean
    ''' <summary>
    ''' Value of lclCurRec when the current page started (plus one on the first page);
    ''' UpdateRecCount subtracts it to get a per-page count.
    ''' </summary>
    Private lclPageCntOffset As Integer
    Private lclCancelled As Boolean     ''' If TRUE, report will be aborted ''''
    Private lclByPass As Boolean        ''' If TRUE, allows user to cancel report without seeing the report ''''
    ' Fetch - Header
    Private lclFF_PrintHdr As Boolean
    ''' <summary>
    ''' Full path of the tab-separated flat file, built in ReportStart from RptParms.FileName with
    ''' the txt/csv extension swapped, and appended to by WriteFlatFile. lclFF_PrintHdr above stays
    ''' True until the first WriteFlatFile call writes the column-name line.
    ''' </summary>
    Private lclFF_FN As String
    ''''' [Public] Record Saver ''''
    Public dr As SqlDataReader

#Region "Public Props"
    Public Property ByPassRptForm() As Boolean
        Get
            Return lclByPass
        End Get
        Set(value As Boolean)
            lclByPass = value
        End Set
    End Property
    Public Property Cancelled As Boolean
        Get
            Return lclCancelled
        End Get
        Set(value As Boolean)
            lclCancelled = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a value refreshes the footer's record text through UpdateRecCount when
    ''' ShowRecordCount is on. FetchData increments the counter through this setter.
    ''' </summary>
    Public Property CurrentRecord As Integer
        Get
            Return lclCurRec
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclCurRec = 0
            Else
                lclCurRec = value
                If lclShowRecCount Then UpdateRecCount()
            End If
        End Set
    End Property

    Public Property IsSubReport As Boolean
        Get
            Return lclIsSubReport
        End Get
        Set(value As Boolean)
            lclIsSubReport = value
        End Set
    End Property

    ''' <summary>
    ''' ReportData and RptParms read and write the same field, so in ReportEnd setting ReportData to
    ''' Nothing also empties RptParms.
    ''' </summary>
    Public Property ReportData As GenericReport
        Get
            Return RptParms
        End Get
        Set(value As GenericReport)
            RptParms = value
        End Set
    End Property

    Public Property ShowRecordCount As Boolean
        Get
            Return lclShowRecCount
        End Get
        Set(value As Boolean)
            lclShowRecCount = value
        End Set
    End Property

    ''' <summary>
    ''' Report-specific query passed to RetrieveData(1, ...) in DataInitialize. Nothing must not be
    ''' assigned, because Trim is called on the value.
    ''' </summary>
    Public Property SQLSelect As String
        Get
            Return lclSQLSelect
        End Get
        Set(value As String)
            lclSQLSelect = value.Trim ' Prevent errors, cleanup string
        End Set
    End Property

    Public Property StopReading As Boolean
        Get
            Return lclStopReading
        End Get
        Set(value As Boolean)
            lclStopReading = value
        End Set
    End Property

    Public Property Tag As String
        Get
            Return lclTag
        End Get
        Set(value As String)
            lclTag = value.Trim ' Prevent errors, cleanup string
        End Set
    End Property

#End Region

#Region "New, Initialize, DataSource_ConnectionString, ReportStart, DataInitialize"
    ''' <summary>
    ''' Resets every working field to a known default after the designer setup. ShowRecordCount
    ''' starts True, so the footer record counter is on unless a caller turns it off. A failure here
    ''' is only logged, so the object can be left partly set up.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            'Required by ActiveReports Designer
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            RptParms = Nothing
            ky = ""
            lclIsSubReport = False
            lclSQLSelect = ""
            lclTag = ""
            lclStopReading = False
            lclCurRec = 0
            lclShowRecCount = True
            lclPageCntOffset = 0
            lclCancelled = False
            lclByPass = False
            lclFF_PrintHdr = False
            lclFF_FN = ""

            dr = Nothing

        Catch ex As Exception
            RptStuf.Put2File("NABaseRpt.New: Error - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-line description of a reader for error logs: whether it is Nothing, DBNull,
    ''' some other type, or a SqlDataReader with its field count and column names, e.g. "dr has 2
    ''' fields: A, B". All exceptions are caught and turned into part of the returned text.
    ''' </summary>
    Private Function Chk_dr(ByVal drObj As Object) As String
        Dim strRtn As String = "dr=[Unknown]"

        Try
            If drObj Is Nothing Then
                strRtn = "dr is Nothing"
            ElseIf IsDBNull(drObj) Then
                strRtn = "dr is Null"
            Else
                Dim rdr As SqlDataReader = TryCast(drObj, SqlDataReader)
                If rdr Is Nothing Then
                    strRtn = "dr is a " & drObj.GetType().ToString
                Else
                    ' Its an SqlDataReader
                    strRtn = "dr has " & rdr.FieldCount.ToString & " fields: "
                    ' A failure while reading names is appended to the text built so far rather
                    ' than replacing it.
                    Try
                        For i As Integer = 0 To rdr.FieldCount - 1
                            If i > 0 Then strRtn = strRtn & ", "
                            strRtn = strRtn & rdr.GetName(i)
                        Next
                    Catch exdr As Exception
                        strRtn = strRtn & "[Error: " & exdr.Message & "]"
                    End Try
                End If
            End If

        Catch ex As Exception
            strRtn = "Error diagnosing dr: " & ex.Message
        End Try

        Return strRtn
    End Function

    ''' <summary>
    ''' Computes the offset that UpdateRecCount subtracts to count records on the current page. The
    ''' static starts at -1, so on the first page the offset is lclCurRec + 1, and after that it is
    ''' lclCurRec. For example, a page starting at lclCurRec = 40 gets offset 40, and when the
    ''' counter reaches 43 the footer's first number is 3.
    ''' </summary>
    Private Sub NABaseRpt_PageStart(sender As Object, e As EventArgs) Handles Me.PageStart
        Static prv_PageCount As Integer = -1

        lclPageCntOffset = lclCurRec - prv_PageCount
        ' Only the first page sees -1; after that the static stays 0 for this report instance.
        If prv_PageCount <> 0 Then prv_PageCount = 0
    End Sub

    ''' <summary>
    ''' Runs once before data is read. Subreports skip the key check and the header setup so they
    ''' can share this code with their master, but they still go through the flat-file step below.
    ''' </summary>
    Public Sub NABaseRpt_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim usrData As String = ""
        Dim lclFN_Base As String = ""
        Dim lclFN_Ext As String = ""

        Try
            If lclIsSubReport Then
                ' Allow SubReports to use the same datasource and 
                ' setup code as Master reports
            Else
                ' UserData must carry the key. If it is Nothing, ToString throws and the catch
                ' logs the error instead of cancelling.
                usrData = Me.UserData.ToString
                ky = usrData

                ' A mismatch between UserData and the parameter object's key stops the report
                ' before any header is built or data is fetched.
                If RptParms.KeyName <> ky Then
                    SharedFns.ShowMsg("Could not start report.", "Error in report Generation")
                    RptStuf.CancelAR(Me)
                    Return
                End If

                ' Builds the standard header and footer for the requested width. The orientation
                ' set just below repeats the 7.5 inch threshold that CreateHeaderFooter uses, and
                ' it also sets the document printer so printed output matches.
                Me.CreateHeaderFooter(RptParms.PrintWidth)

                RptStuf.Fmt_Rpt_Header(Me) ' Create the report Header
                ' With the half-inch margins set by CreateHeaderFooter, a portrait letter page has
                ' 7.5 inches of printable width, so anything wider switches to landscape.
                If RptParms.PrintWidth > 7.5 Then
                    Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
                    'THESE TWO LINES ARE FOR THE WEB SERVER TO WORK WITH P.C. PRNTER SETTINGS!
                    Me.Document.Printer.Landscape = True
                Else
                    Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
                    'THESE TWO LINES ARE FOR THE WEB SERVER TO WORK WITH P.C. PRNTER SETTINGS!
                    Me.Document.Printer.Landscape = False
                End If
                Do_Events() ' insure report header prints
            End If
            ' Create Flat File
            If RptParms.createFlatFile Then
                ' The flat file sits beside the report file with the extension swapped. A FileName
                ' ending in ".txt" (any case) gives ".csv", and anything else gives ".txt"; e.g.
                ' "out.pdf" becomes "out.txt".
                SharedFns.Split_FnExt(RptParms.FileName.Trim, lclFN_Base, lclFN_Ext)
                ' Set file extension to opposite of FileName
                If String.Compare(lclFN_Ext, "txt", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    lclFN_Ext = "csv"
                Else
                    lclFN_Ext = "txt"
                End If
                lclFF_FN = lclFN_Base & "." & lclFN_Ext
                ' WriteFlatFile only appends, so a file left over from an earlier run is removed
                ' first.
                If IO.File.Exists(lclFF_FN) Then
                    IO.File.Delete(lclFF_FN)
                End If
                ' Requests a column-name line before the first data row written by WriteFlatFile.
                lclFF_PrintHdr = True
            End If
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "NABaseRpt.ReportStart [" & ReportData.ReportName & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Loads data and declares report fields before any FetchData call. numrecs takes the generic
    ''' result count but is forced to 0 when the report-specific query returns less than 1; e.g.
    ''' generic 1 and specific 0 gives 0, which cancels the report. An override must still leave dr
    ''' open and Fields filled, because FetchData depends on both.
    ''' </summary>
    Public Overridable Sub NABaseRpt_DataInitialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Dim numrecs As Integer
        Dim i As Integer

        Try
            ' Retrieve Report Data. Get generic data/info then report specific data
            numrecs = RptParms.RetrieveData(0) ' Get generic report data
            If RptParms.RetrieveData(1, lclSQLSelect) < 1 Then numrecs = 0 ' Report specific data

            Do_Events() ' insure RunOptions form update (if called from VFP as a nested form) does not cause problems

            ' This reader is the one FetchData, WriteFlatFile and ReportEnd all use.
            dr = RptParms.Recordset
            RptParms.callingForm.numRecs = numrecs ' Must Be Done After Data Retrieval In RetrieveData()

            ' Report 0 records
            If numrecs = 0 Then
                ' With dr cleared, any later FetchData call ends at its Nothing check.
                dr = Nothing

                ' Do not print report since there are no records. 
                RptStuf.CancelAR(Me)
                Exit Sub
            End If

            'Populate the data fields from the DataReader
            For i = 0 To dr.FieldCount - 1
                ' Each column name becomes a report field, so FetchData can later set values by
                ' name.
                Me.Fields.Add(dr.GetName(i))
            Next i
            Do_Events() ' N4V4 ap 4
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "NABaseRpt.DataInitialize [" & ReportData.ReportName & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Called by the engine for each detail row. It ends the data (EOF) when dr is missing or
    ''' closed, when StopReading is set, when Fields is absent, or when Read finds no more rows;
    ''' every case except StopReading itself also sets StopReading. Otherwise it copies the current
    ''' row into the fields of the same names, converting each value to text with GenDB.drToString.
    ''' </summary>
    Public Overridable Sub NABaseRpt_FetchData(ByVal sender As Object, ByVal eArgs As GrapeCity.ActiveReports.SectionReport.FetchEventArgs) Handles Me.FetchData
        ' Number of rows read by this report instance, sent to the calling form as progress. As a
        ' Static local it keeps its value across calls and is never reset here.
        Static prevRdrRecNo As Integer = 0

        ' ErrLoc records the last step reached and goes into every error message. A logged
        ' "location=8", for example, means the failure came while assigning a field value.
        Dim ErrLoc As Integer = 0
        Dim fieldIndex As Integer = -1
        Dim msg As String

        Try
            Do_Events() ' N4V4 ip3

            ErrLoc = 1
            If dr Is Nothing Then ' N4V4 ap5
                ErrLoc = 2
                lclStopReading = True
                eArgs.EOF = True
            ElseIf dr.IsClosed Then
                ErrLoc = 3
                lclStopReading = True
                eArgs.EOF = True
            ElseIf lclStopReading Then
                ErrLoc = 4
                eArgs.EOF = True
            ElseIf Me.Fields Is Nothing Then
                ErrLoc = 44
                lclStopReading = True
                eArgs.EOF = True
            ElseIf Not dr.Read() Then
                ' If there is not another row of data
                ErrLoc = 5
                lclStopReading = True
                eArgs.EOF = True
            Else
                'Else, there is another row of data, so populate the fields of the report from the dataReader
                ErrLoc = 6
                Dim lclValue As String = ""

                ' A failure on one column is logged with that column's index. The column gets the
                ' marker "dnd!" after a SQL error or "dnd?" after any other error, and the loop
                ' stops, so the later columns in this row are not assigned on this call.
                For fieldIndex = 0 To dr.FieldCount - 1
                    Try
                        ErrLoc = 7
                        lclValue = dr.GetName(fieldIndex)
                        ErrLoc = 8
                        ' The field is looked up by column name, which relies on DataInitialize
                        ' having added one field per column.
                        Me.Fields.Item(lclValue).Value = GenDB.drToString(dr, fieldIndex, " ")
                        ErrLoc = 9
                    Catch exdr As SqlException
                        ' This error appears if an incorrect fields is used to 
                        ' Catpure SQL Date but it is already correct
                        msg = " {" & Chk_dr(dr) & "}"
                        RptStuf.Err_Hndler(exdr, ReportData.UserCancelled, "NABaseRpt.FetchData(0) [" & ReportData.ReportName & "] (location=" & ErrLoc.ToString & "): i=" & fieldIndex.ToString & msg)
                        Me.Fields.Item(lclValue).Value = "dnd!"
                        Exit For
                    Catch ex As Exception
                        msg = " {" & Chk_dr(dr) & "}"
                        RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "NABaseRpt.FetchData(1) [" & ReportData.ReportName & "] (location=" & ErrLoc.ToString & "): i=" & fieldIndex.ToString & msg)
                        Me.Fields.Item(lclValue).Value = "dnd?"
                        Exit For
                    End Try
                Next

                ErrLoc = 10
                eArgs.EOF = False
                ' Counts only rows actually read, so the progress value equals the number of the
                ' row just loaded.
                prevRdrRecNo += 1

                ErrLoc = 11
                ' Progress is skipped when no calling form is attached to the parameter object.
                If Not RptParms Is Nothing AndAlso Not RptParms.callingForm Is Nothing Then
                    RptParms.callingForm.Progress = prevRdrRecNo
                End If
                ErrLoc = 12
            End If
            Do_Events() ' N4V4 ap 2
            ErrLoc = 13
            ' The record counter advances only on a call that ended the data, and only when
            ' ShowRecordCount is on. Going through the CurrentRecord setter also refreshes the
            ' footer text.
            If eArgs.EOF AndAlso ShowRecordCount Then
                ErrLoc = 14
                CurrentRecord += 1 ' Update RecordCount [if IsDbNull() assigns 0 ]
            End If
            ErrLoc = 15
        Catch ex As Exception
            ' An error outside the per-column handling is logged with the last ErrLoc, the column
            ' index reached and the reader's description.
            msg = " {" & Chk_dr(dr) & "}"
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "NABaseRpt.FetchData(2) [" & ReportData.ReportName & "] (location=" & ErrLoc.ToString & "): i=" & fieldIndex.ToString & msg)
        End Try
    End Sub


    ''' <summary>
    ''' Runs after the last row. It prints directly when the destination is the printer. Then,
    ''' except for reports whose name starts with "OregonCompl", it closes the readers, disposes the
    ''' parameter object and closes the connection.
    ''' </summary>
    Public Sub NABaseRpt_ReportEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportEnd
        '''Setting up for printing from ReportEnd. If Report is set up as Preview, 
        '''   the ReportDestination should also be set to Preview.
        Try
            ' Printing uses the same 7.5 inch threshold as ReportStart to choose the orientation.
            If ReportData.Destination = INAReport.INADestination.Printer Then
                If RptParms.PrintWidth > 7.5 Then
                    Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
                Else
                    Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
                End If
                ' All three arguments are False, so printing goes to the current printer without a
                ' print dialog or a status dialog.
                Me.Document.Print(False, False, False)
            End If

            'THIS CHECK IS TO FIX AN ERROR PRODUCED WHEN THE CHART REPORT IS RUN
            If ReportData.ReportName = "ChartHtWt_BMI" Then
                ' Chart reports get one extra Do_Events before the shared cleanup. The equality
                ' test above is case-insensitive under Option Compare Text, while the StartsWith
                ' test for the Oregon branch uses a case-sensitive comparison.
                Do_Events()
            ElseIf ReportData.ReportName.StartsWith("OregonCompl") Then
                'FORM CLEANS UP PRIOR TO SUBMITTING TO SERVER, NOT DOING IT HERE.
                Exit Sub
            End If

            Do_Events()
            ' Closed and cleared, so a FetchData call after this point ends at its Nothing check.
            If Not dr Is Nothing Then
                RptStuf.DB_Access.CloseDataReader(dr)
                dr = Nothing
            End If
            'This should destroy the object 
            If Not ReportData Is Nothing Then
                If Not ReportData.Recordset Is Nothing Then
                    RptStuf.DB_Access.CloseDataReader(ReportData.Recordset)
                    ReportData.Recordset = Nothing
                End If
                ' Breaks the parameter object's link to this report before the object is disposed.
                ReportData.ActiveReport = Nothing
                ReportData.Dispose()
                ReportData = Nothing
            End If
            If Not RptParms Is Nothing Then
                If Not RptParms.Recordset Is Nothing Then
                    RptStuf.DB_Access.CloseDataReader(RptParms.Recordset)
                    RptParms.Recordset = Nothing
                End If
                RptParms.Dispose()
                RptParms = Nothing
            End If
            ' Closes the RptStuf.DB_Access connection last, after the readers that used it have
            ' been released.
            RptStuf.DB_Access.CloseConnection(False)
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "NABaseRpt.ReportEnd [" & ReportData.ReportName & "]")
        End Try
    End Sub
#End Region

#Region "CreateHeaderFooter, calcTxtBoxpos, UpdateRecCount"
    ''' <summary>
    ''' Builds the standard header and footer at the portrait width of 7.5, which gives an extra
    ''' width of 0.
    ''' </summary>
    Public Sub CreateHeaderFooter()
        CreateHeaderFooter(7.5)
    End Sub

    'SETUP THE HEADER AND FOOTER AREAS OF THE REPORTS, REMOVE UNWANTED SECTIONS
    Public Sub CreateHeaderFooter(ByVal prtWid As Single)
        ' fldWdth2 is the width beyond portrait: right-side items shift right by it, and the title
        ' box and rules grow by it. For example, prtWid 10 gives 2.5, so the title box is 7.0
        ' wide, the school name starts at 7.15 and the rules end at 9.9375. A width below 7.5
        ' gives a negative shift and a portrait layout.
        Dim fldWdth2 As Single = prtWid - 7.5

        Try
            ' A width of 0 leaves the report's own header and footer untouched.
            If prtWid = 0 Then Exit Sub

            'THIS IS EARLY IN THE REPORT (REPORT MIGHT HAVE A WORKING HEADER) SO NO NEED TO WORRY ABOUT A "FLAG"
            'Whatever the standard header will be (we're going to standardize the header sections here), if there's 
            'already something else present delete it here so there's no overwrite of the original...
            Dim section As GrapeCity.ActiveReports.SectionReportModel.Section
            ' These are set from the report's page header and page footer sections below. Both
            ' sections must exist, because a missing one leaves its variable Nothing and the first
            ' use throws into the catch.
            Dim pgHd As GrapeCity.ActiveReports.SectionReportModel.PageHeader = Nothing
            Dim pgFt As GrapeCity.ActiveReports.SectionReportModel.PageFooter = Nothing

            ' Create New Header/Footer labels
            Dim txt_RptName As New GrapeCity.ActiveReports.SectionReportModel.TextBox
            Dim lbl_NurseName As New GrapeCity.ActiveReports.SectionReportModel.Label
            Dim lbl_DateTime As New GrapeCity.ActiveReports.SectionReportModel.Label
            Dim lbl_SchoolName As New GrapeCity.ActiveReports.SectionReportModel.Label
            Dim lbl_Address As New GrapeCity.ActiveReports.SectionReportModel.Label
            Dim Lin_Hdr As New GrapeCity.ActiveReports.SectionReportModel.Line

            Dim Lin_Ftr As New GrapeCity.ActiveReports.SectionReportModel.Line
            Dim lbl_FtrNARpt As New GrapeCity.ActiveReports.SectionReportModel.Label
            Dim lbl_FtpPage As New GrapeCity.ActiveReports.SectionReportModel.Label
            Dim txt_CurPage As New GrapeCity.ActiveReports.SectionReportModel.TextBox
            Dim lbl_FtrOf As New GrapeCity.ActiveReports.SectionReportModel.Label
            Dim txt_TtlPages As New GrapeCity.ActiveReports.SectionReportModel.TextBox
            Dim txt_CurRec As New GrapeCity.ActiveReports.SectionReportModel.TextBox

            ' MAKE SOME ADJUSTMENTS FOR EACH REPORTS
            ' REMOVE ANY EXISTING "HEADER AND FOOTER" SECTIONS
            For jj As Integer = 0 To Me.Sections.Count - 1
                ' Standard controls left by a designer layout or an earlier call are removed by
                ' upper-cased name, so case does not matter. Repeated calls therefore replace
                ' these controls instead of stacking duplicates, and any other controls in the
                ' sections are kept.
                If Me.Sections(jj).Type = GrapeCity.ActiveReports.Document.Section.SectionType.PageHeader Then
                    pgHd = Me.Sections(jj)
                    ' Walks backwards so RemoveAt does not shift the indices still to be visited.
                    For ii As Integer = pgHd.Controls.Count - 1 To 0 Step -1
                        Select Case pgHd.Controls(ii).Name.ToUpper()
                            Case "TXT_RPTNAME"
                                pgHd.Controls.RemoveAt(ii)
                            Case "LBL_NURSENAME"
                                pgHd.Controls.RemoveAt(ii)
                            Case "LBL_DATETIME"
                                pgHd.Controls.RemoveAt(ii)
                            Case "LBL_SCHOOLNAME"
                                pgHd.Controls.RemoveAt(ii)
                            Case "LBL_ADDRESS"
                                pgHd.Controls.RemoveAt(ii)
                            Case "LIN_HDR"
                                pgHd.Controls.RemoveAt(ii)
                        End Select
                    Next ii
                ElseIf Me.Sections(jj).Type = GrapeCity.ActiveReports.Document.Section.SectionType.PageFooter Then
                    pgFt = Me.Sections(jj)
                    For iFt As Integer = pgFt.Controls.Count - 1 To 0 Step -1
                        Select Case pgFt.Controls(iFt).Name.ToUpper()
                            Case "LBL_FTRNARPT"
                                pgFt.Controls.RemoveAt(iFt)
                            Case "LIN_FTR"
                                pgFt.Controls.RemoveAt(iFt)
                            Case "LBL_FTPPAGE"
                                pgFt.Controls.RemoveAt(iFt)
                            Case "LBL_FTROF"
                                pgFt.Controls.RemoveAt(iFt)
                            Case "TXT_TTLPAGES"
                                pgFt.Controls.RemoveAt(iFt)
                            Case "TXT_CURPAGE"
                                pgFt.Controls.RemoveAt(iFt)
                            Case "TXT_CURREC"
                                pgFt.Controls.RemoveAt(iFt)
                        End Select
                    Next iFt
                End If
            Next jj
            'SETUP HEADER FIELDS
            CType(txt_RptName, System.ComponentModel.ISupportInitialize).BeginInit()
            ' BeginInit and EndInit bracket the property setup of each new text box and label; the
            ' two Line controls are not included.
            CType(lbl_NurseName, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(lbl_DateTime, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(lbl_SchoolName, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(lbl_Address, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(lbl_FtrNARpt, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(lbl_FtpPage, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(lbl_FtrOf, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(txt_TtlPages, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(txt_CurPage, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(txt_CurRec, System.ComponentModel.ISupportInitialize).BeginInit()
            ' assign constant values

            'HEADER
            pgHd.Height = pgHd.Height + 0.04
            ' The left column holds the report name, nurse name and run time at fixed 4.5 widths,
            ' with the name box widened by fldWdth2. The right column holds the school name and
            ' address, shifted right by fldWdth2.
            section = pgHd
            section.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {txt_RptName, lbl_NurseName, lbl_DateTime, lbl_SchoolName, lbl_Address, Lin_Hdr})
            txt_RptName.DistinctField = Nothing
            txt_RptName.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 16.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
            txt_RptName.Location = New System.Drawing.PointF(CSng(0.04), CSng(0.06))
            txt_RptName.Name = "txt_RptName"
            txt_RptName.OutputFormat = Nothing
            txt_RptName.Size = New System.Drawing.SizeF(4.5! + fldWdth2, CSng(0.3125))
            txt_RptName.Text = "Report Name"
            txt_RptName.CanGrow = False
            lbl_NurseName.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
            lbl_NurseName.HyperLink = Nothing
            lbl_NurseName.Location = New System.Drawing.PointF(CSng(0.04), CSng(0.38))
            lbl_NurseName.MultiLine = False
            lbl_NurseName.Name = "lbl_NurseName"
            lbl_NurseName.Size = New System.Drawing.SizeF(CSng(4.5), CSng(0.1875))
            lbl_NurseName.Text = "Nurse's Name"
            lbl_DateTime.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, CType((GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold Or GrapeCity.ActiveReports.Document.Drawing.FontStyle.Italic), GrapeCity.ActiveReports.Document.Drawing.FontStyle))
            lbl_DateTime.HyperLink = Nothing
            lbl_DateTime.Location = New System.Drawing.PointF(CSng(0.04), CSng(0.56))
            lbl_DateTime.MultiLine = False
            lbl_DateTime.Name = "lbl_DateTime"
            lbl_DateTime.Size = New System.Drawing.SizeF(CSng(4.5), CSng(0.1875))
            lbl_DateTime.Text = "Run on: 4/18/2001 at 2:30PM"
            lbl_SchoolName.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
            lbl_SchoolName.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
            lbl_SchoolName.HyperLink = Nothing
            lbl_SchoolName.Location = New System.Drawing.PointF(4.65! + fldWdth2, CSng(0.06))
            lbl_SchoolName.MultiLine = False
            lbl_SchoolName.Name = "lbl_SchoolName"
            lbl_SchoolName.Size = New System.Drawing.SizeF(2.75!, CSng(0.1875))
            lbl_SchoolName.Text = "School Name"
            lbl_Address.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
            lbl_Address.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.0!)
            lbl_Address.HyperLink = Nothing
            lbl_Address.Location = New System.Drawing.PointF(4.62! + fldWdth2, CSng(0.25))
            lbl_Address.Name = "lbl_Address"
            lbl_Address.Size = New System.Drawing.SizeF(2.78!, 0.535!)
            lbl_Address.Text = "Address "
            Lin_Hdr.LineWeight = 1.0!
            Lin_Hdr.Name = "lin_Hdr"
            Lin_Hdr.X1 = 0.0!
            Lin_Hdr.X2 = 7.4375! + fldWdth2
            Lin_Hdr.Y1 = 0.79!
            Lin_Hdr.Y2 = 0.79!
            'PAGE FOOTER
            pgFt.CanGrow = True
            ' Footer layout from left to right: the report label, then "Page N of M" and the
            ' record counter at the right edge, all shifted by fldWdth2. The rule sits at the
            ' footer's top edge.
            pgFt.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {lbl_FtrNARpt, Lin_Ftr, lbl_FtpPage, lbl_FtrOf, txt_TtlPages, txt_CurPage, txt_CurRec})
            pgFt.Height = CSng(0.25)
            lbl_FtrNARpt.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.0!)
            lbl_FtrNARpt.HyperLink = Nothing
            lbl_FtrNARpt.Location = New System.Drawing.PointF(0.06!, 0.06!)
            lbl_FtrNARpt.Name = "lbl_FtrNARpt"
            lbl_FtrNARpt.Size = New System.Drawing.SizeF(1.25!, 0.1875!)
            lbl_FtrNARpt.Text = "A Nurse's Aide Report"
            Lin_Ftr.LineWeight = 1.0!
            Lin_Ftr.Name = "Lin_Ftr"
            Lin_Ftr.X1 = 0.0!
            Lin_Ftr.X2 = 7.4375! + fldWdth2
            Lin_Ftr.Y1 = 0.0!
            Lin_Ftr.Y2 = 0.0!
            lbl_FtpPage.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
            lbl_FtpPage.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.0!)
            lbl_FtpPage.HyperLink = Nothing
            lbl_FtpPage.Location = New System.Drawing.PointF(5.55! + fldWdth2, CSng(0.06))
            lbl_FtpPage.Name = "lbl_FtpPage"
            lbl_FtpPage.Size = New System.Drawing.SizeF(CSng(0.5625), CSng(0.1875))
            lbl_FtpPage.Text = "Page"
            txt_CurPage.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
            txt_CurPage.DistinctField = Nothing
            txt_CurPage.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.0!)
            txt_CurPage.Location = New System.Drawing.PointF(6.1125! + fldWdth2, CSng(0.06))
            txt_CurPage.MultiLine = False
            txt_CurPage.Name = "txt_CurPage"
            txt_CurPage.OutputFormat = Nothing
            txt_CurPage.Size = New System.Drawing.SizeF(CSng(0.2925), CSng(0.1875))
            ' With SummaryType PageCount and SummaryRunning All, this box shows the running page
            ' number. txt_TtlPages below has no running setting, so it shows the total page count.
            txt_CurPage.SummaryRunning = GrapeCity.ActiveReports.SectionReportModel.SummaryRunning.All
            txt_CurPage.SummaryType = GrapeCity.ActiveReports.SectionReportModel.SummaryType.PageCount
            txt_CurPage.Text = "1"
            lbl_FtrOf.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
            lbl_FtrOf.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.0!)
            lbl_FtrOf.HyperLink = Nothing
            lbl_FtrOf.Location = New System.Drawing.PointF(6.45! + fldWdth2, CSng(0.06))
            lbl_FtrOf.MultiLine = False
            lbl_FtrOf.Name = "lbl_FtrOf"
            lbl_FtrOf.Size = New System.Drawing.SizeF(0.1875!, 0.1875!)
            lbl_FtrOf.Text = "of"
            txt_TtlPages.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Left
            txt_TtlPages.DistinctField = Nothing
            txt_TtlPages.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.0!)
            txt_TtlPages.Location = New System.Drawing.PointF(6.6375! + fldWdth2, CSng(0.06))
            txt_TtlPages.MultiLine = False
            txt_TtlPages.Name = "txt_TtlPages"
            txt_TtlPages.OutputFormat = Nothing
            txt_TtlPages.Size = New System.Drawing.SizeF(0.2925!, CSng(0.1875))
            txt_TtlPages.SummaryType = GrapeCity.ActiveReports.SectionReportModel.SummaryType.PageCount
            txt_TtlPages.Text = "1"
            txt_CurRec.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Left
            txt_CurRec.DistinctField = Nothing
            txt_CurRec.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.0!)
            txt_CurRec.Location = New System.Drawing.PointF(6.975! + fldWdth2, CSng(0.06))
            txt_CurRec.MultiLine = False
            txt_CurRec.Name = "txt_CurRec"
            txt_CurRec.OutputFormat = Nothing
            txt_CurRec.Size = New System.Drawing.SizeF(0.6!, CSng(0.1875))
            ' Starts empty. UpdateRecCount finds this box by its name and fills it as records are
            ' counted.
            txt_CurRec.Text = ""

            ' Change Margins
            Me.PageSettings.Margins.Bottom = CSng(0.5)
            ' Half-inch margins on every side leave 7.5 inches of printable width on portrait
            ' letter and 10 on landscape, matching the PrintWidth values below.
            Me.PageSettings.Margins.Left = CSng(0.5)
            Me.PageSettings.Margins.Right = CSng(0.5)
            Me.PageSettings.Margins.Top = CSng(0.5)

            ' Any width over 7.5 gives landscape 11 x 8.5 with a 10 inch print width, however much
            ' wider it is. Widths up to 7.5 give portrait 8.5 x 11 with a 7.5 inch print width.
            If fldWdth2 > 0 Then  'landscape
                Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
                Me.PageSettings.PaperHeight = 8.5!
                Me.PageSettings.PaperWidth = 11.0!
                Me.PrintWidth = 10.0!
            Else
                Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
                Me.PageSettings.PaperHeight = 11.0!
                Me.PageSettings.PaperWidth = 8.5!
                Me.PrintWidth = 7.5!
            End If
            Me.ScriptLanguage = "VB.NET"

            CType(txt_RptName, System.ComponentModel.ISupportInitialize).EndInit()
            CType(lbl_NurseName, System.ComponentModel.ISupportInitialize).EndInit()
            CType(lbl_DateTime, System.ComponentModel.ISupportInitialize).EndInit()
            CType(lbl_SchoolName, System.ComponentModel.ISupportInitialize).EndInit()
            CType(lbl_Address, System.ComponentModel.ISupportInitialize).EndInit()

            CType(lbl_FtrNARpt, System.ComponentModel.ISupportInitialize).EndInit()
            CType(lbl_FtpPage, System.ComponentModel.ISupportInitialize).EndInit()
            CType(lbl_FtrOf, System.ComponentModel.ISupportInitialize).EndInit()
            CType(txt_TtlPages, System.ComponentModel.ISupportInitialize).EndInit()
            CType(txt_CurPage, System.ComponentModel.ISupportInitialize).EndInit()
            CType(txt_CurRec, System.ComponentModel.ISupportInitialize).EndInit()

        Catch exc As Exception
            RptStuf.Err_Hndler(exc, ReportData.UserCancelled, "NABaseRpt.CreateHeaderFooter [" & ReportData.ReportName & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Writes "page count:total" into the footer's txt_CurRec box. The first part is lclCurRec
    ''' minus the page offset from PageStart, and the second is lclCurRec - 1 with thousands
    ''' separators; e.g. lclCurRec 1235 with offset 1200 shows "35:1,234".
    ''' </summary>
    Private Sub UpdateRecCount()
        ' Cached per report instance after the first successful lookup. Only the first page-footer
        ' section is searched, and if it has no txt_CurRec box nothing is cached, so the search
        ' repeats on every later call.
        Static Rec_Count As GrapeCity.ActiveReports.SectionReportModel.TextBox = Nothing

        Dim s As String = ""

        Try

            If lclShowRecCount Then
                If Rec_Count Is Nothing Then
                    For ii As Integer = 0 To Me.Sections.Count - 1
                        If Me.Sections(ii).Type = GrapeCity.ActiveReports.Document.Section.SectionType.PageFooter Then
                            For jj As Integer = 0 To Me.Sections(ii).Controls.Count - 1
                                If Me.Sections(ii).Controls(jj).Name.ToUpper() = "TXT_CURREC" Then
                                    Rec_Count = Me.Sections(ii).Controls(jj)
                                    Exit For
                                End If
                            Next
                            Exit For
                        End If
                    Next
                    If Rec_Count Is Nothing Then Exit Sub ' Don't show rec count
                End If

                s = (lclCurRec - lclPageCntOffset).ToString
                s = s & ":" & (lclCurRec - 1).ToString("###,##0")
                Rec_Count.Text = s
            End If
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "NABaseRpt.UpdateRecCount [" & ReportData.ReportName & "]")
        End Try
    End Sub


    ''' <summary>
    ''' Appends the current reader row to the flat file as one tab-separated line. While
    ''' lclFF_PrintHdr is still set from ReportStart, a line of column names is written first. dr
    ''' must be on a row, as after a successful Read in FetchData, and lclFF_FN must already be set.
    ''' A column that cannot be read is written as "dnd!" after a SQL error or "dnd?" after any
    ''' other error.
    ''' </summary>
    Public Sub WriteFlatFile()
        Dim s As String = ""

        Dim lclValue As String = ""
        ' Character code 9 is the tab, used as the separator whatever the file's extension.
        Dim ff_delim As Char = Convert.ToChar(9)
        Dim lclOut As New List(Of String)

        ' Pass 0 writes the header line only if it is still pending and then clears the flag; pass
        ' 1 always writes the data line. The first call therefore adds two lines, and each later
        ' call adds one.
        For lnHdr As Integer = 0 To 1
            If lnHdr = 1 OrElse lclFF_PrintHdr Then
                lclFF_PrintHdr = False
                s = ""

                For i As Integer = 0 To dr.FieldCount - 1
                    Try
                        If lnHdr = 0 Then
                            lclValue = dr.GetName(i) ' Print Headers
                        Else
                            lclValue = GenDB.drToString(dr, i, " ")
                        End If
                    Catch exdr As SqlException
                        lclValue = "dnd!"
                    Catch ex As Exception
                        lclValue = "dnd?"
                    End Try
                    If s.Length > 0 Then s = s & ff_delim
                    s = s & lclValue
                Next
                lclOut.Add(s)
            End If
        Next

        ' Put record(s) to flat file
        IO.File.AppendAllLines(lclFF_FN, lclOut)
    End Sub
#End Region

End Class
