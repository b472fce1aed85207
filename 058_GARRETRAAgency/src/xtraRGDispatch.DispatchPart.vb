' Handles the dispatch side of the form: checking the dispatch amount against the voucher balance,
' picking a dealer bill through a lookup window, deleting a dispatch, printing or previewing it,
' and listing the dispatches already recorded against a voucher. The chosen voucher's ID is kept
' in TXT_RG_VHER.Tag and the current dispatch's ID in TXT_VOUCHER.Tag, and a zero tag means
' nothing is chosen. Most handlers read these tags rather than the visible text. After a delete,
' ClearRGVoucher recomputes whether the voucher's pieces are fully dispatched and writes that flag
' back to billmaster. Tab page 0 holds the entry and tab page 1 the report preview.
Imports GARRETRA.Core
Imports GARRETRA.Validator

Partial Public Class xtraRGDispatch
    Inherits DevExpress.XtraEditors.XtraForm


#Region "  DISPATCH PART"

    ''' <summary>
    ''' The amount is checked only once a voucher is chosen. An amount above the balance is reset to
    ''' 0.00 and focus stays in the box. Otherwise the extra amount is the balance minus the amount:
    ''' with a balance of 1500 and an amount of 1200 it becomes 300.00, while an amount of 1600 is
    ''' rejected.
    ''' </summary>
    Private Sub TXT_RG_AMT_Leave(sender As Object, e As EventArgs) Handles TXT_RG_AMT.Leave
        If Val(TXT_RG_VHER.Tag) > 0 Then
            If Val(TXT_RG_AMT.Text) > Val(TXT_BAL_RGP.Text) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid dispatch amount. Check balance amount !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_RG_AMT.Text = "0.00"
                TXT_RG_AMT.SelectAll()
                TXT_RG_AMT.Focus()
            Else
                TXT_EXTA_AMT.Text = (Val(TXT_BAL_RGP.Text) - Val(TXT_RG_AMT.Text)).ToString("0.00")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets billmaster.takacleared for the voucher in TXT_RG_VHER.Tag to "1" when the paid box is
    ''' ticked or no pieces remain undispatched, and to "0" otherwise. It does nothing when no
    ''' voucher is chosen.
    ''' </summary>
    Private Sub ClearRGVoucher()
        Dim sSQL As String = ""
        Dim dtT As New DataTable

        Dim BILLMAIN_ID As Integer = Val(TXT_RG_VHER.Tag)
        Dim RGCLEAR As String = "0"

        Try
            If BILLMAIN_ID = 0 Then Exit Sub

            If CHK_PAID_RG.Checked Then
                RGCLEAR = "1"
                ' A voucher marked paid is cleared whatever its piece balance, so the balance
                ' query is skipped.
                GoTo ClearRG
            End If

            ' The balance is the voucher's billed pieces from btrans minus the pieces already in
            ' rg_dispatch for it, and IFNULL turns either side into 0 when nothing joins. For
            ' example, 50 billed and 30 + 20 dispatched gives 0, so the voucher is marked cleared.
            sSQL = "SELECT (IFNULL(SUM(btrans.PCS),0)-IFNULL(DISPACTH.RPCS,0)) AS BAL_PCS FROM billmaster " _
                 & "LEFT JOIN btrans ON (billmaster.TrnasID = `btrans`.BILLTRANSID) " _
                 & "Left Join (SELECT rg_dispatch.`RGVHID`,SUM(rg_dispatch.`PCS`) AS RPCS " _
                 & "FROM rg_dispatch WHERE (rg_dispatch.`RGVHID`=" & BILLMAIN_ID & ")" _
                 & "GROUP BY rg_dispatch.`RGVHID`) DISPACTH ON (DISPACTH.RGVHID=billmaster.TrnasID) " _
                 & "WHERE (billmaster.`TrnasID`=" & BILLMAIN_ID & ") GROUP BY billmaster.`TrnasID`;"
            dtT = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)
            If dtT.Rows.Count > 0 Then
                If Val(dtT.Rows(0).Item("BAL_PCS")) > 0 Then
                    RGCLEAR = "0"
                Else
                    RGCLEAR = "1"
                End If
            Else
                ' No row means the voucher was not found in billmaster, so it is left uncleared.
                RGCLEAR = "0"
            End If

ClearRG:
            ' The update runs on both paths, whether the flag came from the checkbox or from the
            ' balance query.
            sSQL = "update billmaster set takacleared='" & RGCLEAR & "' where (TrnasID=" & BILLMAIN_ID & "); commit;"
            Call _Services.ExecuteQuery(sSQL, True, _CONN)

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearRGVoucher]" & vbNewLine &
                                                        ex.Message, My.Application.Info.Title,
                                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' dtT is created before the Try, so it can be disposed here even when the sub exits
            ' early for a zero voucher ID.
            dtT.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Saving is allowed only once a voucher ID has been set. The transporter combo is disabled in
    ''' both cases.
    ''' </summary>
    Private Sub TXT_RG_VHER_Leave(sender As Object, e As EventArgs) Handles TXT_RG_VHER.Leave
        If Val(TXT_RG_VHER.Tag) <> 0 Then
            CMB_DLR_TRANPORT.Enabled = False
            BTN_SAVE.Enabled = True
        Else
            CMB_DLR_TRANPORT.Enabled = False
            BTN_SAVE.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Emptying the voucher box resets every field and tag that depends on it, so IDs from the
    ''' previous voucher cannot be saved with a blank one. Clearing TXT_DLR_BNO also fires its own
    ''' TextChanged handler, which unticks the received-by-party box.
    ''' </summary>
    Private Sub TXT_RG_VHER_TextChanged(sender As Object, e As EventArgs) Handles TXT_RG_VHER.TextChanged
        If TXT_RG_VHER.Text.Trim.Length = 0 Then
            TXT_RG_VHER.Text = ""
            TXT_RG_VHER.Tag = 0
            TXT_PRL_BNO.Text = ""
            TXT_PRL_BNO.Tag = 0
            TXT_PRL_LRNO.Text = ""
            TXT_PRL_TRANSPRT.Text = ""
            TXT_PRL_ITEMS.Text = ""
            TXT_PRL_PCS.Text = "0"
            TXT_PRL_LRDT.Text = ""
            TXT_PRL_REMARK.Text = ""
            TXT_PRL_AMT.Text = "0.00"
            TXT_BAL_PCS.Text = "0"
            TXT_BAL_RGP.Text = "0.00"
            CHK_RG_RECD_PARTY.Enabled = False
            TXT_DLR_BNO.Text = ""
            TXT_DLR_BNO.Tag = 0
            TXT_DLR_LRNO.Text = ""
            CMB_DLR_TRANPORT.Text = ""
            CMB_DLR_TRANPORT.Tag = 0
            TXT_DLR_LRDT.Value = Now.Date
            BTN_SAVE.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the transporter combo with names only, so CMB_DLR_TRANPORT.Tag is not set here. The
    ''' master query runs before the Try, so only errors raised while filling the list reach this
    ''' handler's message.
    ''' </summary>
    Private Sub LoadTransporters()
        Dim dtTrans As DataTable = _Services.GetTransporterMaster(_CONN).Tables(0)
        Try
            With CMB_DLR_TRANPORT
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each dtR As DataRow In dtTrans.Rows
                    .Properties.Items.Add(dtR.Item("TrnsName"))
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadTransporters]" & vbNewLine &
                                                        ex.Message, My.Application.Info.Title,
                                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtTrans = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Keys are matched on the upper-cased character code. A dot clears the chosen bill. A letter
    ''' or digit opens the bill lookup seeded with that key, and a space opens it unseeded. Enter
    ''' opens the lookup only while no bill is chosen and otherwise moves on to the LR number.
    ''' Setting e.Handled keeps the key out of the box, since SetBillData writes the bill text
    ''' itself.
    ''' </summary>
    Private Sub TXT_DLR_BNO_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DLR_BNO.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46  'dot
                TXT_DLR_BNO.Text = ""
                TXT_DLR_BNO.Tag = 0
            Case 65 To 90, 96 To 105, 48 To 57 ' alphabets , numbers
                e.Handled = True
                Dim agb As New xtraagbillister
                ' The lookup is narrowed by the customer and supplier IDs and the LR date.
                Dim DTD As DataTable = agb.xShow(Me.MdiParent, e.KeyChar, 0, Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), Date.Parse(TXT_DLR_LRDT.Text), _CONN, "", "", False, False, False, True)
                ' The lookup form is disposed once xShow has returned its table, and only that
                ' table is used afterwards.
                agb.Dispose()
                If Not IsNothing(DTD) Then
                    If SetBillData(DTD) Then
                        TXT_DLR_LRNO.Focus()
                    End If
                End If
            Case 32 ' space
                e.Handled = True
                Dim agb As New xtraagbillister
                Dim DTD As DataTable = agb.xShow(Me.MdiParent, "", 0, Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), Date.Parse(TXT_DLR_LRDT.Text), _CONN, "", "", False, False, False, True)
                agb.Dispose()
                If Not IsNothing(DTD) Then
                    If SetBillData(DTD) Then
                        TXT_DLR_LRNO.Focus()
                    End If
                End If
            Case 13 ' enter
                If Val(TXT_DLR_BNO.Tag) = 0 Then
                    e.Handled = True
                    Dim agb As New xtraagbillister
                    Dim DTD As DataTable = agb.xShow(Me.MdiParent, "", 0, Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), Date.Parse(TXT_DLR_LRDT.Text), _CONN, "", "", False, False, False, True)
                    agb.Dispose()
                    If Not IsNothing(DTD) Then
                        If SetBillData(DTD) Then
                            TXT_DLR_LRNO.Focus()
                        End If
                    End If
                Else
                    TXT_DLR_LRNO.Focus()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Copies the first row of the lookup result into the bill, supplier and company fields and
    ''' into _COMPANY_ID, then derives the dispatch amount and the extra amount. It returns True
    ''' only when a row was present, and an empty table leaves the form unchanged.
    ''' </summary>
    Private Function SetBillData(ByVal d As DataTable) As Boolean
        SetBillData = False
        Try
            If d.Rows.Count > 0 Then
                TXT_DLR_BNO.Text = d.Rows(0).Item("BILL")
                TXT_DLR_BNO.Tag = Val(d.Rows(0).Item("BILLID"))
                TXT_SUPPLIER.Text = d.Rows(0).Item("SUP_GRP")
                TXT_SUPPLIER.Tag = Val(d.Rows(0).Item("SUP_ID"))

                CMB_COMPANY.Text = d.Rows(0).Item("CO_NAME")
                CMB_COMPANY.Tag = Val(d.Rows(0).Item("CO_ID"))

                _COMPANY_ID = Val(d.Rows(0).Item("CO_ID"))
                ' A bill that already carries an rg_amt uses it, and the extra amount is how far
                ' the balance exceeds it. For example, rg_amt 800 and balance 1000 give -200, so
                ' the extra is 200.00. If the balance is less than or equal to rg_amt, the extra
                ' is 0.00.
                If Val(d.Rows(0).Item("rg_amt")) > 0 Then
                    ' This value is written without the 0.00 format that the NET_AMT branch uses.
                    TXT_RG_AMT.Text = Val(d.Rows(0).Item("rg_amt"))
                    If Val(TXT_RG_AMT.Text) > 0 Then
                        Dim EXTRAAMT As Double = (Val(TXT_RG_AMT.Text) - Val(TXT_BAL_RGP.Text))
                        If EXTRAAMT < 0 Then
                            TXT_EXTA_AMT.Text = Math.Abs(EXTRAAMT).ToString("0.00")
                        Else
                            TXT_EXTA_AMT.Text = "0.00"
                        End If
                    End If
                Else
                    ' Without an rg_amt, the bill's NET_AMT becomes the amount. For example,
                    ' NET_AMT 1200 and balance 1000 give 200, so the extra is 0.00 and the amount
                    ' is 1200.00.
                    Dim EXTRAAMT As Double = Val(d.Rows(0).Item("NET_AMT")) - Val(TXT_BAL_RGP.Text)
                    If EXTRAAMT < 0 Then
                        TXT_EXTA_AMT.Text = Math.Abs(EXTRAAMT).ToString("0.00")
                        TXT_RG_AMT.Text = Val(d.Rows(0).Item("NET_AMT")).ToString("0.00")

                    Else
                        TXT_EXTA_AMT.Text = "0.00"
                        TXT_RG_AMT.Text = Val(d.Rows(0).Item("NET_AMT")).ToString("0.00")
                    End If
                End If
                Return True
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadTransporters]" & vbNewLine &
                                                        ex.Message, My.Application.Info.Title,
                                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clearing the bill text zeroes its tag, and the Enter key in the bill box relies on that zero
    ''' to reopen the lookup.
    ''' </summary>
    Private Sub TXT_DLR_BNO_TextChanged(sender As Object, e As EventArgs) Handles TXT_DLR_BNO.TextChanged
        If TXT_DLR_BNO.Text.Trim.Length > 0 Then
            CHK_RG_RECD_PARTY.Enabled = True
        Else
            CHK_RG_RECD_PARTY.Enabled = False
            CHK_RG_RECD_PARTY.Checked = False
            TXT_DLR_BNO.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Deletes work only from the entry tab. A dispatch already adjusted in a payment is refused,
    ''' and the message shows BTN_DEL.Tag as the payment voucher number. The confirmation defaults
    ''' to No.
    ''' </summary>
    Private Sub BTN_DEL_Click(sender As Object, e As EventArgs) Handles BTN_DEL.Click
        If TABCTRL.SelectedTabPageIndex <> 0 Then Exit Sub
        If IsAdjustedInPayment(Val(TXT_VOUCHER.Tag)) Then
            DevExpress.XtraEditors.XtraMessageBox.Show("This dispatch entry can't be deleted." & vbNewLine &
                                                       "This dispatch connected with Payment Voucher No." & BTN_DEL.Tag.ToString & vbNewLine &
                                                        "Delete the payment voucher first.", My.Application.Info.Title,
                                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this RG dispatch?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' The button is disabled and the form repainted before the query runs, so a second
            ' click cannot start a repeat delete.
            BTN_DEL.Enabled = False
            Me.Refresh()
            Dim cmmd As String = ""
            Dim Trials As Boolean
            Dim trnid As Integer = Val(TXT_VOUCHER.Tag)
            cmmd = "delete from rg_dispatch where (TRNASID=" & trnid & "); commit;"
            Trials = _Services.ExecuteQuery(cmmd, True, _CONN)
            If Trials Then

                ' Fewer pieces are dispatched after the delete, so the voucher's cleared flag is
                ' recomputed. It reads TXT_RG_VHER.Tag, which is why it runs before ClearCtrls.
                Call ClearRGVoucher()

                DevExpress.XtraEditors.XtraMessageBox.Show("Dispatch has been deleted successfully.",
                                                           My.Application.Info.Title,
                                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                Call ClearCtrls()
            Else
                ' ExecuteQuery has shown the error; the button comes back so the delete can be
                ' tried again.
                BTN_DEL.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns from the preview tab to the entry tab.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Builds a dispatch report for _COMPANY_ID with the layout chosen in CMB_LAYOUT, filtered to
    ''' the dispatch in TXT_VOUCHER.Tag. A successful print or preview saves that layout as the
    ''' default for this menu. A preview also switches to tab 1 and focuses the preview control.
    ''' </summary>
    Private Sub PrintVoucher(Print As Boolean)
        Try
            If TABCTRL.SelectedTabPageIndex <> 0 Then Exit Sub

            ' This test always passes after the guard above.
            If TABCTRL.SelectedTabPageIndex = 0 Then

                _Printer = New GARRETRA.Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.RgDispatch,
                                                   0, 0, _COMPANY_ID)

                _Printer.ReportEmailBody = "We are sending RG Dispatch for your kind verification."
                _Printer.ReportEmailSubject = "RG Dispatch List"

                _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
                _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text

                _Printer.ReportParamSelectedCompanies = _COMPANY_ID
                _Printer.ReportParamTitle = TXT_TITLE.Text
                _Printer.ReportParamWhere = " where (rg_dispatch.TrnasID=" & Val(TXT_VOUCHER.Tag) & ") "

                If Print Then
                    If _Printer.ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.DirectPrint, Nothing, True, 1) Then
                        _COMNFNC.SetDefaultPrintFormat(_MNUTYPE, 0, CMB_LAYOUT.Text, _CONN, "WIN", -1)
                    End If
                Else
                    If _Printer.ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.Preview, SASPREVIEW, True, 1) Then
                        _COMNFNC.SetDefaultPrintFormat(_MNUTYPE, 0, CMB_LAYOUT.Text, _CONN, "WIN", -1)
                        TABCTRL.SelectedTabPageIndex = 1
                        SASPREVIEW.Select()
                        SASPREVIEW.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintVoucher]" & vbNewLine &
                                                        ex.Message, My.Application.Info.Title,
                                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        PrintVoucher(False)
    End Sub

    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click
        PrintVoucher(True)
    End Sub
#End Region

#Region "   Entry Code"

    ''' <summary>
    ''' Picking a company stores its ID from ItemData2.Column1 in the combo's Tag and fills the
    ''' voucher box with the next number for that company from rg_dispatch.VHNO. A negative index,
    ''' meaning no selection, is ignored.
    ''' </summary>
    Private Sub TXT_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        If CMB_COMPANY.SelectedIndex < 0 Then
            Exit Sub
        End If
        With CType(CMB_COMPANY.Properties.Items(CMB_COMPANY.SelectedIndex), ItemData2)
            CMB_COMPANY.Tag = .Column1
            TXT_VOUCHER.Text = _Services.GetMaxNo("rg_dispatch", "VHNO", "COID=" & CMB_COMPANY.Tag, _CONN)
        End With
    End Sub

    ''' <summary>
    ''' Lists every dispatch recorded against voucher dispid, with its supplier, dealer bill,
    ''' amounts and payment status. Row 0 of FLX is the header, so the row count is the record count
    ''' plus one and data starts at row 1.
    ''' </summary>
    Private Sub LoadAdjustedDetails(ByVal dispid As Integer)
        Dim sSQL As String = ""
        Dim dtT As New DataTable
        Dim rcnt As Integer = 0

        Try

            sSQL = "select accountmaster.AcName as SUPP," _
                & "IFNULL(BILLMASTER.bill,SPACE(1)) AS BNO," _
                & "CAST(IFNULL(DATE_FORMAT(BILLMASTER.BillDate,'%d/%m/%Y'),SPACE(1)) AS CHAR) AS BDT," _
                & "rg_dispatch.VHNO AS DISP_VHNO," _
                & "rg_dispatch.VHDT AS DISP_VHDT," _
                & "rg_dispatch.PCS," _
                & "rg_dispatch.RGAMT," _
                & "rg_dispatch.EXTRAMT," _
                & "(CASE WHEN rg_dispatch.ADJRG='1' THEN 'RG ADJUSTED IN PAYMENT' ELSE 'RG NOT ADJUSTED' END) AS PAY_STATUS," _
                & "rg_dispatch.TRNASID AS ID " _
                & "from rg_dispatch " _
                & "left join accountmaster on (accountmaster.TrnasID=rg_dispatch.SUPPID) " _
                & "left join BILLMASTER on (BILLMASTER.TrnasID=rg_dispatch.DLR_BILID) " _
                & "where (rg_dispatch.RGVHID =" & dispid & ");"
            ' The grid is filled by column index through _fcols, so the query's column order does
            ' not matter.
            dtT = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)
            With FLX
                .Rows.Count = dtT.Rows.Count + 1

                .BeginUpdate()
                For Each dtr As DataRow In dtT.Rows
                    rcnt = rcnt + 1
                    ' The serial number is padded to two digits, for example 01, 02.
                    .Item(rcnt, _fcols.SRNO) = rcnt.ToString("00")
                    .Item(rcnt, _fcols.SUPP) = dtr.Item("SUPP")
                    .Item(rcnt, _fcols.BNO) = dtr.Item("BNO")
                    .Item(rcnt, _fcols.BDT) = dtr.Item("BDT")
                    .Item(rcnt, _fcols.DISP_VHNO) = dtr.Item("DISP_VHNO")
                    .Item(rcnt, _fcols.DISP_VHDT) = dtr.Item("DISP_VHDT")
                    .Item(rcnt, _fcols.PCS) = dtr.Item("PCS")
                    .Item(rcnt, _fcols.RGAMT) = Val(dtr.Item("RGAMT")).ToString("0.00")
                    .Item(rcnt, _fcols.EXTRAMT) = Val(dtr.Item("EXTRAMT")).ToString("0.00")
                    .Item(rcnt, _fcols.PAY_STATUS) = dtr.Item("PAY_STATUS")
                    .Item(rcnt, _fcols.ID) = dtr.Item("ID")
                Next
                .EndUpdate()
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadAdjustedDetails]" & vbNewLine &
                                                        ex.Message, My.Application.Info.Title,
                                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtT.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The grid columns are reset through SetGrdCols each time the form is resized.
    ''' </summary>
    Private Sub xtraRGDispatch_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Call SetGrdCols()
    End Sub

#End Region

    ''' <summary>
    ''' Holds the FLX column index for each field that LoadAdjustedDetails writes, so the fill loop
    ''' does not depend on where each column sits in the grid.
    ''' </summary>
    Private Structure fcols
        Dim SRNO As Integer
        Dim SUPP As Integer
        Dim BNO As Integer
        Dim BDT As Integer
        Dim DISP_VHNO As Integer
        Dim DISP_VHDT As Integer
        Dim PCS As Integer
        Dim RGAMT As Integer
        Dim EXTRAMT As Integer
        Dim PAY_STATUS As Integer
        Dim ID As Integer
    End Structure


End Class
