' Applies the action picked in CmbAction to every row of GridViewView, loads the detail grid for a
' chosen summary row, maps shortcut keys to buttons and deletes saved gstr2b_xl rows for a month.
' UpdateData builds one batch of SQL text across all grid rows, runs it once through
' comnFunc.ExecuteQry and then calls MatchData again. VewMatchData picks rows either by filtering
' dtble_PR or by reloading saved rows through dataSaver, sets the action combo and hands a sorted
' copy to SetViewGrid. All of these rely on the form's shared company_id, mysqlConn and CMB_MONTHS
' selection.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraSpreadsheet.Commands

Imports MySql.Data.MySqlClient

Imports GARRETRA.Common
Partial Public Class xtraGSTR2B
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns what ExecuteQry returns, and False for the export action, when no statement was
    ''' built, or when an exception is caught.
    ''' </summary>
    Private Function UpdateData() As Boolean
        UpdateData = False
        Dim recid As Integer = 0
        ' sq collects one statement group per grid row, each ending in commit, so the whole batch
        ' goes to the database in a single call.
        Dim mradd As String = "", taxid As String = "", menutype As Integer = 0, fdt As String = "", taxbleamt As Double = 0.0, taxamt As Double = 0.0, sq As String = "", tbl As String = ""

        Dim ssm2b As IOverlaySplashScreenHandle = Nothing

        Try
            ' The progress panel opens before any work and is closed in Finally, so it is also
            ' closed after an exception.
            ssm2b = comnFunc.ShowProgressPanel(Me)
            With GridViewView
                ' Export skips the SQL path entirely and leaves the result False.
                If CmbAction.Text = "Export Data to Excel" Then
                    ExportData()
                Else
                    ' Walks the view's data row handles 0 to DataRowCount - 1, so an empty grid
                    ' builds no SQL.
                    For I As Integer = 0 To .DataRowCount - 1
                        recid = .GetRowCellValue(I, "id")
                        ' Text values are escaped before being placed inside single quotes in the
                        ' statements below.
                        taxid = MySqlHelper.EscapeString(CStr(.GetRowCellValue(I, "doc_no")) & "")
                        mradd = MySqlHelper.EscapeString(CStr(.GetRowCellValue(I, "b2doc_no")) & "")
                        menutype = .GetRowCellValue(I, "menutype")
                        ' fdate is parsed and rewritten as day/month/year text for g2b_fdt.
                        fdt = Date.Parse(.GetRowCellValue(I, "fdate")).ToString("dd/MM/yyyy")
                        taxbleamt = .GetRowCellValue(I, "b2taxbleval")
                        taxamt = .GetRowCellValue(I, "b2taxval")
                        ' The row's db column supplies the schema name, so rows in one batch can
                        ' update different databases.
                        tbl = .GetRowCellValue(I, "db")
                        ' Any other action text adds nothing for the row, leaving sq unchanged.
                        Select Case CmbAction.Text
                            Case "Reconcile"
                                ' Sets g2b_flg to '1' and copies the statement's taxable value and
                                ' tax into g2b_tamt and g2b_gst, matching on trnasid, menutype and
                                ' the open company.
                                sq = sq & "update " & tbl & ".billmaster set g2b_flg='1',g2b_tamt=" & taxbleamt & ",g2b_gst=" & taxamt & ",g2b_fdt='" & fdt & "' where (trnasid=" & recid & ") and (menutype=" & menutype & ") and (coid=" & company_id & "); commit;" & vbCrLf
                            Case "Clear reconciliation"
                                ' Reverses a reconcile by setting the flag to '0', both amounts to
                                ' zero and g2b_fdt to empty text.
                                sq = sq & "update " & tbl & ".billmaster set g2b_flg='0',g2b_tamt=" & 0 & ",g2b_gst=" & 0 & ",g2b_fdt='" & "" & "' where (trnasid=" & recid & ") and (menutype=" & menutype & ") and (coid=" & company_id & "); commit;" & vbCrLf
                            Case "Update document number and reconcile"
                                ' Besides reconciling, replaces bill with b2doc_no and catid with
                                ' doc_no.
                                sq = sq & "update " & tbl & ".billmaster set bill='" & mradd & "',catid='" & taxid & "',g2b_flg='1',g2b_tamt=" & taxbleamt & ",g2b_gst=" & taxamt & ",g2b_fdt='" & fdt & "' where (trnasid=" & recid & ") and (menutype=" & menutype & ") and (coid=" & company_id & "); commit;" & vbCrLf
                                ' The garretra row keyed by billid gets the same bill value, so
                                ' both tables carry the corrected number.
                                sq = sq & "update " & tbl & ".garretra set bill ='" & mradd & "' where (billid=" & recid & ") and (menutype=" & menutype & ") and (companyid=" & company_id & "); commit;" & vbCrLf
                        End Select
                    Next
                    ' An all-empty batch never reaches ExecuteQry, so nothing is refreshed either.
                    If sq.Trim.Length > 0 Then
                        UpdateData = comnFunc.ExecuteQry(sq, mysqlConn)
                        ' The toggle is switched off and MatchData reruns whether or not
                        ' ExecuteQry returned True.
                        TSShowCleared.IsOn = False
                        MatchData()
                    End If
                End If
            End With
        Catch ex As Exception
            UpdateData = False
            XtraMessageBox.Show("[UpdateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            comnFunc.CloseProgressPanel(ssm2b)

        End Try
    End Function

    ''' <summary>
    ''' rowhandler 3, 9 and 13 to 15, or any value above 17, has no case, so dvw stays Nothing and
    ''' the method returns False without touching the grid.
    ''' </summary>
    Private Function VewMatchData(ByVal rowhandler As Integer) As Boolean
        VewMatchData = False
        Dim dvw As DataView = Nothing
        Dim ptytype As String = "", mnth As String = CMB_MONTHS.Text
        Try
            Select Case rowhandler
                Case 0
                    ' Setting RowFilter on DefaultView changes dtble_PR's shared default view, and
                    ' the filter stays on it after this call.
                    dvw = dtble_PR.DefaultView
                    ' Rows 0, 1, 2 and 5 take flg 1, 2, 3 and 0 for Regular; rows 6 to 8 and 11
                    ' repeat this for Credit Note; rows 12 and 17 take flg 1 and 0 for Debit Note.
                    dvw.RowFilter = "doc_type='Regular' and flg=1"
                Case 1
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Regular' and flg=2"
                Case 2
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Regular' and flg=3"
                Case 4
                    ' Rows 4, 10 and 16 reload saved statement rows from the database instead
                    ' of filtering dtble_PR.
                    dvw = dataSaver.Get2BXLView(mnth, company_id, "Regular", 0, mysqlConn).DefaultView
                Case 5
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Regular' and flg=0"
                Case 6
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Credit Note' and flg=1"
                Case 7
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Credit Note' and flg=2"
                Case 8
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Credit Note' and flg=3"
                Case 10
                    dvw = dataSaver.Get2BXLView(mnth, company_id, "Credit Note", 0, mysqlConn).DefaultView
                Case 11
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Credit Note' and flg=0"
                Case 12
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Debit Note' and flg=1"
                Case 16
                    dvw = dataSaver.Get2BXLView(mnth, company_id, "Debit Note", 0, mysqlConn).DefaultView
                Case 17
                    dvw = dtble_PR.DefaultView
                    dvw.RowFilter = "doc_type='Debit Note' and flg=0"
            End Select
            If Not IsNothing(dvw) Then
                ' The focused summary row's mtype is passed on to SetViewGrid.
                ptytype = GridViewSum.GetFocusedRowCellValue("mtype")
                ManageAcionComboIndex(rowhandler)
                ' ToTable copies only the filtered rows, in mnthno order, so the grid gets its own
                ' table.
                dvw.Sort = "mnthno"
                SetViewGrid(dvw.ToTable, ptytype)
                VewMatchData = True
            End If
        Catch ex As Exception
            VewMatchData = False
            XtraMessageBox.Show("[VewMatchData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Only the local reference is dropped; the RowFilter remains on dtble_PR's view.
            dvw = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each shortcut fires only with its exact modifiers: F9 closes, F5 matches, Ctrl+P previews,
    ''' Esc returns to the Home tab and Ctrl+S applies the action.
    ''' </summary>
    Private Sub xtraGSTR2B_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Windows.Forms.Keys.F9 Then BtnClose.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Windows.Forms.Keys.F5 Then BtnMatch.PerformClick()
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Windows.Forms.Keys.P Then BtnPreview.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Windows.Forms.Keys.Escape Then If TabCtrl.SelectedTabPage IsNot XtraTPHome Then TabCtrl.SelectedTabPage = XtraTPHome
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Windows.Forms.Keys.S Then
            ' Ctrl+S does nothing unless the View tab is showing.
            If TabCtrl.SelectedTabPage Is XtraTPView Then BtnActionAply.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Every close calls CloseMe and the close is never cancelled here.
    ''' </summary>
    Private Sub xtraGSTR2B_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BtnMatch_Click(sender As Object, e As EventArgs) Handles BtnMatch.Click
        MatchData()
    End Sub
    Private Sub btnDelSavedData_Click(sender As Object, e As EventArgs) Handles btnDelSavedData.Click
        ' The default button is No, so pressing Enter keeps the data.
        If XtraMessageBox.Show("Are you sure you want to remove saved data for the month of " & CMB_MONTHS.Text & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then DeleteSavedData()
    End Sub
    Private Sub DeleteSavedData()
        Dim sq As String = ""
        Try
            ' Deletes the open company's gstr2b_xl rows for the selected tax period.
            sq = "delete from gstr2b_xl where (taxperiod='" & MySqlHelper.EscapeString(CMB_MONTHS.Text & "") & "') and (coid=" & company_id & "); commit;"
            ' On a False result no message is shown here and the button stays enabled.
            If comnFunc.ExecuteQry(sq, mysqlConn) = True Then
                XtraMessageBox.Show("Data removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnDelSavedData.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteSavedData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
