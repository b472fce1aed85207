' Routines and event handlers of the ledger that the part did not ship, written from what the
' other pieces of the form pass and read: the ledger grid and its table share their columns by
' name and position (LoadPartyLedgerBody writes the grid by the table's column names,
' ApplyColumnSettings takes a table column's position as the totals grid's column), the
' navigation and company grids are numbered by their column structures.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class ledgerform

#Region "Grids"

    ''' <summary>
    ''' The ledger columns in their order: the table column name, the caption, the grdcols field it
    ''' sets (Nothing for none), the data type and whether it shows.
    ''' </summary>
    Private Shared ReadOnly LedgerColumns As Object()() = {
        New Object() {"EXPCOLAPS", "", "EXPCOLAPS", GetType(String), True},
        New Object() {"CONAME", "Company", "COM_SHRT", GetType(String), False},
        New Object() {"TICK", "T", "TICK", GetType(Boolean), True},
        New Object() {"DATE", "Date", "VH_DATE", GetType(String), True},
        New Object() {"CLEARING", "Clearing", "CL_DATE", GetType(String), True},
        New Object() {"VOUCHER", "Voucher", "VH_NO", GetType(String), True},
        New Object() {"BILLCHEQUE", "Bill/Cheque", "BILL_CHEQUE", GetType(String), True},
        New Object() {"SLIP", "Slip", "SLIP_NO", GetType(String), True},
        New Object() {"DAYS", "Days", "DAYS", GetType(String), True},
        New Object() {"ACCOUNT", "Reference", "ACCOUNT", GetType(String), True},
        New Object() {"REFERENCE_REMARKS", "Remarks", "ACC_REMARKS", GetType(String), True},
        New Object() {"DEBIT", "Debit", "DEBIT", GetType(Double), True},
        New Object() {"CREDIT", "Credit", "CREDIT", GetType(Double), True},
        New Object() {"BALANCE", "Balance", "BALANCE", GetType(Double), True},
        New Object() {"PCS", "Pcs", "PCS", GetType(Double), True},
        New Object() {"QTY", "Qty", "QTY", GetType(Double), True},
        New Object() {"ONAMT", "On Amount", "ONAMT", GetType(Double), False},
        New Object() {"ALRATE", "Rate", "ALRATE", GetType(Double), False},
        New Object() {"MONTHS", "Month", "MONTHS", GetType(String), False},
        New Object() {"MENU_TYPE", "MENU_TYPE", "MENU_TYPE", GetType(String), False},
        New Object() {"CO_ID", "CO_ID", "CO_ID", GetType(String), False},
        New Object() {"E_TYPE", "E_TYPE", "TYPE", GetType(String), False},
        New Object() {"EPT_ID", "EPT_ID", "EPT_ID", GetType(String), False},
        New Object() {"MENU_AC_NAME", "Book", "MENU_AC_NAME", GetType(String), False},
        New Object() {"PARTY_ID", "PARTY_ID", "PARTY_ID", GetType(String), False},
        New Object() {"GARRETRA_TRAND_ID", "GARRETRA_TRAND_ID", "GARRETRA_TRAND_ID", GetType(String), False},
        New Object() {"BILL_ID", "BILL_ID", "BILL_ID", GetType(String), False},
        New Object() {"AL_CODE", "AL_CODE", "ALCODE", GetType(String), False},
        New Object() {"REF_ID", "REF_ID", "REF_ID", GetType(String), False},
        New Object() {"ORDERNO", "Order No", "ORDERNO", GetType(String), False},
        New Object() {"REF_ADDRESS", "Ref. Address", "REF_ADDRESS", GetType(String), False},
        New Object() {"CODE", "Code", "CODE", GetType(String), False},
        New Object() {"LRNO", "L.R. No", "LRNO", GetType(String), False},
        New Object() {"TRANSPORT", "Transport", "TRANSPORT", GetType(String), False},
        New Object() {"PARTY_GROUP", "Party Group", "PARTY_GROUP", GetType(String), False},
        New Object() {"BOOKACCOUNT", "Book Account", "BOOKACCOUNT", GetType(String), False},
        New Object() {"COM_NAME", "Company Name", "COM_NAME", GetType(String), False},
        New Object() {"AADHAAR", "Aadhaar", "AADHAAR", GetType(String), False},
        New Object() {"accheck", "Checked", "ACCHECK", GetType(String), False},
        New Object() {"FIXED", "Fixed", "FIXED", GetType(String), False},
        New Object() {"BDAYS", "Bill Days", "BDAYS", GetType(String), False},
        New Object() {"CLDT", "CLDT", Nothing, GetType(String), False}}

    ''' <summary>
    ''' Builds the ledger table and grid (same columns, same order), the totals strip under it,
    ''' the account navigation list and the company list, and the group-by choices.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            DTBLE_LEDGER.Reset()
            DTBLE_LEDGER.TableName = "LEDG_DATA"
            ' Held as ValueType, not Object: Visual Basic copies a boxed structure passed as Object, and
            ' SetValue would then set the copy.
            Dim boxed As ValueType = grdcol
            With flx_ledger
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
                .Cols.Count = LedgerColumns.Length
                For i As Integer = 0 To LedgerColumns.Length - 1
                    Dim c() As Object = LedgerColumns(i)
                    DTBLE_LEDGER.Columns.Add(CStr(c(0)), CType(c(3), Type))
                    .Cols(i).Name = CStr(c(0))
                    .Cols(i).Caption = CStr(c(1))
                    .Cols(i).Visible = CBool(c(4))
                    If CType(c(3), Type) Is GetType(Double) Then .Cols(i).TextAlign = TextAlignEnum.RightCenter
                    If c(2) IsNot Nothing Then GetType(grdcols).GetField(CStr(c(2))).SetValue(boxed, i)
                Next
            End With
            grdcol = CType(boxed, grdcols)
            flx_ledger.Cols(grdcol.TICK).DataType = GetType(Boolean)
            flx_ledger.Cols(grdcol.EXPCOLAPS).Width = 20

            With flx_tot_ledger
                .Rows.Fixed = 0
                .Cols.Fixed = 0
                .Rows.Count = 1
                .Cols.Count = flx_ledger.Cols.Count
                For i As Integer = 0 To .Cols.Count - 1
                    .Cols(i).Name = flx_ledger.Cols(i).Name
                    .Cols(i).Visible = flx_ledger.Cols(i).Visible
                    .Cols(i).TextAlign = flx_ledger.Cols(i).TextAlign
                Next
            End With

            navgrdcol.srno = 0 : navgrdcol.account = 1 : navgrdcol.address = 2 : navgrdcol.balance = 3 : navgrdcol.acid = 4
            With flx_nav
                .Rows.Fixed = 1
                .Cols.Fixed = 0
                .Rows.Count = 1
                .Cols.Count = 5
                .Cols(navgrdcol.srno).Caption = "Sr."
                .Cols(navgrdcol.account).Caption = "Account"
                .Cols(navgrdcol.address).Caption = "Address"
                .Cols(navgrdcol.balance).Caption = "Balance"
                .Cols(navgrdcol.acid).Visible = False
            End With

            cogrdcol.srno = 0 : cogrdcol.sel = 1 : cogrdcol.coname = 2 : cogrdcol.coyear = 3 : cogrdcol.coid = 4
            With flx_co
                .Rows.Fixed = 1
                .Cols.Fixed = 0
                .Rows.Count = 1
                .Cols.Count = 5
                .Cols(cogrdcol.srno).Caption = "Sr."
                .Cols(cogrdcol.sel).Caption = "Sel"
                .Cols(cogrdcol.sel).DataType = GetType(Boolean)
                .Cols(cogrdcol.coname).Caption = "Company"
                .Cols(cogrdcol.coyear).Caption = "Year"
                .Cols(cogrdcol.coid).Visible = False
            End With

            ' DEFAULT lists each account's entries as they come; the others group them by that
            ' ledger column (LoadLedger selects and totals by the chosen column's name).
            cmb_cst_colflr.Items.Clear()
            cmb_cst_colflr.Items.AddRange(New Object() {"DEFAULT", "MONTHS", "CLEARING", "DATE", "ACCOUNT"})
            cmb_cst_colflr.SelectedIndex = 0
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeGrd")
        End Try
    End Sub

    ''' <summary>The captions of the ledger columns, with the chosen group column named.</summary>
    Private Sub SetGridColCaptions()
        Try
            For i As Integer = 0 To LedgerColumns.Length - 1
                flx_ledger.Cols(i).Caption = CStr(LedgerColumns(i)(1))
                flx_tot_ledger.Cols(i).Width = flx_ledger.Cols(i).Width
            Next
            flx_ledger.Cols(grdcol.CL_DATE).Caption = If(cmb_cst_colflr.Text.ToUpper = "CLEARING", "Clearing *", "Clearing")
        Catch ex As Exception
            Exceptions(ex.Message, "SetGridColCaptions")
        End Try
    End Sub

    ''' <summary>
    ''' Takes the companies ticked in the company list as the ledger's companies; the company
    ''' column shows, and the ledger can be grouped by company, only when more than one is
    ''' ticked. With pShowAll the company column shows in any case.
    ''' </summary>
    Private Sub SetColOptions(ByVal pShowAll As Boolean)
        Try
            Dim ids As New List(Of String)
            For r As Integer = 1 To flx_co.Rows.Count - 1
                If flx_co.GetCellCheck(r, cogrdcol.sel) = CheckEnum.Checked AndAlso Val(flx_co.GetDataDisplay(r, cogrdcol.coid)) > 0 Then
                    ids.Add(CInt(Val(flx_co.GetDataDisplay(r, cogrdcol.coid))).ToString)
                End If
            Next
            COMPANY_IDS_FOR_LEDGER_LOAD = String.Join(",", ids.ToArray)
            Dim several As Boolean = pShowAll OrElse ids.Count > 1
            flx_ledger.Cols(grdcol.COM_SHRT).Visible = several
            flx_tot_ledger.Cols(grdcol.COM_SHRT).Visible = several
            If several Then
                If Not cmb_cst_colflr.Items.Contains("CONAME") Then cmb_cst_colflr.Items.Add("CONAME")
            ElseIf cmb_cst_colflr.Items.Contains("CONAME") Then
                If cmb_cst_colflr.Text = "CONAME" Then cmb_cst_colflr.SelectedIndex = 0
                cmb_cst_colflr.Items.Remove("CONAME")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetColOptions")
        End Try
    End Sub

    ''' <summary>
    ''' pEnable makes the loaded ledger's commands (print, export, fixing, reconcile, summary,
    ''' grid) usable; pFilters keeps the filters open while the ledger is being loaded.
    ''' </summary>
    Private Sub EnableCtrl(ByVal pEnable As Boolean, Optional ByVal pFilters As Boolean = True)
        btn_print.Enabled = pEnable
        btn_export.Enabled = pEnable
        btn_fixing.Enabled = pEnable
        btnRecon.Enabled = pEnable
        chk_summery.Enabled = pEnable
        flx_ledger.Enabled = pEnable
        gpbx_filter.Enabled = pEnable OrElse pFilters
        gpbx_subfltr.Enabled = pEnable OrElse pFilters
        btn_show.Enabled = pEnable OrElse pFilters
    End Sub

#End Region

#Region "Ticks, clearing dates and totals"

    ''' <summary>
    ''' Writes a changed ledger cell back into the ledger table: the row of that ledger entry
    ''' (GARRETRA_TRAND_ID), the column of the grid column's name. False when the entry is not in
    ''' the table.
    ''' </summary>
    Private Function UpdateDTLEDGER(ByVal pTransID As Object, ByVal pColumn As String, ByVal pValue As Object) As Boolean
        Try
            If Not DTBLE_LEDGER.Columns.Contains(pColumn) Then Return False
            Dim rows() As DataRow = DTBLE_LEDGER.Select("GARRETRA_TRAND_ID='" & CInt(Val("" & pTransID)) & "'")
            If rows.Length = 0 Then Return False
            For Each r As DataRow In rows
                If DTBLE_LEDGER.Columns(pColumn).DataType Is GetType(Boolean) Then
                    Dim s As String = ("" & pValue).Trim.ToUpper
                    r(pColumn) = (s = "1" OrElse s = "TRUE" OrElse s = "YES")
                ElseIf DTBLE_LEDGER.Columns(pColumn).DataType Is GetType(Double) Then
                    r(pColumn) = Val("" & pValue)
                Else
                    r(pColumn) = "" & pValue
                End If
                ' The clearing date shown and the one kept for saving go together.
                If pColumn.ToUpper = "CLEARING" Then r("CLDT") = "" & pValue
            Next
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateDTLEDGER")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Saves a ledger row's tick (garretra.Tallied) and clearing date (garretra.ClearingDate; a
    ''' row without a date keeps the empty date 26/05/1979) to its ledger entry.
    ''' </summary>
    Private Sub UpdateEntryStatus(ByVal pRow As Integer)
        Try
            With flx_ledger
                Dim transID As Integer = CInt(Val(.GetDataDisplay(pRow, grdcol.GARRETRA_TRAND_ID)))
                If transID = 0 Then Exit Sub
                Dim ticked As Boolean = .GetCellCheck(pRow, grdcol.TICK) = CheckEnum.Checked
                Dim cl As Date
                If Not Date.TryParseExact(.GetDataDisplay(pRow, grdcol.CL_DATE).Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, cl) Then
                    cl = New Date(1979, 5, 26)
                End If
                Using cmd As New MySqlCommand("UPDATE garretra SET Tallied=@t, ClearingDate=@cl WHERE (TrnasID=@id);", CONN)
                    cmd.Parameters.AddWithValue("@t", If(ticked, "1", "0"))
                    cmd.Parameters.AddWithValue("@cl", cl.ToString("yyyy-MM-dd"))
                    cmd.Parameters.AddWithValue("@id", transID)
                    cmd.ExecuteNonQuery()
                End Using
                UpdateDTLEDGER(transID, "TICK", ticked)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateEntryStatus")
        End Try
    End Sub

    ''' <summary>Asks before a tick is taken off a ledger row.</summary>
    Private Function ConfirmClear(ByVal pRow As Integer) As Boolean
        Return MessageBox.Show("Voucher " & flx_ledger.GetDataDisplay(pRow, grdcol.VH_NO) & " will be marked as not tallied." & vbNewLine & _
                               "Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' The totals strip under the ledger for one account: its debits, credits, balance, pieces and
    ''' quantity, and how much of it is tallied and pending.
    ''' </summary>
    Private Sub CalculateTotals(ByVal pPartyID As Object)
        Try
            Dim flt As String = "PARTY_ID='" & CInt(Val("" & pPartyID)) & "'"
            Dim dr As Double = Val("" & DTBLE_LEDGER.Compute("SUM(DEBIT)", flt))
            Dim cr As Double = Val("" & DTBLE_LEDGER.Compute("SUM(CREDIT)", flt))
            Dim tdr As Double = Val("" & DTBLE_LEDGER.Compute("SUM(DEBIT)", flt & " AND TICK=True"))
            Dim tcr As Double = Val("" & DTBLE_LEDGER.Compute("SUM(CREDIT)", flt & " AND TICK=True"))
            With flx_tot_ledger
                .Clear(ClearFlags.Content)
                .Item(0, grdcol.ACC_REMARKS) = "Total  [Tallied " & (tdr - tcr).ToString(COMPANY_DESIMALS_FORMAT) & _
                                               " | Pending " & ((dr - tdr) - (cr - tcr)).ToString(COMPANY_DESIMALS_FORMAT) & "]"
                .Item(0, grdcol.DEBIT) = dr.ToString(COMPANY_DESIMALS_FORMAT)
                .Item(0, grdcol.CREDIT) = cr.ToString(COMPANY_DESIMALS_FORMAT)
                .Item(0, grdcol.BALANCE) = (dr - cr).ToString(COMPANY_DESIMALS_FORMAT)
                .Item(0, grdcol.PCS) = Val("" & DTBLE_LEDGER.Compute("SUM(PCS)", flt)).ToString("0")
                .Item(0, grdcol.QTY) = Val("" & DTBLE_LEDGER.Compute("SUM(QTY)", flt)).ToString(COMPANY_DESIMALS_FORMAT)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateTotals")
        End Try
    End Sub

#End Region

#Region "Opening the entry of a ledger row"

    ''' <summary>
    ''' Opens the voucher of the selected ledger row in its own window: a payment (menu types
    ''' 300-399) in the payment slip, a journal (500-599) in the journal. Other entries are
    ''' opened from their own menus.
    ''' </summary>
    Private Sub LoadTransactions()
        Try
            With flx_ledger
                If .Row < 1 OrElse .GetDataDisplay(.Row, grdcol.TYPE) <> "BODY" Then Exit Sub
                Dim menuType As Integer = CInt(Val(.GetDataDisplay(.Row, grdcol.MENU_TYPE)))
                Dim voucher As Integer = CInt(Val(.GetDataDisplay(.Row, grdcol.VH_NO)))
                Dim coid As Integer = CInt(Val(.GetDataDisplay(.Row, grdcol.CO_ID)))
                If coid = 0 Then coid = COMPANY_ID
                Me.Cursor = Cursors.WaitCursor
                Select Case menuType
                    Case 300 To 399
                        Dim frm As New GARRETRA.Transactions.PaymentVoucherForm(Me.MdiParent, Services.GetConnectedDatabaseName, coid, DEFAULT_YEAR, USER_ID)
                        frm.LoadVoucherFromLedger(menuType, voucher)
                    Case 500 To 599
                        Dim frm As New GARRETRA.Transactions.formOJournal(Services.GetConnectedDatabaseName)
                        frm.ShowMeNow(Me.MdiParent, coid, USER_ID, DEFAULT_YEAR, menuType, "", voucher)
                    Case Else
                        MessageBox.Show("This entry can be opened from its own menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTransactions")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function GetDBPrefix() As String
        Return Services.GetDBPrefix
    End Function

