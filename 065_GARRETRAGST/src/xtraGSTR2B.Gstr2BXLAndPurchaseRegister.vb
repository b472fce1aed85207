' Handles the part of the GSTR-2B form that imports a GSTR-2B Excel workbook, stores its B2B and
' B2B-CDNR rows, pulls purchase bills from one or more account databases into the shared table
' dtble_PR, and then starts matching. MatchData drives the flow. It gets a tax period either from
' the month combo or from the chosen workbook, and it saves the workbook rows through dataSaver
' when that period is not stored yet. It then reads the stored date range back with
' Set2BXLDataValues and loads purchase rows before calling StartMatching. The date boxes that
' Set2BXLDataValues fills are what LoadPurchaseRegister reads, so that call must come first. The
' remaining handlers change the grid's group display and expansion, pick the actions offered for a
' row index, and export the grid to Excel.
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports GARRETRA.Common
Imports GARRETRA.License
Imports DevExpress.XtraSplashScreen
Imports MySql.Data.MySqlClient
Imports C1.Win.C1Input
Imports C1.C1Excel
Imports System.IO

Partial Public Class xtraGSTR2B
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Lets the user pick a file name and writes the grid view to it as an Excel workbook.
    ''' Cancelling the dialog or leaving the name blank exports nothing, and any export error is
    ''' shown in a message box instead of being thrown.
    ''' </summary>
    Private Sub ExportData()
        Try
            Using saveFileDialog As XtraSaveFileDialog = New XtraSaveFileDialog()
                If saveFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    If saveFileDialog.FileName.Trim.Length > 0 Then
                        ' The extension is always appended to the chosen name, so a name typed as
                        ' "recon" produces "recon.xlsx".
                        GrdCtrlView.ExportToXlsx(saveFileDialog.FileName + ".xlsx")
                    End If
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[ExportData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the text shown on group rows of the mnthno column with the mnth value of the same
    ''' row. Groups are keyed by the month number but read as a month name.
    ''' </summary>
    Private Sub GridViewView_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles GridViewView.CustomColumnDisplayText
        Dim View As GridView = CType(sender, GridView)
        If View Is Nothing Then Return
        If e.Column.FieldName = "mnthno" AndAlso e.IsForGroupRow Then e.DisplayText = CStr(GridViewView.GetRowCellValue(e.ListSourceRowIndex, "mnth"))
    End Sub

    ''' <summary>
    ''' The link's own caption serves as the toggle state. A caption of "Collapse GSTIN" means the
    ''' groups are open, so the click collapses them and flips the caption, while any other caption
    ''' expands them. The captions set here must stay identical to the one compared, or the toggle
    ''' stops alternating.
    ''' </summary>
    Private Sub HLinkExpGSTIN_Click(sender As Object, e As EventArgs) Handles HLinkExpGSTIN.Click
        If HLinkExpGSTIN.Text = "Collapse GSTIN" Then
            HLinkExpGSTIN.Text = "Expand GSTIN"
            ' Group level 1 is the second grouping level of the view, below the level-0 grouping
            ' that the month link handles.
            GridViewView.CollapseGroupLevel(1)
        Else
            HLinkExpGSTIN.Text = "Collapse GSTIN"
            GridViewView.ExpandGroupLevel(1)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same caption-as-state toggle as the GSTIN link, applied to the outermost group
    ''' level 0.
    ''' </summary>
    Private Sub HLinkExpMonth_Click(sender As Object, e As EventArgs) Handles HLinkExpMonth.Click
        If HLinkExpMonth.Text = "Collapse Month" Then
            HLinkExpMonth.Text = "Expand Month"
            GridViewView.CollapseGroupLevel(0)
        Else
            HLinkExpMonth.Text = "Collapse Month"
            GridViewView.ExpandGroupLevel(0)
        End If
    End Sub

    ''' <summary>
    ''' Works out the tax period of the workbook named in BtnEdtExcel and returns it, passing the
    ''' GSTIN it finds back through cogstin. An empty return means the period could not be found,
    ''' and MatchData then reports an invalid file.
    ''' </summary>
    Private Function Get2BXLTaxPeriod(ByRef cogstin As String) As String
        Get2BXLTaxPeriod = ""
        Dim c1bk As New C1XLBook
        Dim sh_readme As XLSheet
        Dim fno As Integer = 0
        Dim cono As Integer = 0
        Dim finfo As FileInfo = Nothing
        Dim finfo_arr() As String
        Dim mnno As Integer = 0
        Try
            c1bk.Load(BtnEdtExcel.Text)
            ' A workbook with a "READ ME" sheet carries its details in that sheet's cells. The
            ' first four characters of row 3, column 2 must equal the first four characters of the
            ' current database name after "garretra" is removed; for a database named
            ' "garretra1234abc" the comparison is against 1234. Both values go through Integer
            ' conversion, so non-numeric text raises an error that lands in the Catch and yields
            ' an empty period.
            If c1bk.Sheets.Contains("READ ME") Then
                sh_readme = c1bk.Sheets("READ ME")
                fno = sh_readme.Item(3, 2).Value.ToString.Substring(0, 4)
                cono = mysqlConn.Database.Replace("garretra", "").Substring(0, 4)
                ' When the two codes differ, the function returns the empty string and cogstin
                ' keeps whatever value the caller passed in.
                If fno = cono Then
                    cogstin = sh_readme.Item(5, 2).Value.ToString.ToUpper
                    Get2BXLTaxPeriod = sh_readme.Item(4, 2).Value.ToString.ToUpper
                End If
            Else
                ' Without a "READ ME" sheet the file name itself is parsed. It is split on
                ' underscores; the second part is taken as the GSTIN, and the first two characters
                ' of the first part as the month number. A name starting "07_ABC_" gives GSTIN
                ' "ABC" and month 7, which comnFunc.GetMonthName turns into the period.
                finfo = New FileInfo(BtnEdtExcel.Text)
                finfo_arr = finfo.Name.Split("_")
                cogstin = CStr(finfo_arr(1))
                mnno = CInt(finfo_arr(0).Substring(0, 2))
                Get2BXLTaxPeriod = comnFunc.GetMonthName(mnno)
            End If
        Catch ex As Exception
            Get2BXLTaxPeriod = ""
            XtraMessageBox.Show("[Get2BXLTaxPeriod]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The workbook is disposed on every path, including after a load error.
            If Not IsNothing(c1bk) Then c1bk.Dispose()
            finfo = Nothing
            finfo_arr = Nothing
            sh_readme = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies the rows of the workbook's "B2B" and "B2B-CDNR" sheets into storage one row at a time
    ''' through dataSaver, tagging each row with the tax period, GSTIN and company. It returns True
    ''' when both loops finish without an exception. Any failure, such as a missing sheet or a cell
    ''' that will not parse as a date or number, shows a message and returns False.
    ''' </summary>
    Private Function SaveGstr2BXL(taxperiod As String, cogstin As String) As Boolean
        SaveGstr2BXL = False
        Dim c1bk As New C1XLBook
        Dim c1sheet As XLSheet
        Dim c1row As DataRow
        Dim netamt As Double = 0
        Dim overlayHandle As IOverlaySplashScreenHandle = Nothing
        Dim cnt As Integer = 0

        Dim tp_tble As New DataTable

        Try

            dataSaver = New DataSaver

            ' The overlay covers the form during the import and is closed in Finally whatever
            ' happens.
            overlayHandle = comnFunc.ShowProgressPanel(Me)


            c1bk.Load(BtnEdtExcel.Text)
            c1sheet = c1bk.Sheets("B2B")

            ' Sheet rows are zero-based and data starts at index 6, with the rows above holding
            ' headers. Rows whose first cell is blank are skipped, so gaps and trailing empty rows
            ' are ignored.
            For iRow = 6 To c1sheet.Rows.Count - 1
                If c1sheet.Item(iRow, 0).Value.ToString.Trim.Length > 0 Then
                    ' The net amount is the sum of the four amount columns 9 to 12, the same
                    ' values that are also passed separately below. Cells of 0, 9, 9 and 0 give
                    ' 18.
                    netamt = c1sheet.Item(iRow, 9).Value + c1sheet.Item(iRow, 10).Value + c1sheet.Item(iRow, 11).Value +
                             c1sheet.Item(iRow, 12).Value

                    ' The column-4 date is passed in several forms: a dd/MM/yyyy string, a Date,
                    ' an upper-case "MONTH, YYYY" label, and a yyyyMM integer that sorts months in
                    ' calendar order. The column-14 date goes through a dd/MM/yyyy string before
                    ' CDate.
                    dataSaver.SaveGstr2BXLFileData(cogstin, CStr(c1sheet.Item(iRow, 0).Value), CStr(c1sheet.Item(iRow, 1).Value), "",
                                               CStr(c1sheet.Item(iRow, 2).Value), CStr(c1sheet.Item(iRow, 3).Value), "",
                                               Date.Parse(CStr(c1sheet.Item(iRow, 4).Value)).ToString("dd/MM/yyyy"), Date.Parse(CStr(c1sheet.Item(iRow, 4).Value)),
                                               0,
                                               CDbl(c1sheet.Item(iRow, 8).Value), CDbl(c1sheet.Item(iRow, 9).Value),
                                               CDbl(c1sheet.Item(iRow, 10).Value), CDbl(c1sheet.Item(iRow, 11).Value), CDbl(c1sheet.Item(iRow, 12).Value),
                                               0, netamt, 0,
                                               Date.Parse(CStr(c1sheet.Item(iRow, 4).Value)).ToString("MMMM, yyyy").ToUpper,
                                               CInt(Date.Parse(CStr(c1sheet.Item(iRow, 4).Value)).ToString("yyyyMM")), 0,
                                               CDate(Date.Parse(CStr(c1sheet.Item(iRow, 14).Value)).ToString("dd/MM/yyyy")),
                                               "", taxperiod, company_id, "B2B",
                                               mysqlConn)
                End If

                SaveGstr2BXL = True
            Next iRow
            c1sheet = Nothing

            ' The credit and debit note sheet has one more column before the amounts, so each
            ' index is shifted by one compared with "B2B". The date is in column 5, the amounts
            ' are in 9 to 13, the net amount is summed from 10 to 13, and the second date is in
            ' column 21.
            c1sheet = c1bk.Sheets("B2B-CDNR")
            For iRow = 6 To c1sheet.Rows.Count - 1
                If c1sheet.Item(iRow, 0).Value.ToString.Trim.Length > 0 Then
                    netamt = c1sheet.Item(iRow, 10).Value + c1sheet.Item(iRow, 11).Value + c1sheet.Item(iRow, 12).Value + c1sheet.Item(iRow, 13).Value

                    dataSaver.SaveGstr2BXLFileData(cogstin, CStr(c1sheet.Item(iRow, 0).Value), CStr(c1sheet.Item(iRow, 1).Value), "",
                                               CStr(c1sheet.Item(iRow, 2).Value), CStr(c1sheet.Item(iRow, 3).Value), "",
                                               Date.Parse(CStr(c1sheet.Item(iRow, 5).Value)).ToString("dd/MM/yyyy"), Date.Parse(CStr(c1sheet.Item(iRow, 5).Value)),
                                               0,
                                               CDbl(c1sheet.Item(iRow, 9).Value), CDbl(c1sheet.Item(iRow, 10).Value),
                                               CDbl(c1sheet.Item(iRow, 11).Value), CDbl(c1sheet.Item(iRow, 12).Value), CDbl(c1sheet.Item(iRow, 13).Value),
                                               0, netamt, 0,
                                               Date.Parse(CStr(c1sheet.Item(iRow, 5).Value)).ToString("MMMM, yyyy").ToUpper,
                                               CInt(Date.Parse(CStr(c1sheet.Item(iRow, 5).Value)).ToString("yyyyMM")), 0,
                                               CDate(Date.Parse(CStr(c1sheet.Item(iRow, 21).Value)).ToString("dd/MM/yyyy")),
                                               "", taxperiod, company_id, "B2B-CDNR",
                                               mysqlConn)
                End If

                SaveGstr2BXL = True
            Next iRow

        Catch ex As Exception
            SaveGstr2BXL = False
            XtraMessageBox.Show("[SaveGstr2BXL]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(c1bk) Then c1bk.Dispose()
            If Not IsNothing(tp_tble) Then tp_tble.Dispose()
            c1sheet = Nothing
            c1row = Nothing
            comnFunc.CloseProgressPanel(overlayHandle)
        End Try
    End Function

    ''' <summary>
    ''' Reads the stored summary for a tax period and pushes it into the form. The earliest and
    ''' latest dates go into TxtDataFrom and TxtDataTo, the month bounds into minMonthValue and
    ''' maxMonthValue, and the month label into CMB_MONTHS. When no row comes back, the controls
    ''' keep their previous values and LoadPurchaseRegister works with those.
    ''' </summary>
    Private Sub Set2BXLDataValues(taxperiod As String)
        Dim tble As New DataTable

        Try
            tble = dataSaver.GetGstr2BXLDataInfo(taxperiod, CStr(company_id), mysqlConn)
            If tble.Rows.Count > 0 Then
                TxtDataFrom.Text = CStr(tble.Rows(0)("mindt"))
                TxtDataTo.Text = CStr(tble.Rows(0)("maxdt"))
                minMonthValue = CInt(tble.Rows(0)("minmonthval"))
                maxMonthValue = CInt(tble.Rows(0)("maxmonthval"))
                CMB_MONTHS.Text = CStr(tble.Rows(0)("monthsname"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Set2BXLDataValues]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(tble) Then tble.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs LoadPurchaseRegister once for each database that comnFunc.GetAccountDatabases returns
    ''' for the current database, so purchase rows from every listed database land in dtble_PR. Each
    ''' load reports and handles its own errors, and the loop does not look at each load's result,
    ''' so True means the loop reached its end.
    ''' </summary>
    Private Function WritePurchaseRegisterData()
        WritePurchaseRegisterData = False
        Dim datab As New DataTable

        Try
            datab = comnFunc.GetAccountDatabases(2, mysqlConn.Database)

            For Each drow As DataRow In datab.Rows
                LoadPurchaseRegister(databasename:=CStr(drow("db")))
            Next drow

            WritePurchaseRegisterData = True

        Catch ex As Exception
            WritePurchaseRegisterData = False
            XtraMessageBox.Show("[WritePurchaseRegisterData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(datab) Then datab.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Appends the B2B and credit/debit note purchase bills of one database to dtble_PR. The bills
    ''' are filtered by company, reconciliation flag and a date range taken from TxtDataFrom and
    ''' TxtDataTo. It returns True when rows were added or when the database needed no query, and
    ''' False when both queries came back empty or an error occurred.
    ''' </summary>
    Private Function LoadPurchaseRegister(databasename As String) As Boolean
        LoadPurchaseRegister = False
        Dim wcndtn As String = ""
        Dim tble As New DataTable
        Dim compare_tble As String = ""
        Dim max_date As String = Date.Parse(TxtDataTo.Text).ToString("yyyy/MM/dd")
        Dim drow As DataRow
        Dim overlayHandle As IOverlaySplashScreenHandle = Nothing
        ' The range always starts on the first day of the month of TxtDataFrom, so bills dated
        ' earlier in that month are included. The range dates are then written as yyyy/MM/dd for
        ' the SQL text.
        Dim tm_periodfrom_00 As String = "01/" + Date.Parse(TxtDataFrom.Text).ToString("MM") + "/" + Date.Parse(TxtDataFrom.Text).ToString("yyyy")

        Try

            overlayHandle = comnFunc.ShowProgressPanel(Me)

            ' The current database is always queried. Other databases are queried only when
            ' TxtDataFrom falls before currentPeriodFrom; otherwise the condition stays empty and
            ' nothing is read from them.
            If databasename.ToLower = mysqlConn.Database.ToLower Then
                ' g2b_flg selects bills not yet reconciled (0) in the normal view, and reconciled
                ' ones (1) when TSShowCleared is on.
                If Not TSShowCleared.IsOn Then
                    wcndtn = "(billmaster.coid in (" + CStr(company_id) + ")) and (billmaster.g2b_flg=0)" +
                         " and (billmaster.billdate between '" + Date.Parse(tm_periodfrom_00).ToString("yyyy/MM/dd") + "' and '" + max_date + "')"
                Else
                    wcndtn = "(billmaster.coid in (" + CStr(company_id) + ")) and (billmaster.g2b_flg=1)" +
                         " and (billmaster.billdate between '" + Date.Parse(tm_periodfrom_00).ToString("yyyy/MM/dd") + "' and '" + max_date + "')"
                End If
            Else
                If Date.Parse(TxtDataFrom.Text) < currentPeriodFrom Then
                    If Not TSShowCleared.IsOn Then
                        wcndtn = "(billmaster.coid in (" + CStr(company_id) + ")) and (billmaster.g2b_flg=0)" +
                             " and (billmaster.billdate between '" + Date.Parse(tm_periodfrom_00).ToString("yyyy/MM/dd") + "' and '" + max_date + "')"
                    Else
                        wcndtn = "(billmaster.coid in (" + CStr(company_id) + ")) and (billmaster.g2b_flg=1)" +
                             " and (billmaster.billdate between '" + Date.Parse(tm_periodfrom_00).ToString("yyyy/MM/dd") + "' and '" + max_date + "')"
                    End If
                End If
            End If

            If wcndtn.Trim.Length > 0 Then
                ' The procedure name is prefixed with the database name, so the procedure of that
                ' database runs over the shared connection. It receives the whole condition text
                ' as its param_where argument.
                Using adp As New MySqlDataAdapter(databasename + ".gstr2B_B2B", mysqlConn)
                    adp.SelectCommand.CommandType = CommandType.StoredProcedure
                    adp.SelectCommand.Parameters.AddWithValue("param_where", wcndtn)
                    adp.Fill(tble)
                End Using

                If tble.Rows.Count > 0 Then
                    For Each dr As DataRow In tble.Rows
                        ' Columns prefixed b2 are left empty or zero and flg is set to 0, ready
                        ' for the matching step. db records which database each row came from.
                        drow = dtble_PR.NewRow
                        drow("gstin") = dr("gstin")
                        drow("lname") = dr("lname")
                        drow("doc_type") = dr("doc_type")
                        drow("doc_no") = dr("doc_no")
                        drow("b2doc_no") = ""
                        ' doc_dt is stored as a dd/MM/yyyy string, not as a date.
                        drow("doc_dt") = Date.Parse(CStr(dr("doc_dt"))).ToString("dd/MM/yyyy")
                        drow("b2doc_dt") = ""
                        drow("taxbleval") = dr("taxbleval")
                        drow("b2taxbleval") = 0
                        drow("igst") = dr("igst")
                        drow("cgst") = dr("cgst")
                        drow("sgst") = dr("sgst")
                        drow("cess") = dr("cess")
                        drow("taxval") = dr("taxval")
                        drow("b2taxval") = 0
                        drow("flg") = 0
                        drow("id") = dr("id")
                        drow("mnth") = dr("mnth")
                        drow("mnthno") = dr("mnthno")
                        drow("menutype") = dr("menutype")
                        drow("fdate") = ""
                        drow("db") = databasename
                        dtble_PR.Rows.Add(drow)
                    Next dr
                    LoadPurchaseRegister = True
                End If

                ' Reset drops both rows and columns, so the second Fill builds the schema of the
                ' note result afresh.
                tble.Reset()

                Using adp As New MySqlDataAdapter(databasename + ".gstr2B_CDNR", mysqlConn)
                    adp.SelectCommand.CommandType = CommandType.StoredProcedure
                    adp.SelectCommand.Parameters.AddWithValue("param_where", wcndtn)
                    adp.Fill(tble)
                End Using

                If tble.Rows.Count > 0 Then
                    For Each dr As DataRow In tble.Rows
                        drow = dtble_PR.NewRow
                        drow("gstin") = dr("gstin")
                        drow("lname") = dr("lname")
                        drow("doc_type") = dr("doc_type")
                        drow("doc_no") = dr("doc_no")
                        drow("b2doc_no") = ""
                        drow("doc_dt") = Date.Parse(CStr(dr("doc_dt"))).ToString("dd/MM/yyyy")
                        drow("b2doc_dt") = ""
                        drow("taxbleval") = dr("taxbleval")
                        drow("b2taxbleval") = 0
                        drow("igst") = dr("igst")
                        drow("cgst") = dr("cgst")
                        drow("sgst") = dr("sgst")
                        drow("cess") = dr("cess")
                        drow("taxval") = dr("taxval")
                        drow("b2taxval") = 0
                        drow("flg") = 0
                        drow("id") = dr("id")
                        drow("mnth") = dr("mnth")
                        drow("mnthno") = dr("mnthno")
                        drow("menutype") = dr("menutype")
                        drow("fdate") = ""
                        drow("db") = databasename
                        dtble_PR.Rows.Add(drow)
                    Next dr
                    LoadPurchaseRegister = True
                End If
            Else
                ' A database skipped by the date rule still counts as success.
                LoadPurchaseRegister = True
            End If
        Catch ex As Exception
            LoadPurchaseRegister = False
            XtraMessageBox.Show("[LoadPurchaseRegister]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(tble) Then tble.Dispose()
            drow = Nothing
            comnFunc.CloseProgressPanel(overlayHandle)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the action list for a given row index and resets the apply button before the cases
    ''' adjust it. Indexes 0 and 12 offer reconcile or clear-reconciliation, depending on
    ''' TSShowCleared; 1, 2, 7 and 8 add an update-and-reconcile action; 6 offers reconcile. Indexes
    ''' 4, 5, 10 and 11 offer only export and change the button caption to "Export [Ctrl+S]". Any
    ''' other index gets a single "No Action" entry and a disabled button.
    ''' </summary>
    Private Sub ManageAcionComboIndex(rowIndex As Integer)
        BtnActionAply.Enabled = True
        BtnActionAply.Text = "Apply [Ctrl+S]"
        With CmbAction
            ' BeginUpdate and EndUpdate wrap the clear and the adds so the editor refreshes once.
            .Properties.BeginUpdate()
            .Properties.Items.Clear()
            Select Case rowIndex
                Case 0, 12
                    If Not TSShowCleared.IsOn Then
                        .Properties.Items.Add("Reconcile")
                        .Properties.Items.Add("Export Data to Excel")
                    Else
                        .Properties.Items.Add("Clear reconciliation")
                        .Properties.Items.Add("Export Data to Excel")
                    End If
                Case 1, 2, 7, 8
                    .Properties.Items.Add("Update document number and reconcile")
                    .Properties.Items.Add("Reconcile")
                    .Properties.Items.Add("Export Data to Excel")
                Case 6
                    .Properties.Items.Add("Reconcile")
                    .Properties.Items.Add("Export Data to Excel")
                Case 4, 5, 10, 11
                    .Properties.Items.Add("Export Data to Excel")
                    BtnActionAply.Text = "Export [Ctrl+S]"
                Case Else
                    .Properties.Items.Add("No Action")
                    BtnActionAply.Enabled = False
            End Select
            ' Selecting index 0 makes the first action added in each case the default.
            .SelectedIndex = 0
            .Properties.EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Entry point for a match run. A month chosen in CMB_MONTHS reuses data already stored for
    ''' that period. Otherwise the workbook in BtnEdtExcel is read for its period and GSTIN, and its
    ''' rows are saved first only when no data exists yet for that period. Every path that reaches
    ''' matching calls Set2BXLDataValues before WritePurchaseRegisterData, because the purchase
    ''' queries read the date boxes it fills.
    ''' </summary>
    Private Sub MatchData()
        Dim taxperiod As String = ""
        Dim cogstin As String = ""

        ' Loaded purchase rows are appended, so the table is emptied first to keep rows from an
        ' earlier run out of this one.
        dtble_PR.Rows.Clear()

        If CMB_MONTHS.Text.Trim.Length > 0 Then
            taxperiod = CMB_MONTHS.Text
            Set2BXLDataValues(taxperiod:=taxperiod)
            If WritePurchaseRegisterData() Then
                If StartMatching(taxperiod) Then
                    btnDelSavedData.Enabled = True
                End If
            Else
                XtraMessageBox.Show("Getting purchase register data failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        ElseIf BtnEdtExcel.Text.Trim.Length > 0 Then
            taxperiod = Get2BXLTaxPeriod(cogstin:=cogstin)

            ' When the GSTIN does not belong to the company, this method shows no message of its
            ' own.
            If comnFunc.CheckGSTINWithCompany(cogstin, company_id, mysqlConn) Then
                If taxperiod.Trim.Length > 0 Then
                    If dataSaver.IsXL2BDataExisted(taxperiod, company_id, mysqlConn) Then
                        Set2BXLDataValues(taxperiod:=taxperiod)
                        If WritePurchaseRegisterData() Then
                            If StartMatching(taxperiod) Then
                                btnDelSavedData.Enabled = True
                            End If
                        Else
                            XtraMessageBox.Show("Getting purchase register data failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        If SaveGstr2BXL(taxperiod:=taxperiod, cogstin:=cogstin) Then
                            ' After a new import the month list is rebuilt from stored data, so
                            ' the new period appears in CMB_MONTHS.
                            ctrlBind.SetMonthNameCombo(CMB_MONTHS, "gstr2b_xl", "taxperiod", "mnthno", company_id, mysqlConn)
                            Set2BXLDataValues(taxperiod:=taxperiod)
                            If WritePurchaseRegisterData() Then
                                If StartMatching(taxperiod) Then
                                End If
                            Else
                                XtraMessageBox.Show("Getting purchase register data failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            XtraMessageBox.Show("Invalid excel file or file is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                Else
                    XtraMessageBox.Show("Invalid tax period or invalid excel file.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            XtraMessageBox.Show("GSTR-2B Excel file should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Focus moves to the file picker so the user can choose a workbook.
            BtnEdtExcel.Select()
        End If
    End Sub

End Class
