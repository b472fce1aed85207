' Imports sales-return bills from an .xls workbook into the accounting database, through a grid
' the user checks before saving. The user picks a menu, which fixes the book account and voucher
' series, may pick one party, and picks a workbook with a SALESRETN sheet. Loading fills the grid
' either from the sheet or, in linked-order mode, from earlier bills found by order number. Rows
' whose state has no match are flagged and must be corrected before Save is offered. Saving
' writes, per row, a bill header, one item line, tax lines and their postings, then links the new
' bill to the earlier one, all over one shared MySQL connection.
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports System.IO
Imports C1.C1Excel

''' <summary>
''' The fields below are shared state between the steps. XShow sets the company and user,
''' SetBookAccount sets menu_type and ept_id, and the party combo sets brokerCode and CMB_PARTY.Tag.
''' The save routines read all of them, so the menu and party choices must be made before Save is
''' pressed.
''' </summary>
Public Class XtraImpSalesReturnXL

    Private services As RaldaDor.Services.Fetch
    Private comn_func As comfunc
    Private data_saver As DataSaver
    Private company_id As Integer
    Private menu_type As Integer
    Private user_id As Integer
    ''' <summary>
    ''' Template id read from the chosen menumaster row in SetBookAccount and written to
    ''' billmaster.eptid for every saved bill.
    ''' </summary>
    Private ept_id As Integer
    Private mysql_conn As MySqlConnection
    Private bck_color As Color
    ''' <summary>
    ''' Serial of drive C, read once in CommonSettings and passed to every voucher-number generation
    ''' and release call.
    ''' </summary>
    Private drive_serial As String
    Private verification As GARRETRA.Validators.verify
    ''' <summary>
    ''' Broker code of the party picked in CMB_PARTY. It is reset to 0 whenever the party selection
    ''' changes, stays 0 if no account matches, and is written to the brokercode column of each bill
    ''' header.
    ''' </summary>
    Private brokerCode As Integer
    ''' <summary>
    ''' True only while BTN_LOAD_Click is running. FormClosing reads it to refuse closing, because
    ''' the load loop calls Application.DoEvents and the user could otherwise close the form in the
    ''' middle of a load.
    ''' </summary>
    Private is_loading As Boolean = False
    ''' <summary>
    ''' Column indexes of FLX. They are filled in CommonSettings before the grid is built and used
    ''' by every method that reads or writes grid cells.
    ''' </summary>
    Private invcol As Invcols

    ''' <summary>
    ''' Grid column indexes. The declaration order is not the index order: igst, cgst and sgst are
    ''' declared after state but are given indexes 15 to 17. Indexes 18 to 25 are hidden columns
    ''' that carry ids and computed rates from load to save.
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
    ''' Creates the helper objects and opens the one connection that every later query and insert
    ''' uses. If opening fails, the error is shown and CloseMe disposes the form, so the form is
    ''' already disposed when the constructor returns.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization code after InitializeComponent().
        services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New comfunc
        data_saver = New DataSaver
        verification = New GARRETRA.Validators.verify

        Try
            mysql_conn = New MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Entry point after construction. It sets the MDI parent and the company and user ids, and
    ''' clears the broker code and the mismatch link. The grid is then built, and the form is shown
    ''' only if that setup succeeded.
    ''' </summary>
    Public Sub XShow(ByVal parent As Form, ByVal companyid As Integer, ByVal userid As Integer)
        Me.MdiParent = parent
        Me.Text = "Import Sales GR from Excel"
        company_id = companyid
        user_id = userid
        brokerCode = 0
        HLNK_MISSING.Text = ""
        If CommonSettings() = True Then
            Me.Show()
            ' Runs after Show so that the grid's Width reflects its on-screen size when the
            ' remarks column is stretched to fill the remaining space.
            SetColumnWidth()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Prepares the controls and the grid and returns True only if every step succeeded. On an
    ''' exception it shows the message and returns False, and XShow then closes the form.
    ''' </summary>
    Private Function CommonSettings() As Boolean
        Dim bln_retval As Boolean = False
        Dim bind_data As New ControlBindings

        Try
            PBAR_CTRL.Position = 0
            ' TXT_START_VHNO.Tag holds the id returned with the last generated voucher number,
            ' which is later passed to the release call; 0 means none has been generated yet.
            ' CMB_PARTY.Tag = 0 means no fixed party. In that case loading takes party names from
            ' the sheet and saving resolves them through AddParty.
            TXT_START_VHNO.Tag = 0
            CMB_PARTY.Tag = 0
            ' Load stays disabled until OpenXL accepts a workbook, and Save stays disabled until a
            ' load finishes without state mismatches.
            BTN_LOAD.Enabled = False
            BTN_SAVE.Enabled = False

            drive_serial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
            bind_data.SetMenuComboList(TXT_MENUS, "sale returns", mysql_conn)
            bind_data.SetAccountComboBox(CMB_PARTY, Enumerations.ACCOUNTTYPES.SUNDRYDEBTORS, DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor, mysql_conn)

            ' These indexes run from 0 to 25 without gaps, which is why the grid below is given
            ' exactly 26 columns; adding a column means extending both.
            With invcol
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

            ' Columns later given bck_color as their back colour are refused editing by
            ' FLX_BeforeEdit. Party and state are left without that colour, so they are the cells
            ' the user can edit.
            services.SetFlexGridAppearance(Me, bck_color, 0, TextAlignEnum.CenterCenter, False)
            With FLX

                .AllowSorting = AllowSortingEnum.None
                .ShowCellLabels = True 'allows you to see the column name even though you scroll down
                .SelectionMode = SelectionModeEnum.Row

                .Cols.Count = 26
                .Cols.Fixed = 1

                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols(invcol.srno).Caption = "SRNO"
                .Cols(invcol.srno).Width = 50

                .Cols(invcol.bdate).Caption = "INV.DATE"
                .Cols(invcol.bdate).Width = 80
                .Cols(invcol.bdate).StyleNew.BackColor = bck_color
                .Cols(invcol.bdate).DataType = GetType(System.DateTime)
                .Cols(invcol.bdate).Format = "dd/MM/yyyy"

                .Cols(invcol.vhno).Caption = "VHNO"
                .Cols(invcol.vhno).Width = 70
                .Cols(invcol.vhno).StyleNew.BackColor = bck_color
                .Cols(invcol.vhno).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(invcol.bno).Caption = "INV.NO"
                .Cols(invcol.bno).Width = 80
                .Cols(invcol.bno).StyleNew.BackColor = bck_color
                .Cols(invcol.bno).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(invcol.orderno).Caption = "ORDER"
                .Cols(invcol.orderno).Width = 80
                .Cols(invcol.orderno).StyleNew.BackColor = bck_color
                .Cols(invcol.orderno).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(invcol.party).Caption = "PARTY"
                .Cols(invcol.party).Width = 150
                .Cols(invcol.party).Visible = True

                .Cols(invcol.state).Caption = "STATE"
                .Cols(invcol.state).Width = 150
                .Cols(invcol.state).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                ' The state column gets a drop-down of the names in statemaster, so corrections
                ' made in the grid come from names that FLX_AfterEdit can resolve to an id.
                .Cols(invcol.state).StyleNew.ComboList = GetStateMaster()

                .Cols(invcol.item).Caption = "ITEM NAME"
                .Cols(invcol.item).Width = 100
                .Cols(invcol.item).StyleNew.BackColor = bck_color
                .Cols(invcol.item).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(invcol.hsncode).Caption = "HSN/SAC"
                .Cols(invcol.hsncode).Width = 70
                .Cols(invcol.hsncode).StyleNew.BackColor = bck_color
                .Cols(invcol.hsncode).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(invcol.gst_rate).Caption = "GST %"
                .Cols(invcol.gst_rate).Width = 60
                .Cols(invcol.gst_rate).DataType = GetType(Double)
                .Cols(invcol.gst_rate).Format = "0.00"
                .Cols(invcol.gst_rate).StyleNew.BackColor = bck_color

                .Cols(invcol.pcs).Caption = "PCS"
                .Cols(invcol.pcs).Width = 60
                .Cols(invcol.pcs).DataType = GetType(Integer)
                .Cols(invcol.pcs).Format = "0"
                .Cols(invcol.pcs).StyleNew.BackColor = bck_color

                .Cols(invcol.qty).Caption = "QTY"
                .Cols(invcol.qty).Width = 80
                .Cols(invcol.qty).DataType = GetType(Double)
                .Cols(invcol.qty).Format = "0.00"
                .Cols(invcol.qty).StyleNew.BackColor = bck_color

                .Cols(invcol.rate).Caption = "RATE"
                .Cols(invcol.rate).Width = 70
                .Cols(invcol.rate).DataType = GetType(Double)
                .Cols(invcol.rate).Format = "0.00"
                .Cols(invcol.rate).StyleNew.BackColor = bck_color

                .Cols(invcol.amount).Caption = "AMOUNT"
                .Cols(invcol.amount).Width = 90
                .Cols(invcol.amount).DataType = GetType(Double)
                .Cols(invcol.amount).Format = "0.00"
                .Cols(invcol.amount).StyleNew.BackColor = bck_color

                .Cols(invcol.remarks).Caption = "REMARKS"
                .Cols(invcol.remarks).Width = 110
                .Cols(invcol.remarks).StyleNew.BackColor = bck_color
                .Cols(invcol.remarks).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(invcol.igst).Caption = "IGST ADD/LESS"
                .Cols(invcol.igst).Width = 120
                .Cols(invcol.igst).StyleNew.BackColor = bck_color
                .Cols(invcol.igst).Visible = False

                .Cols(invcol.cgst).Caption = "CGST ADD/LESS"
                .Cols(invcol.cgst).Width = 120
                .Cols(invcol.cgst).StyleNew.BackColor = bck_color
                .Cols(invcol.cgst).Visible = False

                .Cols(invcol.sgst).Caption = "SGST ADD/LESS"
                .Cols(invcol.sgst).Width = 120
                .Cols(invcol.sgst).StyleNew.BackColor = bck_color
                .Cols(invcol.sgst).Visible = False

                ' The hidden columns from here on carry database ids and derived values between
                ' loading and saving. The user never sees them, but SaveData and the save routines
                ' it calls read them.
                .Cols(invcol.party_id).Caption = "PARTY_ID"
                .Cols(invcol.party_id).Visible = False

                .Cols(invcol.igst_alid).Caption = "IGST_ALID"
                .Cols(invcol.igst_alid).Visible = False

                .Cols(invcol.cgst_alid).Caption = "CGST_ALID"
                .Cols(invcol.cgst_alid).Visible = False

                .Cols(invcol.sgst_alid).Caption = "SGST_ALID"
                .Cols(invcol.sgst_alid).Visible = False

                .Cols(invcol.actual_gst_rate).Caption = "ACTUAL_GST_RATE"
                .Cols(invcol.actual_gst_rate).Visible = False

                .Cols(invcol.state_id).Caption = "STATE_ID"
                .Cols(invcol.state_id).Visible = False

                .Cols(invcol.old_state).Caption = "OLD_STATE"
                .Cols(invcol.old_state).Visible = False

                ' sort_cloumn keeps each row's position after the date sort done at load.
                ' SortGridDataAsExcelDateWise restores that order before saving, even after fixing
                ' states has re-sorted the grid by state_id.
                .Cols(invcol.sort_cloumn).Caption = "SORT_CLOUMN"
                .Cols(invcol.sort_cloumn).DataType = GetType(Integer)
                .Cols(invcol.sort_cloumn).Format = "0"
                .Cols(invcol.sort_cloumn).Visible = False

            End With
            bln_retval = True
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[CommonSettings]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            bind_data = Nothing
        End Try
        Return bln_retval
    End Function

    ''' <summary>
    ''' Gives the remarks column whatever width the other visible columns leave, minus a 20-pixel
    ''' margin. With the widths set above, the visible non-remarks columns add up to 1190; on a grid
    ''' 1400 wide, remarks becomes 1400 - 1190 - 20 = 190. Hidden columns are not counted.
    ''' </summary>
    Private Sub SetColumnWidth()
        Dim totwidth As Integer = 0
        Dim chkcol As Integer

        With FLX
            For chkcol = 0 To .Cols.Count - 1
                If .Cols(chkcol).Visible = True Then
                    If chkcol <> invcol.remarks Then totwidth += .Cols(chkcol).Width
                End If
            Next
            .Cols(invcol.remarks).Width = .Width - totwidth - 20
        End With
    End Sub

    ''' <summary>
    ''' Builds the pipe-separated combo list for the state column from statemaster, with names
    ''' upper-cased and sorted. The string starts with a space and each name is followed by "|". If
    ''' the query fails, only that starting string is returned, so the grid is still built.
    ''' </summary>
    Private Function GetStateMaster() As String
        Dim str As String = " "
        Dim dr As DataRow
        Dim sqlstr As String = ""
        Dim dt As New DataTable

        Try
            sqlstr = "select upper(stname) as stname from statemaster order by stname;"
            dt = comn_func.GetData(sqlstr, mysql_conn, False)
            For Each dr In dt.Rows
                str &= dr.Item("stname") & "|"
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[CommonSettings]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try
        Return str
    End Function

    ''' <summary>
    ''' Looks up the menu chosen in TXT_MENUS and fills the book account, its id (kept in
    ''' TXT_BOOKAC.Tag), menu_type and ept_id. It then shows the next voucher and bill number as a
    ''' preview. ValidateData later rejects a book id of 0.
    ''' </summary>
    Private Sub SetBookAccount()
        Dim menu As String = TXT_MENUS.Text
        Dim strsql As String = ""
        Dim dtab As New DataTable
        Dim voucher_num As Integer = 0
        Dim billnum As String = ""

        Try
            ' The left join keeps the menu row even when its book account is missing. In that case
            ' book_ac is a space and book_id is 0, so the menu loads but the book is still treated
            ' as invalid at save time. Only menus whose type lies between 701 and 799 are matched.
            strsql = "select ifnull(book.acname, space(1)) as book_ac," & _
            "ifnull(book.trnasid, 0) as book_id,menumaster.menutype as menu_type, " & _
            "menumaster.templateid as ept_id from menumaster left join accountmaster " & _
            "book on (book.trnasid=menumaster.actrnasid) where (menumaster.menudesc ='" & _
            MySqlHelper.EscapeString(If(menu, "")) & "') and (menumaster.menutype between 701 and 799);"
            dtab = comn_func.GetData(strsql, mysql_conn, False)

            If dtab.Rows.Count > 0 Then
                TXT_BOOKAC.Text = CType(dtab.Rows(0).Item("book_ac"), String)
                TXT_BOOKAC.Tag = dtab.Rows(0).Item("book_id")
                menu_type = CType(dtab.Rows(0).Item("menu_type"), Integer)
                ept_id = CType(dtab.Rows(0).Item("ept_id"), Integer)

                ' Generates a number for display only. Each saved row later draws its own number
                ' through SaveBillMaster, which releases the id held in TXT_START_VHNO.Tag first.
                Call GenerateNewInvoiceNo(voucher_num, billnum)

                TXT_START_VHNO.Text = voucher_num
                TXT_START_BNO.Text = billnum
            Else
                ' When no menu matches, the book account and menu_type are cleared, but ept_id
                ' keeps whatever value it had before.
                TXT_BOOKAC.Text = ""
                TXT_BOOKAC.Tag = 0
                menu_type = 0
                XtraMessageBox.Show("Book account details are not valid.", My.Application.Info.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[CommonSettings]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the next voucher number and bill number through its ByRef arguments. Before
    ''' generating, it passes the id kept from the previous call to ReleaseVoucherReservation, then
    ''' stores the new id in TXT_START_VHNO.Tag, so at most one id is held by the form at a time. It
    ''' is called once from SetBookAccount and once for each saved row.
    ''' </summary>
    Private Sub GenerateNewInvoiceNo(ByRef voucher_no As Integer, ByRef bill_no As String)
        Dim arr_str() As String

        Try
            services.ReleaseVoucherReservation(TXT_START_VHNO.Tag, drive_serial, mysql_conn)

            ' The service returns one string split on ";". Part 0 is the voucher number, part 1
            ' the bill number text and part 2 an integer id. A result with fewer than three parts,
            ' or a non-numeric id, throws and lands in the catch below.
            arr_str = services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Regular, drive_serial, menu_type, company_id, mysql_conn, 0).Split(";"c)
            voucher_no = arr_str(0)
            bill_no = arr_str(1)
            TXT_START_VHNO.Tag = Integer.Parse(arr_str(2))
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateNewInvoiceNo]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' The message is shown and the exception is rethrown. SaveBillMaster's catch therefore
            ' returns 0 and stops the save loop, and SetBookAccount's catch shows a second
            ' message.
            Throw
        Finally
            arr_str = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Releases the held voucher id, drops the helper references and disposes the form. It is
    ''' called on a failed connection, on a failed setup, from FormClosing and after a successful
    ''' save. Exceptions inside are swallowed, so closing never stops on them.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services.ReleaseVoucherReservation(TXT_START_VHNO.Tag, drive_serial, mysql_conn)
            services = Nothing
            comn_func = Nothing
            data_saver = Nothing
            verification = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Runs even when the release or the dispose above threw. The connection is disposed
            ' only when its state is not Closed.
            If IsNothing(mysql_conn) = False Then
                If mysql_conn.State <> ConnectionState.Closed Then mysql_conn.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The form is released through CloseMe whenever a close is allowed.
    ''' </summary>
    Private Sub XtraImpSalesXL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form stays open until a running load has finished.
        If is_loading Then
            e.Cancel = True
            Exit Sub
        End If
        CloseMe()
    End Sub

    ''' <summary>
    ''' Each menu change looks up its book account and voucher series again.
    ''' </summary>
    Private Sub CMB_MENU_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_MENUS.SelectedIndexChanged
        Call SetBookAccount()
    End Sub

    ''' <summary>
    ''' Load becomes available only when the chosen workbook passes the sheet check in OpenXL. A
    ''' cancelled dialog disables it.
    ''' </summary>
    Private Sub TXT_XL_PATH_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TXT_XL_PATH.ButtonClick
        BTN_LOAD.Enabled = OpenXL()
    End Sub

    ''' <summary>
    ''' Lets the user pick one .xls file and accepts it only if it contains a sheet named SALESRETN.
    ''' On acceptance the path goes into TXT_XL_PATH; on a wrong template the path box is cleared.
    ''' The workbook is opened only for this check and disposed in the Finally block; LoadXLInvoices
    ''' opens it again from the path.
    ''' </summary>
    Private Function OpenXL() As Boolean
        Dim bln_retval As Boolean = False
        Dim xlfile As String = ""
        Dim xbook As New C1XLBook

        Try
            Using OFlg As New OpenFileDialog
                With OFlg
                    .Filter = "Excel 97-2003 Workbook (*.xls)|*.xls"
                    .RestoreDirectory = True
                    .Multiselect = False
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        xlfile = .FileName
                    End If
                End With
            End Using

            ' If the dialog was cancelled, xlfile stays empty, nothing is loaded, the function
            ' returns False and TXT_XL_PATH keeps its previous text.
            If xlfile.Trim.Length > 0 Then
                xbook.Load(xlfile)

                If xbook.Sheets.Contains("SALESRETN") = False Then
                    TXT_XL_PATH.Text = ""
                    XtraMessageBox.Show("This is not a valid excel file template to import sales GR invoices.", My.Application.Info.Title, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    TXT_XL_PATH.Text = xlfile
                    bln_retval = True
                End If
            End If
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[OpenXL]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(xbook) = False Then xbook.Dispose()
        End Try
        Return bln_retval
    End Function

    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the workbook in one of two modes. The function returns True if at
    ''' least one row was added. Afterwards the grid is sorted by date, the state mismatches are
    ''' counted, and Save is enabled only when no mismatch remains. The running total of row amounts
    ''' goes to TXT_TOTAMT.
    ''' </summary>
    Private Function LoadXLInvoices() As Boolean
        Dim bln_retval As Boolean = False
        Dim xlfile As String = TXT_XL_PATH.Text
        Dim xbook As New C1XLBook
        Dim xsheet As XLSheet
        Dim rate As Double = 0.0
        Dim state_name As String = ""
        Dim state_id As Integer = 0
        Dim total_qty As Double = 0.0
        Dim igst As Double = 0.0
        Dim invtaxableamt As Double = 0.0
        Dim row_cntr As Integer = 0
        Dim dtab As New DataTable

        Try
            PBAR_CTRL.Position = 0
            TXT_TOTAMT.Text = 0
            HLNK_MISSING.Text = ""

            If File.Exists(xlfile) = True Then

                xbook.Load(xlfile)
                xsheet = xbook.Sheets.Item("SALESRETN")

                BTN_LOAD.Enabled = False
                TXT_TOTAMT.Select()
                Me.Refresh()
                With FLX
                    ' Drops every data row and keeps only the header, so each load replaces the
                    ' previous one instead of appending to it.
                    .Rows.Count = 1
                    .BeginUpdate()

                    ' The progress bar steps once per sheet row in direct mode. The linked-order
                    ' branch below does not step it.
                    PBAR_CTRL.Properties.Maximum = xsheet.Rows.Count

                    If CHK_LINKORDER.Checked = False Then
                        ' Sheet row 0 is a header and is skipped. The sheet columns read are: 0
                        ' date, 1 order number, 2 party, 3 item, 4 state, 5 HSN, 6 GST rate, 7
                        ' pieces, 8 quantity per piece, 9 quantity, 10 rate, 11 amount, 12
                        ' remarks.
                        For rowidx As Integer = 1 To xsheet.Rows.Count - 1

                            ' A row is imported only if its order-number cell is non-empty after
                            ' trimming; other rows are skipped but still step the progress bar.
                            If IsNothing(xsheet(rowidx, 1).Value) = False Then
                                If xsheet(rowidx, 1).Value.ToString.Trim.Length > 0 Then
                                    row_cntr = .Rows.Add.Index
                                    .Item(row_cntr, invcol.srno) = row_cntr
                                    .Item(row_cntr, invcol.bdate) = xsheet(rowidx, 0).Value
                                    .Item(row_cntr, invcol.vhno) = ""
                                    .Item(row_cntr, invcol.bno) = ""
                                    .Item(row_cntr, invcol.orderno) = xsheet(rowidx, 1).Value

                                    ' When a party was chosen in CMB_PARTY, every row uses that
                                    ' account. Otherwise the row keeps the sheet's party name with
                                    ' id 0, and SaveData later finds or creates the account by
                                    ' that name.
                                    If CMB_PARTY.Tag > 0 Then
                                        .Item(row_cntr, invcol.party) = CMB_PARTY.Text
                                        .Item(row_cntr, invcol.party_id) = CMB_PARTY.Tag
                                    Else
                                        .Item(row_cntr, invcol.party) = xsheet(rowidx, 2).Value
                                        .Item(row_cntr, invcol.party_id) = 0
                                    End If

                                    .Item(row_cntr, invcol.item) = xsheet(rowidx, 3).Value

                                    ' A missing state cell becomes an empty string. A Nothing
                                    ' result from IsEntryExist is treated as no match: the state
                                    ' cell turns red and state_id is set to 0, and
                                    ' SetMismatchCounter counts such rows.
                                    state_name = CType(IIf(IsNothing(xsheet(rowidx, 4).Value), "", xsheet(rowidx, 4).Value), String)
                                    .Item(row_cntr, invcol.state) = state_name
                                    .Item(row_cntr, invcol.old_state) = state_name
                                    If IsNothing(comn_func.IsEntryExist("statemaster", "stname", "stname", state_name, mysql_conn, "")) Then
                                        .GetCellRange(row_cntr, invcol.state, row_cntr, invcol.state).StyleNew.ForeColor = Color.Red
                                        state_id = 0
                                    Else
                                        state_id = comn_func.GetMasterID("statemaster", "stname", state_name, mysql_conn, False, "")
                                    End If
                                    .Item(row_cntr, invcol.state_id) = state_id

                                    .Item(row_cntr, invcol.hsncode) = xsheet(rowidx, 5).Value

                                    rate = CType(xsheet(rowidx, 6).Value, Double)
                                    .Item(row_cntr, invcol.gst_rate) = rate

                                    .Item(row_cntr, invcol.pcs) = (xsheet(rowidx, 7).Value)
                                    ' Quantity is pieces times the per-piece figure when column 8
                                    ' holds a non-zero value; for example 5 pieces with 2.5 give
                                    ' 12.5. When column 8 is empty or zero, column 9 is taken as
                                    ' the quantity as it stands.
                                    total_qty = CType(IIf(IsNothing(xsheet(rowidx, 8).Value), 0, xsheet(rowidx, 8).Value), Double)
                                    If total_qty = 0 Then
                                        .Item(row_cntr, invcol.qty) = (xsheet(rowidx, 9).Value)
                                    Else
                                        .Item(row_cntr, invcol.qty) = (xsheet(rowidx, 7).Value * total_qty)
                                    End If
                                    .Item(row_cntr, invcol.rate) = (xsheet(rowidx, 10).Value)
                                    .Item(row_cntr, invcol.amount) = (xsheet(rowidx, 11).Value)
                                    invtaxableamt += Val(xsheet(rowidx, 11).Value)
                                    .Item(row_cntr, invcol.remarks) = xsheet(rowidx, 12).Value

                                    ' Tax ledger choice depends on the row's state, so it is made
                                    ' after state_id is known. With state_id 0 the choice is still
                                    ' made, using that id.
                                    SetGSTAddLess(row_cntr, rate, state_id)
                                    bln_retval = True
                                End If
                            End If
                            Call PBAR_CTRL.PerformStep()
                            Application.DoEvents()
                        Next
                    Else
                        Dim orderno As String = ""
                        For rowidx As Integer = 1 To xsheet.Rows.Count - 1

                            If IsNothing(xsheet(rowidx, 1).Value) = False Then
                                If xsheet(rowidx, 1).Value.ToString.Trim.Length > 0 Then

                                    orderno = xsheet(rowidx, 1).Value.ToString.Trim
                                    dtab = GetInvoiceData(orderno)

                                    ' Order numbers that find no bill are skipped without a
                                    ' message, so the grid can hold fewer rows than the sheet.
                                    If dtab.Rows.Count > 0 Then
                                        row_cntr = .Rows.Add.Index
                                        .Item(row_cntr, invcol.srno) = row_cntr
                                        .Item(row_cntr, invcol.bdate) = xsheet(rowidx, 0).Value
                                        .Item(row_cntr, invcol.vhno) = ""
                                        .Item(row_cntr, invcol.bno) = ""
                                        .Item(row_cntr, invcol.orderno) = xsheet(rowidx, 1).Value

                                        .Item(row_cntr, invcol.party) = dtab.Rows(0).Item("party")
                                        .Item(row_cntr, invcol.party_id) = dtab.Rows(0).Item("party_id")

                                        .Item(row_cntr, invcol.item) = dtab.Rows(0).Item("item")

                                        .Item(row_cntr, invcol.state) = dtab.Rows(0).Item("state")
                                        .Item(row_cntr, invcol.old_state) = dtab.Rows(0).Item("state")
                                        state_id = CType(dtab.Rows(0).Item("state_id"), Integer)
                                        .Item(row_cntr, invcol.state_id) = state_id

                                        .Item(row_cntr, invcol.hsncode) = dtab.Rows(0).Item("hsncode")

                                        rate = CType(dtab.Rows(0).Item("gst_rate"), Double)
                                        .Item(row_cntr, invcol.gst_rate) = rate

                                        .Item(row_cntr, invcol.pcs) = dtab.Rows(0).Item("pcs")
                                        .Item(row_cntr, invcol.qty) = dtab.Rows(0).Item("qty")
                                        .Item(row_cntr, invcol.rate) = dtab.Rows(0).Item("rate")
                                        .Item(row_cntr, invcol.amount) = dtab.Rows(0).Item("amount")
                                        invtaxableamt += Val(dtab.Rows(0).Item("amount"))
                                        .Item(row_cntr, invcol.remarks) = ""

                                        SetGSTAddLess(row_cntr, rate, state_id)
                                        bln_retval = True
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' The date sort also stamps sort_cloumn with each row's position, which
                    ' becomes the order rows are saved in.
                    Call SortGridData(False)

                    .EndUpdate()
                    ' Counting after EndUpdate sets the mismatch link text that is tested just
                    ' below.
                    Call SetMismatchCounter()


                    If bln_retval = True Then
                        TXT_TOTAMT.Text = invtaxableamt

                        ' With mismatches, Save stays off and focus goes to the state column of
                        ' row 1 for correcting. Without them, Save is enabled and focused.
                        If HLNK_MISSING.Text.Trim.Length > 0 Then
                            BTN_SAVE.Enabled = False
                            FLX.Row = 1
                            FLX.Col = invcol.state
                            FLX.Select()
                        Else
                            BTN_SAVE.Enabled = True
                            BTN_SAVE.Select()
                        End If
                    End If
                End With
            Else
                XtraMessageBox.Show("Excel file not found.", My.Application.Info.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[LoadXLInvoices]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Runs on success, on failure and when the file is missing: resets the progress bar,
            ' re-enables Load and releases the workbook and the last lookup table.
            PBAR_CTRL.Position = 0
            BTN_LOAD.Enabled = True
            xsheet = Nothing
            If IsNothing(dtab) = False Then dtab.Dispose()
            If IsNothing(xbook) = False Then xbook.Dispose()
            Me.Refresh()
        End Try
        Return bln_retval
    End Function

    ''' <summary>
    ''' Sorts the data rows ascending by state_id when sorterrorflg is True, so rows with id 0 come
    ''' first. Otherwise they are sorted by invoice date. Serial numbers are renumbered in either
    ''' case, but sort_cloumn is rewritten only for the date sort, so it keeps the load order.
    ''' </summary>
    Private Sub SortGridData(ByVal sorterrorflg As Boolean)
        With FLX
            .BeginUpdate()

            If sorterrorflg = True Then
                .Sort(SortFlags.Ascending, invcol.state_id)
            Else
                .Sort(SortFlags.Ascending, invcol.bdate)
            End If

            For indx As Integer = 1 To .Rows.Count - 1
                .Item(indx, invcol.srno) = indx
                If sorterrorflg = False Then .Item(indx, invcol.sort_cloumn) = indx
            Next
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Restores the order recorded in sort_cloumn at load time and renumbers the serials. Save
    ''' calls it so that bills are numbered and written in date order, whatever sorting was done
    ''' during state correction.
    ''' </summary>
    Private Sub SortGridDataAsExcelDateWise()
        With FLX
            .BeginUpdate()
            .Sort(SortFlags.Ascending, invcol.sort_cloumn)

            For indx As Integer = 1 To .Rows.Count - 1
                .Item(indx, invcol.srno) = indx
            Next
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' A cell cannot be edited when its column's display back colour equals bck_color; all other
    ''' columns stay editable.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        With FLX
            If .Cols(e.Col).StyleDisplay.BackColor = bck_color Then e.Cancel = True
        End With
    End Sub

    ''' <summary>
    ''' Fills the hidden tax columns of one row from addless_master, matching the behaviour and the
    ''' rate. When IsIGSTApplicable is False, the rate is halved and looked up as cgst and as sgst.
    ''' For example, 12 becomes 6, and actual_gst_rate is stored as 6. Otherwise the full rate is
    ''' looked up as igst and stored as is. If no ledger matches a rate, the loop body never runs
    ''' and the related columns are left as they were.
    ''' </summary>
    Private Sub SetGSTAddLess(ByVal row_index As Integer, ByVal gst_rate As Double, ByVal stateid As Integer)
        Dim strsql As String = ""
        Dim dtab As New DataTable
        Dim dr As DataRow
        Dim IsIGST As Boolean = False

        Try
            'gst rate depends upon pur. region.
            IsIGST = comn_func.IsIGSTApplicable(stateid, company_id, mysql_conn)

            If IsIGST = False Then

                ' The halved rate is what actual_gst_rate keeps, and SaveBillMaster applies it
                ' twice, once as CGST and once as SGST.
                gst_rate = gst_rate / 2

                strsql = "select aldescptn,trnasid from addless_master where (albehavior='cgst') and (rateamount=" & gst_rate & ") limit 1;"
                dtab = comn_func.GetData(strsql, mysql_conn, False)
                For Each dr In dtab.Rows
                    FLX(row_index, invcol.igst) = ""
                    FLX(row_index, invcol.igst_alid) = 0
                    FLX(row_index, invcol.cgst) = dr.Item("aldescptn")
                    FLX(row_index, invcol.cgst_alid) = dr.Item("trnasid")
                    FLX(row_index, invcol.sgst) = ""
                    FLX(row_index, invcol.sgst_alid) = 0
                Next
                FLX(row_index, invcol.actual_gst_rate) = gst_rate

                dtab.Reset()

                ' The SGST lookup replaces dtab with a new table and fills only the SGST pair. The
                ' CGST pair set above is left untouched.
                strsql = "select aldescptn,trnasid from addless_master where (albehavior='sgst') and (rateamount=" & gst_rate & ") limit 1;"
                dtab = comn_func.GetData(strsql, mysql_conn, False)
                For Each dr In dtab.Rows
                    FLX(row_index, invcol.igst) = ""
                    FLX(row_index, invcol.igst_alid) = 0
                    FLX(row_index, invcol.sgst) = dr.Item("aldescptn")
                    FLX(row_index, invcol.sgst_alid) = dr.Item("trnasid")
                Next

            Else
                ' Interstate case. The IGST columns receive the ledger, and the CGST and SGST
                ' columns are cleared. Save routines decide between the two cases by whether
                ' igst_alid is positive.
                strsql = "select aldescptn,trnasid from addless_master where (albehavior='igst') and (rateamount=" & gst_rate & ") limit 1;"
                dtab = comn_func.GetData(strsql, mysql_conn, False)
                For Each dr In dtab.Rows
                    FLX(row_index, invcol.igst) = dr.Item("aldescptn")
                    FLX(row_index, invcol.igst_alid) = dr.Item("trnasid")
                    FLX(row_index, invcol.cgst) = ""
                    FLX(row_index, invcol.cgst_alid) = 0
                    FLX(row_index, invcol.sgst) = ""
                    FLX(row_index, invcol.sgst_alid) = 0
                Next
                FLX(row_index, invcol.actual_gst_rate) = gst_rate
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetGSTAddLess]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the combo text, which is shown as "name [code]", to an account by matching
    ''' concat(acname,' [',accode,']'). It stores the id in CMB_PARTY.Tag and the broker code in
    ''' brokerCode. On no match a message appears, brokerCode stays 0 and the Tag keeps its earlier
    ''' value.
    ''' </summary>
    Private Sub CMB_PARTY_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_PARTY.SelectedIndexChanged
        Dim strsql As String = ""
        Dim dtab As New DataTable
        Dim party_id As Integer = 0

        Try
            brokerCode = 0
            strsql = "select accountmaster.trnasid,accountmaster.acbrokercode as brokid from accountmaster where (concat(accountmaster.acname, ' [',accountmaster.accode, ']')='" & MySqlHelper.EscapeString(If(CMB_PARTY.Text, "")) & "');"
            dtab = comn_func.GetData(strsql, mysql_conn, False)

            If dtab.Rows.Count > 0 Then
                CMB_PARTY.Tag = dtab.Rows(0).Item("trnasid")
                brokerCode = CType(dtab.Rows(0).Item("brokid"), Integer)
            Else
                XtraMessageBox.Show("Party account not valid.", My.Application.Info.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Select Party]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The flag is cleared in Finally, so a failed load cannot leave the form unable to close.
    ''' </summary>
    Private Sub BTN_LOAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        is_loading = True
        Try
            Call LoadXLInvoices()
        Finally
            is_loading = False
        End Try
    End Sub

    ''' <summary>
    ''' With no modifier keys, F9 closes the form and F5 runs Load. With Ctrl alone, S runs Save.
    ''' The actions go through the buttons' PerformClick.
    ''' </summary>
    Private Sub XtraImpSalesXL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Alt = False And e.Control = False And e.Shift = False Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If

            If e.KeyCode = Keys.F5 Then
                Call BTN_LOAD.PerformClick()
            End If
        ElseIf e.Alt = False And e.Control = True And e.Shift = False Then
            If e.KeyCode = Keys.S Then
                BTN_SAVE.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Save runs in this order: restore the load order, validate, confirm with No as the default
    ''' answer, write every row, and on full success close the form through CloseMe.
    ''' </summary>
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        Call SortGridDataAsExcelDateWise()
        If ValidateData() = True Then
            If XtraMessageBox.Show("Are you sure you want to import?", _
            My.Application.Info.Title, _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                If SaveData() = True Then
                    Call XtraMessageBox.Show("Invoice vouchers successfully generated.", My.Application.Info.Title, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    Call CloseMe()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the database name stored in billmaster.db for the bill matching the order number,
    ''' menu types 200 to 299, the party in CMB_PARTY.Tag and the company. If nothing matches, the
    ''' name is blank, or the query fails, the current connection's database is returned.
    ''' </summary>
    Private Function GetInvoicePeriod(ByVal orderno As String) As String
        Dim retstr As String = mysql_conn.Database
        Dim strsql As String = ""
        Dim dtab As New DataTable

        Try
            strsql = "select ifnull(billmaster.db,space(1)) as db from billmaster where (billmaster.orderno='" & MySqlHelper.EscapeString(If(orderno, "")) & "') and (billmaster.menutype between 200 and 299) and (billmaster.actrnasid=" & CMB_PARTY.Tag & ") and (billmaster.coid=" & company_id & ") group by billmaster.trnasid;"
            dtab = comn_func.GetData(strsql, mysql_conn, False)

            If dtab.Rows.Count > 0 Then
                If dtab.Rows(0).Item("db").ToString.Trim.Length > 0 Then
                    retstr = dtab.Rows(0).Item("db").ToString.Trim
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetInvoicePeriod]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try
        Return retstr
    End Function

    ''' <summary>
    ''' Reads the header and item of the earlier bill for an order number. The columns are aliased
    ''' to the names LoadXLInvoices reads (party, state_id, gst_rate, pcs and so on). The GST rate
    ''' is the sum of the bill's IGST, CGST and SGST rates. On failure the message is shown and an
    ''' empty table is returned, so the row is skipped.
    ''' </summary>
    Private Function GetInvoiceData(ByVal orderno As String) As DataTable
        Dim dtab As New DataTable
        Dim strsql As String = ""
        ' Every table below is prefixed with this database name, so the earlier bill can be read
        ' from another database on the same server.
        Dim invdb As String = GetInvoicePeriod(orderno)

        Try
            strsql = "select billmaster.billdate as bdate,ifnull(accountmaster.acname, space(1)) as party," & _
"ifnull(statemaster.stname, space(1)) as state,billmaster.igst_amt as igst,billmaster.cgst_amt as cgst, " & _
"billmaster.sgst_amt as sgst, ifnull(btrans.desc1, space(1)) as item,ifnull(btrans.hsncode, space(1)) as hsncode," & _
"(billmaster.igst_rate+billmaster.cgst_rate+billmaster.sgst_rate) as gst_rate,ifnull(btrans.pcs, 0) as pcs," & _
"ifnull(btrans.qty, 0) as qty,ifnull(btrans.rate, 0) as rate,ifnull(btrans.amount, 0) as amount,space(1) as remarks," & _
"ifnull(accountmaster.trnasid, 0) as party_id,ifnull(statemaster.trnasid, 0) as state_id,ifnull(statemaster.stname, " & _
"space(1)) as old_state,billmaster.remarks from " & invdb & ".billmaster left join " & invdb & ".accountmaster on " & _
"(accountmaster.trnasid=billmaster.actrnasid) left join " & invdb & ".statemaster on " & _
"(statemaster.trnasid=billmaster.state_id) left join " & invdb & ".btrans on " & _
"(btrans.billtransid=billmaster.trnasid) where (billmaster.orderno='" & MySqlHelper.EscapeString(If(orderno, "")) & "') and " & _
"(billmaster.menutype between 200 and 299) and (billmaster.actrnasid=" & _
CMB_PARTY.Tag & ") and (billmaster.coid=" & company_id & ") group by billmaster.trnasid;"
            dtab = comn_func.GetData(strsql, mysql_conn, False)
        Catch ex As Exception
            XtraMessageBox.Show("[GetInvoiceData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return dtab
    End Function

    ''' <summary>
    ''' Returns True only if the book account is set, a party is available, the company is not
    ''' finalized, and each row with an amount above zero passes date validation. A failed check
    ''' shows its message and returns False. Rows whose order number is already in use more than
    ''' once are coloured red but do not stop the save.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim bln_retval As Boolean = False
        Dim trans_date As String = ""
        Dim dupcnt As Integer = 0
        Dim party_id As Integer = 0

        Try
            If CType(TXT_BOOKAC.Tag, Integer) <= 0 Then
                XtraMessageBox.Show("Invalid book account.", My.Application.Info.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                TXT_MENUS.Select()
                Exit Function
            End If

            ' Without a chosen party, every grid row must carry a party name, because SaveData
            ' resolves each name through AddParty.
            If CType(CMB_PARTY.Tag, Integer) <= 0 Then
                If CheckPartyEntered() = False Then
                    XtraMessageBox.Show("Invalid party/customer account.", My.Application.Info.Title, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    CMB_PARTY.Select()
                    Exit Function
                End If
            End If

            If verification.IsCompanyClosed(company_id, mysql_conn) Then
                XtraMessageBox.Show("This company's account already finalized.", My.Application.Info.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Function
            End If

            With FLX
                For rowindex As Integer = 1 To .Rows.Count - 1
                    ' Rows with a zero or blank amount are skipped here, and SaveData skips the
                    ' same rows.
                    If Val(.GetDataDisplay(rowindex, invcol.amount)) > 0 Then
                        trans_date = .Item(rowindex, invcol.bdate)
                        ' The account id comes from the combo text, so when no party is chosen the
                        ' duplicate check runs with whatever id that lookup returns for the empty
                        ' selection.
                        party_id = comn_func.GetAccountIDWithCode(CMB_PARTY.Text, mysql_conn)
                        dupcnt = comn_func.CheckDuplicateOrderNumber(.GetDataDisplay(rowindex, invcol.orderno), party_id, company_id, mysql_conn)
                        If dupcnt > 1 Then
                            .GetCellRange(rowindex, 0, rowindex, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                        Else
                            .GetCellRange(rowindex, 0, rowindex, .Cols.Count - 1).StyleNew.ForeColor = Nothing
                        End If

                        ' The first row with a rejected date becomes the current row, with focus
                        ' on its date cell. The GoTo jumps past setting the result to True, so the
                        ' function returns False.
                        If verification.ValidateTrasactionDate(trans_date, company_id, mysql_conn, menu_type, True, False, True) = False Then
                            Me.FLX.Row = rowindex
                            Me.FLX.Col = invcol.bdate
                            GoTo concludion
                        End If
                    End If
                Next
            End With

            bln_retval = True
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[ValidateData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
concludion:
        Return bln_retval
    End Function

    ''' <summary>
    ''' Returns True only if every data row has a non-blank party name, stopping at the first blank
    ''' one. On an empty grid the loop never runs and the result stays False, so the "Customer name
    ''' missing" message appears.
    ''' </summary>
    Private Function CheckPartyEntered() As Boolean
        Dim bln_retval As Boolean = False
        Try
            With FLX
                For rowindx As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(rowindx, invcol.party).Trim.Length > 0 Then
                        bln_retval = True
                    Else
                        bln_retval = False
                        Exit For
                    End If
                Next
            End With
            If bln_retval = False Then
                XtraMessageBox.Show("Customer name missing.", My.Application.Info.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[CheckPartyEntered]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return bln_retval
    End Function

    ''' <summary>
    ''' Saves each row with an amount above zero through a fixed chain: bill header, item line,
    ''' invoice posting, tax lines, tax postings, then the link to the earlier bill. The first
    ''' failing step ends the loop. Every insert commits on its own, so rows saved before a failure
    ''' stay in the database. The return value is the result of the last row processed, and False if
    ''' no row had an amount.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim bln_retval As Boolean = False
        Dim bill_id As Long = 0
        Dim invoice_net_amt As Double = 0.0
        Dim party_id As Integer = 0
        Dim order_no As String = ""
        Dim taxable_amt As Double = 0.0

        With FLX
            ' Inputs are locked while saving, because DoEvents inside the loop keeps the form
            ' responsive; they are unlocked again after the loop, whatever the result.
            BTN_SAVE.Enabled = False
            BTN_LOAD.Enabled = False
            TXT_MENUS.Enabled = False
            CMB_PARTY.Enabled = False
            TXT_XL_PATH.Enabled = False
            TXT_TOTAMT.Select()
            PBAR_CTRL.Position = 0
            PBAR_CTRL.Properties.Maximum = .Rows.Count - 1
            Application.DoEvents()
            For row_index As Integer = 1 To .Rows.Count - 1

                .TopRow = row_index
                .Row = row_index

                If Val(.GetDataDisplay(row_index, invcol.amount)) > 0 Then

                    ' Without a chosen party, the row's party name is looked up or created as an
                    ' account, and the id is written back to the hidden party_id column.
                    If CMB_PARTY.Tag > 0 Then
                        party_id = CInt(CMB_PARTY.Tag)
                    Else
                        party_id = CInt(AddParty(CStr(.Item(row_index, invcol.party))))
                        .Item(row_index, invcol.party_id) = party_id
                    End If

                    bln_retval = False
                    ' Besides the new bill id, SaveBillMaster returns the net amount, the order
                    ' number and the tax-inclusive amount through ByRef arguments;
                    ' ChangeSalesInvoiceStatus uses the last two.
                    bill_id = SaveBillMaster(row_index, invoice_net_amt, party_id, order_no, taxable_amt)

                    If bill_id > 0 Then
                        If SaveBillTransactions(bill_id, row_index) = True Then
                            If SaveInvoiceAccountTransactions(bill_id, row_index, invoice_net_amt, party_id) = True Then
                                If SaveAddLessBillTransactions(bill_id, row_index) = True Then
                                    If SaveAddLessAccountTransactions(CInt(bill_id), row_index, party_id) = True Then
                                        ' The tax postings read back the tax lines written one
                                        ' step earlier, so the order of these calls must not
                                        ' change.
                                        If ChangeSalesInvoiceStatus(order_no, party_id, CInt(bill_id), taxable_amt) = False Then Exit For
                                        bln_retval = True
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
                Call PBAR_CTRL.PerformStep()
                Application.DoEvents()
            Next
        End With
        PBAR_CTRL.Position = 0
        BTN_SAVE.Enabled = True
        BTN_LOAD.Enabled = True
        TXT_MENUS.Enabled = True
        CMB_PARTY.Enabled = True
        TXT_XL_PATH.Enabled = True
        Application.DoEvents()
        Return bln_retval
    End Function

    ''' <summary>
    ''' Draws a voucher and bill number for the row and writes them into the grid's VHNO and INV.NO
    ''' cells, which the posting routines read back later. It then inserts the billmaster header
    ''' with the amounts worked out from the hidden tax columns. The new id is returned, or 0 on any
    ''' failure, which stops SaveData.
    ''' </summary>
    Private Function SaveBillMaster(ByVal row_index As Integer, ByRef invoice_net_amt As Double, ByVal partyid As Integer, ByRef orderno As String, ByRef taxableamt As Double) As Long
        Dim bill_id As Long = 0
        Dim strsql As String = ""
        Dim bookid As Integer = CType(TXT_BOOKAC.Tag, Integer)
        Dim party_id As Integer = partyid
        Dim vhno As Integer = 0
        Dim billnum As String = ""
        Dim tdate As String = ""
        Dim rate As Double = 0.0
        Dim gst_amt As Double = 0.0
        Dim igst_amt As Double = 0.0
        Dim net_amt As Double = 0.0
        Dim actual_net_amt As Double = 0.0
        Dim totpcs As Integer = 0
        Dim totqty As Double = 0.0
        Dim Invplchallan As String = TXT_INV_PREFIX.Text.Trim
        Dim remarks As String = ""
        Dim state_id As Integer = 0
        Dim Rc As Boolean = False

        Try
            taxableamt = 0.0
            Call GenerateNewInvoiceNo(vhno, billnum)
            FLX.Item(row_index, invcol.vhno) = vhno
            FLX.Item(row_index, invcol.bno) = billnum
            ' An invoice prefix is added only when the bill number, upper-cased, does not already
            ' contain it. For example, prefix R- and bill 105 give R-105, and the grid cell gets
            ' the same value.
            If Invplchallan.Length > 0 Then
                If billnum.ToUpper.Contains(Invplchallan) = False Then
                    FLX.Item(row_index, invcol.bno) = Invplchallan & billnum
                    billnum = Invplchallan & billnum
                End If
            End If
            ' The grid date is parsed and sent as yyyy/MM/dd text, so a cell that does not parse
            ' as a date throws and the row fails.
            tdate = Date.Parse(CType(FLX.Item(row_index, invcol.bdate), String)).ToString("yyyy/MM/dd")
            orderno = CType(IIf(IsNothing(FLX.Item(row_index, invcol.orderno)), "", FLX.Item(row_index, invcol.orderno)), String)

            rate = Val(FLX.Item(row_index, invcol.amount))
            totpcs = CInt(Val(FLX.Item(row_index, invcol.pcs)))
            totqty = Val(FLX.Item(row_index, invcol.qty))
            gst_amt = Val(FLX.Item(row_index, invcol.actual_gst_rate))
            ' Tax is the row amount times the stored rate, rounded to two decimals. For a row of
            ' 1000 with actual_gst_rate 6 (12 split in two), it is 60.
            igst_amt = Math.Round(rate * gst_amt / 100, 2)

            remarks = CType(IIf(IsNothing(FLX.Item(row_index, invcol.remarks)), "", FLX.Item(row_index, invcol.remarks)), String)
            state_id = CInt(Val(FLX.Item(row_index, invcol.state_id)))

            ' IGST is chosen when an IGST ledger id was stored for the row; otherwise the stored
            ' rate and amount are written as both CGST and SGST.
            Rc = Val(FLX.Item(row_index, invcol.igst_alid)) > 0

            strsql = "insert into billmaster (trnasid,voucherno,coid,menutype," & _
            "mnuactransid,actrnasid,bill,billdate,netamount,actualnetamount,userid,createdon,orderno," & _
            "eptid,gamt,delivery,billno,tot_pcs,tot_qty,taxble_amt,igst_rate,igst_amt,cgst_rate," & _
            "cgst_amt,sgst_rate,sgst_amt,challn,chdt,remarks,inv_type,state_id,shfted,brokercode) values (" & _
            "@trnasid,@voucherno,@coid,@menutype,@mnuactransid,@actrnasid,@bill,@billdate,@netamount,@actualnetamount," & _
            "@userid,@createdon,@orderno,@eptid,@gamt,@delivery,@billno,@tot_pcs,@tot_qty,@taxble_amt,@igst_rate," & _
            "@igst_amt,@cgst_rate,@cgst_amt,@sgst_rate,@sgst_amt,@challn,@chdt,@remarks,@inv_type,@state_id,@shfted,@brokercode); commit;"
            ' The id comes from GetMaxNo before the insert and is used as trnasid. The child rows
            ' written by the later steps carry it as their bill reference.
            bill_id = comn_func.GetMaxNo("billmaster", "trnasid", mysql_conn, "")
            Using cmd As New MySqlCommand(strsql, mysql_conn)
                cmd.CommandTimeout = mysql_conn.ConnectionTimeout

                cmd.Parameters.AddWithValue("@trnasid", bill_id)
                cmd.Parameters.AddWithValue("@voucherno", vhno)
                cmd.Parameters.AddWithValue("@coid", company_id)
                cmd.Parameters.AddWithValue("@menutype", menu_type)
                cmd.Parameters.AddWithValue("@mnuactransid", bookid)
                cmd.Parameters.AddWithValue("@actrnasid", party_id)
                cmd.Parameters.AddWithValue("@bill", billnum)
                cmd.Parameters.AddWithValue("@billdate", tdate)
                cmd.Parameters.AddWithValue("@userid", user_id)
                cmd.Parameters.AddWithValue("@createdon", Now.ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("@orderno", orderno)
                cmd.Parameters.AddWithValue("@eptid", ept_id)
                cmd.Parameters.AddWithValue("@gamt", rate)
                cmd.Parameters.AddWithValue("@delivery", party_id)
                cmd.Parameters.AddWithValue("@billno", vhno)
                cmd.Parameters.AddWithValue("@tot_pcs", totpcs)
                cmd.Parameters.AddWithValue("@tot_qty", totqty)
                cmd.Parameters.AddWithValue("@taxble_amt", rate)

                If Rc = True Then
                    cmd.Parameters.AddWithValue("@igst_rate", gst_amt)
                    cmd.Parameters.AddWithValue("@igst_amt", igst_amt)
                    cmd.Parameters.AddWithValue("@cgst_rate", 0)
                    cmd.Parameters.AddWithValue("@cgst_amt", 0)
                    cmd.Parameters.AddWithValue("@sgst_rate", 0)
                    cmd.Parameters.AddWithValue("@sgst_amt", 0)
                    net_amt = rate + igst_amt
                Else
                    cmd.Parameters.AddWithValue("@igst_rate", 0)
                    cmd.Parameters.AddWithValue("@igst_amt", 0)
                    cmd.Parameters.AddWithValue("@cgst_rate", gst_amt)
                    cmd.Parameters.AddWithValue("@cgst_amt", igst_amt)
                    cmd.Parameters.AddWithValue("@sgst_rate", gst_amt)
                    cmd.Parameters.AddWithValue("@sgst_amt", igst_amt)
                    ' For 1000 at 6 plus 6, the net is 1000 + 60 + 60 = 1120. In the IGST case,
                    ' 1000 at 12 also gives 1120.
                    net_amt = rate + igst_amt + igst_amt
                End If

                actual_net_amt = net_amt
                ' The tax-inclusive total, rounded to two decimals, is returned through taxableamt
                ' and recorded against the earlier bill by ChangeSalesInvoiceStatus. The stored
                ' net amounts are rounded to whole units.
                taxableamt = Math.Round(net_amt, 2)
                cmd.Parameters.AddWithValue("@netamount", Math.Round(net_amt, 0))
                cmd.Parameters.AddWithValue("@actualnetamount", Math.Round(actual_net_amt, 0))
                cmd.Parameters.AddWithValue("@challn", billnum)
                cmd.Parameters.AddWithValue("@chdt", tdate)
                cmd.Parameters.AddWithValue("@remarks", remarks.Trim.ToUpper)
                cmd.Parameters.AddWithValue("@inv_type", "Regular B2B")
                cmd.Parameters.AddWithValue("@state_id", state_id)
                cmd.Parameters.AddWithValue("@shfted", 1)
                cmd.Parameters.AddWithValue("@brokercode", brokerCode)

                cmd.ExecuteNonQuery()
            End Using
            invoice_net_amt = net_amt
        Catch ex As Exception
            bill_id = 0
            XtraMessageBox.Show("[SaveBillMaster]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return bill_id
    End Function

    ''' <summary>
    ''' Writes the single item line of the bill (srno 1), first finding or creating the item in
    ''' itemmaster. It applies the same tax split and rounding as SaveBillMaster, so line and header
    ''' amounts agree. It returns False after showing the message if anything throws, including a
    ''' cell that does not convert.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal bill_id As Long, ByVal row_index As Integer) As Boolean
        Dim bln_retval As Boolean = False
        Dim strsql As String = ""
        Dim billdate As String = ""
        Dim rate As Double = 0.0
        Dim pcs As Integer = 0
        Dim qty As Double = 0.0
        Dim unitrate As Double = 0.0
        Dim amount As Double = 0.0
        Dim hsncode As String = ""
        Dim item_id As Long = 0
        Dim itemname As String = ""
        Dim trnasid As String = ""
        Dim acc_value As Double = 0
        Dim igst_rate As Double = 0
        Dim amt As Double = 0
        Dim cgst_rate As Double = 0
        Dim cgst_amt As Double = 0
        Dim sgst_rate As Double = 0
        Dim sgst_amt As Double = 0
        Dim Rc As Boolean = False

        Try
            hsncode = CStr(FLX.Item(row_index, invcol.hsncode))
            rate = CType(FLX.Item(row_index, invcol.gst_rate), Double)
            pcs = CType(FLX.Item(row_index, invcol.pcs), Integer)
            qty = CType(FLX.Item(row_index, invcol.qty), Double)
            unitrate = CType(FLX.Item(row_index, invcol.rate), Double)
            amount = CType(FLX.Item(row_index, invcol.amount), Double)
            itemname = CType(IIf(IsNothing(FLX.Item(row_index, invcol.item)), "", FLX.Item(row_index, invcol.item)), String)
            item_id = AddProduct(itemname, hsncode, rate, unitrate)

            billdate = Date.Parse(CType(FLX.Item(row_index, invcol.bdate), String)).ToString("yyyy/MM/dd")

            ' The line id is the bill id padded to 12 digits, a dot and the line number padded to
            ' 3. For example, bill 4521 gives 000000004521.001.
            trnasid = Format(bill_id, Replace(Space(12), " ", "0")) & _
            "." & Format(1, Replace(Space(3), " ", "0"))

            ' vatpercentage keeps the full GST rate from the grid, while the tax columns use the
            ' halved actual_gst_rate in the CGST/SGST case.
            acc_value = CType(FLX.Item(row_index, invcol.amount), Double)

            Rc = Val(FLX.Item(row_index, invcol.igst_alid)) > 0

            If Rc = True Then
                igst_rate = CType(FLX.Item(row_index, invcol.actual_gst_rate), Double)
                amt = Math.Round((acc_value * igst_rate) / 100, 2)

                cgst_rate = 0
                cgst_amt = 0

                sgst_rate = 0
                sgst_amt = 0
            Else
                igst_rate = 0
                amt = 0

                cgst_rate = CType(FLX.Item(row_index, invcol.actual_gst_rate), Double)
                cgst_amt = Math.Round((acc_value * cgst_rate) / 100, 2)

                sgst_rate = cgst_rate
                sgst_amt = cgst_amt
            End If

            strsql = "insert into btrans (trnasid,billtransid,srno," & _
            "desc1,pcs,qty,ppcs,pqty,rate,amount,itemcode,companyid,billdt,itcode,vatpercentage," & _
            "hsncode,menu_type,acitemrate,per,acc_value,igst_rate,igst_amt,sgst_rate,sgst_amt,cgst_rate,cgst_amt) values (" & _
            "@trnasid,@billtransid,@srno,@desc1,@pcs,@qty,@ppcs,@pqty,@rate,@amount,@itemcode,@companyid,@billdt," & _
            "@itcode,@vatpercentage,@hsncode,@menu_type,@acitemrate,@per,@acc_value,@igst_rate,@igst_amt,@sgst_rate,@sgst_amt,@cgst_rate,@cgst_amt); commit; "
            Using cmd As New MySqlCommand(strsql, mysql_conn)
                cmd.CommandTimeout = mysql_conn.ConnectionTimeout

                cmd.Parameters.AddWithValue("@trnasid", trnasid)
                cmd.Parameters.AddWithValue("@billtransid", bill_id)
                cmd.Parameters.AddWithValue("@srno", 1)
                cmd.Parameters.AddWithValue("@desc1", itemname.Trim.ToUpper)
                cmd.Parameters.AddWithValue("@pcs", pcs)
                cmd.Parameters.AddWithValue("@qty", qty)
                cmd.Parameters.AddWithValue("@ppcs", pcs)
                cmd.Parameters.AddWithValue("@pqty", qty)
                cmd.Parameters.AddWithValue("@rate", unitrate)
                cmd.Parameters.AddWithValue("@amount", amount)
                cmd.Parameters.AddWithValue("@itemcode", item_id)
                cmd.Parameters.AddWithValue("@companyid", company_id)
                cmd.Parameters.AddWithValue("@billdt", billdate)
                cmd.Parameters.AddWithValue("@itcode", item_id)
                cmd.Parameters.AddWithValue("@vatpercentage", rate)
                cmd.Parameters.AddWithValue("@hsncode", hsncode)
                cmd.Parameters.AddWithValue("@menu_type", menu_type)
                cmd.Parameters.AddWithValue("@acitemrate", unitrate)
                cmd.Parameters.AddWithValue("@per", "P")
                cmd.Parameters.AddWithValue("@acc_value", acc_value)
                cmd.Parameters.AddWithValue("@igst_rate", igst_rate)
                cmd.Parameters.AddWithValue("@igst_amt", amt)
                cmd.Parameters.AddWithValue("@sgst_rate", sgst_rate)
                cmd.Parameters.AddWithValue("@sgst_amt", sgst_amt)
                cmd.Parameters.AddWithValue("@cgst_rate", cgst_rate)
                cmd.Parameters.AddWithValue("@cgst_amt", cgst_amt)

                cmd.ExecuteNonQuery()
            End Using
            bln_retval = True
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[SaveBillTransactions]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return bln_retval
    End Function

    ''' <summary>
    ''' Posts the invoice through the data saver, between the book account in TXT_BOOKAC.Tag and the
    ''' party, for the row's amount. The voucher and bill number are read back from the grid cells
    ''' that SaveBillMaster filled in. The result of that call is returned, or False if anything
    ''' throws.
    ''' </summary>
    Private Function SaveInvoiceAccountTransactions(ByVal bill_id As Long, ByVal row_index As Integer, ByVal invoice_net_amt As Double, ByVal partyid As Integer) As Boolean
        Dim bln_retval As Boolean = False
        Dim strsql As String = ""
        Dim bookid As Integer = CType(TXT_BOOKAC.Tag, Integer)
        Dim party_id As Integer = partyid
        Dim vhno As Integer = 0
        Dim billnum As String = ""
        Dim tdate As Date
        Dim invoice_amt As Double = 0.0
        Dim tr_amt As Double = 0.0
        Dim tot_pcs As Integer = 0
        Dim tot_qty As Double = 0.0
        Dim remarks As String = ""

        Try
            tdate = Date.Parse(CType(FLX.Item(row_index, invcol.bdate), String))
            invoice_amt = CType(FLX.Item(row_index, invcol.amount), Double)
            tot_pcs = CInt(Val(FLX.Item(row_index, invcol.pcs)))
            tot_qty = Val(FLX.Item(row_index, invcol.qty))
            vhno = CInt(Val(FLX.Item(row_index, invcol.vhno)))
            billnum = CType(FLX.Item(row_index, invcol.bno), String)
            remarks = CType(IIf(IsNothing(FLX.Item(row_index, invcol.remarks)), "", FLX.Item(row_index, invcol.remarks)), String)

            bln_retval = data_saver.SaveGARRETRA(CType(bill_id, Integer), True, menu_type, vhno, _
            billnum, "", bookid, party_id, _
            0, 0, 0, invoice_amt, company_id, tdate, _
            tot_pcs, tot_qty, remarks.Trim.ToUpper, remarks.Trim.ToUpper, user_id, "", "", "0", _
            mysql_conn, True, True, "", 2, "", 0, False)
        Catch ex As Exception
            XtraMessageBox.Show("[SaveInvoiceAccountTransactions]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return bln_retval
    End Function

    ''' <summary>
    ''' Copies the tax ledgers chosen for the row from addless_master into bill_add_less_trans for
    ''' the new bill: one ledger in the IGST case, up to two otherwise. Each line's amount is the
    ''' row amount times the ledger's rate, and outputamount carries the running total. It returns
    ''' True even when no ledger row is found.
    ''' </summary>
    Private Function SaveAddLessBillTransactions(ByVal bill_id As Long, ByVal row_index As Integer) As Boolean
        Dim bln_retval As Boolean = False
        Dim strsql As String = ""
        Dim dtab As New DataTable
        Dim igst_alid As Long = 0
        Dim cgst_alid As Long = 0
        Dim sgst_alid As Long = 0
        Dim fin_traid As Long = 0

        Dim rowcntr As Integer = 0
        Dim onamt As Double = 0.0
        Dim amt As Double = 0.0
        Dim accumamt As Double = 0.0
        Dim dr As DataRow
        Dim Rc As Boolean = False

        Try
            With FLX
                igst_alid = CType(.Item(row_index, invcol.igst_alid), Long)
                cgst_alid = CType(.Item(row_index, invcol.cgst_alid), Long)
                sgst_alid = CType(.Item(row_index, invcol.sgst_alid), Long)

                onamt = CType(FLX.Item(row_index, invcol.amount), Double)
                Rc = Val(FLX.Item(row_index, invcol.igst_alid)) > 0
                accumamt = onamt

                If Rc = True Then
                    strsql = "select * from addless_master where (trnasid=" & igst_alid & ");"
                Else
                    ' With a CGST or SGST id of 0 (no ledger found at load), only the ledgers that
                    ' do exist are written.
                    strsql = "select * from addless_master where (trnasid in (" & cgst_alid & "," & sgst_alid & "));"
                End If
                dtab = comn_func.GetData(strsql, mysql_conn, False)

                strsql = "insert into bill_add_less_trans (trnasid,billtransid,srno,description,postinaccount," & _
                "rateamount,onamount,amount,altransid,actransid,expression,behavior,calwithbill," & _
                "sourcevalue,aloutput,companyid,outputamount) values (@trnasid,@billtransid,@srno,@description," & _
                "@postinaccount,@rateamount,@onamount,@amount,@altransid,@actransid,@expression,@behavior,@calwithbill," & _
                "@sourcevalue,@aloutput,@companyid,@outputamount); commit;"
                Using cmd As New MySqlCommand(strsql, mysql_conn)
                    cmd.CommandTimeout = mysql_conn.ConnectionTimeout

                    For Each dr In dtab.Rows
                        rowcntr += 1
                        ' A new id is drawn before each insert, and the parameters are cleared
                        ' after it, so the same command can be reused for the next ledger.
                        fin_traid = comn_func.GetMaxNo("bill_add_less_trans", "trnasid", mysql_conn, "")
                        cmd.Parameters.AddWithValue("@trnasid", fin_traid)
                        cmd.Parameters.AddWithValue("@billtransid", bill_id)
                        cmd.Parameters.AddWithValue("@srno", rowcntr)
                        cmd.Parameters.AddWithValue("@description", dr.Item("aldescptn"))
                        cmd.Parameters.AddWithValue("@postinaccount", "1")
                        cmd.Parameters.AddWithValue("@rateamount", dr.Item("RateAmount"))
                        cmd.Parameters.AddWithValue("@onamount", onamt)
                        amt = Math.Round(onamt * Val(dr.Item("RateAmount")) / 100, 2)
                        cmd.Parameters.AddWithValue("@amount", amt)
                        cmd.Parameters.AddWithValue("@altransid", dr.Item("trnasid"))
                        cmd.Parameters.AddWithValue("@actransid", dr.Item("actrnasid"))
                        cmd.Parameters.AddWithValue("@expression", dr.Item("alformula"))
                        cmd.Parameters.AddWithValue("@behavior", dr.Item("albehavior"))
                        cmd.Parameters.AddWithValue("@calwithbill", dr.Item("alcalwithbillamt"))
                        cmd.Parameters.AddWithValue("@sourcevalue", dr.Item("alsourceval"))
                        cmd.Parameters.AddWithValue("@aloutput", dr.Item("aloutput"))
                        cmd.Parameters.AddWithValue("@companyid", company_id)
                        ' Running total: with 1000 and two ledgers at 6, the lines get 60 each and
                        ' outputamount 1060 and then 1120. The order of the lines follows the rows
                        ' returned by the query above.
                        accumamt += amt
                        cmd.Parameters.AddWithValue("@outputamount", accumamt)

                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                    Next
                End Using
            End With
            bln_retval = True
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[SaveAddLessBillTransactions]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try
        Return bln_retval
    End Function

    ''' <summary>
    ''' Posts each tax line written by SaveAddLessBillTransactions for this bill, in srno order,
    ''' through the data saver, between the ledger's account and the party. It returns False at the
    ''' first failed posting. If the bill has no tax lines, it returns True.
    ''' </summary>
    Private Function SaveAddLessAccountTransactions(ByVal bill_id As Integer, ByVal row_index As Integer, ByVal partyid As Integer) As Boolean
        Dim bln_retval As Boolean = False
        Dim strsql As String = ""
        Dim dtab As New DataTable
        Dim vhno As Integer = 0
        Dim billnum As String = ""
        Dim tdate As Date
        Dim alactrnas As Long = 0
        Dim amount As Double = 0.0
        Dim altransactionid As Integer = 0
        Dim rateamount As Double = 0.0
        Dim onamount As Double = 0.0
        Dim remarks As String = ""

        Try
            tdate = Date.Parse(CType(FLX.Item(row_index, invcol.bdate), String))
            vhno = CInt(Val(FLX.Item(row_index, invcol.vhno)))
            billnum = CType(FLX.Item(row_index, invcol.bno), String)
            remarks = CType(IIf(IsNothing(FLX.Item(row_index, invcol.remarks)), "", FLX.Item(row_index, invcol.remarks)), String)
            strsql = "select * from bill_add_less_trans where (billtransid=" & bill_id & ") order by srno;"
            dtab = comn_func.GetData(strsql, mysql_conn, False)

            For Each dr As DataRow In dtab.Rows
                alactrnas = CType(dr.Item("actransid"), Long)
                amount = CType(dr.Item("amount"), Double)
                altransactionid = CType(dr.Item("altransid"), Integer)
                rateamount = CType(dr.Item("rateamount"), Double)
                onamount = CType(dr.Item("onamount"), Double)

                bln_retval = data_saver.SaveGARRETRA(bill_id, True, menu_type, vhno, billnum, "", _
                CType(alactrnas, Integer), partyid, _
                altransactionid, rateamount, onamount, amount, company_id, tdate, _
                0, 0, remarks.Trim.ToUpper, remarks.Trim.ToUpper, user_id, "", "", "0", _
                mysql_conn, False, True, "", 2, "", 0, False)
                If bln_retval = False Then Return False

            Next
            bln_retval = True
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[SaveAddLessAccountTransactions]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try
        Return bln_retval
    End Function

    ''' <summary>
    ''' Finds a billmaster row of menu type 200 to 299 with the same order number, party and
    ''' company. If one is found, the first match is marked (upd = '1', rg_paid = the return's
    ''' tax-inclusive total), and that bill's number and id are written into the new bill. Both
    ''' updates go in one statement string. If none is found, nothing changes and True is returned.
    ''' </summary>
    Private Function ChangeSalesInvoiceStatus(ByVal ordernumber As String, ByVal partyid As Integer, ByVal salesreturnid As Integer, ByVal salesreturnamt As Double) As Boolean
        Dim bln_retval As Boolean = False
        Dim dtab As New DataTable
        Dim strsql As String = ""
        Dim sales_invoice_id As Integer = 0
        Dim sales_bill_num As String = ""

        Try
            strsql = "select * from billmaster where (orderno='" & MySqlHelper.EscapeString(If(ordernumber, "")) & "') and (actrnasid=" & partyid & ") and (coid=" & company_id & ") and (menutype between 200 and 299);"
            dtab = comn_func.GetData(strsql, mysql_conn, False)

            If dtab.Rows.Count > 0 Then
                sales_invoice_id = CType(dtab.Rows(0).Item("trnasid"), Integer)
                sales_bill_num = CType(dtab.Rows(0).Item("bill"), String)
                strsql = "update billmaster set upd='1',rg_paid=" & salesreturnamt & " where (trnasid=" & sales_invoice_id & ");"
                strsql &= "update billmaster set rg_billno='" & MySqlHelper.EscapeString(If(sales_bill_num, "")) & "',rgbillids='" & sales_invoice_id & "' where (trnasid=" & salesreturnid & ");"
                bln_retval = comn_func.ExecuteQry(strsql, mysql_conn)
            Else
                bln_retval = True
            End If
        Catch ex As Exception
            bln_retval = False
            XtraMessageBox.Show("[ChangeSalesInvoiceStatus]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try
        Return bln_retval
    End Function

    ''' <summary>
    ''' Returns the itemmaster id of an item whose name matches exactly; if there is none, it
    ''' inserts the item with a new id and returns that id. Stored names are trimmed and
    ''' upper-cased, while the lookup uses the name as given. On failure the message is shown and
    ''' the value reached so far is returned, which is 0 if no id was obtained.
    ''' </summary>
    Private Function AddProduct(ByVal item_name As String, ByVal hsn_code As String, ByVal gst_rate As Double, ByVal sale_rate As Double) As Long
        Dim retval As Long = 0
        Dim strsql As String = ""
        Dim dtab As New DataTable

        Try
            strsql = "select trnasid from itemmaster where (itemname='" & MySqlHelper.EscapeString(If(item_name, "")) & "');"
            dtab = comn_func.GetData(strsql, mysql_conn, False)
            If dtab.Rows.Count > 0 Then
                retval = CType(dtab.Rows(0).Item("trnasid"), Long)
            Else
                retval = comn_func.GetMaxNo("itemmaster", "trnasid", mysql_conn, "")
                strsql = "insert into itemmaster (trnasid,itemname,per,itcode,hsncode,itemvatper,itemsalerate) values (" & _
                "@trnasid,@itemname,@per,@itcode,@hsncode,@itemvatper,@itemsalerate); commit;"
                Using cmd As New MySqlCommand(strsql, mysql_conn)
                    cmd.CommandTimeout = mysql_conn.ConnectionTimeout

                    cmd.Parameters.AddWithValue("@trnasid", retval)
                    cmd.Parameters.AddWithValue("@itemname", item_name.Trim.ToUpper)
                    cmd.Parameters.AddWithValue("@per", "PCS")
                    cmd.Parameters.AddWithValue("@itcode", retval)
                    cmd.Parameters.AddWithValue("@hsncode", hsn_code)
                    cmd.Parameters.AddWithValue("@itemvatper", gst_rate)
                    cmd.Parameters.AddWithValue("@itemsalerate", sale_rate)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[AddProduct]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Returns the accountmaster id of an account whose name matches exactly; if there is none, it
    ''' creates one with a new id. The same id is used for acgrpid and accode, and ac_tr_type is
    ''' SALE. Names are stored trimmed and upper-cased. On failure the message is shown and the
    ''' value reached so far is returned, which is 0 if no id was obtained.
    ''' </summary>
    Private Function AddParty(ByVal party_name As String) As Long
        Dim retval As Long = 0
        Dim strsql As String = ""
        Dim dtab As New DataTable

        Try
            strsql = "select trnasid from accountmaster where (acname='" & MySqlHelper.EscapeString(If(party_name, "")) & "');"
            dtab = comn_func.GetData(strsql, mysql_conn, False)
            If dtab.Rows.Count > 0 Then
                retval = CType(dtab.Rows(0).Item("trnasid"), Long)
            Else
                retval = comn_func.GetMaxNo("accountmaster", "trnasid", mysql_conn, "")
                strsql = "insert into accountmaster (trnasid,acname,acgrpid,accode,ac_tr_type) values (" & _
                "@trnasid,@acname,@acgrpid,@accode,@ac_tr_type); commit;"
                Using cmd As New MySqlCommand(strsql, mysql_conn)
                    cmd.CommandTimeout = mysql_conn.ConnectionTimeout

                    cmd.Parameters.AddWithValue("@trnasid", retval)
                    cmd.Parameters.AddWithValue("@acname", party_name.Trim.ToUpper)
                    cmd.Parameters.AddWithValue("@acgrpid", retval)
                    cmd.Parameters.AddWithValue("@accode", retval)
                    cmd.Parameters.AddWithValue("@ac_tr_type", "SALE")
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[AddParty]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Clicking the mismatch link sorts rows with state_id 0 to the top and places the cursor on
    ''' the first state cell.
    ''' </summary>
    Private Sub HLNK_MISSING_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HLNK_MISSING.Click
        If HLNK_MISSING.Text.Trim.Length > 0 Then
            SortGridData(True)
            FLX.Row = 1
            FLX.Col = invcol.state
            FLX.Select()
        End If
    End Sub

    ''' <summary>
    ''' After a state cell is edited, the text is resolved to a statemaster id. When found, the cell
    ''' turns black and SetStateCells copies the correction to rows still holding the same text as
    ''' this row's original state. When not found, the id is 0 and the cell turns red. The mismatch
    ''' count is refreshed either way.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        Dim state_id As Integer = 0
        With FLX
            If e.Col = invcol.state Then
                state_id = comn_func.GetMasterID("statemaster", "stname", CType(.Item(e.Row, e.Col), String), mysql_conn, False, "")
                If state_id > 0 Then
                    .Item(e.Row, invcol.state_id) = state_id
                    .GetCellRange(e.Row, invcol.state, e.Row, invcol.state).StyleNew.ForeColor = Color.Black
                    Call SetStateCells(e.Row, .GetDataDisplay(e.Row, invcol.old_state))
                Else
                    .Item(e.Row, invcol.state_id) = 0
                    .GetCellRange(e.Row, invcol.state, e.Row, invcol.state).StyleNew.ForeColor = Color.Red

                End If
                SetMismatchCounter()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Counts the rows whose hidden state_id is 0 and shows the count on the link, in singular or
    ''' plural wording. When none remain, the link is cleared and disabled, and Save is enabled and
    ''' focused, which is how correcting the last state makes saving possible.
    ''' </summary>
    Private Sub SetMismatchCounter()
        Dim missingcntr As Integer = 0

        'count the rows whose state is not found in the database
        'and show the count on the link label
        With FLX
            For indx As Integer = 1 To .Rows.Count - 1
                If .Item(indx, invcol.state_id) = 0 Then missingcntr += 1
            Next

            If missingcntr > 0 Then
                If missingcntr = 1 Then
                    HLNK_MISSING.Text = missingcntr.ToString & " State mismatch"
                Else
                    HLNK_MISSING.Text = missingcntr.ToString & " State mismatches"
                End If
                HLNK_MISSING.Enabled = True
            Else
                BTN_SAVE.Enabled = True
                BTN_SAVE.Select()
                HLNK_MISSING.Text = ""
                HLNK_MISSING.Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the edited row's state name and id to every row whose displayed state equals
    ''' oldstatename, ignoring case and surrounding spaces. If any row was changed, the grid is
    ''' sorted by state_id so that rows still unmatched come first, the count is refreshed and focus
    ''' returns to row 1's state cell.
    ''' </summary>
    Private Sub SetStateCells(ByVal flexrow As Integer, ByVal oldstatename As String)
        Dim bln_rslt_index As Boolean = False

        Try
            'concentrate the cursor on the first state cell having state error
            With FLX
                For row_indx As Integer = 1 To .Rows.Count - 1

                    ' The edited row already holds the new name, so the copy reaches only the
                    ' other rows that still show the old spelling.
                    If .GetDataDisplay(row_indx, invcol.state).Trim.ToUpper =
                      oldstatename.Trim.ToUpper Then
                        .Item(row_indx, invcol.state) = .Item(flexrow, invcol.state)
                        .Item(row_indx, invcol.state_id) = .Item(flexrow, invcol.state_id)
                        .GetCellRange(row_indx, invcol.state, row_indx, invcol.state).StyleNew.ForeColor = Color.Black
                        bln_rslt_index = True
                    End If
                Next

                If bln_rslt_index = True Then
                    SortGridData(True)
                    SetMismatchCounter()
                    .Row = 1
                    .Col = invcol.state
                    .Select()
                End If
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[AddParty]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
