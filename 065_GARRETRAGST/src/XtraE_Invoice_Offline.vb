' Lists taxable bills for one company and date range from MySQL into a grid, lets the user tick
' bills and type the IRN stored on each bill, and exports the ticked bills into a copy of an Excel
' e-invoice template. The constructor opens one connection, which every query on the form then
' shares until CloseMe closes it. xShow runs SetCtrl to build the grid, the Load button fills it
' through LoadBills, and IRN edits are written to the database as soon as a cell is left. The
' Generate button loads the template, then for each ticked bill calls WriteEInvoice and then
' WriteItems; both append rows through shared row counters and styles before the book is saved
' through a dialog.
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Printing
Imports C1.C1Excel
Imports System.IO

Public Class XtraE_Invoice_Offline
    ''' <summary>
    ''' Opened once in the constructor and reused by every query, update and stored-procedure call
    ''' on the form; only CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMON As GARRETRA.Common.comfunc
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    Private _Services As RaldaDor.Services.Fetch
    Private _Webservice As GARRETRA.License.WebService
    Private _StreamWrite As StreamWriter
    ''' <summary>
    ''' Company whose bills are listed; set by xShow and replaced whenever the company combo
    ''' changes, so LoadBills and OpenInvoice use the latest choice.
    ''' </summary>
    Private _CompanyID As Integer
    Private _AcYear As String
    Private _UserID As Integer


    ''' <summary>
    ''' Cell styles created on each new workbook in GenerateEInvoice and then used by WriteEInvoice
    ''' and WriteItems, so they must be set before those writers run.
    ''' </summary>
    Dim xlStyleNormal As XLStyle
    Dim xlStyleDouble As XLStyle
    Dim xlStyleInteger As XLStyle
    Dim xlStyleDate As XLStyle

    ''' <summary>
    ''' Index of the last row written on the "eInvoice" and "Items" sheets; each writer increments
    ''' before writing, so rows from several bills follow one another.
    ''' </summary>
    Dim invoiceRowIndex As Integer
    Dim itemRowIndex As Integer

    ''' <summary>
    ''' Maps each grid role to its column index; SetCtrl fills it, and every grid access goes
    ''' through it, so moving a column only needs a change there.
    ''' </summary>
    Dim _fcol As fcol
    ''' <summary>
    ''' Full path of the template workbook; set by the Generate button handler before
    ''' GenerateEInvoice loads it.
    ''' </summary>
    Dim einv_templte_file As String

    ''' <summary>
    ''' Column indices run from 0 to 14 and match the 15 columns SetCtrl creates; the field order
    ''' here differs from the index order (pcity is 6, amt is 7).
    ''' </summary>
    Private Structure fcol
        Dim srno As Integer
        Dim sel As Integer
        Dim doctype As Integer
        Dim dt As Integer
        Dim bno As Integer
        Dim party As Integer
        Dim amt As Integer
        Dim gst As Integer
        Dim pcity As Integer
        Dim irn As Integer
        Dim ept As Integer
        Dim mnutype As Integer
        Dim refacid As Integer
        Dim vhno As Integer
        Dim billid As Integer
    End Structure

    ''' <summary>
    ''' Opens the shared connection as soon as the form is built; if opening fails, the error is
    ''' shown and CloseMe tears the form down.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMON = New GARRETRA.Common.comfunc()
        _Webservice = New GARRETRA.License.WebService()
        _CTRLBIND = New GARRETRA.Common.ControlBindings()
        _CONN = New MySqlConnection(_Services.GetConnectionString())

        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Must be called after construction to store the company, year and user and show the form as
    ''' an MDI child; if SetCtrl fails, the form is closed instead of shown.
    ''' </summary>
    Public Sub xShow(parent As Form, CompanyID As Integer, acyear As String, userid As Integer)
        Me.MdiParent = parent
        Me.Text = "Generate E-Invoice Offline [v1.01]"

        _CompanyID = CompanyID
        _AcYear = acyear
        _UserID = userid

        If SetCtrl() Then
            Me.Show()
            ' Runs after Show because the party column's width depends on the grid's laid-out
            ' width.
            SetColWidth()
            TXT_DT_FROM.SelectAll()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If

    End Sub

    ''' <summary>
    ''' Resets progress and row counters, fills the date, company, menu and filter controls, and
    ''' builds the 15-column grid; returns False after showing the error if any step throws.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        Dim bRes As Boolean = False
        Try
            PBAR.EditValue = 0
            invoiceRowIndex = 0
            itemRowIndex = 0

            TXT_DT_FROM.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_DT_TO.Value = Now.Date.ToString("dd/MM/yyyy")
            ' Menu types for e-invoicing are offered as a checked list; LoadBills places its
            ' EditValue inside the SQL "in (...)" list, so it must yield comma-separated menu type
            ' numbers.
            _CTRLBIND.SetCompanyCmbList(CMB_COMPANY, _CONN, _CompanyID, "")
            _CTRLBIND.SetMenuCheckedCmbList(CMB_MENUS, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.EINVOICE, 0, False, False)
            CMB_FILTER.SelectedIndex = 0
            BTN_GENXL.Enabled = False

            With _fcol
                .srno = 0
                .sel = 1
                .doctype = 2
                .dt = 3
                .bno = 4
                .party = 5
                .pcity = 6
                .amt = 7
                .gst = 8
                .irn = 9
                .ept = 10
                .mnutype = 11
                .refacid = 12
                .vhno = 13
                .billid = 14
            End With

            ' Row 0 is the single fixed header row, and its check box in the selection column is
            ' the select-all toggle handled in FLX_AfterEdit.
            With FLX
                _COMON.SetGridApperance(FLX, SelectionModeEnum.Row, True, False, False, False)
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 15
                .Cols.Fixed = 1

                .Cols(_fcol.srno).Caption = "SRNO"
                .Cols(_fcol.sel).Caption = ""
                .Cols(_fcol.doctype).Caption = "DOC.TYPE"
                .Cols(_fcol.dt).Caption = "DATE"
                .Cols(_fcol.bno).Caption = "BNO"
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.amt).Caption = "AMOUNT"
                .Cols(_fcol.gst).Caption = "GST"
                .Cols(_fcol.irn).Caption = "IRN"
                .Cols(_fcol.pcity).Caption = "TO PLACE"

                .Cols(_fcol.sel).Name = "sel"
                .Cols(_fcol.bno).Name = "bno"
                .Cols(_fcol.billid).Name = "billid"
                .Cols(_fcol.ept).Name = "ept"
                .Cols(_fcol.mnutype).Name = "mnutype"
                .Cols(_fcol.refacid).Name = "refac"
                .Cols(_fcol.vhno).Name = "vhno"

                .Cols(_fcol.srno).Width = 45
                .Cols(_fcol.sel).Width = 30
                .Cols(_fcol.doctype).Width = 110
                .Cols(_fcol.dt).Width = 80
                .Cols(_fcol.bno).Width = 80
                .Cols(_fcol.party).Width = 100
                .Cols(_fcol.amt).Width = 90
                .Cols(_fcol.gst).Width = 90
                .Cols(_fcol.irn).Width = 210
                .Cols(_fcol.pcity).Width = 170

                ' Bill id, template id, menu type, reference account and voucher number stay
                ' hidden but travel with each row; OpenInvoice and UpdateEInvoiceData read them
                ' back.
                .Cols(_fcol.billid).Visible = False
                .Cols(_fcol.ept).Visible = False
                .Cols(_fcol.mnutype).Visible = False
                .Cols(_fcol.refacid).Visible = False
                .Cols(_fcol.vhno).Visible = False

                ' These colours only mark the columns as read-only; editing is actually blocked in
                ' FLX_BeforeEdit.
                .Cols(_fcol.doctype).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.doctype).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.dt).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.dt).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.bno).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.bno).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.party).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.party).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.amt).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.amt).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.gst).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.gst).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.pcity).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.pcity).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour

                .Cols(_fcol.bno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcol.irn).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(_fcol.sel).DataType = GetType(Boolean)
                .SetCellCheck(0, _fcol.sel, CheckEnum.Unchecked)
            End With

            _Services.SetFlexGridAppearance(Me, Color.Empty, 0, TextAlignEnum.CenterCenter, False)
            bRes = True
        Catch ex As Exception
            bRes = False
            XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Gives the party column whatever width the other visible columns leave, less 20. Example:
    ''' visible widths 45+30+110+80+80+90+90+210+170 = 905; on a 1000-wide grid the party column
    ''' becomes 1000-905-20 = 75. Hidden columns are not counted.
    ''' </summary>
    Private Sub SetColWidth()
        Dim nOtherColWidth As Integer = 0
        Try
            With FLX
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not (i = _fcol.party) Then
                            nOtherColWidth += .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(_fcol.party).Width = .Width - nOtherColWidth - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The inner Try ignores errors from dropping helpers and disposing the form, and the Finally
    ''' still closes and disposes the connection whenever it is not already Closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Try
                _Services = Nothing
                _Webservice = Nothing
                _COMON = Nothing
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            Catch ex As Exception
            End Try
        Finally
            If Not IsNothing(_CONN) Then
                If Not (_CONN.State) = ConnectionState.Closed Then
                    _CONN.Close()
                    _CONN.Dispose()
                End If
            End If
        End Try
    End Sub


    Private Sub xtraE_Way_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Plain function keys with no modifiers act as shortcuts: F9 closes, F5 loads, F6 generates.
    ''' Going through PerformClick keeps the Enabled state of each button in force, so F6 does
    ''' nothing while generation is disabled.
    ''' </summary>
    Private Sub xtraE_Way_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If

            If e.KeyCode = Keys.F5 Then
                BTN_LOAD.PerformClick()
            End If

            If e.KeyCode = Keys.F6 Then
                BTN_GENXL.PerformClick()
            End If
        End If
    End Sub

    Private Sub xtraE_Way_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetColWidth()
    End Sub

    ''' <summary>
    ''' Re-resolves the company id from the displayed name, so the next LoadBills and OpenInvoice
    ''' use the new company.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        _CompanyID = CInt(_COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, ""))
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loading needs at least one menu ticked; an empty menu text puts focus back on the combo
    ''' instead of running the query.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        If CMB_MENUS.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("Select a Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CMB_MENUS.SelectAll()
            CMB_MENUS.Focus()
        Else
            If LoadBills() Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' Queries bills matching the menus, dates, company and IRN filter, and rebuilds the grid with
    ''' one row per bill plus the header. Returns True only when at least one bill was found; on no
    ''' data it warns, and the grid is left with just its header row.
    ''' </summary>
    Private Function LoadBills() As Boolean
        Dim bRes As Boolean = False
        Dim qry As String = ""
        Dim dt As New DataTable
        Dim i As Integer = 0
        Dim filter As String = " "

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Generation stays disabled during the load and is re-enabled below only when rules
            ' allow.
            BTN_GENXL.Enabled = False

            ' Filter index 0 shows all bills, 1 only bills with a non-blank IRN, and any other
            ' index only bills whose trimmed IRN is empty.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    filter = ""
                Case 1
                    filter = " and length(trim(billmaster.irn))>0 "
                Case Else
                    filter = " and length(trim(billmaster.irn))=0 "
            End Select
            ' Menu types 801–899 are labelled Debit Note, 701–799 and 901–999 Credit Note, and all
            ' others Tax Invoice. Only parties whose acexiseno field is exactly 15 characters
            ' after trimming, and bills with a positive taxable amount, are included. GST is the
            ' sum of IGST, CGST and SGST. Sorting on lpad(bill,15,'0') orders bill numbers by
            ' value: "9" becomes "000000000000009" and sorts before "10".
            qry = "select (case when billmaster.menutype between 801 And 899 then 'Debit Note' else case when billmaster.menutype between 901 And 999 then 'Credit Note' else case when billmaster.menutype between 701 And 799 then 'Credit Note' else 'Tax Invoice' end end end) as doc_type, billmaster.billdate as dt,billmaster.bill as bno,ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as party,ifnull(accountmaster.cityname,space(1)) as pcity,billmaster.netamount as amt,billmaster.irn as irnno,billmaster.igst_amt+billmaster.cgst_amt+billmaster.sgst_amt  as gst,billmaster.trnasid as billid, billmaster.menutype,menumaster.TemplateID as ept,menumaster.ref_account as refacid,billmaster.VoucherNo as vhno from billmaster left join accountmaster on (billmaster.actrnasid=accountmaster.trnasid) left join menumaster on (billmaster.menutype=menumaster.MenuType) where (billmaster.menutype in (" & CMB_MENUS.EditValue & ")) and " & _
                  "(length(trim(accountmaster.acexiseno))=15) and (billmaster.taxble_amt>0) and " & _
                  "(billmaster.billdate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') " & _
                  "and (billmaster.coid=" & _CompanyID & ") " & filter & " order by billmaster.billdate,lpad(billmaster.bill,15,'0');"

            dt = _COMON.GetData(qry, _CONN, False)

            PBAR.EditValue = 0
            PBAR.Properties.Maximum = dt.Rows.Count
            ' One grid row per result row plus the fixed header row; setting the count also clears
            ' the rows from an earlier load.
            FLX.Rows.Count = dt.Rows.Count + 1

            If dt.Rows.Count > 0 Then
                With FLX

                    For Each row As DataRow In dt.Rows
                        i += 1
                        ' Every loaded bill starts ticked, so generating right after a load
                        ' exports all of them.
                        .SetCellCheck(i, _fcol.sel, CheckEnum.Checked)
                        ' Serial numbers are zero-padded to four digits, for example the 7th row
                        ' shows "0007".
                        .Item(i, _fcol.srno) = i.ToString("0000")
                        .Item(i, _fcol.doctype) = row("doc_type")
                        .Item(i, _fcol.irn) = row("irnno")
                        .Item(i, _fcol.dt) = Date.Parse(row("dt")).ToString("dd/MM/yyyy")
                        .Item(i, _fcol.bno) = row("bno")
                        .Item(i, _fcol.party) = row("party")
                        ' Val turns the stored amount into a number so it shows with two decimals,
                        ' for example 1234.5 shows as "1234.50".
                        .Item(i, _fcol.amt) = Val(row("amt")).ToString("0.00")
                        .Item(i, _fcol.gst) = Val(row("gst")).ToString("0.00")
                        .Item(i, _fcol.pcity) = row("pcity")
                        .Item(i, _fcol.billid) = row("billid")
                        .Item(i, _fcol.ept) = row("ept")
                        .Item(i, _fcol.mnutype) = row("menutype")
                        .Item(i, _fcol.refacid) = row("refacid")
                        .Item(i, _fcol.vhno) = row("vhno")

                        PBAR.PerformStep()
                        PBAR.Refresh()
                    Next
                End With

                FLX.Row = 1
                FLX.Col = _fcol.sel
                FLX.Focus()

                ' With the "IRN present" filter the Generate button stays disabled after loading;
                ' for the other filters it follows whether any row is ticked.
                If Not (CMB_FILTER.SelectedIndex = 1) Then
                    BTN_GENXL.Enabled = IsAnyInvoiceSelected()
                End If


                bRes = True
            Else
                XtraMessageBox.Show("There are no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            bRes = False
            XtraMessageBox.Show("[LoadBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not (IsNothing(dt)) Then
                dt.Dispose()
            End If
            PBAR.EditValue = 0
            Me.Cursor = Cursors.Default
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Enter moves focus from the start date to the end date, and from the end date to the company
    ''' combo.
    ''' </summary>
    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.SelectAll()
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            CMB_COMPANY.SelectAll()
            CMB_COMPANY.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A change to the header check box ticks or clears every row. In a data row, leaving the IRN
    ''' cell saves it to the bill at once, and toggling a row's check box re-evaluates whether
    ''' generation is allowed.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            If e.Row = 0 Then
                If .GetCellCheck(0, _fcol.sel) = CheckEnum.Checked Then
                    SelectAll(True)
                Else
                    SelectAll(False)
                End If
            Else
                Select Case e.Col
                    Case _fcol.irn
                        UpdateEInvoiceData(e.Row)
                        ' Moves the cursor one column to the right after the IRN is saved.
                        .Col = e.Col + 1

                    Case _fcol.sel
                        BTN_GENXL.Enabled = IsAnyInvoiceSelected()
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only the IRN and selection columns accept edits; every other column is cancelled before an
    ''' editor opens.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX.BeforeEdit
        With FLX
            Select Case e.Col
                Case _fcol.irn, _fcol.sel
                    e.Cancel = False
                Case Else
                    e.Cancel = True
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Writes the trimmed IRN from the grid to the bill named by the hidden bill id, with both
    ''' values passed as parameters. An empty cell stores an empty IRN, which the "no IRN" filter
    ''' then matches. The statement text also carries a commit on the same connection.
    ''' </summary>
    Private Sub UpdateEInvoiceData(iRow As Integer)
        Dim qry As String = ""
        Dim billid As Integer = FLX.GetDataDisplay(iRow, _fcol.billid)
        Dim irn As String = FLX.GetDataDisplay(iRow, _fcol.irn).Trim
        Try
            qry = "update billmaster set irn=@irn where (trnasid=@billid); commit;"
            Using cmd As New MySqlCommand(qry, _CONN)
                cmd.Parameters.AddWithValue("@irn", irn)
                cmd.Parameters.AddWithValue("@billid", billid)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateEInvoiceData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the data rows, skipping header row 0, and stops at the first ticked one; the result
    ''' drives whether the Generate button is enabled.
    ''' </summary>
    Private Function IsAnyInvoiceSelected() As Boolean
        Dim bRes As Boolean = False
        Dim i As Integer = 0
        Try
            With FLX
                For i = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                        bRes = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            bRes = False
            XtraMessageBox.Show("[IsAnyInvoiceSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Counts ticked data rows, returning 0 both when none are ticked and after an error.
    ''' </summary>
    Private Function GetSelectedItemCount() As Integer
        Dim nRes As Integer = 0
        Try
            With _FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                        nRes += 1
                    End If
                Next
            End With
        Catch ex As Exception
            nRes = 0
            XtraMessageBox.Show("[GetSelectedItemCount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return nRes
    End Function

    ''' <summary>
    ''' Double-click and Ctrl+Enter both open the current row's bill in its own editing form.
    ''' </summary>
    Private Sub FLX_DoubleClick(sender As Object, e As EventArgs) Handles FLX.DoubleClick
        OpenInvoice()
    End Sub

    Private Sub FLX_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX.KeyDown
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Return Then
                OpenInvoice()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the hidden bill details of the current row and chooses the editor by menu type. For
    ''' types 201–299 a sales form is built with the template id and reference account, then opened
    ''' in edit mode on the row's voucher number.
    ''' </summary>
    Private Sub OpenInvoice()
        Dim billid As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.billid)
        Dim ept As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.ept)
        Dim mnutype As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.mnutype)
        Dim refacid As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.refacid)
        Dim vhno As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.vhno)

        Try
            Me.Cursor = Cursors.WaitCursor
            Select Case mnutype

                Case 201 To 299
                    Dim sales_obj As New sales.salesfrm(Me.MdiParent, _CONN.Database, _CompanyID, _AcYear, _UserID, ept, refacid, "TRADING", False)
                    sales_obj.EditMeNow(mnutype, vhno, True, True, "", False, "0")

                Case 769

                Case 901


            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[OpenInvoice]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets every data row to the same check state, then refreshes the Generate button from the
    ''' result.
    ''' </summary>
    Private Sub SelectAll(check As Boolean)
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If check Then
                        .SetCellCheck(i, _fcol.sel, CheckEnum.Checked)
                    Else
                        .SetCellCheck(i, _fcol.sel, CheckEnum.Unchecked)
                    End If
                Next
            End With

            BTN_GENXL.Enabled = IsAnyInvoiceSelected()
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAll]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The template must exist under Reports\gstr1_tmplte beside the application; without it
    ''' nothing is generated and the user is told which file is missing.
    ''' </summary>
    Private Sub BTN_GENXL_Click(sender As Object, e As EventArgs) Handles BTN_GENXL.Click
        einv_templte_file = My.Application.Info.DirectoryPath & "\Reports\gstr1_tmplte\" & "EINV_FormB_V1_1.xlsm"
        If File.Exists(einv_templte_file) Then
            GenerateEInvoice()
        Else
            XtraMessageBox.Show("e-Invoice Excel Template file (EINV_FORMB_V1_1.XLSM) not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Builds the export in memory from the template. Styles and both row counters are reset first
    ''' so each run starts from the template's own rows. If a selected bill has no header or item
    ''' data, or a writer throws, the method leaves without saving; the Finally still disposes the
    ''' book.
    ''' </summary>
    Private Sub GenerateEInvoice()
        Dim xlBook As New C1XLBook
        Dim bill_id As Integer = 0
        Dim bRes As Boolean = False

        Try
            xlStyleNormal = New XLStyle(xlBook)
            xlStyleDouble = New XLStyle(xlBook)
            xlStyleDate = New XLStyle(xlBook)
            xlStyleInteger = New XLStyle(xlBook)
            xlStyleNormal.Font = New Font("Tahoma", 10, FontStyle.Regular)
            xlStyleDouble.Font = New Font("Tahoma", 10, FontStyle.Regular)
            xlStyleDate.Font = New Font("Tahoma", 10, FontStyle.Regular)
            xlStyleInteger.Font = New Font("Tahoma", 10, FontStyle.Regular)
            xlStyleDouble.Format = "0.00"
            xlStyleDate.Format = "dd/MM/yyyy"
            xlStyleInteger.Format = "0"

            xlBook.Load(einv_templte_file)

            ' Both sheets keep rows up to index 3 from the template; each writer increments before
            ' writing, so the first data goes to index 4.
            invoiceRowIndex = 3
            itemRowIndex = 3

            If WriteProfile(xlBook) Then
                With FLX
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                            ' Each ticked row is exported as its header lines, then its item
                            ' lines, before the next ticked row is read. Bills stay in grid order
                            ' on both sheets.
                            bill_id = .Item(i, _fcol.billid)
                            If WriteEInvoice(xlBook, bill_id) Then
                                If WriteItems(xlBook, bill_id) Then
                                    bRes = True
                                Else
                                    bRes = False
                                    Exit Sub
                                End If
                            Else
                                bRes = False
                                Exit Sub
                            End If
                        End If
                    Next
                End With
            End If

            ' Stays False when no row is ticked, so nothing is offered for saving in that case.
            If bRes Then
                Using sfd As New SaveFileDialog
                    sfd.Filter = "Excel 2007+|*.xlsm"
                    sfd.Title = "Save e-Invoice Excel File"
                    sfd.FileName = GenerateFileName()
                    If sfd.ShowDialog = DialogResult.OK Then
                        If sfd.FileName.Trim.Length > 0 Then
                            ' The template is not changed; the filled book is written to the
                            ' chosen file, and the user may open it in Excel at once.
                            xlBook.Save(sfd.FileName, CType(4, C1.C1Excel.FileFormat))
                            If XtraMessageBox.Show("e-Invoice excel file has been generated successfully." & vbCrLf & "Do you want to open this e-Invoice excel file?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                _COMON.StartExcelApplicationProcess(sfd.FileName)
                            End If
                        Else
                            XtraMessageBox.Show("Invalid file name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateEInvoice]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not (IsNothing(xlBook)) Then
                xlBook.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the suggested save name from the company name and today's date, replacing commas,
    ''' dots, spaces, hyphens, backslashes and ampersands with "_" and dropping "/". Example:
    ''' company "A&amp;B Co." gives "E_INVOICE_A_B_Co__dd_MM_yyyy.xlsm", where even the hyphen in
    ''' the prefix becomes "_". The extension is appended after the replacements, so its dot
    ''' survives.
    ''' </summary>
    Private Function GenerateFileName() As String
        Dim sRes As String = ""
        Try
            sRes = "E-INVOICE_" + CMB_COMPANY.Text + "_" + Now.Date.ToString("dd_MM_yyyy")
            sRes = sRes.Replace(",", "_").Replace("/", "").Replace(".", "_").Replace(" ", "_").Replace("-", "_").Replace("\", "_").Replace("&", "_")
            sRes += ".xlsm"
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateFileName]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sRes.Trim
    End Function

    ''' <summary>
    ''' GenerateEInvoice writes bills only when this returns True, and it returns True unless an
    ''' exception occurs.
    ''' </summary>
    Private Function WriteProfile(ByVal xlbook As C1XLBook) As Boolean
        Dim bRes As Boolean = False
        Dim xlSheet As XLSheet
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            bRes = True
        Catch ex As Exception
            bRes = False
            XtraMessageBox.Show("[WriteProfile]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            xlSheet = Nothing
            If Not (IsNothing(dt)) Then
                dt.Dispose()
            End If
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Fetches the header line(s) of one bill through the "eInvoice_Invoice_offline" stored
    ''' procedure and appends each returned row to the "eInvoice" sheet. Columns 9 and 16–31 are
    ''' left as the template has them, and columns 37 and 39 are always 0. Returns False, which
    ''' makes the caller stop the whole export, when the procedure returns no rows or anything
    ''' throws.
    ''' </summary>
    Private Function WriteEInvoice(ByVal xlbook As C1XLBook, ByVal bill_id As Integer) As Boolean
        Dim bRes As Boolean = False
        Dim xlSheet As XLSheet
        Dim dt As New DataTable

        Try
            xlSheet = xlbook.Sheets("eInvoice")

            Using da As New MySqlDataAdapter("eInvoice_Invoice_offline", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("pbill_id", bill_id)
                da.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                For Each row As DataRow In dt.Rows
                    ' Incremented before writing so that rows from earlier bills in the same run
                    ' are never overwritten.
                    invoiceRowIndex += 1
                    xlSheet(invoiceRowIndex, 0).SetValue(row("supply_type"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 1).SetValue(row("reverse_charge"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 2).SetValue(row("ecomerce_gstin"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 3).SetValue(row("igst_on_intra"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 4).SetValue(row("doc_type"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 5).SetValue(row("doc_no"), xlStyleNormal)
                    ' Dates use the date style and the PIN uses the whole-number style; money
                    ' columns use the two-decimal style.
                    xlSheet(invoiceRowIndex, 6).SetValue(row("doc_date"), xlStyleDate)
                    xlSheet(invoiceRowIndex, 7).SetValue(row("buyer_gstin"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 8).SetValue(row("buyer_name"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 10).SetValue(row("buyer_pos"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 11).SetValue(row("buyer_add1"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 12).SetValue(row("buyer_add2"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 13).SetValue(row("buyer_loca"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 14).SetValue(row("buyer_pin"), xlStyleInteger)
                    xlSheet(invoiceRowIndex, 15).SetValue(row("buyer_state"), xlStyleNormal)
                    xlSheet(invoiceRowIndex, 32).SetValue(row("taxable_value"), xlStyleDouble)
                    xlSheet(invoiceRowIndex, 33).SetValue(row("sgst_amt"), xlStyleDouble)
                    xlSheet(invoiceRowIndex, 34).SetValue(row("cgst_amt"), xlStyleDouble)
                    xlSheet(invoiceRowIndex, 35).SetValue(row("igst_amt"), xlStyleDouble)
                    xlSheet(invoiceRowIndex, 36).SetValue(row("cess_amt"), xlStyleDouble)
                    xlSheet(invoiceRowIndex, 37).SetValue(0, xlStyleDouble)
                    xlSheet(invoiceRowIndex, 38).SetValue(row("dis_amt"), xlStyleDouble)
                    xlSheet(invoiceRowIndex, 39).SetValue(0, xlStyleDouble)
                    xlSheet(invoiceRowIndex, 40).SetValue(row("round_off"), xlStyleDouble)
                    xlSheet(invoiceRowIndex, 41).SetValue(row("invoice_value"), xlStyleDouble)
                Next
                bRes = True
            Else
                XtraMessageBox.Show("There is no Invoice data to generate.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            bRes = False
            XtraMessageBox.Show("[WriteEInvoice]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            xlSheet = Nothing
            If Not (IsNothing(dt)) Then
                dt.Dispose()
            End If
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Fetches one bill's item lines through the "eInvoice_Items_offline" stored procedure and
    ''' appends one "Items" row per line in columns 0–27, repeating the document type, number and
    ''' date so lines can be matched to their header. An empty result or an error returns False, and
    ''' the caller then stops the export.
    ''' </summary>
    Private Function WriteItems(ByVal xlbook As C1XLBook, ByVal bill_id As Integer) As Boolean
        Dim bRes As Boolean = False
        Dim xlSheet As XLSheet
        Dim dt As New DataTable
        Try
            xlSheet = xlbook.Sheets("Items")

            Using da As New MySqlDataAdapter("eInvoice_Items_offline", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("pbill_id", bill_id)
                da.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                For Each row As DataRow In dt.Rows
                    ' Shares the same increment-before-write rule as the header sheet, so the item
                    ' lines of every bill in the run follow one another.
                    itemRowIndex += 1
                    xlSheet(itemRowIndex, 0).SetValue(row("doc_type"), xlStyleNormal)
                    xlSheet(itemRowIndex, 1).SetValue(row("doc_no"), xlStyleNormal)
                    xlSheet(itemRowIndex, 2).SetValue(row("doc_date"), xlStyleDate)
                    xlSheet(itemRowIndex, 3).SetValue(row("slno"), xlStyleInteger)
                    xlSheet(itemRowIndex, 4).SetValue(row("descriptn"), xlStyleNormal)
                    xlSheet(itemRowIndex, 5).SetValue(row("is_service"), xlStyleNormal)
                    xlSheet(itemRowIndex, 6).SetValue(row("hsn_code"), xlStyleNormal)
                    xlSheet(itemRowIndex, 7).SetValue(row("barcode"), xlStyleNormal)
                    xlSheet(itemRowIndex, 8).SetValue(row("quantity"), xlStyleDouble)
                    xlSheet(itemRowIndex, 9).SetValue(row("free_qty"), xlStyleDouble)
                    xlSheet(itemRowIndex, 10).SetValue(row("unit"), xlStyleNormal)
                    xlSheet(itemRowIndex, 11).SetValue(row("unit_price"), xlStyleDouble)
                    xlSheet(itemRowIndex, 12).SetValue(row("gross_amt"), xlStyleDouble)
                    xlSheet(itemRowIndex, 13).SetValue(row("discount"), xlStyleDouble)
                    xlSheet(itemRowIndex, 14).SetValue(row("pre_tax_value"), xlStyleDouble)
                    xlSheet(itemRowIndex, 15).SetValue(row("taxable_amt"), xlStyleDouble)
                    xlSheet(itemRowIndex, 16).SetValue(row("gst_rate"), xlStyleDouble)
                    xlSheet(itemRowIndex, 17).SetValue(row("sgstamt"), xlStyleDouble)
                    xlSheet(itemRowIndex, 18).SetValue(row("cgstamt"), xlStyleDouble)
                    xlSheet(itemRowIndex, 19).SetValue(row("igstamt"), xlStyleDouble)
                    xlSheet(itemRowIndex, 20).SetValue(row("cess_rate"), xlStyleDouble)
                    xlSheet(itemRowIndex, 21).SetValue(row("cess_amt"), xlStyleDouble)
                    xlSheet(itemRowIndex, 22).SetValue(row("cess_non_advl"), xlStyleDouble)
                    xlSheet(itemRowIndex, 23).SetValue(row("state_cess"), xlStyleDouble)
                    xlSheet(itemRowIndex, 24).SetValue(row("state_cess_advl"), xlStyleDouble)
                    xlSheet(itemRowIndex, 25).SetValue(row("state_cess_non_advl"), xlStyleDouble)
                    xlSheet(itemRowIndex, 26).SetValue(row("other_chrgs"), xlStyleDouble)
                    xlSheet(itemRowIndex, 27).SetValue(row("item_total"), xlStyleDouble)

                Next
                bRes = True
            Else
                XtraMessageBox.Show("There is no Item data to generate.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            bRes = False
            XtraMessageBox.Show("[WriteItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            xlSheet = Nothing
            If Not (IsNothing(dt)) Then
                dt.Dispose()
            End If
        End Try
        Return bRes
    End Function

End Class
