' Removes sale voucher lines for one company and date range, then rebuilds what depends on them:
' the sale bill totals, the per-item discounts and sequence numbers, the garretra ledger rows, and
' the matching purchase line and purchase voucher. After the constructor, xShow fills the default
' dates and the company list. BTN_START_Click then calls GetClearedBarcodes, which fills the
' shared _DTBLE_STK_DATA. After confirmation, ChangeData walks those rows and calls SetSaleBill,
' UpdateSaleItemData and UpdatePurchaseBill in that order. Every query runs on the one
' MySqlConnection opened in New and closed in CloseMe. Failures are shown in message boxes and
' come back as False results rather than exceptions.
#Region "Imports"

Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators

#End Region

Public Class delRetailData

#Region "Variables"

    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The single connection used by every query in the form. It is opened in New and closed only
    ''' in CloseMe's Finally block.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Holds the rows picked by GetClearedBarcodes, each with BILLID (the sale voucher) and ID (the
    ''' sale line). ChangeData reads them later, so the selection step must run first.
    ''' </summary>
    Private _DTBLE_STK_DATA As New DataTable
    Private _Verify As verify
    ''' <summary>
    ''' Set in xShow before LoadCompanies runs, because LoadCompanies matches this ID's company name
    ''' to choose the initial combo item.
    ''' </summary>
    Private _COMPNAYID As Integer
    Private _COMNFNC As New GARRETRA.Common.comfunc

#End Region

#Region "Main Sub"

    Public Sub New(ByVal databasename As String)

        InitializeComponent()

        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _Verify = New verify

        ' If the connection cannot open, CloseMe disposes the form, and xShow's IsDisposed check
        ' then returns without showing it.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
            Exit Sub
        End Try

    End Sub

    Private Sub CloseMe()

        ' Reached both from FormClosing and from a failed open in New. Errors during disposal are
        ' swallowed, and the Finally block still closes the connection if it is open.
        Try
            _COMNFNC = Nothing
            _Verify = Nothing
            _DTBLE_STK_DATA.Dispose()
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try

    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal pCompanyID As Integer)
        ' Must follow New. It sets the caption, the company ID and the dates, then loads the
        ' companies before showing the form as owned by parant.
        If Me.IsDisposed Then Exit Sub

        Me.Text = "Re-Arrange Company Data"
        _COMPNAYID = pCompanyID
        TXT_DT_FROM.Value = _Verify.GetCompanyPediodStart(pCompanyID, _CONN, 0, "").ToString("dd/MM/yyyy")
        ' The default end date is seven days before today, so if today is the 10th the range ends
        ' on the 3rd.
        TXT_DT_TO.Value = DateAdd(DateInterval.Day, -7, Now.Date).ToString("dd/MM/yyyy")
        LBL_MSG.Text = ""
        LoadCompanies()
        Me.Show(parant)

    End Sub

    Private Sub LoadCompanies()

        Dim DTBLE_COMPANIES As New DataTable

        Try

            ' Each company row becomes an ItemData1 carrying CoName and TrnasID.
            ' CMB_COMPANY_SelectedIndexChanged later copies that ID into the combo's Tag.
            DTBLE_COMPANIES = _Services.GetCompanies(_CONN, 0).Tables(0)

            With CMB_COMPANY

                .Properties.BeginUpdate()
                .Properties.Items.Clear()

                For Each ROW As DataRow In DTBLE_COMPANIES.Rows
                    .Properties.Items.Add(New ItemData1(ROW.Item("CoName"), ROW.Item("TrnasID"), ""))
                Next

                .Properties.EndUpdate()

                ' Selects the first item whose string form matches the company name for
                ' _COMPNAYID, ignoring case. Setting SelectedIndex fires SelectedIndexChanged,
                ' which is what puts the company ID into Tag for the queries. If nothing matches,
                ' no item is selected.
                For COUNT As Integer = 0 To .Properties.Items.Count - 1
                    If .Properties.Items(COUNT).ToString.ToUpper = _Services.GetCompanyName(_COMPNAYID, _CONN, "").ToUpper Then
                        .SelectedIndex = COUNT
                        Exit For
                    End If
                Next

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadCompanies]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DTBLE_COMPANIES.Dispose()
        End Try

    End Sub

    Private Sub delRetailData_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub delRetailData_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' F9 acts as Cancel and F8 as Start, but only when Ctrl, Shift and Alt are all up.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CANCEL.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F8 Then
            BTN_START.PerformClick()
        End If

    End Sub

    Private Sub delRetailData_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub BTN_START_Click(sender As Object, e As EventArgs) Handles BTN_START.Click

        ' Rows are fetched before the prompt, so an empty selection stops here with a message and
        ' the user is never asked. The prompt defaults to No, and the form closes only when
        ' ChangeData reports success.
        If Not GetClearedBarcodes() Then Exit Sub
        If XtraMessageBox.Show("Are you sure you want to change the data?", My.Application.Info.Title & " - Confirm Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

        If ChangeData() Then
            XtraMessageBox.Show("Data have been re-arranged.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If

    End Sub

    Private Function GetClearedBarcodes() As Boolean

        GetClearedBarcodes = False
        Dim sSQL As String = ""

        Try

            _DTBLE_STK_DATA.Clear()

            ' With CHK_STOCK checked, each sale line (OUTWARD) is joined to the purchase line
            ' whose TrnasID equals its trimmed UID (INWARD). Rows are grouped by UID, and a group
            ' is kept only when the inward qty minus the summed outward qty is zero. For example,
            ' inward 10 against outward lines of 4 and 6 gives BAL 0, so it is kept. Each group
            ' yields one row.
            If CHK_STOCK.Checked Then

                sSQL = "select billmaster.TrnasID as BILLID,OUTWARD.TrnasID AS ID,(IFNULL(INWARD.`QTY`,0)-SUM(OUTWARD.`QTY`)) AS BAL from billmaster " & _
                    " LEFT JOIN btrans OUTWARD ON (OUTWARD.`BILLTRANSID`=billmaster.TrnasID)" & _
                    " LEFT JOIN BTRANS INWARD ON (TRIM(OUTWARD.`UID`)=INWARD.`TRNASID`)" & _
                    " where (billmaster.`MenuType` between 201 and 299) and (billmaster.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') and (OUTWARD.`CCD`='" & Val(CMB_COMPANY.Tag) & "')" & _
                    " GROUP BY OUTWARD.UID HAVING (BAL=0) ORDER BY OUTWARD.UID;"

            Else

                ' Without CHK_STOCK, every sale line of a sale voucher (MenuType 201–299) in the
                ' date range for the company in Tag is returned, ordered by line ID.
                sSQL = "select billmaster.TrnasID as BILLID,OUTWARD.TrnasID AS ID from billmaster " & _
                    " LEFT JOIN btrans OUTWARD ON (OUTWARD.`BILLTRANSID`=billmaster.TrnasID)" & _
                    " where (billmaster.`MenuType` between 201 and 299) and (billmaster.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') and (OUTWARD.`CCD`='" & Val(CMB_COMPANY.Tag) & "')" & _
                    " ORDER BY OUTWARD.TrnasID;"

            End If

            _DTBLE_STK_DATA = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)

            ' No rows means nothing to change. The function returns False, and the label names the
            ' company ID that was searched.
            If _DTBLE_STK_DATA.Rows.Count = 0 Then
                LBL_MSG.Text = "There are no data to arrange in Company No [" & CMB_COMPANY.Tag.ToString & "]"
                Exit Function
            End If

            BTN_START.Enabled = True
            GetClearedBarcodes = True
            LBL_MSG.Text = ""

        Catch ex As Exception
            GetClearedBarcodes = False
            XtraMessageBox.Show("[GetClearedBarcodes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' The return value reflects only the last row processed. A SetSaleBill failure stops the loop,
    ''' but an UpdatePurchaseBill failure only sets False and the loop continues. Each statement
    ''' commits on its own, so rows handled before a stop stay changed.
    ''' </summary>
    Private Function ChangeData() As Boolean

        ChangeData = False
        Dim ARRAY_LIST As New ArrayList
        Dim dRemovedQty As Double = 0
        Dim UID As String = ""
        Dim dSaleBillAmt As Double = 0

        Try

            PBAR.EditValue = 0
            PBAR.Properties.Maximum = _DTBLE_STK_DATA.Rows.Count
            BTN_START.Enabled = False
            Cursor = Cursors.WaitCursor

            For Each ROW As DataRow In _DTBLE_STK_DATA.Rows

                LBL_MSG.Text = "Updating Sale Vouchers. Please wait..."
                LBL_MSG.Refresh()

                ' SetSaleBill resets and then fills UID (the purchase line ID) and dSaleBillAmt by
                ' reference. dSaleBillAmt receives the deleted line's qty, which is the quantity
                ' UpdatePurchaseBill subtracts.
                If SetSaleBill(ROW.Item("ID"), ROW.Item("BILLID"), UID, dSaleBillAmt) Then

                    'UID is the relevant pruchase voucer transaction ID
                    UpdateSaleItemData(ROW.Item("BILLID"))

                    ' The result of UpdateSaleItemData is not checked. It must run after
                    ' SetSaleBill because it reads the totals SetSaleBill just wrote.
                    If UID.Trim.Length > 0 Then

                        If Not UpdatePurchaseBill(UID, dSaleBillAmt) Then
                            'error occured.
                            ChangeData = False
                        Else
                            ChangeData = True
                        End If

                    Else
                        'If UID is empty, no need to change purchase voucher that is because that sale has no correcponding purchase voucher but only the sale voucher.
                        ChangeData = True
                    End If

                Else

                    'Error
                    ChangeData = False
                    Exit For

                End If

                PBAR.EditValue = Val(PBAR.EditValue) + 1
                ' DoEvents lets the label and progress bar repaint between rows, since the loop
                ' runs on the UI thread.
                System.Windows.Forms.Application.DoEvents()

            Next

        Catch ex As Exception
            ChangeData = False
            XtraMessageBox.Show("[ChangeData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ARRAY_LIST = Nothing
            BTN_START.Enabled = True
            Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Setup sale voucher
    ''' </summary>
    ''' <param name="sSALE_TRN_ID"></param>
    ''' <param name="iSaleBillID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSaleBill(ByVal sSALE_TRN_ID As String, ByVal iSaleBillID As Integer, ByRef UID As String, ByRef dRemovedQty As Double) As Boolean

        ' The sale line is deleted whether or not its qty and UID were found; UID stays empty when
        ' the line is missing. Only the delete's result decides whether the bill is rebuilt, and a
        ' failed delete returns False, which stops ChangeData.
        SetSaleBill = False
        Dim sSQL As String = ""
        Dim DTBLE_DATA As New DataTable
        Dim dSaleAmount As Double = 0
        Dim dNetAmt As Double = 0
        Dim dDiscAmt As Double = 0
        Dim iTotPcs As Integer = 0
        Dim dTotQty As Double = 0

        Try

            UID = ""
            dRemovedQty = 0
            sSQL = "select qty,uid from btrans where (trnasid='" & sSALE_TRN_ID & "')"
            DTBLE_DATA = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)

            If DTBLE_DATA.Rows.Count > 0 Then
                dRemovedQty = Val(DTBLE_DATA.Rows(0).Item("qty"))
                UID = DTBLE_DATA.Rows(0).Item("uid")
            End If

            DTBLE_DATA.Reset()

            sSQL = "delete from btrans where (trnasid='" & sSALE_TRN_ID & "'); commit;"

            If _Services.ExecuteQuery(sSQL, True, _CONN) Then

                ' Re-sums the voucher's remaining lines. No rows means the deleted line was the
                ' last one, and the else branch further down removes the whole voucher.
                sSQL = "select sum(pcs) as pcs,sum(qty) as qty, sum(amount) as amt from btrans where (BILLTRANSID=" & iSaleBillID & ") group by BILLTRANSID;"
                DTBLE_DATA = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)

                If DTBLE_DATA.Rows.Count > 0 Then

                    dSaleAmount = Val(DTBLE_DATA.Rows(0).Item("amt"))
                    iTotPcs = Val(DTBLE_DATA.Rows(0).Item("pcs"))
                    dTotQty = Val(DTBLE_DATA.Rows(0).Item("qty"))

                    If dSaleAmount <> 0 Then

                        DTBLE_DATA.Reset()

                        'Updating Bills
                        sSQL = "select * from billmaster where (TrnasID=" & iSaleBillID & ");"
                        DTBLE_DATA = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)

                        'Discount added.
                        dDiscAmt = dSaleAmount * Val(DTBLE_DATA.Rows(0).Item("DISCPER")) / 100
                        dNetAmt = dSaleAmount - dDiscAmt
                        dNetAmt = dNetAmt - Val(DTBLE_DATA.Rows(0).Item("DISC"))
                        dNetAmt = dNetAmt + Val(DTBLE_DATA.Rows(0).Item("ADDAMT"))

                        ' Math.Round with no mode rounds halves to the nearest even whole number,
                        ' so 884.5 becomes 884 and 885.5 becomes 886. The result is then passed to
                        ' GetRoundedValue with 5.
                        dNetAmt = Math.Round(dNetAmt)
                        dNetAmt = _COMNFNC.GetRoundedValue(dNetAmt, 5)

                        ' Tax percent is forced to 0, and the net is written to both NetAmount and
                        ' ActualNetAmount.
                        sSQL = "update billmaster set tot_pcs=" & iTotPcs & ",tot_qty=" & dTotQty & ",GAmt=" & dSaleAmount & ",TAXPERC=0,NetAmount=" & dNetAmt & ",ActualNetAmount=" & dNetAmt & " where (TrnasID=" & iSaleBillID & "); commit;"
                        If _Services.ExecuteQuery(sSQL, True, _CONN) Then

                            'Updating Garretra Entries.
                            sSQL = "update garretra set TotalPcs=" & iTotPcs & ",TotalQty=" & dTotQty & ",dramount=" & dNetAmt & " where (BillID=" & iSaleBillID & ") and (RecType=1) and (MenuType between 201 and 299); " & _
                                   "commit; " & _
                                   "update garretra set TotalPcs=" & iTotPcs & ",TotalQty=" & dTotQty & ",cramount=" & dNetAmt & " where (BillID=" & iSaleBillID & ") and (RecType=2) and (MenuType between 201 and 299); " & _
                                   "commit; "
                            ' Both ledger rows of the sale get the new piece and qty totals. The
                            ' RecType 1 row takes the net as its debit and the RecType 2 row as
                            ' its credit. This is the only path that returns True for a voucher
                            ' that still has an amount.
                            If _Services.ExecuteQuery(sSQL, True, _CONN) Then SetSaleBill = True

                        End If

                    Else

                        ' The remaining lines sum to a zero amount, so the voucher's master,
                        ' lines, add/less rows and sale ledger rows are all deleted together.
                        sSQL = "delete from billmaster where (TrnasID=" & iSaleBillID & "); " & _
                               "delete from btrans where (BILLTRANSID=" & iSaleBillID & "); " & _
                               "delete from bill_add_less_trans where (BillTransID=" & iSaleBillID & "); " & _
                               "delete from garretra where (BillID=" & iSaleBillID & ") and (MenuType between 201 and 299); " & _
                               "commit;"
                        SetSaleBill = _Services.ExecuteQuery(sSQL, True, _CONN)

                    End If

                Else

                    ' No lines remain for the voucher, so it is removed from the same four tables.
                    sSQL = "delete from billmaster where (TrnasID=" & iSaleBillID & "); " & _
                           "delete from btrans where (BILLTRANSID=" & iSaleBillID & "); " & _
                           "delete from bill_add_less_trans where (BillTransID=" & iSaleBillID & "); " & _
                           "delete from garretra where (BillID=" & iSaleBillID & ") and (MenuType between 201 and 299); " & _
                           "commit;"
                    SetSaleBill = _Services.ExecuteQuery(sSQL, True, _CONN)

                End If

            End If

        Catch ex As Exception
            SetSaleBill = False
            XtraMessageBox.Show("[SetSaleBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DTBLE_DATA.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Update sale voucher item data and sequens
    ''' </summary>
    ''' <param name="iSaleBillID"></param>
    ''' <remarks></remarks>
    Private Sub UpdateSaleItemData(ByVal iSaleBillID As Integer)

        Dim sSQL As String = ""
        Dim DTBLE_DATA As New DataTable
        Dim iSRNO As Integer = 0
        Dim dTotalDisc As Double
        Dim dNetAmt As Double
        Dim dGrosAmt As Double
        Dim dItmDisAmt As Double
        Dim dItmNetAmt As Double

        Try

            ' If SetSaleBill deleted the voucher, no billmaster row exists and nothing is updated.
            sSQL = "select GAmt,NetAmount from billmaster where (TrnasID=" & iSaleBillID & ");"
            DTBLE_DATA = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)

            If DTBLE_DATA.Rows.Count > 0 Then

                dGrosAmt = Val(DTBLE_DATA.Rows(0).Item("GAmt"))
                dNetAmt = Val(DTBLE_DATA.Rows(0).Item("NetAmount"))

                ' The total discount is gross minus the stored net, so DISC, DISCPER, ADDAMT and
                ' rounding are all folded in. For 1000 gross and 885 net it is 115.
                dTotalDisc = dGrosAmt - dNetAmt

                DTBLE_DATA.Reset()
                sSQL = "select trnasid,amount from btrans where (billtransid=" & iSaleBillID & ") order by srno;"
                DTBLE_DATA = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)
                sSQL = ""

                ' Renumbers the remaining lines from 1 in their current srno order, closing the
                ' gap left by the deleted line. All updates are batched into one multi-statement
                ' string with a single commit.
                For Each ROW As DataRow In DTBLE_DATA.Rows

                    iSRNO = iSRNO + 1
                    dItmDisAmt = 0
                    dItmNetAmt = 0
                    Call CalculateItemDiscount(dTotalDisc, dNetAmt, dGrosAmt, dItmDisAmt, dItmNetAmt, Val(ROW.Item("amount")))
                    sSQL = sSQL & "update btrans set srno=" & iSRNO & ",ITMDISC=" & dItmDisAmt & ",ITMNETAMT=" & dItmNetAmt & " where (TRNASID='" & ROW.Item("TRNASID") & "'); "

                Next

                If sSQL.Trim.Length > 0 Then
                    sSQL = sSQL & "commit;"
                    _Services.ExecuteQuery(sSQL, True, _CONN)
                End If

            End If

        Catch ex As Exception
            XtraMessageBox.Show("[UpdateSaleItemData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DTBLE_DATA.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Calculate item discount ratio
    ''' </summary>
    ''' <param name="TotalDiscount"></param>
    ''' <param name="dNetAmt"></param>
    ''' <param name="dGrossAmt"></param>
    ''' <param name="dItemDisAmt"></param>
    ''' <param name="dItemNetAmt"></param>
    ''' <param name="dItemAmt"></param>
    ''' <remarks></remarks>
    Private Sub CalculateItemDiscount(ByVal TotalDiscount As Double, ByVal dNetAmt As Double, ByVal dGrossAmt As Double, ByRef dItemDisAmt As Double, ByRef dItemNetAmt As Double, ByVal dItemAmt As Double)

        ' Splits the total discount across items by their share of gross. With 115 discount on
        ' 1000 gross, a 400 item gets 46 off and a net of 354. Zero net or zero discount leaves
        ' the item at full amount. Each share is rounded to 2 decimals, so shares need not add up
        ' exactly: 100 off 300 gross across three 100 items gives 33.33 each, totalling 99.99.
        Dim dDisc As Double = 0

        Try

            If dNetAmt <> 0 Then

                dDisc = TotalDiscount

                If dDisc <> 0 Then
                    dItemDisAmt = Math.Round(((dDisc / dGrossAmt) * dItemAmt), 2)
                    dItemNetAmt = dItemAmt - dItemDisAmt
                Else
                    dItemDisAmt = 0
                    dItemNetAmt = dItemAmt
                End If

            Else

                dItemDisAmt = 0
                dItemNetAmt = dItemAmt

            End If

        Catch ex As Exception
            XtraMessageBox.Show("CalculateItemDiscount", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Update pruchase voucher when remove one barcode from it.
    ''' </summary>
    ''' <param name="sUID"></param>
    ''' <param name="dQty"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdatePurchaseBill(ByVal sUID As String, ByVal dQty As Double) As Boolean

        ' The purchase voucher ID is the whole-number part of sUID before the first dot, so
        ' "125.3" gives 125. The qty query filters by the company ID in the combo's Tag.
        UpdatePurchaseBill = False
        Dim sSQL As String = ""
        Dim DTBLE_DATA As New DataTable
        Dim dAmount As Double = 0
        Dim dStockQty As Double = 0
        Dim iID As Integer = 0

        Try

            'Find relevent purchase voucher ID
            iID = Val(sUID.Split(".")(0))
            'Re-arrange the purchase stock
            sSQL = "select sum(qty) as qty from btrans where (btrans.TRNASID='" & sUID & "') and (COMPANYID=" & Val(CMB_COMPANY.Tag) & ") group by btrans.TRNASID;"
            DTBLE_DATA = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)

            ' The removed qty comes off the purchase line's stock, so 10 minus 4 leaves 6. If the
            ' line is not found, the stock stays 0 and the delete branch runs.
            If DTBLE_DATA.Rows.Count > 0 Then
                dStockQty = Val(DTBLE_DATA.Rows(0).Item("qty"))
                'Modified by removed barcode qty
                dStockQty = dStockQty - dQty
            End If

            DTBLE_DATA.Reset()

            'Update purchase stock balance
            If dStockQty <= 0 Then
                ' At zero or below, the purchase line is deleted. Otherwise qty and pqty are both
                ' set to the new balance.
                sSQL = "delete from btrans where (btrans.TRNASID='" & sUID & "') and (COMPANYID=" & Val(CMB_COMPANY.Tag) & "); commit;"
            Else
                sSQL = "update btrans set qty=" & dStockQty & ",pqty=" & dStockQty & " where (btrans.TRNASID='" & sUID & "') and (COMPANYID=" & Val(CMB_COMPANY.Tag) & "); commit;"
            End If

            If _Services.ExecuteQuery(sSQL, True, _CONN) Then
                'Is purchase voucher has no items
                sSQL = "select sum(amount) as amt from btrans where (BILLTRANSID=" & iID & ") group by BILLTRANSID;"
                DTBLE_DATA = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)

                If DTBLE_DATA.Rows.Count > 0 Then
                    'If all items were removed from that purchase, need to remove the purchase voucher
                    dAmount = Val(DTBLE_DATA.Rows(0).Item("amt"))

                    ' A zero amount sum removes the purchase voucher from all four tables. A
                    ' nonzero sum leaves it and returns True.
                    If dAmount = 0 Then

                        sSQL = "delete from billmaster where (TrnasID=" & iID & "); " & _
                               "delete from btrans where (BILLTRANSID=" & iID & "); " & _
                               "delete from bill_add_less_trans where (BillTransID=" & iID & "); " & _
                               "delete from garretra where (BillID=" & iID & ") and (MenuType between 101 and 199); " & _
                               "commit;"
                        UpdatePurchaseBill = _Services.ExecuteQuery(sSQL, True, _CONN)

                    Else
                        'No need to remove the purchase voucher.
                        UpdatePurchaseBill = True
                    End If

                Else

                    ' No lines remain on the purchase voucher, so it is removed entirely.
                    sSQL = "delete from billmaster where (TrnasID=" & iID & "); " & _
                           "delete from btrans where (BILLTRANSID=" & iID & "); " & _
                           "delete from bill_add_less_trans where (BillTransID=" & iID & "); " & _
                           "delete from garretra where (BillID=" & iID & ") and (MenuType between 101 and 199); " & _
                           "commit;"
                    UpdatePurchaseBill = _Services.ExecuteQuery(sSQL, True, _CONN)

                End If

            End If

        Catch ex As Exception
            UpdatePurchaseBill = False
            XtraMessageBox.Show("[UpdatePurchaseBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DTBLE_DATA.Dispose()
        End Try

    End Function

    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tag holds the selected company's ID. GetClearedBarcodes matches it against CCD, and
    ''' UpdatePurchaseBill against COMPANYID.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        Dim objData As ItemData1 = CMB_COMPANY.Properties.Items.Item(CMB_COMPANY.SelectedIndex)
        CMB_COMPANY.Tag = objData.ItemDataID
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves focus from the start date to the end date, and from there TXT_DT_TO_KeyPress
        ' moves it to the Start button.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.Select()
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then BTN_START.Focus()
    End Sub

#End Region

End Class
