' Lists the chosen company's sales bills that still have no e-way bill, for the selected menu
' types and date range. The user ticks rows in a grid, and e-way bills are generated for the
' ticked rows through a remote web API. LoadBills fills the grid. The generate button checks the
' remaining license hits and runs a separate validation form, then GenerateOnline starts a
' BackgroundWorker whose DoWork walks the ticked rows. For each row, Generate_post_params builds
' the request from a stored procedure, Deserialize_JSON writes the answer to the grid and through
' Update_eway_data to the database, and Print_eway_bill prints or exports the result. All database
' work shares the one MySqlConnection opened in the constructor, and grid columns are reached only
' through the indexes held in _fcol.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports System.ComponentModel
''' <summary>
''' The form is created with New(databasename) and then shown with xShow. xShow sets the company,
''' year and user that every query, the invoice editor and the printers rely on.
''' </summary>
Public Class xtraE_Way_Online
    ''' <summary>
    ''' True when Reports\Invoices\eway_transport.repx exists beside the executable. It is checked
    ''' once in xShow and decides which print and export layout Print_eway_bill uses.
    ''' </summary>
    Dim eway_transport_format_exists As Boolean
    ''' <summary>
    ''' Opened in the constructor and shared by every query, stored procedure, hit-count call and
    ''' child form opened from here. It is closed only in CloseMe.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _COMON As GARRETRA.Common.comfunc
    Dim _CTRLBIND As GARRETRA.Common.ControlBindings
    Dim _Services As RaldaDor.Services.Fetch
    Dim _Webservice As GARRETRA.License.WebService
    Dim _StreamWrite As StreamWriter
    ''' <summary>
    ''' Set by xShow and replaced whenever the company combo changes. LoadBills filters bills by it,
    ''' and the invoice editor and printers receive it.
    ''' </summary>
    Dim _CompanyID As Integer
    Dim _AcYear As String
    Dim _UserID As Integer
    ''' <summary>
    ''' Number of checked rows handled so far in the current run. GenerateOnline resets it, and
    ''' DoWork shows it as "n of total" in the status label.
    ''' </summary>
    Dim _Process_Counter As Integer
    ''' <summary>
    ''' Count of checked rows taken when a run starts; it is used only in the progress text.
    ''' </summary>
    Dim _Total_Processes As Integer
    ''' <summary>
    ''' Chooses between the production and the other endpoint in DoWork, and only production runs
    ''' raise the stored hit count. xShow always sets it True.
    ''' </summary>
    Dim _production_api As Boolean
    ''' <summary>
    ''' Column indexes of FLX, filled in SetCtrl. Every grid access goes through these fields, so a
    ''' column index is changed in one place.
    ''' </summary>
    Private _fcol As fcol
    ''' <summary>
    ''' Runs the generation loop off the UI thread. Its handlers are attached in SetCtrl, not in the
    ''' constructor.
    ''' </summary>
    Private BackgrdWorker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Created in SetCtrl and passed to Me.Invoke, so DoWork can show or hide the progress picture
    ''' on the UI thread.
    ''' </summary>
    Private Delegate_ShowProgressMsg As ShowProgressMsgDelegate
    ''' <summary>
    ''' Created in SetCtrl and passed to Me.Invoke, so DoWork can write the status text and hit
    ''' count on the UI thread.
    ''' </summary>
    Private Delegate_GetWebResponse As GetWebResponseDelegate
    Public Delegate Sub ShowProgressMsgDelegate(ByVal visibility As Boolean)
    ''' <summary>
    ''' Called through Invoke with True at the start of DoWork and with False when the worker
    ''' completes.
    ''' </summary>
    Public Sub ShowProgressMsg_Delegate(ByVal b As Boolean)
        PIC_PROGRS.Visible = b
    End Sub
    Public Delegate Sub GetWebResponseDelegate(ByVal txtStaus As String, ByVal eway_count As Integer)
    ''' <summary>
    ''' eway_count acts as a selector. Zero means txtStaus is a status message for LBL_GEN_STATUS;
    ''' any other value is the new hit count for TXT_NOS_HIT and txtStaus is ignored. Passing ("",
    ''' 0) clears the status label, as RunWorkerCompleted does, and a hit count of zero cannot be
    ''' shown through this method.
    ''' </summary>
    Public Sub GetWebResponse_Delegate(ByVal txtStaus As String, ByVal eway_count As Integer)
        If eway_count = 0 Then
            LBL_GEN_STATUS.Text = txtStaus
        Else
            TXT_NOS_HIT.Text = eway_count
        End If
    End Sub




    ''' <summary>
    ''' Opens the shared connection at once. If opening fails, the error is shown and CloseMe
    ''' disposes the form before xShow is ever reached.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        eway_transport_format_exists = False
        ' No handlers are attached here. SetCtrl adds DoWork and RunWorkerCompleted, so xShow must
        ' run before any generation can start.
        BackgrdWorker = New System.ComponentModel.BackgroundWorker
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMON = New GARRETRA.Common.comfunc
        _Webservice = New GARRETRA.License.WebService
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call CloseMe()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Called once after New. The transport layout check runs before SetCtrl. The form is shown
    ''' only when SetCtrl succeeds; otherwise it is disposed without ever appearing.
    ''' </summary>
    Public Sub xShow(ByVal parent As Form, ByVal CompanyID As Integer, ByVal acyear As String, ByVal userid As Integer)
        Me.MdiParent = parent
        Me.Text = "Generate EWB - Online"
        _CompanyID = CompanyID
        _AcYear = acyear
        _UserID = userid
        eway_transport_format_exists = IsEwayTransportPrintFormatFileExists()
        ' Production endpoints are always used from this form.
        _production_api = True
        If SetCtrl() Then
            Me.Show()
            ' Column widths depend on the grid's real width, so they are computed only after Show.
            Call SetColWidth()
            TXT_DT_FROM.SelectAll()
            TXT_DT_FROM.Focus()
        Else
            Call CloseMe()
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Attaches the worker handlers, sets date defaults, fills the combos, shows the hit counters
    ''' and lays out the 21-column grid. If any step throws, it shows the error and returns False,
    ''' which makes xShow close the form.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        SetCtrl = False
        Try
            ' Each call attaches the handlers again, so SetCtrl must run only once per form or
            ' each bill would be processed once per attached handler.
            AddHandler BackgrdWorker.DoWork, AddressOf BackgrdWorker_DoWork
            AddHandler BackgrdWorker.RunWorkerCompleted, AddressOf BackgrdWorker_RunWorkerCompleted
            Delegate_ShowProgressMsg = New ShowProgressMsgDelegate(AddressOf ShowProgressMsg_Delegate)
            Delegate_GetWebResponse = New GetWebResponseDelegate(AddressOf GetWebResponse_Delegate)
            PBAR.EditValue = 0
            LBL_GEN_STATUS.Text = ""
            PIC_PROGRS.Visible = False
            ' Both dates start at today, so the first Load shows only today's bills.
            TXT_DT_FROM.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_DT_TO.Value = Now.Date.ToString("dd/MM/yyyy")
            Call _CTRLBIND.SetCompanyCmbList(CMB_COMPANY, _CONN, _CompanyID, "")
            ' The menu combo is a checked list limited to menu types with e-way enabled. LoadBills
            ' places its EditValue inside an IN (...) clause.
            Call _CTRLBIND.SetMenuCheckedCmbList(CMB_MENUS, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.EWAY_ENABLED, 0, False, False)
            BTN_GEN_ONLINE.Enabled = False
            ' Used hits and the allowed maximum come from the license web service. DoWork
            ' refreshes TXT_NOS_HIT after each successful production call.
            TXT_NOS_HIT.Text = _Webservice.GetEwayHitCount(_CONN)
            TXT_MAX_HIT.Text = _Webservice.GetEWAYHitMaxCount(_CONN)
            ' Indexes 0 to 20 match Cols.Count = 21 set below. A new column needs a field in fcol,
            ' an index here and a higher count.
            With _fcol
                .srno = 0
                .sel = 1
                .dt = 2
                .bno = 3
                .party = 4
                .pcity = 5
                .amt = 6
                .gst = 7
                .lrno = 8
                .lrdt = 9
                .ewayno = 10
                .ewaydt = 11
                .eway_vald_dt = 12
                .billid = 13
                .patyid = 14
                .err = 15
                .ept = 16
                .mnutype = 17
                .refacid = 18
                .vhno = 19
                .ewaygen = 20
            End With
            With FLX
                Call _COMON.SetGridApperance(FLX, SelectionModeEnum.Row, True, False, False, False)
                ' Leaving only the header row clears any rows from an earlier load.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 21
                .Cols.Fixed = 1
                .Cols(_fcol.srno).Caption = "SRNO"
                .Cols(_fcol.sel).Caption = ""
                .Cols(_fcol.dt).Caption = "DATE"
                .Cols(_fcol.bno).Caption = "BNO"
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.amt).Caption = "AMOUNT"
                .Cols(_fcol.gst).Caption = "GST"
                .Cols(_fcol.lrno).Caption = "LR NUMBER"
                .Cols(_fcol.lrdt).Caption = "LR DATE"
                .Cols(_fcol.ewayno).Caption = "e-WAY NO"
                .Cols(_fcol.ewaydt).Caption = "DATE"
                .Cols(_fcol.eway_vald_dt).Caption = "VALID UPTO"
                .Cols(_fcol.pcity).Caption = "TO PLACE"
                .Cols(_fcol.billid).Caption = "billid"
                .Cols(_fcol.patyid).Caption = "patyid"
                .Cols(_fcol.err).Caption = "Errors"
                ' Names give a second way to address these columns by key, besides the numeric
                ' _fcol indexes.
                .Cols(_fcol.sel).Name = "sel"
                .Cols(_fcol.bno).Name = "bno"
                .Cols(_fcol.billid).Name = "billid"
                .Cols(_fcol.err).Name = "error"
                .Cols(_fcol.ept).Name = "ept"
                .Cols(_fcol.mnutype).Name = "mnutype"
                .Cols(_fcol.refacid).Name = "refac"
                .Cols(_fcol.vhno).Name = "vhno"
                .Cols(_fcol.ewaygen).Name = "ewaygen"
                .Cols(_fcol.srno).Width = 45
                .Cols(_fcol.sel).Width = 35
                .Cols(_fcol.dt).Width = 80
                .Cols(_fcol.bno).Width = 80
                .Cols(_fcol.party).Width = 100
                .Cols(_fcol.amt).Width = 90
                .Cols(_fcol.gst).Width = 90
                .Cols(_fcol.lrno).Width = 80
                .Cols(_fcol.lrdt).Width = 80
                .Cols(_fcol.ewayno).Width = 100
                .Cols(_fcol.ewaydt).Width = 150
                .Cols(_fcol.eway_vald_dt).Width = 150
                .Cols(_fcol.pcity).Width = 170
                ' The hidden columns carry ids and flags used by OpenInvoice, DoWork and
                ' GetFirstErrorRow. SetColWidth skips them because they take no space.
                .Cols(_fcol.billid).Visible = False
                .Cols(_fcol.patyid).Visible = False
                .Cols(_fcol.err).Visible = False
                .Cols(_fcol.ept).Visible = False
                .Cols(_fcol.mnutype).Visible = False
                .Cols(_fcol.refacid).Visible = False
                .Cols(_fcol.vhno).Visible = False
                .Cols(_fcol.ewaygen).Visible = False
                ' The read-only colours only signal which cells cannot be edited. FLX_BeforeEdit
                ' enforces it by allowing edits in the sel column alone.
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
                .Cols(_fcol.ewayno).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.ewayno).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.ewaydt).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.ewaydt).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.eway_vald_dt).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.eway_vald_dt).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.lrno).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.lrno).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.lrdt).StyleNew.BackColor = _COMON.GetVisualReadOnlyBackColour
                .Cols(_fcol.lrdt).StyleNew.ForeColor = _COMON.GetVisualReadOnlyForeColour
                .Cols(_fcol.ewayno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcol.bno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                ' The selection column is Boolean, and the header cell at row 0 gets its own check
                ' box, which FLX_AfterEdit treats as a select-all toggle.
                .Cols(_fcol.sel).DataType = GetType(Boolean)
                .SetCellCheck(0, _fcol.sel, CheckEnum.Unchecked)
                .Cols(_fcol.sel).StyleFixedNew.ImageAlign = ImageAlignEnum.CenterCenter
            End With
            Call _Services.SetFlexGridAppearance(Me, Drawing.Color.Empty, 0, TextAlignEnum.CenterCenter, False)
            SetCtrl = True
        Catch ex As Exception
            SetCtrl = False
            XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Gives the party column whatever width the other visible columns leave. With the widths set
    ''' in SetCtrl, the other visible columns add up to 1150, so a grid 1400 wide gives party 1400 -
    ''' 1150 - 20 = 230.
    ''' </summary>
    Private Sub SetColWidth()
        Dim TotSum As Integer = 0
        Try
            With FLX
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        ' The party column is left out of the sum because it is the column being
                        ' resized, and hidden columns are left out because they take no space.
                        If Not i = _fcol.party Then
                            TotSum += .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(_fcol.party).Width = .Width - TotSum - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Drops the helper objects, disposes the form and closes the shared connection. It is called
    ''' from the constructor after a failed open, from xShow when SetCtrl fails, and from
    ''' FormClosing. Errors during disposal are ignored, and the Finally block still closes the
    ''' connection. The connection is closed and disposed only while still open, so a second call
    ''' leaves it alone.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _Webservice = Nothing
            _COMON = Nothing
            MyBase.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State = ConnectionState.Open Then
                    _CONN.Close()
                    _CONN.Dispose()
                End If
            End If
        End Try
    End Sub
    Private Sub xtraE_Way_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub
    Private Sub xtraE_Way_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts work only with no modifier key: F9 closes, F5 loads bills and F6 starts
        ' generation. Each goes through the button's click, so the button's own handler runs.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                Call BTN_CLOSE.PerformClick()
            End If
            If e.KeyCode = Keys.F5 Then
                Call BTN_LOAD.PerformClick()
            End If
            If e.KeyCode = Keys.F6 Then
                Call BTN_GEN_ONLINE.PerformClick()
            End If
        End If
    End Sub
    Private Sub xtraE_Way_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the party column filling the grid as the form is resized.
        Call SetColWidth()
    End Sub
    Private Sub CMB_COMPANY_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        ' The company id is looked up from the displayed name, so the next LoadBills follows the
        ' combo. Rows already in the grid still belong to the previously chosen company.
        _CompanyID = _COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, "")
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub BTN_LOAD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        ' A menu selection is required because its value goes inside the IN (...) filter, and an
        ' empty list there would make the query invalid.
        If CMB_MENUS.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("Select a Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CMB_MENUS.SelectAll()
            CMB_MENUS.Focus()
            Exit Sub
        End If
        Call LoadBills()


    End Sub
    ''' <summary>
    ''' Queries the current company's bills of the chosen menu types and date range whose eway_gen
    ''' flag is still '0', and fills one grid row per bill. Every row starts checked. The generate
    ''' button is disabled while loading and enabled afterwards only if rows were loaded and at
    ''' least one is checked. Returns True only when rows were loaded; an empty result shows a
    ''' warning and leaves only the header row.
    ''' </summary>
    Private Function LoadBills() As Boolean
        LoadBills = False
        Dim sqlstr As String = ""
        Dim dt As New DataTable
        Dim i As Integer = 0
        Dim pk As String = " "
        Try
            Cursor = Cursors.WaitCursor
            BTN_GEN_ONLINE.Enabled = False
            ' Left joins keep bills that have no eway row, account or menu. A missing account
            ' shows as 'ACCOUNT NOT FOUND', and missing e-way fields become a space or empty text.
            ' The LR number and date are read under the aliases awayno and awaydt.
            sqlstr = "select billmaster.billdate as dt,billmaster.bill as bno,ifnull(eway.eway_no,space(1)) as ewayno," &
                "ifnull(eway.eway_dt,'') as ewaydt,ifnull(eway.eway_vlid_dt,'') as eway_vlid_dt,ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as party," &
                "ifnull(accountmaster.cityname,space(1)) as pcity,billmaster.netamount as amt,billmaster.lrnumber as awayno," &
                "billmaster.lrdate as awaydt,billmaster.igst_amt+billmaster.cgst_amt+billmaster.sgst_amt  as gst,billmaster.trnasid as billid,billmaster.actrnasid as patyid," &
                " billmaster.menutype,menumaster.TemplateID as ept,menumaster.ref_account as refacid,menumaster.ewaygen,billmaster.VoucherNo as vhno " &
                "from billmaster left join eway on (billmaster.trnasid=eway.billid) left join accountmaster on (billmaster.actrnasid=accountmaster.trnasid) " &
                "left join menumaster on (billmaster.menutype=menumaster.MenuType) " &
                "where (billmaster.menutype in (" & CMB_MENUS.EditValue & ")) and " &
                "(billmaster.billdate between '"
            ' Both dates are parsed from the text boxes and rewritten as yyyy/MM/dd for the
            ' BETWEEN, which includes both end days. Text that cannot be parsed throws and is
            ' reported by the catch.
            sqlstr &= Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd")
            ' Bill numbers are zero-padded to 20 characters before sorting. On the same date, bill
            ' 9 sorts as 00...09 ahead of bill 10 as 00...10, instead of after it as plain text
            ' would.
            sqlstr &= "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') " &
                "and (billmaster.coid=" & _CompanyID & ") " &
                "and (billmaster.eway_gen='0') " &
                "order by billmaster.billdate,lpad(billmaster.bill,20,'0');"
            dt = _COMON.GetData(sqlstr, _CONN, False)
            PBAR.EditValue = 0
            ' The progress bar is scaled to the row count and stepped once per row. The Finally
            ' block resets it to zero.
            PBAR.Properties.Maximum = dt.Rows.Count



            ' One extra row holds the fixed header, so grid row i shows table row i - 1.
            FLX.Rows.Count = dt.Rows.Count + 1
            If dt.Rows.Count > 0 Then
                With FLX
                    For Each r As DataRow In dt.Rows
                        i += 1
                        .SetCellCheck(i, _fcol.sel, CheckEnum.Checked)
                        .Item(i, _fcol.srno) = i.ToString("000")
                        ' The e-way cells start blank; Deserialize_JSON fills them after the API
                        ' call for that row.
                        .Item(i, _fcol.ewayno) = ""
                        .Item(i, _fcol.ewaydt) = ""
                        .Item(i, _fcol.eway_vald_dt) = ""
                        .Item(i, _fcol.lrno) = r("awayno")
                        ' When a bill has no LR number, its LR date shows today's date; otherwise
                        ' the stored LR date is reformatted as dd/MM/yyyy.
                        If r("awayno").ToString.Trim.Length = 0 Then
                            .Item(i, _fcol.lrdt) = Now.Date.ToString("dd/MM/yyyy")
                        Else
                            .Item(i, _fcol.lrdt) = Date.Parse(r("awaydt")).ToString("dd/MM/yyyy")
                        End If

                        .Item(i, _fcol.dt) = Date.Parse(r("dt")).ToString("dd/MM/yyyy")
                        .Item(i, _fcol.bno) = r("bno")
                        .Item(i, _fcol.party) = r("party")
                        ' Amounts are shown with two decimals, so 1234.5 becomes 1234.50.
                        .Item(i, _fcol.amt) = Val(r("amt")).ToString("0.00")
                        .Item(i, _fcol.gst) = Val(r("gst")).ToString("0.00")
                        .Item(i, _fcol.pcity) = r("pcity")
                        ' The hidden id and flag columns are filled here so that DoWork and
                        ' OpenInvoice can read them later from the grid alone.
                        .Item(i, _fcol.billid) = r("billid")
                        .Item(i, _fcol.patyid) = r("patyid")
                        .Item(i, _fcol.ept) = r("ept")
                        .Item(i, _fcol.mnutype) = r("menutype")
                        .Item(i, _fcol.refacid) = r("refacid")
                        .Item(i, _fcol.vhno) = r("vhno")
                        .Item(i, _fcol.ewaygen) = r("ewaygen")
                        Call PBAR.PerformStep()
                        PBAR.Refresh()
                    Next

                    ' Focus is placed on the LR column of the first bill.
                    .Row = 1
                    .Col = _fcol.lrno
                    .Focus()
                    BTN_GEN_ONLINE.Enabled = IsAnyInvoiceSelected()
                    LoadBills = True
                End With

            Else
                XtraMessageBox.Show("There are no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
        Catch ex As Exception
            LoadBills = False
            XtraMessageBox.Show("[LoadBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        Finally
            ' The Finally block disposes the table and resets the bar and cursor even on the early
            ' exit for no data.
            If Not IsNothing(dt) Then dt.Dispose()
            PBAR.EditValue = 0
            Cursor = Cursors.Default
        End Try
    End Function

    Private Sub TXT_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves focus from the From date to the To date.
        If Asc(e.KeyChar) = 13 Then
            Call TXT_DT_TO.SelectAll()
            Call TXT_DT_TO.Focus()
        End If
    End Sub
    Private Sub TXT_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        ' Enter moves focus from the To date to the company combo.
        If Asc(e.KeyChar) = 13 Then
            Call CMB_COMPANY.SelectAll()
            Call CMB_COMPANY.Focus()
        End If
    End Sub
    ''' <summary>
    ''' An edit in the header row (row 0) is the select-all check box, so every data row follows it.
    ''' An edit in the selection column of a data row only re-checks whether the generate button may
    ''' be enabled.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            If e.Row = 0 Then
                If .GetCellCheck(0, _fcol.sel) = CheckEnum.Checked Then
                    Call SelectAll(True)
                Else
                    Call SelectAll(False)
                End If
            Else
                Select Case e.Col
                    Case _fcol.sel
                        BTN_GEN_ONLINE.Enabled = IsAnyInvoiceSelected()
                End Select
            End If
        End With
    End Sub
    ''' <summary>
    ''' Shows the error text stored in the new current row, or "No Error(s)" when that cell is
    ''' blank. Any exception is ignored, so moving through the grid never opens a dialog.
    ''' </summary>
    Private Sub FLX_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX.AfterRowColChange
        Try
            Dim err As String = FLX.GetDataDisplay(e.NewRange.r1, _fcol.err)
            If err.Trim.Length > 0 Then
                TXT_ERRORS.Text = FLX.Item(e.NewRange.r1, _fcol.err)
            Else
                TXT_ERRORS.Text = "No Error(s)"
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only the selection check box can be edited; editing is cancelled for every other column.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        With FLX
            Select Case e.Col
                Case _fcol.sel
                    e.Cancel = False
                Case Else
                    e.Cancel = True
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Requires at least one remaining license hit. The validation form receives the grid and
    ''' returns "0" when it found errors; the first checked row with error text is then selected. It
    ''' returns "1" to go ahead with GenerateOnline. Any other return value does nothing.
    ''' </summary>
    Private Sub BTN_GJSON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_GEN_ONLINE.Click
        My.Settings.Save()
        If _Webservice.GetEWAYBalanceHitCount(_CONN) > 0 Then
            Dim xtr As New xtraValidateEWay(_CONN)
            Dim vld_ret As String = xtr.xShow(MdiParent, FLX)
            Select Case vld_ret
                Case "0"
                    XtraMessageBox.Show("Error found in your invoice entries." & vbCrLf & "Please check the red marked invoice(s).", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    FLX.Row = GetFirstErrorRow()
                    FLX.Focus()
                Case "1"
                    Call GenerateOnline()
            End Select
        Else
            XtraMessageBox.Show("Your e-Way online generation license has expired." & vbCrLf & "Renew the license to continue.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
#Region "JSON DATA PREPARATION"
    ''' <summary>
    ''' Scans data rows from row 1 and returns the first checked row whose error column is not
    ''' blank. When none is found it returns 0, so the header row becomes current.
    ''' </summary>
    Private Function GetFirstErrorRow() As Integer
        GetFirstErrorRow = 0
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                        Dim errortext As String = .GetDataDisplay(i, _fcol.err)
                        If errortext.Trim.Length > 0 Then
                            GetFirstErrorRow = i
                            Exit Function
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetFirstErrorRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Stops at the first checked data row. The header check box at row 0 is not counted.
    ''' </summary>
    Private Function IsAnyInvoiceSelected() As Boolean
        IsAnyInvoiceSelected = False
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                        IsAnyInvoiceSelected = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            IsAnyInvoiceSelected = False
            XtraMessageBox.Show("[IsAnyInvoiceSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Counts every checked data row from row 1, giving the total used in the progress text. It
    ''' returns 0 after an error.
    ''' </summary>
    Private Function GetSelectedItemCount() As Integer
        GetSelectedItemCount = 0
        Try
            With _FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                        GetSelectedItemCount += 1
                    End If
                Next
            End With
        Catch ex As Exception
            GetSelectedItemCount = 0
            XtraMessageBox.Show("[GetSelectedItemCount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Double-clicking a row opens its bill in the sales editor.
    ''' </summary>
    Private Sub FLX_DoubleClick(sender As Object, e As EventArgs) Handles FLX.DoubleClick
        Call OpenInvoice()
    End Sub
    Private Sub FLX_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX.KeyDown
        ' Ctrl+Enter, with no other modifier, opens the current bill, the same as a double-click.
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                Call OpenInvoice()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the current row's bill in the sales editor, using the hidden columns for the template
    ''' id, reference account, menu type, voucher number and e-way flag. The id columns are read as
    ''' display text and converted to Integer; ewaygen stays a string.
    ''' </summary>
    Private Sub OpenInvoice()
        Dim billid As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.billid)
        Dim ept As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.ept)
        Dim mnutype As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.mnutype)
        Dim refacid As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.refacid)
        Dim vhno As Integer = FLX.GetDataDisplay(FLX.Row, _fcol.vhno)
        Dim ewaygen As String = FLX.GetDataDisplay(FLX.Row, _fcol.ewaygen)
        Try
            Cursor = Cursors.WaitCursor

            Dim ifrm As New sales.salesfrm(MdiParent,
                                           _CONN.Database,
                                           _CompanyID,
                                           _AcYear,
                                           _UserID,
                                           ept,
                                           refacid,
                                           "TRADING",
                                           False)
            ifrm.EditMeNow(mnutype, vhno, True, True, "", False, ewaygen)
        Catch ex As Exception
            XtraMessageBox.Show("[OpenInvoice]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Sets every data row's check to match the header, then recomputes the generate button, so
    ''' unchecking all rows disables it.
    ''' </summary>
    Private Sub SelectAll(ByVal check As Boolean)
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If check = True Then
                        .SetCellCheck(i, _fcol.sel, CheckEnum.Checked)
                    Else
                        .SetCellCheck(i, _fcol.sel, CheckEnum.Unchecked)
                    End If
                Next
                BTN_GEN_ONLINE.Enabled = IsAnyInvoiceSelected()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAll]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, with No as the default. It then disables both buttons so the grid
    ''' cannot be reloaded and no second run can start, resets the counter, takes the total and
    ''' starts the worker.
    ''' </summary>
    Private Sub GenerateOnline()
        Try
            If XtraMessageBox.Show("Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                BTN_LOAD.Enabled = False
                BTN_GEN_ONLINE.Enabled = False
                _Process_Counter = 0
                _Total_Processes = GetSelectedItemCount()
                Me.Cursor = Cursors.WaitCursor
                ' If the worker is already busy, no new run starts, and the buttons stay disabled
                ' until the current run completes.
                If Not BackgrdWorker.IsBusy Then BackgrdWorker.RunWorkerAsync()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateOnline]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Runs when DoWork ends, whether every checked row was processed or the loop stopped early. It
    ''' hides the progress picture, clears the status text and enables both buttons again.
    ''' </summary>
    Private Sub BackgrdWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.Invoke(Delegate_ShowProgressMsg, New Object() {False})
        Me.Invoke(Delegate_GetWebResponse, New Object() {"", 0})
        BTN_LOAD.Enabled = True
        BTN_GEN_ONLINE.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Walks the grid in row order. For each checked row it fetches an access token, builds the
    ''' request, posts it and handles the answer on the UI thread. A row whose request text comes
    ''' back empty is skipped without a message. A token containing "Error", or a response that
    ''' Deserialize_JSON rejects, stops the loop and leaves later checked rows unprocessed. Work
    ''' that touches controls or shows dialogs goes through Me.Invoke.
    ''' </summary>
    Private Sub BackgrdWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Me.Invoke(Delegate_ShowProgressMsg, New Object() {True})
        Dim access_point As String = ""
        Dim access_token As String = ""
        Dim gstin As String = ""
        Dim invoice_date As String = ""
        Dim eway_statust As String = ""
        Dim office_statust As String = ""
        Dim billid As Integer = 0
        Dim invoicenumber As String = ""
        Dim ewayJSON As String = ""
        Dim e_way_gen_response As String = ""
        Dim fwdrow As Integer = 0
        Dim e_way_hits As Integer = 0
        With FLX
            For i As Integer = 1 To .Rows.Count - 1
                If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                    ' fwdrow keeps the current grid row for the lambda passed to Invoke further
                    ' down.
                    fwdrow = i
                    _Process_Counter += 1
                    Me.Invoke(Delegate_GetWebResponse, New Object() {"Generating e-Way Bill...  " & _Process_Counter.ToString & " of " & _Total_Processes.ToString, 0})
                    ' The bill id and number come from the grid's hidden and visible cells; Val
                    ' turns a blank id into 0.
                    billid = Val(.GetDataDisplay(i, _fcol.billid))
                    invoicenumber = .GetDataDisplay(i, _fcol.bno)
                    If _production_api Then
                        access_point = "https://pro.mastersindia.co/ewayBillsGenerate"
                        ' In production, a new token is requested from the license web service for
                        ' every row.
                        access_token = _Webservice.GetEWAYAccessToken()
                    Else
                        access_point = "https://clientbasic.mastersindia.co/ewayBillsGenerate"
                        access_token = "YOUR_SANDBOX_ACCESS_TOKEN"
                    End If
                    ' Token text containing "Error" is treated as a failure message and shown in
                    ' the status label before the loop stops.
                    If Not access_token.Contains("Error") Then
                        ewayJSON = Generate_post_params(access_token, billid)
                        If ewayJSON.Trim.Length > 0 Then
                            e_way_gen_response = _Webservice.PostWebRequest_EWAY(access_point, ewayJSON)
                            ' Deserialize_JSON runs on the UI thread through Invoke because it
                            ' writes grid cells, updates the database and may show a message box.
                            ' Its Boolean result comes back through the Func.
                            If CBool(Me.Invoke(New Func(Of Boolean)(Function() Deserialize_JSON(e_way_gen_response, invoicenumber, billid, fwdrow)))) Then
                                ' Only production calls raise the stored hit count. The new count
                                ' is shown through the delegate with a non-zero second argument.
                                If _production_api Then
                                    e_way_hits = _Webservice.SetEwayHitCount(_CONN)
                                    Me.Invoke(Delegate_GetWebResponse, New Object() {"", e_way_hits})
                                End If
                                ' Printing also runs on the UI thread because it opens forms and
                                ' dialogs.
                                Me.Invoke(New Action(Sub() Print_eway_bill(billid)))
                            Else
                                Me.Invoke(Delegate_GetWebResponse, New Object() {"[Deserialization Failed]", 0})
                                Exit For
                            End If
                        End If
                    Else
                        Me.Invoke(Delegate_GetWebResponse, New Object() {"[Access Token] " & access_token, 0})
                        Exit For
                    End If
                End If
            Next
        End With
    End Sub
#Region "JSON DATA PREPARATION"
    ''' <summary>
    ''' Parses the API answer and returns True only when results.message contains "ewaybillno" in
    ''' any letter case, which marks a successful generation. On success, a non-blank number is
    ''' written to the row together with its date and validity and saved by Update_eway_data.
    ''' Otherwise the message text goes into the e-way number cell after "[Error]", both date cells
    ''' show "[Error]", and the method returns False. JSON that cannot be parsed, or a missing
    ''' results.message, throws, shows a message box and also returns False.
    ''' </summary>
    Private Function Deserialize_JSON(ByVal jSON As String, ByVal bill_no As String, ByVal bill_id As Integer, ByVal rowIndex As Integer) As Boolean
        Deserialize_JSON = False
        Dim json_object As JObject
        Dim eway_status As String = ""
        Dim ewayno As String = ""
        Dim ewaydate As String = ""
        Dim validupto As String = ""
        Dim alert As String = ""
        Try
            json_object = JObject.Parse(jSON)
            eway_status = json_object.SelectToken("results.message").ToString
            ' A success message holds an ewayBillNo key, so its lowercased text contains
            ' "ewaybillno"; a plain error string does not.
            If eway_status.ToLower.Contains("ewaybillno") Then
                ' The result is set to True before the fields are read. A blank number therefore
                ' still counts as success in DoWork, which raises the hit count and prints, but no
                ' database update is made.
                Deserialize_JSON = True
                ewayno = Convert.ToString(json_object.SelectToken("results.message.ewayBillNo"))
                ewaydate = Convert.ToString(json_object.SelectToken("results.message.ewayBillDate"))
                validupto = Convert.ToString(json_object.SelectToken("results.message.validUpto"))
                alert = Convert.ToString(json_object.SelectToken("results.message.alert"))
                If ewayno.Trim.Length > 0 Then
                    With FLX
                        .Item(rowIndex, _fcol.ewayno) = ewayno
                        .Item(rowIndex, _fcol.ewaydt) = ewaydate
                        .Item(rowIndex, _fcol.eway_vald_dt) = validupto
                    End With
                    Call Update_eway_data(bill_id, ewayno, ewaydate, validupto)
                End If
            Else
                With FLX
                    .Item(rowIndex, _fcol.ewayno) = "[Error] " & eway_status
                    .Item(rowIndex, _fcol.ewaydt) = "[Error]"
                    .Item(rowIndex, _fcol.eway_vald_dt) = "[Error]"
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Deserialize_JSON]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            json_object = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds the JSON request for one bill by string concatenation from the rows returned by
    ''' GetInvoiceData. The first row supplies all document, consignor, consignee, transport and
    ''' total fields, and every row, the first included, adds one entry to itemList. Returns an
    ''' empty string when the procedure returns no rows or when building throws; DoWork then skips
    ''' the bill. A copy of the text, with the token masked, overwrites eway_online.json in the
    ''' application folder on every call.
    ''' </summary>
    Private Function Generate_post_params(ByVal accessToken As String, ByVal bill_id As Integer) As String
        Generate_post_params = ""
        Dim str As String = ""
        Dim dt As New DataTable
        Dim i As Integer = 0
        Dim e_way_row_count As Integer = 0
        Dim gstin As String = ""
        Dim FilePath As String = My.Application.Info.DirectoryPath & "\" & "eway_online" & ".json"
        ' With append set to False the file is truncated, so it holds only the latest request.
        ' This local has the same name as the form's field.
        Dim _StreamWrite = New StreamWriter(FilePath, False)
        Dim transporter_gstin As String = ""
        Try
            Call GetInvoiceData(dt, bill_id)
            e_way_row_count = dt.Rows.Count
            If dt.Rows.Count > 0 Then
                str = "{" & vbCr
                str &= """access_token"":""" & accessToken & """," & vbCr
                For Each r As DataRow In dt.Rows
                    i += 1
                    If i = 1 Then
                        ' Header fields are taken only from the first row. The transporter id read
                        ' here decides further down whether Part-B transport details are sent.
                        transporter_gstin = r("transporter_id").ToString.Trim
                        gstin = r("gstin_of_consignee").ToString.Trim
                        str &= """userGstin"":""" & r("usergstin").ToString.Trim & """," & vbCr
                        str &= """supply_type"":" & Chr(34) & r("supply_type") & Chr(34) & "," & vbCr
                        str &= """sub_supply_type"":" & Chr(34) & r("sub_supply_type") & Chr(34) & "," & vbCr
                        str &= """document_type"":" & Chr(34) & r("document_type") & Chr(34) & "," & vbCr
                        str &= """document_number"":" & Chr(34) & r("document_number") & Chr(34) & "," & vbCr
                        str &= """document_date"":" & Chr(34) & r("document_date") & Chr(34) & "," & vbCr
                        ' transaction_type, the pincodes and the amounts are written without
                        ' quotes, so they appear as JSON numbers; text values are wrapped in
                        ' Chr(34) quotes.
                        str &= """transaction_type"":" & r("transaction_type") & "," & vbCr

                        str &= """gstin_of_consignor"":" & Chr(34) & r("gstin_of_consignor") & Chr(34) & "," & vbCr
                        ' Names, addresses and places pass through JSon.JsonText before being
                        ' quoted. The other fields are inserted as they come from the row.
                        str &= """legal_name_of_consignor"":" & Chr(34) & JSon.JsonText(r("legal_name_of_consignor")) & Chr(34) & "," & vbCr
                        str &= """address1_of_consignor"":" & Chr(34) & JSon.JsonText(r("address1_of_consignor")) & Chr(34) & "," & vbCr
                        str &= """address2_of_consignor"":" & Chr(34) & JSon.JsonText(r("address2_of_consignor")) & Chr(34) & "," & vbCr
                        str &= """place_of_consignor"":" & Chr(34) & JSon.JsonText(r("place_of_consignor")) & Chr(34) & "," & vbCr
                        str &= """pincode_of_consignor"":" & r("pincode_of_consignor") & "," & vbCr

                        str &= """state_of_consignor"":" & Chr(34) & r("state_of_consignor") & Chr(34) & "," & vbCr
                        str &= """actual_from_state_name"":" & Chr(34) & r("actual_from_state_name") & Chr(34) & "," & vbCr

                        str &= """gstin_of_consignee"":" & Chr(34) & gstin & Chr(34) & "," & vbCr
                        str &= """legal_name_of_consignee"":" & Chr(34) & JSon.JsonText(r("legal_name_of_consignee")) & Chr(34) & "," & vbCr
                        str &= """address1_of_consignee"":" & Chr(34) & JSon.JsonText(r("address1_of_consignee")) & Chr(34) & "," & vbCr
                        str &= """address2_of_consignee"":" & Chr(34) & JSon.JsonText(r("address2_of_consignee")) & Chr(34) & "," & vbCr
                        str &= """place_of_consignee"":" & Chr(34) & JSon.JsonText(r("place_of_consignee")) & Chr(34) & "," & vbCr
                        ' Transaction type 1 takes the consignee pincode and both state fields
                        ' from actual_party_pin and actual_party_state. Type 2 uses
                        ' pincode_of_consignee and state_of_supply. Any other value adds none of
                        ' these three fields.
                        Select Case r("transaction_type")
                            Case 1
                                str &= """pincode_of_consignee"":" & r("actual_party_pin") & "," & vbCr
                                str &= """state_of_supply"":" & Chr(34) & r("actual_party_state") & Chr(34) & "," & vbCr
                                str &= """actual_to_state_name"":" & Chr(34) & r("actual_party_state") & Chr(34) & "," & vbCr
                            Case 2
                                str &= """pincode_of_consignee"":" & r("pincode_of_consignee") & "," & vbCr
                                str &= """state_of_supply"":" & Chr(34) & r("state_of_supply") & Chr(34) & "," & vbCr
                                str &= """actual_to_state_name"":" & Chr(34) & r("state_of_supply") & Chr(34) & "," & vbCr
                        End Select
                        str &= """vehicle_type"":" & Chr(34) & "Regular" & Chr(34) & "," & vbCr
                        ' With a transporter GSTIN, the request carries the transporter details
                        ' and distance with status "AC". Without one, it sends road as the mode
                        ' with the vehicle number, print flag "Y", print type "d" and status
                        ' "ABC".
                        If transporter_gstin.Trim.Length > 0 Then 'Part-B
                            str &= """sub_supply_description"":" & Chr(34) & r("sub_supply_description") & Chr(34) & "," & vbCr
                            str &= """transporter_id"":" & Chr(34) & r("transporter_id").ToString.Trim & Chr(34) & "," & vbCr

                            str &= """transporter_name"":" & Chr(34) & r("transporter_name") & Chr(34) & "," & vbCr
                            str &= """transporter_document_number"":" & Chr(34) & r("transporter_document_number") & Chr(34) & "," & vbCr
                            str &= """transporter_document_date"":" & Chr(34) & r("transporter_document_date") & Chr(34) & "," & vbCr
                            ' The distance is rounded to a whole number and sent as text, so 123.6
                            ' becomes "124".
                            str &= """transportation_distance"":" & Chr(34) & Val(r("transportation_distance")).ToString("0") & Chr(34) & "," & vbCr
                            str &= """transportation_mode"":" & Chr(34) & r("transportation_mode") & Chr(34) & "," & vbCr
                            str &= """auto_print"":" & Chr(34) & r("auto_print") & Chr(34) & "," & vbCr
                            str &= """eway_bill_status"":" & Chr(34) & "AC" & Chr(34) & "," & vbCr
                        Else
                            str &= """transportation_mode"":" & Chr(34) & "road" & Chr(34) & "," & vbCr
                            str &= """vehicle_number"":" & Chr(34) & r("vehicle_number") & Chr(34) & "," & vbCr
                            str &= """auto_print"":" & Chr(34) & "Y" & Chr(34) & "," & vbCr
                            str &= """EWB_print_type"":" & Chr(34) & "d" & Chr(34) & "," & vbCr
                            str &= """eway_bill_status"":" & Chr(34) & "ABC" & Chr(34) & "," & vbCr
                        End If
                        ' Every amount is sent with two decimals, so 1500 becomes 1500.00.
                        str &= """other_value"":" & Val(r("other_value")).ToString("0.00") & "," & vbCr
                        str &= """total_invoice_value"":" & Val(r("total_invoice_value")).ToString("0.00") & "," & vbCr
                        str &= """taxable_amount"":" & Val(r("taxable_amount")).ToString("0.00") & "," & vbCr
                        str &= """cgst_amount"":" & Val(r("cgst_amount")).ToString("0.00") & "," & vbCr
                        str &= """sgst_amount"":" & Val(r("sgst_amount")).ToString("0.00") & "," & vbCr
                        str &= """igst_amount"":" & Val(r("igst_amount")).ToString("0.00") & "," & vbCr
                        str &= """cess_amount"":" & Val(r("cess_amount")).ToString("0.00") & "," & vbCr
                        str &= """cess_nonadvol_value"":" & Val(r("cess_nonadvol_value")).ToString("0.00") & "," & vbCr

                        str &= """generate_status"":" & r("generate_status") & "," & vbCr
                        str &= """data_source"":" & Chr(34) & r("data_source") & Chr(34) & "," & vbCr
                        str &= """user_ref"":" & Chr(34) & r("user_ref") & Chr(34) & "," & vbCr
                        str &= """location_code"":" & Chr(34) & r("location_code") & Chr(34) & "," & vbCr
                        str &= """email"":" & Chr(34) & r("email") & Chr(34) & "," & vbCr
                        ' itemList opens after the last header field, which ends with a comma.
                        str &= """itemList""" & ":" & vbCr
                        str &= Space(10) & "[" & vbCr
                    End If
                    ' Each row adds one item object. The item's taxable_amount comes from
                    ' item_taxable_amount, while the header's taxable_amount came from the
                    ' taxable_amount column.
                    str &= Space(11) & "{" & vbCr
                    str &= Space(13) & """product_name"":""" & JSon.JsonText(r("product_name")) & Chr(34) & "," & vbCr
                    str &= Space(13) & """product_description"":""" & JSon.JsonText(r("product_description")) & Chr(34) & "," & vbCr
                    str &= Space(13) & """hsn_code"":""" & r("hsn_code") & Chr(34) & "," & vbCr
                    str &= Space(13) & """quantity"":" & Val(r("quantity")).ToString("0.00") & "," & vbCr
                    str &= Space(13) & """unit_of_product"":""" & r("unit_of_product") & Chr(34) & "," & vbCr
                    str &= Space(13) & """cgst_rate"":" & Val(r("cgst_rate")).ToString("0.00") & "," & vbCr
                    str &= Space(13) & """sgst_rate"":" & Val(r("sgst_rate")).ToString("0.00") & "," & vbCr
                    str &= Space(13) & """igst_rate"":" & Val(r("igst_rate")).ToString("0.00") & "," & vbCr
                    str &= Space(13) & """cess_rate"":" & Val(r("cess_rate")).ToString("0.00") & "," & vbCr
                    str &= Space(13) & """cessNonAdvol"":" & Val(r("cessNonAdvol")).ToString("0.00") & "," & vbCr
                    str &= Space(13) & """taxable_amount"":" & Val(r("item_taxable_amount")).ToString("0.00") & vbCr
                    ' Only the last item has no trailing comma. With 3 rows, items 1 and 2 end
                    ' with "}," and item 3, where i equals the row count 3, ends with "}".
                    If e_way_row_count = i Then
                        str &= Space(11) & "}" & vbCr
                    Else
                        str &= Space(11) & "}," & vbCr
                    End If
                Next
                str &= Space(10) & "]" & vbCr
                str &= "}"
            End If
            Generate_post_params = str
            ' The token is masked before the text is written. An empty token is written unchanged
            ' because Replace with an empty search string would throw.
            _StreamWrite.WriteLine(If(String.IsNullOrEmpty(accessToken), str, str.Replace(accessToken, "********")))
        Catch ex As Exception
            Generate_post_params = ""
            XtraMessageBox.Show("[Generate_post_params]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        Finally
            ' The Finally block disposes the table and closes the file even after an error. When
            ' no rows were found, the file receives only an empty line.
            If Not IsNothing(dt) Then dt.Dispose()
            If Not IsNothing(_StreamWrite) Then
                _StreamWrite.Close()
                _StreamWrite.Dispose()
            End If
        End Try


    End Function
    ''' <summary>
    ''' Fills d from the stored procedure json_eway_api with the bill id, using the connection
    ''' timeout as the command timeout. On error the message is shown and the caller continues with
    ''' whatever d holds.
    ''' </summary>
    Private Sub GetInvoiceData(ByRef d As DataTable, ByVal bill_id As Integer)
        Try
            Using da As New MySqlDataAdapter("json_eway_api", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("billid", bill_id)
                da.Fill(d)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetInvoiceData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Saves the returned number, date and validity to the bill's eway row, then sets
    ''' billmaster.eway_gen to '1'. The flag is set only when the first update succeeds, and a bill
    ''' with the flag set no longer appears in LoadBills. The update only changes an existing eway
    ''' row; it does not add one. Returns True only when both statements succeed.
    ''' </summary>
    Private Function Update_eway_data(ByVal bill_id As Integer, ByVal ewayBillNo As String, ByVal ewayBillDate As String, ByVal validUpto As String) As Boolean
        Update_eway_data = False
        Dim sqlstr As String = ""
        Try
            ' Text values are escaped with MySqlHelper.EscapeString before being placed between
            ' quotes.
            sqlstr = "update eway set eway_no='" & MySqlHelper.EscapeString(ewayBillNo) & "',eway_dt='" & MySqlHelper.EscapeString(ewayBillDate) & "',eway_vlid_dt='" & MySqlHelper.EscapeString(validUpto) & "' where (billid=" & bill_id & "); commit;"
            If _COMON.ExecuteQry(sqlstr, _CONN) Then
                sqlstr = "update billmaster set eway_gen='1' where (trnasid=" & bill_id & "); commit;"
                Update_eway_data = _COMON.ExecuteQry(sqlstr, _CONN)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Update_eway_data]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Loads the printable e-way data for the bill and fills its derived fields; if either step
    ''' returns False, nothing is output. Output then follows RB_EWAYOUT: index 0 prints, 1 exports
    ''' a PDF, and any other index does nothing. The Finally block disposes the report and the
    ''' table.
    ''' </summary>
    Private Sub Print_eway_bill(ByVal bill_id As Integer)
        Dim Pntr As GARRETRA.Printer.Printer
        Dim pfrm As Printing.frmPreview
        Dim dt As New DataTable("EWAYBILL")
        Dim revdrep As XtraReport = Nothing
        Dim eway_export_file_name As String = ""
        Dim bill_net As Double = 0.0
        Try
            If Get_eway_data(dt, bill_id) Then
                If Set_eway_bill_data(dt, eway_export_file_name) Then
                    Select Case RB_EWAYOUT.SelectedIndex
                        Case 0 'Print  
                            ' With the transport layout, the bill is printed as a sale invoice
                            ' through frmPreview, using the bill's net amount, no preview and
                            ' TXT_COPYIES copies.
                            If eway_transport_format_exists Then
                                bill_net = GetBillNetAmount(bill_id)
                                Dim pfrm_transport As New Printing.frmPreview(_Services.GetDBPrefix)
                                pfrm_transport.PrintPreview = False
                                pfrm_transport.Copies = TXT_COPYIES.EditValue
                                pfrm_transport.CompanyID = _CompanyID
                                pfrm_transport.PrinterName = ""
                                ' The print path passes the bare layout name. The export path
                                ' below passes the full path under Reports\Invoices.
                                pfrm_transport.ReportLayout = "eway_transport.repx"
                                pfrm_transport.NetAmount = bill_net
                                pfrm_transport.TransactionID = bill_id
                                pfrm_transport.ChallanNumbers = " "
                                If Not pfrm_transport.Print(MdiParent,
                                                            GARRETRA.Common.Enumerations.PRINTMODEL.SALE_INVOICE,
                                                            GARRETRA.Common.Enumerations.PRINTOPTION.NONE, _CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then
                                    Exit Sub
                                End If

                            Else
                                ' Without the transport layout, the printer class prints the
                                ' EWAYBILL model from the filled table through a print dialog.
                                Pntr = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.EWAYBILL, 0, 0, _CompanyID)
                                Pntr.ReportEmailBody = ""
                                Pntr.ReportEmailSubject = ""
                                Pntr.ReportParamSelectedCompanies = _CompanyID
                                Pntr.ReportParamTitle = ""
                                Pntr.ReportParamDataTable = dt
                                Pntr.ReportParamPeriod = ""
                                Pntr.ReportParamWhere = ""
                                Pntr.ReportParamHaving = ""
                                Pntr.ReportPrint(MdiParent, Common.Enumerations.PrintMethod.PrintDialog, Nothing, False, TXT_COPYIES.EditValue)
                            End If

                        Case 1 'Export to PDF
                            ' For export, the layout is the full path of the transport format when
                            ' it exists, or blank otherwise. The document goes to PDF under the
                            ' name built by Set_eway_bill_data.
                            pfrm = New Printing.frmPreview(_Services.GetDBPrefix)
                            If eway_transport_format_exists Then
                                pfrm.ReportLayout = My.Application.Info.DirectoryPath & "\Reports\Invoices\eway_transport.repx"
                            Else
                                pfrm.ReportLayout = ""
                            End If
                            revdrep = pfrm.GetExportableEWayDoc(dt)
                            Call _COMON.ExportDocument(revdrep, Common.Enumerations.ExportDocTo.PDF, eway_export_file_name, "")
                    End Select
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Print_eway_bill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            If Not IsNothing(revdrep) Then revdrep.Dispose()

            If Not IsNothing(dt) Then dt.Dispose()
            Pntr = Nothing
            pfrm = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Reads billmaster.netamount for the bill. Returns 0 when no row exists or the query fails.
    ''' </summary>
    Private Function GetBillNetAmount(ByVal bill_id As Integer) As Double
        GetBillNetAmount = 0.0
        Dim sqlstr As String = ""
        Dim dt As New DataTable
        Try
            sqlstr = "select netamount from billmaster where (trnasid=" & bill_id & ");"
            dt = _COMON.GetData(sqlstr, _CONN, False)
            If dt.Rows.Count > 0 Then
                GetBillNetAmount = dt.Rows(0)("netamount")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillNetAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Looks for eway_transport.repx under Reports\Invoices in the application folder. Any
    ''' exception leaves the result False.
    ''' </summary>
    Private Function IsEwayTransportPrintFormatFileExists() As Boolean
        IsEwayTransportPrintFormatFileExists = False
        Dim _fileDir As String = My.Application.Info.DirectoryPath & "\Reports\Invoices\"
        Try
            IsEwayTransportPrintFormatFileExists = (IO.File.Exists(_fileDir & "eway_transport.repx"))
        Catch ex As Exception
            XtraMessageBox.Show("[IsEwayTransportPrintFormatFileExists]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Fills d from the stored procedure pirnt_eway_bill with the bill id.
    ''' </summary>
    Private Function Get_eway_data(ByRef d As DataTable, ByVal bill_id As Integer) As Boolean
        Get_eway_data = False
        Try
            Using da As New MySqlDataAdapter("pirnt_eway_bill", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("bill_id", bill_id)
                da.Fill(d)
            End Using
            ' Returns True only when at least one row came back, so Print_eway_bill does nothing
            ' for a bill with no printable data.
            If d.Rows.Count > 0 Then Get_eway_data = True
        Catch ex As Exception
            XtraMessageBox.Show("[Get_eway_data]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Fills the display columns of each row, which must already exist in the table the procedure
    ''' returns. uniq_no comes from eway_no through SplitStringInBlocks with 4, and the header date
    ''' is set. The entering company appears as "GSTIN - name" and the recipient as "GSTIN, name",
    ''' each GSTIN passed through SplitStringInBlocks with 5. AcceptChanges then marks the edits as
    ''' unchanged.
    ''' </summary>
    Private Function Set_eway_bill_data(ByVal d As DataTable, ByRef eway_export_file_name As String) As Boolean
        Set_eway_bill_data = False
        Dim company_gstin As String = ""
        Dim invoice_date As String = ""
        Try
            For Each r As DataRow In d.Rows
                r("uniq_no") = _COMON.SplitStringInBlocks(r("eway_no"), 4, 1)
                ' d/M/yyyy drops leading zeros, unlike the dd/MM/yyyy format used in the grid.
                invoice_date = Date.Parse(r("entered_dt")).ToString("d/M/yyyy")
                r("entered_dt_header") = invoice_date
                company_gstin = r("company_gstin")
                company_gstin = _COMON.SplitStringInBlocks(company_gstin, 5, 1)
                r("entered_by") = company_gstin & " - " & r("company_name")
                company_gstin = r("recipient_gstin")
                company_gstin = _COMON.SplitStringInBlocks(company_gstin, 5, 1)
                r("gstin_of_recipient") = company_gstin & ", " & r("recipient_name")
                ' The file name follows document_no-EWAY-today as dd-MM-yyyy-eway_no.pdf. It is
                ' rebuilt for every row, so the last row decides it.
                eway_export_file_name = r("document_no") & "-EWAY-" & Now.ToString("dd-MM-yyyy") & "-" & r("eway_no") & ".pdf"
            Next
            d.AcceptChanges()
            Set_eway_bill_data = True
        Catch ex As Exception
            XtraMessageBox.Show("[Set_eway_bill_data]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' One field per grid column, holding that column's index in FLX. SetCtrl assigns the values 0
    ''' to 20.
    ''' </summary>
    Private Structure fcol
        Dim srno As Integer
        Dim sel As Integer
        Dim dt As Integer
        Dim bno As Integer
        Dim party As Integer
        Dim amt As Integer
        Dim gst As Integer
        Dim pcity As Integer
        Dim lrno As Integer
        Dim lrdt As Integer
        Dim ewayno As Integer
        Dim ewaydt As Integer
        Dim eway_vald_dt As Integer
        Dim billid As Integer
        Dim patyid As Integer
        Dim err As Integer
        Dim ept As Integer
        Dim mnutype As Integer
        Dim refacid As Integer
        Dim vhno As Integer
        Dim ewaygen As Integer

    End Structure

End Class
