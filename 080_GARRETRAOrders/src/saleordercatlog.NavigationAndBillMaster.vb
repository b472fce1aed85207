' Code for a sale order entry form: it sets up the date range and grids, lists companies, shows
' the account panel and the pending-order list, moves between saved orders by voucher number,
' resets the form for a new order, prints, and writes the order head and its add/less rows through
' stored procedures. Every query runs on the shared open MySQL connection conn and is scoped by
' _CompanyID and _mnuType. The id of the loaded bill lives in txt_Bill.Tag (0 for a new one), and
' Me.Tag is the key under which voucher and edit reservations are released, both on a move between
' bills and when the form closes. Totals are read from flx_Entry through FindColumn, and the
' update procedures take the bill id as their argument.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

' Members this form's pieces call but none of them declares. Most are the sibling entry form's
' (SaleDesgnIxvezoBasicFrm of 048, which this order screen was made from; the close handler as
' the sale challan of 047 has it); the order list, account panel and carton reset are written
' for this screen's own controls.
Partial Public Class saleordercatlog

    ''' <summary>Runs the grid set-up steps in order; True only when every step succeeds.</summary>
    Private Function InitializeObjects() As Boolean
        ' The calendar is bounded by the company's period start and end, so dates outside the
        ' accounting period cannot be picked; the date box starts at today in dd/MM/yyyy form.
        Dim verify As New GARRETRA.Validators.verify
        MCalendar.MinDate = verify.GetCompanyPediodStart(_CompanyID, conn, _mnuType, "")
        MCalendar.MaxDate = verify.GetCompanyPediodEnd(_CompanyID, conn, 0, "")
        txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
        ' AndAlso stops at the first step that returns False, so a failing grid set-up skips the
        ' entry pad and alignment steps entirely.
        Return InitilizeGrd() AndAlso SetEntryPad(_EPTemplateID) AndAlso AlignCtrls()
    End Function

    ''' <summary>The companies the user may enter in, the current one chosen; its id is kept in Tag.</summary>
    Private Sub GetCompanies()
        Try
            With cmb_co
                ' BeginUpdate and EndUpdate hold the list's redraw until every company has been
                ' added, instead of repainting once per item.
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In _ComnFunc.GetCompaniesBasedOnUser(_UserID, conn).Rows
                    ' The item shows CoName and carries the company's TrnasID, so a selection can
                    ' be traced back to its company id.
                    .Items.Add(New ItemData2(CStr(dr.Item("CoName")), CInt(dr.Item("TrnasID"))))
                Next
                .EndUpdate()
                ' FindStringExact gives -1 when the current company's name is not among the user's
                ' companies, which leaves the box with no selection; Tag still holds the current
                ' id either way.
                .SelectedIndex = .FindStringExact(Services.GetCompanyName(_CompanyID, conn, ""))
                .Tag = _CompanyID
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanies")
        End Try
    End Sub

    ''' <summary>The account panel under the focused account box: shown with the account's details, or hidden.</summary>
    Private Sub ShowAccountInf(ByVal mshow As Boolean, ByVal acid As Integer)
        Try
            ' A zero account id or a hide request both just hide the panel, so callers can pass
            ' the focused box's Tag unchanged even when no account is chosen.
            If acid = 0 OrElse Not mshow Then
                pnl_acinfo.Visible = False
                Exit Sub
            End If
            ' Each returned row overwrites the labels, so with several rows the last one wins;
            ' with no rows the labels keep whatever they showed before while the panel is still
            ' made visible.
            For Each row As DataRow In Services.GetAccountMasterShower(acid, conn).Rows
                lbl_party.Text = "" & row("ACNAME")
                ' ADDRESS is tested for DBNull explicitly; the other fields rely on "" & value,
                ' which turns a DBNull into an empty string.
                LBL_ADDRESS.Text = IIf(IsDBNull(row("ADDRESS")), "", row("ADDRESS"))
                LBL_CODE.Text = "" & row("CODE")
                lbl_pan.Text = "" & row("PAN")
                lbl_tin.Text = "" & row("AcExiseNO")
                LBL_BROKER.Text = "" & row("BROKER")
                lbl_trans.Text = "" & row("TRANS")
                lbl_phone.Text = "" & row("PHONE")
            Next
            If Not IsNothing(ActiveControl) Then
                ' The panel sits just under the focused control: for a control at Left 100, Top 40
                ' and Height 20 it goes to Left 102, Top 65.
                pnl_acinfo.Left = ActiveControl.Left + 2
                pnl_acinfo.Top = ActiveControl.Top + ActiveControl.Height + 5
            End If
            pnl_acinfo.Visible = True
            pnl_acinfo.BringToFront()
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountInf")
        End Try
    End Sub

    ''' <summary>Shortcut help of the entry and add/less grids.</summary>
    Private Sub SetHelpOnCtrls()
        ' These strings are what the help provider shows for each grid; they describe the key
        ' handling and do not set it up, so they must be changed together with the grids' key
        ' handlers.
        hlpProvdr.SetHelpString(Me.flx_Entry, "Shortcut Keys:" & vbNewLine &
                                "Insert       : Appends a new Row." & vbNewLine &
                                "Shift+Insert : Inserts a new Row at the selected row Position." & vbNewLine &
                                "Delete       : Clears the current/selected Cell Data." & vbNewLine &
                                "Shift+Delete : Removes the selected row(s)." & vbNewLine &
                                "Ctrl+T       : Copies selected Row." & vbNewLine &
                                "Ctrl+P       : Pastes copied Row." & vbNewLine &
                                "F5           : Refreshes Item/Quality List.")
        hlpProvdr.SetHelpString(Me.flx_AddLess, "Shortcut Keys:" & vbNewLine &
                                "Insert       : Appends a new Row." & vbNewLine &
                                "Shift+Insert : Inserts a new Row at the selected row Position." & vbNewLine &
                                "Delete       : Clears the current/selected Cell Data." & vbNewLine &
                                "Shift+Delete : Removes the selected row(s)." & vbNewLine &
                                "F5           : Refreshes Add/Less Description List.")
    End Sub

    ''' <summary>
    ''' The pending orders of the reference account (not yet cleared) in the order list, the bill
    ''' being edited included; the item grid is emptied.
    ''' </summary>
    Private Sub GetPendingOrders()
        ' Passing the loaded bill's id (Val of txt_Bill.Tag, 0 for a new order) lets the pending
        ' list include the orders already tied to the bill being edited.
        Dim dt As DataTable = Services.GetPendingVouchers(REFERENCE_ACCOUNT, _CompanyID, "", Val(txt_Bill.Tag), conn, DATA_GETTING_TABLE, "", 0, 0)
        With flx_purbills
            .Redraw = False
            ' Cutting the grid to one row keeps only the header, so each refresh rebuilds the list
            ' rather than appending to it.
            .Rows.Count = 1
            For Each dr As DataRow In dt.Rows
                Dim r As Integer = .Rows.Add().Index
                ' The serial is the row index padded to three digits, so the seventh order shows
                ' as 007.
                .Item(r, grdOrderVh.srno) = Format(r, "000")
                .Item(r, grdOrderVh.challan) = dr.Item("Bill")
                ' Only the first ten characters of the date text are kept, which drops any time
                ' part that ToString adds after a ten-character date.
                .Item(r, grdOrderVh.chdt) = Mid(dr.Item("BillDate").ToString, 1, 10)
                .Item(r, grdOrderVh.party) = dr.Item("Party")
                .Item(r, grdOrderVh.accode) = dr.Item("accode")
                .Item(r, grdOrderVh.menu) = dr.Item("Menu")
                .Item(r, grdOrderVh.billid) = dr.Item("billid")
                ' Every freshly listed order starts with its clear mark at 0.
                .Item(r, grdOrderVh.clear) = 0
            Next
            .Redraw = True
        End With
        ' The item grid of the previously picked order is emptied, since its rows no longer match
        ' the rebuilt list.
        flx_taka_Entry.Rows.Count = 1
    End Sub

    ''' <summary>
    ''' Opens the list of pending orders of the reference account (only when the menu has one and
    ''' there is an order to pick), or hides it.
    ''' </summary>
    Private Sub ShowOrderListWindow(ByVal mShow As Boolean)
        Try
            If mShow Then
                ' Without a reference account there is nothing to list, so the request is turned
                ' into a hide without querying.
                If REFERENCE_ACCOUNT <= 0 Then
                    mShow = False
                Else
                    GetPendingOrders()
                    ' The list is shown only if at least one order row was added beyond the
                    ' header.
                    mShow = flx_purbills.Rows.Count > 1
                End If
            End If
            pnl_odr_lst.Visible = mShow
            ' SendToBack on hiding keeps the hidden panel from sitting above other controls in the
            ' z-order.
            If mShow Then pnl_odr_lst.BringToFront() Else pnl_odr_lst.SendToBack()
        Catch ex As Exception
            Exceptions(ex.Message, "ShowOrderListWindow")
        End Try
    End Sub

    ''' <summary>
    ''' Once the entry grid has its columns, the pending-order item grid shows pieces, quantities
    ''' and rates in the entry grid's own formats.
    ''' </summary>
    Private Sub SetTakaGrd()
        Try
            With flx_taka_Entry
                ' Each pair names an entry-grid column and the item-grid column that borrows its
                ' format, so the pcs format serves both pcs and bpcs and the qty format both qty
                ' and bqty.
                For Each pair As String() In {New String() {"pcs", CStr(grdOrderitem.pcs)}, New String() {"pcs", CStr(grdOrderitem.bpcs)}, New String() {"qty", CStr(grdOrderitem.qty)}, New String() {"qty", CStr(grdOrderitem.bqty)}, New String() {"rate", CStr(grdOrderitem.rate)}}
                    Dim src As Integer = FindColumn(pair(0))
                    ' A pair is skipped when the entry grid has no such column or the item grid
                    ' has fewer columns than the target index.
                    If src >= 0 AndAlso CInt(pair(1)) < .Cols.Count Then .Cols(CInt(pair(1))).Format = flx_Entry.Cols(src).Format
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetTakaGrd")
        End Try
    End Sub

    ''' <summary>
    ''' Empties the catalogue (carton) entry of the head after a save: the catalogue pieces and
    ''' quantity always, the catalogue itself too unless pKeepCatalogue.
    ''' </summary>
    Private Sub ClearCartonEntry(ByVal pKeepCatalogue As Boolean)
        ' Pieces and quantity are reset on every call; the barcode's Tag is zeroed together with
        ' its text so no stale catalogue id survives.
        TXT_PCS.Text = "0"
        TXT_QTY.Text = "0"
        If Not pKeepCatalogue Then
            TXT_BARCODE.Text = ""
            TXT_BARCODE.Tag = 0
            TXT_CATLOG.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the first entry-grid column whose name matches, ignoring case, or -1
    ''' when none does; both totals and focus placement depend on this lookup.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        FindColumn = -1
        Try
            'Find a column
            With flx_Entry
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Name.ToUpper = sColName.ToUpper Then
                        FindColumn = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
    End Function

    ''' <summary>
    ''' Puts focus in the entry grid on the description column for typed entry, or on the item code
    ''' column (column 1 if it is absent) when barcode entry is on.
    ''' </summary>
    Private Sub FocusToColumn()
        With flx_Entry
            .Select()
            .Focus()
            If BARCODE_ENTRY = False Then
                .Col = FindColumn("desc1")
            Else
                .Col = IIf(FindColumn("itcode") < 0, 1, FindColumn("itcode"))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sums the pieces of rows whose item code reads as a positive number, so blank or half-filled
    ''' rows add nothing; with no pcs column the total is 0.
    ''' </summary>
    Private Function GetTotalPcs() As Double
        GetTotalPcs = 0
        Try
            If Not FindColumn("pcs") < 0 Then
                With flx_Entry
                    For i As Integer = 1 To .Rows.Count - 1
                        ' Val reads the displayed text up to its first non-numeric character, so a
                        ' row with item code 0 or text is left out.
                        If Val(.GetDataDisplay(i, "ITEMCODE")) > 0 Then
                            GetTotalPcs += Val(.GetDataDisplay(i, "pcs"))
                        End If
                    Next
                End With
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalPcs")
        End Try
    End Function

    ''' <summary>
    ''' Same rule as the piece total, over the qty column: only rows with a positive item code
    ''' count, and a missing qty column gives 0.
    ''' </summary>
    Private Function GetTotalQty() As Double
        GetTotalQty = 0
        Try
            If Not FindColumn("qty") < 0 Then
                With flx_Entry
                    For i As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, "ITEMCODE")) > 0 Then
                            GetTotalQty += Val(.GetDataDisplay(i, "qty"))
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalQty")
        End Try
    End Function

    ''' <summary>
    ''' Next means the lowest voucher number above the current one, so the comparison is "&gt;" with
    ''' ascending order.
    ''' </summary>
    Private Sub MoveNext()
        MoveToBill(">", "ASC")
    End Sub

    ''' <summary>
    ''' Previous means the highest voucher number below the current one, hence "&lt;" with
    ''' descending order and LIMIT 1.
    ''' </summary>
    Private Sub MovePrevious()
        MoveToBill("<", "DESC")
    End Sub

    ''' <summary>
    ''' Loads the bill of this menu whose voucher number comes next (or before) the one shown; when
    ''' there is none the form closes, as after any other update.
    ''' </summary>
    Private Sub MoveToBill(ByVal cmp As String, ByVal order As String)
        Try
            Dim billID As Object
            ' Only the comparison operator and sort order are joined into the SQL text, and they
            ' come from the two fixed callers; the company, menu and voucher number go in as
            ' parameters.
            Using cmd As New MySqlCommand("SELECT TrnasID FROM billmaster WHERE CoID=@coid AND MenuType=@mnutype AND VoucherNo" & cmp & "@vno ORDER BY VoucherNo " & order & " LIMIT 1;", conn)
                cmd.Parameters.AddWithValue("@coid", _CompanyID)
                cmd.Parameters.AddWithValue("@mnutype", _mnuType)
                ' Val takes the leading number of the voucher box, so a current voucher of 12
                ' finds 13 or the next higher one going forward, and 11 or lower going back.
                cmd.Parameters.AddWithValue("@vno", Val(txt_VucherNo.Text))
                billID = cmd.ExecuteScalar()
            End Using
            If IsNothing(billID) OrElse IsDBNull(billID) Then
                Me.Close()
                Exit Sub
            End If
            ' The reservations held under Me.Tag are released before the other bill is loaded, so
            ' the voucher and bill being left are not kept reserved.
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            EditMode = True
            ' LOADING stays True while the three loads fill the controls and is reset afterwards,
            ' whichever way the loads end.
            LOADING = True
            ' AndAlso runs the loads in order and stops at the first failure, so transactions are
            ' loaded only after the master loads; the bill id and Update caption are set only when
            ' all three succeed.
            If LoadBillMaster(CInt(billID)) AndAlso LoadBillTransactions(CInt(billID)) AndAlso LoadBillAddLessTrasactions(CInt(billID)) Then
                txt_Bill.Tag = CInt(billID)
                btn_Save.Text = "&Update"
            End If
            LOADING = False
        Catch ex As Exception
            Exceptions(ex.Message, "MoveToBill")
        End Try
    End Sub

    ''' <summary>
    ''' With prepeatParty True the chosen account is kept, so several orders can be entered for the
    ''' same party in a row.
    ''' </summary>
    Private Sub PrepareToNewBill(prepeatParty As Boolean)
        Try
            NET_AMOUNT = 0
            ACTUAL_NET_AMOUNT = 0
            lbl_NetAmount.Text = "Amount : 0.00"
            If Not prepeatParty Then
                txt_Account.Clear()
                txt_Account.Tag = 0
            End If
            txt_Bill.Tag = 0
            txt_pslipno.Clear()
            ' The grids are cut to the header row here so old lines are dropped; they get their
            ' single blank row only at the end, after the refreshes.
            flx_Entry.Rows.Count = 1
            flx_AddLess.Rows.Count = 1
            Dim col As Integer
            For col = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals(0, col) = ""
            Next
            For alCol As Integer = 0 To flx_AlTotal.Cols.Count - 1
                flx_AlTotal(0, alCol) = ""
            Next
            ' The misc-default grid's second column is cleared row by row: rows 2 and 3 (read by
            ' the save as dhara and pay days) go to 0, the text rows to empty.
            flx_Misc_Defalt(0, 1) = ""
            flx_Misc_Defalt(1, 1) = ""
            flx_Misc_Defalt(2, 1) = 0
            flx_Misc_Defalt(3, 1) = 0
            flx_Misc_Defalt(4, 1) = ""
            ' The delivery box's Tag is zeroed along with the grid cell so no earlier delivery id
            ' carries into the new order.
            txt_delivery.Tag = 0
            flx_Misc_Defalt(5, 1) = ""
            ' The refreshes and generations run after the clearing so they work on an empty form,
            ' and RefreshExistedBills reloads the bill list the checks compare against.
            AutoGenerations()
            RefreshAllData(EumRefresh.ItemList)
            RefreshExistedBills()
            ShowCurrentBalances(_mnuMasterAcID, False)
            btn_Save.Text = "&Save [Ctrl+S]"
            btn_Close.Text = "&Close"
            EditMode = False
            FirstRun_for_textChange_AccountList = False
            ' Setting the count to 2 after the clear gives each grid one empty entry row under its
            ' header.
            flx_Entry.Rows.Count = 2
            flx_AddLess.Rows.Count = 2
            txt_Account.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        End Try
    End Sub

    Private Sub PrintCall(pbillid As Integer, saving As Boolean)
        Dim dtbl As New DataTable, withnodefault As Boolean = False, copies As Integer = 0, printformat As String = ""
        Try
            ' Settings rows of this menu are taken for the current company and for company 0
            ' together, so the company-0 rows serve as a shared fallback.
            Using adpt_ As New MySqlDataAdapter(" select * from settings where menu_descr = @menu_descr " +
                                                " and companyId  in ( @companyId, 0 ) ", conn)
                adpt_.SelectCommand.Parameters.AddWithValue("@menu_descr", _mnuName.ToString.ToUpper)
                adpt_.SelectCommand.Parameters.AddWithValue("@companyId", _CompanyID)
                adpt_.Fill(dtbl)
            End Using
            If dtbl.Rows.Count > 0 Then
                Using printDiag As New PrintDialog.dialogfrm
                    printDiag.ShowPrintDialog(Me.MdiParent, _mnuType, _CompanyID, dtbl)
                    copies = printDiag.GetCopies
                    printformat = printDiag.GetFormat
                    If copies > 0 Then
                        If printformat <> "" Then
                            ' Each copy opens its own PrintSamples on the connected database and
                            ' shows it once, so three copies mean three separate print runs.
                            For i As Integer = 1 To copies
                                Using psmp As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                                    psmp.nTransid = pbillid
                                    ' A format reads as "Name(Report)": the text after "(" minus
                                    ' its last character is the first argument and the text before
                                    ' it the second, so "Sales(SO1)" calls ShowMe with "SO1" and
                                    ' "Sales"; a format with no "(" prints nothing.
                                    If printformat.ToString.Split("(").Length > 1 Then
                                        psmp.ShowMe(printformat.ToString.Split("(")(1).Substring(0, printformat.ToString.Split("(")(1).Length - 1), printformat.ToString.Split("(")(0), "", 0, 1, True)
                                    End If
                                End Using
                            Next
                        Else
                            withnodefault = True
                        End If
                    End If
                End Using
            Else
                withnodefault = True
            End If
            ' The message appears when no settings rows exist or the dialog returns an empty
            ' format; zero copies ends quietly.
            If withnodefault = True Then
                MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            dtbl.Dispose()
        End Try
    End Sub

    ''' <summary>Keeps the bills of this menu (id, voucher and bill number) and their bill numbers.</summary>
    Private Sub RefreshExistedBills()
        Try
            ' A new DataSet on each call replaces the earlier list rather than adding to it.
            dsBills = New DataSet
            Using adpt As New MySqlDataAdapter("SELECT TrnasID, VoucherNo, Bill FROM billmaster WHERE CoID=@coid AND MenuType=@mnutype ORDER BY VoucherNo;", conn)
                adpt.SelectCommand.Parameters.AddWithValue("@coid", _CompanyID)
                adpt.SelectCommand.Parameters.AddWithValue("@mnutype", _mnuType)
                adpt.Fill(dsBills)
            End Using
            aListBill = New ArrayList
            For Each r As DataRow In dsBills.Tables(0).Rows
                ' Bill numbers are stored trimmed and upper-cased, so any comparison against
                ' aListBill needs the candidate treated the same way.
                aListBill.Add(r("Bill").ToString.Trim.ToUpper)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshExistedBills")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless an exception is raised; a grid with no filled rows still counts as
    ''' saved.
    ''' </summary>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        SaveBillAddLessTransactions = True
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The bill's existing add/less rows are removed first, so every save rewrites the
            ' whole set from the grid instead of adding to it.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _CompanyID, conn, 0)

            '***************bill add less code***********
            Using CmdTransInsert As New MySql.Data.MySqlClient.MySqlCommand("Insert_bill_add_less_trans", conn)
                CmdTransInsert.CommandType = CommandType.StoredProcedure
                With CmdTransInsert

                    Dim i_FgRows As Integer

                    For i_FgRows = 1 To flx_AddLess.Rows.Count - 1
                        ' Only rows that carry an add/less id are written; a blank or unfinished
                        ' row has TransID 0 and is skipped.
                        If Val(flx_AddLess(i_FgRows, flxALCols.TransID)) > 0 Then
                            ' Each inserted row takes its own id from GetMaxNo on
                            ' bill_add_less_trans, fetched just before its insert.
                            .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                            .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                            .Parameters.AddWithValue("pSrNo", flx_AddLess.Item(i_FgRows, flxALCols.SrNo))
                            ' Description is cut to 35 characters and the remark to 30; a DBNull
                            ' remark is sent as an empty string.
                            .Parameters.AddWithValue("pDescription", Mid(CType(flx_AddLess.Item(i_FgRows, flxALCols.Description), String), 1, 35))
                            .Parameters.AddWithValue("pRateAmount", flx_AddLess.Item(i_FgRows, flxALCols.RateAmount))
                            .Parameters.AddWithValue("pOnAmount", flx_AddLess.Item(i_FgRows, flxALCols.OnAmount))
                            .Parameters.AddWithValue("pAmount", flx_AddLess.Item(i_FgRows, flxALCols.ALAmount))
                            .Parameters.AddWithValue("pRemark", If(IsDBNull(flx_AddLess.Item(i_FgRows, flxALCols.Remarks)), "", Mid(CType(flx_AddLess.Item(i_FgRows, flxALCols.Remarks), String), 1, 30)))
                            .Parameters.AddWithValue("pOutPutAmount", flx_AddLess.Item(i_FgRows, flxALCols.OutPut))
                            .Parameters.AddWithValue("pALTransID", flx_AddLess.Item(i_FgRows, flxALCols.TransID))
                            .Parameters.AddWithValue("pACTransID", flx_AddLess.Item(i_FgRows, flxALCols.ACTransID))
                            .Parameters.AddWithValue("pExpression", flx_AddLess.Item(i_FgRows, flxALCols.Expression))
                            .Parameters.AddWithValue("pBehavior", flx_AddLess.Item(i_FgRows, flxALCols.Behavior))
                            .Parameters.AddWithValue("pCalWithBill", flx_AddLess.Item(i_FgRows, flxALCols.CalWithBill))
                            .Parameters.AddWithValue("pSourceValue", flx_AddLess.Item(i_FgRows, flxALCols.SourceVal))
                            .Parameters.AddWithValue("pALOutPut", flx_AddLess.Item(i_FgRows, flxALCols.Kind))
                            .Parameters.AddWithValue("pCompanyID", _CompanyID)
                            ' The post-in-account check state becomes "1" for checked, "0" for
                            ' unchecked and "-1" for a cell with no check box.
                            Select Case flx_AddLess.GetCellCheck(i_FgRows, flxALCols.PostInAC)
                                Case Is = C1.Win.C1FlexGrid.CheckEnum.Checked
                                    .Parameters.AddWithValue("pPostInAccount", "1")
                                Case Is = C1.Win.C1FlexGrid.CheckEnum.Unchecked
                                    .Parameters.AddWithValue("pPostInAccount", "0")
                                Case Else
                                    .Parameters.AddWithValue("pPostInAccount", "-1")
                            End Select
                            .Parameters.AddWithValue("pTTYPE", "BILL")
                            .Parameters.AddWithValue("precpay_id", 0)
                            CmdTransInsert.ExecuteNonQuery()
                            SaveBillAddLessTransactions = True
                            ' The parameters are cleared after each insert because the next row
                            ' adds the same names again with AddWithValue.
                            CmdTransInsert.Parameters.Clear()
                        End If
                    Next

                End With
            End Using
        Catch ex As Exception
            SaveBillAddLessTransactions = False
            Exceptions(ex.Message, "SaveBillAddLessTransactions")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Writes a two-digit serial with a dot into column 0 of every data row: row 3 shows "03." and
    ''' row 12 shows "12.".
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        Dim mRow As Integer = 0

        Try
            If flx.Rows.Count <= 1 Then Exit Try

            For mRow = 1 To (flx.Rows.Count - 1)
                flx.Item(mRow, 0) = IIf(mRow <= 9, "0" & mRow.ToString(), mRow.ToString) & "."
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the busy panel with its caption; DoEvents lets the panel paint before the
    ''' work that follows holds the UI thread.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        Me.pnl_MainProcess.Enabled = Shows
        If Shows = True Then
            Me.pnl_MainProcess.BringToFront()
        Else
            Me.pnl_MainProcess.SendToBack()
        End If
        Me.pnl_MainProcess.Visible = Shows
        Me.lbl_ProText.Text = ProText
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sends the whole head of the order to Update_Bill_Master in one call; True only when the
    ''' procedure runs without an exception.
    ''' </summary>
    Private Function UpdateBillMaster(BillMasterTransID As Integer) As Boolean
        UpdateBillMaster = False
        Try
            Cursor = Cursors.WaitCursor
            Using cmd As New MySqlCommand("Update_Bill_Master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                With cmd
                    ' The broker is the one kept with row 0 of the misc grid, as when the order
                    ' was first saved.
                    _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                    .Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                    ' The voucher, account id and upper-cased bill number come straight from the
                    ' header boxes, and the challan field is always written as SORDER.
                    .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                    .Parameters.AddWithValue("pAcTrnasID", txt_Account.Tag)
                    .Parameters.AddWithValue("pBill", txt_Bill.Text.ToUpper)
                    .Parameters.AddWithValue("pChalln", "SORDER")
                    .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                    .Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(CStr(flx_Misc(0, 7)), conn))
                    .Parameters.AddWithValue("pHasteCode", GetHateCode(flx_Misc_Defalt.GetDataDisplay(1, 1)))
                    ' Mid keeps the first 20 characters, so a 25-character LR number is stored
                    ' without its last 5. The other Mid calls below cap their fields the same way.
                    .Parameters.AddWithValue("pLRNumber", Mid(CStr(flx_Misc(0, 1)), 1, 20))
                    .Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_Misc(0, 3)), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pCaseNo", Mid(CStr(flx_Misc(0, 5)), 1, 20))
                    .Parameters.AddWithValue("pNoOfCases", Mid(CStr(flx_Misc(1, 5)), 1, 10))
                    .Parameters.AddWithValue("pWeight", Mid(CStr(flx_Misc(1, 1)), 1, 10))
                    .Parameters.AddWithValue("pFreight", Mid(CStr(flx_Misc(1, 3)), 1, 10))
                    .Parameters.AddWithValue("pDhara", Mid(CStr(flx_Misc_Defalt(2, 1)), 1, 10))
                    .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt(3, 1))
                    ' Trim runs after the cut to 250 characters, as when the order was first saved.
                    .Parameters.AddWithValue("pRemarks", Mid(CStr(flx_Misc_Defalt(5, 1)), 1, 250).Trim)
                    ' NET_AMOUNT is sent both as the net amount and as pact_recamt, and the piece
                    ' and quantity totals are summed from the entry grid at this moment.
                    .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                    .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                    .Parameters.AddWithValue("pOrderNo", txt_pslipno.Text.ToUpper.Trim)
                    .Parameters.AddWithValue("pOrderDate", ORDER_DT.ToString("yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedUser", _UserID)
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(txt_Account.Tag), conn))
                    .Parameters.AddWithValue("pEPTID", _EPTemplateID)
                    .Parameters.AddWithValue("pGAmt", GetGrossAmt())
                    .Parameters.AddWithValue("pDelivery", Val(flx_Misc_Defalt.Rows(4).UserData))
                    ' An empty destination cell is sent as "", otherwise the text is cut to 50
                    ' characters, trimmed and upper-cased.
                    .Parameters.AddWithValue("pDestination", Mid(CStr(IIf(IsNothing(flx_Misc(1, 7)), "", flx_Misc(1, 7))), 1, 50).Trim.ToUpper)
                    ' The due date is the bill date plus the pay days in misc-default row 3: 30
                    ' pay days puts it 30 days after the bill date, and an empty cell reads as 0,
                    ' giving the bill date itself.
                    .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                    .Parameters.AddWithValue("pchecker", txt_pslipno.Text.Trim)
                    ' The challan and check dates are both written as the bill date.
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", cmb_team.Text.ToUpper)
                    .Parameters.AddWithValue("plotno", cmb_team.Text.ToUpper)
                    .Parameters.AddWithValue("pterms", "ND")
                    .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                    .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", pTAX_TYPE)
                    .Parameters.AddWithValue("pINV_TYPE", pINV_TYPE)
                    .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                    cmd.ExecuteNonQuery()
                    UpdateBillMaster = True
                End With
            End Using
        Catch ex As Exception
            UpdateBillMaster = False
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' A grid with only its header passes, and the entry grid always passes; only the add/less grid
    ''' is checked row by row.
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        Dim mReturn As Boolean = False, mRow As Integer = 0

        Try
            If flx.Rows.Count = 1 Then
                mReturn = True
                Exit Try
            End If

            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    mReturn = True
                Case "flx_AddLess".ToUpper
                    With flx
                        For mRow = 1 To (.Rows.Count - 1)
                            ' Each add/less row needs both rate and on-amount present and above
                            ' zero; the first row that fails shows one warning and stops the check
                            ' with False.
                            If IsDBNull(.Item(mRow, flxALCols.RateAmount)) Or IsDBNull(.Item(mRow, flxALCols.OnAmount)) Then
                                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                mReturn = False
                                Exit For
                            Else
                                If Val(.Item(mRow, flxALCols.RateAmount)) > 0 And Val(.Item(mRow, flxALCols.OnAmount)) > 0 Then
                                    mReturn = True
                                Else
                                    MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                    mReturn = False
                                    Exit For
                                End If
                            End If
                        Next
                    End With
            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "ValidateRow")
        End Try

        Return mReturn
    End Function

    ''' <summary>
    ''' The bill date must fall in the company's accounting period; a valid date also becomes the
    ''' LR date.
    ''' </summary>
    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating
        ' The date is checked against the company's period for this menu; an invalid date only
        ' marks the error provider.
        If New GARRETRA.Validators.verify().ValidateTrasactionDate(txtmsk_Date.Text, _CompanyID, conn, _mnuType, True, False, True) = False Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid date.")
        Else
            ErrProvdr.SetError(txtmsk_Date, "")
            ' A valid bill date is copied into the LR date cell, which the save later parses as
            ' the LR date.
            flx_Misc.Item(0, 3) = txtmsk_Date.Text
        End If
    End Sub

    ''' <summary>
    ''' Releases what the form holds when it closes, and also when a failed load calls it before
    ''' Close: the voucher number reserved for it, the edit reservations of its bill, and its
    ''' connection.
    ''' </summary>
    Private Sub SaleIxvezoBasicFrm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Reservations are released only while the connection is still open and only when the
            ' form has a reservation key in Tag above 0; the connection is closed afterwards in
            ' either case.
            If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                If Val(Me.Tag) > 0 Then
                    Services.ReleaseVoucherReservation(CInt(Val(Me.Tag)), _DSerial, conn)
                    Services.ReleaseEditModeReserveations(CInt(Val(Me.Tag)), _DSerial, _mnuType, conn)
                End If
                conn.Close()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FormClosed")
        End Try
    End Sub

End Class
