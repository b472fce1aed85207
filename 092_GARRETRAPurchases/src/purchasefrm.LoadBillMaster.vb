' Loads one saved purchase bill into the form for editing. The first row of the table returned by
' Services.LoadBillMaster fills the text boxes, combos and the two misc grids, with NULL columns
' replaced by 0 or empty text. It also sets the form-level state that later editing reads: the
' main account ID and name, the menu type, the exchange values and the net amounts. After filling
' the fields it retitles the form and passes the bill's transaction ID to GetBillBroker.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Common.ModuleProcedures
Imports XtraMsg = DevExpress.XtraEditors.XtraMessageBox
Imports XtraInputBox = DevExpress.XtraEditors.XtraInputBox
Imports MySql.Data.MySqlClient

Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once a row has been copied as far as the retitle step; if no row comes back, or
    ''' the first row throws before that point, it returns False.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Int32) As Boolean
        Dim retval As Boolean = False
        Dim ds_Bill As New DataSet
        ' The query uses the current _mnuType, which the row's MenuType then overwrites.
        ds_Bill = Services.LoadBillMaster(BillTransID, _mnuType, conn)
        Dim dt_Master As New DataTable
        dt_Master = ds_Bill.Tables(0)
        Dim rw_Master As DataRow
        Try
            ' Each row overwrites the same controls, so with several rows the last one wins.
            For Each rw_Master In dt_Master.Rows
                txt_VucherNo.Text = IIf(IsDBNull(rw_Master.Item("VoucherNo")), 0, rw_Master.Item("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(rw_Master.Item("MnuAcName")), "", rw_Master.Item("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(rw_Master.Item("mnuAcTransID")), 0, rw_Master.Item("mnuAcTransID"))
                _mnuMasterAcID = txt_MainAc.Tag
                _mnuAccountName = txt_MainAc.Text
                _mnuType = IIf(IsDBNull(rw_Master.Item("MenuType")), 0, rw_Master.Item("MenuType"))
                btn_Refresh.Tag = IIf(IsDBNull(rw_Master.Item("SlipVoucher")), 0, rw_Master.Item("SlipVoucher"))
                txt_Account.Text = IIf(IsDBNull(rw_Master.Item("AcName")), "", rw_Master.Item("AcName"))
                txt_Account.Tag = IIf(IsDBNull(rw_Master.Item("AcTrnasID")), 0, rw_Master.Item("AcTrnasID"))
                txt_Bill.Text = IIf(IsDBNull(rw_Master.Item("Bill")), "", rw_Master.Item("Bill"))
                txt_Bill.Tag = IIf(IsDBNull(rw_Master.Item("TrnasID")), 0, rw_Master.Item("TrnasID"))
                txt_Challan.Text = IIf(IsDBNull(rw_Master.Item("Challn")), "", rw_Master.Item("Challn"))
                txtmsk_Date.Text = IIf(IsDBNull(rw_Master.Item("BillDate")), "", rw_Master.Item("BillDate"))
                ' The grid cells are addressed by fixed row and column pairs, so moving a field in
                ' either grid's layout means changing these indexes too.
                flx_Misc.Item(0, 7) = IIf(IsDBNull(rw_Master.Item("TrnsName")), "", rw_Master.Item("TrnsName"))
                flx_Misc_Defalt.Item(1, 1) = IIf(IsDBNull(rw_Master.Item("HasteDesc")), "", rw_Master.Item("HasteDesc"))
                flx_Misc.Item(0, 1) = IIf(IsDBNull(rw_Master.Item("LRNumber")), 0, rw_Master.Item("LRNumber"))
                flx_Misc.Item(0, 3) = IIf(IsDBNull(rw_Master.Item("LRDate")), "", rw_Master.Item("LRDate"))
                flx_Misc.Item(0, 5) = IIf(IsDBNull(rw_Master.Item("CaseNo")), "", rw_Master.Item("CaseNo"))
                flx_Misc.Item(1, 5) = IIf(IsDBNull(rw_Master.Item("NoOfCases")), 0, rw_Master.Item("NoOfCases"))
                flx_Misc.Item(1, 1) = IIf(IsDBNull(rw_Master.Item("Weight")), "", rw_Master.Item("Weight"))
                flx_Misc.Item(1, 3) = IIf(IsDBNull(rw_Master.Item("Freight")), "", rw_Master.Item("Freight"))
                flx_Misc.Item(1, 7) = IIf(IsDBNull(rw_Master.Item("Destination")), "", rw_Master.Item("Destination"))
                flx_Misc_Defalt.Item(2, 1) = IIf(IsDBNull(rw_Master.Item("Dhara")), "", rw_Master.Item("Dhara"))
                flx_Misc_Defalt.Item(3, 1) = IIf(IsDBNull(rw_Master.Item("PayDays")), "", rw_Master.Item("PayDays"))
                flx_Misc_Defalt.Item(5, 1) = IIf(IsDBNull(rw_Master.Item("Remarks")), "", rw_Master.Item("Remarks"))
                flx_Misc_Defalt.Item(4, 1) = IIf(IsDBNull(rw_Master.Item("DeliveryAC")), "", rw_Master.Item("DeliveryAC"))
                ' The grid cell holds the delivery account's name and the row's UserData holds its
                ' ID; the broker in row 0 follows the same pairing.
                flx_Misc_Defalt.Rows.Item(4).UserData = IIf(IsDBNull(rw_Master.Item("DeliveryID")), 0, rw_Master.Item("DeliveryID"))
                flx_Misc_Defalt.Item(0, 1) = IIf(IsDBNull(rw_Master.Item("brokername")), "", rw_Master.Item("brokername"))
                flx_Misc_Defalt.Rows.Item(0).UserData = IIf(IsDBNull(rw_Master.Item("brokerid")), 0, rw_Master.Item("brokerid"))
                txt_delivery.Tag = IIf(IsDBNull(rw_Master.Item("DeliveryID")), 0, rw_Master.Item("DeliveryID"))
                cmb_taxtype.Text = IIf(IsDBNull(rw_Master.Item("TAX_TYPE")), "", rw_Master.Item("TAX_TYPE"))
                cmb_invtype.Text = IIf(IsDBNull(rw_Master.Item("INV_TYPE")), "", rw_Master.Item("INV_TYPE"))
                ' Called once the accounts, tax type and invoice type are filled, and before the
                ' dhara, packing and exchange values are set.
                SetPartySubListData()
                ' Dhara was already put into the grid as text; here it goes into the numeric box
                ' with 0 as the fallback.
                txt_dhara.Value = IIf(IsDBNull(rw_Master.Item("Dhara")), 0, rw_Master.Item("Dhara"))
                txt_pckperc.Value = IIf(IsDBNull(rw_Master.Item("packrate")), 0, rw_Master.Item("packrate"))
                txt_packing.Value = IIf(IsDBNull(rw_Master.Item("pacrate")), 0, rw_Master.Item("pacrate"))
                EXCNG_AMT = IIf(IsDBNull(rw_Master.Item("EXCNG_AMT")), 0, rw_Master.Item("EXCNG_AMT"))
                EXCNG_RATE = IIf(IsDBNull(rw_Master.Item("EXCNG_RATE")), 0, rw_Master.Item("EXCNG_RATE"))
                ' With the exchange option set to "1", the label prefix follows the dealing
                ' currency, and any currency other than the two named gets "USD : ". For example,
                ' a NetAmount of 1500 with "UAE DIRHAM" shows "DHRS: " followed by 1500 in
                ' COMPANY_DESIMALS_FORMAT.
                If APP_OPTIONS.CO_ENBL_EXCNG_DLG = "1" Then
                    Select Case APP_OPTIONS.CO_CURRENCY_DEALING
                        Case "INDIAN RUPEE"
                            lbl_NetAmount.Text = "RS. : " & Format(Val(IIf(IsDBNull(rw_Master.Item("NetAmount")), (0), rw_Master.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                        Case "UAE DIRHAM"
                            lbl_NetAmount.Text = "DHRS: " & Format(Val(IIf(IsDBNull(rw_Master.Item("NetAmount")), (0), rw_Master.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                        Case Else
                            lbl_NetAmount.Text = "USD : " & Format(Val(IIf(IsDBNull(rw_Master.Item("NetAmount")), (0), rw_Master.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                    End Select
                Else
                    lbl_NetAmount.Text = "Amount : " & Format(Val(IIf(IsDBNull(rw_Master.Item("NetAmount")), (0), rw_Master.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                End If
                ' The box is ticked only when RCM is exactly 1; NULL counts as 0.
                If Val(IIf(IsDBNull(rw_Master.Item("RCM")), (0), rw_Master.Item("RCM"))) = 1 Then CHK_RCM.Checked = True Else CHK_RCM.Checked = False
                ' The amount is formatted to the company decimals and read back with Val, so the
                ' stored value carries the same rounding as the label.
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(rw_Master.Item("NetAmount")), (0), rw_Master.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(rw_Master.Item("ActualNetAmount")), (0), rw_Master.Item("ActualNetAmount"))), COMPANY_DESIMALS_FORMAT))
                btn_dhara_list.Enabled = True
                retval = True
                Me.Text = "Edit Purchase Bill " & txt_Bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                ' Passes the row's TrnasID, not the BillTransID argument.
                GetBillBroker(txt_Bill.Tag)
            Next
        Catch ex As Exception
            ' Errors go to Exceptions under this method's name, and retval keeps whatever value it
            ' already had.
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            ' The DataSet and its first table are disposed whether or not the copy succeeded.
            ds_Bill.Dispose()
            dt_Master.Dispose()
            rw_Master = Nothing
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Asks Services for the broker value of a bill and splits it into separate names.
    ''' </summary>
    Private Sub GetBillBroker(ByVal BillTransID As Int32)
        Dim val As String = Services.GetBrokerOfABill(BillTransID, conn)
        ' Splitting on semicolons turns "A;B" into two elements, while an empty string gives one
        ' empty element.
        Dim brokers() As String = val.Split(";"c)
        Try
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillBroker")
        End Try

    End Sub

End Class