#End Region

#Region "Filters"

    ''' <summary>
    ''' The first letter typed in the account box opens the account lister; the chosen account
    ''' becomes the ledger's account.
    ''' </summary>
    Private Sub cmb_acc_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_acc.TextChanged
        If Not cmb_acc.Focused OrElse MULT_AC_SELECT Then Exit Sub
        If cmb_acc.Text.Length = 0 Then
            cmb_acc.Tag = ""
            MAIN_AC_IDS = ""
        ElseIf cmb_acc.Text.Length = 1 Then
            Dim picked As DataRow = PickAccount(cmb_acc.Text)
            If picked IsNot Nothing Then
                cmb_acc.Text = picked("Account").ToString
                cmb_acc.Tag = picked("TrnasID").ToString
                MAIN_AC_IDS = picked("TrnasID").ToString
                cmb_acc.SelectionStart = cmb_acc.Text.Length
            End If
        End If
    End Sub

    Private Function PickAccount(ByVal pText As String) As DataRow
        Using lst As New accountLister.listerfrm
            Dim dta As DataTable = lst.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Account_lister, pText, _
                                                  COMPANY_DESIMALS_FORMAT, COMPANY_ID, CONN, Nothing, "", False, "", Nothing, False, False, DEFAULT_YEAR, False, False, False)
            If dta IsNot Nothing AndAlso dta.Rows.Count > 0 Then Return dta.Rows(0)
        End Using
        Return Nothing
    End Function

    ''' <summary>An account picked from the list (the accounts of a loaded multi-account ledger) is shown.</summary>
    Private Sub cmb_acc_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_acc.SelectedIndexChanged
        Dim item As ItemData2 = TryCast(cmb_acc.SelectedItem, ItemData2)
        If item Is Nothing Then Exit Sub
        If MULT_AC_SELECT Then
            GoToAccount(item.b)
        Else
            cmb_acc.Tag = item.b.ToString
            MAIN_AC_IDS = item.b.ToString
        End If
    End Sub

    ''' <summary>Moves the ledger to the first entry of the account and shows its totals.</summary>
    Private Sub GoToAccount(ByVal pAcID As Integer)
        With flx_ledger
            For r As Integer = 1 To .Rows.Count - 1
                If Val(.GetDataDisplay(r, grdcol.PARTY_ID)) = pAcID Then
                    .Row = r
                    .TopRow = Math.Max(1, r - 1)
                    CalculateTotals(pAcID)
                    Exit For
                End If
            Next
        End With
    End Sub

    Private Sub cmb_acc_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmb_acc.KeyDown
        If e.KeyCode = Keys.F2 Then
            Dim picked As DataRow = PickAccount("")
            If picked IsNot Nothing Then
                MULT_AC_SELECT = False
                cmb_acc.Text = picked("Account").ToString
                cmb_acc.Tag = picked("TrnasID").ToString
                MAIN_AC_IDS = picked("TrnasID").ToString
            End If
            e.Handled = True
        ElseIf e.KeyCode = Keys.Delete AndAlso e.Control Then
            MULT_AC_SELECT = False
            cmb_acc.Items.Clear()
            cmb_acc.Text = ""
            cmb_acc.Tag = ""
            MAIN_AC_IDS = ""
        End If
    End Sub

    Private Sub cmb_acc_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cmb_acc.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            txt_refac.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>The reference account narrows the ledger to the entries against it.</summary>
    Private Sub txt_refac_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_refac.TextChanged
        If Not txt_refac.Focused Then Exit Sub
        If txt_refac.Text.Length = 0 Then
            txt_refac.Tag = ""
        ElseIf txt_refac.Text.Length = 1 Then
            Dim picked As DataRow = PickAccount(txt_refac.Text)
            If picked IsNot Nothing Then
                txt_refac.Text = picked("Account").ToString
                txt_refac.Tag = picked("TrnasID").ToString
                txt_refac.SelectionStart = txt_refac.Text.Length
            End If
        End If
    End Sub

    Private Sub txt_refac_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_refac.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            btn_show.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub cmb_year_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_year.SelectedIndexChanged
        If cmb_year.Enabled AndAlso cmb_year.Text.Length > 0 Then LoadCompanies(cmb_year.Text)
    End Sub

    Private Sub cmb_year_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmb_year.KeyDown
        If e.KeyCode = Keys.Enter Then flx_co.Focus()
    End Sub

    ''' <summary>The accounting year of the ledger: its companies are listed for choosing.</summary>
    Private Sub cmb_acyear_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_acyear.SelectedIndexChanged
        If cmb_acyear.Text.Length = 0 OrElse Not cmb_acyear.Focused Then Exit Sub
        Dim i As Integer = cmb_year.FindStringExact(cmb_acyear.Text)
        If i >= 0 Then cmb_year.SelectedIndex = i
    End Sub

    Private Sub cmb_cst_colflr_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_cst_colflr.SelectedIndexChanged
        If cmb_cst_colflr.Focused AndAlso flx_ledger.Rows.Count > 1 Then btn_show.PerformClick()
    End Sub

    ''' <summary>Space ticks or unticks a company; Enter goes to the OK button.</summary>
    Private Sub flx_co_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_co.KeyDown
        With flx_co
            If e.KeyCode = Keys.Space AndAlso .Row > 0 Then
                .SetCellCheck(.Row, cogrdcol.sel, If(.GetCellCheck(.Row, cogrdcol.sel) = CheckEnum.Checked, CheckEnum.Unchecked, CheckEnum.Checked))
                e.Handled = True
            ElseIf e.KeyCode = Keys.Enter Then
                btn_mf_OK.Focus()
                e.Handled = True
            End If
        End With
    End Sub

    ''' <summary>The ticked companies become the ledger's companies.</summary>
    Private Sub btn_mf_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_mf_OK.Click
        SetColOptions(False)
        If COMPANY_IDS_FOR_LEDGER_LOAD.Length = 0 Then
            MessageBox.Show("Select at least one company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            flx_co.Focus()
        Else
            btn_show.Focus()
        End If
    End Sub

    Private Sub btn_mf_OK_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles btn_mf_OK.KeyDown
        If e.KeyCode = Keys.Escape Then flx_co.Focus()
    End Sub

    ''' <summary>Enter on an account of the navigation list moves the ledger to it.</summary>
    Private Sub flx_nav_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_nav.KeyDown
        If e.KeyCode = Keys.Enter AndAlso flx_nav.Row > 0 Then
            GoToAccount(CInt(Val(flx_nav.GetDataDisplay(flx_nav.Row, navgrdcol.acid))))
            flx_ledger.Focus()
            e.Handled = True
        End If
    End Sub

#End Region

End Class
