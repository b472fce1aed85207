' Sets up a form that loads bills from the MySQL database into a grid, filtered by the chosen
' menus, date range, company and IRN state, and then lets the user act on them. SetCtrl must run
' first. It wires the background worker and delegates, sets the column indexes in _fcol that every
' grid access here relies on, builds the twenty grid columns and defines the columns of
' XlDataTable. LoadBills runs the query, drops rows that fail the GSTIN check, and ticks only the
' bills with no IRN. Button and key handlers switch the actions on and off in step with a load,
' and closing the form releases the shared connection and table.
Imports System.ComponentModel
Imports C1.C1Excel
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validator.Interface
Imports RaldaDor
Imports RaldaDor.Services

Partial Public Class XtraE_Invoice_Online
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when every setup step completes. Any exception shows a message tagged with
    ''' the method name and leaves the result False.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        SetCtrl = False
        Try
            ' AddHandler adds another subscription on each call, so this setup is meant to run
            ' once per form.
            AddHandler BackgrdWorker.DoWork, AddressOf BackgrdWorker_DoWork
            AddHandler BackgrdWorker.RunWorkerCompleted, AddressOf BackgrdWorker_RunWorkerCompleted

            Delegate_ShowProgressMsg = AddressOf ShowProgressMsg_Delegate
            Delegate_GetWebResponse = AddressOf GetWebResponse_Delegate
            LBL_GEN_STATUS.Text = ""

            PIC_PROGRS.Visible = False

            CMB_LAYOUT.Enabled = False
            cmbCopies.Enabled = False
            TSPRINT.Enabled = False

            cmbCopies.SelectedIndex = 0

            ' The hit count and its maximum come from the database through web_service and are
            ' shown as text.
            TXT_NOS_HIT.Text = web_service.GetEInvoiceHitCount(mysql_conn)
            TXT_MAX_HIT.Text = web_service.GetEInvoiceHitMaxCount(mysql_conn)

            services.SetFlexGridAppearance(Me, cell_readonly_color, 40,
                                           C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

            PBAR.EditValue = 0

            ' The range defaults to yesterday through today. Both are written as dd/MM/yyyy text,
            ' which LoadBills parses back with Date.Parse before building the query.
            TXT_DT_FROM.Value = DateAdd(DateInterval.Day, -1, Now.Date).ToString("dd/MM/yyyy")
            TXT_DT_TO.Value = Now.Date.ToString("dd/MM/yyyy")
            ctrl_bind.SetCompanyCmbList(CMB_COMPANY, mysql_conn, company_id, "")
            ctrl_bind.SetMenuCheckedCmbList(CMB_MENUS, mysql_conn, MENUTYPES.EINVOICE, 0, False, False)

            CMB_FILTER.SelectedIndex = 0

            ' The action buttons start disabled. In this file only LoadBills turns BtnValidate
            ' back on.
            BTN_GENERATE.Enabled = False
            BtnValidate.Enabled = False
            BTN_UPDATE.Enabled = False
            ' These indexes run from 0 to 19 and match Cols.Count = 20 below. A new column needs a
            ' new index and a higher count, or the index will point past the grid.
            With _fcol
                .srno = 0 : .sel = 1 : .doctype = 2 : .dt = 3 : .bno = 4 : .gstin = 5 : .party = 6
                .pstate = 7 : .taxamt = 8 : .ackno = 9 : .ackdt = 10 : .irn = 11 : .status = 12 : .json = 13
                .vhno = 14 : .billid = 15 : .refacid = 16 : .mnutype = 17 : .ept = 18 : .signedqrcode = 19
            End With

            With FLX
                .AllowFiltering = True
                .AllowEditing = True
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .AllowResizing = True
                ' A single fixed row leaves only the header. Column 0 is the fixed row-header
                ' column that shows srno.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 20
                .Cols.Fixed = 1

                .Cols(_fcol.srno).Caption = "SRNO"
                .Cols(_fcol.sel).Caption = ""
                .Cols(_fcol.doctype).Caption = "DOC.TYPE"
                .Cols(_fcol.dt).Caption = "DATE"
                .Cols(_fcol.bno).Caption = "BNO"
                .Cols(_fcol.gstin).Caption = "GSTIN"
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.pstate).Caption = "STATE"
                .Cols(_fcol.taxamt).Caption = "ASSE.VALUE"
                .Cols(_fcol.ackno).Caption = "ACK. NUMBER"
                .Cols(_fcol.ackdt).Caption = "ACK. DATE"
                .Cols(_fcol.irn).Caption = "IRN"
                .Cols(_fcol.status).Caption = "STATUS"
                .Cols(_fcol.json).Caption = "JSon"
                .Cols(_fcol.vhno).Caption = "VHNO"
                .Cols(_fcol.billid).Caption = "BILLID"
                .Cols(_fcol.refacid).Caption = "REFACID"
                .Cols(_fcol.mnutype).Caption = "MNUTYPE"
                .Cols(_fcol.ept).Caption = "EPT"
                .Cols(_fcol.signedqrcode).Caption = "SIGNEDQRCODE"

                .Cols(_fcol.srno).Width = 48
                .Cols(_fcol.sel).Width = 40
                .Cols(_fcol.doctype).Width = 90
                .Cols(_fcol.dt).Width = 80
                .Cols(_fcol.bno).Width = 140
                .Cols(_fcol.gstin).Width = 140
                .Cols(_fcol.party).Width = 180
                .Cols(_fcol.pstate).Width = 150
                .Cols(_fcol.taxamt).Width = 90
                .Cols(_fcol.ackno).Width = 120
                .Cols(_fcol.ackdt).Width = 130
                .Cols(_fcol.json).Width = 50

                ' Hidden columns still keep their cell values, so each row carries its keys and
                ' the signed QR code without showing them.
                .Cols(_fcol.irn).Visible = False
                .Cols(_fcol.vhno).Visible = False
                .Cols(_fcol.billid).Visible = False
                .Cols(_fcol.refacid).Visible = False
                .Cols(_fcol.mnutype).Visible = False
                .Cols(_fcol.ept).Visible = False
                .Cols(_fcol.signedqrcode).Visible = False

                .Cols(_fcol.bno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(_fcol.ackno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(_fcol.ackdt).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

                .Cols(_fcol.taxamt).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(_fcol.taxamt).StyleNew.Format = "f2"

                ' A Boolean data type makes the sel column draw checkboxes. The check on header
                ' cell row 0 gives that column a header checkbox as well.
                .Cols(_fcol.sel).DataType = GetType(Boolean)
                .SetCellCheck(0, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                .Cols(_fcol.sel).StyleFixedNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Rows(0).StyleFixedNew.WordWrap = True
                ' A ComboList of "..." makes the JSon cells show an ellipsis button instead of a
                ' dropdown.
                .Cols(_fcol.json).ComboList = "..."
            End With

            ' Only the schema is defined here; no rows are added in this file.
            XlDataTable.Columns.Add("ackno", GetType(String))
            XlDataTable.Columns.Add("ackdate", GetType(String))
            XlDataTable.Columns.Add("docno", GetType(String))
            XlDataTable.Columns.Add("docdate", GetType(DateTime))
            XlDataTable.Columns.Add("doctype", GetType(String))
            XlDataTable.Columns.Add("partygstin", GetType(String))
            XlDataTable.Columns.Add("irn", GetType(String))
            XlDataTable.Columns.Add("signedqrcode", GetType(String))

            SetCtrl = True
        Catch ex As Exception
            SetCtrl = False
            XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Gives the status column whatever width is left. It sums the widths of the visible columns
    ''' other than status and subtracts that sum, plus a 20-pixel margin, from the grid width. With
    ''' the widths set in SetCtrl the others total 1258, so a grid 1400 wide gives status 1400 −
    ''' 1258 − 20 = 122.
    ''' </summary>
    Private Sub SetColWidth()
        Dim clen As Integer = 0
        Try
            With FLX
                For il As Integer = 0 To .Cols.Count - 1
                    If .Cols(il).Visible Then
                        If il <> _fcol.status Then clen += .Cols(il).Width
                    End If
                Next
                .Cols(_fcol.status).Width = .Width - clen - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the service references and disposes the form. The Finally block disposes XlDataTable
    ''' and the MySQL connection even when Dispose throws; any exception raised in the Try is
    ''' ignored.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing
            web_service = Nothing
            comn_func = Nothing

            Me.Dispose(True)

            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(XlDataTable) Then XlDataTable.Dispose()
            If Not IsNothing(mysql_conn) Then mysql_conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Every close path, including the Close button, runs CloseMe here.
    ''' </summary>
    Private Sub xtraE_Way_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Each shortcut needs an exact modifier set: F9 is close or cancel, F5 loads, F6 validates,
    ''' Ctrl+F6 generates and Ctrl+S updates. A key with extra modifiers, such as Shift+F5, does
    ''' nothing.
    ''' </summary>
    Private Sub xtraE_Way_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()

        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            BTN_LOAD.PerformClick()

        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F6 Then
            BtnValidate.PerformClick()


        ElseIf e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F6 Then
            BTN_GENERATE.PerformClick()

        ElseIf e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_UPDATE.PerformClick()

        End If

    End Sub

    Private Sub xtraE_Way_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetColWidth()
    End Sub

    ''' <summary>
    ''' company_id is looked up again on every selection change, and LoadBills filters on its
    ''' current value.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        company_id = comn_func.GetCompanyID(CMB_COMPANY.Text, mysql_conn, "")
    End Sub

    ''' <summary>
    ''' The caption picks the action. "Cancel [F9]" resets the progress bar and the import text and
    ''' returns the buttons to the state before a load, with only Load enabled. Any other caption
    ''' closes the form.
    ''' </summary>
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        If BTN_CLOSE.Text = "Cancel [F9]" Then
            PBAR.EditValue = 0
            BTN_CLOSE.Text = "Close [F9]"
            BTNEDT_IMPXL.Text = ""

            BTN_UPDATE.Enabled = False
            BTN_LOAD.Enabled = True
            BtnValidate.Enabled = False
            BTN_GENERATE.Enabled = False
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' At least one menu must be picked, because LoadBills puts CMB_MENUS.EditValue straight into
    ''' the SQL IN list.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        If CMB_MENUS.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("Select a Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CMB_MENUS.SelectAll()
            CMB_MENUS.Focus()
        Else
            LoadBills()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the query returns rows and the grid has been refilled; an empty
    ''' result shows a warning and returns False.
    ''' </summary>
    Private Function LoadBills() As Boolean
        LoadBills = False
        Dim sql As String = ""
        Dim dtable As New DataTable
        Dim strfilter As String = " "
        Dim rowindex As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor

            FLX.ClearFilter()

            FLX.Rows.Count = 1
            PBAR.EditValue = 0

            BTN_GENERATE.Enabled = False
            BtnValidate.Enabled = False

            ' Index 0 keeps bills whose trimmed IRN is empty, and index 1 keeps bills that have
            ' one. Any other index leaves strfilter as a single space, so no IRN condition is
            ' added.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    strfilter = " and length(trim(billmaster.irn))=0 "
                Case 1
                    strfilter = " and length(trim(billmaster.irn))>0 "
            End Select

            ' The doc type comes from menutype ranges: 801–899 is DEBIT NOTE, 701–799 and 901–999
            ' are CREDIT NOTE, and anything else is TAX INVOICE. Left joins keep bills whose
            ' account is missing, which then show 'PARTY NOT FOUND'. A bill passes if its
            ' account's trimmed GSTIN is 15 characters long or its inv_type contains 'payment'.
            ' Ordering by the bill number left-padded with zeros to 15 characters puts '9' before
            ' '10'.
            sql = "select " _
              & "(case when billmaster.menutype between 801 And 899 then 'DEBIT NOTE' else case when billmaster.menutype between 901 And 999 then 'CREDIT NOTE' else case when billmaster.menutype between 701 And 799 then 'CREDIT NOTE' else 'TAX INVOICE' end end end) as doc_type, ifnull(accountmaster.acname,'PARTY NOT FOUND') as party," _
              & "ifnull(concat(statemaster.st_code,'-',statemaster.StName),space(1)) as pstate," _
              & "ifnull(accountmaster.acexiseno,space(1)) as gstin," _
              & "billmaster.billdate as dt," _
              & "trim(upper(billmaster.bill)) as bno," _
              & "billmaster.voucherno as vhno," _
              & "billmaster.taxble_amt," _
              & "billmaster.trnasid as billid," _
              & "billmaster.menutype,billmaster.inv_type," _
              & "ifnull(eway.ackno,space(1)) as ackno," _
              & "ifnull(eway.ackdt,space(1)) as ackdt," _
              & "billmaster.irn," _
              & "ifnull(eway.signedqrcode,space(1)) as signedqrcode," _
              & "menumaster.templateid as ept," _
              & "menumaster.ref_account as refacid " _
              & "from billmaster left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) left join statemaster on (statemaster.trnasid=accountmaster.acstate) " _
              & "left join menumaster on (billmaster.menutype=menumaster.MenuType) " _
              & "left join eway on (eway.billid=billmaster.trnasid) " _
              & "where (billmaster.menutype in (" & CMB_MENUS.EditValue & ")) and " _
              & "(length(trim(accountmaster.acexiseno))=15 or billmaster.inv_type like '%payment%') and " _
              & "(billmaster.billdate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') " _
              & "and (billmaster.coid=" & company_id & ") " & strfilter & " order by billmaster.billdate,lpad(billmaster.bill,15,'0');"
            ' The progress maximum equals the row count. Skipped rows do not step the bar, so it
            ' can stop short of full.
            dtable = comn_func.GetData(sql, mysql_conn, False)
            PBAR.Properties.Maximum = dtable.Rows.Count
            FLX.Rows.Count = 1
            If dtable.Rows.Count > 0 Then
                With FLX
                    .BeginUpdate()
                    For Each pRow As DataRow In dtable.Rows

                        ' Rows whose inv_type contains 'regular' still need a 15-character GSTIN
                        ' here, even if the query let them through through the 'payment' match.
                        If pRow("inv_type").ToString.ToLower.Contains("regular") Then
                            If Not pRow("gstin").ToString.Trim.Length = 15 Then
                                Continue For
                            End If
                        End If

                        rowindex = .Rows.Add().Index
                        ' Bills that already have an IRN start unticked. Bills without one start
                        ' ticked, and every cell from column 1 onward turns blue.
                        If pRow("irn").ToString.Trim.Length > 0 Then
                            .SetCellCheck(rowindex, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        Else
                            .SetCellCheck(rowindex, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            .GetCellRange(rowindex, 1, rowindex, .Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                        End If
                        ' srno is the grid row index padded to three digits; the seventh added row
                        ' shows "007". Skipped source rows leave no gaps, because the index counts
                        ' only rows actually added.
                        .Item(rowindex, _fcol.srno) = rowindex.ToString("000")
                        .Item(rowindex, _fcol.doctype) = pRow("doc_type")
                        ' The database date is parsed and shown as dd/MM/yyyy, the same format as
                        ' the range boxes.
                        .Item(rowindex, _fcol.dt) = Date.Parse(pRow("dt")).ToString("dd/MM/yyyy")
                        .Item(rowindex, _fcol.bno) = pRow("bno")
                        .Item(rowindex, _fcol.gstin) = pRow("gstin")
                        .Item(rowindex, _fcol.party) = pRow("party")
                        .Item(rowindex, _fcol.pstate) = pRow("pstate")
                        .Item(rowindex, _fcol.taxamt) = pRow("taxble_amt")

                        .Item(rowindex, _fcol.ackno) = pRow("ackno")
                        .Item(rowindex, _fcol.ackdt) = pRow("ackdt")
                        .Item(rowindex, _fcol.irn) = pRow("irn")
                        .Item(rowindex, _fcol.signedqrcode) = pRow("signedqrcode")

                        .Item(rowindex, _fcol.billid) = pRow("billid")
                        .Item(rowindex, _fcol.ept) = pRow("ept")
                        .Item(rowindex, _fcol.mnutype) = pRow("menutype")
                        .Item(rowindex, _fcol.refacid) = pRow("refacid")
                        .Item(rowindex, _fcol.vhno) = pRow("vhno")

                        ' Status starts as a single space.
                        .Item(rowindex, _fcol.status) = " "

                        .AutoSizeRow(rowindex)
                        PBAR.PerformStep()
                        PBAR.Refresh()
                    Next
                    .EndUpdate()
                End With
                ' After a load, the current cell moves to the first data row, in the checkbox
                ' column.
                FLX.Row = 1
                FLX.Col = _fcol.sel
                FLX.Focus()

                ' Excel import and validation are offered only for the unsent-bills filter.
                ' Validation is enabled only if IsAnyInvoiceSelected finds a ticked row.
                If CMB_FILTER.SelectedIndex = 0 Then
                    BTNEDT_IMPXL.Enabled = True
                    BtnValidate.Enabled = IsAnyInvoiceSelected()
                Else
                    BTNEDT_IMPXL.Enabled = False
                End If

                LoadBills = True
            Else
                XtraMessageBox.Show("There are no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            LoadBills = False
            XtraMessageBox.Show("[LoadBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success, on an empty result and on error alike, so the progress bar and
            ' cursor are always restored.
            If Not IsNothing(dtable) Then dtable.Dispose()
            PBAR.EditValue = 0
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Enter moves focus from the From date to the To date.
    ''' </summary>
    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.SelectAll()
            TXT_DT_TO.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the To date moves focus on to the company picker.
    ''' </summary>
    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            CMB_COMPANY.SelectAll()
            CMB_COMPANY.Focus()
        End If
    End Sub

End Class
