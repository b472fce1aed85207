' Sets up, steps through, lists and prints purchase bills on the purchase form. txtBNO.Tag holds
' the id of the bill on screen and links the handlers. Navigation and the side grid write a bill
' id to it and then call PrepareToLoadBill. A new bill sets it to 0, and barcode printing reads
' it. PrintCall saves barcode rows for the bill before it opens the print dialog, then calls
' DeleteSavedBarcodes once the dialog closes.
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    'Register the Columns of the Grid
    Public Structure mrpcols
        Dim srno As Integer
        Dim sel As Integer
        Dim SIZEID As Integer
        Dim SIZE As Integer
        Dim ADD1 As Integer
        Dim LES1 As Integer
        Dim ADD1P As Integer
        Dim ADD2P As Integer
        Dim ADD3P As Integer
        Dim LES1P As Integer
        Dim LES2P As Integer
        Dim LES3P As Integer
        Dim MRP As Integer
        Dim VARIATION As Integer
        Dim SRATE As Integer
        Dim REMARK As Integer
        Dim PRATE As Integer
        Dim QTY As Integer
        Dim ITEM As Integer
        Dim ITEMID As Integer
        Dim ITMSUBGRPID As Integer
        Dim ITMAMT As Integer
    End Structure

    'Register the Columns
    Public Structure AddLessCols
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
    End Structure
    ''' <summary>
    ''' Sets the form up for a blank bill: it clears the amounts, empties the grids, regenerates the
    ''' numbering and resets the add/less and transporter data. A prepeatParty of True keeps the
    ''' selected party so the next bill can be entered for the same supplier. Setting txtBNO.Tag to
    ''' 0 marks that no saved bill is shown, so PrintCall does nothing until a bill is loaded again.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean)
        Try
            NET_AMOUNT = 0
            ACTUAL_NET_AMOUNT = 0
            btnBarcode.Enabled = False
            If prepeatParty = False Then lueParty.EditValue = -1
            lbl_NetAmt.Text = "0.00"
            txtBNO.Tag = 0
            ' Keeps only the first row of each grid and drops every entry row from the previous
            ' bill.
            flx_Entry.Rows.Count = 1
            flx_AddLess.Rows.Count = 1
            ' Blanks each cell in the first row of the totals grid, so no totals from the previous
            ' bill remain.
            For ct As Integer = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals(0, ct) = ""
            Next
            AutoGenerations()
            RefreshAddLess()
            RefreshTransporter()
            btnSave.Text = "Save [Ctrl+S]"
            btnClose.Text = "Close [F9]"
            EDIT_MODE = False
            ManagePreNextButns()
            ' If the index was not already 0, this raises SelectedIndexChanged, which disables
            ' dtEdit.
            rbgrp_purchases.SelectedIndex = 0     'Manage pre-next btns regarding last invoice
            InsertNewRowAtLast(flx_Entry)
            ' Forces the add/less grid to its first row plus one blank row, whatever
            ' RefreshAddLess left behind.
            flx_AddLess.Rows.Count = 2
            lueParty.Focus()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrepareToNewBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' The caption decides what the button does. While it reads "New [Ctrl+PgUp]", Next starts
        ' a blank bill rather than moving, and REPEAT_PARTY_ACCOUNT decides whether the party is
        ' kept.
        If btnNext.Text = "New [Ctrl+PgUp]" Then
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
        Else
            Dim nextid As Integer = GetNextVoucherID(True)
            ' When no later voucher id is found (0 or less), the tag stays as it is and the
            ' current bill is reloaded.
            If nextid > 0 Then
                txtBNO.Tag = nextid
                PrepareToLoadBill()
                BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
                btnNext.Focus()
            Else
                PrepareToLoadBill()
            End If
        End If
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        Dim previd As Integer = GetNextVoucherID(False)
        ' When no earlier voucher id exists, the click does nothing and the current bill stays on
        ' screen.
        If previd > 0 Then
            txtBNO.Tag = previd
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
            btnPrevious.Focus()
        End If
    End Sub

    Private Sub PrintCall(ByVal pbillid As Integer)
        Using dt As New DataTable
            Dim ret As Boolean = False
            Dim api As Integer = 0
            Dim mat_no As String = ""
            Try
                ' An id of 0 means no saved bill, so nothing is written or printed.
                If pbillid = 0 Then Exit Sub
                Dim accid As Integer = lueParty.EditValue
                ' Stores the barcode rows from flx_Entry for this bill. If this returns False, no
                ' print dialog is shown.
                ret = _DATASERVER.SaveNormalBarcode(txtBNO.Text, pbillid, flx_Entry, accid, _COMPANYID, _ACYEAR, _CONN, False, False, False)
                If ret = False Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                Using pf As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.PURCHASEINVOICE, "")
                    pf.ShowMeNow(Me.MdiParent, _MENU_TYPE, _COMPANYID, _ACYEAR, Nothing)
                    ' The preview is built only when the dialog is confirmed, and it takes its
                    ' layout, copies and printer from the user's choices.
                    If Not pf.Cancelled Then
                        Dim pview As New GARRETRA.Printing.frmPreview(_Services.GetDBPrefix) With {
                            .CompanyID = _COMPANYID,
                            .PrintPreview = pf.PrintPreview,
                            .TransactionID = pbillid,
                            .NetAmount = NET_AMOUNT,
                            .ReportLayout = pf.ReportLayOut,
                            .Copies = pf.Copies,
                            .PrinterName = pf.PrinterName}
                        If pview.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.PURCHASEINVOICE, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, _CONN, Nothing, "", 0, pbillid, 0, False, "btrans", False) = True Then

                        End If
                    End If
                    Me.Cursor = Cursors.Default
                End Using
                ' Runs whether the user printed or cancelled, so the stored barcode rows never
                ' outlive the dialog. An exception in an earlier step skips this call.
                _DATASERVER.DeleteSavedBarcodes(pbillid, _CONN, False)
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                ' The Finally block restores the cursor on every path, including the early Exit
                ' Sub statements.
                Me.Cursor = Cursors.Default
            End Try
        End Using
    End Sub

    Private Sub btnBarcode_Click(sender As Object, e As EventArgs) Handles btnBarcode.Click
        ' Val turns an empty or non-numeric tag into 0, which makes PrintCall return at once.
        PrintCall(Val(txtBNO.Tag))
    End Sub

    Private Sub GetPurchaseBills(ByVal pDate As String)
        Dim dt As New DataTable
        Dim sql As String = ""
        Try
            ' Parses the date with the current culture and rewrites it as yyyy/MM/dd for the
            ' query. An unparseable date throws here, and the grid keeps its old contents.
            pDate = Date.Parse(pDate).ToString("yyyy/MM/dd")

            ' The left joins keep bills that have no party or no item rows. IFNULL reports 0
            ' quantity for a bill with no BTRANS rows, and GROUP BY sums quantity per bill.
            sql = "SELECT billmaster.TrnasID AS ID,billmaster.VoucherNo AS VHNO,billmaster.Bill AS BILL, billmaster.BillDate AS `DATE`,IFNULL(SUM(BTRANS.`QTY`),0) AS QTY, billmaster.`NetAmount` AS AMOUNT,accountmaster.AcName AS PARTY FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT OUTER JOIN BTRANS ON (BTRANS.`BILLTRANSID`=billmaster.`TrnasID`) WHERE (billmaster.MenuType=@menutype) AND (billmaster.CoID=@coid) AND (billmaster.`CreatedOn`=@createdon) GROUP BY billmaster.`TrnasID` ORDER BY VHNO;"

            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, _CONN)
                da.SelectCommand.Parameters.AddWithValue("@menutype", _MENU_TYPE)
                da.SelectCommand.Parameters.AddWithValue("@coid", _COMPANYID)
                da.SelectCommand.Parameters.AddWithValue("@createdon", pDate)
                da.Fill(dt)
            End Using
            ' Clearing the source and calling PopulateColumns rebuilds the columns from the new
            ' table, so the hiding by name below finds them. ID stays in each row even though it
            ' is hidden.
            grdPurchases.DataSource = Nothing
            grdPurchases.DataSource = dt
            grdPurchases.MainView.PopulateColumns()
            GridView1.Columns("ID").Visible = False
            GridView1.Columns("VHNO").Visible = False
            GridView1.Columns("QTY").Visible = False
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPurchaseBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub rbgrp_purchases_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbgrp_purchases.SelectedIndexChanged
        ' The date editor is usable only when a selection other than the first one is made.
        dtEdit.Enabled = rbgrp_purchases.SelectedIndex <> 0
        If rbgrp_purchases.SelectedIndex = 0 Then
        Else

        End If
    End Sub

    Private Sub dtEdit_EditValueChanged(sender As Object, e As EventArgs) Handles dtEdit.EditValueChanged

    End Sub

    Private Sub GridView1_Click(sender As Object, e As EventArgs) Handles GridView1.Click
        LoadBillfromDockPanel()
    End Sub

    ''' <summary>
    ''' GetFocusedDataRow returns Nothing when no row is focused, for example on an empty grid. The
    ''' handler then loads nothing, and the bill on screen keeps its id.
    ''' </summary>
    Private Sub LoadBillfromDockPanel()
        Try
            With GridView1
                If .GetFocusedDataRow() Is Nothing Then Exit Sub
                ' Reads the hidden ID column of the focused row, which is the bill's TrnasID.
                txtBNO.Tag = .GetFocusedDataRow()("ID")
            End With
            PrepareToLoadBill()
        Catch ex As Exception
            ' On failure the tag is reset to 0, so the barcode print does nothing for the partly
            ' loaded bill.
            txtBNO.Tag = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[Focus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
