' Runs the DD/LR return entry screen for the agency module. SetCtrls prepares the controls, loads
' the user's companies, layouts and saved input languages, and ends in ClearValues. From there the
' user picks one DD through the lister form, which fills the fields and control Tags. Save then
' validates, stores the return through SaveDDLRReturn and rolls back the matching receipt,
' accounts and bill records in UpdateEntryVouchers, before it handles the challan, prints and
' clears. All queries share the single _CONN connection, and the row IDs travel between steps only
' in the Tag properties of the text boxes.
Imports GARRETRA.Core
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraDDR
    Inherits XtraForm

#Region " Form Events "

    ''' <summary>
    ''' Returns True only when every setup step finishes. If a step throws, the error is shown with
    ''' a "[SetCtrls]" prefix and False is returned.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim bRet As Boolean = False
        Dim sDirectoryPath As String = My.Application.Info.DirectoryPath & "\Reports\DDRREPO"
        ' Only the part before the first ";" of the stored default print format is kept as the
        ' layout name, so a stored value "A;B" gives "A".
        Dim sDefaultLayout As String = _COMNFNC.GetDefaultPrintFormat(_MNUTYPE, Val(CMB_COMPANY.Tag), _CONN, "", -1, True).Split(";")(0)
        Try
            ' The language captured here is restored each time the form is activated, so it must
            ' be set before the form is first shown.
            _LastLanguage = InputLanguage.DefaultInputLanguage
            LoadCompanies()
            TXT_COMM_PAID_AMT.Enabled = False
            CMB_ETYPE.SelectedIndex = 0
            TXT_DATE.Value = Now.ToString("dd/MM/yyyy")
            _COMNFNC.LoadLayouts(CMB_LAYOUT, sDirectoryPath, sDefaultLayout, False, False, 0, Nothing, False)
            ' The remark combo copies the reason combo's items, so both offer the same languages.
            ' This must run before either SelectedIndex is set.
            CMB_LANG_REMARK.Properties.Items.AddRange(CMB_LANG_REASON.Properties.Items)
            ' Saved language names are applied only when IsGoogleIMEInstalled is true. Otherwise,
            ' or when applying a saved name throws, both combos fall back to index 0.
            If _COMNFNC.IsGoogleIMEInstalled Then
                Try
                    If My.Settings.LNG_AGDDR_RESON.Trim.Length = 0 Then
                        CMB_LANG_REASON.SelectedIndex = 0
                    Else
                        CMB_LANG_REASON.Text = My.Settings.LNG_AGDDR_RESON
                    End If
                    If My.Settings.LNG_AGDDR_REMARK.Trim.Length = 0 Then
                        CMB_LANG_REMARK.SelectedIndex = 0
                    Else
                        CMB_LANG_REMARK.Text = My.Settings.LNG_AGDDR_REMARK
                    End If
                Catch ex As Exception
                    CMB_LANG_REASON.SelectedIndex = 0
                    CMB_LANG_REMARK.SelectedIndex = 0
                End Try
            Else
                CMB_LANG_REASON.SelectedIndex = 0
                CMB_LANG_REMARK.SelectedIndex = 0
            End If
            ' Runs last so that the voucher number is computed for the company selected by
            ' LoadCompanies.
            ClearValues()
            bRet = True
        Catch ex As Exception
            bRet = False
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Each company item keeps the name and the "TrnasID" value as ItemDataID. Selecting the item
    ''' that matches the current company fires SelectedIndexChanged, which updates _COMPNAYID and
    ''' clears the form.
    ''' </summary>
    Private Sub LoadCompanies()
        Try
            With CMB_COMPANY
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each drow As DataRow In _COMNFNC.GetCompaniesBasedOnUser(_USERID, _CONN).Rows
                    .Properties.Items.Add(New ItemData1(drow("CoName"),
                                                      drow("TrnasID"), ""))
                Next
                .Properties.EndUpdate()
                For i As Integer = 0 To .Properties.Items.Count - 1
                    ' The names are compared in upper case, so "Abc" matches "ABC". If no item
                    ' matches, the selection is left as it was.
                    If .Properties.Items(i).ToString.ToUpper = _Services.GetCompanyName(_COMPNAYID, _CONN, "").ToUpper Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCompanies]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' _COMPNAYID set here decides which company's next voucher number ClearValues fetches.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        Dim _itm As ItemData1
        _itm = CMB_COMPANY.Properties.Items(CMB_COMPANY.SelectedIndex)
        _COMPNAYID = _itm.ItemDataID
        ClearValues()
    End Sub

    ''' <summary>
    ''' Restores the system default input language and releases the helper references. The Finally
    ''' block closes _CONN even when disposal throws, and errors inside the Try are ignored.
    ''' </summary>
    Private Sub CloseMe()
        Try
            InputLanguage.CurrentInputLanguage = InputLanguage.DefaultInputLanguage
            _Services = Nothing
            _COMNFNC = Nothing
            _DataServer = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the language captured in SetCtrls whenever the form regains focus.
    ''' </summary>
    Private Sub xtraDDR_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        InputLanguage.CurrentInputLanguage = _LastLanguage
    End Sub

    ''' <summary>
    ''' Resets to the system default language so other windows do not inherit this form's language.
    ''' </summary>
    Private Sub xtraDDR_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        InputLanguage.CurrentInputLanguage = InputLanguage.DefaultInputLanguage
    End Sub

    Private Sub xtraDDR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Draws a separator 4 pixels below BTN_SRC_DD, from x=1 to x=800. For example, a button with
    ''' Top 10 and Height 25 puts the line at y=39.
    ''' </summary>
    Private Sub GroupControl1_Paint(sender As Object, e As PaintEventArgs) Handles GroupControl1.Paint
        e.Graphics.DrawLine(Pens.LightGray, 1, BTN_SRC_DD.Top + BTN_SRC_DD.Height + 4, 800, BTN_SRC_DD.Top + BTN_SRC_DD.Height + 4)
    End Sub

    ''' <summary>
    ''' The button's text chooses its action. "Close [F9]", which ClearValues sets, closes the form,
    ''' and any other text clears the entry instead. The text is compared in upper case.
    ''' </summary>
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        If BTN_CLOSE.Text.ToUpper = "CLOSE [F9]" Then
            Me.Close()
        Else
            ClearValues()
        End If
    End Sub

    ''' <summary>
    ''' F9 and F3 act only with no modifier keys, and S and D only with Ctrl alone. Each shortcut
    ''' goes through the button's click rather than calling the handlers directly.
    ''' </summary>
    Private Sub xtraDDR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F3 Then BTN_SRC_DD.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.D Then BTN_DELETE.PerformClick()
    End Sub

    ''' <summary>
    ''' xShow returns Nothing when no DD is chosen, and in that case no field is touched. Only the
    ''' first returned row is read.
    ''' </summary>
    Private Sub BTN_SRC_DD_Click(sender As Object, e As EventArgs) Handles BTN_SRC_DD.Click
        Dim _Frm As xtraagddlister
        Dim dTable As DataTable
        Cursor = Cursors.WaitCursor
        _Frm = New xtraagddlister(_CONN)
        dTable = _Frm.xShow(Me.MdiParent)
        If IsNothing(dTable) = False Then
            TXT_PAY_VH.Text = dTable.Rows(0).Item("RECD_VHNO")
            TXT_PAY_VH.Tag = dTable.Rows(0).Item("RECD_ID")
            TXT_BIL_NO.Text = dTable.Rows(0).Item("BNO")
            TXT_BIL_NO.Tag = dTable.Rows(0).Item("BILLID")
            TXT_COMPANY.Text = dTable.Rows(0).Item("CONAME")
            TXT_COMPANY.Tag = dTable.Rows(0).Item("COID")
            TXT_CUSTOMER.Text = dTable.Rows(0).Item("CUST")
            ' The IDs are read through ToString and Val, so a null customer or supplier ID becomes
            ' 0.
            TXT_CUSTOMER.Tag = Val(dTable.Rows(0).Item("CUST_ID").ToString)
            TXT_CUST_CITY.Text = dTable.Rows(0).Item("CUST_CITY")
            TXT_SUPPLER.Text = dTable.Rows(0).Item("SUPP")
            TXT_SUPPLER.Tag = Val(dTable.Rows(0).Item("SUPP_ID").ToString)
            TXT_SUPP_CITY.Text = dTable.Rows(0).Item("SUPP_CITY")
            TXT_DD_NO.Text = dTable.Rows(0).Item("DDNO")
            TXT_DD_NO.Tag = dTable.Rows(0).Item("PAYRECD_ID")
            ' The DD date is shown as a short date string. Save and UpdateEntryVouchers later
            ' parse this text back with Date.Parse.
            TXT_DDDT.Text = DateTime.Parse(dTable.Rows(0).Item("DDDATE")).ToShortDateString
            TXT_BANK.Text = dTable.Rows(0).Item("BANK")
            TXT_DD_AMT.Text = Val(dTable.Rows(0).Item("DDAMT")).ToString("0.00")
            ' The voucher number is fetched again for the DD's own company (COID from the lister),
            ' which can differ from the company in CMB_COMPANY.
            TXT_VHNO.Text = _Services.GetMaxNo("ddretmst_ag", "VHNO", "COID=" & Val(TXT_COMPANY.Tag), _CONN)
            ' A default remark is built only when the remark is blank. The amount is rounded to a
            ' whole number, so 1250.40 ends the remark with "1250".
            If TXT_REMARK.Text.Trim.Length = 0 Then TXT_REMARK.Text = "DDR-" & Date.Parse(TXT_DATE.Text).ToString("dd/MM/yy") & " - " & Val(TXT_DD_AMT.Text).ToString("0")
            ' When commission paid is already ticked, the paid amount copies the DD amount.
            ' Otherwise it is set to 0.00.
            If CHK_COMM_PAID.Checked = True Then
                TXT_COMM_PAID_AMT.Text = TXT_DD_AMT.Text
            Else
                TXT_COMM_PAID_AMT.Text = "0.00"
            End If
            ' Blocks a second DD from being picked into the same entry until ClearValues enables
            ' the search button again.
            BTN_SRC_DD.Enabled = False
            BTN_SRC_DD.Refresh()
            BTN_SAVE.Enabled = True
            TXT_SMAN.Select()
            TXT_SMAN.Focus()
        End If
        ' The lister is disposed whether or not a row was chosen.
        _Frm.Dispose()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Nothing is saved unless ValidateEntries passes. A returned ID of 0 means the return was not
    ''' stored, and the voucher updates are then skipped. The challan, print and clear steps run
    ''' only after UpdateEntryVouchers succeeds.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        Dim iDDRID As Integer = 0
        Dim sBC As String
        Dim sDD As String
        Dim sCP As String
        Dim bRet As Boolean
        PBAR.Properties.Stopped = False
        Application.DoEvents()
        If ValidateEntries() = True Then
            sBC = IIf(CHK_BILL_PAID.Checked, "1", "0")
            sDD = IIf(CHK_DD_RET.Checked, "1", "0")
            sCP = IIf(CHK_COMM_PAID.Checked, "1", "0")
            ' Sets the connection's character set to utf8 before the insert, so reason and remark
            ' text typed through the input languages is stored as typed.
            _Services.ExecuteQuery("SET NAMES utf8;", True, _CONN)
            iDDRID = _DataServer.SaveDDLRReturn(Val(TXT_VHNO.Tag), TXT_VHNO.Text, Date.Parse(TXT_DATE.Text), TXT_PAY_VH.Text, TXT_BIL_NO.Text, Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLER.Tag), TXT_DD_NO.Text, Date.Parse(TXT_DDDT.Text), TXT_BANK.Text, Val(TXT_DD_AMT.Text), TXT_REASONS.Text, TXT_REMARK.Text, sBC, sDD, sCP, Val(TXT_PAY_VH.Tag), Val(TXT_BIL_NO.Tag), Val(TXT_COMPANY.Tag), Val(TXT_DD_NO.Tag), _USERID, Val(TXT_COMM_PAID_AMT.Text), CMB_ETYPE.SelectedIndex, Val(TXT_SMAN.Tag), _CONN)
            If iDDRID <> 0 Then
                bRet = UpdateEntryVouchers()
                If bRet = True Then
                    ManageSaleChallan()
                    PrintCall(iDDRID)
                    ClearValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints the saved return using the AG_DDR_REPO model and the chosen layout, filtered to the
    ''' new ID. The blank report parameters are set to a single space. Errors are shown but not
    ''' rethrown, so the save flow still reaches ClearValues.
    ''' </summary>
    Private Sub PrintCall(ddrid As Integer)
        Dim _rptCore As GARRETRA.Printer.Printer
        Try
            _rptCore = New GARRETRA.Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.AG_DDR_REPO, ddrid, _MNUTYPE, Val(TXT_COMPANY.Tag))
            _rptCore.ReportParamGroupby = " "
            _rptCore.ReportParamHaving = " "
            _rptCore.ReportParamOrderby = " "
            _rptCore.ReportParamPeriod = " "
            _rptCore.ReportParamTitle = " "
            _rptCore.ReportLayoutComboboxEdit = CMB_LAYOUT
            _rptCore.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            ' The where clause filters ddretmst_ag on TrnasID, so only the record just saved is
            ' printed.
            _rptCore.ReportParamWhere = " where ddretmst_ag.`TrnasID`=" & ddrid & " "
            _rptCore.ReportParamSelectedCompanies = Val(TXT_COMPANY.Tag)
            _rptCore.ReportPrint(Nothing, Common.Enumerations.PrintMethod.Printing, Nothing, True, 1)
            ' Follows ReportPrint inside the same Try, so the chosen layout becomes the default
            ' only when printing did not throw.
            _COMNFNC.SetDefaultPrintFormat(_MNUTYPE, Val(CMB_COMPANY.Tag), CMB_LAYOUT.Text, _CONN, "", -1)
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Rolls the bill back in steps, and each step runs only if the previous query succeeded. It
    ''' returns True only when the final agency update succeeds, or when there is no slip number to
    ''' update. A failed delete of the receipt rows returns False without a message.
    ''' </summary>
    Private Function UpdateEntryVouchers() As Boolean
        Dim bRet As Boolean = False
        Dim sQry As String = ""
        Dim iVhid As Integer = Val(TXT_PAY_VH.Tag)
        Dim iBillID As Integer = Val(TXT_BIL_NO.Tag)
        Dim sDDNo As String = MySqlHelper.EscapeString(TXT_DD_NO.Text)
        ' The DD date is rewritten as yyyy/MM/dd so it can be compared with the stored cheque
        ' dates.
        Dim sDDDate As String = Date.Parse(TXT_DDDT.Text).ToString("yyyy/MM/dd")
        Dim iDDRet As Integer = IIf(CHK_DD_RET.Checked, 1, 0)
        Dim iCOMM As Integer = IIf(CHK_COMM_PAID.Checked, 1, 0)
        ' The pending flag is the inverse of the bill-paid box: "0" when the bill is paid and "1"
        ' when it is not.
        Dim sPEND As String = IIf(CHK_BILL_PAID.Checked, "0", "1")
        Dim dRcAmount As Double = 0
        Dim bDelAccounts As Boolean = False
        Try
            ' Removes only this DD's receipt rows (typeid -1), matched on receipt ID, slip, cheque
            ' number and cheque date.
            sQry = "delete from recdtrn_trans_ag where (trnasid=" & Val(TXT_DD_NO.Tag) & ") and (slipid=" & iVhid & ") and " &
                    "(billorcheqno='" & sDDNo & "') and (billorchqdate='" & sDDDate & "') and (typeid=-1); commit;"
            If _Services.ExecuteQuery(sQry, True, _CONN) = True Then
                ' Computed after the delete, so the amount covers only the receipts that remain
                ' for this slip and bill.
                dRcAmount = GetRecdAmount(iVhid, iBillID)
                If dRcAmount > 0 Then ' collection exists
                    bDelAccounts = False
                Else ' if collection is not exists then check whether payment exists in accounts or not
                    If IsTransactionExist(iVhid, iBillID) = False Then
                        bDelAccounts = True
                    Else
                        bDelAccounts = False
                    End If
                End If
                ' Removes the accounts rows for this cheque that carry alcode -1 and menutype
                ' 3002.
                sQry = "delete from garretra_agency where (billid=" & iBillID & ") and (chequedate='" & sDDDate & "') and " &
                    "(chequeno='" & sDDNo & "') and (alcode=-1) and (slipid=" & iVhid & ") and (menutype=3002); commit;"
                If _Services.ExecuteQuery(sQry, True, _CONN) = True Then
                    ' Writes the remaining received amount back to the bill, along with the
                    ' escaped remark and the commission, return and pending flags.
                    sQry = "update billmaster set recpayamount=" & dRcAmount & ",rgbillids='" & MySqlHelper.EscapeString(TXT_REMARK.Text) & "',catid=" & iCOMM & ",cat_pcs=" & iDDRet & ",upd='" & sPEND & "',cat_qty=1 where " &
                           "(trnasid=" & iBillID & ") and (menutype=10001); commit;"
                    If _Services.ExecuteQuery(sQry, True, _CONN) = True Then
                        ' Every agency row that shares the bill's slip number is marked untallied.
                        ' An empty slip number from GetSlipNo skips this update.
                        Dim sSlipNo As String = GetSlipNo(iBillID)
                        If sSlipNo.Trim.Length > 0 Then
                            sQry = "update garretra_agency set tallied='0' where (slips='" & MySqlHelper.EscapeString(sSlipNo) & "'); commit;"
                            bRet = _Services.ExecuteQuery(sQry, True, _CONN)
                        Else
                            bRet = True
                        End If
                    Else
                        XtraMessageBox.Show("Couldn't update received amount in bill.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    XtraMessageBox.Show("Couldn't delete this voucher payment data from accounts.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            bRet = False
            XtraMessageBox.Show("[UpdateEntryVouchers]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Returns the absolute net of debits minus credits over the slip's typeid -1 rows for the
    ''' bill. For example, debits of 500 and credits of 800 give -300, which is returned as 300. No
    ''' rows, or an error, give 0.
    ''' </summary>
    Private Function GetRecdAmount(ByVal iVhid As Integer, iBillid As Integer) As Double
        Dim dRet As Double = 0D
        Dim sQry As String = ""
        Dim dTable As New DataTable
        Try
            sQry = "select (sum(dramount)-sum(cramount)) as bal " &
                       "from recdtrn_trans_ag where (SlipID=" & iVhid & ") and (BillID=" & iBillid & ") and (TypeID=-1) group by BillID;"
            dTable = _Services.ExecuteQuery(sQry, _CONN).Tables(0)
            If dTable.Rows.Count > 0 Then
                dRet = Math.Abs(Val(dTable.Rows(0).Item("bal")))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetRecdAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dTable.Dispose()
        End Try
        Return dRet
    End Function

    ''' <summary>
    ''' Returns True when any row with a non-zero TypeID exists for the slip and bill, or when
    ''' commission paid is ticked. Otherwise it returns False. On an error it returns True, the same
    ''' result as an existing transaction.
    ''' </summary>
    Private Function IsTransactionExist(ByVal iVhid As Integer, iBillid As Integer) As Boolean
        Dim bRet As Boolean = True
        Dim sQry As String = ""
        Dim dTable As New DataTable
        Try
            sQry = "select * from recdtrn_trans_ag where (SlipID=" & iVhid & ") and (BillID=" & iBillid & ") and (TypeID<>0);"
            dTable = _Services.ExecuteQuery(sQry, _CONN).Tables(0)
            If dTable.Rows.Count > 0 Then
                bRet = True
            Else
                If CHK_COMM_PAID.Checked = True Then
                    bRet = True
                Else
                    bRet = False
                End If
            End If
        Catch ex As Exception
            bRet = True
            XtraMessageBox.Show("[IsTransactionExist]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dTable.Dispose()
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Reads slips from the first matching agency row for the bill. When there is no row, or the
    ''' value cannot be read as a string, the exception is shown and "" is returned.
    ''' UpdateEntryVouchers then skips the untally step.
    ''' </summary>
    Private Function GetSlipNo(ByVal iBillid As Integer) As String
        Dim sRet As String = ""
        Dim sQry As String = ""
        Dim dTable As New DataTable
        Try
            sQry = "select slips from garretra_agency where (BillID=" & iBillid & ") and (MenuType=10001);"
            dTable = _Services.ExecuteQuery(sQry, _CONN).Tables(0)
            sRet = dTable.Rows(0).Item("slips")
        Catch ex As Exception
            sRet = ""
            XtraMessageBox.Show("[GetSlipNo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dTable.Dispose()
        End Try
        Return sRet
    End Function

    ''' <summary>
    ''' Puts the form back into the new-entry state. Every ID Tag becomes 0 and the save, print and
    ''' delete buttons stay disabled until a DD is picked again.
    ''' </summary>
    Private Sub ClearValues()
        Try
            LBL_STATUS.Visible = False
            TMR.Enabled = False
            Me.Text = "DD/LR Return [Agency] - NEW"
            BTN_SRC_DD.Enabled = True
            BTN_SRC_DD.Refresh()
            BTN_CLOSE.Text = "Close [F9]"
            ' Resets and stops the progress bar that Save starts. DoEvents lets the bar repaint
            ' before the voucher query runs.
            PBAR.Reset()
            PBAR.Properties.Stopped = True
            Application.DoEvents()
            ' The next voucher number is fetched for _COMPNAYID, the company selected in the
            ' combo.
            TXT_VHNO.Text = _Services.GetMaxNo("ddretmst_ag", "VHNO", "COID=" & _COMPNAYID, _CONN)
            CHK_BILL_PAID.Checked = True
            CHK_COMM_PAID.Checked = False
            CHK_DD_RET.Checked = False
            BTN_SAVE.Enabled = False
            BTN_PRINT.Enabled = False
            BTN_DELETE.Enabled = False
            TXT_VHNO.Tag = 0
            TXT_PAY_VH.Tag = 0
            TXT_BIL_NO.Tag = 0
            TXT_COMPANY.Tag = 0
            TXT_CUSTOMER.Tag = 0
            TXT_SUPPLER.Tag = 0
            TXT_DD_NO.Tag = 0
            TXT_PAY_VH.Text = ""
            TXT_BIL_NO.Text = ""
            TXT_COMPANY.Text = ""
            TXT_CUSTOMER.Text = ""
            TXT_CUST_CITY.Text = ""
            TXT_SUPPLER.Text = ""
            TXT_SUPP_CITY.Text = ""
            TXT_DD_NO.Text = ""
            TXT_DDDT.Text = ""
            TXT_BANK.Text = ""
            TXT_REASONS.Text = ""
            TXT_REMARK.Text = ""
            TXT_DD_AMT.Text = "0.00"
            TXT_SMAN.Text = ""
            TXT_SMAN.Tag = 0
            TXT_SMAN_CITY.Text = ""
            ' Resets the entry type to its first choice and places the cursor there for the next
            ' entry.
            CMB_ETYPE.SelectedIndex = 0
            CMB_ETYPE.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearValues]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
