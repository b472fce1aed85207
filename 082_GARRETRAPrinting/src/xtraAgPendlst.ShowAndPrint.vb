' A filter form that builds a pending or outstanding list and shows it as a report in a preview
' control. The constructor opens one MySQL connection, which the form keeps until CloseMe closes
' it. XShow stores the company and user, then SetCtrls fills every filter list and builds the
' column choices from the columns returned by GetAGData(True). If SetCtrls fails, the form is
' closed instead of shown. The Show button or F5 runs PrintCall, which calls
' PropulatePendingReport to merge header, data and optional bill-record rows into one flat table,
' writes it to XML, and renders it with the chosen layout.
#Region "Imports"

Imports System
Imports System.Linq
Imports System.IO
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Math

Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports DevExpress
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.Data

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations

Imports RaldaDor
Imports GARRETRA.Validators

#End Region
Partial Public Class xtraAgPendlst
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Controls"

    ''' <summary>
    ''' Wait form that PrintCall shows while the report is built; it is closed in PrintCall's
    ''' Finally block, so it also closes when an error occurs.
    ''' </summary>
    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

#End Region

#Region "Variables"

#End Region

#Region "Sub & Functions"
    ''' <summary>
    ''' The connection is opened here, before XShow, because every lookup in SetCtrls and every
    ''' report build reuses it. If Open throws, the exception reaches the caller and the form is
    ''' never shown.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        InitializeComponent()

        ctrlBinding = New GARRETRA.Common.ControlBindings
        common = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify

        _Services = New RaldaDor.Services.Fetch(databasename)

        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)

        ' Open the connection
        _CONN.Open()

    End Sub
    ''' <summary>
    ''' _COMPANYID must be set before SetCtrls runs, since every account, company and period lookup
    ''' is filtered by it. MdiParent is set before Show so the form opens inside the parent window.
    ''' </summary>
    Public Sub XShow(ByVal parant As Form, ByVal companyid As Integer, ByVal userid As Integer)

        Me.Text = "Agency Outstanding List"
        _COMPANYID = companyid
        Me.MdiParent = parant

        _userid = userid

        If SetCtrls() Then

            MyBase.Show()
        Else
            CloseMe()
        End If

    End Sub
    Private Function SetCtrls() As Boolean

        ' The result stays False unless every step through LoadLayouts completes; any exception
        ' shows a message and leaves False, so XShow calls CloseMe.
        SetCtrls = False

        Try
            CMB_FILTER.SelectedIndex = 0

            loutGrpFilers.Text = "Filters [Press Esc to collapse]"

            ' The start date comes from the company's period start and the end date is today,
            ' written day/month/year to match the text boxes.
            TXT_FRM_DT.Text = validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            TXT_TO_DT.Text = Now.Date.ToString("dd/MM/yyyy")


            ' Set customer detail

            ctrlBinding.SetAccountCheckedComboList(CMB_CUSTOMER, ACCOUNTTYPES.AC_TYP_CUST, _COMPANYID, _CONN, True)
            ctrlBinding.SetAccountCheckedComboList(cmbCustmrGrp, ACCOUNTTYPES.AC_TYP_CUST, _COMPANYID, _CONN, True)
            ctrlBinding.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)
            ctrlBinding.SetStateCheckedComboList(CMB_CUST_STATE, _CONN, False)

            ' Set Supplier detail
            ctrlBinding.SetAccountCheckedComboList(CMB_SUPPLIER, ACCOUNTTYPES.AC_TYP_SUPP, _COMPANYID, _CONN, True)
            ctrlBinding.SetAccountCheckedComboList(cmbSupplrGrp, ACCOUNTTYPES.AC_TYP_SUPP, _COMPANYID, _CONN, True)
            ctrlBinding.SetAccountCheckedComboList(CMB_SUB_BROKER, ACCOUNTTYPES.AC_TYP_SUB_BR, _COMPANYID, _CONN, True)
            ctrlBinding.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            ctrlBinding.SetCompanyCheckedCmbList(CMB_COMPANY, _COMPANYID, _CONN, _userid, "", True, True, "")
            ctrlBinding.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN, False)

            ' Fills the list with the distinct doc_by values found in accountmaster.
            ctrlBinding.SetSingleColumnUniqueValueComboList(CMB_DOCBY, "accountmaster", "doc_by", _CONN, "")

            _ReportTable = New System.Data.DataTable()
            ' The returned table is used here only for its column names; the empty table created
            ' on the line above is replaced at once.
            _ReportTable = GetAGData(True)

            ' BeginUpdate and EndUpdate suspend redraw while the three lists are rebuilt. Each
            ' list starts with NONE at index 0, so selecting index 0 means no condition or sort
            ' column.
            cmbCondCols1.Properties.BeginUpdate()
            cmbCondCols1.Properties.Items.Clear()

            cmbCondCols2.Properties.BeginUpdate()
            cmbCondCols2.Properties.Items.Clear()

            cmbSortCols.Properties.BeginUpdate()
            cmbSortCols.Properties.Items.Clear()

            cmbCondCols1.Properties.Items.Add("NONE")
            cmbCondCols2.Properties.Items.Add("NONE")
            cmbSortCols.Properties.Items.Add("NONE")

            For Each clmn As DataColumn In _ReportTable.Columns
                ' Any column whose name contains _HEADER anywhere is left out of the condition and
                ' sort choices.
                If Not clmn.ColumnName.Contains("_HEADER") Then
                    cmbCondCols1.Properties.Items.Add(clmn.ColumnName)
                    cmbCondCols2.Properties.Items.Add(clmn.ColumnName)
                    cmbSortCols.Properties.Items.Add(clmn.ColumnName)
                End If
            Next

            cmbCondCols1.Properties.EndUpdate()
            cmbCondCols2.Properties.EndUpdate()
            cmbSortCols.Properties.EndUpdate()

            cmbCondCols1.SelectedIndex = 0
            cmbCondCols2.SelectedIndex = 0
            cmbSortCols.SelectedIndex = 0

            ' PrintCall writes its XML into this folder and loads .repx layouts from it, so the
            ' folder must exist before any report is built.
            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Reports\AGPendig") Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Reports\AGPendig")
            End If

            LoadLayouts(PRINTOPTION.PO_DEFAULT)

            SetCtrls = True

        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on success and on failure; PropulatePendingReport creates its own table each
            ' time a report is built.
            If Not IsNothing(_ReportTable) Then
                _ReportTable.Dispose()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Also runs from FormClosing, so it executes while the form is closing. Exceptions are
    ''' swallowed, and the connection is closed in Finally so it closes even when Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            If Not IsNothing(_ReportTable) Then
                _ReportTable.Dispose()
            End If

            ctrlBinding = Nothing
            validator = Nothing
            common = Nothing
            _Services = Nothing

            Me.Dispose(True)

            GC.SuppressFinalize(Me)

        Catch ex As Exception
        Finally

            If Not IsNothing(_CONN) Then
                ' Close is called only when the connection is not already closed.
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    Private Sub ag_despletter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        CloseMe()

    End Sub
    ''' <summary>
    ''' Each shortcut fires only with no Ctrl, Shift or Alt held. F9 closes, F5 builds the report,
    ''' and Esc toggles the filter group. The caption always names the action the next Esc will
    ''' perform.
    ''' </summary>
    Private Sub ag_displetter_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If ((Not e.Control) And (Not e.Shift) And (Not e.Alt)) And e.KeyCode() = Keys.F9 Then

            btnClose.PerformClick()

        End If

        If ((Not e.Control) And (Not e.Shift) And (Not e.Alt)) And e.KeyCode() = Keys.F5 Then

            btnShow.PerformClick()

        End If

        If ((Not e.Alt) And (Not e.Control) And (Not e.Shift)) And e.KeyCode() = Keys.Escape Then

            If Not loutGrpFilers.Expanded Then
                loutGrpFilers.Expanded = True
                loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            Else
                loutGrpFilers.Expanded = False
                loutGrpFilers.Text = "Filters [Press Esc to expand]"
            End If

        End If

    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub
    Private Sub conFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_TO_DT.Enter, TXT_FRM_DT.Enter

        ' Puts the caret at the start of the date text when the box gains focus.
        SendKeys.Send("{HOME}")

    End Sub
    Private Sub conFrom_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_TO_DT.KeyPress, TXT_FRM_DT.KeyPress

        ' Enter moves focus on like Tab, so dates can be typed in sequence without the mouse.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")

    End Sub
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click

        PrintCall()
    End Sub
    ''' <summary>
    ''' The current report is saved in prevRepo so that, if the new build fails, the preview can
    ''' keep showing the old one.
    ''' </summary>
    Private Sub PrintCall()

        Dim repDs As New DataSet("PENDLIST")
        Dim prevRepo As xtraAgPendlstrepo = _xtraAgPendlstrepo

        Try

            scrnMnger.ShowWaitForm()

            Cursor = System.Windows.Forms.Cursors.Default

            _xtraAgPendlstrepo = New xtraAgPendlstrepo
            Call repDs.Tables.Clear()

            repDs.Tables.Add(PropulatePendingReport())

            ' The XML file is overwritten on every build and holds exactly the table shown in the
            ' preview.
            repDs.WriteXml(My.Application.Info.DirectoryPath & "\Reports\AGPendig\AGPendig.xml", CType(-1, XmlWriteMode))

            Call common.SetDefaultPrintFormat(-1310, _COMPANYID, CMB_LAYOUT.Text, _CONN, "WIN", -1)

            ' With a blank layout name, the new report keeps its built-in layout.
            If CMB_LAYOUT.Text.Trim.Length > 0 Then
                _xtraAgPendlstrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\AGPendig\" & CMB_LAYOUT.Text & ".repx")
            End If

            ' The report is bound and rendered only when there are rows. The filters then collapse
            ' to make room for the preview; with no rows they stay expanded so the user can change
            ' them.
            If repDs.Tables(0).Rows.Count > 0 Then

                _xtraAgPendlstrepo.DataSource = repDs
                ' Pointing the preview at the new report's PrintingSystem is the link the Finally
                ' block tests to decide which report to keep.
                pCtrls.PrintingSystem = _xtraAgPendlstrepo.PrintingSystem
                _xtraAgPendlstrepo.CreateDocument(True)

                loutGrpFilers.Expanded = False
                loutGrpFilers.Text = "Filters [Press Esc to expand]"
            Else
                loutGrpFilers.Expanded = True
                loutGrpFilers.Text = "Filters [Press Esc to collapse]"
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception

            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            Cursor = System.Windows.Forms.Cursors.Default

            ' Keep whichever report the preview shows and release the other one.
            If Not IsNothing(_xtraAgPendlstrepo) AndAlso Not _xtraAgPendlstrepo Is prevRepo Then
                If pCtrls.PrintingSystem Is _xtraAgPendlstrepo.PrintingSystem Then
                    If Not IsNothing(prevRepo) Then prevRepo.Dispose()
                ElseIf Not IsNothing(prevRepo) Then
                    _xtraAgPendlstrepo.Dispose()
                    _xtraAgPendlstrepo = prevRepo
                End If
            End If

            scrnMnger.CloseWaitForm()

        End Try

    End Sub
    ''' <summary>
    ''' Builds one flat table with columns in this order: PRMKEY, every header column, every data
    ''' column, then eight _COMN columns that each hold one bill line. Row 0 of the header table is
    ''' copied into each first output row.
    ''' </summary>
    Private Function PropulatePendingReport() As DataTable

        Dim newData As DataTable = New DataTable("AGPENDING")

        Dim headerResult As DataTable = New DataTable()
        Dim newRow As DataRow

        Dim dateRange As String = TXT_FRM_DT.Text & " to " & TXT_TO_DT.Text

        Dim BILLCNT As Integer = 0

        Dim dtbillrecds As DataTable = New DataTable

        Try

            _ReportTable = New System.Data.DataTable()

            ' PRMKEY numbers rows 1, 2, 3 in the order they are added.
            Dim xClm As DataColumn = newData.Columns.Add("PRMKEY", GetType(Int32))
            xClm.AutoIncrement = True
            xClm.AutoIncrementSeed = 1
            xClm.AutoIncrementStep = 1

            ' The header is read for the companies checked in CMB_COMPANY.
            headerResult = _Services.GetCompanyXReportHeader(CMB_COMPANY.EditValue, _CONN, _COMPANYID)
            _ReportTable = GetAGData(False)

            ' Add Column
            For Each hdrClm As DataColumn In headerResult.Columns
                newData.Columns.Add(hdrClm.ColumnName, hdrClm.DataType).DefaultValue = ""
            Next

            For Each datClm As DataColumn In _ReportTable.Columns
                newData.Columns.Add(datClm.ColumnName, datClm.DataType)
            Next

            newData.Columns.Add("BNO_COMN", GetType(String)).DefaultValue = ""
            newData.Columns.Add("BDT_COMN", GetType(Date))
            newData.Columns.Add("BIL_AMT_COMN", GetType(Double)).DefaultValue = 0
            newData.Columns.Add("RECDAMT_COMN", GetType(Double)).DefaultValue = 0
            newData.Columns.Add("RECDDT_COMN", GetType(String)).DefaultValue = ""
            newData.Columns.Add("RGAMT_COMN", GetType(Double)).DefaultValue = 0
            newData.Columns.Add("RGPAID_COMN", GetType(Double)).DefaultValue = 0
            newData.Columns.Add("REMARKS_COMN", GetType(String)).DefaultValue = ""

            ' Each data row produces one output row, or one per bill record when bill records are
            ' included.
            For Each row As DataRow In _ReportTable.Rows

                ' BILLCNT is 0 for the first bill line of each data row, so that line reuses
                ' newRow, which already holds the header and data values; after that it stays 1.
                BILLCNT = 0

                newRow = newData.NewRow()

                ' Set Header Value
                For Each clm As DataColumn In headerResult.Columns
                    newRow(clm.ColumnName) = headerResult.Rows(0)(clm.ColumnName)
                Next

                For Each clm As DataColumn In _ReportTable.Columns
                    newRow(clm.ColumnName) = row(clm.ColumnName)
                Next

                ' When chkAddRecd is checked, the bill records for the row's BIL_ID replace the
                ' row's own bill columns.
                If chkAddRecd.Checked Then

                    dtbillrecds.Reset()
                    dtbillrecds.Clear()

                    dtbillrecds = GetBillDetails(row("BIL_ID"))

                    If dtbillrecds.Rows.Count > 0 Then

                        For Each billRecd As DataRow In dtbillrecds.Rows

                            ' Second and later bill lines get a fresh row. Only string data
                            ' columns are copied into it, except CO_SHRT and RECD_DT, and header
                            ' columns are left at their defaults. For example, a data row with
                            ' three bill records gives three rows: the first is full, and the
                            ' other two hold only the copied text plus their own _COMN values.
                            If BILLCNT > 0 Then
                                newRow = newData.NewRow()
                                For Each datClm As DataColumn In _ReportTable.Columns
                                    ' Compares the first three letters of the type name, so String
                                    ' matches and numeric or date types do not.
                                    If Mid(datClm.DataType.Name.ToUpper, 1, 3).ToUpper = "STR" Then
                                        Select Case datClm.ColumnName.ToUpper
                                            Case "CO_SHRT", "RECD_DT"
                                                Continue For
                                            Case Else
                                                newRow(datClm.ColumnName) = row(datClm.ColumnName)
                                        End Select
                                    End If
                                Next
                            End If

                            newRow("BNO_COMN") = billRecd("BNO_COMN")
                            newRow("BDT_COMN") = billRecd("BDT_COMN")
                            newRow("BIL_AMT_COMN") = billRecd("BIL_AMT_COMN")
                            newRow("RECDAMT_COMN") = billRecd("RECDAMT_COMN")
                            newRow("RECDDT_COMN") = billRecd("RECDDT_COMN")
                            newRow("RGAMT_COMN") = billRecd("RGAMT_COMN")
                            newRow("RGPAID_COMN") = billRecd("RGPAID_COMN")
                            newRow("REMARKS_COMN") = billRecd("REMARKS_COMN")

                            ' Marks that the first bill line has been used, so later lines build a
                            ' new row.
                            If BILLCNT = 0 Then BILLCNT = 1

                            newData.Rows.Add(newRow)

                        Next

                    Else
                        ' With no bill records, one row is written using the data row's own bill
                        ' columns, and REMARKS_COMN is set to a single space.
                        newRow("BNO_COMN") = row("BILNO")
                        newRow("BDT_COMN") = row("BILDATE")
                        newRow("BIL_AMT_COMN") = row("ACTUAL_RECAMT")
                        newRow("RECDAMT_COMN") = row("RECD_AMT")
                        newRow("RECDDT_COMN") = row("RECD_DT")
                        newRow("RGAMT_COMN") = row("RG_AMT")
                        newRow("RGPAID_COMN") = row("RG_PAID")
                        newRow("REMARKS_COMN") = " "
                        newData.Rows.Add(newRow)
                    End If

                Else
                    ' When the checkbox is off, the same single row is built from the data row's
                    ' own bill columns.
                    newRow("BNO_COMN") = row("BILNO")
                    newRow("BDT_COMN") = row("BILDATE")
                    newRow("BIL_AMT_COMN") = row("ACTUAL_RECAMT")
                    newRow("RECDAMT_COMN") = row("RECD_AMT")
                    newRow("RECDDT_COMN") = row("RECD_DT")
                    newRow("RGAMT_COMN") = row("RG_AMT")
                    newRow("RGPAID_COMN") = row("RG_PAID")
                    newRow("REMARKS_COMN") = " "
                    newData.Rows.Add(newRow)
                End If


            Next


        Catch ex As Exception
            ' The error is shown and newData is still returned, holding only the rows added before
            ' the failure.
            XtraMessageBox.Show("[PropulatePendingReport]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            newRow = Nothing
            ' The working tables are disposed, but newData is not, because the caller receives it.
            dtbillrecds.Dispose()
            headerResult.Dispose()
            _ReportTable.Dispose()
        End Try

        Return newData

    End Function
#End Region

End Class
