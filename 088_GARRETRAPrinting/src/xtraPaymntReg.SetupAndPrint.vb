' Builds and previews a payment register report on an MDI child form. The constructor opens one
' MySQL connection that every query on the form shares until CloseMe closes it. xShow must be
' called next: it sets the company, report tag, layout paths and user before SetCtrls fills the
' filter controls. Show (the button or F5) runs PrintCall, which asks PropulateReport for a table
' with one row per bill, writes it to XML, binds it to a fresh report object and shows it in the
' preview. PropulateReport moves each entry's amount into the add/less column named by its
' ENTRY_TYPE, sums those columns per bill and derives balance, brokerage and totals.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports DevExpress.Utils
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common
Imports DevExpress.XtraSplashScreen

Partial Public Class xtraPaymntReg
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The connection opened here is held in _CONN and reused by every query on the form. _Services
    ''' must exist first because it supplies the connection string. The connection stays open until
    ''' CloseMe closes it as the form closes.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _reportTble = New DataTable
        _COMN_CTRLS = New ControlBindings
        _COMN_FUNC = New comfunc
        validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub

    ''' <summary>
    ''' Must run after the constructor and before the form is used: it stores company, report tag,
    ''' layout folder, format file and user in fields that SetCtrls, PrintCall and the layout calls
    ''' read. A blank format file name gives the default titles.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal userid As Integer)
        Me.MdiParent = parant
        _COMPANYID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid
        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Payment Register - " + pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Payment Register"
            TXT_REP_TITLE.Text = "PAYMENT REGISTER"
        End If
        ' SetCtrls reads _COMPANYID, _CONN, _REPX_PATH, _REPX_FILE and _USERID, so it must come
        ' after the fields above are set.
        SetCtrls()

        ' FETCH LAYOUT CONTROL VALUES FOR GIVEN REPORT
        _COMN_FUNC.GetWinRepCtrlData(Me.layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, _USERID)
        ' The form is shown last, after the filters are filled and GetWinRepCtrlData has run
        ' against them.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Fills the filter controls in order. Any exception stops the rest of the setup and is shown
    ''' with the method name as a tag, leaving the later controls unfilled.
    ''' </summary>
    Private Sub SetCtrls()
        Try
            Me.loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            ' The date range defaults to the company's period. PropulateReport parses these texts
            ' with DateTime.Parse, so they must hold parseable dates.
            TXT_FRM_DT.Text = validator.GetCompanyPediodStart(_COMPANYID, _CONN)
            TXT_TO_DT.Text = validator.GetCompanyPediodEnd(_COMPANYID, _CONN)


            _COMN_FUNC.LoadLayouts(Me.CMB_LAY_OUT, _REPX_PATH, _REPX_FILE)
            _COMN_CTRLS.SetCompanyCheckedCmbList(CKD_CMB_COMP, _COMPANYID, _CONN, _USERID)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(CMB_BOOK, ACCOUNTHEAD.BOOK, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkParty, ACCOUNTHEAD.PARTY, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkAgent, ACCOUNTHEAD.Agent, _CONN)
            _COMN_CTRLS.SetMenuCheckedCmbList(CMB_MENU, _CONN, MENUTYPES.Registers, _USERID)

            SetAccountingYear()
            Me.CMB_COND_FLDS1.Properties.BeginUpdate()
            Me.CMB_COND_FLDS1.Properties.Items.Clear()
            Me.CMB_COND_FLDS2.Properties.BeginUpdate()
            Me.CMB_COND_FLDS2.Properties.Items.Clear()
            ' NONE is added first in both lists, so selecting index 0 below picks NONE even when
            ' the report yields no columns.
            Me.CMB_COND_FLDS1.Properties.Items.Add("NONE")
            Me.CMB_COND_FLDS2.Properties.Items.Add("NONE")
            ' Runs the full report build once with the dates just set, only to learn its column
            ' names. Names containing _HEADER, BALANCE or BRKAMT are kept out of both condition
            ' lists.
            _reportTble = PropulateReport(True)
            For Each col As DataColumn In _reportTble.Columns
                If col.ColumnName.Contains("_HEADER") = False And col.ColumnName.Contains("BALANCE") = False And col.ColumnName.Contains("BRKAMT") = False Then
                    Me.CMB_COND_FLDS1.Properties.Items.Add(col.ColumnName)
                    Me.CMB_COND_FLDS2.Properties.Items.Add(col.ColumnName)
                End If
            Next
            Me.CMB_COND_FLDS1.Properties.EndUpdate()
            Me.CMB_COND_FLDS2.Properties.EndUpdate()
            Me.CMB_COND_FLDS1.SelectedIndex = 0
            Me.CMB_COND_FLDS2.SelectedIndex = 0
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" + Chr(13) + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the databases from GetRunningDatabases as year labels and selects the one matching the
    ''' current connection's database. If none matches, no index is set here.
    ''' </summary>
    Private Sub SetAccountingYear()
        Dim test As New ArrayList
        Dim tStr As String = ""
        Dim final As String = _CONN.Database.Replace("garretra", "")
        Try
            ' This takes the first four characters, a dash, and up to nine more. For example,
            ' "garretra20232024" becomes "2023-2024".
            final = Mid(final, 1, 4) + "-" + Mid(final, 5, 9)
            test = _COMN_FUNC.GetRunningDatabases(_CONN)
            With CMB_YEAR.Properties
                .BeginUpdate()
                .Items.Clear()
                For index As Integer = 0 To test.Count - 1
                    tStr = test(index).ToString
                    tStr = tStr.Replace("garretra", "")
                    ' Each listed name gets the same strip-and-dash treatment as the current
                    ' database name, so the comparison below matches like with like.
                    tStr = Mid(tStr, 1, 4) + "-" + Mid(tStr, 5, 9)
                    .Items.Add(tStr)
                Next
                .EndUpdate()
                For index As Integer = 0 To .Items.Count - 1
                    If .Items(index).ToString.ToUpper = final Then
                        CMB_YEAR.SelectedIndex = index
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[SetAccountingYear]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            test = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Teardown for the form. Helpers and the cached table are released inside Try, and any
    ''' exception there is swallowed. The Finally block therefore still closes the shared connection
    ''' and disposes the last report object built by PrintCall.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _reportTble.Dispose()
            _COMN_FUNC = Nothing
            _COMN_CTRLS.Dispose()
            validator = Nothing
            _Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' The connection is closed only if it exists and is not already closed.
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
            If Not IsNothing(_xtraPaymntRegrepo) Then
                _xtraPaymntRegrepo.Dispose()
            End If
        End Try
    End Sub

    Private Sub ag_despletter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Shortcuts act only when no Ctrl, Shift or Alt is held. F9 closes through btnClose, F5
    ''' previews through btnShow, and Esc toggles the filter group between expanded and collapsed.
    ''' </summary>
    Private Sub ag_displetter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            btnShow.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            _COMN_FUNC.ShowHideLayoutGrpHeader(Me.loutGrpFilers, Not Me.loutGrpFilers.Expanded)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#Region "CONTROL EVENTS"

    ''' <summary>
    ''' Moves the caret to the start of either date box when it gets focus.
    ''' </summary>
    Private Sub conFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_TO_DT.Enter, TXT_FRM_DT.Enter
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub conFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_TO_DT.KeyPress, TXT_FRM_DT.KeyPress
        ' Character 13 is Enter; sending Tab makes Enter move focus to the next control.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Previews first, then hands the layout control to SetWinRepCtrlData under the current layout
    ''' name. This is the counterpart of the GetWinRepCtrlData call in xShow, which used the format
    ''' file name.
    ''' </summary>
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        PrintCall(False)
        _COMN_FUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REP_TAG, Me.CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub

    ''' <summary>
    ''' colPopulate is only forwarded through PropulateReport to GetPaymentRegister. Errors are
    ''' shown as a warning, and the Finally block always restores the cursor and closes the wait
    ''' form opened first.
    ''' </summary>
    Private Sub PrintCall(ByVal colPopulate As Boolean)
        Dim dstStatements As New DataSet
        Try
            scrnMnger.ShowWaitForm()
            Me.Cursor = Cursors.Default
            ' A new report object is made for every preview, and the one before it is released.
            If _xtraPaymntRegrepo IsNot Nothing Then
                ' The preview is detached from the old printing system before that report is
                ' disposed, so it is not left pointing at a disposed report.
                pCtrls.PrintingSystem = Nothing
                _xtraPaymntRegrepo.Dispose()
            End If
            _xtraPaymntRegrepo = New xtraPaymntRegrepo
            dstStatements.Tables.Clear()
            dstStatements.Tables.Add(PropulateReport(colPopulate))
            ' The data set is written to a fixed file in the application's Reports\PAYMTREG folder
            ' on every preview, replacing the previous file. The .repx layouts below are loaded
            ' from the same folder.
            dstStatements.WriteXml(My.Application.Info.DirectoryPath + "\Reports\PAYMTREG\PAYMTREG.xml", CType(-1, XmlWriteMode))
            ' An empty result only shows a message, leaving the preview without a document.
            If dstStatements.Tables(0).Rows.Count > 0 Then
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then
                    _xtraPaymntRegrepo.LoadLayout(My.Application.Info.DirectoryPath + "\Reports\PAYMTREG\" + CMB_LAY_OUT.Text + ".repx")
                End If
                ' With no layout name chosen, AddBands builds the bands from the table's columns,
                ' given a list of field names, instead of loading a .repx file.
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraPaymntRegrepo, dstStatements.Tables(0), {}, {"BILLDT", "VHNO", "BNO", "BOOK", "PARTY", "_*", "BALANCE"})
                _xtraPaymntRegrepo.DataSource = dstStatements
                pCtrls.PrintingSystem = _xtraPaymntRegrepo.PrintingSystem
                _xtraPaymntRegrepo.CreateDocument(True)
                ' The filter group collapses only after a document was built.
                _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, False)
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
            scrnMnger.CloseWaitForm()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds the report in two stages. First, a working table _reportTb holds one row per
    ''' payment-register row, with header values and the moved amounts. Then dtPayReg gets one row
    ''' per distinct BIL_HEADER. Any exception is shown, and whatever dtPayReg holds so far is
    ''' returned, so a caller can get columns with few or no rows.
    ''' </summary>
    Private Function PropulateReport(ByVal colPopulate As Boolean) As DataTable
        Dim _reportTb As New DataTable
        Dim headerTb As New DataTable
        Dim Row As DataRow
        Dim selectedFields As DataRow()
        Dim frmdate As String = TXT_FRM_DT.Text + " to " + TXT_TO_DT.Text
        Dim prevPartyID As Integer = 0
        Dim addlesTb As New DataTable
        Dim paymentTb As New DataTable
        Dim dtPayReg As New DataTable("PAYREG")
        Dim grpTable As New DataTable
        Dim billAmt As Double
        Dim brkAmt As Double
        Dim RgAmt As Double
        Dim payAmt As Double
        Dim totLess As Double
        Dim totCr As Double
        ' These quoted yyyy/MM/dd strings go into the SQL of GetMaxDateFromRecdData. They are
        ' built before the Try, so a date text that DateTime.Parse rejects reaches the caller's
        ' handler instead.
        Dim FrmDt As String = "'" + DateTime.Parse(Me.TXT_FRM_DT.Text).ToString("yyyy/MM/dd") + "'"
        Dim ToDt As String = "'" + DateTime.Parse(Me.TXT_TO_DT.Text).ToString("yyyy/MM/dd") + "'"
        Dim brkPerc As Double = 0
        Dim PARTY_ID As Integer = 0
        Dim avPayDate As String = ""
        Try
            ' PRMKEY numbers the working rows from 1 upward and is copied into dtPayReg like any
            ' other column.
            Dim ID As DataColumn = _reportTb.Columns.Add("PRMKEY", GetType(Integer))
            ID.AutoIncrement = True
            ID.AutoIncrementSeed = 1
            ID.AutoIncrementStep = 1

            headerTb = _Services.GetCompanyXReportHeader(CKD_CMB_COMP.EditValue, _CONN, _COMPANYID)
            paymentTb = GetPaymentRegister(colPopulate)
            addlesTb = SetAddLessColums()
            ' Columns are added in a fixed order: header columns defaulting to empty text, payment
            ' columns with square brackets turned into underscores, then the add/less columns
            ' defaulting to zero. This order decides the order in which the summing loop visits
            ' the underscore columns.
            For Each colz As DataColumn In headerTb.Columns
                _reportTb.Columns.Add(colz.ColumnName, colz.DataType).DefaultValue = ""
            Next

            For Each coly As DataColumn In paymentTb.Columns
                _reportTb.Columns.Add(coly.ColumnName.Replace("[", "_").Replace("]", "_"), coly.DataType)
            Next

            For Each colx As DataColumn In addlesTb.Columns
                _reportTb.Columns.Add(colx.ColumnName, colx.DataType).DefaultValue = 0
            Next

            For Each chRow As DataRow In paymentTb.Rows
                Row = _reportTb.NewRow
                For Each hdrCol As DataColumn In headerTb.Columns
                    ' Every payment row takes the values of the first header row, so headerTb must
                    ' have at least one row or this line throws.
                    Row.Item(hdrCol.ColumnName) = headerTb.Rows(0).Item(hdrCol.ColumnName)
                Next
                For Each cols As DataColumn In paymentTb.Columns
                    Select Case cols.ColumnName.ToUpper
                        ' ENTRY_TYPE itself is not copied. Its value names a target column, and
                        ' the row's AMOUNT goes there when a column of that name exists. For
                        ' example, ENTRY_TYPE _PAYMENT with AMOUNT -500 puts -500 in _PAYMENT. An
                        ' entry type matching no column leaves the zero defaults.
                        Case "ENTRY_TYPE"
                            If _reportTb.Columns.Contains(chRow.Item(cols.ColumnName)) = True Then
                                If IsNothing(chRow.Item("AMOUNT")) Then
                                    Row.Item(chRow.Item(cols.ColumnName)) = 0
                                Else
                                    Row.Item(chRow.Item(cols.ColumnName)) = Val(chRow.Item("AMOUNT"))
                                End If
                            End If
                        Case Else
                            Row.Item(cols.ColumnName) = chRow.Item(cols.ColumnName)
                    End Select
                Next
                _reportTb.Rows.Add(Row)
            Next

            For Each coli As DataColumn In _reportTb.Columns
                dtPayReg.Columns.Add(coli.ColumnName, coli.DataType)
            Next
            dtPayReg.Columns.Add("BALANCE", GetType(Double)).DefaultValue = 0
            dtPayReg.Columns.Add("BRKAMT", GetType(Double)).DefaultValue = 0
            dtPayReg.Columns.Add("TOT_ADD", GetType(Double)).DefaultValue = 0
            dtPayReg.Columns.Add("TOT_LESS", GetType(Double)).DefaultValue = 0
            dtPayReg.Columns.Add("AVG_PAY", GetType(Double)).DefaultValue = 0
            ' Each distinct BIL_HEADER value is one bill. Non-underscore values come from the
            ' bill's first working row, while underscore columns are summed across all of its
            ' rows.
            grpTable = _reportTb.DefaultView.ToTable(True, "BIL_HEADER")
            For Each row1 As DataRow In grpTable.Rows
                billAmt = 0
                RgAmt = 0
                brkAmt = 0
                payAmt = 0
                totLess = 0
                totCr = 0
                selectedFields = _reportTb.Select("BIL_HEADER='" & row1.Item("BIL_HEADER") & "'")
                If selectedFields.Length > 0 Then
                    ' the amounts are summed over the whole bill, so one row per bill
                    For index As Integer = 0 To 0
                        Row = dtPayReg.NewRow
                        For Each cl As DataColumn In _reportTb.Columns
                            ' The average-pay lookup is cached in prevPartyID and avPayDate across
                            ' bills and repeated only when the party differs from the previous
                            ' bill. A party id of 0 equals the starting value and is not looked
                            ' up.
                            If prevPartyID <> Val(selectedFields(index).Item("PARTY_ID")) Then
                                prevPartyID = CInt(Val(selectedFields(index).Item("PARTY_ID")))
                                avPayDate = _COMN_FUNC.GetAveragePayDays(prevPartyID, CKD_CMB_COMP.EditValue, DateTime.Parse(TXT_TO_DT.Text), _CONN)
                            End If
                            Row.Item("AVG_PAY") = avPayDate
                            ' Underscore columns are summed over the bill and folded into billAmt.
                            ' _BILLAMT replaces billAmt rather than adding to it, so among the
                            ' add/less columns it must come first, which SetAddLessColums ensures.
                            If cl.ColumnName.StartsWith("_") Then
                                If cl.ColumnName.ToUpper = "_BILLAMT" Then
                                    billAmt = Val(_reportTb.Compute("SUM([" + cl.ColumnName + "])", "BIL_HEADER='" & row1.Item("BIL_HEADER") & "'"))
                                    RgAmt = billAmt
                                ElseIf cl.ColumnName.ToUpper = "_BROKERAGE" Or cl.ColumnName.ToUpper = "_DALALI" Then 'brokerage Column
                                    RgAmt = Val(_reportTb.Compute("SUM([" + cl.ColumnName + "])", "BIL_HEADER='" & row1.Item("BIL_HEADER") & "'"))
                                    ' Subtracting RgAmt * -1 adds RgAmt. Example: _BILLAMT 1000,
                                    ' _BROKERAGE -20, another add/less head 30 and _PAYMENT -500
                                    ' take billAmt through 1000, 980, 1010 and 510. totCr collects
                                    ' 20 from the negative brokerage and totLess collects 30 from
                                    ' the positive head.
                                    billAmt = billAmt - (RgAmt * -1)
                                    brkAmt = RgAmt
                                    If RgAmt < 0 Then
                                        totCr = totCr + (RgAmt * -1)
                                    End If
                                ElseIf cl.ColumnName.ToUpper = "_PAYMENT" Then  'Payment
                                    payAmt = Val(_reportTb.Compute("SUM([" + cl.ColumnName + "])", "BIL_HEADER='" & row1.Item("BIL_HEADER") & "'"))
                                    RgAmt = payAmt
                                    billAmt = billAmt - (RgAmt * -1)
                                Else
                                    RgAmt = Val(_reportTb.Compute("SUM([" + cl.ColumnName + "])", "BIL_HEADER='" & row1.Item("BIL_HEADER") & "'"))
                                    billAmt = billAmt - (RgAmt * -1)
                                    If RgAmt < 0 Then
                                        totCr = totCr + (RgAmt * -1)
                                    End If
                                    If RgAmt > 0 Then
                                        totLess = totLess + RgAmt
                                    End If
                                End If
                                Row.Item(cl.ColumnName) = RgAmt
                            Else
                                ' When the checkbox is set, RECD_DT is replaced by the latest
                                ' receipt date found for the bill inside the from-to range,
                                ' falling back to the bill's own value.
                                If cl.ColumnName.ToUpper = "RECD_DT" Then
                                    If CHK_RECD_DTW.Checked = True Then
                                        Row.Item(cl.ColumnName) = GetMaxDateFromRecdData(selectedFields(index).Item("BILID"), FrmDt, ToDt, selectedFields(index).Item("RECD_DT"))
                                    Else
                                        Row.Item(cl.ColumnName) = selectedFields(index).Item(cl.ColumnName)
                                    End If
                                Else
                                    Row.Item(cl.ColumnName) = selectedFields(index).Item(cl.ColumnName)
                                End If
                            End If
                        Next
                        ' RG_PAID from the bill's first row is taken off only after every
                        ' underscore column has been folded in.
                        billAmt = billAmt - Val(selectedFields(index).Item("RG_PAID"))
                        ' Brokerage is recomputed only when some payment was summed and BRK_PERC
                        ' is present: the absolute brokerage less BRK_PERC percent of the absolute
                        ' payment, rounded to 2 places. With brokerage -20, payment -500 and
                        ' BRK_PERC 2 this gives 20 - 10 = 10; otherwise it is 0.
                        If Math.Abs(payAmt) > 0 Then
                            If Not IsDBNull(selectedFields(index).Item("BRK_PERC")) Then
                                brkPerc = Val(selectedFields(index).Item("BRK_PERC"))
                                brkAmt = Math.Abs(brkAmt) - (Math.Round(Math.Abs(payAmt) * brkPerc / 100, 2))
                            Else
                                brkAmt = 0
                            End If
                        Else
                            brkAmt = 0
                        End If
                        Row.Item("BALANCE") = billAmt
                        Row.Item("BRKAMT") = brkAmt
                        ' TOT_ADD receives the positive add/less sums and TOT_LESS the negative
                        ' ones, negated back, giving 30 and -20 in the example above.
                        Row.Item("TOT_ADD") = totLess
                        Row.Item("TOT_LESS") = totCr * -1
                        dtPayReg.Rows.Add(Row)
                    Next
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[PropulateReport]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Only the working tables are disposed; dtPayReg goes back to the caller.
            Row = Nothing
            selectedFields = Nothing
            headerTb.Dispose()
            _reportTb.Dispose()
            addlesTb.Dispose()
            paymentTb.Dispose()
            grpTable.Dispose()
        End Try
        Return dtPayReg
    End Function

    ''' <summary>
    ''' Returns the latest receipt transaction date for billid between the two quoted dates as
    ''' dd/mm/yyyy text. It returns bilrecdDt instead when no receipt falls in range, when the date
    ''' comes back blank, or when the query fails, in which case a message is shown first.
    ''' </summary>
    Private Function GetMaxDateFromRecdData(ByVal billid As Integer, ByVal frmDate As String, ByVal toDate As String, ByVal bilrecdDt As String) As String
        Dim RecDt As String = bilrecdDt
        Dim sqlQry As String = ""
        Dim FetchData As New DataTable
        Try
            ' IFNULL with SPACE(1) turns a missing maximum into one space, which the Trim check
            ' below treats as blank.
            sqlQry = "SELECT cast(IFNULL(date_format(max(recdtrn.`TransDate`),'%d/%m/%Y') ,SPACE(1)) as char) as RECD_DT FROM `recdtrn` LEFT JOIN `recdtrn_trans` ON (recdtrn_trans.`SlipID`=recdtrn.`TrnasID`) WHERE (recdtrn.TransDate between " + frmDate + " and " + toDate + ") AND " + "(recdtrn_trans.`BillID`=" + CStr(billid) + ") GROUP BY recdtrn_trans.`BillID`;"
            FetchData = _Services.ExecuteQuery(sqlQry, _CONN).Tables(0)
            If FetchData.Rows.Count > 0 Then
                If FetchData.Rows(0).Item("RECD_DT").ToString.Trim.Length > 0 Then
                    RecDt = FetchData.Rows(0).Item("RECD_DT")
                End If
            End If
            If RecDt.Trim.Length = 0 Then
                RecDt = bilrecdDt
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetMaxDateFromRecdData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            FetchData.Dispose()
        End Try
        Return RecDt
    End Function

    ''' <summary>
    ''' Builds an empty table that sets the add/less schema: _BILLAMT first, then one column per
    ''' addless_master description in name order, then _PAYMENT, all Double defaulting to 0. A
    ''' description such as "cash disc" becomes _CASH_DISC. Two descriptions mapping to the same
    ''' name make Add throw; the message is shown and the table is returned without the later
    ''' columns, including _PAYMENT.
    ''' </summary>
    Private Function SetAddLessColums() As DataTable
        Dim dtgroupBills As New DataTable
        Dim sqlQry As String = ""
        Dim colname As String = ""
        Try
            sqlQry = "select ALDescptn as ALDESC from addless_master order by ALDESC;"

            dtgroupBills.Columns.Add("_BILLAMT", GetType(Double)).DefaultValue = 0
            For Each row As DataRow In _Services.ExecuteQuery(sqlQry, _CONN).Tables(0).Rows
                colname = "_" + row.Item("ALDESC").ToString.Trim.ToUpper.Replace(" ", "_").Replace("[", "_").Replace("]", "_")
                dtgroupBills.Columns.Add(colname, GetType(Double)).DefaultValue = 0
            Next
            dtgroupBills.Columns.Add("_PAYMENT", GetType(Double)).DefaultValue = 0
        Catch ex As Exception
            XtraMessageBox.Show("[SetAddLessColums]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dtgroupBills
    End Function

End Class
