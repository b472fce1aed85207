' Helpers and event handlers for the filter side of the party pending-list form. Two functions
' read billmaster through the shared connection. One turns the account, menu and company
' selections into a comma-separated list of party ids. The other turns the account, menu or party
' selections, or the report type, into a menu-type range of the form "low And high". The handlers
' open checked dropdowns, enable or disable the due-date, details and day-range controls by filter
' choice, switch the connection to the chosen year's database and reset the dates, and move back
' between the two tab pages.
Imports GARRETRA.Common.comfunc
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraCharts

Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraExport.Helpers
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid

Partial Public Class xtraPartyPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    Private Function GetPartyIDs() As String
        Dim ret As String = ""
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            ' The account selection takes precedence over the menu selection. Each EditValue is
            ' placed straight inside an IN list, so it is expected to be comma-separated ids, and
            ' both branches limit rows to the selected companies.
            If cmbchkAccount.Text.Trim.Length > 0 Then
                qry = "select billmaster.actrnasid from billmaster " &
                      "where (billmaster.mnuactransid in (" & cmbchkAccount.EditValue & ")) And (billmaster.coid in (" & CKD_CMB_COMP.EditValue & ")) " &
                      "group by billmaster.actrnasid order by billmaster.actrnasid;"
            ElseIf CMB_MENUS.Text.Trim.Length > 0 Then
                qry = "select billmaster.actrnasid from billmaster " &
                      "where (billmaster.menutype in (" & CMB_MENUS.EditValue & ")) And (billmaster.coid in (" & CKD_CMB_COMP.EditValue & ")) " &
                      "group by billmaster.actrnasid order by billmaster.actrnasid;"
            Else
                ' With neither selection, every party in billmaster is returned, with no company
                ' limit.
                qry = "select billmaster.actrnasid from billmaster " &
                      "group by billmaster.actrnasid order by billmaster.actrnasid;"
            End If
            dt = _COMN_FUNC.GetData(qry, _CONN, False)
            For Each row As DataRow In dt.Rows
                ' GROUP BY makes each id appear once, so rows 5 and 9 build "5,9," here.
                ret &= row("actrnasid") & ","
            Next
            ' Dropping the last character removes the trailing comma, so "5,9," becomes "5,9". No
            ' rows leave an empty string.
            If ret.Contains(",") Then
                ret = Mid(ret, 1, ret.Trim.Length - 1)
            End If
        Catch ex As Exception
            ' On failure the message is shown and whatever ids were gathered so far are still
            ' returned.
            XtraMessageBox.Show("[GetPartyIDs]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns two bounds joined by "And", ready to follow a BETWEEN. The default " 0 And 0 " stays
    ''' when the query finds no row or the first report type is chosen.
    ''' </summary>
    Private Function GetUnAdjustedMenuTypes() As String
        Dim ret = " 0 And 0 "
        Dim qry = "", strAccount As String = cmbchkAccount.EditValue,
                strMenus As String = CMB_MENUS.EditValue, strParties As String = cmbchkParty.EditValue
        Dim dt As New DataTable
        Try
            ' Only the first non-empty selection among account, menu and party is used, and the
            ' query keeps just the smallest menu type found.
            If strAccount.Trim.Length > 0 Then
                qry = "select billmaster.menutype as mtype from billmaster " &
                      "where (billmaster.mnuactransid in (" & strAccount & ")) " &
                      "group by billmaster.menutype order by billmaster.menutype limit 1;"
            ElseIf strMenus.Trim.Length > 0 Then
                qry = "select billmaster.menutype as mtype from billmaster " &
                      "where (billmaster.menutype in (" & strMenus & ")) " &
                      "group by billmaster.menutype order by billmaster.menutype limit 1;"
            ElseIf strParties.Trim.Length > 0 Then
                qry = "select billmaster.menutype as mtype from billmaster " &
                      "where (billmaster.actrnasid in (" & strParties & ")) " &
                      "group by billmaster.menutype order by billmaster.menutype limit 1;"
            Else
                ' With no selection the range comes from the report type alone, and index 0 keeps
                ' the default range.
                Select Case cmbReportType.SelectedIndex
                    Case 0
                    Case 1
                        ret = "300 And 399"
                    Case 2
                        ret = "400 And 499"
                End Select
                ' Exit Try skips the query, since qry is still empty on this path.
                Exit Try
            End If

            dt = _Services.ExecuteQuery(qry, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                Dim mtype As Double = Val(dt.Rows(0)("MTYPE"))
                ' Menu types 200–299 or 700–799 map to 400–499 and all others to 300–399. For
                ' example, 250 gives "400 And 499" and 150 gives "300 And 399".
                If (mtype >= 200 AndAlso mtype <= 299) OrElse (mtype >= 700 AndAlso mtype <= 799) Then
                    ret = "400 And 499"
                Else
                    ret = "300 And 399"
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetUnAdjustedMenuTypes]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return ret
    End Function

    Private Sub cmbchkAccount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbchkAccount.Enter, cmbchkArea.Enter, cmbchkAgent.Enter, cmbchkCity.Enter, cmbchkSalesMan.Enter,
cmbchkState.Enter, cmbchkParty.Enter, CKD_CMB_COMP.Enter
        ' Alt+Down opens the checked combo's dropdown as soon as it gets focus.
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub cmbchkAccount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbchkAccount.KeyPress, cmbchkArea.KeyPress, cmbchkAgent.KeyPress, cmbchkCity.KeyPress, cmbchkSalesMan.KeyPress,
cmbchkState.KeyPress, cmbchkParty.KeyPress, CKD_CMB_COMP.KeyPress
        ' Any key typed also sends Alt+Down, opening the list.
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub cmbCondCols1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS1.SelectedItem, CMB_COND_TYPE1, CMB_COND_OPERATR,
                                      TXT_COND_TEXT1, _reportTble, False)
    End Sub

    Private Sub cmbCondCols2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS2.SelectedItem, CMB_COND_TYPE2, CMB_COND_OPERATR,
                                      TXT_COND_TEXT2, _reportTble, False)
    End Sub


    Private Sub CMB_FILTER_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_FILTER.SelectedIndexChanged
        With CMB_FILTER
            Select Case .SelectedIndex
                ' Filter 7 disables the due-date, details and day-range inputs, and every other
                ' filter enables them. Both branches uncheck the two toggles, so any filter change
                ' clears them.
                Case 7
                    togleDueDate.Checked = False
                    togleDueDate.Enabled = False
                    togleDetails.Checked = False
                    togleDetails.Enabled = False
                    txtDaysFrom.Enabled = False
                    txtDaysTo.Enabled = False

                Case Else
                    togleDueDate.Checked = False
                    togleDueDate.Enabled = True
                    togleDetails.Checked = False
                    togleDetails.Enabled = True
                    txtDaysFrom.Enabled = True
                    txtDaysTo.Enabled = True
            End Select
        End With
    End Sub

    Private Sub TXT_FRM_DT_KeyDown(sender As Object, e As KeyEventArgs)
        If Not e.Control And Not e.Shift And Not e.Alt Then
            ' Enter with no Ctrl, Shift or Alt moves focus on, as Tab would.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub

    Private Sub CMB_YEAR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_YEAR.SelectedIndexChanged
        Try
            ' The database name is "garretra" plus the year text with its dashes removed, for
            ' example "2023-24" gives "garretra202324".
            Dim Coname As String = "garretra" + CMB_YEAR.Text.Replace("-", "")
            ' The database is switched before the period end is read, so the to-date comes from
            ' the newly chosen year. If the switch throws, both dates are left as they were.
            _CONN.ChangeDatabase(Coname)

            ' Every year change resets the from-date to 1 January 2010.
            txtFromDate.EditValue = Date.Parse("01/01/2010")
            txtToDate.EditValue = validator.GetCompanyPediodEnd(_COMPANYID, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message + vbNewLine + "Couldn't change the year.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        ' Acts only from the second tab page, returning to the first and putting the cursor in the
        ' from-date.
        If TAB_CTRL.SelectedTabPageIndex = 1 Then
            TAB_CTRL.SelectedTabPageIndex = 0
            Me.txtFromDate.Select()
            Me.txtFromDate.Focus()
        End If
    End Sub

    Private Sub CHK_RECDDT_WISE_CheckedChanged(sender As Object, e As EventArgs)
        If togleRecdDate.Checked = True Then
            ' Setting the index raises CMB_FILTER_SelectedIndexChanged when the value changes.
            ' Neither 6 nor 0 is 7, so that handler enables the due-date and details toggles and
            ' unchecks them.
            CMB_FILTER.SelectedIndex = 6
        Else
            CMB_FILTER.SelectedIndex = 0
        End If
    End Sub
End Class
