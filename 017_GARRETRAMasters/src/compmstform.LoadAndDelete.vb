' Loads one saved company into the edit form, handles keyboard and focus behaviour for its fields
' and buttons, and deletes a company together with its data. LoadExistedCompany fills the controls
' from GetCompanyData and keeps record ids in the Tag properties. Deletion starts in btn_del_Click
' after a confirmation. DeleteCompany then moves the shared connection conn to the defaults
' database and back, and removes rows keyed by COMPANY_ID through a fixed chain of deletes, with
' DeleteBillData and DeleteReceiptPayData handling per-document rows. Callers read the outcome
' through COMPANY_DEL_STATUS once the form has closed.
Imports GARRETRA.Common
Imports GARRETRA.Common.CommonVariables
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

Partial Public Class compmstform
    Inherits System.Windows.Forms.Form

#Region "Process To Be Performed During Company Updation"

    'LOADED IF CO-ID IS PASSED

    Private Function LoadExistedCompany(ByVal iCompanyID As Integer) As Boolean
        ' The result starts False and becomes True only once a row has been read, so an empty
        ' result set returns False without any error being reported.
        LoadExistedCompany = False

        Dim dsDsiplayCo As New DataSet
        ' Reset to 0 so that a failed or empty load leaves no earlier master id behind. MasterCoID
        ' overwrites it further down when a row is read.
        Me.txtShtName.Tag = 0

        Try
            Cursor = Cursors.WaitCursor : LblProcess.Text = "Loading Company Data. Please wait..."
            ' DoEvents lets the wait cursor and the status label repaint before the blocking query
            ' runs.
            Application.DoEvents()

            dsDsiplayCo = GetCompanyData(iCompanyID, conn)

            ' If more than one row comes back, each row overwrites the controls and the last row's
            ' values remain.
            For Each rDr As DataRow In dsDsiplayCo.Tables(0).Rows

                Me.Text = "Edit Company " & IIf(IsDBNull(rDr.Item("CoName")), "", rDr.Item("CoName")).ToString
                Me.txtCoName.Text = IIf(IsDBNull(rDr.Item("CoName")), "", rDr.Item("CoName"))
                Me.txtShop.Text = IIf(IsDBNull(rDr.Item("CoShopNo")), "", rDr.Item("CoShopNo"))
                Me.txtRoadStret.Text = IIf(IsDBNull(rDr.Item("CoStreetRd")), "", rDr.Item("CoStreetRd"))
                Me.txtOthers.Text = IIf(IsDBNull(rDr.Item("CoOthers")), "", rDr.Item("CoOthers"))
                Me.cmb_City.Text = IIf(IsDBNull(rDr.Item("CityName")), "", rDr.Item("CityName"))
                Me.txtShtName.Text = IIf(IsDBNull(rDr.Item("CoShtName")), "", rDr.Item("CoShtName"))
                Me.cmb_State.Text = IIf(IsDBNull(rDr.Item("StName")), "", rDr.Item("StName"))
                Me.txtCentralTIN.Text = IIf(IsDBNull(rDr.Item("CoCentralTIN")), "", rDr.Item("CoCentralTIN"))
                Me.txtExciseNo.Text = IIf(IsDBNull(rDr.Item("CoExciseNo")), "", rDr.Item("CoExciseNo"))
                Me.txtStateTIN.Text = IIf(IsDBNull(rDr.Item("CoStateTIN")), "", rDr.Item("CoStateTIN"))
                Me.txtPAN.Text = IIf(IsDBNull(rDr.Item("CoPAN")), "", rDr.Item("CoPAN"))
                Me.txtTAN.Text = IIf(IsDBNull(rDr.Item("CoTAN")), "", rDr.Item("CoTAN"))
                Me.txtPhone.Text = IIf(IsDBNull(rDr.Item("CoPhone")), "", rDr.Item("CoPhone"))
                Me.txtCoGroup.Text = IIf(IsDBNull(rDr.Item("CoPhone")), "", rDr.Item("CoPhone"))
                Me.cmb_CoType.Text = GetCoType(rDr.Item("CoType"))
                Me.txtCoGroup.Text = IIf(IsDBNull(rDr.Item("CO_GRPNAME")), "", rDr.Item("CO_GRPNAME"))
                Me.txtAutPern.Text = IIf(IsDBNull(rDr.Item("CoPerson")), "", rDr.Item("CoPerson"))
                Me.cmb_CoNature.Text = IIf(IsDBNull(rDr.Item("Nature")), "", rDr.Item("Nature"))
                ' Runs after cmb_CoType is set, so any description copied in by
                ' cmb_CoType_SelectedIndexChanged is replaced by the stored value.
                Me.txtDesignation.Text = IIf(IsDBNull(rDr.Item("destination")), "", rDr.Item("destination"))
                Me.cmb_coyear.Text = If(IsDBNull(rDr.Item("CoAYear")), Now.Date.Year.ToString, rDr.Item("CoAYear").ToString.Substring(0, 4))
                Me.txt_Mobile.Text = IIf(IsDBNull(rDr.Item("CoMobile")), "", rDr.Item("CoMobile")).ToString.Trim
                Me.txt_FactAddr.Text = IIf(IsDBNull(rDr.Item("CoFactAdd")), "", rDr.Item("CoFactAdd")).ToString.Trim
                Me.txt_Email.Text = IIf(IsDBNull(rDr.Item("CoEmail")), "", rDr.Item("CoEmail")).ToString.Trim
                ' A null decimals value shows as "2".
                Me.cmb_decimals.Text = IIf(IsDBNull(rDr.Item("decimals")), "2", rDr.Item("decimals")).ToString
                Me.txt_accode.Text = IIf(IsDBNull(rDr.Item("accode")), "", rDr.Item("accode")).ToString
                ' Mid keeps the first 10 characters of the date's text, which drops any time part.
                ' A null value shows "00/00/0000".
                Me.txt_frm_dt.Text = Mid(IIf(IsDBNull(rDr.Item("fromdt")), "00/00/0000", rDr.Item("fromdt")).ToString, 1, 10)
                Me.txt_to_dt.Text = Mid(IIf(IsDBNull(rDr.Item("todate")), "00/00/0000", rDr.Item("todate")).ToString, 1, 10)
                Me.TXT_CIN.Text = rDr.Item("CIN")
                Me.TXT_BAK_01.Text = rDr.Item("BNK_DETAIL1")
                Me.TXT_BAK_02.Text = rDr.Item("BNK_DETAIL2")
                ' Only a value of 1 ticks the box. Any other value, including 0, leaves it clear.
                ' The same rule applies to the next two check boxes.
                Me.CHK_STAX.Checked = IIf(Val(rDr.Item("STAX")) = 1, True, False)
                Me.CHK_ASK_ADAT.Checked = IIf(Val(rDr.Item("CALADAT")) = 1, True, False)
                Me.CHK_AUTO_PRETRN.Checked = IIf(Val(rDr.Item("AUTO_PRETN")) = 1, True, False)
                ' The row's TrnasID is kept in txtCoName.Tag, with 0 when it is null.
                Me.txtCoName.Tag = Integer.Parse(IIf(IsDBNull(rDr.Item("TrnasID")), 0, rDr.Item("TrnasID")))
                Me.txtShtName.Tag = Integer.Parse(IIf(IsDBNull(rDr.Item("MasterCoID")), 0, rDr.Item("MasterCoID")))
                If IsDBNull(rDr.Item("Parent")) Then
                    Me.Tag = ""
                Else
                    ' The parent name is stored in proper case on the form's Tag, for example
                    ' "HEAD OFFICE" becomes "Head Office". A null parent gives an empty string.
                    Me.Tag = StrConv(rDr.Item("Parent"), VbStrConv.ProperCase)
                End If

                Me.TXT_PINCD.Text = rDr.Item("CoPin")

                'SMS
                Me.TXT_SMS_USR.Text = rDr.Item("SMS_UID").ToString.Trim
                Me.TXT_SMS_SNR_ID.Text = rDr.Item("SMS_SDR_ID").ToString.Trim
                Me.TXT_SMS_KEY.Text = rDr.Item("SMS_KEY").ToString.Trim
                Me.cmbMsmeType.Text = rDr.Item("msme_type")
                Me.txtMsmeNo.Text = rDr.Item("msme_no")
                Me.txtMsmeDate.Text = rDr.Item("msme_dt").ToString.Trim

                ' This is set inside the loop, so reading any row marks the load as successful.
                LoadExistedCompany = True
            Next
        Catch ex As Exception
            ' An exception on the first row leaves the result False. After a full row it stays
            ' True.
            Exceptions(ex.Message, "LoadExistedCompany()")
        Finally
            ' Runs whether or not loading succeeded: it disposes the data set and restores the
            ' label and the cursor.
            dsDsiplayCo.Dispose()
            LblProcess.Text = "" : Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Each item in cmb_CoType is an ItemData1. Selecting one stores its id in ComTypeID and copies
    ''' its description into txtDesignation.
    ''' </summary>
    Private Sub cmb_CoType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_CoType.SelectedIndexChanged
        Dim iD As ItemData1
        iD = cmb_CoType.Items.Item(cmb_CoType.SelectedIndex)
        ComTypeID = iD.ItemDataID
        Me.txtDesignation.Text = iD.ItemDataDesc
    End Sub

    Private Sub txtCoName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCoName.KeyDown, txtAutPern.KeyDown, txtExciseNo.KeyDown, txtCentralTIN.KeyDown, txtStateTIN.KeyDown, txtPAN.KeyDown, txtTAN.KeyDown, txtShtName.KeyDown, txtShop.KeyDown, txtRoadStret.KeyDown, txtOthers.KeyDown, txtDesignation.KeyDown
        ' The check uses the active control's name rather than sender. Keys in the company name
        ' box reach KeyPressing only when the name is non-empty. All other boxes always forward
        ' their keys.
        If Me.ActiveControl.Name = "txtCoName" Then
            If Me.txtCoName.Text.Length > 0 Then KeyPressing(e.KeyCode)
        Else
            KeyPressing(e.KeyCode)
        End If
    End Sub

    Private Sub cmb_coyear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_coyear.KeyPress
        ' Enter has character code 13, which equals Keys.Enter, so pressing Enter sends a TAB to
        ' move focus to the next control.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_coyear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_coyear.SelectedIndexChanged
        ' The chosen year sets an April-to-March period. For example, 2023 gives 01/04/2023 to
        ' 31/03/2024. Non-numeric text makes Val return 0, so the end date becomes "31/03/1".
        Me.txt_frm_dt.Text = "01/04/" & Me.cmb_coyear.Text.ToString
        Me.txt_to_dt.Text = "31/03/" & (Val(Me.cmb_coyear.Text) + 1).ToString
    End Sub

    Private Sub cmb_CoNature_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_CoNature.Validating
        ' e.Cancel is never set, so focus can still leave the box. The error provider only shows
        ' the icon and message.
        If Me.cmb_CoNature.Text.ToString.Trim.Length = 0 Then
            Me.ErrProvdr.SetError(Me.cmb_CoNature, "Company's Nature of Business should be provided.")
        Else
            ' An empty message clears the error icon.
            Me.ErrProvdr.SetError(Me.cmb_CoNature, "")
        End If
    End Sub

    Private Sub txt_Mobile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Mobile.KeyDown
        KeyPressing(e.KeyCode)
    End Sub

    Private Sub cmb_decimals_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_decimals.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtPhone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPhone.KeyDown
        KeyPressing(e.KeyCode)
    End Sub

    Private Sub txt_Email_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.Enter, txt_Mobile.Enter, txt_FactAddr.Enter
        ' selectall is late-bound on sender, and all three wired controls are text boxes.
        sender.selectall()
    End Sub

    Private Sub txt_Email_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Email.KeyDown
        KeyPressing(e.KeyCode)
    End Sub

    ''' <summary>
    ''' The focused button turns red, and ChangeBtnColorOnLeave sets it back to black. Both are
    ''' wired to the Delete, Cancel and Add New buttons.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally

        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally

        End Try
    End Sub

    Private Sub btn_Addnew_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_del.Enter, btn_Cancel.Enter, btn_Addnew.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub

    Private Sub btn_Addnew_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_del.Leave, btn_Cancel.Leave, btn_Addnew.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub

    Private Sub txt_accode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_accode.KeyPress, txt_frm_dt.KeyPress, txt_to_dt.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

#End Region

#Region "DELETION OF COMPANY"

    ''' <summary>
    ''' True only after a confirmed and successful deletion, so a caller can tell after the form
    ''' closes whether the company is gone.
    ''' </summary>
    Public ReadOnly Property COMPANY_DEL_STATUS() As Boolean
        Get
            Return Me.CO_DELETED
        End Get
    End Property

    ' DELETE COMPANY CODE STARTS HERE

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        ' Reset first so that a declined or failed attempt reports False.
        Me.CO_DELETED = False

        ' Button2 (No) is the default, so pressing Enter alone does not delete.
        Dim iRes = MessageBox.Show("WARNING : COMPANY DATA WILL BE PERMANENTLY DELETED. IT CAN'T BE RECOVERED." & vbNewLine & "Are you sure you want to delete this company named " + Me.txtCoName.Text + "?", My.Application.Info.Title + " - Confirm Delete Company", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If iRes = Windows.Forms.DialogResult.Yes Then
            ' If this returns False, the form stays open and CO_DELETED remains False.
            If DeleteCompany() Then
                MessageBox.Show("Company has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.CO_DELETED = True
                Me.Close()
            End If
        Else
            ' When the user declines, focus moves to the Add New button.
            btn_Addnew.Focus()
        End If
    End Sub

#Region "TOTAL SECTION WISE DELETION "


    Private Function DeleteCompany() As Boolean
        DeleteCompany = False
        ' The current database name is remembered so that Finally can return the shared connection
        ' to it, even after an exception.
        Dim sDatabase As String = conn.Database
        Dim sSQL As String = ""

        Try
            ' The per-year entry is removed from the DEFAULTSAS database, which carries the prefix
            ' from GetDBPrefix. Only the row for the current _AcYear is matched.
            conn.ChangeDatabase(GetDBPrefix() + "DEFAULTSAS")
            'DELETE IN DEFAULTSAS 
            sSQL = "DELETE FROM existedcompanyinfo WHERE CoID=" & COMPANY_ID & " AND CoAYear='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(_AcYear & "") & "';"

            ' Each step in the chain stops at its first failure and returns False. The Finally
            ' block still restores the database.
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function

            ' The company's own database must be selected again before its tables are touched.
            conn.ChangeDatabase(sDatabase)
            sSQL = "DELETE FROM companymaster WHERE TrnasID=" & COMPANY_ID & ";"

            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            ' Per-document deletes run in a fixed order: bills, receipts and payments, agency
            ' receipts and payments, then journals. After them come the bulk deletes by company
            ' id.
            If DeleteBillData() = False Then Exit Function
            If DeleteReceiptPayData() = False Then Exit Function
            If DeleteAGReceiptPayData() = False Then Exit Function
            If DeleteJournalData() = False Then Exit Function

            ' Each table is matched on its own company id column, and the column name differs from
            ' table to table.
            sSQL = "delete from garretra where garretra.`CompanyID`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from `garretra_agency` where garretra_agency.`CompanyID`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from bill_add_less_trans where bill_add_less_trans.`CompanyID`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from billreservation where billreservation.`CompanyID`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from chequemaster where chequemaster.`CompanyID`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from design_stran where design_stran.`CO_ID`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from final where final.`co_id`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from getvourcherno where getvourcherno.`CoID`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from itemopeningmst where itemopeningmst.`CompanyId`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from reconciliation where reconciliation.`COID`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            sSQL = "delete from tdsdetail where tdsdetail.`CompanyId`=" & COMPANY_ID & ";"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            ' Three deletes and a COMMIT are sent as one string in a single ExecuteQuery call.
            sSQL = "delete from tdslimit where (companyid=" & COMPANY_ID & ");" + "delete from billrgmast where (companyid=" & COMPANY_ID & ");" + "delete from billrg where (companyid=" & COMPANY_ID & "); commit;"
            If ExecuteQuery(sSQL, True, conn) = False Then Exit Function
            ' Reached only after every step in the chain has succeeded.
            DeleteCompany = True
        Catch ex As Exception
            DeleteCompany = False
            Exceptions(ex.Message, "DeleteCompany")
        Finally
            ' Runs on success, on an early exit and on an exception alike, so conn is never left
            ' pointing at the defaults database.
            conn.ChangeDatabase(sDatabase)
        End Try
    End Function

    ''' <summary>
    ''' Reads the ids of the company's bills. For each bill it deletes the billmaster row and that
    ''' bill's btrans, ctrans and takas rows, then commits.
    ''' </summary>
    Private Function DeleteBillData() As Boolean
        DeleteBillData = False

        Dim SQLQuery As String = ""
        Dim dtBillData As New DataTable

        Try
            SQLQuery = "select TrnasID from billmaster" + " where (CoID=" & COMPANY_ID & ");"
            dtBillData = ExecuteQuery(SQLQuery, conn).Tables(0)

            If dtBillData.Rows.Count > 0 Then
                For Each rDr As DataRow In dtBillData.Rows
                    SQLQuery = "delete from billmaster where (TrnasID=" & rDr.Item("TrnasID") & ");"
                    ' A failed delete ends the loop and returns False. The result is True only
                    ' if every bill got through all four deletes, or if there were no bills at
                    ' all.
                    If ExecuteQuery(SQLQuery, True, conn) = False Then Return False
                    SQLQuery = "delete from btrans where (BILLTRANSID=" & rDr.Item("TrnasID") & ");"
                    If ExecuteQuery(SQLQuery, True, conn) = False Then Return False
                    SQLQuery = "delete from ctrans where (BILLTRANSID=" & rDr.Item("TrnasID") & ");"
                    If ExecuteQuery(SQLQuery, True, conn) = False Then Return False
                    SQLQuery = "delete from takas where (billid=" & rDr.Item("TrnasID") & ");"
                    If ExecuteQuery(SQLQuery, True, conn) = False Then Return False

                    ' Committing after each bill keeps every completed bill deleted even if a
                    ' later bill fails. The COMMIT's own result is not checked.
                    ExecuteQuery("COMMIT;", True, conn)
                    DeleteBillData = True

                Next
            Else
                ' A company with no bills counts as success.
                DeleteBillData = True
            End If

        Catch ex As Exception
            DeleteBillData = False
            Exceptions(ex.Message, "DeleteBillData")
        Finally
            ' The Finally block disposes the table on every exit path.
            dtBillData.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads the company's receipt and payment slips from recdtrn. For each slip it deletes the
    ''' slip row and its recdtrn_trans lines, which are keyed by SlipID, then commits.
    ''' </summary>
    Private Function DeleteReceiptPayData() As Boolean
        DeleteReceiptPayData = False

        Dim SQLQuery As String = ""
        Dim dtReceiptPaymentData As New DataTable

        Try
            SQLQuery = "select TrnasID from recdtrn where (CompanyID=" & COMPANY_ID & ");"
            dtReceiptPaymentData = ExecuteQuery(SQLQuery, conn).Tables(0)

            If dtReceiptPaymentData.Rows.Count > 0 Then
                For Each rDr As DataRow In dtReceiptPaymentData.Rows
                    SQLQuery = "delete from recdtrn where (TrnasID=" & rDr.Item("TrnasID") & ");"
                    ' Same rule as DeleteBillData: a failed slip ends the loop with False, and
                    ' the result is True only if every slip completed or none existed.
                    If ExecuteQuery(SQLQuery, True, conn) = False Then Return False

                    SQLQuery = "delete from recdtrn_trans where (SlipID=" & rDr.Item("TrnasID") & ");"
                    If ExecuteQuery(SQLQuery, True, conn) = False Then Return False

                    ' Committing after each slip keeps every completed slip deleted if a later one
                    ' fails. The COMMIT result is not checked.
                    ExecuteQuery("COMMIT;", True, conn)
                    DeleteReceiptPayData = True

                Next
            Else
                ' A company with no slips counts as success.
                DeleteReceiptPayData = True
            End If

        Catch ex As Exception
            DeleteReceiptPayData = False
            Exceptions(ex.Message, "DeleteReceiptPayData")
        Finally
            dtReceiptPaymentData.Dispose()
        End Try
    End Function

#End Region
#End Region

End Class
