Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.ComponentModel

''' <summary>
''' The menu number under which the confirmation's default layout is kept (prn_default), a number
''' of its own beside the final ledger's -23 and the ledger index's -22.
''' </summary>
Public Enum enModules
    FINANCIALACCOUNTING = -24
End Enum

''' <summary>
''' The part of the account confirmation that reads the confirmation ledger and previews it: the
''' same procedures as the final ledger (CONFIR_GROUP_LDGR for groups, CONFIR_AC_LDGR for parties),
''' printed on the confldgr layout.
''' </summary>
Partial Public Class frmCofirmac
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills DTBLE_LEDGER with the company header columns, the procedure's columns, BALANCE (the
    ''' running balance of each party, restarting when PARTY_ID changes) and DRCR (the sign of the
    ''' party's net balance), then previews it. Parties checked in group mode take precedence over
    ''' the groups.
    ''' </summary>
    Private Sub ReadData()
        Dim sumTable As New DataTable
        Dim dt As DataTable
        Dim ds As New DataSet
        Dim dRow As DataRow
        Dim iACID As Integer = 0
        Dim drCR As Double = 0
        Dim sumBalance As Double = 0
        Dim DrCrType As String = ""
        Try
            btnPrint.Enabled = False
            DTBLE_LEDGER.Reset()
            SCMNGR.ShowWaitForm()
            If cmbLayouts.Text.Trim.Length > 0 Then _COMNFUNC.SetDefaultPrintFormat(enModules.FINANCIALACCOUNTING, _CompanyID, cmbLayouts.Text, _CONN, "WIN", -1)
            Dim byParties As Boolean = (rbGrp.SelectedIndex = 1) OrElse (cmbParties.EditValue IsNot Nothing AndAlso cmbParties.EditValue.ToString.Trim.Length > 0)
            Using da As New MySqlDataAdapter(If(byParties, "CONFIR_AC_LDGR", "CONFIR_GROUP_LDGR"), _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("pFROMDT", Date.Parse(txtFrom.Text).ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("pCOMPANIES", cmbCompany.EditValue)
                If Not byParties Then
                    da.SelectCommand.Parameters.AddWithValue("pGROUPIDS", cmbGroups.EditValue)
                ElseIf rbGrp.SelectedIndex = 1 Then
                    da.SelectCommand.Parameters.AddWithValue("pACID", lupAccount.EditValue)
                Else
                    da.SelectCommand.Parameters.AddWithValue("pACID", cmbParties.EditValue)
                End If
                da.SelectCommand.Parameters.AddWithValue("pTODT", Date.Parse(txtTo.Text).ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("pHAVING", " ")
                da.Fill(sumTable)
            End Using
            dt = _Services.GetCompanyXReportHeader(cmbCompany.EditValue, _CONN, _CompanyID)
            If sumTable.Rows.Count > 0 Then
                For Each dc As DataColumn In dt.Columns
                    DTBLE_LEDGER.Columns.Add(dc.ColumnName, dc.DataType).DefaultValue = ""
                Next
                For Each dc As DataColumn In sumTable.Columns
                    DTBLE_LEDGER.Columns.Add(dc.ColumnName, dc.DataType)
                Next
                DTBLE_LEDGER.Columns.Add("BALANCE", GetType(Double)).DefaultValue = 0
                DTBLE_LEDGER.Columns("TRNDT").DataType = GetType(DateTime)
                DTBLE_LEDGER.Columns.Add("DRCR", GetType(String)).DefaultValue = ""
                For Each dRowX As DataRow In sumTable.Rows
                    dRow = DTBLE_LEDGER.NewRow
                    For Each dc As DataColumn In dt.Columns
                        dRow(dc.ColumnName) = dt.Rows(0)(dc.ColumnName)
                    Next
                    If iACID <> Val(dRowX.Item("PARTY_ID")) Then
                        iACID = Val(dRowX.Item("PARTY_ID"))
                        drCR = 0
                        sumBalance = sumTable.Compute("SUM(TOTAL_DR)-SUM(TOTAL_CR)", "PARTY_ID=" & iACID)
                        DrCrType = If(sumBalance < 0, "Cr", "Dr")
                    End If
                    dRow("DRCR") = DrCrType
                    For Each dc As DataColumn In sumTable.Columns
                        Select Case dc.ColumnName.ToUpper
                            Case "TRNDT"
                                dRow(dc.ColumnName) = Date.Parse(dRowX.Item(dc.ColumnName))
                            Case "CRAMT"
                                dRow(dc.ColumnName) = Math.Abs(Val(dRowX.Item(dc.ColumnName)))
                            Case Else
                                dRow(dc.ColumnName) = dRowX.Item(dc.ColumnName)
                        End Select
                    Next
                    drCR = drCR + Val(dRowX.Item("DRAMT")) - Val(dRowX.Item("CRAMT"))
                    dRow("BALANCE") = drCR
                    DTBLE_LEDGER.Rows.Add(dRow)
                Next
                ds.Tables.Add(DTBLE_LEDGER)
                ' The data is kept beside the layouts, so a layout can be designed on it.
                ds.WriteXml(_LayOutPath & "\ConfrmAc.xml", XmlWriteMode.WriteSchema)
                LoadPreview(ds)
            Else
                XtraMessageBox.Show("There is nothing to report.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ReadData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ds.Tables.Clear()
            ds.Dispose()
            DTBLE_LEDGER.Clear()
            sumTable.Dispose()
            SCMNGR.CloseWaitForm()
            btnPrint.Enabled = True
        End Try
    End Sub

    Private Sub LoadPreview(ByVal pdSet As DataSet)
        Try
            _confledger = New confldgr
            If cmbLayouts.Text.Trim.Length > 0 Then _confledger.LoadLayout(_LayOutPath & "\" & cmbLayouts.Text)
            _confledger.DataSource = pdSet
            pCtrl.PrintingSystem = _confledger.PrintingSystem
            _confledger.CreateDocument()
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPreview]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the layout designer on the previewed confirmation, rebuilds the preview and reloads
    ''' the layout list, where a layout saved from the designer then appears.
    ''' </summary>
    Private Sub bbCngeLayout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbCngeLayout.ItemClick
        Try
            If IsNothing(_confledger) Then Exit Sub
            DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowDesignerDialog(_confledger)
            _confledger.CreateDocument()
            AddLayouts()
        Catch ex As Exception
            XtraMessageBox.Show("[ChangeLayout]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Try
            If IsNothing(_confledger) Then Exit Sub
            DevExpress.XtraReports.UI.XtraReportPreviewExtensions.Print(_confledger)
        Catch ex As Exception
            XtraMessageBox.Show("[Print]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmbGroups_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbGroups.EditValueChanged
        SetGroupParties()
    End Sub

    ''' <summary>The party list follows EditValueChanged; closing the list needs nothing more.</summary>
    Private Sub cmbGroups_QueryCloseUp(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmbGroups.QueryCloseUp
    End Sub

    ''' <summary>
    ''' Lists the parties of the checked groups in the checked companies (the current company when
    ''' none is checked) through ACCOUNT_LIST; an empty group selection empties the list.
    ''' </summary>
    Private Sub SetGroupParties()
        Dim dt As New DataTable
        Try
            If IsNothing(cmbGroups.EditValue) Then Exit Try
            If cmbGroups.EditValue.ToString.Trim.Length = 0 Then
                cmbParties.Properties.BeginUpdate()
                cmbParties.Properties.Items.Clear()
                cmbParties.Properties.EndUpdate()
                Exit Try
            End If
            Dim sACG As String = If(cmbCompany.Text.Trim.Length = 0, _CompanyID.ToString, cmbCompany.EditValue.ToString)
            Using da As New MySqlDataAdapter("ACCOUNT_LIST", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("pWHERE", " where (mainac.actypegrpid in (" & ToIdList(cmbGroups.EditValue) & ")) and (garretra.companyid in (" & ToIdList(sACG) & ")) ")
                da.SelectCommand.Parameters.AddWithValue("pHAVING", "")
                da.Fill(dt)
            End Using
            With cmbParties
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each dRow As DataRow In dt.Rows
                    .Properties.Items.Add(dRow("ID"), dRow("AC_CODE_ADD1_CITY").ToString, CheckState.Unchecked, True)
                Next
                .Properties.EndUpdate()
                .Properties.SeparatorChar = ","c
                .Properties.SynchronizeEditValueWithCheckedItems = True
                .Properties.DropDownRows = 15
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGroupParties]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>The whole numbers of a comma list, blanks skipped; any other part throws.</summary>
    Private Function ToIdList(ByVal value As Object) As String
        Dim ids As New List(Of String)
        For Each part As String In value.ToString.Split(","c)
            If part.Trim.Length = 0 Then Continue For
            ids.Add(Long.Parse(part.Trim, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", ids)
    End Function

End Class
