' Navigates, loads and prints journal vouchers on this form, and handles the account lookups and
' amount fill-in used while entering one. Previous and Next look in journaltrn for the
' neighbouring voucher number within the current company and menu type. They put the found TrnasID
' in txtVoucher.Tag, and PrepareToLoadVoucher then fills the form from that id, reading ledger
' status and the garretra side count as it goes. PrepareToNewVoucher clears the cached per-voucher
' fields and sets Tag to 0. Printing and the amount fill-in read that 0 as meaning no saved
' voucher is shown. Changing the menu or company starts a new voucher, and
' BILL_MOVE_SELECTED_ACTION remembers the last direction so that SetRecordsMove can repeat it.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports DevExpress.Utils
Imports GARRETRA.Listers

Partial Public Class formOJournal
    Inherits DevExpress.XtraEditors.XtraForm

    '================================================
    ' PREVIOUS VOUCHER
    '================================================
    Private Function GetNextVoucher(Optional nextvh As Boolean = True) As Integer
        ' Returns the TrnasID of the neighbouring voucher (Next when nextvh is True, Previous
        ' otherwise), or 0 when there is none or the query fails; callers load only when the
        ' result is above 0.
        Dim iReturn As Integer = 0
        Dim curSNO As Integer = 0
        Dim sql As String = ""
        Dim rr As MySqlDataReader = Nothing
        Try
            If nextvh Then
                ' Voucher numbers filter and order the rows (as numbers, VoucherNo being text).
                ' The lowest of the higher voucher numbers wins. Val gives 0 for a blank or
                ' non-numeric box, so Next then searches from the start.
                sql = "SELECT TrnasID,VoucherNo FROM journaltrn WHERE VoucherNo>" & Val(txtVoucher.Text).ToString & " AND CompanyID=" & COMPANYID.ToString & " AND mnuType=" & _MNU_TYPE & " ORDER BY VoucherNo+0 LIMIT 1;"
            Else
                ' The highest of the lower voucher numbers wins. With the box at "15" and vouchers
                ' 3, 12 and 20, Previous picks 12 and Next picks 20; a blank box searches below 0.
                sql = "SELECT TrnasID,VoucherNo FROM journaltrn WHERE VoucherNo<" & Val(txtVoucher.Text).ToString & " AND CompanyID=" & COMPANYID.ToString & " AND mnuType=" & _MNU_TYPE & " ORDER BY VoucherNo+0 DESC LIMIT 1;"
            End If
            Using cmd As New MySqlCommand(sql, CONN)
                rr = cmd.ExecuteReader
                ' LIMIT 1 means at most one row is read; when no row comes back, the box keeps its
                ' number and 0 is returned.
                Do While rr.Read()
                    If rr.HasRows Then
                        If Not rr.IsDBNull(0) Then
                            ' Moving the box to the found number lets the next click step on from
                            ' there, since the search always starts from the box text.
                            txtVoucher.Text = rr.GetString("VoucherNo")
                            iReturn = rr.GetInt32("TrnasID")
                        End If
                    End If
                Loop
            End Using
        Catch ex As Exception
            ' Returning 0 on error keeps the click handlers from loading anything.
            iReturn = 0
            XtraMessageBox.Show("[GetNextVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The reader is closed on every path, so CONN can run PrepareToLoadVoucher's query
            ' next; a MySQL connection allows only one open reader at a time.
            If Not IsNothing(rr) Then
                rr.Close()
            End If
        End Try
        Return iReturn
    End Function

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        ' The direction is recorded before loading so that SetRecordsMove can later repeat a
        ' Previous step.
        Dim iNextVh As Integer = GetNextVoucher(False)
        If iNextVh > 0 Then
            txtVoucher.Tag = iNextVh
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadVoucher()
            btnPrevious.Focus()
        End If
    End Sub
    '================================================
    ' MENUS
    '================================================
    Private Sub LoadMenus(ByVal menuName As String)
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim cmbItemList As ComboBoxItemCollection = cmbMenus.Properties.Items
        Dim row As DataRow
        Try
            ' Only menu types 500 to 599 are offered, in type order.
            sql = "SELECT MenuType,MenuDesc FROM menumaster WHERE (MenuType BETWEEN 500 AND 599) ORDER BY MenuType;"
            Using da As New MySqlDataAdapter(sql, CONN)
                da.Fill(dt)
            End Using
            cmbItemList.BeginUpdate()
            cmbItemList.Clear()
            For Each row In dt.Rows
                ' Each item shows the upper-cased description and carries the MenuType as its id,
                ' which cmbMenus_SelectedIndexChanged copies to _MNU_TYPE.
                cmbItemList.Add(New ItemData1(row("MenuDesc").ToString.ToUpper, CInt(row("MenuType")), ""))
            Next
            cmbItemList.EndUpdate()
            ' Setting SelectedIndex can raise cmbMenus_SelectedIndexChanged, which changes
            ' _MNU_TYPE and starts a new voucher. An empty name picks the first item.
            If menuName.Trim.Length = 0 Then
                cmbMenus.SelectedIndex = 0
            Else
                For y As Integer = 0 To cmbMenus.Properties.Items.Count - 1
                    ' Items are compared by their ToString text, both sides upper-cased, and the
                    ' first match wins; with no match the current selection is left alone.
                    If cmbMenus.Properties.Items.Item(y).ToString.ToUpper = menuName.ToUpper Then
                        cmbMenus.SelectedIndex = y
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadMenus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' The caption acts as the button's mode: only when it reads exactly this text does a click
        ' start a new voucher instead of stepping forward.
        If btnNext.Text = "New [Ctrl+PgUp]" Then
            lblMsg.Text = ""
            PrepareToNewVoucher()
        Else
            Dim iNextVh As Integer = GetNextVoucher()
            If iNextVh > 0 Then
                txtVoucher.Tag = iNextVh
                PrepareToLoadVoucher()
                ' Unlike Previous, the direction is recorded here after the load.
                BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
                btnNext.Focus()
            End If
        End If
    End Sub

    Private Sub PrepareToNewVoucher()
        Try
            ' Clears the per-voucher values cached by PrepareToLoadVoucher so that a new entry
            ' does not inherit them.
            _billid = 0
            _alcode = 0
            _alrate = 0
            _alonamount = 0
            _bbalance = 0
            _autopost = "0"
            _REC1TICK = "0"
            _REC1CLDT = "26/05/1979"
            _REC2TICK = "0"
            _REC2CLDT = "26/05/1979"
            _RECSLIP = ""

            btnDelete.Enabled = False
            ' Tag 0 marks an unsaved voucher: printing is skipped and leaving the on-amount or
            ' percentage boxes recalculates the amount.
            txtVoucher.Tag = 0
            EDIT_MODE = False
            ' The voucher number is filled from GetLastVoucherNo(True).
            txtVoucher.Text = CStr(GetLastVoucherNo(True))
            TXTAMT.Text = CStr(0)
            TXT_ON_AMT.Text = 0.0.ToString
            TXT_PERCENATEG.Text = 0.0.ToString
            txtCrRmk.Text = ""
            txtDate.Focus()
            ManagePreNextButns()
        Catch ex As Exception
            XtraMessageBox.Show("[PrepareToNewVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' With pVHNO left at 0, the voucher whose TrnasID is in txtVoucher.Tag is loaded; a non-zero
    ''' pVHNO loads by voucher number within the current menu type and company instead.
    ''' </summary>
    Private Sub PrepareToLoadVoucher(Optional ByVal pVHNO As Integer = 0)
        Dim dt As New DataTable
        Dim sqlstr As String = ""
        Dim recStatus() As String
        Try
            lblMsg.Text = ""
            _billid = 0
            _alcode = 0
            _alrate = 0
            _alonamount = 0
            _bbalance = 0
            _autopost = "0"
            If pVHNO = 0 Then
                ' The left joins keep the journaltrn row even when journaltrn_trans or an account
                ' has no match, and ifnull then gives 0 ids, a zero amount and single-space names
                ' and remarks.
                sqlstr = "select `journaltrn`.auto_post, `journaltrn`.trnasid as id,`journaltrn`.voucherno as vhno,`journaltrn`.transdate as trdate, `journaltrn`.billcheq as refno, ifnull(debitac.trnasid,0) as dr_ac_id,ifnull(concat(debitac.acname,' [',debitac.accode,']'),space(1)) as dr_ac_name,ifnull(creditac.trnasid,0) as cr_ac_id,ifnull(concat(creditac.acname,' [',creditac.accode,']'),space(1)) as cr_ac_name, ifnull(`journaltrn_trans`.amount,0) as amt, ifnull(`journaltrn_trans`.remarks,space(1)) as dr_rem,ifnull(`journaltrn_trans`.crremark,space(1)) as cr_rem,journaltrn_trans.* from `journaltrn` left join `journaltrn_trans` on (`journaltrn`.trnasid = `journaltrn_trans`.mastertransid) left join `accountmaster` debitac on (`journaltrn_trans`.mainacid = debitac.trnasid) left join `accountmaster` creditac on (`journaltrn_trans`.partyacid = creditac.trnasid) where (`journaltrn`.trnasid = " & Val(txtVoucher.Tag) & ");"
            Else
                sqlstr = "select `journaltrn`.auto_post,`journaltrn`.trnasid as id,`journaltrn`.voucherno as vhno,`journaltrn`.transdate as trdate, `journaltrn`.billcheq as refno, ifnull(debitac.trnasid,0) as dr_ac_id,ifnull(concat(debitac.acname,' [',debitac.accode,']'),space(1)) as dr_ac_name,ifnull(creditac.trnasid,0) as cr_ac_id,ifnull(concat(creditac.acname,' [',creditac.accode,']'),space(1)) as cr_ac_name, ifnull(`journaltrn_trans`.amount,0) as amt, ifnull(`journaltrn_trans`.remarks,space(1)) as dr_rem,ifnull(`journaltrn_trans`.crremark,space(1)) as cr_rem,journaltrn_trans.* from `journaltrn` left join `journaltrn_trans` on (`journaltrn`.trnasid = `journaltrn_trans`.mastertransid) left join `accountmaster` debitac on (`journaltrn_trans`.mainacid = debitac.trnasid) left join `accountmaster` creditac on (`journaltrn_trans`.partyacid = creditac.trnasid) where (`journaltrn`.voucherno = " & pVHNO & ") and (journaltrn.mnutype=" & _MNU_TYPE & ") and (journaltrn.companyid=" & COMPANYID.ToString & ");"
            End If
            Using da As New MySqlDataAdapter(sqlstr, CONN)
                da.Fill(dt)
            End Using
            ' Only the first row is used; Tag and the box are reset from it, so a load by number
            ' also leaves the TrnasID in Tag.
            If dt.Rows.Count > 0 Then
                txtVoucher.Tag = dt.Rows(0).Item("ID")
                txtVoucher.Text = CStr(dt.Rows(0).Item("VHNO"))
                ' The stored date is parsed with the current culture and shown as dd/MM/yyyy, so
                ' the value 2024-03-07 shows as 07/03/2024.
                txtDate.Text = DateTime.Parse(CStr(dt.Rows(0).Item("TRDATE"))).ToString("dd/MM/yyyy")
                TXTAMT.Text = CStr(dt.Rows(0).Item("AMT"))
                txtRefNo.Text = CStr(dt.Rows(0).Item("REFNO"))
                If Val(dt.Rows(0).Item("debit")) = 1 Then
                    TXT_DEBITAC.Text = CStr(dt.Rows(0).Item("dr_ac_name"))
                    TXT_DEBITAC.Tag = Val(dt.Rows(0).Item("DR_AC_ID"))
                    TXT_CREDITAC.Text = CStr(dt.Rows(0).Item("cr_ac_name"))
                    TXT_CREDITAC.Tag = Val(dt.Rows(0).Item("CR_AC_ID"))
                Else
                    TXT_DEBITAC.Text = CStr(dt.Rows(0).Item("dr_ac_name"))
                    TXT_DEBITAC.Tag = Val(dt.Rows(0).Item("DR_AC_ID"))
                    TXT_CREDITAC.Text = CStr(dt.Rows(0).Item("cr_ac_name"))
                    TXT_CREDITAC.Tag = Val(dt.Rows(0).Item("CR_AC_ID"))
                End If
                txtDrRemark.Text = CStr(dt.Rows(0).Item("DR_REM"))
                txtCrRmk.Text = CStr(dt.Rows(0).Item("CR_REM"))


                ' These come from the journaltrn_trans.* columns and are kept in form fields,
                ' which PrepareToNewVoucher resets.
                _billid = CInt(dt.Rows(0)("billid"))
                _alcode = CInt(dt.Rows(0)("alcode"))
                _alrate = CDbl(dt.Rows(0)("alrate"))
                _alonamount = CDbl(dt.Rows(0)("alonamount"))
                _bbalance = CInt(dt.Rows(0)("bbalance"))
                _autopost = CStr(dt.Rows(0)("AUTO_POST"))

                ' Both values are shown with three decimals, so a rate of 2.5 shows as 2.500.
                TXT_PERCENATEG.Text = _alrate.ToString("0.000")
                TXT_ON_AMT.Text = _alonamount.ToString("0.000")


                'LOAD FROM LEDGER ENTRY
                recStatus = _COMN_FNC.GetLedgerEntryStatus(1, CInt(txtVoucher.Text), COMPANYID, _MNU_TYPE, CONN).Split(CChar(";"))
                ' The status string is split on ';'. Side 1 supplies the tick, the clearing date
                ' and the slip, and side 2 supplies only the first two. Both calls pass the
                ' voucher number from the box, not the TrnasID.
                _REC1TICK = recStatus(0)
                _REC1CLDT = recStatus(1)
                _RECSLIP = recStatus(2)
                recStatus = _COMN_FNC.GetLedgerEntryStatus(2, CInt(txtVoucher.Text), COMPANYID, _MNU_TYPE, CONN).Split(CChar(";"))
                _REC2TICK = recStatus(0)
                _REC2CLDT = recStatus(1)
                ' Edit mode and Delete are switched on only after every field has loaded without
                ' error.
                EDIT_MODE = True
                btnDelete.Enabled = True
                SetGARRETRAStatus(CInt(dt.Rows(0)("VHNO")))
                ManagePreNextButns()
            Else
                ' When no row matches, the form's fields keep their previous contents, but edit
                ' mode and Delete are switched off.
                btnDelete.Enabled = False
                EDIT_MODE = False
                XtraMessageBox.Show("There is no journal voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrepareToLoadVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
            recStatus = Nothing
        End Try
    End Sub

    Private Sub SetGARRETRAStatus(ByVal vhno As Integer)
        Dim sql As String = ""
        Dim dtGARRETRA As DataTable
        Try
            lblMsg.Text = ""
            ' Counts the garretra rows for this voucher number, company and menu type.
            sql = "select TrnasID from garretra where (VoucherNo=" & vhno & ") and (CompanyID=" & COMPANYID & ") and (MenuType=" & _MNU_TYPE & ");"
            dtGARRETRA = Services.ExecuteQuery(sql, CONN).Tables(0)
            ' A complete voucher has exactly two garretra rows, one per side. Zero or one row
            ' means a side is missing, and more than two are reported as duplicates.
            Select Case dtGARRETRA.Rows.Count
                Case 0
                    lblMsg.Text = "Entry missing. Please save it."
                Case 1
                    lblMsg.Text = "One side entry missing. Please save it."
                Case 2
                    lblMsg.Text = "OK"
                Case Else
                    lblMsg.Text = "Duplicate entries."
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GetGARRETRAStatus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the last Previous or Next step, or starts a new voucher when that direction's button
    ''' is disabled.
    ''' </summary>
    Private Sub SetRecordsMove()
        Try
            ' Only the Tag is cleared; the step still starts from the number in txtVoucher.Text.
            ' With "12" in the box, MOVE_PREVIOUS and Previous enabled, the voucher below 12 is
            ' loaded.
            txtVoucher.Tag = 0
            Select Case BILL_MOVE_SELECTED_ACTION
                Case "MOVE_PREVIOUS"
                    If Not btnPrevious.Enabled Then
                        PrepareToNewVoucher()
                    Else
                        btnPrevious.PerformClick()
                    End If
                ' Covers MOVE_NEXT and any other value, including an empty one.
                Case Else
                    If Not btnNext.Enabled Then
                        PrepareToNewVoucher()
                    Else
                        btnNext.PerformClick()
                    End If
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[SetRecordsMove]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmbMenus_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbMenus.SelectedIndexChanged
        Try
            Dim selecteditem As ItemData1 = CType(cmbMenus.SelectedItem, ItemData1)
            ' Voucher numbers are searched per menu type, so a change of menu drops the shown
            ' voucher and starts a new one.
            _MNU_TYPE = selecteditem.ItemDataID
            PrepareToNewVoucher()
        Catch ex As Exception
            XtraMessageBox.Show("[Menu Changed]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_company_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_company.SelectedIndexChanged
        Try
            Dim tt As ItemData2 = CType(cmb_company.SelectedItem, ItemData2)
            ' The selected item's b becomes COMPANYID, and a new voucher starts because every
            ' voucher query filters by company.
            COMPANYID = tt.b
            PrepareToNewVoucher()
        Catch ex As Exception
            XtraMessageBox.Show("[Company Changed]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtDrRemark_Leave(sender As Object, e As EventArgs) Handles txtDrRemark.Leave
        ' The debit remark is copied only when the credit remark is blank or whitespace, so a
        ' typed credit remark is never overwritten.
        If txtCrRmk.Text.Trim.Length = 0 Then
            txtCrRmk.Text = txtDrRemark.Text
        End If
    End Sub

    Private Sub txtAmt_Enter(sender As Object, e As EventArgs) Handles TXTAMT.Enter
        TXTAMT.SelectAll()
    End Sub

    Private Sub TXT_ON_AMT_Enter(sender As Object, e As EventArgs) Handles TXTAMT.Enter, TXT_ON_AMT.Enter, TXT_PERCENATEG.Enter
        CType(sender, TextEdit).SelectAll()
    End Sub

    Private Sub TXT_ON_AMT_Leave(sender As Object, e As EventArgs) Handles TXT_ON_AMT.Leave, TXT_PERCENATEG.Leave
        ' Only an unsaved voucher (Tag 0) is recalculated; a loaded voucher keeps its stored
        ' amount.
        If Val(txtVoucher.Tag) = 0 Then
            If Val(TXT_PERCENATEG.Text) = 0 Then
                TXTAMT.Text = TXT_ON_AMT.Text
            Else
                ' With an on-amount of 1000 and a percentage of 1.75, the amount becomes 1000 ×
                ' 1.75 / 100 = 17.5, rounded to two places.
                TXTAMT.Text = CStr(Math.Round((Val(TXT_ON_AMT.Text) * Val(TXT_PERCENATEG.Text) / 100), 2))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by the debit and credit boxes. The chosen account's name goes in the Text and its
    ''' P_ID in the Tag, and a Tag of 0 means no account has been chosen.
    ''' </summary>
    Private Sub TXT_DEBITAC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_CREDITAC.KeyPress, TXT_DEBITAC.KeyPress
        Dim acLst As New acLister(CONN)
        Dim ctrl As TextEdit = CType(sender, TextEdit)
        Dim accounttype As Integer = 0
        ' Any exception during a lookup is swallowed without a message.
        Try
            ' Upper-casing first lets lower-case letters fall into the 65 to 90 range too.
            Select Case Asc(e.KeyChar.ToString.ToUpper)
                Case 46 'PERIOD - CLEAR
                    ctrl.Text = ""
                    ctrl.Tag = 0
                ' A letter opens the account lister seeded with that letter, across all account
                ' types for the current company, and the letter itself is not typed.
                Case 65 To 90  'LETTERS FROM A TO Z
                    e.Handled = True
                    Dim dt As DataTable = acLst.xShow(MdiParent, e.KeyChar, ACCOUNTTYPES.ALL, accounttype, COMPANYID, True, 0, "")
                    If Not IsNothing(dt) Then
                        ctrl.Text = CStr(dt.Rows(0)("PARTY"))
                        ctrl.Tag = dt.Rows(0)("P_ID")
                    End If
                    acLst.Dispose()
                    ' Focus moves on whether or not an account was picked.
                    SendKeys.Send("{TAB}")
                ' Space opens the lister seeded with whatever text the box already holds.
                Case 32 'SPACE
                    e.Handled = True
                    Dim dt As DataTable = acLst.xShow(MdiParent, ctrl.Text, ACCOUNTTYPES.ALL, accounttype, COMPANYID, True, 0, "")
                    If Not IsNothing(dt) Then
                        ctrl.Text = CStr(dt.Rows(0)("PARTY"))
                        ctrl.Tag = dt.Rows(0)("P_ID")
                    End If
                    acLst.Dispose()
                    SendKeys.Send("{TAB}")
                Case 13 'ENTER
                    ' Enter opens the lister only when no account is chosen yet; either way focus
                    ' moves to the next control.
                    If Val(ctrl.Tag) = 0 Then
                        e.Handled = True
                        Dim dt As DataTable = acLst.xShow(MdiParent, ctrl.Text, ACCOUNTTYPES.ALL, accounttype, COMPANYID, True, 0, "")
                        If Not IsNothing(dt) Then
                            ctrl.Text = CStr(dt.Rows(0)("PARTY"))
                            ctrl.Tag = dt.Rows(0)("P_ID")
                        End If
                        acLst.Dispose()
                    End If
                    SendKeys.Send("{TAB}")
            End Select
        Catch
        Finally
            acLst = Nothing
            ctrl = Nothing
        End Try
    End Sub

    Private Sub Btn_Preview_Click(sender As Object, e As EventArgs) Handles Btn_Preview.Click
        ' Only a loaded voucher (non-zero Tag) can be printed or previewed.
        If txtVoucher.Tag <> 0 Then
            Print(True)
        End If
    End Sub

    Private Sub Btn_Print_Click(sender As Object, e As EventArgs) Handles Btn_Print.Click
        If txtVoucher.Tag <> 0 Then
            Print(False)
        End If
    End Sub

    Private Sub Print(preview As Boolean)
        ' The report is filtered by the voucher's TrnasID, not its voucher number.
        Dim REPORTID As Integer = CInt(txtVoucher.Tag)
        Dim rptr As GARRETRA.Printer.Printer = Nothing
        Try
            Cursor = Cursors.WaitCursor
            ' Printing happens only from the entry tab (index 0); from any other tab nothing is
            ' printed.
            Select Case TabCtrl.SelectedTabPageIndex
                Case 0
                    rptr = New GARRETRA.Printer.Printer(Me.CONN, GARRETRA.Common.Enumerations.PRINTMODEL.OTRN_OJournal, 0, 0, Me.COMPANYID)
                    rptr.ReportEmailBody = ""
                    rptr.ReportEmailSubject = ""
                    rptr.ReportLayoutComboboxEdit = Me.CmbReportLayout
                    rptr.ReportLayoutRepxFileName = CmbReportLayout.Text
                    rptr.ReportParamSelectedCompanies = COMPANYID.ToString
                    rptr.ReportParamTitle = ""
                    rptr.ReportParamPeriod = ""
                    rptr.ReportParamWhere = "where (journaltrn.trnasid=" & REPORTID & ")"
                    rptr.ReportParamHaving = ""
                    If preview Then
                        ' A successful preview switches to tab 1, where SASPREVIEW shows the
                        ' report.
                        If rptr.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                            TabCtrl.SelectedTabPageIndex = 1
                            SASPREVIEW.Select()
                            SASPREVIEW.Focus()
                        End If
                    Else
                        ' After a successful direct print, the form moves straight on to a new
                        ' voucher.
                        If rptr.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.DirectPrint, Nothing, True, 1) Then
                            Me.PrepareToNewVoucher()
                            txtDate.Focus()
                        End If
                    End If
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[Print]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rptr = Nothing
            ' The wait cursor is reset even when the report fails.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub Btn_Back_Click(sender As Object, e As EventArgs) Handles Btn_Back.Click
        ' Acts only on the preview tab. The layout list is reloaded if the report folder exists,
        ' keeping the current layout name, and then the form returns to entry with a new voucher.
        If TabCtrl.SelectedTabPageIndex = 1 Then
            If System.IO.Directory.Exists(Me._ReportPath) Then
                _COMN_FNC.LoadLayouts(Me.CmbReportLayout, Me._ReportPath, CmbReportLayout.Text, True, False, 0, Nothing, False)
            End If
            TabCtrl.SelectedTabPageIndex = 0
            Me.PrepareToNewVoucher()
            txtDate.Focus()
        End If
    End Sub

End Class
