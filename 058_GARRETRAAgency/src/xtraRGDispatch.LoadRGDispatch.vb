' Loads and edits agency RG dispatch entries on a DevExpress form. Key presses in the supplier,
' voucher and RG voucher boxes either open pickers or look up saved records, and the results fill
' the form's controls. Each lookup box keeps its display text in Text and its numeric record id in
' Tag, and later pickers use those Tags (customer, supplier, voucher) as filters, so the order in
' which boxes are filled matters. Pressing Enter on a voucher number loads a saved dispatch
' through LoadRGDispatch and puts the form in edit mode. Picking an RG voucher fills the form
' through SetListerData, and leaving the pieces box checks the entry against the balance.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.CommonVariables

Partial Public Class xtraRGDispatch
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub TXT_SUPPLIER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_SUPPLIER.KeyPress
        ' The key is upper-cased before Asc, so lower-case letters also fall into the 65 To 90
        ' branch.
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 'Del
                TXT_SUPPLIER.Text = ""
                TXT_SUPPLIER.Tag = 0

            ' A typed letter opens the supplier picker with that letter as the seed. The picker is
            ' filtered by the customer id in TXT_CUSTOMER.Tag and by _COMPANY_ID, and only the
            ' first returned row is used.
            Case 65 To 90
                e.Handled = True
                Dim lst As New xtraLister(_CONN, False)
                Dim dt As DataTable = lst.xShow(Me.MdiParent(), e.KeyChar, ACCOUNTTYPES.SUPPLIER, Val(TXT_CUSTOMER.Tag), _COMPANY_ID, False, 0)
                If Not IsNothing(dt) Then
                    TXT_SUPPLIER.Text = dt.Rows(0)("PARTY")
                    TXT_SUPPLIER.Tag = dt.Rows(0)("P_ID")
                End If
                lst.Dispose()
                ' Focus moves on only when a supplier id was actually set, so cancelling the
                ' picker leaves the cursor here.
                If Val(TXT_SUPPLIER.Tag) > 0 Then SendKeys.Send("{TAB}")

            ' Space opens the same picker, seeded with whatever text the box already holds.
            Case 32 'Space
                e.Handled = True
                Dim lst As New xtraLister(_CONN, False)
                Dim dt As DataTable = lst.xShow(Me.MdiParent(), TXT_SUPPLIER.Text, ACCOUNTTYPES.SUPPLIER, Val(TXT_CUSTOMER.Tag), _COMPANY_ID, False, 0)
                If Not IsNothing(dt) Then
                    TXT_SUPPLIER.Text = dt.Rows(0)("PARTY")
                    TXT_SUPPLIER.Tag = dt.Rows(0)("P_ID")
                End If
                lst.Dispose()
                If Val(TXT_SUPPLIER.Tag) > 0 Then SendKeys.Send("{TAB}")


            ' Enter opens the picker only while no supplier id is held. Otherwise it just tabs
            ' forward, so a chosen supplier is not looked up again.
            Case 13
                If Val(TXT_SUPPLIER.Tag) = 0 Then
                    e.Handled = True
                    Dim lst As New xtraLister(_CONN, False)
                    Dim dt As DataTable = lst.xShow(Me.MdiParent(), TXT_SUPPLIER.Text, ACCOUNTTYPES.SUPPLIER, Val(TXT_CUSTOMER.Tag), _COMPANY_ID, False, 0)
                    If Not IsNothing(dt) Then
                        TXT_SUPPLIER.Text = dt.Rows(0)("PARTY")
                        TXT_SUPPLIER.Tag = dt.Rows(0)("P_ID")
                    End If
                    lst.Dispose()
                End If
                If Val(TXT_SUPPLIER.Tag) > 0 Then SendKeys.Send("{TAB}")

        End Select
    End Sub

    ''' <summary>
    ''' Enter acts as Tab for the voucher date and the dealer LR date.
    ''' </summary>
    Private Sub TXT_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DATE.KeyPress, TXT_DLR_LRDT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TXT_VOUCHER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_VOUCHER.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Val turns both the voucher text and the company Tag into numbers, so non-numeric
            ' input becomes 0. The returned integer is used as the dispatch record id, and a value
            ' above 0 means a match.
            Dim TranDt As Integer = _Services.EntryExist("rg_dispatch", "VHNO=" & Val(TXT_VOUCHER.Text) & _
                                                         " and COID=" & Val(CMB_COMPANY.Tag), _CONN, False)
            If TranDt > 0 Then
                If LoadRGDispatch(TranDt) = True Then
                    BTN_CLOSE.Text = "Cancel [F9]"
                    Me.Text = "RG Dispatch [Agency] [Edit]"
                Else
                    BTN_CLOSE.Text = "Close [F9]"
                End If
                TXT_DATE.Focus()
            Else
                ' A non-zero voucher Tag means a record was already loaded. Typing a number that
                ' does not exist then warns and clears the form, while on a fresh form it is
                ' treated as a new entry.
                If Val(TXT_VOUCHER.Tag) > 0 Then
                    XtraMessageBox.Show("Voucher doesn't exist. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ClearCtrls()
                Else
                    TXT_DATE.Focus()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns True only when a dispatch row was found and every field was set without an
    ''' exception. The caller uses this result to switch to edit mode.
    ''' </summary>
    Private Function LoadRGDispatch(ByVal id As Integer) As Boolean
        LoadRGDispatch = False
        Dim Query As String = ""
        Dim dt As New DataTable
        Try
            ' IFNULL gives the aliased columns blank or zero defaults, so the assignments below
            ' receive strings or numbers instead of DBNull.
            Query = "SELECT companymaster.`CoName` AS CONAME,IFNULL(CUST.TrnasID,0) as CUSTID,IFNULL(CONCAT(CUST.AcName,' [',CUST.`accode`,']'),SPACE(1)) AS CUST,IFNULL(SUPP.TrnasID,0) AS SUPID,IFNULL(CONCAT(SUPP.AcName,' [',SUPP.`accode`,']'),SPACE(1)) AS SUPP,IFNULL(billmaster.`tot_pcs`,0) AS TOT_PCS,IFNULL(billmaster.`tot_qty`,0) AS TOT_QTY,IFNULL(billmaster.`NetAmount`,0) AS AMOUNT,IFNULL(billmaster.`VoucherNo`,0) as RGNO,IFNULL(billmaster.`LRNumber`,SPACE(1)) AS LRNO,CAST(IFNULL(date_format(billmaster.`LRDate`,'%d/%m/%Y'),SPACE(1)) AS CHAR) AS LRDT,IFNULL(transportermaster.`TrnsName`,SPACE(1)) AS TRSPORT,UPPER(IFNULL(billmaster.`Remarks`,SPACE(1))) AS RG_REMARK,ifnull(AGPUR.BILL,space(1)) AS RG_BNO,ifnull(btrans.desc1,space(1)) as RG_ITEM, "
            Query &= "IFNULL(DLR_TRANS.`TrnsName`,SPACE(1)) AS DLR_TRANSPORT, IFNULL(DLRBILL.BILL,SPACE(1)) AS DLRBNO,rg_dispatch.*"
            Query &= " FROM `rg_dispatch` LEFT JOIN `companymaster` ON (`rg_dispatch`.COID = `companymaster`.TrnasID)"
            Query &= " LEFT JOIN `accountmaster` CUST ON (`rg_dispatch`.CUSTID = CUST.TrnasID)"
            Query &= " LEFT JOIN `accountmaster` SUPP ON (`rg_dispatch`.SUPPID = SUPP.TrnasID)"
            ' billmaster is joined three times under different aliases: the RG voucher, the agency
            ' purchase bill (AGPUR) and the dealer bill (DLRBILL). btrans and the first
            ' transporter join hang off the RG voucher bill.
            Query &= " LEFT JOIN `billmaster` ON (`rg_dispatch`.RGVHID = `billmaster`.TrnasID)"
            Query &= " LEFT JOIN `billmaster` AGPUR ON (`rg_dispatch`.RGBILLID = `AGPUR`.TrnasID)"
            Query &= " LEFT JOIN `billmaster` DLRBILL ON (`rg_dispatch`.DLR_BILID = `DLRBILL`.TrnasID)"
            Query &= " LEFT JOIN btrans ON (btrans.BILLTRANSID=billmaster.TrnasID)"
            Query &= " LEFT JOIN  transportermaster ON (billmaster.`TranportrCode`=transportermaster.`TrnasID`) LEFT JOIN  transportermaster DLR_TRANS ON (rg_dispatch.`DLR_TRNSP_ID`=DLR_TRANS.`TrnasID`)"
            ' GROUP BY on the dispatch id collapses the several btrans item rows into one row, so
            ' the loop below runs at most once.
            Query &= " WHERE (rg_dispatch.TrnasID=" & id & ") GROUP BY rg_dispatch.TrnasID;"
            dt = _Services.ExecuteQuery(Query, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                For Each ro As DataRow In dt.Rows
                    TXT_VOUCHER.Text = ro.Item("VHNO")
                    TXT_VOUCHER.Tag = Val(ro.Item("TRNASID"))
                    TXT_CUSTOMER.Text = ro.Item("CUST")
                    TXT_CUSTOMER.Tag = Val(ro.Item("CUSTID"))
                    TXT_SUPPLIER.Text = ro.Item("SUPP")
                    TXT_SUPPLIER.Tag = Val(ro.Item("SUPID"))
                    CMB_COMPANY.Tag = Val(ro.Item("COID"))
                    ' The stored voucher date is parsed and shown as dd/MM/yyyy to match the date
                    ' box format.
                    TXT_DATE.Text = Date.Parse(ro.Item("VHDT")).ToString("dd/MM/yyyy")
                    TXT_RG_VHER.Text = ro.Item("RGNO")
                    TXT_RG_VHER.Tag = Val(ro.Item("RGVHID"))
                    TXT_PRL_BNO.Text = ro.Item("RG_BNO")
                    TXT_PRL_BNO.Tag = Val(ro.Item("RGBILLID"))
                    TXT_PRL_LRNO.Text = ro.Item("LRNO")
                    TXT_PRL_LRDT.Text = ro.Item("LRDT")
                    TXT_PRL_TRANSPRT.Text = ro.Item("TRSPORT")
                    TXT_PRL_ITEMS.Text = ro.Item("RG_ITEM")
                    TXT_PRL_PCS.Text = Val(ro.Item("TOT_PCS")).ToString("0")
                    TXT_PRL_AMT.Text = Val(ro.Item("AMOUNT")).ToString("0.00")
                    TXT_PRL_REMARK.Text = ro.Item("RG_REMARK")
                    ' The dispatch pieces box starts equal to the stored balance pieces, the same
                    ' value shown in TXT_BAL_PCS.
                    TXT_BAL_PCS.Text = Val(ro.Item("BALPCS")).ToString("0")
                    TXT_BAL_RGP.Text = Val(ro.Item("RGPAID")).ToString("0.00")
                    TXT_PCS.Text = Val(ro.Item("BALPCS")).ToString("0")
                    TXT_RG_AMT.Text = Val(ro.Item("RGAMT")).ToString("0.00")
                    TXT_EXP_AMT.Text = Val(ro.Item("EXPAMT")).ToString("0.00")
                    TXT_EXTA_AMT.Text = Val(ro.Item("EXTRAMT")).ToString("0.00")
                    ' Any non-zero ADJRG ticks the box. For UPD below, only exactly 1 counts as
                    ' paid.
                    CHK_RG_RECD_PARTY.Checked = IIf(Val(ro.Item("ADJRG")) = 0, False, True)
                    CHK_WOFF_EXP.Checked = IIf(Val(ro.Item("WOFEXRTA")) = 0, False, True)
                    TXT_REMARK.Text = ro.Item("REMARK")
                    TXT_TITLE.Text = ro.Item("TITLE")
                    TXT_DLR_BNO.Text = ro.Item("DLRBNO")
                    TXT_DLR_BNO.Tag = Val(ro.Item("DLR_BILID"))
                    TXT_DLR_LRNO.Text = ro.Item("DLR_LRNO")
                    ' Columns taken straight from rg_dispatch.* have no IFNULL default, unlike the
                    ' aliased ones above.
                    TXT_DLR_LRDT.Value = ro.Item("DLR_LRDT")
                    CMB_DLR_TRANPORT.Text = ro.Item("DLR_TRANSPORT")
                    CMB_DLR_TRANPORT.Tag = Val(ro.Item("DLR_TRNSP_ID"))
                    CHK_PAID_RG.Checked = IIf(Val(ro.Item("UPD")) = 1, True, False)
                    ' The received-by-party option is enabled only when a dealer bill id is
                    ' present. Nothing in this method disables it.
                    If Not Val(TXT_DLR_BNO.Tag) = 0 Then
                        CHK_RG_RECD_PARTY.Enabled = True
                    End If
                    'Load Adjust Details
                    LoadAdjustedDetails(Val(ro.Item("RGVHID")))
                    BTN_DEL.Enabled = True
                    BTN_SAVE.Enabled = True
                    LoadRGDispatch = True
                Next
            Else
                ' When no row is found, Delete is disabled and the result stays False.
                BTN_DEL.Enabled = False
            End If
        Catch ex As Exception
            ' Any exception inside the load also returns False, so the caller keeps the Close
            ' caption.
            LoadRGDispatch = False
            XtraMessageBox.Show("[LoadRGDispatch]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed on every path, whether or not an exception was thrown.
            dt.Dispose()
        End Try
    End Function

    Private Sub TXT_RG_VHER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_RG_VHER.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 'Del
                TXT_RG_VHER.Text = ""
                TXT_RG_VHER.Tag = 0

            ' Letters and digits open the RG voucher picker seeded with the typed character. It is
            ' filtered by the current customer, supplier and voucher Tags and by _COMPANY_ID.
            Case 65 To 90, 96 To 105, 48 To 57
                e.Handled = True
                Dim lst As New xtraagRGLister(_CONN)
                Dim dt As DataTable = lst.xShow(Me.MdiParent(),
                                                            CChar(e.KeyChar),
                                                            Val(TXT_CUSTOMER.Tag),
                                                            Val(TXT_SUPPLIER.Tag),
                                                            Val(TXT_VOUCHER.Tag), _COMPANY_ID)

                If Not IsNothing(dt) Then
                    SetListerData(dt)
                End If
                lst.Dispose()
                ' Unlike the supplier box, Tab is sent whether or not a row was picked.
                SendKeys.Send("{TAB}")


            Case 32 'Space
                e.Handled = True
                Dim lst As New xtraagRGLister(_CONN)
                ' Space opens the picker with an empty seed, so the list is limited only by the id
                ' filters.
                Dim dt As DataTable = lst.xShow(Me.MdiParent(), "",
                                                            Val(TXT_CUSTOMER.Tag),
                                                            Val(TXT_SUPPLIER.Tag),
                                                            Val(TXT_VOUCHER.Tag), _COMPANY_ID)
                If Not IsNothing(dt) Then
                    SetListerData(dt)
                End If
                lst.Dispose()
                SendKeys.Send("{TAB}")

            Case 13
                SendKeys.Send("{TAB}")

        End Select
    End Sub

    ''' <summary>
    ''' Fills both the purchase (PRL) fields and the dealer (DLR) fields from the one picked row:
    ''' same bill, LR number, LR date and transporter. It also overwrites company, customer and
    ''' supplier, and sets the shared _COMPANY_ID, so later pickers filter by the picked voucher's
    ''' company.
    ''' </summary>
    Private Sub SetListerData(ByVal d As DataTable)
        Try
            TXT_RG_VHER.Text = d.Rows(0)("VHNO")
            TXT_RG_VHER.Tag = Val(d.Rows(0)("ID"))
            TXT_PRL_BNO.Text = d.Rows(0)("RGBILL")
            TXT_PRL_BNO.Tag = Val(d.Rows(0)("RGBID"))
            TXT_DLR_BNO.Text = d.Rows(0)("RGBILL")
            TXT_DLR_BNO.Tag = Val(d.Rows(0)("RGBID"))
            ' The received-by-party option is usable only when the picked row carries a bill id
            ' above 0.
            CHK_RG_RECD_PARTY.Enabled = IIf(Val(TXT_DLR_BNO.Tag) > 0, True, False)

            TXT_PRL_LRNO.Text = d.Rows(0)("LRNO")
            TXT_DLR_LRNO.Text = d.Rows(0)("LRNO")
            TXT_PRL_LRDT.Text = d.Rows(0)("LRDT").ToString
            TXT_DLR_LRDT.Text = d.Rows(0)("LRDT").ToString
            TXT_PRL_TRANSPRT.Text = d.Rows(0)("TRANPRT")
            CMB_DLR_TRANPORT.Text = d.Rows(0)("TRANPRT")
            TXT_PRL_ITEMS.Text = d.Rows(0)("ITEM")
            TXT_PRL_PCS.Text = Val(d.Rows(0)("PCS")).ToString("0")
            TXT_PRL_AMT.Text = Val(d.Rows(0)("AMT")).ToString("0.00")
            TXT_PCS.Text = Val(d.Rows(0)("PCS")).ToString("0")
            TXT_PRL_REMARK.Text = d.Rows(0)("REMARK")
            TXT_BAL_PCS.Text = Val(d.Rows(0)("BAL_PCS")).ToString("0")
            TXT_BAL_RGP.Text = Val(d.Rows(0)("RG_PAID")).ToString("0.00")
            CMB_COMPANY.Text = d.Rows(0)("CO_NAME")
            _COMPANY_ID = Val(d.Rows(0)("CO_ID"))
            TXT_CUSTOMER.Text = d.Rows(0)("CUST")
            TXT_CUSTOMER.Tag = Val(d.Rows(0)("CUST_ID"))
            TXT_SUPPLIER.Text = d.Rows(0)("SUPP")
            TXT_SUPPLIER.Tag = Val(d.Rows(0)("SUP_ID"))
            'set amounts
            If Val(d.Rows(0)("RGAMT")) > 0 Then
                ' With a stored RG amount, the extra is how far the amount already paid exceeds
                ' it. For example, RGAMT 500 and RG_PAID 650 give extraP -150, which shows an
                ' extra of 150.00, while RGAMT 700 gives 0.00.
                TXT_RG_AMT.Text = Val(d.Rows(0)("RGAMT"))
                If Val(TXT_RG_AMT.Text) > 0 Then
                    Dim extraP As Double = Val(TXT_RG_AMT.Text) - Val(TXT_BAL_RGP.Text)
                    If extraP < 0 Then
                        TXT_EXTA_AMT.Text = Math.Abs(extraP).ToString("0.00")
                    Else
                        TXT_EXTA_AMT.Text = "0.00"
                    End If
                End If
            Else
                ' Without an RG amount, the bill amount is compared instead. For example, BILLAMT
                ' 1000 and RG_PAID 1200 give an extra of 200.00 and an RG amount of 1000.00. If
                ' nothing is overpaid, the extra is 0.00 and the row's RGAMT is shown.
                Dim extraPB As Double = Val(d.Rows(0)("BILLAMT")) - Val(d.Rows(0)("RG_PAID"))
                If extraPB < 0 Then
                    TXT_EXTA_AMT.Text = Math.Abs(extraPB).ToString("0.00")
                    TXT_RG_AMT.Text = Val(d.Rows(0)("BILLAMT")).ToString("0.00")
                Else
                    TXT_EXTA_AMT.Text = "0.00"
                    TXT_RG_AMT.Text = Val(d.Rows(0)("RGAMT")).ToString("0.00")
                End If
            End If

        Catch ex As Exception
            ' A missing column or a bad value stops the fill at that point, and the fields set
            ' before it keep their new values.
            XtraMessageBox.Show("[SetListerData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking or entering the RG amount or pieces box selects its whole text, so typing replaces
    ''' the value.
    ''' </summary>
    Private Sub TXT_PCS_Click(sender As Object, e As EventArgs) Handles TXT_RG_AMT.Click, TXT_PCS.Click
        _COMNFNC.TextSelectAll(sender)
    End Sub

    Private Sub TXT_PCS_Enter(sender As Object, e As EventArgs) Handles TXT_RG_AMT.Enter, TXT_PCS.Enter
        _COMNFNC.TextSelectAll(sender)
    End Sub

    ''' <summary>
    ''' The check applies only after an RG voucher is chosen. For example, with a balance of 40
    ''' pieces, 45 is rejected, reset to 0 and refocused, while exactly 40 is accepted.
    ''' </summary>
    Private Sub TXT_PCS_Leave(sender As Object, e As EventArgs) Handles TXT_PCS.Leave
        If Val(TXT_RG_VHER.Tag) > 0 Then

            If Val(TXT_PCS.Text) > Val(TXT_BAL_PCS.Text) Then
                XtraMessageBox.Show("Invalid dispatch pieces. Check balance pieces !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_PCS.Text = "0"
                TXT_PCS.SelectAll()
                TXT_PCS.Focus()
            End If

        End If
    End Sub

End Class
