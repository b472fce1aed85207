Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Core

Partial Public Class xtraAGOutStandingList
    Inherits DevExpress.XtraEditors.XtraForm

    Private Function GetWhere(ByRef pfrwdwhere As String) As String
        Dim MystrSql As String = ""
        Dim LocWhere As String = " where (billmaster.menutype=10001) "
        Try

            pfrwdwhere = "where (1=1) "
            If CHK_RECDDT.Checked = True Then
                LocWhere &= " and (recdvh.vhdt between '" & Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "') "
            Else
                LocWhere &= " and (billmaster.billdate between '" & Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "') "
            End If

            If CMB_COMPANY.Text.Trim.Length > 0 Then
                LocWhere &= " and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) "
                pfrwdwhere &= " and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) "
            End If

            If CMB_SUB_BROKER.Text.Trim.Length > 0 Then
                LocWhere &= " and (supp.acbrokercode in (" & CMB_SUB_BROKER.EditValue & ")) "
                pfrwdwhere &= " and (supp.acbrokercode in (" & CMB_SUB_BROKER.EditValue & ")) "
            End If

            If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If CHK_CUST_GRP_WISE.Checked = False Then
                    LocWhere &= " and (cust.trnasid in (" & CMB_CUSTOMER.EditValue & ")) "
                    pfrwdwhere &= " and (cust.trnasid in (" & CMB_CUSTOMER.EditValue & ")) "
                Else
                    LocWhere &= " and (cust.trnasid in (" & _COMNFUNC.GetPartyGroupIDs(CStr(CMB_CUSTOMER.EditValue), _CONN) & ")) "
                    pfrwdwhere &= " and (cust.trnasid in (" & _COMNFUNC.GetPartyGroupIDs(CStr(CMB_CUSTOMER.EditValue), _CONN) & ")) "
                End If

            End If
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then
                LocWhere &= " and (cust.citycode in (" & CMB_CUST_CITY.EditValue & ")) "
                pfrwdwhere &= " and (cust.citycode in (" & CMB_CUST_CITY.EditValue & ")) "
            End If

            If CMB_CUST_STATE.Text.Trim.Length > 0 Then
                LocWhere &= " and (cust.acstate in (" & CMB_CUST_STATE.EditValue & ")) "
                pfrwdwhere &= " and (cust.acstate in (" & CMB_CUST_STATE.EditValue & ")) "
            End If

            If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                If CHK_SUPP_GRP_WISE.Checked = False Then
                    LocWhere &= " and (supp.trnasid in (" & CMB_SUPPLIER.EditValue & ")) "
                    pfrwdwhere &= " and (supp.trnasid in (" & CMB_SUPPLIER.EditValue & ")) "
                Else
                    LocWhere &= " and (supp.trnasid in (" & _COMNFUNC.GetPartyGroupIDs(CStr(CMB_SUPPLIER.EditValue), _CONN) & ")) "
                    pfrwdwhere &= " and (supp.trnasid in (" & _COMNFUNC.GetPartyGroupIDs(CStr(CMB_SUPPLIER.EditValue), _CONN) & ")) "
                End If
            End If
            If CHKCMB_SUPP_BUSI_TYPE.Text.Trim.Length > 0 Then
                LocWhere &= " and (supp.business_type in (" & CHKCMB_SUPP_BUSI_TYPE.EditValue & ")) "
                pfrwdwhere &= " and (supp.business_type in (" & CHKCMB_SUPP_BUSI_TYPE.EditValue & ")) "
            End If

            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then
                LocWhere &= " and (supp.acstate in (" & CMB_SUPP_STATE.EditValue & ")) "
                pfrwdwhere &= " and (supp.acstate in (" & CMB_SUPP_STATE.EditValue & ")) "
            End If

            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then
                LocWhere &= " and (supp.citycode in (" & CMB_SUPP_CITY.EditValue & ")) "
                pfrwdwhere &= " and (supp.citycode in (" & CMB_SUPP_CITY.EditValue & ")) "
            End If

            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    LocWhere &= " and (billmaster.upd='0') "
                Case 1
                    LocWhere &= " and (billmaster.RecPayAmount<>0) and (billmaster.upd='0') "
                Case 2
                    LocWhere &= " and (billmaster.upd='1') "
                Case 3
                    LocWhere &= " and (billmaster.RG_AMT<>0) "
            End Select

            If Val(TXT_DAYS_FRM.Text) > 0 And Val(TXT_DAYS_TO.Text) > 0 Then
                LocWhere &= " and (cast(datediff(now(),billmaster.billdate) as unsigned) between " & Val(TXT_DAYS_FRM.Text) & " and " & Val(TXT_DAYS_TO.Text) & ") "
            End If

            If CMB_DOCBY.Text.Trim.Length > 0 Then
                LocWhere &= " and (supp.doc_by='" & MySqlHelper.EscapeString(CMB_DOCBY.Text) & "') "
            End If

            MystrSql = LocWhere
        Catch ex As Exception
            XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return MystrSql
    End Function
    Private Function GetOrderBy() As String
        Dim MystrSql As String = ""
        Try
            If CHK_RECDDT.Checked = True Then
                MystrSql = "order by payvhdt,lpad(bilno,15,'0') "
            Else
                MystrSql = "order by bildate,lpad(bilno,20,'0') "
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetOrderBy]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return MystrSql
    End Function
    Private Function GetPeriod() As String
        Dim str As String = ""
        Try
            str = TXT_FRM_DT.Text & " to " & TXT_TO_DT.Text
        Catch ex As Exception
            str = ""
            XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return str
    End Function
    Private Function GetHaving() As String
        Dim MystrSql As String = ""
        Try
            MystrSql = _COMNFUNC.GenerateHavingCondition(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, CMB_FILTER_1, CMB_FILTER_2, TXT_FILTER_STR_1, TXT_FILTER_STR_2, _REPORT_SCHEMA)
            If MystrSql.Trim.Length = 0 Then
                MystrSql = "having (1=1) " & SetLimit()
            Else
                MystrSql &= SetLimit()
            End If
        Catch ex As Exception
            MystrSql = ""
            XtraMessageBox.Show("[GetHaving]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return MystrSql
    End Function
    Private Function SetLimit() As String
        Dim MystrSql As String = ""
        Dim _ConfigReader As ConfigReader
        Dim vDays As String = ""
        Try
            If _COMNFUNC.IsUserIsAuditor(_UserID, _CONN) = True Then
                _ConfigReader = New ConfigReader
                vDays = CStr(_ConfigReader.GetTagValue(Enumerations.ConfigTags.AG_LIMIT_DAYS, _CONN, 0))
                MystrSql = " and (recd_amt<>0 or days<=" & vDays & ")"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetLimit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _ConfigReader = Nothing
        End Try
        Return MystrSql
    End Function
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            'vbKeyF9
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
            'vbKeyF5
            If e.KeyCode = Keys.F5 Then
                BTN_PREVIEW.PerformClick()
            End If
            'vbKeyEscape
            If e.KeyCode = Keys.Escape Then
                BTN_BACK.PerformClick()
            End If
        End If
    End Sub
    Private Sub TXT_COMM_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_FRM_DT.KeyPress, TXT_TO_DT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CMB_CUSTOMER_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter, CMB_COMPANY.Enter, CMB_SUPP_CITY.Enter, CMB_SUPP_STATE.Enter, CMB_CUSTOMER.Enter, CMB_CUST_CITY.Enter, CMB_CUST_STATE.Enter
        SendKeys.Send("%{DOWN}")
    End Sub
    Private Sub CMB_COND_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text, CMB_FILTER_1, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub
    Private Sub CMB_COND_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_2.Text, CMB_FILTER_2, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub

End Class
