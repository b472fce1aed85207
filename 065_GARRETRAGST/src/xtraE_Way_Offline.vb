' Lists sales bills for a company, date range, menu selection and e-way status in the FLX grid,
' and writes the e-way and LR numbers and dates edited in the grid back to the database. It then
' builds one bulk e-way JSON file for the ticked bills. The path is: xShow calls SetCtrl to build
' the grid, BTN_LOAD calls LoadBills, FLX_AfterEdit calls UpdateEWay, and BTN_GJSON validates the
' ticked rows through xtraValidateEWay before GenerateBulkJsonData writes the file. All database
' work shares the single connection _CONN, which the constructor opens and CloseMe closes. The
' grid's column positions come from _fcol, so SetCtrl must run before any other method touches
' FLX.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports System.ComponentModel
Imports GARRETRA.Common.Enumerations
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports DevExpress.XtraEditors

Imports GARRETRA.Validator.Interface
Imports RaldaDor.Services
Imports GARRETRA.License

Public Class xtraE_Way_Offline

    ''' <summary>
    ''' Opened once in the constructor and used by every query on the form, including the one
    ''' xtraValidateEWay receives and the invoice form opened by OpenInvoice.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMON As comfunc
    Private _CTRLBIND As ControlBindings
    Private _Services As Fetch
    Private _Webservice As WebService

    ''' <summary>
    ''' Opened only inside GenerateBulkJsonData and closed in its Finally block;
    ''' WriteInvoiceMasterData and WriteInvoiceTransacrtionData write to it between those two
    ''' points.
    ''' </summary>
    Private _StreamWrite As StreamWriter
    Private _CompanyID As Integer
    ''' <summary>
    ''' Full path of the export file, rebuilt by SetJsonFilename each time the company changes or an
    ''' export starts.
    ''' </summary>
    Private _jSon_File As String = ""
    Private _AcYear As String
    Private _UserID As Integer
    ''' <summary>
    ''' Holds the grid column index for each kind of data. SetCtrl fills it before the grid is
    ''' built.
    ''' </summary>
    Dim _fcol As fcol

    ''' <summary>
    ''' Column positions into FLX. SetCtrl assigns 0 to 19 in order and sets Cols.Count to 20, so
    ''' adding a field also means raising that count. srno sits at 0, the one fixed column.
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
        Dim billid As Integer
        Dim patyid As Integer
        Dim err As Integer
        Dim ept As Integer
        Dim mnutype As Integer
        Dim refacid As Integer
        Dim vhno As Integer
        Dim ewaygen As Integer
    End Structure

    ''' <summary>
    ''' Builds the helpers from the given database name and opens _CONN at once; xShow and every
    ''' later handler assume the connection is already open.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New Fetch(databasename)

        _COMON = New comfunc
        _Webservice = New WebService
        _CTRLBIND = New ControlBindings
        _CONN = New MySqlConnection(_Services.GetConnectionString)

        Try
            _CONN.Open()
        Catch ex As Exception
            ' On failure the form is disposed through CloseMe, so xShow must not be called
            ' afterwards.
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Binds the form to the MDI parent and stores the company, year and user that queries, the
    ''' export and OpenInvoice use. The form is shown only if SetCtrl succeeds. SetColWidth runs
    ''' after Show so that FLX has its real on-screen width.
    ''' </summary>
    Public Sub xShow(ByVal parent As Form, ByVal CompanyID As Integer, ByVal acyear As String, ByVal userid As Integer)
        Me.MdiParent = parent
        Me.Text = "Generate EWB - Offline [v1.0.0219]"

        _CompanyID = CompanyID
        _AcYear = acyear
        _UserID = userid

        If SetCtrl() Then
            Me.Show()
            SetColWidth()
            TXT_DT_FROM.SelectAll() : TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the export folder exists and deletes any earlier file of the same name. This
    ''' matters because GenerateBulkJsonData opens the file in append mode.
    ''' </summary>
    Private Sub SetJsonFilename()
        Dim iPath As String = "c:/ewayjson/"

        If Not Directory.Exists(iPath) Then
            Directory.CreateDirectory(iPath)
        End If

        ' The name carries only day and month, so every export on the same day reuses one file.
        ' For example, an export on 5 March writes c:/ewayjson/EWB0503.json.
        _jSon_File = iPath & "EWB" & Now.Date.ToString("ddMM") & ".json"

        ' File.Delete does not raise an error when the file is absent, so the first export of the
        ' day also goes through.
        File.Delete(_jSon_File)
    End Sub

    ''' <summary>
    ''' Sets the default dates to today, fills the company and menu lists, assigns the _fcol
    ''' positions and builds the grid's captions, names, widths, visibility, read-only colours and
    ''' data types. Returns False and shows the error if any step throws, and xShow then closes the
    ''' form.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        Dim retval As Boolean = False
        Try
            PBAR.EditValue = 0

            BtnImportXL.Enabled = True
            TXT_DT_FROM.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_DT_TO.Value = Now.Date.ToString("dd/MM/yyyy")
            _CTRLBIND.SetCompanyCmbList(CMB_COMPANY, _CONN, _CompanyID, "")
            _CTRLBIND.SetMenuCheckedCmbList(CMB_MENUS, _CONN, MENUTYPES.SALES, 0, False, False)

            CMB_FILTER.SelectedIndex = 0

            BTN_GJSON.Enabled = False

            SetJsonFilename()

            ' These numbers fix the tab order used by FLX_AfterEdit, which moves to e.Col + 1.
            ' From lrno (8) it goes to lrdt (9), then ewayno (10), then ewaydt (11).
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
                .billid = 12
                .patyid = 13
                .err = 14
                .ept = 15
                .mnutype = 16
                .refacid = 17
                .vhno = 18
                .ewaygen = 19
            End With

            With FLX
                _COMON.SetGridApperance(FLX, SelectionModeEnum.Row, True, False, False, False)
                ' Setting Rows.Count to 1 leaves only the header row; Cols.Fixed = 1 keeps srno as
                ' the row-number column.
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Count = 20 : .Cols.Fixed = 1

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
                .Cols(_fcol.ewaydt).Caption = "e-WAY DT"
                .Cols(_fcol.pcity).Caption = "TO PLACE"
                .Cols(_fcol.billid).Caption = "billid"
                .Cols(_fcol.patyid).Caption = "patyid"
                .Cols(_fcol.err).Caption = "Errors"

                ' These Names let other code, such as the validator form that receives FLX, find
                ' columns by name and not by position.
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
                .Cols(_fcol.lrno).Width = 100
                .Cols(_fcol.lrdt).Width = 100
                .Cols(_fcol.ewayno).Width = 160
                .Cols(_fcol.ewaydt).Width = 100
                .Cols(_fcol.pcity).Width = 170

                ' The hidden columns carry database keys and settings per row. OpenInvoice,
                ' UpdateEWay and the export read them back.
                .Cols(_fcol.billid).Visible = False
                .Cols(_fcol.patyid).Visible = False
                .Cols(_fcol.err).Visible = False
                .Cols(_fcol.ept).Visible = False
                .Cols(_fcol.mnutype).Visible = False
                .Cols(_fcol.refacid).Visible = False
                .Cols(_fcol.vhno).Visible = False
                .Cols(_fcol.ewaygen).Visible = False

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
                .Cols(_fcol.ewayno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcol.lrno).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(_fcol.sel).DataType = GetType(System.Boolean)
                ' The check box in header row 0 of the select column is the select-all control
                ' that FLX_AfterEdit handles when e.Row is 0.
                .SetCellCheck(0, _fcol.sel, CheckEnum.Unchecked)
                .Cols(_fcol.ewaydt).DataType = GetType(System.DateTime)
                .Cols(_fcol.lrdt).DataType = GetType(System.DateTime)
            End With

            _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)

            retval = True
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Gives the party column whatever width the other visible columns leave, minus 20. With the
    ''' widths from SetCtrl the other visible columns add up to 1050, so a grid 1200 wide makes
    ''' party 1200 - 1050 - 20 = 130.
    ''' </summary>
    Private Sub SetColWidth()
        Dim xWidth As Integer = 0
        Try
            With FLX
                For cn As Integer = 0 To .Cols.Count - 1
                    If .Cols(cn).Visible Then
                        If Not cn = _fcol.party Then
                            xWidth += .Cols(cn).Width
                        End If
                    End If
                Next
                .Cols(_fcol.party).Width = FLX.Width - xWidth - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the helper references and disposes the form. The Finally block closes and disposes
    ''' _CONN even if disposal throws, but only when the connection is not already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _Webservice = Nothing
            _COMON = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close() : _CONN.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub xtraE_Way_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' F9 closes, F5 loads and F6 exports, each only when Ctrl, Shift and Alt are all up. They work
    ''' by clicking the matching button, so the button's own handler and state apply.
    ''' </summary>
    Private Sub xtraE_Way_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If

        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then
            BTN_LOAD.PerformClick()
        End If

        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F6 Then
            BTN_GJSON.PerformClick()
        End If

    End Sub

    Private Sub xtraE_Way_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetColWidth()
    End Sub

    ''' <summary>
    ''' Looks the company id up again by the name shown, then rebuilds the export file name,
    ''' deleting any existing file for today.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        _CompanyID = CInt(_COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, ""))
        SetJsonFilename()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A menu must be chosen because LoadBills and CheckMenuEWaySettings put CMB_MENUS.EditValue
    ''' straight into an "in (...)" list.
    ''' </summary>
    Private Sub BTN_LOAD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        If CMB_MENUS.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("Select a Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CMB_MENUS.SelectAll() : CMB_MENUS.Focus()
            Exit Sub
        End If

        ' The result is not used; LoadBills shows its own messages.
        If LoadBills() Then
        End If
    End Sub

    ''' <summary>
    ''' Loads the matching bills into FLX and returns True only when at least one row was found and
    ''' filled. Bills with no e-way number come in ticked, with today as the e-way date; bills that
    ''' already have one come in unticked with their stored date.
    ''' </summary>
    Private Function LoadBills() As Boolean
        Dim retval As Boolean = False
        Dim qry As String = ""
        Dim dt As New DataTable
        Dim row As Integer = 0
        Dim eWayFilter As String = " "

        Try
            Cursor = Cursors.WaitCursor

            ' Disabled first so an empty or failed load cannot leave export enabled for an older
            ' grid.
            BTN_GJSON.Enabled = False

            ' Index 0 applies no e-way filter, index 1 keeps bills whose eway_gen is '1', and any
            ' other index keeps those whose eway_gen is '0'.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    eWayFilter = ""
                Case 1 ' 1 =gEnerarted
                    eWayFilter = " and (billmaster.eway_gen='1')"
                Case Else ' 0=pending
                    eWayFilter = " and (billmaster.eway_gen='0')"
            End Select

            ' Left joins keep bills that have no eway, account or menu row. A missing e-way number
            ' comes back as a single space, and a missing account comes back as 'ACCOUNT NOT
            ' FOUND'. Bills are sorted by date and then by bill number padded to 15 characters
            ' with '0', so bill "9" sorts before bill "10".
            qry = "select billmaster.billdate as dt,billmaster.bill as bno," &
                "ifnull(eway.eway_no,space(1)) as ewayno,ifnull(eway.eway_dt,'1979/05/26') as ewaydt," &
                "ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as party,ifnull(accountmaster.cityname,space(1)) as pcity," &
                "billmaster.netamount as amt,billmaster.lrnumber as awayno,billmaster.lrdate as awaydt," &
                "billmaster.igst_amt+billmaster.cgst_amt+billmaster.sgst_amt  as gst," &
                "billmaster.trnasid as billid,billmaster.actrnasid as patyid, billmaster.menutype," &
                "menumaster.TemplateID as ept,menumaster.ref_account as refacid,menumaster.ewaygen," &
                "billmaster.VoucherNo as vhno " &
                "from billmaster left join eway on (billmaster.trnasid=eway.billid) " &
                "left join accountmaster on (billmaster.actrnasid=accountmaster.trnasid) " &
                "left join menumaster on (billmaster.menutype=menumaster.MenuType) " &
                "where (billmaster.menutype in (" & CMB_MENUS.EditValue & ")) and " &
                "(billmaster.billdate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") &
                "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') " &
                "and (billmaster.coid=" & _CompanyID & ") " & eWayFilter & " " &
                "order by billmaster.billdate,lpad(billmaster.bill,15,'0');"

            ' Dates are sent to MySQL as yyyy/MM/dd after Date.Parse reads the text boxes; all
            ' three values come from the DataTable this call returns.
            dt = _COMON.GetData(qry, _CONN, False)

            PBAR.EditValue = 0
            PBAR.Properties.Maximum = dt.Rows.Count

            ' Setting the count to 1 first clears every old data row before the grid is resized to
            ' one row per bill plus the header.
            FLX.Rows.Count = 1
            FLX.Rows.Count = dt.Rows.Count + 1

            If dt.Rows.Count > 0 Then
                With FLX
                    For Each drow As DataRow In dt.Rows
                        row = row + 1

                        ' Serial numbers are padded to four digits, so row 7 shows "0007".
                        .Item(row, _fcol.srno) = row.ToString("0000")
                        .Item(row, _fcol.ewayno) = drow.Item("ewayno")
                        ' The single space from ifnull trims to empty here, so a bill with no eway
                        ' row is treated as having no e-way number and is ticked for export.
                        If drow.Item("ewayno").ToString.Trim.Length = 0 Then
                            .SetCellCheck(row, _fcol.sel, CheckEnum.Checked)
                            .Item(row, _fcol.ewaydt) = Now.Date.ToString("dd/MM/yyyy")
                        Else
                            .SetCellCheck(row, _fcol.sel, CheckEnum.Unchecked)
                            .Item(row, _fcol.ewaydt) = Date.Parse(CStr(drow.Item("ewaydt"))).ToString("dd/MM/yyyy")
                        End If

                        .Item(row, _fcol.lrno) = drow.Item("awayno")
                        ' With no LR number stored, the LR date shows today, so UpdateEWay always
                        ' has a date it can parse.
                        If drow.Item("awayno").ToString.Trim.Length = 0 Then
                            .Item(row, _fcol.lrdt) = Now.Date.ToString("dd/MM/yyyy")
                        Else
                            .Item(row, _fcol.lrdt) = Date.Parse(CStr(drow.Item("awaydt"))).ToString("dd/MM/yyyy")
                        End If

                        .Item(row, _fcol.dt) = Date.Parse(CStr(drow.Item("dt"))).ToString("dd/MM/yyyy")
                        .Item(row, _fcol.bno) = drow.Item("bno")
                        .Item(row, _fcol.party) = drow.Item("party")
                        ' Val reads the leading number and the format fixes two decimals, so
                        ' 1234.5 shows as "1234.50".
                        .Item(row, _fcol.amt) = Val(drow.Item("amt")).ToString("0.00")
                        .Item(row, _fcol.gst) = Val(drow.Item("gst")).ToString("0.00")
                        .Item(row, _fcol.pcity) = drow.Item("pcity")
                        .Item(row, _fcol.billid) = drow.Item("billid")
                        .Item(row, _fcol.patyid) = drow.Item("patyid")
                        .Item(row, _fcol.ept) = drow.Item("ept")
                        .Item(row, _fcol.mnutype) = drow.Item("menutype")
                        .Item(row, _fcol.refacid) = drow.Item("refacid")
                        .Item(row, _fcol.vhno) = drow.Item("vhno")
                        .Item(row, _fcol.ewaygen) = drow.Item("ewaygen")

                        PBAR.PerformStep()
                        PBAR.Refresh()
                    Next
                End With

                ' Leaves the cursor on the first LR number, the first editable cell in the
                ' AfterEdit tab order.
                FLX.Row = 1
                FLX.Col = _fcol.lrno
                FLX.Focus()

                ' When only generated bills are listed (index 1), export stays disabled even if
                ' rows are ticked.
                If Not CMB_FILTER.SelectedIndex = 1 Then ' not egenerated 
                    BTN_GJSON.Enabled = IsAnyInvoiceSelected()
                End If
                retval = True
            Else
                XtraMessageBox.Show("There are no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[LoadBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
            PBAR.EditValue = 0
            Me.Cursor = Cursors.Default
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Enter moves from the from-date to the to-date, and then on to the company list.
    ''' </summary>
    Private Sub TXT_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        If Asc(e.KeyChar) = 13 Then
            TXT_DT_TO.SelectAll()
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            CMB_COMPANY.SelectAll() : CMB_COMPANY.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Row 0 is the header select-all box. In data rows, an edit to an e-way or LR field saves that
    ''' row through UpdateEWay and then moves the cursor. From the last field, ewaydt, it goes to
    ''' the next row's LR number, or to the close button on the last row. Ticking or unticking a row
    ''' only re-checks whether export can be enabled.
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
                    Case _fcol.ewayno
                        UpdateEWay(e.Row)
                        ' ewayno + 1 is the ewaydt column, so the e-way number is followed by its
                        ' date.
                        .Col = e.Col + 1
                    Case _fcol.lrno, _fcol.lrdt
                        UpdateEWay(e.Row)
                        ' lrno + 1 is lrdt, and lrdt + 1 is ewayno, so the LR date is followed by
                        ' the e-way number.
                        .Col = e.Col + 1
                    Case _fcol.ewaydt
                        UpdateEWay(e.Row)
                        If Not e.Row = .Rows.Count - 1 Then
                            .Row = e.Row + 1
                            .Col = _fcol.lrno
                        Else
                            BTN_CLOSE.Focus()
                        End If
                    Case _fcol.sel
                        BTN_GJSON.Enabled = IsAnyInvoiceSelected()
                End Select

            End If
        End With

    End Sub

    ''' <summary>
    ''' Shows the hidden error text of the newly selected row, or "No Error(s)" when it is blank.
    ''' Any exception, such as a missing row, is ignored so navigation is never interrupted.
    ''' </summary>
    Private Sub FLX_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX.AfterRowColChange
        Try
            Dim err As String = ""
            err = FLX.GetDataDisplay(e.NewRange.r1, _fcol.err)
            If err.Trim.Length > 0 Then
                TXT_ERRORS.Text = CStr(FLX.Item(e.NewRange.r1, _fcol.err))
            Else
                TXT_ERRORS.Text = "No Error(s)"
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only the select box and the four e-way and LR cells can be edited; every other cell cancels
    ''' the edit.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX.BeforeEdit
        With FLX
            Select Case e.Col
                Case _fcol.ewayno, _fcol.ewaydt, _fcol.lrdt, _fcol.lrno
                    e.Cancel = False
                Case _fcol.sel
                    e.Cancel = False
                Case Else
                    e.Cancel = True
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Saves the row's e-way and LR numbers and dates to the eway row of this bill. Numbers are
    ''' trimmed, upper-cased and escaped. When a number is empty, its date is stored as 1979/05/26
    ''' and not the date shown in the grid.
    ''' </summary>
    Private Sub UpdateEWay(ByVal iRow As Integer)
        Dim qry As String = ""
        Dim billid As Integer = CInt(FLX.GetDataDisplay(iRow, _fcol.billid))
        Dim ewayno As String = FLX.GetDataDisplay(iRow, _fcol.ewayno).Trim.ToUpper
        Dim ewaydt As String = Date.Parse(FLX.GetDataDisplay(iRow, _fcol.ewaydt)).ToString("yyyy/MM/dd")
        Dim lrno As String = FLX.GetDataDisplay(iRow, _fcol.lrno).Trim.ToUpper
        Dim lrdt As String = Date.Parse(FLX.GetDataDisplay(iRow, _fcol.lrdt)).ToString("yyyy/MM/dd")

        Try

            ' The fixed date is parsed from dd/MM/yyyy text and written as yyyy/MM/dd, the same
            ' form as the other dates in the query.
            If ewayno.Trim.Length = 0 Then ewaydt = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
            If lrno.Trim.Length = 0 Then lrdt = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")

            qry = "update eway set eway_no='" & MySqlHelper.EscapeString(ewayno) & "',eway_dt='" & ewaydt & "'," &
                "airway_no='" & MySqlHelper.EscapeString(lrno) & "',airway_dt='" & lrdt &
                "' where (billid=" & billid & "); commit;"
            _COMON.ExecuteQry(qry, _CONN)

            ' billmaster's LR fields change only when an LR number was entered, so clearing the LR
            ' number in the grid leaves the bill's stored LR number unchanged.
            If lrno.Trim.Length > 0 Then
                qry = "update billmaster set lrnumber='" & MySqlHelper.EscapeString(lrno) & "',lrdate='" & lrdt &
                    "' where (trnasid=" & billid & "); commit;"
                _COMON.ExecuteQry(qry, _CONN)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[UpdateEWay]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ewaygen value of the first menumaster row for the chosen menus, read with Val.
    ''' It returns 0 when no row matches or the query fails.
    ''' </summary>
    Private Function CheckMenuEWaySettings() As Integer
        Dim retval As Integer = 0
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            qry = "select ewaygen from menumaster where (menutype in (" & CMB_MENUS.EditValue & "));"
            dt = _COMON.GetData(qry, _CONN, False)
            If dt.Rows.Count > 0 Then retval = CInt(Val(dt.Rows(0).Item("ewaygen")))
        Catch ex As Exception
            retval = 0
            XtraMessageBox.Show("[CheckMenuEWaySettings]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Passes the grid to the validation form and acts on the text it returns. "0" means errors
    ''' were found, so the cursor jumps to the first ticked row with error text. "1" means the file
    ''' is written and then moved to a folder the user picks. Any other result does nothing.
    ''' </summary>
    Private Sub BTN_GJSON_Click(sender As Object, e As EventArgs) Handles BTN_GJSON.Click
        Dim xform As New xtraValidateEWay(_CONN)
        Select Case xform.xShow(Me.MdiParent, FLX)
            Case "0"
                XtraMessageBox.Show("Error found in your invoice entries." & vbCrLf & "Please check the red marked invoice(s).", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                FLX.Row = GetFirstErrorRow()
                FLX.Focus()
            Case "1" : GoTo xA
            Case Else : GoTo xB
        End Select

        GoTo xB

xA:

        Dim destinationPath As String = ""

        ' Rebuilding the name deletes today's file, so the append-mode writer starts from an empty
        ' file and not after an earlier export.
        SetJsonFilename()

        Dim thefile As FileInfo = New FileInfo(_jSon_File)
        Dim filename As String = thefile.Name

        If GenerateBulkJsonData() Then
            Using destFolder As New FolderBrowserDialog
                With destFolder
                    .Description = "Select the location for save e-Way JSON file"
                    .RootFolder = Environment.SpecialFolder.Desktop
                    .ShowNewFolderButton = True
                    ' If the folder dialog is cancelled, the generated file stays in the export
                    ' folder under its dated name.
                    If .ShowDialog() = DialogResult.OK Then
                        destinationPath = .SelectedPath & "\" & filename
                        ' Any file of the same name at the destination is deleted first, because
                        ' File.Move fails when the target already exists.
                        File.Delete(destinationPath)
                        File.Move(_jSon_File, destinationPath)
                        XtraMessageBox.Show("JSON file has ben generated successfully." & vbCrLf & "Check " & destinationPath, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End With
            End Using
        End If

xB:
        xform = Nothing
    End Sub

    ''' <summary>
    ''' Returns the first ticked row whose hidden error column is not blank. It returns 0, the
    ''' header row, when there is none, so the cursor then lands on the header.
    ''' </summary>
    Private Function GetFirstErrorRow() As Integer
        Dim retval As Integer = 0
        Try
            With FLX
                For rn As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rn, _fcol.sel) = CheckEnum.Checked Then
                        If Not .GetDataDisplay(rn, _fcol.err).Trim.Length = 0 Then
                            retval = rn
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetFirstErrorRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' True as soon as one data row is ticked; the header row 0 is never counted.
    ''' </summary>
    Private Function IsAnyInvoiceSelected() As Boolean
        Dim retval As Boolean = False
        Try
            With FLX
                For rn As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rn, _fcol.sel) = CheckEnum.Checked Then
                        retval = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[IsAnyInvoiceSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Counts the ticked data rows, or returns 0 if the scan throws.
    ''' </summary>
    Private Function GetSelectedItemCount() As Integer
        Dim retval As Integer = 0
        Try
            With FLX
                For rn As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rn, _fcol.sel) = CheckEnum.Checked Then
                        retval = retval + 1
                    End If
                Next
            End With
        Catch ex As Exception
            retval = 0
            XtraMessageBox.Show("[GetSelectedItemCount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Writes the whole export in one pass: an opening brace, a version line and a "billLists"
    ''' array with one object per ticked bill, then the closing bracket and brace. Each bill's
    ''' fields come from GetEWayJSONData. A bill that returns no rows is skipped completely. If
    ''' writing a bill's header or item list fails, the method jumps to xE and returns False; the
    ''' Finally block still closes the writer.
    ''' </summary>
    Private Function GenerateBulkJsonData() As Boolean
        Dim retval As Boolean = False
        Dim dt As New DataTable
        Dim billid As Integer = 0
        Dim data As String = ""
        Dim lastInvNo As Integer = GetSelectedItemCount()
        Dim currInvNo As Integer = 0
        Dim wroteInv As Boolean = False

        Try
            Cursor = Cursors.WaitCursor
            ' The True argument appends, which is why SetJsonFilename deletes the file before
            ' every export.
            _StreamWrite = New StreamWriter(_jSon_File, True)

            PBAR.EditValue = 0
            With FLX
                ' The maximum includes the header row, while the loop steps once per data row.
                PBAR.Properties.Maximum = .Rows.Count

                data = "{"
                _StreamWrite.WriteLine(data)
                data = """version"":""1.0.0621"","
                _StreamWrite.WriteLine(data)
                data = Space(8) & """billLists"":["
                _StreamWrite.WriteLine(data)

                For rn As Integer = 1 To .Rows.Count - 1

                    If .GetCellCheck(rn, _fcol.sel) = CheckEnum.Checked Then

                        currInvNo = currInvNo + 1

                        billid = CInt(.Item(rn, _fcol.billid))

                        ' Reset clears the columns and rows of the previous bill's table before it
                        ' is replaced with the next bill's data.
                        dt.Reset()
                        dt = _COMON.GetEWayJSONData(billid, _CONN)

                        If dt.Rows.Count > 0 Then

                            ' Example: with rows 2 and 5 ticked, if row 2 returns no data, bill 5
                            ' is written first with no comma before it, because wroteInv is still
                            ' False at that point.
                            If wroteInv Then _StreamWrite.WriteLine(Space(8) & ",")
                            wroteInv = True
                            data = Space(8) & "{"
                            _StreamWrite.WriteLine(data)

                            If Not WriteInvoiceMasterData(dt) Then GoTo xE
                            If Not WriteInvoiceTransacrtionData(dt) Then GoTo xE

                            ' Each bill object closes with "}". The comma between objects is
                            ' written before the next bill that has data, so bills that return
                            ' no rows leave no stray comma.
                            data = Space(8) & "}"
                            _StreamWrite.WriteLine(data)

                        End If
                    End If

                    PBAR.PerformStep()
                    ' Lets the progress bar and window repaint during long exports, since the loop
                    ' runs on the UI thread.
                    Application.DoEvents()
                Next

                data = Space(8) & "]"
                _StreamWrite.WriteLine(data)

                data = "}"
                _StreamWrite.WriteLine(data)

                retval = True
            End With
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[GenerateBulkJsonData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBAR.EditValue = 0
            If Not IsNothing(_StreamWrite) Then
                _StreamWrite.Close()
                _StreamWrite.Dispose()
            End If
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End Try
xE:
        Return retval
    End Function

    ''' <summary>
    ''' Writes the bill's header fields from the first row only; Exit For stops after it, so the
    ''' repeated rows are used only by the item writer. Every line ends in a comma because itemList
    ''' follows. Returns False when the table has no rows or a field fails to convert, which ends
    ''' the export.
    ''' </summary>
    Private Function WriteInvoiceMasterData(ByVal d As DataTable) As Boolean
        Dim retval As Boolean = False
        Dim data As String = ""

        Try
            For Each item As DataRow In d.Rows
                data = Space(15) & """userGstin"":""" & item("userGstin").ToString.Trim & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """supplyType"":""" & item("supplyType") & ""","
                _StreamWrite.WriteLine(data)
                ' Sub-supply, transaction-type and transport-mode codes are written unquoted as
                ' numbers, while document-type and vehicle-type codes are quoted. Each comes from
                ' its own _COMON lookup on the stored text.
                data = Space(15) & """subSupplyType"":" & _COMON.EWayGetSubSupplyCode(CStr(item("subSupplyType"))) & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """docType"":""" & _COMON.EwayGetDocumentTypeCode(CStr(item("docType"))) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """docNo"":""" & item("docNo") & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """docDate"":""" & Date.Parse(CStr(item("docDate"))).ToString("dd/MM/yyyy") & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """transType"":" & _COMON.EwayGetTransporationTypeCode(CStr(item("transType"))) & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """fromGstin"":""" & item("fromGstin").ToString.Trim & ""","
                _StreamWrite.WriteLine(data)

                ' Trade names, addresses and places go through JSon.JsonText before being placed
                ' in quotes, while GSTINs, document numbers and the transporter fields are written
                ' as stored.
                data = Space(15) & """fromTrdName"":""" & JSon.JsonText(item("fromTrdName")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """fromAddr1"":""" & JSon.JsonText(item("fromAddr1")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """fromAddr2"":""" & JSon.JsonText(item("fromAddr2")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """fromPlace"":""" & JSon.JsonText(item("fromPlace")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """fromPincode"":" & item("fromPincode") & ","
                _StreamWrite.WriteLine(data)
                ' Val with format "0" writes state codes as plain integers, so a stored "07"
                ' becomes 7.
                data = Space(15) & """fromStateCode"":" & Val(item("fromStateCode")).ToString("0") & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """actualFromStateCode"":" & Val(item("actualFromStateCode")).ToString("0") & ","
                _StreamWrite.WriteLine(data)

                data = Space(15) & """toGstin"":""" & item("toGstin") & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """toTrdName"":""" & JSon.JsonText(item("toTrdName").ToString.Trim) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """toAddr1"":""" & JSon.JsonText(item("toAddr1")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """toAddr2"":""" & JSon.JsonText(item("toAddr2")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """toPlace"":""" & JSon.JsonText(item("toPlace")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """toPincode"":" & item("toPincode") & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """toStateCode"":" & Val(item("toStateCode")).ToString("0") & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """actualToStateCode"":" & Val(item("actualToStateCode")).ToString("0") & ","
                _StreamWrite.WriteLine(data)

                ' Amounts are written with two decimals from Val; a non-numeric value becomes
                ' 0.00.
                data = Space(15) & """totalValue"":" & Val(item("totalValue")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """cgstValue"":" & Val(item("cgstValue")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """sgstValue"":" & Val(item("sgstValue")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """igstValue"":" & Val(item("igstValue")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """cessValue"":" & Val(item("cessValue")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                ' These two totals are always written as 0.00, whatever the bill holds.
                data = Space(15) & """TotNonAdvolVal"":0.00,"
                _StreamWrite.WriteLine(data)
                data = Space(15) & """OthValue"":0.00,"
                _StreamWrite.WriteLine(data)
                data = Space(15) & """totInvValue"":" & Val(item("totInvValue")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)

                data = Space(15) & """transMode"":" & _COMON.EwayGetTrasportModeCode(CStr(item("transMode"))) & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """transDistance"":" & Val(item("transDistance")).ToString("0") & ","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """transporterName"":""" & item("transporterName").ToString.Trim & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """transporterId"":""" & item("transporterId").ToString.Trim & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """transDocNo"":""" & item("transDocNo") & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """transDocDate"":""" & Date.Parse(CStr(item("transDocDate"))).ToString("dd/MM/yyyy") & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """vehicleNo"":""" & item("vehicleNo") & ""","
                _StreamWrite.WriteLine(data)
                data = Space(15) & """vehicleType"":""" & _COMON.EwayGetVehicleTypeCode(CStr(item("vehicleType"))) & ""","
                _StreamWrite.WriteLine(data)

                data = Space(15) & """mainHsnCode"":" & item("mainHsnCode") & ","
                _StreamWrite.WriteLine(data)

                retval = True
                Exit For
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[WriteInvoiceMasterData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Writes every row of the table as one object in the itemList array and then closes the array,
    ''' which ends the bill object's fields. An empty table still writes an empty array and returns
    ''' True.
    ''' </summary>
    Private Function WriteInvoiceTransacrtionData(ByVal d As DataTable) As Boolean
        Dim retval As Boolean = False
        Dim data As String = ""
        Dim totrownumber As Integer = 0
        Dim rn As Integer = 0

        Try
            totrownumber = d.Rows.Count

            data = Space(25) & """itemList"":["
            _StreamWrite.WriteLine(data)

            For Each item As DataRow In d.Rows

                rn = rn + 1

                data = Space(30) & "{"
                _StreamWrite.WriteLine(data)

                ' itemNo, hsnCode and quantity are written exactly as stored and without quotes,
                ' so the stored value must already be valid JSON number text.
                data = Space(32) & """itemNo"":" & item("itemNo") & ","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """productName"":""" & JSon.JsonText(item("productName")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """productDesc"":""" & JSon.JsonText(item("productDesc")) & ""","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """hsnCode"":" & item("hsnCode") & ","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """quantity"":" & item("quantity") & ","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """qtyUnit"":""" & item("qtyUnit") & ""","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """taxableAmount"":" & Val(item("taxableAmount")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """sgstRate"":" & Val(item("sgstRate")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """cgstRate"":" & Val(item("cgstRate")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """igstRate"":" & Val(item("igstRate")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                data = Space(32) & """cessRate"":" & Val(item("cessRate")).ToString("0.00") & ","
                _StreamWrite.WriteLine(data)
                ' The last field has no trailing comma because the object closes on the next line.
                data = Space(32) & """cessNonAdvol"":0.00"
                _StreamWrite.WriteLine(data)

                ' Only the last item omits the comma. With 3 rows, rows 1 and 2 close with "},"
                ' and row 3 with "}".
                If totrownumber > rn Then
                    data = Space(30) & "},"
                Else
                    data = Space(30) & "}"
                End If
                _StreamWrite.WriteLine(data)

            Next

            data = Space(25) & "]"
            _StreamWrite.WriteLine(data)

            retval = True
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[WriteInvoiceTransacrtionData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return retval
    End Function


    ''' <summary>
    ''' Double-clicking a row, or pressing Ctrl+Enter in the grid, opens that bill in the sales form
    ''' for editing.
    ''' </summary>
    Private Sub FLX_DoubleClick(sender As Object, e As EventArgs) Handles FLX.DoubleClick
        OpenInvoice()
    End Sub

    Private Sub FLX_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX.KeyDown
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            OpenInvoice()
        End If
    End Sub

    ''' <summary>
    ''' Reads the bill's keys from the hidden columns and opens it in the sales form. The ept
    ''' column, menumaster's TemplateID, goes to the constructor, while the menutype column goes to
    ''' EditMeNow as the edit type. The header row is ignored.
    ''' </summary>
    Private Sub OpenInvoice()
        If FLX.Row < FLX.Rows.Fixed Then Exit Sub
        Dim billID As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.billid))
        Dim mnuType As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.ept))
        Dim mnuEditType As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.mnutype))
        Dim accountid As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.refacid))
        Dim vhnumber As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.vhno))
        Dim ewaygen As String = FLX.GetDataDisplay(FLX.Row, _fcol.ewaygen)

        Try
            Cursor = Cursors.WaitCursor

            Dim xform As New sales.salesfrm(MdiParent, _CONN.Database, _CompanyID, _AcYear, _UserID, mnuType, accountid, "TRADING", False)

            xform.EditMeNow(mnuEditType, vhnumber, True, True, "", False, ewaygen)

        Catch ex As Exception
            XtraMessageBox.Show("[OpenInvoice]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Ticks or unticks only rows whose e-way number is blank, so bills that already have a number
    ''' keep their state. Export is then re-enabled only if a row is still ticked.
    ''' </summary>
    Private Sub SelectAll(check As Boolean)
        Try
            With FLX
                For rn As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(rn, _fcol.ewayno).Trim.Length = 0 Then
                        If check Then
                            .SetCellCheck(rn, _fcol.sel, CheckEnum.Checked)
                        Else
                            .SetCellCheck(rn, _fcol.sel, CheckEnum.Unchecked)
                        End If
                    End If
                Next
            End With
            BTN_GJSON.Enabled = IsAnyInvoiceSelected()
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAll]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The table that ReadEwayExcelFile returns is not used here.
    ''' </summary>
    Private Sub BtnImportXL_Click(sender As Object, e As EventArgs) Handles BtnImportXL.Click
        ReadEwayExcelFile()
    End Sub

    ''' <summary>
    ''' Asks for an .xls file and opens an OLE DB connection to it. The Jet 4.0 provider is used on
    ''' 32-bit Windows and ACE 12.0 on 64-bit. The connection is disposed in Finally, and the
    ''' returned table is the new empty DataTable created at the start, since no query fills it.
    ''' </summary>
    Private Function ReadEwayExcelFile() As DataTable
        Dim retval As New DataTable
        Dim sfile As String = ""
        Dim xconn As System.Data.OleDb.OleDbConnection = Nothing

        Try
            Using xFDiag As New OpenFileDialog
                xFDiag.Filter = "Excel 97-2003 files (*.xls)|*.xls"

                xFDiag.RestoreDirectory = True
                xFDiag.InitialDirectory = "c:\"
                xFDiag.Multiselect = False

                If (xFDiag.ShowDialog() = DialogResult.OK) Then
                    ' A cancelled dialog leaves sfile empty, which leads to the "Select a valid
                    ' Excel file." message.
                    If xFDiag.FileName.Trim.Length > 0 Then
                        sfile = xFDiag.FileName
                    Else
                        sfile = ""
                    End If
                End If
            End Using

            If sfile.Trim.Length > 0 Then
                Dim txtconn As String = ""

                If (Not Environment.Is64BitOperatingSystem) Then
                    txtconn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sfile & ";Extended Properties='Excel 8.0;HDR=Yes;IMEX=1';"
                Else
                    txtconn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & sfile & ";Extended Properties='Excel 8.0;HDR=YES';"
                End If

                xconn = New System.Data.OleDb.OleDbConnection(txtconn)
                xconn.Open()

            Else
                XtraMessageBox.Show("Select a valid Excel file.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ReadEwayExcelFile]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposal happens only when the connection is not closed, which covers the case where
            ' Open succeeded.
            If Not IsNothing(xconn) Then
                If xconn.State <> ConnectionState.Closed Then
                    xconn.Dispose()
                End If
            End If
        End Try

        Return retval
    End Function


End Class
