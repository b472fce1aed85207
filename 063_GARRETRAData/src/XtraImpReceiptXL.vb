''' <summary>
''' Windows form that imports customer receipts from an .xls workbook. The workbook must contain a
''' sheet named RECEIPT. Each order number on that sheet is matched to its invoice in billmaster and
''' listed in the FLX grid. The form then posts one receipt voucher for the entered cheque amount
''' and marks each checked, matched bill as received. Control runs from XShow and CommonSettings
''' (grid setup), through the CMB_MENU and CMB_PARTY choices (book account, menu_type and party id,
''' kept in control Tags), to the path button and BTN_LOAD (fill the grid) and BTN_SAVE (validate
''' and write). One MySQL connection serves every query, and the voucher reservation held in
''' TXT_START_VHNO.Tag is released by GenerateNewReceiptNo and CloseMe.
''' </summary>
Public Class XtraImpReceiptXL
    Private services As RaldaDor.Services.Fetch
    Private comn_func As GARRETRA.Common.comfunc
    Private data_saver As GARRETRA.Common.DataSaver
    Private company_id As Integer
    Private menu_type As Integer
    Private user_id As Integer
    ''' <summary>
    ''' The single connection opened in the constructor; every query, insert and delete in the form
    ''' runs on it, and CloseMe disposes it.
    ''' </summary>
    Private mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Shade given to every display-only grid column in CommonSettings; FLX_BeforeEdit refuses
    ''' edits in any column whose display back colour equals it.
    ''' </summary>
    Private bck_color As System.Drawing.Color
    ''' <summary>
    ''' Serial of drive C, read once in CommonSettings and passed with every voucher generation and
    ''' reservation release.
    ''' </summary>
    Private drive_serial As String
    Private igst_applicable As Boolean
    Private verification As GARRETRA.Validators.verify
    ''' <summary>
    ''' Grid column indexes, assigned in CommonSettings; vhno is column 2 and orderno column 3, so
    ''' the on-screen order differs from the declaration order.
    ''' </summary>
    Public Structure Reccols
        Dim srno As Integer
        Dim sel As Integer
        Dim orderno As Integer
        Dim bno As Integer
        Dim vhno As Integer
        Dim bdate As Integer
        Dim amount As Integer
        Dim rg As Integer
        Dim remarks As Integer
        Dim billid As Integer
    End Structure
    Private Reccol As Reccols
    ''' <summary>
    ''' True while LoadXLReceipts runs; it blocks a second load and a form close that
    ''' Application.DoEvents could otherwise let through mid-load.
    ''' </summary>
    Private is_loading As Boolean = False
    ''' <summary>
    ''' Opens the connection before any other member runs. On failure the form disposes itself
    ''' through CloseMe, which is why XShow checks IsDisposed first.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New GARRETRA.Common.comfunc
        data_saver = New GARRETRA.Common.DataSaver
        verification = New GARRETRA.Validators.verify
        Try
            mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CloseMe()
        End Try
    End Sub
    Public Sub XShow(ByVal parent As Form, ByVal companyid As Integer, ByVal userid As Integer)
        ' The constructor may already have disposed the form after a failed connection, so there
        ' is nothing to show.
        If Me.IsDisposed Then Exit Sub
        Me.MdiParent = parent
        Me.Text = "Import Receipt from Excel"
        company_id = companyid
        user_id = userid
        ' Reset per showing; only CMB_PARTY_SelectedIndexChanged sets it again.
        igst_applicable = False
        If CommonSettings() Then
            Me.Show()
            ' Runs after Show so that FLX has its laid-out width when the remarks column is sized.
            SetColumnWidth()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the menu and party lists, the column map and the grid layout were all
    ''' set without an exception; XShow closes the form otherwise.
    ''' </summary>
    Private Function CommonSettings() As Boolean
        Dim ic As Boolean = False
        Dim binder As New GARRETRA.Common.ControlBindings
        Try
            PBAR_CTRL.Position = 0
            ' Zero Tags mean nothing is reserved or chosen yet: CloseMe then releases reservation
            ' 0, and ValidateData rejects a party Tag of 0.
            TXT_START_VHNO.Tag = 0
            CMB_PARTY.Tag = 0
            ' Load stays off until OpenXL accepts a file, and Save stays off until a load
            ' succeeds.
            BTN_LOAD.Enabled = False
            BTN_SAVE.Enabled = False
            drive_serial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
            binder.SetMenuComboList(CMB_MENU, "Receipts", mysql_conn)
            binder.SetAccountComboBox(CMB_PARTY, GARRETRA.Common.Enumerations.ACCOUNTTYPES.Customer, DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor, mysql_conn)
            With Reccol
                .srno = 0
                .sel = 1
                .vhno = 2
                .orderno = 3
                .bno = 4
                .bdate = 5
                .amount = 6
                .rg = 7
                .remarks = 8
                .billid = 9
            End With
            ' bck_color is read after this call to shade the read-only columns below.
            services.SetFlexGridAppearance(Me, bck_color)
            With FLX
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                ' Ten columns, matching indexes 0 to 9 in Reccol. Column 0 is the fixed SRNO
                ' column and row 0 is the caption row.
                .Cols.Count = 10
                .Cols.Fixed = 1
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols(Reccol.srno).Caption = "SRNO"
                .Cols(Reccol.srno).Width = 50
                .Cols(Reccol.sel).Caption = "SEL"
                .Cols(Reccol.sel).Width = 50
                .Cols(Reccol.sel).DataType = GetType(Boolean)
                .Cols(Reccol.sel).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Cols(Reccol.sel).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Cols(Reccol.orderno).Caption = "ORDER"
                .Cols(Reccol.orderno).Width = 150
                .Cols(Reccol.orderno).StyleNew.BackColor = bck_color
                .Cols(Reccol.orderno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(Reccol.bno).Caption = "INV.NO"
                .Cols(Reccol.bno).Width = 110
                .Cols(Reccol.bno).StyleNew.BackColor = bck_color
                .Cols(Reccol.bno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(Reccol.vhno).Caption = "VHNO"
                .Cols(Reccol.vhno).Width = 80
                .Cols(Reccol.vhno).StyleNew.BackColor = bck_color
                .Cols(Reccol.vhno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(Reccol.bdate).Caption = "INV.DATE"
                .Cols(Reccol.bdate).Width = 85
                .Cols(Reccol.bdate).StyleNew.BackColor = bck_color
                .Cols(Reccol.amount).Caption = "AMOUNT"
                .Cols(Reccol.amount).Width = 90
                .Cols(Reccol.amount).StyleNew.BackColor = bck_color
                .Cols(Reccol.amount).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(Reccol.amount).StyleNew.Format = "0.00"
                .Cols(Reccol.rg).Caption = "RG"
                .Cols(Reccol.rg).Width = 90
                .Cols(Reccol.rg).StyleNew.BackColor = bck_color
                .Cols(Reccol.rg).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(Reccol.rg).StyleNew.Format = "0.00"
                .Cols(Reccol.remarks).Caption = "REMARKS"
                .Cols(Reccol.remarks).Width = 70
                .Cols(Reccol.remarks).StyleNew.BackColor = bck_color
                .Cols(Reccol.remarks).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' The hidden billid column carries billmaster.trnasid from GetInvoiceData to
                ' UpdateBillUpd.
                .Cols(Reccol.billid).Visible = False
            End With
            ic = True
        Catch ex As Exception
            ic = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[CommonSettings]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            binder = Nothing
        End Try
        Return ic
    End Function
    ''' <summary>
    ''' Gives the remarks column whatever width the other visible columns leave, minus 20. Example:
    ''' 50+50+80+150+110+85+90+90 = 705 for the visible non-remarks columns (billid is hidden), so a
    ''' 900-wide grid gets remarks 900-705-20 = 175.
    ''' </summary>
    Private Sub SetColumnWidth()
        Dim totlen As Integer = 0
        With FLX
            For col As Integer = 0 To .Cols.Count - 1
                If .Cols(col).Visible Then
                    If col <> Reccol.remarks Then totlen += .Cols(col).Width
                End If
            Next
            .Cols(Reccol.remarks).Width = .Width - totlen - 20
        End With
    End Sub
    ''' <summary>
    ''' Looks up the chosen receipt menu by its description, restricted to menu types 401 to 499.
    ''' Only the first matching row is used. The menu supplies the book account shown in TXT_BOOKAC
    ''' (id in its Tag) and menu_type. A starting voucher number is then reserved for display.
    ''' </summary>
    Private Sub SetBookAccount()
        Dim menu_text As String = CMB_MENU.Text
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim voucher_no As Integer = 0
        Dim tmplid As String = ""
        Try
            ' The left join keeps a menu without a linked account; it yields book_id 0, which
            ' ValidateData later rejects as an invalid book account.
            sql = "select " _
                  & "ifnull(book.acname, space(1)) as book_ac," _
                  & "ifnull(book.trnasid, 0) as book_id," _
                  & "menumaster.menutype as menu_type, " _
                  & "menumaster.templateid as ept_id " _
                  & "from menumaster " _
                  & "left join accountmaster book on (book.trnasid=menumaster.actrnasid) " _
                  & "where (menumaster.menudesc =@menudesc) and (menumaster.menutype between 401 and 499);"
            Using menu_cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, mysql_conn)
                menu_cmd.Parameters.AddWithValue("@menudesc", menu_text)
                Using menu_adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(menu_cmd)
                    menu_adapter.Fill(dt)
                End Using
            End Using
            If dt.Rows.Count > 0 Then
                TXT_BOOKAC.Text = dt.Rows(0)("book_ac")
                TXT_BOOKAC.Tag = dt.Rows(0)("book_id")
                menu_type = dt.Rows(0)("menu_type")
                GenerateNewReceiptNo(voucher_no)
                TXT_START_VHNO.Text = voucher_no
            Else
                ' No matching menu clears the book account and menu_type, so ValidateData stops
                ' any save until a valid menu is chosen.
                TXT_BOOKAC.Text = ""
                TXT_BOOKAC.Tag = 0
                menu_type = 0
                DevExpress.XtraEditors.XtraMessageBox.Show("Book account details are not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CommonSettings]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Releases the reservation held in TXT_START_VHNO.Tag, then reserves a new number. The result
    ''' is split on semicolons: part 0 is the voucher number handed back, and part 2 is the
    ''' reservation id kept in the Tag for the next release. Because of this order, the form holds
    ''' at most one reservation at a time.
    ''' </summary>
    Private Sub GenerateNewReceiptNo(ByRef voucher_no As Integer)
        Dim tmp() As String
        Try
            services.ReleaseVoucherReservation(TXT_START_VHNO.Tag, drive_serial, mysql_conn)
            tmp = services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Sales, drive_serial, menu_type, company_id, mysql_conn, 0).Split(";"c)
            voucher_no = tmp(0)
            TXT_START_VHNO.Tag = Integer.Parse(tmp(2))
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateNewReceiptNo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            tmp = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Shared shutdown path, used by the constructor, XShow, FormClosing and a successful save. It
    ''' releases the held voucher reservation, drops the helpers and disposes the form.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services.ReleaseVoucherReservation(TXT_START_VHNO.Tag, drive_serial, mysql_conn)
            services = Nothing
            comn_func = Nothing
            data_saver = Nothing
            verification = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysql_conn) Then
                If Not mysql_conn.State = ConnectionState.Closed Then mysql_conn.Dispose()
            End If
        End Try
    End Sub
    Private Sub XtraImpSalesXL_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The form stays open until a running load has finished.
        If is_loading Then
            e.Cancel = True
            Exit Sub
        End If
        CloseMe()
    End Sub
    Private Sub CMB_MENU_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_MENU.SelectedIndexChanged
        SetBookAccount()
    End Sub
    Private Sub TXT_XL_PATH_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TXT_XL_PATH.ButtonClick
        BTN_LOAD.Enabled = OpenXL()
    End Sub
    ''' <summary>
    ''' Lets the user pick one .xls file. The file is accepted only when it loads and has a RECEIPT
    ''' sheet. The workbook is opened just for this check and disposed. LoadXLReceipts reopens it
    ''' from the path stored in TXT_XL_PATH.Text.
    ''' </summary>
    Private Function OpenXL() As Boolean
        Dim ic As Boolean = False
        Dim xlfile As String = ""
        Dim xlbook As New C1.C1Excel.C1XLBook
        Try
            Using flexfile As New OpenFileDialog
                flexfile.Filter = "Excel 97-2003 Workbook (*.xls)|*.xls"
                flexfile.RestoreDirectory = True
                flexfile.Multiselect = False
                If flexfile.ShowDialog = DialogResult.OK Then
                    xlfile = flexfile.FileName
                End If
            End Using
            ' A cancelled dialog leaves xlfile empty, so the result is False, BTN_LOAD is disabled
            ' and the old path text stays.
            If xlfile.Trim.Length > 0 Then
                xlbook.Load(xlfile)
                If Not xlbook.Sheets.Contains("RECEIPT") Then
                    TXT_XL_PATH.Text = ""
                    DevExpress.XtraEditors.XtraMessageBox.Show("This is not a valid excel file template to import receipts.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    TXT_XL_PATH.Text = xlfile
                    ic = True
                End If
            End If
        Catch ex As Exception
            ic = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[OpenXL]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(xlbook) Then xlbook.Dispose()
        End Try
        Return ic
    End Function
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills the grid from the RECEIPT sheet. Row 0 is the header; column 0 holds the order number,
    ''' column 1 the amount and column 2 the remarks. Each order is looked up through
    ''' GetInvoiceData. A matched invoice (billid above 0) is pre-checked, and a row whose rg_paid
    ''' is above 0 is shown in red.
    ''' </summary>
    Private Function LoadXLReceipts() As Boolean
        Dim ic As Boolean = False
        Dim xlfile As String = TXT_XL_PATH.Text
        Dim xlbook As New C1.C1Excel.C1XLBook
        Dim xlsheet As C1.C1Excel.XLSheet
        Dim invno As String = ""
        Dim invdate As String = ""
        Dim billid As Integer = 0
        Dim rgpaid As Double = 0
        Try
            PBAR_CTRL.Position = 0
            If IO.File.Exists(xlfile) Then
                xlbook.Load(xlfile)
                xlsheet = xlbook.Sheets("RECEIPT")
                With FLX
                    ' Cutting to the caption row first clears every row of a previous load before
                    ' the grid is resized to the sheet's row count.
                    .Rows.Count = 1
                    .BeginUpdate()
                    ' Grid rows map one to one onto sheet rows, so sheet row n lands in grid row
                    ' n, and rows with an empty order cell stay blank.
                    .Rows.Count = xlsheet.Rows.Count
                    PBAR_CTRL.Properties.Maximum = xlsheet.Rows.Count
                    For rowindex As Integer = 1 To xlsheet.Rows.Count - 1
                        If Not IsNothing(xlsheet(rowindex, 0).Value) Then
                            .Item(rowindex, Reccol.srno) = rowindex
                            ' VHNO starts at 0 for every row; nothing in the import writes a
                            ' voucher number per row.
                            .Item(rowindex, Reccol.vhno) = 0
                            .Item(rowindex, Reccol.orderno) = xlsheet(rowindex, 0).Value
                            GetInvoiceData(xlsheet(rowindex, 0).Value, invno, invdate, billid, rgpaid)
                            .Item(rowindex, Reccol.bno) = invno
                            .Item(rowindex, Reccol.bdate) = invdate
                            .Item(rowindex, Reccol.billid) = billid
                            .Item(rowindex, Reccol.rg) = rgpaid
                            If billid > 0 Then
                                .SetCellCheck(rowindex, Reccol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            Else
                                .SetCellCheck(rowindex, Reccol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            End If
                            .Item(rowindex, Reccol.amount) = xlsheet(rowindex, 1).Value
                            .Item(rowindex, Reccol.remarks) = xlsheet(rowindex, 2).Value
                            If rgpaid > 0 Then
                                .GetCellRange(rowindex, Reccol.srno, rowindex, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                            Else
                                .GetCellRange(rowindex, Reccol.srno, rowindex, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                            End If
                        End If
                        PBAR_CTRL.PerformStep()
                        ' Keeps the progress bar painting during long loads; is_loading is what
                        ' stops this from letting a close or a second load run.
                        Application.DoEvents()
                        ' Set on every pass, so the result is True whenever the sheet has at least
                        ' one row below the header, even if all order cells are empty.
                        ic = True
                    Next
                    If ic Then
                        FLX.Row = 1
                        FLX.Select()
                    End If
                End With
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Excel file not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            ic = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadXLReceipts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' EndUpdate runs even after an exception so the grid resumes painting.
            FLX.EndUpdate()
            PBAR_CTRL.Position = 0
            xlsheet = Nothing
            If Not IsNothing(xlbook) Then xlbook.Dispose()
        End Try
        Return ic
    End Function
    ''' <summary>
    ''' Returns, through its ByRef arguments, the invoice number, date (as dd/MM/yyyy), billmaster
    ''' id and rg_paid for the first bill in this company with the given order number. All four
    ''' outputs are reset first, so a blank or unmatched order yields "", "", 0 and 0 instead of the
    ''' previous row's values.
    ''' </summary>
    Private Sub GetInvoiceData(ByVal orderno As String, ByRef invno As String, ByRef invdate As String, ByRef invid As Integer, ByRef rgpaid As Double)
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            invno = ""
            invdate = ""
            invid = 0
            rgpaid = 0
            If orderno.Trim.Length > 0 Then
                sql = "select bill,billdate,trnasid,rg_paid from billmaster where (orderno=@orderno) and (coid=@coid);"
                Using invoice_cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, mysql_conn)
                    invoice_cmd.Parameters.AddWithValue("@orderno", orderno)
                    invoice_cmd.Parameters.AddWithValue("@coid", company_id)
                    Using invoice_adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(invoice_cmd)
                        invoice_adapter.Fill(dt)
                    End Using
                End Using
                If dt.Rows.Count > 0 Then
                    invno = dt.Rows(0)("bill")
                    ' Example: a billdate of 2023-04-05 is shown as 05/04/2023.
                    invdate = Date.Parse(dt.Rows(0)("billdate")).ToString("dd/MM/yyyy")
                    invid = dt.Rows(0)("trnasid")
                    rgpaid = dt.Rows(0)("rg_paid")
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadXLReceipts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    Private Sub FLX_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        ' Cancels edits in any shaded column, and on any row whose SRNO is zero or below.
        If FLX.Cols(e.Col).StyleDisplay.BackColor = bck_color Or FLX(FLX.Row, Reccol.srno) <= 0 Then e.Cancel = True
    End Sub
    Private Sub CMB_PARTY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_PARTY.SelectedIndexChanged
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim party_state_id As Integer = 0
        Try
            ' Matches the combo's display text, which is the account name followed by the code in
            ' brackets, such as "ABC TRADERS [C001]".
            sql = "select accountmaster.trnasid from accountmaster " _
                & "where (concat(accountmaster.acname, ' [',accountmaster.accode, ']')=@party);"
            Using party_cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, mysql_conn)
                party_cmd.Parameters.AddWithValue("@party", CMB_PARTY.Text)
                Using party_adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(party_cmd)
                    party_adapter.Fill(dt)
                End Using
            End Using
            If dt.Rows.Count > 0 Then
                ' The party id lives in the combo's Tag; when no account matches, the Tag keeps
                ' its previous value.
                CMB_PARTY.Tag = dt.Rows(0)("trnasid")
                ' The result from comn_func.IsPartyOutsideState is stored in igst_applicable.
                igst_applicable = comn_func.IsPartyOutsideState(company_id, CMB_PARTY.Tag, mysql_conn)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Party account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Select Party]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        ' Guards against re-entry, because Application.DoEvents inside the load can process
        ' another click or F5.
        If is_loading Then Exit Sub
        is_loading = True
        Try
            ' Save is enabled only by a load that returned True, and disabled again by a failed
            ' one.
            BTN_SAVE.Enabled = LoadXLReceipts()
        Finally
            is_loading = False
        End Try
    End Sub
    Private Sub XtraImpSalesXL_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only with no other modifier held: F9 closes, F5 loads and Ctrl+S
        ' saves.
        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.F5 Then BTN_LOAD.PerformClick()
        If Not e.Alt And e.Control And Not e.Shift And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
    End Sub
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If ValidateData() Then
            ' The default button is No, so pressing Enter does not start the import.
            If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to import?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                If SaveData() Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Receipt vouchers successfully generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' After a successful save the form disposes itself, releasing its voucher
                    ' reservation.
                    CloseMe()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks run in order, and the first failure focuses the relevant control and returns False.
    ''' The order is: the transaction date for this company and menu_type, then the book account and
    ''' party Tags, a cheque amount above 0, an open company, and at least one checked grid row.
    ''' Exceptions also yield False.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim ic As Boolean = False
        Try
            If Not verification.ValidateTrasactionDate(TXT_DATE.Text, company_id, mysql_conn, menu_type) Then
                TXT_DATE.Select()
                Exit Function
            End If
            If TXT_BOOKAC.Tag <= 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid book account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                CMB_MENU.Select()
                Exit Function
            End If
            If CMB_PARTY.Tag <= 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid party/customer account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                CMB_PARTY.Select()
                Exit Function
            End If
            If TXT_AMOUNT.EditValue <= 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid cheque amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                TXT_AMOUNT.Select()
                Exit Function
            End If
            If verification.IsCompanyClosed(company_id, mysql_conn) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("This company's account already finalized.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Function
            End If
            If Not IsAnyRowselected() Then
                FLX.Select()
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no receipt data selected to import.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Function
            End If
            ic = True
        Catch ex As Exception
            ic = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return ic
    End Function
    ''' <summary>
    ''' Posts a single receipt for the whole cheque amount in TXT_AMOUNT against the chosen party.
    ''' The master row, its one transaction line and the account postings are written in that order.
    ''' If the master insert succeeds but a later step fails, the master and its line are deleted.
    ''' Only after all three succeed is each checked grid row with an amount above 0 and a billid
    ''' applied to its bill. Input controls are disabled for the run and always re-enabled at the
    ''' end.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim ic As Boolean = False
        Dim recdtrn_id As Long = 0
        Dim book_id As Integer = 0
        Dim party_id As Integer = 0
        Dim remarks As String = ""
        Dim i_bno As String = ""
        Dim i_transid As String = ""
        Dim i_chqdt As String = ""
        Dim i_chqno As String = ""
        Dim trn_amount As Double = 0
        Dim vhno As Integer = 0
        Dim i_billid As Integer = 0
        Dim i_rcdamount As Double = 0
        With FLX
            Me.BTN_SAVE.Enabled = False
            Me.BTN_LOAD.Enabled = False
            Me.CMB_MENU.Enabled = False
            Me.CMB_PARTY.Enabled = False
            Me.TXT_XL_PATH.Enabled = False
            Application.DoEvents()
            PBAR_CTRL.Position = 0
            ' One progress step per data row in the bill-update loop below.
            PBAR_CTRL.Properties.Maximum = .Rows.Count - 1
            book_id = TXT_BOOKAC.Tag
            party_id = CMB_PARTY.Tag
            i_bno = ""
            i_transid = ""
            remarks = "Online Receipt"
            ' TXT_DATE is reparsed into yyyy/MM/dd, and that string is used both as the voucher
            ' date and as the cheque date.
            i_chqdt = Date.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd")
            trn_amount = TXT_AMOUNT.EditValue
            i_chqno = TXT_CHQNO.Text
            ' Returns 0 when no voucher number could be reserved or the insert failed; the later
            ' steps are then skipped and the result stays False.
            recdtrn_id = SaveReceiptMaster(book_id, party_id, remarks, i_transid, i_chqdt, i_chqno, trn_amount)
            If recdtrn_id > 0 Then
                ' Read only after SaveReceiptMaster, which writes the newly reserved voucher
                ' number into TXT_NEW_VHNO.
                vhno = TXT_NEW_VHNO.Text
                If SaveReceiptTransactions(recdtrn_id, i_chqdt, remarks, i_chqno, trn_amount) Then
                    If SaveReceiptAccountTransactions(recdtrn_id, book_id, party_id, vhno, i_chqdt, remarks, i_chqno, trn_amount) Then ic = True
                End If
                ' Rolls back the master and its line if either the line insert or the account
                ' posting failed.
                If Not ic Then DeleteReceiptMaster(recdtrn_id)
            End If
            If ic Then
                For i As Integer = 1 To .Rows.Count - 1
                    ' Val reads the leading number of the formatted display text, so "1250.00"
                    ' gives 1250. Rows showing 0.00 or a blank amount are skipped even when
                    ' checked.
                    If Val(.GetDataDisplay(i, Reccol.amount)) > 0 And .GetCellCheck(i, Reccol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        i_billid = .Item(i, Reccol.billid)
                        If i_billid > 0 Then
                            i_rcdamount = .Item(i, Reccol.amount)
                            ' A failed bill update makes the result False but leaves the saved
                            ' receipt and the other bills' updates in place; the form then stays
                            ' open.
                            If Not UpdateBillUpd(i_billid, i_chqdt, i_chqno, i_rcdamount) Then ic = False
                        End If
                    End If
                    PBAR_CTRL.PerformStep()
                    Application.DoEvents()
                Next
            End If
            PBAR_CTRL.Position = 0
            Me.BTN_SAVE.Enabled = True
            Me.BTN_LOAD.Enabled = True
            Me.CMB_MENU.Enabled = True
            Me.CMB_PARTY.Enabled = True
            Me.TXT_XL_PATH.Enabled = True
            Application.DoEvents()
        End With
        Return ic
    End Function
    ''' <summary>
    ''' Reserves a fresh voucher number (releasing the one shown at start), shows it in TXT_NEW_VHNO
    ''' and inserts the recdtrn master row. Returns the new trnasid, or 0 when no number was
    ''' obtained or the insert failed.
    ''' </summary>
    Private Function SaveReceiptMaster(ByVal bookid As Integer, ByVal partyid As Integer, ByVal remarks As String, ByVal invno As String, ByVal vhdate As String, ByVal cheqno As String, ByVal amount As Double) As Long
        Dim dbid As Long = 0
        Dim sql As String = ""
        Dim vhno As Integer = 0
        Try
            GenerateNewReceiptNo(vhno)
            If vhno <= 0 Then Return 0
            TXT_NEW_VHNO.Text = vhno
            sql = "insert into recdtrn " _
                & "(trnasid,voucherno,slipno,mnutype,mnuactransid,actransid,companyid,transdate,userid,createdon,amount,remarks,row_id,slip,bno,chq_no,chq_dt) " _
                & "values (@trnasid,@voucherno,@slipno,@mnutype,@mnuactransid,@actransid,@companyid,@transdate,@userid,@createdon,@amount,@remarks,@row_id,@slip,@bno,@chq_no,@chq_dt); commit;"
            ' The new key comes from comn_func.GetMaxNo and is both the inserted trnasid and the
            ' value returned to SaveData.
            dbid = comn_func.GetMaxNo("recdtrn", "trnasid", mysql_conn, "")
            Using recdmaster As New MySql.Data.MySqlClient.MySqlCommand(sql, mysql_conn)
                recdmaster.CommandTimeout = mysql_conn.ConnectionTimeout
                recdmaster.Parameters.AddWithValue("@trnasid", dbid)
                ' The voucher number fills voucherno, slipno and slip alike, and vhdate fills both
                ' transdate and chq_dt.
                recdmaster.Parameters.AddWithValue("@voucherno", vhno)
                recdmaster.Parameters.AddWithValue("@slipno", vhno)
                recdmaster.Parameters.AddWithValue("@mnutype", menu_type)
                recdmaster.Parameters.AddWithValue("@mnuactransid", bookid)
                recdmaster.Parameters.AddWithValue("@actransid", partyid)
                recdmaster.Parameters.AddWithValue("@companyid", company_id)
                recdmaster.Parameters.AddWithValue("@transdate", vhdate)
                recdmaster.Parameters.AddWithValue("@userid", user_id)
                recdmaster.Parameters.AddWithValue("@createdon", Now.Date.ToString("yyyy/MM/dd"))
                recdmaster.Parameters.AddWithValue("@amount", amount)
                recdmaster.Parameters.AddWithValue("@remarks", remarks)
                recdmaster.Parameters.AddWithValue("@row_id", 1)
                recdmaster.Parameters.AddWithValue("@slip", vhno)
                recdmaster.Parameters.AddWithValue("@bno", invno)
                recdmaster.Parameters.AddWithValue("@chq_no", cheqno)
                recdmaster.Parameters.AddWithValue("@chq_dt", vhdate)
                recdmaster.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            dbid = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveReceiptMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return dbid
    End Function
    ''' <summary>
    ''' Inserts the single line (srno 1, type "DR") of the receipt, carrying the full amount as
    ''' cramount. bill_id here receives the recdtrn master id, stored as slipid, which
    ''' DeleteReceiptMaster deletes by.
    ''' </summary>
    Private Function SaveReceiptTransactions(ByVal bill_id As Long, ByVal receiptdate As String, ByVal remarks As String, ByVal chequeno As String, ByVal amount As Double) As Boolean
        Dim ic As Boolean = False
        Dim sql As String = ""
        Dim dbid As String = ""
        Try
            ' The line key is the master id padded to 12 digits, a dot, then the line number
            ' padded to 3; master id 57 gives "000000000057.001".
            dbid = Format(bill_id, Space(12).Replace(" ", "0")) & "." & Format(1, Space(3).Replace(" ", "0"))
            sql = "insert into recdtrn_trans " _
                    & "(trnasid,slipid,srno,billorchqdate,billorcheqno,typeitem,remarks,cramount) " _
                    & "values (@trnasid,@slipid,@srno,@billorchqdate,@billorcheqno,@typeitem,@remarks,@cramount); commit; "
            Using recdtrans As New MySql.Data.MySqlClient.MySqlCommand(sql, mysql_conn)
                recdtrans.CommandTimeout = mysql_conn.ConnectionTimeout
                recdtrans.Parameters.AddWithValue("@trnasid", dbid)
                recdtrans.Parameters.AddWithValue("@slipid", bill_id)
                recdtrans.Parameters.AddWithValue("@srno", 1)
                recdtrans.Parameters.AddWithValue("@billorchqdate", receiptdate)
                recdtrans.Parameters.AddWithValue("@billorcheqno", chequeno)
                recdtrans.Parameters.AddWithValue("@typeitem", "DR")
                recdtrans.Parameters.AddWithValue("@remarks", remarks)
                recdtrans.Parameters.AddWithValue("@cramount", amount)
                recdtrans.ExecuteNonQuery()
            End Using
            ic = True
        Catch ex As Exception
            ic = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveReceiptTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return ic
    End Function
    ''' <summary>
    ''' Hands the book account, party, voucher number, cheque number and amount to
    ''' data_saver.SaveGARRETRA, which does the account posting for the receipt; bill_id receives
    ''' the recdtrn master id.
    ''' </summary>
    Private Function SaveReceiptAccountTransactions(ByVal bill_id As Long, ByVal bookid As Integer, ByVal partyid As Integer, ByVal vhno As Integer, ByVal receiptdate As String, ByVal remarks As String, ByVal chequeno As String, ByVal amount As Double) As Boolean
        Dim ic As Boolean = False
        Try
            ' The return value of SaveGARRETRA decides whether any bills are updated. An exception
            ' is reported and leaves the result False.
            ic = data_saver.SaveGARRETRA(bill_id, True, menu_type, vhno, "", chequeno,
                                    bookid, partyid, 0, 0, 0, amount,
                                    company_id, receiptdate, 0, 0, remarks, remarks _
                                    , user_id, "", vhno, "1", mysql_conn, True _
                                    , True, "", 2, "", 0, False)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveReceiptAccountTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return ic
    End Function
    ''' <summary>
    ''' Marks one billmaster row, by its trnasid, as received: it sets the receipt date, the cheque
    ''' number, the amount from the grid row and upd = "1". Returns False only when the command
    ''' throws.
    ''' </summary>
    Private Function UpdateBillUpd(ByVal billid As Integer, ByVal receiptdate As String, ByVal cheqno As String, ByVal amount As Double) As Boolean
        Dim ic As Boolean = False
        Dim sql As String = ""
        Try
            sql = "update billmaster set recd_dt=@recd_dt,recd_chq=@recd_chq,recpayamount=@recpayamount,upd=@upd where (trnasid=@trnasid); commit;"
            Using bill_upd As New MySql.Data.MySqlClient.MySqlCommand(sql, mysql_conn)
                bill_upd.CommandTimeout = mysql_conn.ConnectionTimeout
                bill_upd.Parameters.AddWithValue("@trnasid", billid)
                bill_upd.Parameters.AddWithValue("@recd_dt", receiptdate)
                bill_upd.Parameters.AddWithValue("@recd_chq", cheqno)
                bill_upd.Parameters.AddWithValue("@recpayamount", amount)
                bill_upd.Parameters.AddWithValue("@upd", "1")
                bill_upd.ExecuteNonQuery()
            End Using
            ic = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateBillUpd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return ic
    End Function
    ''' <summary>
    ''' Removes the receipt's lines (by slipid) before its master row (by trnasid) in one command,
    ''' using the same id for both. A failure is only reported.
    ''' </summary>
    Private Sub DeleteReceiptMaster(ByVal recdtrn_id As Long)
        Try
            Using recd_del As New MySql.Data.MySqlClient.MySqlCommand("delete from recdtrn_trans where (slipid=@trnasid); delete from recdtrn where (trnasid=@trnasid); commit;", mysql_conn)
                recd_del.CommandTimeout = mysql_conn.ConnectionTimeout
                recd_del.Parameters.AddWithValue("@trnasid", recdtrn_id)
                recd_del.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteReceiptMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Scans the data rows from row 1, skipping the caption row, and stops at the first checked SEL
    ''' box. An empty grid gives False.
    ''' </summary>
    Private Function IsAnyRowselected() As Boolean
        Dim ic As Boolean = False
        Try
            With FLX
                For row As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(row, Reccol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        ic = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            ic = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAnyRowselected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return ic
    End Function
End Class
