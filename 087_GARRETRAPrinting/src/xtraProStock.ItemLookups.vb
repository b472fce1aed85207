' Per-item lookups and event handlers for a stock report form. The lookup functions each build SQL
' from an integer item id, run it on the shared _CONN and read only the first returned row. On an
' error they show a message box and return a fallback value instead of throwing. GetRate takes its
' costing method from cmbValMethod and its company from cmbComapny. CHK_CHALLAN chooses between
' the ctrans and btrans tables both in GetRate and when the batch and brand lists are rebound.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI

Partial Public Class xtraProStock
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rows are sorted by BillDate ascending, so row 0 gives the earliest bill with menu type -100
    ''' to 199 that holds the item. If no row matches or the query fails, the result stays today's
    ''' date.
    ''' </summary>
    Private Function GetInwardDate(ByVal itemid As Integer) As Date
        GetInwardDate = Now.Date
        Dim _ChsQry As String = ""
        Dim _dtTble As New DataTable
        Try
            ' The filter on btrans.itemcode drops bills with no joined btrans row, so the left
            ' join keeps only matching lines.
            _ChsQry = "select billmaster.BillDate from billmaster left join btrans on (billmaster.trnasid=btrans.billtransid) where (btrans.itemcode=" & itemid & ") and (billmaster.MenuType between -100 and 199) order by billmaster.BillDate;"

            _dtTble = _COMN_FUNC.GetData(_ChsQry, _CONN, False)
            If _dtTble.Rows.Count > 0 Then
                GetInwardDate = CDate(_dtTble.Rows(0)("BillDate"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetInwardDate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The Finally block disposes the table whether or not the query succeeded. The
            ' returned Date is a value type, so disposing the table does not affect it.
            If Not IsNothing(_dtTble) Then _dtTble.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Each case passes the purchase cost of the item for the chosen method and company. Only cases
    ''' 4 and 6 pass CMB_SORCE_MNU's value and a table that depends on CHK_CHALLAN; every other case
    ''' passes an empty string and btrans. An index outside 0 to 6, such as -1 when nothing is
    ''' selected, matches no case and returns 0.
    ''' </summary>
    Private Function GetRate(ByVal mItemID As Integer) As Double
        GetRate = 0F
        Try
            Select Case cmbValMethod.SelectedIndex
                Case 0 '-work out method
                    GetRate = _COMN_FUNC.GetProductCost(GARRETRA.Common.Enumerations.CostMethod.AVERAGE_COST, GARRETRA.Common.Enumerations.CostOf.PURCHSE, mItemID, cmbComapny.EditValue, _CONN, "", "btrans")
                Case 1
                    GetRate = _COMN_FUNC.GetProductCost(GARRETRA.Common.Enumerations.CostMethod.LIFO, GARRETRA.Common.Enumerations.CostOf.PURCHSE, mItemID, cmbComapny.EditValue, _CONN, "", "btrans")
                Case 2
                    GetRate = _COMN_FUNC.GetProductCost(GARRETRA.Common.Enumerations.CostMethod.FIFO, GARRETRA.Common.Enumerations.CostOf.PURCHSE, mItemID, cmbComapny.EditValue, _CONN, "", "btrans")
                Case 3
                    GetRate = _COMN_FUNC.GetProductCost(GARRETRA.Common.Enumerations.CostMethod.LOWER_COST, GARRETRA.Common.Enumerations.CostOf.PURCHSE, mItemID, cmbComapny.EditValue, _CONN, "", "btrans")
                Case 4 '-sales/op stock
                    GetRate = _COMN_FUNC.GetProductCost(GARRETRA.Common.Enumerations.CostMethod.HIGHER_COST, GARRETRA.Common.Enumerations.CostOf.PURCHSE, mItemID, cmbComapny.EditValue, _CONN, CMB_SORCE_MNU.EditValue, IIf(CHK_CHALLAN.Checked, "ctrans", "btrans"))
                ' Each case takes the method at its place in cmbValMethod's list (AVERAGE COST, LIFO,
                ' FIFO, LOWER COST, HIGHER COST, MASTER COST, LAST COST).
                Case 5
                    GetRate = _COMN_FUNC.GetProductCost(GARRETRA.Common.Enumerations.CostMethod.MASTER_COST, GARRETRA.Common.Enumerations.CostOf.PURCHSE, mItemID, cmbComapny.EditValue, _CONN, "", "btrans")
                Case 6
                    GetRate = _COMN_FUNC.GetProductCost(GARRETRA.Common.Enumerations.CostMethod.LAST_COST, GARRETRA.Common.Enumerations.CostOf.PURCHSE, mItemID, cmbComapny.EditValue, _CONN, CMB_SORCE_MNU.EditValue, IIf(CHK_CHALLAN.Checked, "ctrans", "btrans"))
            End Select
        Catch ex As Exception
            ' A failed cost lookup yields a zero rate, so the caller carries on rather than
            ' stopping.
            GetRate = 0.0
            XtraMessageBox.Show("[GetRate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Returns itemmaster.itemrate for the row whose trnasid equals the item id, or 0 if there is
    ''' no such row. A null itemrate makes CDbl throw, and the Catch then returns 0 after showing an
    ''' error.
    ''' </summary>
    Private Function GetMasterPurchaseRate(ByVal itemid As Integer) As Double
        GetMasterPurchaseRate = 0
        Dim _ChsQry As String = ""
        Dim _dtTble As New DataTable
        Try
            _ChsQry = "select itemrate from itemmaster where (trnasid=" & itemid & ");"
            _dtTble = _COMN_FUNC.GetData(_ChsQry, _CONN, False)
            If _dtTble.Rows.Count > 0 Then
                GetMasterPurchaseRate = CDbl(_dtTble.Rows(0)("itemrate"))
            End If
        Catch ex As Exception
            GetMasterPurchaseRate = 0
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " [GetMasterPurchaseRate]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_dtTble) Then _dtTble.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the party_ch text from the latest bill of menu types 100 to 199 for the item, using
    ''' _COMPANYID rather than the company chosen in cmbComapny. Sorting descending with limit 1
    ''' picks the newest bill. A null party_ch comes back as a single space, and no row gives an
    ''' empty string.
    ''' </summary>
    Private Function GetExpiryDate(ByVal itemid As Integer) As String
        GetExpiryDate = ""
        Dim _ChsQry As String = ""
        Dim _dtTble As New DataTable
        Try
            _ChsQry = "select ifnull(btrans.party_ch,space(1)) as party_chno from billmaster left join btrans on (billmaster.trnasid=btrans.billtransid) where (billmaster.menutype between 100 and 199) and (billmaster.coid=" & _COMPANYID & ") and (btrans.itemcode=" & itemid & ") order by billmaster.billdate desc limit 1;"
            _dtTble = _COMN_FUNC.GetData(_ChsQry, _CONN, False)
            If _dtTble.Rows.Count > 0 Then
                GetExpiryDate = CStr(_dtTble.Rows(0)("party_chno"))
            End If
        Catch ex As Exception
            GetExpiryDate = ""
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " [GetExpiryDate]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_dtTble) Then _dtTble.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Unlike the other lookups, this one queries through _Services.ExecuteQuery and reads the
    ''' first table of the returned DataSet. The PER value is converted to String implicitly, and no
    ''' row leaves the result empty.
    ''' </summary>
    Private Function GetValuationType(ByVal itmeid As Integer) As String
        GetValuationType = ""
        Dim _qry As String = "select PER from itemmaster where (TRNASID=" & itmeid & ");"
        Dim _dt As New DataTable

        Try
            Dim ds As DataSet = _Services.ExecuteQuery(_qry, _CONN)
            _dt = ds.Tables(0)
            If _dt.Rows.Count > 0 Then
                GetValuationType = _dt.Rows(0)("PER")
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetValuationType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' If ExecuteQuery throws, _dt is still the empty table created above, so disposing it
            ' here is still valid.
            _dt.Dispose()
        End Try
    End Function
    Private Sub mskFromDt_Enter(sender As Object, e As EventArgs)
        ' Simulating Home puts the caret at the start of the masked date, so typing begins at its
        ' first position.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub mskFromDt_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Character 13 is Enter, which is turned into Tab to move focus on to the next control.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub mskToDate_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            ' Enter in the to-date field jumps straight to the product combo instead of the next
            ' tab stop.
            cmbProduct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until a report exists. After the designer closes, the document is rebuilt, the
    ''' layout list is reloaded from the repx path and file, and SetWinRepCtrlData is called with
    ''' the selected layout name and the current user.
    ''' </summary>
    Private Sub BarButtonItem3_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        If _xtraStokrep Is Nothing Then Exit Sub
        _xtraStokrep.ShowDesignerDialog()
        _xtraStokrep.CreateDocument(True)
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ' Routes the button through the preview bar item, so both start the same print action.
        PrintPreviewBarItem8.PerformClick()
    End Sub
    Private Sub CMB_COND_FLDS1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        ' Resets the type, operator and text controls of filter row 1 to suit the chosen field of
        ' _reportTble. Row 2 below shares the same CMB_COND_OPERATR.
        _COMN_FUNC.SetFilterOperators(CStr(CMB_COND_FLDS1.SelectedItem), CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, False)
    End Sub

    Private Sub CMB_COND_FLDS2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CStr(CMB_COND_FLDS2.SelectedItem), CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, False)
    End Sub
    Private Sub CHK_CHALLAN_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CHALLAN.CheckedChanged
        If Not IsNothing(_COMN_CTRLS) Then
            ' Rebinds the batch and brand lists to the same table GetRate uses in cases 4 and 6.
            ' The step is skipped while _COMN_CTRLS is Nothing.
            _COMN_CTRLS.SetBatchNumberCheckedComboEdit(ChkBatchCmb, _CONN, IIf(CHK_CHALLAN.Checked, "ctrans", "btrans"))
            _COMN_CTRLS.SetBrandCheckedComboEdit(ChkBrandCmb, _CONN, IIf(CHK_CHALLAN.Checked, "ctrans", "btrans"))
        End If
    End Sub

    Private Sub CHK_DETAILREP_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_DETAILREP.CheckedChanged
        ' The grouping choice is available only when the detail report is unchecked.
        CMB_GROUP_ON.Enabled = Not CHK_DETAILREP.Checked
    End Sub
End Class
