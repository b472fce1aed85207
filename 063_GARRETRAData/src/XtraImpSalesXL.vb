' Imports sales invoices from the SALESINV sheet of an .xls workbook into the accounting database,
' one invoice per sheet row. Choosing a sales menu sets the book account, the menu type and the
' first voucher number. Load fills the grid FLX, resolves each row's state and GST add/less heads,
' and shows unknown states in red until they are corrected in the grid. Save puts the rows back in
' sheet date order and validates them. It then writes, row by row, the bill master, bill line,
' invoice posting, add/less lines and their postings, stopping at the first failure.
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports GARRETRA.Common.Enumerations
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class XtraImpSalesXL
    ''' <summary>
    ''' Service object built for the database named in the constructor; it supplies the connection
    ''' string, grid styling, and voucher number generation and release.
    ''' </summary>
    Private services As RaldaDor.Services.Fetch
    Private comn_func As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Posts account entries through SaveGARRETRA, used by both posting steps of a save.
    ''' </summary>
    Private data_saver As GARRETRA.Common.DataSaver
    ''' <summary>
    ''' Set by XShow; company_id goes into every bill, line and posting, user_id into each bill
    ''' master and posting.
    ''' </summary>
    Private company_id As Integer
    ''' <summary>
    ''' Menu type of the chosen sales menu, read from menumaster where only types 201 to 299
    ''' qualify; 0 when that lookup found nothing.
    ''' </summary>
    Private menu_type As Integer
    Private user_id As Integer
    ''' <summary>
    ''' Template id of the chosen menu, stored as eptid on each bill master.
    ''' </summary>
    Private ept_id As Integer
    ''' <summary>
    ''' The single connection opened in the constructor and shared by every query and insert here;
    ''' CloseMe disposes it.
    ''' </summary>
    Private mysql_conn As MySqlConnection
    ''' <summary>
    ''' Back colour that marks read-only columns: FLX_BeforeEdit cancels editing in any column
    ''' showing it.
    ''' </summary>
    Private bck_color As Color
    ''' <summary>
    ''' Serial of drive C, passed both when a voucher number is generated and when a reservation is
    ''' released.
    ''' </summary>
    Private drive_serial As String
    Private verification As GARRETRA.Validators.verify
    ''' <summary>
    ''' Broker code of the party chosen in CMB_PARTY, reset to 0 on each choice and saved on every
    ''' bill master.
    ''' </summary>
    Private brokerCode As Integer
    ''' <summary>
    ''' True only while BTN_LOAD_Click runs the load; FormClosing refuses to close meanwhile,
    ''' because DoEvents inside the load lets close requests run.
    ''' </summary>
    Private is_loading As Boolean = False

    ''' <summary>
    ''' Column index map for FLX, filled in CommonSettings and used for grid access throughout.
    ''' </summary>
    Private invcol As Invcols

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        services = New RaldaDor.Services.Fetch(databasename)
        ' Helpers are created before the connection attempt, so CloseMe can run even when opening
        ' fails.
        comn_func = New GARRETRA.Common.comfunc
        data_saver = New GARRETRA.Common.DataSaver
        verification = New GARRETRA.Validators.verify

        Try
            mysql_conn = New MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' A failed open shows the error and disposes the form here; XShow then finds
            ' IsDisposed set and returns at once.
            Me.CloseMe()
        End Try

    End Sub

    ''' <summary>
    ''' One grid column index per field. Values are assigned only in CommonSettings (0 to 25), and
    ''' the grid is given 26 columns to match, so a new field needs both an index and a larger
    ''' Cols.Count. The columns after remarks are hidden and hold ids, tax heads and the saved sort
    ''' position.
    ''' </summary>
    Public Structure Invcols
        Dim srno As Integer
        Dim bdate As Integer
        Dim vhno As Integer
        Dim bno As Integer
        Dim orderno As Integer
        Dim party As Integer
        Dim state As Integer
        Dim igst As Integer
        Dim cgst As Integer
        Dim sgst As Integer
        Dim item As Integer
        Dim hsncode As Integer
        Dim gst_rate As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim rate As Integer
        Dim amount As Integer
        Dim remarks As Integer
        Dim party_id As Integer
        Dim igst_alid As Integer
        Dim cgst_alid As Integer
        Dim sgst_alid As Integer
        Dim actual_gst_rate As Integer
        Dim state_id As Integer
        Dim old_state As Integer
        Dim sort_cloumn As Integer
    End Structure

    ''' <summary>
    ''' Entry point after construction: records the company and user, clears the broker code and the
    ''' mismatch link, and shows the form only when CommonSettings succeeded; otherwise it disposes
    ''' the form.
    ''' </summary>
    Public Sub XShow(ByVal parent As Form, _
                     ByVal companyid As Integer, _
                     ByVal userid As Integer)
        If Me.IsDisposed Then Exit Sub

        Me.MdiParent = parent
        Me.Text = "Import Sales Invoice from Excel"
        Me.company_id = companyid
        Me.user_id = userid
        Me.brokerCode = 0
        ' The mismatch link stays blank until SetMismatchCounter finds rows with an unknown state.
        Me.HLNK_MISSING.Text = ""

        If CommonSettings() Then
            Me.Show()
            ' Runs after Show so the grid has its on-screen width when the remarks column is sized
            ' to fill the rest.
            SetColumnWidth()
        Else
            CloseMe()
        End If

    End Sub

    ''' <summary>
    ''' Prepares the controls and grid. If any step throws it shows the error and returns False, and
    ''' XShow then closes the form.
    ''' </summary>
    Private Function CommonSettings() As Boolean
        Dim success As Boolean = False
        Dim bind As New GARRETRA.Common.ControlBindings

        Try
            Me.PBAR_CTRL.Position = 0
            ' Tag 0 means no voucher reservation is held yet. CMB_PARTY.Tag 0 means no fixed
            ' party, so each row uses the party named in the sheet.
            Me.TXT_START_VHNO.Tag = 0
            Me.CMB_PARTY.Tag = 0
            ' Load stays off until OpenXL accepts a workbook, and Save stays off until a load ends
            ' with no state mismatches.
            Me.BTN_LOAD.Enabled = False
            Me.BTN_SAVE.Enabled = False

            Me.drive_serial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
            ' Fills the menu list; choosing an entry runs SetBookAccount.
            bind.SetMenuComboList(Me.CMB_MENU, "sales", mysql_conn)

            bind.SetAccountComboBox(Me.CMB_PARTY, 3, DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor, mysql_conn)

            ' Indices must stay unique and below Cols.Count (26). igst, cgst and sgst sit after
            ' remarks, among the hidden columns.
            With Me.invcol
                .srno = 0
                .bdate = 1
                .vhno = 2
                .bno = 3
                .orderno = 4
                .party = 5
                .state = 6
                .item = 7
                .hsncode = 8
                .gst_rate = 9
                .pcs = 10
                .qty = 11
                .rate = 12
                .amount = 13
                .remarks = 14
                .igst = 15
                .cgst = 16
                .sgst = 17
                .party_id = 18
                .igst_alid = 19
                .cgst_alid = 20
                .sgst_alid = 21
                .actual_gst_rate = 22
                .state_id = 23
                .old_state = 24
                .sort_cloumn = 25
            End With

            services.SetFlexGridAppearance(Me, Me.bck_color, 0, TextAlignEnum.CenterCenter, False)

            With Me.FLX
                ' Header-click sorting is off; rows are reordered only by SortGridData and
                ' SortGridDataAsExcelDateWise, which also renumber SRNO.
                .AllowSorting = AllowSortingEnum.None
                .ShowCellLabels = True
                .SelectionMode = SelectionModeEnum.ListBox
                .Cols.Count = 26
                .Cols.Fixed = 1
                ' Only the heading row exists until a load adds one row per sheet invoice.
                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols(Me.invcol.srno).Caption = "SRNO"
                .Cols(Me.invcol.srno).Width = 50

                .Cols(Me.invcol.bdate).Caption = "INV.DATE"
                .Cols(Me.invcol.bdate).Width = 80
                .Cols(Me.invcol.bdate).StyleNew.BackColor = Me.bck_color
                ' The date column is typed as DateTime, and the save steps parse it back with
                ' Date.Parse before writing it.
                .Cols(Me.invcol.bdate).DataType = GetType(DateTime)
                .Cols(Me.invcol.bdate).Format = "dd/MM/yyyy"

                .Cols(Me.invcol.vhno).Caption = "VHNO"
                .Cols(Me.invcol.vhno).Width = 70
                .Cols(Me.invcol.vhno).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.vhno).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                .Cols(Me.invcol.bno).Caption = "INV.NO"
                .Cols(Me.invcol.bno).Width = 80
                .Cols(Me.invcol.bno).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.bno).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                .Cols(Me.invcol.orderno).Caption = "ORDER"
                .Cols(Me.invcol.orderno).Width = 80
                .Cols(Me.invcol.orderno).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.orderno).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' Party and state get no bck_color, so FLX_BeforeEdit lets the user edit them.
                .Cols(Me.invcol.party).Caption = "PARTY"
                .Cols(Me.invcol.party).Width = 150
                .Cols(Me.invcol.party).Visible = True

                .Cols(Me.invcol.state).Caption = "STATE"
                .Cols(Me.invcol.state).Width = 150
                .Cols(Me.invcol.state).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                ' The state drop-down is filled once from statemaster here; FLX_AfterEdit resolves
                ' whatever name is chosen or typed.
                .Cols(Me.invcol.state).StyleNew.ComboList = Me.GetStateMaster

                .Cols(Me.invcol.item).Caption = "ITEM NAME"
                .Cols(Me.invcol.item).Width = 100
                .Cols(Me.invcol.item).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.item).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                .Cols(Me.invcol.hsncode).Caption = "HSN/SAC"
                .Cols(Me.invcol.hsncode).Width = 70
                .Cols(Me.invcol.hsncode).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.hsncode).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                .Cols(Me.invcol.gst_rate).Caption = "GST %"
                .Cols(Me.invcol.gst_rate).Width = 60
                .Cols(Me.invcol.gst_rate).DataType = GetType(Double)
                .Cols(Me.invcol.gst_rate).Format = "0.00"
                .Cols(Me.invcol.gst_rate).StyleNew.BackColor = Me.bck_color

                .Cols(Me.invcol.pcs).Caption = "PCS"
                .Cols(Me.invcol.pcs).Width = 60
                .Cols(Me.invcol.pcs).DataType = GetType(Integer)
                .Cols(Me.invcol.pcs).Format = "0"
                .Cols(Me.invcol.pcs).StyleNew.BackColor = Me.bck_color

                .Cols(Me.invcol.qty).Caption = "QTY"
                .Cols(Me.invcol.qty).Width = 80
                .Cols(Me.invcol.qty).DataType = GetType(Double)
                .Cols(Me.invcol.qty).Format = "0.00"
                .Cols(Me.invcol.qty).StyleNew.BackColor = Me.bck_color

                .Cols(Me.invcol.rate).Caption = "RATE"
                .Cols(Me.invcol.rate).Width = 70
                .Cols(Me.invcol.rate).DataType = GetType(Double)
                .Cols(Me.invcol.rate).Format = "0.00"
                .Cols(Me.invcol.rate).StyleNew.BackColor = Me.bck_color

                .Cols(Me.invcol.amount).Caption = "AMOUNT"
                .Cols(Me.invcol.amount).Width = 90
                .Cols(Me.invcol.amount).DataType = GetType(Double)
                .Cols(Me.invcol.amount).Format = "0.00"
                .Cols(Me.invcol.amount).StyleNew.BackColor = Me.bck_color

                .Cols(Me.invcol.remarks).Caption = "REMARKS"
                .Cols(Me.invcol.remarks).Width = 110
                .Cols(Me.invcol.remarks).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.remarks).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' The hidden head names and the *_alid columns are filled by SetGSTAddLess with
                ' addless_master entries, and the save steps read them from here.
                .Cols(Me.invcol.igst).Caption = "IGST ADD/LESS"
                .Cols(Me.invcol.igst).Width = 120
                .Cols(Me.invcol.igst).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.igst).Visible = False

                .Cols(Me.invcol.cgst).Caption = "CGST ADD/LESS"
                .Cols(Me.invcol.cgst).Width = 120
                .Cols(Me.invcol.cgst).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.cgst).Visible = False

                .Cols(Me.invcol.sgst).Caption = "SGST ADD/LESS"
                .Cols(Me.invcol.sgst).Width = 120
                .Cols(Me.invcol.sgst).StyleNew.BackColor = Me.bck_color
                .Cols(Me.invcol.sgst).Visible = False

                .Cols(Me.invcol.party_id).Caption = "PARTY_ID"
                .Cols(Me.invcol.party_id).Visible = False

                .Cols(Me.invcol.igst_alid).Caption = "IGST_ALID"
                .Cols(Me.invcol.igst_alid).Visible = False

                .Cols(Me.invcol.cgst_alid).Caption = "CGST_ALID"
                .Cols(Me.invcol.cgst_alid).Visible = False

                .Cols(Me.invcol.sgst_alid).Caption = "SGST_ALID"
                .Cols(Me.invcol.sgst_alid).Visible = False

                ' Holds the rate per head: the full rate for IGST, and half of it for each of CGST
                ' and SGST.
                .Cols(Me.invcol.actual_gst_rate).Caption = "ACTUAL_GST_RATE"
                .Cols(Me.invcol.actual_gst_rate).Visible = False

                .Cols(Me.invcol.state_id).Caption = "STATE_ID"
                .Cols(Me.invcol.state_id).Visible = False

                .Cols(Me.invcol.old_state).Caption = "OLD_STATE"
                .Cols(Me.invcol.old_state).Visible = False

                ' Stores each row's position after the date sort at load, so
                ' SortGridDataAsExcelDateWise can bring that order back after state sorting.
                .Cols(Me.invcol.sort_cloumn).Caption = "SORT_CLOUMN"
                .Cols(Me.invcol.sort_cloumn).DataType = GetType(Integer)
                .Cols(Me.invcol.sort_cloumn).Format = "0"
                .Cols(Me.invcol.sort_cloumn).Visible = False

            End With

            success = True
        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[CommonSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            bind = Nothing
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Gives remarks the grid width left over by the other visible columns, less 20. With the
    ''' widths set in CommonSettings the others add up to 1190, so a grid 1400 wide gets a remarks
    ''' column of 1400 - 1190 - 20 = 190.
    ''' </summary>
    Private Sub SetColumnWidth()
        Dim total_width As Integer = 0

        With Me.FLX
            For i As Integer = 0 To .Cols.Count - 1
                If .Cols(i).Visible Then
                    If i <> Me.invcol.remarks Then
                        total_width += .Cols(i).Width
                    End If
                End If
            Next

            .Cols(Me.invcol.remarks).Width = .Width - total_width - 20
        End With

    End Sub

    ''' <summary>
    ''' Builds the state drop-down text by appending each upper-cased state name and a "|" to a
    ''' string that starts with one space. On a query error it shows the message and returns
    ''' whatever it has built so far.
    ''' </summary>
    Private Function GetStateMaster() As String
        Dim state_desp As String = " "
        Dim sql_text As String = ""
        Dim dt_state As New DataTable

        Try

            sql_text = "select upper(stname) as stname from statemaster order by stname;"
            dt_state = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

            For Each row As DataRow In dt_state.Rows
                state_desp &= row("stname") & "|"
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[CommonSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt_state) Then
                dt_state.Dispose()
            End If
        End Try

        Return state_desp
    End Function

    ''' <summary>
    ''' Runs on each menu choice. It looks up the chosen sales menu's book account, type and
    ''' template, and when the menu is found it reserves a new voucher and bill number and shows
    ''' them as the starting numbers. When the menu is not found, the book account and menu type are
    ''' cleared, which makes ValidateData refuse to save.
    ''' </summary>
    Private Sub SetBookAccount()
        Dim menutext As String = Me.CMB_MENU.Text
        Dim sql_text As String = ""
        Dim dt_menu As New DataTable
        Dim new_vhno As Integer = 0
        Dim new_bno As String = ""

        Try

            ' Thanks to the left join, a menu with no linked account still returns a row, with a
            ' one-space name and account id 0.
            sql_text = "select ifnull(book.acname, space(1)) as book_ac," & _
                        "ifnull(book.trnasid, 0) as book_id," & _
                        "menumaster.menutype as menu_type, " & _
                        "menumaster.templateid as ept_id " & _
                        "from menumaster " & _
                        "left join accountmaster book " & _
                        "on (book.trnasid=menumaster.actrnasid) " & _
                        "where (menumaster.menudesc ='" & MySqlHelper.EscapeString(menutext) & "') and (menumaster.menutype between 201 and 299);"

            dt_menu = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

            If dt_menu.Rows.Count > 0 Then
                Me.TXT_BOOKAC.Text = dt_menu.Rows(0)("book_ac")
                Me.TXT_BOOKAC.Tag = dt_menu.Rows(0)("book_id")
                Me.menu_type = dt_menu.Rows(0)("menu_type")
                Me.ept_id = dt_menu.Rows(0)("ept_id")
                ' Each menu change reserves a fresh number; GenerateNewInvoiceNo first releases
                ' the one held for the previous choice.
                Me.GenerateNewInvoiceNo(new_vhno, new_bno)
                Me.TXT_START_VHNO.Text = new_vhno
                Me.TXT_START_BNO.Text = new_bno
            Else
                Me.TXT_BOOKAC.Text = ""
                Me.TXT_BOOKAC.Tag = 0
                Me.menu_type = 0
                XtraMessageBox.Show("Book account details are not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CommonSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt_menu) Then
                dt_menu.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Releases the reservation whose id is held in TXT_START_VHNO.Tag, then asks the service for a
    ''' new invoice number. The reply is split on ";" into the voucher number, the bill number and
    ''' the new reservation id, which replaces the Tag. Errors are shown and rethrown, so callers'
    ''' handlers also run; SaveBillMaster, for example, turns the error into bill id 0.
    ''' </summary>
    Private Sub GenerateNewInvoiceNo(ByRef voucher_no As Integer, ByRef bill_no As String)
        Dim n As String()

        Try
            Me.services.ReleaseVoucherReservation(CInt(Me.TXT_START_VHNO.Tag), Me.drive_serial, mysql_conn)
            n = Me.services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Invoices, Me.drive_serial, Me.menu_type, Me.company_id, Me.mysql_conn, 0).Split(";"c)
            voucher_no = n(0)
            bill_no = n(1)
            ' Keeping the id here lets the next call, or CloseMe, release this reservation.
            Me.TXT_START_VHNO.Tag = Integer.Parse(n(2))
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateNewInvoiceNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Throw
        Finally
            n = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Teardown used by FormClosing, by a failed constructor or XShow, and after a complete save.
    ''' It releases the held reservation, drops the helpers and disposes the form. Errors are
    ''' swallowed, so the connection is still disposed in Finally.
    ''' </summary>
    Private Sub CloseMe()
        Try
            ' The "0" prefix turns an empty or Nothing Tag into 0; a Tag of 57 gives "057", which
            ' converts to 57.
            Me.services.ReleaseVoucherReservation(CInt("0" & Me.TXT_START_VHNO.Tag), Me.drive_serial, mysql_conn)
            Me.services = Nothing
            Me.comn_func = Nothing
            Me.data_saver = Nothing
            Me.verification = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(Me.mysql_conn) Then
                If Me.mysql_conn.State <> ConnectionState.Closed Then
                    Me.mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub XtraImpSalesXL_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form stays open until a running load has finished.
        If is_loading Then
            e.Cancel = True
            Exit Sub
        End If
        CloseMe()
    End Sub

    Private Sub CMB_MENU_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_MENU.SelectedIndexChanged
        SetBookAccount()
    End Sub

    ''' <summary>
    ''' The path box button opens the picker; Load is enabled only when a valid workbook was chosen,
    ''' and is turned off if the dialog is cancelled.
    ''' </summary>
    Private Sub TXT_XL_PATH_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TXT_XL_PATH.ButtonClick
        Me.BTN_LOAD.Enabled = OpenXL()
    End Sub

    ''' <summary>
    ''' Lets the user pick one .xls file and checks that it has a sheet named SALESINV. It stores
    ''' the path and returns True only then. A file without that sheet clears the path box, and a
    ''' cancelled dialog leaves the box unchanged. The workbook is opened only for this check and is
    ''' disposed in Finally.
    ''' </summary>
    Private Function OpenXL() As Boolean
        Dim success As Boolean = False
        Dim fname As String = ""
        Dim wb As New C1XLBook

        Try
            Using SAVD As New OpenFileDialog
                SAVD.Filter = "Excel 97-2003 Workbook (*.xls)|*.xls"
                SAVD.RestoreDirectory = True
                SAVD.Multiselect = False

                If SAVD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    fname = SAVD.FileName
                End If

            End Using

            If fname.Trim.Length > 0 Then
                wb.Load(fname)
                If wb.Sheets.Contains("SALESINV") = False Then
                    Me.TXT_XL_PATH.Text = ""
                    XtraMessageBox.Show("This is not a valid excel file template to import sales invoices.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    Me.TXT_XL_PATH.Text = fname
                    success = True
                End If
            End If

        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[OpenXL]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(wb) Then
                wb.Dispose()
            End If
        End Try

        Return success
    End Function

    Private Sub BTN_CLOSE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads SALESINV into FLX, one grid row per sheet row from row 1 on (row 0 is skipped) whose
    ''' column 1, the order number, is not blank. Sheet columns map as 0 date, 1 order, 2 party, 3
    ''' item, 4 state, 5 HSN/SAC, 6 GST rate, 7 pieces, 8 pieces ratio, 9 quantity, 10 rate, 11
    ''' amount, 12 remarks. Returns True if at least one row was loaded.
    ''' </summary>
    Private Function LoadXLInvoices() As Boolean
        Dim success As Boolean = False
        Dim fname As String = Me.TXT_XL_PATH.Text
        Dim wb As New C1XLBook
        Dim sh As XLSheet
        Dim gst_rate As Double = 0
        Dim itemname As String = ""
        Dim state_id As Integer = 0
        Dim pcs As Double = 0
        Dim pcs_ratio As Double = 0
        Dim row_index As Integer = 0
        Dim net_amount As Double = 0

        Try

            Me.PBAR_CTRL.Position = 0
            Me.TXT_TOTAMT.Text = 0
            Me.HLNK_MISSING.Text = ""

            If File.Exists(fname) Then

                wb.Load(fname)
                sh = wb.Sheets("SALESINV")

                Me.BTN_LOAD.Enabled = False
                ' Focus moves off the buttons and the form repaints before the long loop starts.
                Me.TXT_TOTAMT.Select()
                Me.Refresh()

                With Me.FLX
                    ' Any earlier load is discarded.
                    .Rows.Count = 1
                    .BeginUpdate()
                    ' The bar advances one step per sheet row after row 0, and Finally resets it.
                    Me.PBAR_CTRL.Properties.Maximum = sh.Rows.Count

                    For i As Integer = 1 To sh.Rows.Count - 1
                        ' Rows with a blank order number are skipped, though the progress bar
                        ' still advances for them.
                        If IsNothing(sh(i, 1).Value) = False Then
                            If sh(i, 1).Value.ToString.Trim.Length > 0 Then
                                row_index = .Rows.Add().Index
                                .Item(row_index, Me.invcol.srno) = row_index
                                .Item(row_index, Me.invcol.bdate) = sh(i, 0).Value
                                .Item(row_index, Me.invcol.vhno) = ""
                                .Item(row_index, Me.invcol.bno) = ""
                                .Item(row_index, Me.invcol.orderno) = sh(i, 1).Value

                                ' A party fixed in CMB_PARTY overrides the sheet's party.
                                ' Otherwise the sheet name is kept with id 0, and AddParty finds
                                ' or creates the account at save time.
                                If Me.CMB_PARTY.Tag > 0 Then
                                    .Item(row_index, Me.invcol.party) = Me.CMB_PARTY.Text
                                    .Item(row_index, Me.invcol.party_id) = Me.CMB_PARTY.Tag
                                Else
                                    .Item(row_index, Me.invcol.party) = sh(i, 2).Value
                                    .Item(row_index, Me.invcol.party_id) = 0
                                End If

                                .Item(row_index, Me.invcol.item) = sh(i, 3).Value
                                ' itemname here receives sheet column 4, the state. Both the shown
                                ' state and old_state start from it, and SetStateCells later
                                ' matches rows on old_state.
                                itemname = IIf(IsNothing(sh(i, 4).Value) = True, "", sh(i, 4).Value)
                                .Item(row_index, Me.invcol.state) = itemname
                                .Item(row_index, Me.invcol.old_state) = itemname

                                ' An unknown state is shown in red with state_id 0;
                                ' SetMismatchCounter counts these rows, and any such row keeps
                                ' Save disabled.
                                If IsNothing(comn_func.IsEntryExist("statemaster", "stname", "stname", itemname, mysql_conn, "")) Then
                                    .GetCellRange(row_index, Me.invcol.state, row_index, Me.invcol.state).StyleNew.ForeColor = Color.Red
                                    state_id = 0
                                Else
                                    state_id = comn_func.GetMasterID("statemaster", "stname", itemname, mysql_conn, False, "")
                                End If
                                .Item(row_index, Me.invcol.state_id) = state_id
                                .Item(row_index, Me.invcol.hsncode) = sh(i, 5).Value

                                gst_rate = sh(i, 6).Value
                                .Item(row_index, Me.invcol.gst_rate) = gst_rate

                                .Item(row_index, Me.invcol.pcs) = sh(i, 7).Value

                                ' A blank ratio counts as 0.
                                pcs_ratio = IIf(IsNothing(sh(i, 8).Value) = True, 0, sh(i, 8).Value)

                                ' With a ratio the quantity comes from the pieces: 10 pieces at
                                ' ratio 2.5 give a quantity of 25. Without a ratio, sheet column 9
                                ' is used as it is.
                                If pcs_ratio = 0 Then
                                    .Item(row_index, Me.invcol.qty) = sh(i, 9).Value
                                Else
                                    .Item(row_index, Me.invcol.qty) = sh(i, 7).Value * pcs_ratio
                                End If

                                .Item(row_index, Me.invcol.rate) = sh(i, 10).Value
                                .Item(row_index, Me.invcol.amount) = sh(i, 11).Value

                                ' Uses Val, so a blank or non-numeric amount adds 0 to the total.
                                net_amount += Val(sh(i, 11).Value)

                                .Item(row_index, Me.invcol.remarks) = sh(i, 12).Value
                                ' Fills this row's tax head columns from its GST rate and state
                                ' id.
                                Me.SetGSTAddLess(row_index, gst_rate, state_id)
                                success = True
                            End If
                        End If
                        Me.PBAR_CTRL.PerformStep()
                        ' Keeps the progress bar painting. Other UI events can run here too, which
                        ' is why closing is blocked while is_loading is set.
                        Application.DoEvents()
                    Next

                    ' Sorts by date and records each row's position in sort_cloumn before any
                    ' state sort changes the order.
                    Me.SortGridData(False)

                    .EndUpdate()
                    Me.SetMismatchCounter()

                    If success Then
                        Me.TXT_TOTAMT.Text = net_amount

                        ' With mismatches, Save stays off and the cursor goes to row 1's state
                        ' column so correction can start; otherwise Save is enabled and focused.
                        If Me.HLNK_MISSING.Text.Trim.Length > 0 Then
                            Me.BTN_SAVE.Enabled = False
                            Me.FLX.Row = 1
                            Me.FLX.Col = Me.invcol.state
                            Me.FLX.Select()
                        Else
                            Me.BTN_SAVE.Enabled = True
                            Me.BTN_SAVE.Select()
                        End If
                    End If
                End With
            Else
                XtraMessageBox.Show("Excel file not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[LoadXLInvoices]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.PBAR_CTRL.Position = 0
            ' Load is enabled again whatever happened, so the same file can be reloaded.
            Me.BTN_LOAD.Enabled = True
            sh = Nothing
            If Not IsNothing(wb) Then
                wb.Dispose()
            End If
            Me.Refresh()
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Sorts FLX ascending by date (False) or by state_id (True), then renumbers SRNO in the new
    ''' order. Only the date sort rewrites sort_cloumn, so a state sort can later be undone by
    ''' SortGridDataAsExcelDateWise. The state sort puts rows with id 0, the unknown states, ahead
    ''' of the resolved ones as long as resolved ids are positive.
    ''' </summary>
    Private Sub SortGridData(sorterrorflg As Boolean)

        With Me.FLX

            .BeginUpdate()
            If sorterrorflg Then
                .Sort(SortFlags.Ascending, Me.invcol.state_id)
            Else
                .Sort(SortFlags.Ascending, Me.invcol.bdate)
            End If

            For rowno As Integer = 1 To .Rows.Count - 1
                .Item(rowno, Me.invcol.srno) = rowno
                If sorterrorflg = False Then
                    .Item(rowno, Me.invcol.sort_cloumn) = rowno
                End If
            Next

            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Restores the order recorded in sort_cloumn at load and renumbers SRNO. BTN_SAVE_Click calls
    ''' it first, so invoices are validated, saved and numbered in sheet date order.
    ''' </summary>
    Private Sub SortGridDataAsExcelDateWise()
        With Me.FLX
            .BeginUpdate()
            .Sort(SortFlags.Ascending, Me.invcol.sort_cloumn)

            For rowno As Integer = 1 To .Rows.Count - 1
                .Item(rowno, Me.invcol.srno) = rowno
            Next

            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Cancels editing in any column whose displayed back colour is bck_color, which among the
    ''' visible data columns leaves party and state open.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        If Me.FLX.Cols(e.Col).StyleDisplay.BackColor = Me.bck_color Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Picks the GST add/less heads for one row. If IsIGSTApplicable is false for the state and
    ''' company, the rate is halved and the CGST and SGST heads at that half rate are used, so 18
    ''' becomes two heads at 9; otherwise the IGST head at the full rate is used. actual_gst_rate
    ''' gets the rate per head. If no head matches a rate, that head's columns keep their previous
    ''' values.
    ''' </summary>
    Private Sub SetGSTAddLess(ByVal row_index As Integer, ByVal gst_rate As Double, ByVal stateid As Integer)
        Dim sql_text As String = ""
        Dim dt_aldetails As New DataTable
        Dim is_igst_applicable As Boolean = False

        Try
            is_igst_applicable = Me.comn_func.IsIGSTApplicable(stateid, Me.company_id, Me.mysql_conn)

            If is_igst_applicable = False Then

                ' The rate is halved before both lookups and before actual_gst_rate is stored, so
                ' CGST and SGST both use the half rate.
                gst_rate /= 2
                sql_text = "select aldescptn,trnasid from addless_master where (albehavior='cgst') and (rateamount=" & gst_rate & ") limit 1;"
                dt_aldetails = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

                For Each row As DataRow In dt_aldetails.Rows
                    Me.FLX.Item(row_index, Me.invcol.igst) = ""
                    Me.FLX.Item(row_index, Me.invcol.igst_alid) = 0

                    Me.FLX.Item(row_index, Me.invcol.cgst) = row("aldescptn")
                    Me.FLX.Item(row_index, Me.invcol.cgst_alid) = row("trnasid")

                    Me.FLX.Item(row_index, Me.invcol.sgst) = ""
                    Me.FLX.Item(row_index, Me.invcol.sgst_alid) = 0
                Next

                Me.FLX.Item(row_index, Me.invcol.actual_gst_rate) = gst_rate

                ' The same table variable is reused for the SGST lookup.
                dt_aldetails.Reset()
                sql_text = "select aldescptn,trnasid from addless_master where (albehavior='sgst') and (rateamount=" & gst_rate & ") limit 1;"
                dt_aldetails = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

                For Each row As DataRow In dt_aldetails.Rows
                    ' The save steps treat igst_alid above 0 as the IGST case, so clearing it here
                    ' marks the row as split tax even when no CGST head was found.
                    Me.FLX.Item(row_index, Me.invcol.igst) = ""
                    Me.FLX.Item(row_index, Me.invcol.igst_alid) = 0

                    Me.FLX.Item(row_index, Me.invcol.sgst) = row("aldescptn")
                    Me.FLX.Item(row_index, Me.invcol.sgst_alid) = row("trnasid")
                Next
            Else
                sql_text = "select aldescptn,trnasid from addless_master where (albehavior='igst') and (rateamount=" & gst_rate & ") limit 1;"
                dt_aldetails = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

                For Each row As DataRow In dt_aldetails.Rows
                    Me.FLX.Item(row_index, Me.invcol.igst) = row("aldescptn")
                    Me.FLX.Item(row_index, Me.invcol.igst_alid) = row("trnasid")

                    Me.FLX.Item(row_index, Me.invcol.cgst) = ""
                    Me.FLX.Item(row_index, Me.invcol.cgst_alid) = 0
                    Me.FLX.Item(row_index, Me.invcol.sgst) = ""
                    Me.FLX.Item(row_index, Me.invcol.sgst_alid) = 0
                Next

                Me.FLX.Item(row_index, Me.invcol.actual_gst_rate) = gst_rate
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetGSTAddLess]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt_aldetails) Then
                dt_aldetails.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Matches the combo text, in the form "name [code]", against accountmaster. On a match the
    ''' account id goes into CMB_PARTY.Tag and its broker code into brokerCode. With no match a
    ''' message is shown, the Tag keeps its earlier value and brokerCode stays 0. LoadXLInvoices
    ''' copies the fixed party into rows, and SaveData reads the Tag again at save time.
    ''' </summary>
    Private Sub CMB_PARTY_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_PARTY.SelectedIndexChanged
        Dim sql_text As String = ""
        Dim dt_party As New DataTable

        Try

            Me.brokerCode = 0
            sql_text = "select accountmaster.trnasid,accountmaster.acbrokercode as brokid from accountmaster where (concat(accountmaster.acname, ' [',accountmaster.accode, ']')='" & MySqlHelper.EscapeString(Me.CMB_PARTY.Text) & "');"
            dt_party = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

            If dt_party.Rows.Count > 0 Then
                Me.CMB_PARTY.Tag = dt_party.Rows(0)("trnasid")
                Me.brokerCode = dt_party.Rows(0)("brokid")
            Else
                XtraMessageBox.Show("Party account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Select Party]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt_party) Then
                dt_party.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Try/Finally clears is_loading even when the load throws, so the form can still close.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As System.Object, e As System.EventArgs) Handles BTN_LOAD.Click
        is_loading = True
        Try
            LoadXLInvoices()
        Finally
            is_loading = False
        End Try
    End Sub

    ''' <summary>
    ''' F9 closes, F5 loads and Ctrl+S saves, each only when no other modifier is held. PerformClick
    ''' raises Click only when the button can be selected, so a disabled Load or Save ignores its
    ''' key.
    ''' </summary>
    Private Sub XtraImpSalesXL_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            Me.BTN_CLOSE.PerformClick()
        End If

        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.F5 Then
            Me.BTN_LOAD.PerformClick()
        End If

        If e.Alt = False And e.Control = True And e.Shift = False And e.KeyCode = Keys.S Then
            Me.BTN_SAVE.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Rows are put back in sheet date order before validation and saving, so voucher numbers
    ''' follow that order. The form closes only after every step of the save succeeded.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SAVE.Click
        Me.SortGridDataAsExcelDateWise()

        If ValidateData() Then
            If XtraMessageBox.Show("Are you sure you want to import?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If SaveData() Then
                    XtraMessageBox.Show("Invoice vouchers successfully generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.CloseMe()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks before saving: a book account id above 0, a party on every row when none is fixed, a
    ''' company whose accounts are not closed, and a valid date on every row with a positive amount.
    ''' It returns False at the first failure, and for a bad date it also selects that row's date
    ''' cell. Rows whose order number is already used are turned red but do not stop the save.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim success As Boolean = False
        Dim fromdate As String = ""
        Dim sordercnt As Integer = 0
        Dim partyName As String = ""
        Dim partyID As Integer = 0

        Try

            If CInt("0" & Me.TXT_BOOKAC.Tag) <= 0 Then
                XtraMessageBox.Show("Invalid book account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Me.CMB_MENU.Select()
            Else
                ' With no fixed party, each row must name its own party instead.
                If Me.CMB_PARTY.Tag <= 0 Then
                    If Me.CheckPartyEntered() = False Then
                        XtraMessageBox.Show("Invalid party/customer account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        Me.CMB_PARTY.Select()
                        Return False
                    End If
                End If

                If verification.IsCompanyClosed(Me.company_id, Me.mysql_conn) Then
                    XtraMessageBox.Show("This company's account already finalized.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    With Me.FLX
                        For row As Integer = 1 To .Rows.Count - 1
                            If Val(.GetDataDisplay(row, Me.invcol.amount)) > 0 Then
                                fromdate = .Item(row, Me.invcol.bdate)
                                partyName = Me.CMB_PARTY.Text
                                ' The order-number check looks up the account named in CMB_PARTY
                                ' for every row, even when rows carry their own parties.
                                partyID = comn_func.GetAccountIDWithCode(partyName, mysql_conn)
                                sordercnt = Me.comn_func.CheckDuplicateOrderNumber(.GetDataDisplay(row, Me.invcol.orderno), partyID, Me.company_id, mysql_conn)

                                If sordercnt > 0 Then
                                    .GetCellRange(row, 0, row, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                                Else
                                    .GetCellRange(row, 0, row, .Cols.Count - 1).StyleNew.ForeColor = Nothing
                                End If
                                If verification.ValidateTrasactionDate(fromdate, Me.company_id, Me.mysql_conn, Me.menu_type, True, False, True) = False Then
                                    .Row = row
                                    .Col = Me.invcol.bdate
                                    ' Exit Function returns the function's default value, False,
                                    ' because no result was assigned.
                                    Exit Function
                                End If
                            End If
                        Next
                    End With

                    ' Reached only when every row with a positive amount passed the date check.
                    success = True
                End If
            End If
        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[ValidateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Returns True only when every data row has non-blank party text; a grid with no data rows
    ''' returns False. On failure it shows its own message, and ValidateData then shows another.
    ''' </summary>
    Private Function CheckPartyEntered() As Boolean
        Dim success As Boolean = False

        Try

            With Me.FLX
                For row As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(row, Me.invcol.party).Trim.Length > 0 Then
                        success = True
                    Else
                        success = False
                        Exit For
                    End If
                Next
            End With

            If success = False Then
                XtraMessageBox.Show("Customer name missing.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[CheckPartyEntered]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Saves each grid row with a positive amount as one invoice, through five steps in order, each
    ''' needing the previous step's result. The first failing step ends the whole run. Every insert
    ''' commits on its own, so invoices saved before a failure stay saved. Returns the last
    ''' processed row's outcome, or False when no row had a positive amount. Inputs are locked
    ''' during the run and unlocked after it.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim success As Boolean = False
        Dim new_billid As Long = 0
        Dim invoice_netamount As Double = 0
        Dim partyid As Integer = 0

        With Me.FLX
            ' Locking these stops a menu change, party change, new load or second save from
            ' running while DoEvents is pumping inside the loop.
            Me.BTN_SAVE.Enabled = False
            Me.BTN_LOAD.Enabled = False
            Me.CMB_MENU.Enabled = False
            Me.CMB_PARTY.Enabled = False
            Me.TXT_XL_PATH.Enabled = False
            Me.TXT_TOTAMT.Select()
            Me.PBAR_CTRL.Position = 0

            Me.PBAR_CTRL.Properties.Maximum = .Rows.Count - 1
            Application.DoEvents()

            For row As Integer = 1 To .Rows.Count - 1
                ' Scrolls the row being saved into view and selects it, which also leaves a
                ' failing row selected.
                .TopRow = row
                .Row = row

                ' Rows with a zero, blank or non-numeric amount are passed over without being
                ' saved.
                If Val(.GetDataDisplay(row, Me.invcol.amount)) > 0 Then

                    If Me.CMB_PARTY.Tag > 0 Then
                        partyid = CInt(Me.CMB_PARTY.Tag)
                    Else
                        ' The party id found or created by AddParty is written back to the row's
                        ' party_id column.
                        partyid = CInt(AddParty(.Item(row, Me.invcol.party)))
                        .Item(row, Me.invcol.party_id) = partyid
                    End If

                    success = False
                    ' Also passes back the invoice total through its ByRef argument.
                    new_billid = Me.SaveBillMaster(row, invoice_netamount, partyid)

                    If new_billid > 0 Then
                        If Me.SaveBillTransactions(new_billid, row) Then
                            If Me.SaveInvoiceAccountTransactions(new_billid, row, invoice_netamount, partyid) Then
                                If Me.SaveAddLessBillTransactions(new_billid, row) Then
                                    If Me.SaveAddLessAccountTransactions(CInt(new_billid), row, partyid) Then
                                        success = True
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Else
                            Exit For
                        End If
                    Else
                        Exit For
                    End If
                End If

                Me.PBAR_CTRL.PerformStep()
                Application.DoEvents()
            Next

        End With

        Me.PBAR_CTRL.Position = 0
        Me.BTN_SAVE.Enabled = True
        Me.BTN_LOAD.Enabled = True
        Me.CMB_MENU.Enabled = True
        Me.CMB_PARTY.Enabled = True
        Me.TXT_XL_PATH.Enabled = True

        Application.DoEvents()

        Return success
    End Function

    ''' <summary>
    ''' Writes one billmaster row for a grid row and returns its id, or 0 after showing any error. A
    ''' new voucher and bill number are taken for each invoice and written back to the grid, where
    ''' the later steps read them. The tax case comes from the row's igst_alid: above 0 means IGST
    ''' at the full rate, otherwise CGST and SGST each at half.
    ''' </summary>
    Private Function SaveBillMaster(ByVal row_index As Integer, ByRef invoice_net_amt As Double, ByVal partyid As Integer) As Long
        Dim bill_id As Long = 0
        Dim sql_text As String = ""
        Dim coaid As Integer = Me.TXT_BOOKAC.Tag
        Dim actransid As Integer = partyid
        Dim voucherno As Integer = 0
        Dim billno As String = ""
        Dim vdate As String = ""
        Dim gamt As Double = 0
        Dim gst_rate As Double = 0
        Dim netamount As Double = 0
        Dim invoice_netamount As Double = 0
        Dim actualnetamt As Double = 0
        Dim orderno As String = ""
        Dim tot_pcs As Integer = 0
        Dim tot_qty As Double = 0
        Dim bill_prefix As String = Me.TXT_INV_PREFIX.Text.Trim
        Dim remarks As String = ""
        Dim state_id As Integer = 0
        Dim is_igst_applicable As Boolean = False

        Try

            ' Each invoice gets its own number; inside GenerateNewInvoiceNo the previous invoice's
            ' reservation is released first.
            GenerateNewInvoiceNo(voucherno, billno)
            Me.FLX.Item(row_index, Me.invcol.vhno) = voucherno
            Me.FLX.Item(row_index, Me.invcol.bno) = billno

            ' The prefix is added only when the upper-cased bill number does not already contain
            ' it, so a number that already carries it is not prefixed twice.
            If bill_prefix.Length > 0 Then
                If billno.ToUpper.Contains(bill_prefix) = False Then
                    Me.FLX.Item(row_index, Me.invcol.bno) = bill_prefix & billno
                    billno = bill_prefix & billno
                End If
            End If

            ' The grid date is rewritten as yyyy/MM/dd for the database.
            vdate = Date.Parse(Me.FLX.Item(row_index, Me.invcol.bdate)).ToString("yyyy/MM/dd")
            orderno = IIf(IsNothing(Me.FLX.Item(row_index, Me.invcol.orderno)) = True, "", Me.FLX.Item(row_index, Me.invcol.orderno))
            gamt = Val(Me.FLX.Item(row_index, Me.invcol.amount))
            tot_pcs = Val(Me.FLX.Item(row_index, Me.invcol.pcs))
            tot_qty = Val(Me.FLX.Item(row_index, Me.invcol.qty))
            gst_rate = Val(Me.FLX.Item(row_index, Me.invcol.actual_gst_rate))
            ' Tax per head: an amount of 1000 at an actual rate of 9 gives 90.00.
            netamount = Math.Round(gamt * gst_rate / 100, 2)
            remarks = IIf(IsNothing(Me.FLX.Item(row_index, Me.invcol.remarks)) = True, "", Me.FLX.Item(row_index, Me.invcol.remarks))
            state_id = Val(Me.FLX.Item(row_index, Me.invcol.state_id))
            is_igst_applicable = Val(Me.FLX.Item(row_index, Me.invcol.igst_alid)) > 0

            sql_text = "insert into billmaster (trnasid,voucherno,coid,menutype,mnuactransid,actrnasid,bill,billdate,netamount," & _
                        "actualnetamount,userid,createdon,orderno,eptid,gamt,delivery,billno,tot_pcs,tot_qty," & _
                        "taxble_amt,igst_rate,igst_amt,cgst_rate,cgst_amt,sgst_rate,sgst_amt,challn,chdt," & _
                        "remarks,inv_type,state_id,shfted,brokercode) values (@trnasid,@voucherno,@coid,@menutype,@mnuactransid,@actrnasid,@bill," & _
                        "@billdate,@netamount,@actualnetamount,@userid,@createdon,@orderno,@eptid,@gamt,@delivery," & _
                        "@billno,@tot_pcs,@tot_qty,@taxble_amt,@igst_rate,@igst_amt,@cgst_rate,@cgst_amt,@sgst_rate,@sgst_amt,@challn,@chdt," & _
                        "@remarks,@inv_type,@state_id,@shfted,@brokercode); commit;"

            ' The new id is taken from the current maximum before the insert and becomes the bill
            ' id that every later step uses.
            bill_id = Me.comn_func.GetMaxNo("billmaster", "trnasid", Me.mysql_conn, "")

            Using cmd As New MySqlCommand(sql_text, Me.mysql_conn)
                cmd.CommandTimeout = Me.mysql_conn.ConnectionTimeout
                cmd.Parameters.AddWithValue("@trnasid", bill_id)
                cmd.Parameters.AddWithValue("@voucherno", voucherno)
                cmd.Parameters.AddWithValue("@coid", Me.company_id)
                cmd.Parameters.AddWithValue("@menutype", Me.menu_type)
                cmd.Parameters.AddWithValue("@mnuactransid", coaid)
                cmd.Parameters.AddWithValue("@actrnasid", actransid)
                cmd.Parameters.AddWithValue("@bill", billno)
                cmd.Parameters.AddWithValue("@billdate", vdate)
                cmd.Parameters.AddWithValue("@userid", Me.user_id)
                cmd.Parameters.AddWithValue("@createdon", Date.Now.ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("@orderno", orderno)
                cmd.Parameters.AddWithValue("@eptid", Me.ept_id)
                cmd.Parameters.AddWithValue("@gamt", gamt)
                cmd.Parameters.AddWithValue("@delivery", actransid)
                ' @billno receives the voucher number, while the bill number text goes into bill
                ' and challn.
                cmd.Parameters.AddWithValue("@billno", voucherno)
                cmd.Parameters.AddWithValue("@tot_pcs", tot_pcs)
                cmd.Parameters.AddWithValue("@tot_qty", tot_qty)
                cmd.Parameters.AddWithValue("@taxble_amt", gamt)

                If is_igst_applicable Then
                    cmd.Parameters.AddWithValue("@igst_rate", gst_rate)
                    cmd.Parameters.AddWithValue("@igst_amt", netamount)
                    cmd.Parameters.AddWithValue("@cgst_rate", 0)
                    cmd.Parameters.AddWithValue("@cgst_amt", 0)
                    cmd.Parameters.AddWithValue("@sgst_rate", 0)
                    cmd.Parameters.AddWithValue("@sgst_amt", 0)
                    ' IGST at 18 on 1000 gives 1000 + 180 = 1180.
                    invoice_netamount = gamt + netamount
                Else
                    cmd.Parameters.AddWithValue("@igst_rate", 0)
                    cmd.Parameters.AddWithValue("@igst_amt", 0)
                    cmd.Parameters.AddWithValue("@cgst_rate", gst_rate)
                    cmd.Parameters.AddWithValue("@cgst_amt", netamount)
                    cmd.Parameters.AddWithValue("@sgst_rate", gst_rate)
                    cmd.Parameters.AddWithValue("@sgst_amt", netamount)
                    ' Split tax at 9 each on 1000 gives 1000 + 90 + 90 = 1180.
                    invoice_netamount = gamt + netamount + netamount
                End If
                actualnetamt = invoice_netamount
                ' Stored rounded to whole units; Math.Round rounds halves to even, so 1180.5 gives
                ' 1180 and 1181.5 gives 1182.
                cmd.Parameters.AddWithValue("@netamount", Math.Round(invoice_netamount))
                cmd.Parameters.AddWithValue("@actualnetamount", Math.Round(actualnetamt))
                cmd.Parameters.AddWithValue("@challn", billno)
                cmd.Parameters.AddWithValue("@chdt", vdate)
                cmd.Parameters.AddWithValue("@remarks", remarks.Trim.ToUpper)
                cmd.Parameters.AddWithValue("@inv_type", "Regular B2B")
                cmd.Parameters.AddWithValue("@state_id", state_id)
                cmd.Parameters.AddWithValue("@shfted", 0)
                cmd.Parameters.AddWithValue("@brokercode", Me.brokerCode)
                cmd.ExecuteNonQuery()
            End Using

            ' The caller receives the unrounded total.
            invoice_net_amt = invoice_netamount
        Catch ex As Exception
            bill_id = 0
            XtraMessageBox.Show("[SaveBillMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return bill_id
    End Function

    ''' <summary>
    ''' Writes the single btrans line for an invoice: the row's item (found or created by
    ''' AddProduct), pieces, quantity, rate and amount, with tax split the same way as in
    ''' SaveBillMaster. If anything throws, it shows the error and returns False.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal bill_id As Long, ByVal row_index As Integer) As Boolean
        Dim success As Boolean = False
        Dim sql_text As String = ""
        Dim vdate As String = ""
        Dim gst_rate As Double = 0
        Dim pcs As Integer = 0
        Dim qty As Double = 0
        Dim rate As Double = 0
        Dim amount As Double = 0
        Dim hsn_sac_code As String = ""
        Dim new_itemid As Long = 0
        Dim item_name As String = ""
        Dim billtransid As String = ""
        Dim account_value As Double = 0
        Dim igst_rate As Double = 0
        Dim igst_amt As Double = 0
        Dim cgst_rate As Double = 0
        Dim cgst_amt As Double = 0
        Dim sgst_rate As Double = 0
        Dim sgst_amt As Double = 0
        Dim is_igst_applicable As Boolean = False

        Try

            hsn_sac_code = Me.FLX.Item(row_index, Me.invcol.hsncode)
            gst_rate = Me.FLX.Item(row_index, Me.invcol.gst_rate)
            pcs = Me.FLX.Item(row_index, Me.invcol.pcs)
            qty = Me.FLX.Item(row_index, Me.invcol.qty)
            rate = Me.FLX.Item(row_index, Me.invcol.rate)
            amount = Me.FLX.Item(row_index, Me.invcol.amount)
            item_name = IIf(IsNothing(Me.FLX.Item(row_index, Me.invcol.item)) = True, "", Me.FLX.Item(row_index, Me.invcol.item))
            new_itemid = AddProduct(item_name, hsn_sac_code, gst_rate, rate)
            vdate = Date.Parse(Me.FLX.Item(row_index, Me.invcol.bdate)).ToString("yyyy/MM/dd")
            ' The line id is the bill id padded to 12 digits plus ".001", so bill 57 gives
            ' "000000000057.001"; srno is 1 because each invoice has one line.
            billtransid = Format(bill_id, Replace(Space(12), " ", "0")) & "." & Format(1, Replace(Space(3), " ", "0"))
            account_value = Me.FLX.Item(row_index, Me.invcol.amount)
            is_igst_applicable = Val(Me.FLX.Item(row_index, Me.invcol.igst_alid)) > 0

            ' Uses the same tax-case test as SaveBillMaster, so the master and the line agree.
            If is_igst_applicable Then
                igst_rate = Me.FLX.Item(row_index, Me.invcol.actual_gst_rate)
                igst_amt = Math.Round(account_value * igst_rate / 100, 2)
                cgst_rate = 0
                cgst_amt = 0
                sgst_rate = 0
                sgst_amt = 0
            Else
                igst_rate = 0
                igst_amt = 0
                cgst_rate = Me.FLX.Item(row_index, Me.invcol.actual_gst_rate)
                cgst_amt = Math.Round(account_value * cgst_rate / 100, 2)
                sgst_rate = cgst_rate
                sgst_amt = cgst_amt
            End If

            sql_text = "insert into btrans (trnasid,billtransid,srno,desc1,pcs,qty,spcs,sqty,rate,amount,itemcode,companyid,billdt,itcode,vatpercentage,hsncode," & _
                        "menu_type,acitemrate,per,acc_value,igst_rate,igst_amt,sgst_rate,sgst_amt,cgst_rate,cgst_amt) " & _
                        "values (@trnasid,@billtransid,@srno,@desc1,@pcs,@qty,@spcs,@sqty,@rate,@amount,@itemcode,@companyid,@billdt,@itcode,@vatpercentage,@hsncode," & _
                        "@menu_type,@acitemrate,@per,@acc_value,@igst_rate,@igst_amt,@sgst_rate,@sgst_amt,@cgst_rate,@cgst_amt); commit; "

            Using cmd As New MySqlCommand(sql_text, Me.mysql_conn)
                cmd.CommandTimeout = Me.mysql_conn.ConnectionTimeout

                cmd.Parameters.AddWithValue("@trnasid", billtransid)
                cmd.Parameters.AddWithValue("@billtransid", bill_id)
                cmd.Parameters.AddWithValue("@srno", 1)
                cmd.Parameters.AddWithValue("@desc1", item_name.Trim.ToUpper)
                cmd.Parameters.AddWithValue("@pcs", pcs)
                cmd.Parameters.AddWithValue("@qty", qty)
                cmd.Parameters.AddWithValue("@spcs", pcs)
                cmd.Parameters.AddWithValue("@sqty", qty)
                cmd.Parameters.AddWithValue("@rate", rate)
                cmd.Parameters.AddWithValue("@amount", amount)
                cmd.Parameters.AddWithValue("@itemcode", new_itemid)
                cmd.Parameters.AddWithValue("@companyid", Me.company_id)
                cmd.Parameters.AddWithValue("@billdt", vdate)
                cmd.Parameters.AddWithValue("@itcode", new_itemid)
                cmd.Parameters.AddWithValue("@vatpercentage", gst_rate)
                cmd.Parameters.AddWithValue("@hsncode", hsn_sac_code)
                cmd.Parameters.AddWithValue("@menu_type", Me.menu_type)
                cmd.Parameters.AddWithValue("@acitemrate", rate)
                cmd.Parameters.AddWithValue("@per", "P")
                cmd.Parameters.AddWithValue("@acc_value", account_value)
                cmd.Parameters.AddWithValue("@igst_rate", igst_rate)
                cmd.Parameters.AddWithValue("@igst_amt", igst_amt)
                cmd.Parameters.AddWithValue("@sgst_rate", sgst_rate)
                cmd.Parameters.AddWithValue("@sgst_amt", sgst_amt)
                cmd.Parameters.AddWithValue("@cgst_rate", cgst_rate)
                cmd.Parameters.AddWithValue("@cgst_amt", cgst_amt)
                cmd.ExecuteNonQuery()
            End Using
            success = True
        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[SaveBillTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Posts the invoice to the accounts through SaveGARRETRA, between book account coaid and the
    ''' party, for the row's taxable amount. It uses the voucher and bill numbers that
    ''' SaveBillMaster left in the grid. Returns the saver's result; an exception shows a message
    ''' and returns False.
    ''' </summary>
    Private Function SaveInvoiceAccountTransactions(ByVal bill_id As Long, ByVal row_index As Integer, ByVal invoice_net_amt As Double, ByVal partyid As Integer) As Boolean
        Dim success As Boolean = False
        Dim sql_text As String = ""
        Dim coaid As Integer = Me.TXT_BOOKAC.Tag
        Dim actransid As Integer = partyid
        Dim voucherno As Integer = 0
        Dim billno As String = ""
        Dim vdate As Date
        Dim gamt As Double = 0
        Dim netamount As Double = 0
        Dim tot_pcs As Integer = 0
        Dim tot_qty As Double = 0
        Dim remarks As String = ""

        Try

            ' The date reaches the saver as a Date, not as formatted text.
            vdate = Date.Parse(Me.FLX.Item(row_index, Me.invcol.bdate))
            gamt = Me.FLX.Item(row_index, Me.invcol.amount)
            tot_pcs = Val(Me.FLX.Item(row_index, Me.invcol.pcs))
            tot_qty = Val(Me.FLX.Item(row_index, Me.invcol.qty))

            voucherno = Val(Me.FLX.Item(row_index, Me.invcol.vhno))
            billno = Me.FLX.Item(row_index, Me.invcol.bno)
            remarks = IIf(IsNothing(Me.FLX.Item(row_index, Me.invcol.remarks)) = True, "", Me.FLX.Item(row_index, Me.invcol.remarks))

            success = Me.data_saver.SaveGARRETRA(CInt(bill_id), _
                                            False, _
                                            Me.menu_type, _
                                            voucherno, _
                                            billno, _
                                            "", _
                                            coaid, _
                                            actransid, _
                                            0, _
                                            0, _
                                            0, _
                                            gamt, _
                                            Me.company_id, _
                                            vdate, _
                                            tot_pcs, _
                                            tot_qty, _
                                            remarks.Trim.ToUpper, _
                                            remarks.Trim.ToUpper, _
                                            Me.user_id, _
                                            "", _
                                            "", _
                                            "0", _
                                            Me.mysql_conn, _
                                            True, _
                                            True, _
                                            "", _
                                            2, _
                                            "", _
                                            0, _
                                            False)


        Catch ex As Exception
            XtraMessageBox.Show("[SaveInvoiceAccountTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Writes one bill_add_less_trans row per tax head on the invoice: the IGST head, or the CGST
    ''' and SGST heads fetched with one IN query. Each row gets a fresh id and a tax of amount ×
    ''' head rate / 100 rounded to 2 places; outputamount is the running total, so 1000 with two 9%
    ''' heads gives 1090 and then 1180. If no head matches, no rows are written and it still returns
    ''' True.
    ''' </summary>
    Private Function SaveAddLessBillTransactions(ByVal bill_id As Long, ByVal row_index As Integer) As Boolean
        Dim success As Boolean = False
        Dim sql_text As String = ""
        Dim dt_addless As New DataTable
        Dim igst_alid As Long = 0
        Dim cgst_alid As Long = 0
        Dim sgst_alid As Long = 0
        Dim newaltransid As Long = 0
        Dim srno As Integer = 0
        Dim onamount As Double = 0
        Dim amount As Double = 0
        Dim is_igst_applicable As Boolean = False

        Try

            With Me.FLX
                igst_alid = .Item(row_index, Me.invcol.igst_alid)
                cgst_alid = .Item(row_index, Me.invcol.cgst_alid)
                sgst_alid = .Item(row_index, Me.invcol.sgst_alid)

                onamount = Me.FLX.Item(row_index, Me.invcol.amount)
                is_igst_applicable = Val(Me.FLX.Item(row_index, Me.invcol.igst_alid)) > 0

                Dim amt As Double = onamount

                If is_igst_applicable Then
                    sql_text = "select * from addless_master where (trnasid=" & igst_alid & ");"
                Else
                    sql_text = "select * from addless_master where (trnasid in (" & cgst_alid & "," & sgst_alid & "));"
                End If

                dt_addless = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

                sql_text = "insert into bill_add_less_trans (trnasid,billtransid,srno,description,postinaccount,rateamount," & _
                           "onamount,amount,altransid,actransid,expression,behavior,calwithbill,sourcevalue,aloutput,companyid,outputamount) " & _
                           "values (@trnasid,@billtransid,@srno,@description,@postinaccount,@rateamount," & _
                           "@onamount,@amount,@altransid,@actransid,@expression,@behavior,@calwithbill,@sourcevalue,@aloutput,@companyid,@outputamount); commit;"

                Using cmd As New MySqlCommand(sql_text, Me.mysql_conn)
                    cmd.CommandTimeout = Me.mysql_conn.ConnectionTimeout

                    For Each row As DataRow In dt_addless.Rows
                        srno += 1
                        ' Taken per head, because each insert commits before the next maximum is
                        ' read.
                        newaltransid = Me.comn_func.GetMaxNo("bill_add_less_trans", "trnasid", Me.mysql_conn, "")

                        cmd.Parameters.AddWithValue("@trnasid", newaltransid)
                        cmd.Parameters.AddWithValue("@billtransid", bill_id)
                        cmd.Parameters.AddWithValue("@srno", srno)
                        cmd.Parameters.AddWithValue("@description", row("aldescptn"))
                        cmd.Parameters.AddWithValue("@postinaccount", "1")
                        cmd.Parameters.AddWithValue("@rateamount", row("RateAmount"))
                        cmd.Parameters.AddWithValue("@onamount", onamount)
                        amount = Math.Round(onamount * Val(row("RateAmount")) / 100, 2)
                        cmd.Parameters.AddWithValue("@amount", amount)
                        cmd.Parameters.AddWithValue("@altransid", row("trnasid"))
                        cmd.Parameters.AddWithValue("@actransid", row("actrnasid"))
                        cmd.Parameters.AddWithValue("@expression", row("alformula"))
                        cmd.Parameters.AddWithValue("@behavior", row("albehavior"))
                        cmd.Parameters.AddWithValue("@calwithbill", row("alcalwithbillamt"))
                        cmd.Parameters.AddWithValue("@sourcevalue", row("alsourceval"))
                        cmd.Parameters.AddWithValue("@aloutput", row("aloutput"))
                        cmd.Parameters.AddWithValue("@companyid", Me.company_id)

                        amt += amount
                        cmd.Parameters.AddWithValue("@outputamount", amt)
                        cmd.ExecuteNonQuery()
                        ' Cleared so the next head can add the same parameter names again.
                        cmd.Parameters.Clear()
                    Next

                End Using

            End With

            success = True
        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[SaveAddLessBillTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt_addless) Then
                dt_addless.Dispose()
            End If
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Reads back the add/less rows just written for this bill, in srno order, and posts each
    ''' through SaveGARRETRA between the head's account and the party, with its rate, base and tax.
    ''' It stops at the first failed posting and returns False; with no rows it returns True.
    ''' </summary>
    Private Function SaveAddLessAccountTransactions(ByVal bill_id As Integer, ByVal row_index As Integer, ByVal partyid As Integer) As Boolean
        Dim success As Boolean = False
        Dim sql_text As String = ""
        Dim dt_bal_addless As New DataTable
        ' The counter account is the row's party, as SaveInvoiceAccountTransactions posts it.
        Dim coaid As Integer = partyid
        Dim voucherno As Integer = 0
        Dim billno As String = ""
        Dim vdate As Date
        Dim actrnasid As Long = 0
        Dim amount As Double = 0
        Dim altransid As Integer = 0
        Dim rateamount As Double = 0
        Dim onamount As Double = 0
        Dim remarks As String = ""

        Try

            vdate = Date.Parse(Me.FLX.Item(row_index, Me.invcol.bdate))
            voucherno = Val(Me.FLX.Item(row_index, Me.invcol.vhno))
            billno = Me.FLX.Item(row_index, Me.invcol.bno)
            remarks = IIf(IsNothing(Me.FLX.Item(row_index, Me.invcol.remarks)) = True, "", Me.FLX.Item(row_index, Me.invcol.remarks))

            ' Reading the stored rows back means the postings use exactly the amounts that were
            ' saved for the bill.
            sql_text = "select * from bill_add_less_trans where (billtransid=" & bill_id & ") order by srno;"
            dt_bal_addless = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

            For Each row As DataRow In dt_bal_addless.Rows
                actrnasid = row("actransid")
                amount = row("amount")
                altransid = row("altransid")
                rateamount = row("rateamount")
                onamount = row("onamount")
                success = Me.data_saver.SaveGARRETRA(bill_id, _
                                                False, _
                                                Me.menu_type, _
                                                voucherno, _
                                                billno, _
                                                "", _
                                                CInt(actrnasid), _
                                                coaid, _
                                                altransid, _
                                                rateamount, _
                                                onamount, _
                                                amount, _
                                                Me.company_id, _
                                                vdate, _
                                                0, _
                                                0, _
                                                remarks.Trim.ToUpper, _
                                                remarks.Trim.ToUpper, _
                                                Me.user_id, _
                                                "", _
                                                "", _
                                                "0", _
                                                Me.mysql_conn, _
                                                False, _
                                                True, _
                                                "", _
                                                2, _
                                                "", _
                                                0, _
                                                False)
                ' Any later heads of this bill are left unposted, and SaveData then ends the run.
                If Not success Then Return False

            Next
            success = True
        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[SaveAddLessAccountTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt_bal_addless) Then
                dt_bal_addless.Dispose()
            End If
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Returns the id of the item with this exact name, creating it first if absent. A new item
    ''' gets an id from the current maximum, its name trimmed and upper-cased, unit "PCS", an itcode
    ''' equal to its id, and the row's HSN, GST rate and rate.
    ''' </summary>
    Private Function AddProduct(ByVal item_name As String, ByVal hsn_code As String, ByVal gst_rate As Double, ByVal sale_rate As Double) As Long
        Dim item_id As Long = 0
        Dim sql_text As String = ""
        Dim dt_item As New DataTable

        Try

            sql_text = "select trnasid from itemmaster where (itemname='" & MySqlHelper.EscapeString(item_name) & "');"
            dt_item = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

            If dt_item.Rows.Count > 0 Then
                item_id = dt_item.Rows(0)("trnasid")
            Else
                item_id = Me.comn_func.GetMaxNo("itemmaster", "trnasid", Me.mysql_conn, "")

                sql_text = "insert into itemmaster (trnasid,itemname,per,itcode,hsncode,itemvatper,itemsalerate) values (@trnasid,@itemname," & _
                            "@per,@itcode,@hsncode,@itemvatper,@itemsalerate); commit;"

                Using cmd As New MySqlCommand(sql_text, Me.mysql_conn)
                    cmd.CommandTimeout = Me.mysql_conn.ConnectionTimeout

                    cmd.Parameters.AddWithValue("@trnasid", item_id)
                    cmd.Parameters.AddWithValue("@itemname", item_name.Trim.ToUpper)
                    cmd.Parameters.AddWithValue("@per", "PCS")
                    cmd.Parameters.AddWithValue("@itcode", item_id)
                    cmd.Parameters.AddWithValue("@hsncode", hsn_code)
                    cmd.Parameters.AddWithValue("@itemvatper", gst_rate)
                    cmd.Parameters.AddWithValue("@itemsalerate", sale_rate)

                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[AddProduct]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt_item) Then
                dt_item.Dispose()
            End If
        End Try

        Return item_id
    End Function

    ''' <summary>
    ''' Find-or-create for a party: looks up accountmaster by exact name, and otherwise inserts a
    ''' new account whose id, group id and code are all the new id, typed "SALE".
    ''' </summary>
    Private Function AddParty(ByVal party_name As String) As Long
        Dim party_id As Long = 0
        Dim sql_text As String = ""
        Dim dt_party As New DataTable

        Try

            sql_text = "select trnasid from accountmaster where (acname='" & MySqlHelper.EscapeString(party_name) & "');"
            dt_party = Me.comn_func.GetData(sql_text, Me.mysql_conn, False)

            If dt_party.Rows.Count > 0 Then
                party_id = dt_party.Rows(0)("trnasid")
            Else
                party_id = Me.comn_func.GetMaxNo("accountmaster", "trnasid", Me.mysql_conn, "")

                sql_text = "insert into accountmaster (trnasid,acname,acgrpid,accode,ac_tr_type) " & _
                           "values (@trnasid,@acname,@acgrpid,@accode,@ac_tr_type); commit;"

                Using cmd As New MySqlCommand(sql_text, Me.mysql_conn)
                    cmd.CommandTimeout = Me.mysql_conn.ConnectionTimeout

                    cmd.Parameters.AddWithValue("@trnasid", party_id)
                    cmd.Parameters.AddWithValue("@acname", party_name.Trim.ToUpper)
                    cmd.Parameters.AddWithValue("@acgrpid", party_id)

                    cmd.Parameters.AddWithValue("@accode", party_id)
                    cmd.Parameters.AddWithValue("@ac_tr_type", "SALE")
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[AddParty]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt_party) Then
                dt_party.Dispose()
            End If
        End Try

        Return party_id
    End Function

    ''' <summary>
    ''' Sorts on state_id so unresolved rows come first, then puts the cursor on the first state
    ''' cell; it does nothing when there are no mismatches.
    ''' </summary>
    Private Sub HLNK_MISSING_Click(sender As System.Object, e As System.EventArgs) Handles HLNK_MISSING.Click
        If Me.HLNK_MISSING.Text.Trim.Length > 0 Then
            SortGridData(True)
            Me.FLX.Row = 1
            Me.FLX.Col = Me.invcol.state
            Me.FLX.Select()
        End If
    End Sub

    ''' <summary>
    ''' After a state is typed or picked, its id is looked up and the row's tax heads are set again
    ''' for it. A known state turns black and is copied to every row that still shows this row's
    ''' original sheet state. An unknown state stays red with id 0.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        Dim state_id As Integer = 0

        With Me.FLX
            If e.Col = Me.invcol.state Then
                ' The tax heads are rebuilt before the id is checked, so an unknown state gets
                ' heads for state id 0.
                state_id = comn_func.GetMasterID("statemaster", "stname", .Item(e.Row, e.Col), Me.mysql_conn, False, "")
                Me.SetGSTAddLess(e.Row, Val(.Item(e.Row, Me.invcol.gst_rate)), state_id)

                If state_id > 0 Then
                    .Item(e.Row, Me.invcol.state_id) = state_id
                    .GetCellRange(e.Row, Me.invcol.state, e.Row, invcol.state).StyleNew.ForeColor = Color.Black
                    ' old_state, the state text first read from the sheet, decides which other
                    ' rows receive the correction.
                    Me.SetStateCells(e.Row, .GetDataDisplay(e.Row, Me.invcol.old_state))
                Else
                    .Item(e.Row, Me.invcol.state_id) = 0
                    .GetCellRange(e.Row, Me.invcol.state, e.Row, Me.invcol.state).StyleNew.ForeColor = Color.Red
                End If
                SetMismatchCounter()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Counts the rows whose state_id is 0 and shows "1 State mismatch" or "n State mismatches" in
    ''' the link. At zero it clears and disables the link and enables Save. It never disables Save
    ''' itself; LoadXLInvoices does that after a load with mismatches.
    ''' </summary>
    Private Sub SetMismatchCounter()
        Dim mcount As Integer = 0

        With Me.FLX
            For i As Integer = 1 To .Rows.Count - 1
                If .Item(i, Me.invcol.state_id) = 0 Then
                    mcount += 1
                End If
            Next

            If mcount > 0 Then
                If mcount = 1 Then
                    Me.HLNK_MISSING.Text = mcount.ToString & " State mismatch"
                Else
                    Me.HLNK_MISSING.Text = mcount.ToString & " State mismatches"
                End If
                Me.HLNK_MISSING.Enabled = True
            Else
                Me.BTN_SAVE.Enabled = True
                Me.BTN_SAVE.Select()
                Me.HLNK_MISSING.Text = ""
                Me.HLNK_MISSING.Enabled = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' Copies the corrected state name and id from flexrow to every row whose shown state matches
    ''' oldstatename, ignoring case and spaces at the ends, and sets their tax heads again for that
    ''' state. The rows are then re-sorted so any still unmatched stay on top.
    ''' </summary>
    Private Sub SetStateCells(ByVal flexrow As Integer, ByVal oldstatename As String)
        Dim matched As Boolean = False

        Try

            With Me.FLX

                For r As Integer = 1 To .Rows.Count - 1
                    ' Matches on shown text, so a row already corrected to another name no longer
                    ' matches.
                    If .GetDataDisplay(r, Me.invcol.state).Trim.ToUpper = oldstatename.Trim.ToUpper Then
                        .Item(r, Me.invcol.state) = .Item(flexrow, Me.invcol.state)
                        .Item(r, Me.invcol.state_id) = .Item(flexrow, Me.invcol.state_id)
                        ' Each matched row keeps its own GST rate but gets heads chosen for the
                        ' new state id.
                        Me.SetGSTAddLess(r, Val(.Item(r, Me.invcol.gst_rate)), Val(.Item(r, Me.invcol.state_id)))
                        .GetCellRange(r, Me.invcol.state, r, invcol.state).StyleNew.ForeColor = Color.Black
                        matched = True
                    End If
                Next

                If matched Then
                    ' The state sort keeps rows that are still unmatched at the top; the date
                    ' order can still be restored from sort_cloumn.
                    SortGridData(True)
                    SetMismatchCounter()
                    .Row = 1
                    .Col = Me.invcol.state
                    .Select()
                End If

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[AddParty]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

End Class
