Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Imaging
Imports GARRETRA.Common
Imports GARRETRA.Printer
Imports System.Data.SqlClient

Partial Public Class xtraInvoiceReg
    Inherits DevExpress.XtraEditors.XtraForm



    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Shared Function ListedText(ByVal cmb As ComboBoxEdit) As String
        Dim txt As String = cmb.Text
        For Each item As Object In cmb.Properties.Items
            If item IsNot Nothing AndAlso String.Equals(item.ToString(), txt, StringComparison.Ordinal) Then Return txt
        Next
        Throw New ArgumentException("Value not in list: " & cmb.Name)
    End Function

    Function GetPaymentRegister(ByVal ColPopulate As Boolean) As DataTable
        Dim _Table As DataTable = New DataTable("PAYREGISTR")
        Dim ST_PERIOD As String = TXT_FRM_DT.Text & " to " & TXT_TO_DT.Text
        Dim ST_HAVING_CLAUSE As String = " having (1=1) "
        Dim _ST_REC_WHERE As String
        Dim _ST_BILL_WHERE As String
        Dim _ST_JRNL_WHERE As String
        Dim _ST_BAL_WHERE As String
        Dim _ST_JOIN As String

        Dim ST_FRM_DT As String = "'" + Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") + "'"
        Dim ST_TO_DT As String = "'" + Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") + "'"
        _ST_REC_WHERE = ""
        _ST_BILL_WHERE = ""
        _ST_JRNL_WHERE = ""
        _ST_BAL_WHERE = ""
        _ST_JOIN = "LEFT"
        Try
            If ColPopulate = False Then
                If CHK_RECD_DTW.Checked = True Then
                    _ST_BILL_WHERE = " where (1=1) "
                    _ST_REC_WHERE = " where (recdtrn.TransDate between " + ST_FRM_DT + " and " + ST_TO_DT + ") "
                    _ST_JRNL_WHERE = " where (journaltrn.TransDate between " + ST_FRM_DT + " and " + ST_TO_DT + ") "
                    _ST_BAL_WHERE = " where (1=-1) "
                    _ST_JOIN = "INNER"
                Else
                    _ST_BILL_WHERE = " where (BILL.BillDate between " + ST_FRM_DT + " and " + ST_TO_DT + ") "
                    _ST_REC_WHERE = " where (BILL.BillDate between " + ST_FRM_DT + " and " + ST_TO_DT + ") "
                    _ST_JRNL_WHERE = " where (BILL.BillDate between " + ST_FRM_DT + " and " + ST_TO_DT + ") "
                    _ST_BAL_WHERE = " where (1=1) "
                    _ST_JOIN = "LEFT"
                End If


                Select Case CMB_PATYTYPE.SelectedIndex

                    Case 1
                        _ST_BILL_WHERE = _ST_BILL_WHERE & " and (length(trim(party.acexiseno))=15) "

                    Case 2
                        _ST_BILL_WHERE = _ST_BILL_WHERE & " and (length(trim(party.acexiseno))=0) "

                End Select

                _ST_BILL_WHERE = _ST_BILL_WHERE & GetEntryTypeMenus()

                If CMB_MENUS.Text.Trim.Length > 0 Then
                    _ST_BILL_WHERE = _ST_BILL_WHERE & " and (bill.menutype in (" & CMB_MENUS.EditValue & ")) "
                End If

                If CMB_HASTE.Text.Trim.Length > 0 Then
                    _ST_BILL_WHERE = _ST_BILL_WHERE & " and (bill.hastecode in (" & CMB_HASTE.EditValue & ")) "
                End If

                If chkTransport.Text.Trim.Length > 0 Then
                    _ST_BILL_WHERE = _ST_BILL_WHERE & " and (BILL.TranportrCode in (" & chkTransport.EditValue & ")) "
                End If

                If CMB_COND_FLDS1.Text.ToUpper().Trim() <> "NONE" Then
                    Dim ST_COND_FLD1 As String = ListedText(CMB_COND_FLDS1)
                    Select Case CMB_COND_TYPE1.Text.ToUpper()

                        Case "CONTAINS"
                            ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (" & ST_COND_FLD1 & " like '%" & SqlText(TXT_COND_TEXT1.Text) & "%') "
                        Case "COMPARE"
                            ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (" & ST_COND_FLD1 & " like '" & SqlText(TXT_COND_TEXT1.Text) & "') "
                        Case "DATE COMPARE"
                            ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (" & ST_COND_FLD1 & "='" + Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (" & ST_COND_FLD1 & " like '" & SqlText(TXT_COND_TEXT1.Text) & "%') "
                        Case "END WITH"
                            ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (" & ST_COND_FLD1 & " like '%" & SqlText(TXT_COND_TEXT1.Text) & "') "
                        Case "NOT CONTAINS"
                            ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (" & ST_COND_FLD1 & " not like '%" & SqlText(TXT_COND_TEXT1.Text) & "%') "
                        Case "NOT EQUALS"
                            ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (" & ST_COND_FLD1 & " not like '" & SqlText(TXT_COND_TEXT1.Text) & "') "
                        Case Else
                            If ST_COND_FLD1.StartsWith("_") = True Then
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (ENTRY_TYPE='" & ST_COND_FLD1 & "' and AMOUNT" & ListedText(CMB_COND_TYPE1) & Val(TXT_COND_TEXT1.Text) & ") "
                            Else
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " AND (" & ST_COND_FLD1 & ListedText(CMB_COND_TYPE1) & Val(TXT_COND_TEXT1.Text) & ") "

                            End If
                    End Select
                End If


                    If CMB_COND_FLDS2.Text.ToUpper().Trim() <> "NONE" Then
                        Dim ST_COND_FLD2 As String = ListedText(CMB_COND_FLDS2)
                        Dim ST_COND_OPR As String = ListedText(CMB_COND_OPERATR)
                        Select Case CMB_COND_TYPE2.Text.ToUpper()

                            Case "CONTAINS"
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (" & ST_COND_FLD2 & " like '%" & SqlText(TXT_COND_TEXT2.Text) & "%') "
                            Case "COMPARE"
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (" & ST_COND_FLD2 & " like '" & SqlText(TXT_COND_TEXT2.Text) & "') "
                            Case "DATE COMPARE"
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (" & ST_COND_FLD2 & "='" + Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                            Case "START WITH"
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (" & ST_COND_FLD2 & " like '" & SqlText(TXT_COND_TEXT2.Text) & "%') "
                            Case "END WITH"
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (" & ST_COND_FLD2 & " like '%" & SqlText(TXT_COND_TEXT2.Text) & "') "
                            Case "NOT CONTAINS"
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (" & ST_COND_FLD2 & " not like '%" & SqlText(TXT_COND_TEXT2.Text) & "%') "
                            Case "NOT EQUALS"
                                ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (" & ST_COND_FLD2 & " not like '" & SqlText(TXT_COND_TEXT2.Text) & "') "
                            Case Else
                                If ST_COND_FLD2.StartsWith("_") = True Then
                                    ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (ENTRY_TYPE='" & ST_COND_FLD2 & "' and AMOUNT" & ListedText(CMB_COND_TYPE2) & Val(TXT_COND_TEXT2.Text) & ") "
                                Else
                                    ST_HAVING_CLAUSE = ST_HAVING_CLAUSE & " " & ST_COND_OPR & " (" & ST_COND_FLD2 & ListedText(CMB_COND_TYPE2) & Val(TXT_COND_TEXT2.Text) & ") "

                            End If
                    End Select
                    End If

                    If cmbchkAccount.Text.ToString.Trim.Length > 0 Then
                        _ST_BILL_WHERE = _ST_BILL_WHERE + " AND (BILL.mnuAcTransID IN (" & cmbchkAccount.EditValue & ")) "
                        _ST_REC_WHERE = _ST_REC_WHERE + " AND (BILL.mnuAcTransID IN (" & cmbchkAccount.EditValue & ")) "
                        _ST_JRNL_WHERE = _ST_JRNL_WHERE + " AND (BILL.mnuAcTransID IN (" & cmbchkAccount.EditValue & ")) "
                        _ST_BAL_WHERE = _ST_BAL_WHERE + " AND (BILL.mnuAcTransID IN (" & cmbchkAccount.EditValue & ")) "
                    End If

                    If cmbchkParty.Text.ToString.Trim.Length > 0 Then
                        _ST_BILL_WHERE = _ST_BILL_WHERE + " AND (BILL.AcTrnasID IN (" & cmbchkParty.EditValue & ")) "
                        _ST_REC_WHERE = _ST_REC_WHERE + " AND (BILL.AcTrnasID IN (" & cmbchkParty.EditValue & ")) "
                        _ST_JRNL_WHERE = _ST_JRNL_WHERE + " AND (BILL.AcTrnasID IN (" & cmbchkParty.EditValue & ")) "
                        _ST_BAL_WHERE = _ST_BAL_WHERE + " AND (BILL.AcTrnasID IN (" & cmbchkParty.EditValue & ")) "
                    End If

                If cmbchkAgent.Text.ToString.Trim.Length > 0 Then
                    _ST_BILL_WHERE = _ST_BILL_WHERE + " AND (BILL.BrokerCode IN (" & cmbchkAgent.EditValue & ")) "
                    _ST_REC_WHERE = _ST_REC_WHERE + " AND (BILL.BrokerCode IN (" & cmbchkAgent.EditValue & ")) "
                    _ST_JRNL_WHERE = _ST_JRNL_WHERE + " AND (BILL.BrokerCode IN (" & cmbchkAgent.EditValue & ")) "
                    _ST_BAL_WHERE = _ST_BAL_WHERE + " AND (BILL.BrokerCode IN (" & cmbchkAgent.EditValue & ")) "
                End If

                    If CKD_CMB_COMP.Text.ToString.Trim.Length > 0 Then
                    _ST_BILL_WHERE = _ST_BILL_WHERE + " AND (BILL.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                    _ST_REC_WHERE = _ST_REC_WHERE + " AND (BILL.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                    _ST_JRNL_WHERE = _ST_JRNL_WHERE + " AND (BILL.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                    _ST_BAL_WHERE = _ST_BAL_WHERE + " AND (BILL.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                End If


                Select Case rbFilters.SelectedIndex
                    Case 0 'NOT UPDATED
                        _ST_BILL_WHERE = _ST_BILL_WHERE & " AND (BILL.UPD='0') "
                        _ST_REC_WHERE = _ST_REC_WHERE & " AND (BILL.UPD='0') "
                        _ST_JRNL_WHERE = _ST_JRNL_WHERE & " AND (BILL.UPD='0') "
                        _ST_BAL_WHERE = _ST_BAL_WHERE & " AND (BILL.UPD='0') "
                    Case 1 'ACCOUNTED BILLS ONLY
                        _ST_BILL_WHERE = _ST_BILL_WHERE & " AND (BILL.`RecPayAmount`<>0) AND (BILL.UPD='0') "
                        _ST_REC_WHERE = _ST_REC_WHERE & " AND (BILL.`RecPayAmount`<>0) AND (BILL.UPD='0') "
                        _ST_JRNL_WHERE = _ST_JRNL_WHERE & " AND (BILL.`RecPayAmount`<>0) AND (BILL.UPD='0') "
                        _ST_BAL_WHERE = _ST_BAL_WHERE & " AND (BILL.`RecPayAmount`<>0) AND (BILL.UPD='0') "
                    Case 2 'UPDATED ONES ONLY
                        _ST_BILL_WHERE = _ST_BILL_WHERE & " AND (BILL.UPD='1') "
                        _ST_REC_WHERE = _ST_REC_WHERE & " AND (BILL.UPD='1') "
                        _ST_JRNL_WHERE = _ST_JRNL_WHERE & " AND (BILL.UPD='1') "
                        _ST_BAL_WHERE = _ST_BAL_WHERE & " AND (BILL.UPD='1') "


                    Case 4 'L/R NOT AVBL ONES ONLY
                        _ST_BILL_WHERE = _ST_BILL_WHERE & " AND (LENGTH(TRIM(BILL.LRNumber))=0) "
                        _ST_REC_WHERE = _ST_REC_WHERE & " AND (LENGTH(TRIM(BILL.LRNumber))=0) "
                        _ST_JRNL_WHERE = _ST_JRNL_WHERE & " AND (LENGTH(TRIM(BILL.LRNumber))=0) "
                        _ST_BAL_WHERE = _ST_BAL_WHERE & " AND (LENGTH(TRIM(BILL.LRNumber))=0) "


                End Select


            Else
                    _ST_BILL_WHERE = " WHERE (1=-1) "
                    _ST_REC_WHERE = " WHERE (1=-1) "
                    _ST_JRNL_WHERE = " WHERE (1=-1) "
                    _ST_BAL_WHERE = " WHERE (1=-1) "
            End If


            Using _cmd As New MySql.Data.MySqlClient.MySqlDataAdapter("REP_PAY_REG", _CONN)
                    _cmd.SelectCommand.CommandType = CommandType.StoredProcedure
                _cmd.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout

                _cmd.SelectCommand.Parameters.AddWithValue("ST_PERIOD", ST_PERIOD)
                _cmd.SelectCommand.Parameters.AddWithValue("ST_BR_PRC", Val(Me.TXT_BRK_PERC.Text))
                _cmd.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", TXT_REP_TITLE.Text.Trim().ToUpper())
                _cmd.SelectCommand.Parameters.AddWithValue("ST_JOIN", _ST_JOIN)
                _cmd.SelectCommand.Parameters.AddWithValue("ST_BIL_WHERE", _ST_BILL_WHERE)
                _cmd.SelectCommand.Parameters.AddWithValue("ST_REC_WHERE", _ST_REC_WHERE)
                _cmd.SelectCommand.Parameters.AddWithValue("ST_JRL_WHERE", _ST_JRNL_WHERE)
                _cmd.SelectCommand.Parameters.AddWithValue("ST_BAL_WHERE", _ST_BAL_WHERE)

                _cmd.SelectCommand.Parameters.AddWithValue("ST_HAVING", ST_HAVING_CLAUSE)

                If CMB_ENTRY_TYPES.Text.Trim.Length = 0 Then
                    _cmd.SelectCommand.Parameters.AddWithValue("ST_GST_TYPE", "")
                Else
                    _cmd.SelectCommand.Parameters.AddWithValue("ST_GST_TYPE", CMB_ENTRY_TYPES.Text)
                End If

                _cmd.Fill(_Table)


                End Using

        Catch ex As Exception

                XtraMessageBox.Show("[GetPaymentRegister]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
            Return _Table
    End Function

    Private Function GetEntryTypeMenus() As String
        Dim _RetStr As String = ""
        Try


            Select Case CMB_ENTRY_TYPES.SelectedIndex

                Case 1
                    _RetStr = _RetStr & " and ((bill.menutype between 101 and 199) or (bill.menutype between 1101 and 1199)  or (bill.menutype between 4101 and 4199) or (bill.menutype between 6101 and 6199)) "
                Case 2
                    _RetStr = _RetStr & " and (bill.menutype between 201 and 299) "
                Case 3
                    _RetStr = _RetStr & " and (bill.menutype between 601 and 699) "
                Case 4
                    _RetStr = _RetStr & " and (bill.menutype between 701 and 799) "
                Case 5
                    _RetStr = _RetStr & " and ((bill.menutype between 801 and 899) and (menumaster.sw_gstr1='0')) "
                Case 6
                    _RetStr = _RetStr & " and ((bill.menutype between 801 and 899) and (menumaster.sw_gstr1='1')) "

                Case 7
                    _RetStr = _RetStr & " and ((bill.menutype between 901 and 999) and (menumaster.sw_gstr1='0')) "
                Case 8
                    _RetStr = _RetStr & " and ((bill.menutype between 901 and 999) and (menumaster.sw_gstr1='1')) "

            End Select
        Catch ex As Exception
            _RetStr = ""
            XtraMessageBox.Show("[GetEntryTypeMenus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _RetStr

    End Function

    Private Sub cmbchkAccount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbchkAccount.Enter, cmbchkParty.Enter,
        cmbchkAgent.Enter, CKD_CMB_COMP.Enter
        System.Windows.Forms.SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub cmbchkAccount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbchkAccount.KeyPress, cmbchkParty.KeyPress,
        cmbchkAgent.KeyPress, CKD_CMB_COMP.KeyPress
        System.Windows.Forms.SendKeys.Send("%{DOWN}")

    End Sub


    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintPreviewBarItem8.PerformClick()

    End Sub

    Private Sub cmbCondCols1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS1.SelectedItem, CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, False)
    End Sub

    Private Sub cmbCondCols2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS2.SelectedItem, CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, False)

    End Sub


    Private Sub BarButtonItem2_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem2.ItemClick

        _xtraPaymntRegrepo.ShowDesignerDialog()
        _xtraPaymntRegrepo.CreateDocument(True)
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)

        _COMN_FUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)

    End Sub


End Class
