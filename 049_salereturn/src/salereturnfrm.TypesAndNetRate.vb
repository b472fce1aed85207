' Works out the tax-inclusive net rate of a sale-return entry row and posts item-wise GST add/less
' rows as accounting transactions, alongside a few key and validation handlers for the entry form.
' CalculateNetRate reads the rate and tax percentage columns of flx_Entry and grosses the rate up
' by their sum, choosing the columns by the bill date. SaveGSTItemwiseAccounts walks a DataTable
' of add/less rows and picks the posting account from the reverse-charge check box. The key
' handlers move focus onward with Enter, and the challan field blocks leaving it while
' CheckChallanDuplicate reports a duplicate.
Imports sysmanage
Imports GARRETRA.Common
Imports GARRETRA.Masters.Items
Imports GARRETRA.Listers.Product
Imports GARRETRA.Options.Interface
Imports GARRETRA.Users.Manager
Imports GARRETRA.Validator.Interface
Imports EPTEngineEv
Imports GARRETRA.Printing
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports accountLister
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.CellStyleEnum

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    Private Enum EumRefresh
        All = 1
        EntryType = 2
        ItemList = 3
        Broker = 4
        Transporter = 5
        Haste = 6
    End Enum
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
    Private Enum EnumEPTStyle
        DesignSubList = 1
        MachineNoSubList = 2
    End Enum
    ''' <summary>
    ''' Gives back the grid rate unchanged unless a tax column exists and both the rate and the
    ''' total percentage are above zero; on any exception it returns whatever Rate held when the
    ''' error was raised.
    ''' </summary>
    Private Function CalculateNetRate(iRow As Integer) As Double
        Dim Rate As Double = 0
        Dim AssVal As Double = 0
        Dim VatPer As Double = 0
        Dim TotGstP As Double = 0
        Try
            With flx_Entry
                Rate = Val(.GetDataDisplay(iRow, "rate"))
                ' Both dates are parsed with the current culture, so the day and month order of
                ' the masked date and of this literal follow the system settings. Bills before the
                ' cutoff use the single VAT percentage column, later ones the GST columns.
                If Date.Parse(txtmsk_Date.Text) < Date.Parse("01/07/2017") Then
                    If SearchColumns("VATPERCENTAGE") = True Then
                        AssVal = Val(.GetDataDisplay(iRow, "rate"))
                        VatPer = Val(.GetDataDisplay(iRow, "VATPERCENTAGE"))
                        ' Example: a rate of 200 with VAT 5 gives 200 * 105 / 100 = 210.
                        If AssVal > 0 And VatPer > 0 Then Rate = AssVal * (VatPer + 100) / 100
                    End If
                Else
                    ' The ACC_VALUE column only gates the GST branch. The base value is still read
                    ' from the rate column.
                    If SearchColumns("ACC_VALUE") = True Then
                        AssVal = Val(.GetDataDisplay(iRow, "rate"))
                        ' For state code 32, only bills dated within the inclusive window also add
                        ' the KFC_RATE column to the total; all other cases sum just the four GST
                        ' columns.
                        If state_code = 32 Then
                            If Date.Parse(txtmsk_Date.Text) >= Date.Parse("01/08/2019") And Date.Parse(txtmsk_Date.Text) <= Date.Parse("01/08/2021") Then
                                TotGstP = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE")) + Val(.GetDataDisplay(iRow, "KFC_RATE"))
                            Else
                                TotGstP = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE"))
                            End If

                        Else
                            TotGstP = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE"))
                        End If

                        ' Example: a rate of 100 with CGST 9 and SGST 9 gives a total of 18, so
                        ' 100 * 118 / 100 = 118.
                        If AssVal > 0 And TotGstP > 0 Then Rate = AssVal * (TotGstP + 100) / 100
                    End If
                End If
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "CalculateNetRate")
        End Try
        Return Rate
    End Function
    ''' <summary>
    ''' Posts one transaction per row whose rateamount is above zero, tied to the voucher number,
    ''' billid and bill text. The row's actransid, altransid, amount, rateamount and onamount go
    ''' into the posting, and rows at zero or below are skipped.
    ''' </summary>
    Private Sub SaveGSTItemwiseAccounts(ByVal d As DataTable, ByVal billid As Integer)
        ' The reverse-charge account is looked up once, before the loop, and used only when the
        ' RCM box is checked.
        Dim gstAcc As Integer = _ComnFunc.GetReverseChargeAccountID(conn)
        ' The Try wraps the whole loop, so a failing row stops the rows after it from being
        ' posted, while the earlier rows stay saved.
        Try
            For Each rw As DataRow In d.Rows
                If Val(rw("rateamount")) > 0 Then
                    ' With reverse charge on, the row posts against the reverse-charge account and
                    ' passes True in the flag slot. Otherwise it posts against the account held in
                    ' txt_Account.Tag and passes False.
                    If RcmCheckBox.Checked = True Then
                        Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), billid, txt_Bill.Text, gstAcc, CInt(rw("actransid")), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(rw("amount")), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), 0, 0, 0, "", "0", _UserID, "", Date.Parse("26/05/1979"), "0", CInt(rw("altransid")), CDbl(rw("rateamount")), CDbl(rw("onamount")), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING, (IIf(SINGLE_ACCOUNT_POSTING, 1, 0)), False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)
                    Else
                        Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), billid, txt_Bill.Text, CInt(txt_Account.Tag), CInt(rw("actransid")), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(rw("amount")), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), 0, 0, 0, "", "0", _UserID, "", Date.Parse("26/05/1979"), "0", CInt(rw("altransid")), CDbl(rw("rateamount")), CDbl(rw("onamount")), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING, (IIf(SINGLE_ACCOUNT_POSTING, 1, 0)), False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)
                    End If

                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SaveGSTItemwiseAccounts")
        End Try
    End Sub

#Region "EVENTS"

    ''' <summary>
    ''' Enter in the original-date box hands focus to the entry grid and lets FocusToColumn choose
    ''' the cell.
    ''' </summary>
    Private Sub TXT_ORG_DT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_ORG_DT.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            flx_Entry.Select()
            flx_Entry.Focus()
            FocusToColumn()
        End If
    End Sub

    Private Sub TXT_REFDT_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles TXT_REFDT.MaskInputRejected

    End Sub

    Private Sub TXT_TRARIFNO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_TARIF.TextChanged

    End Sub

    ''' <summary>
    ''' Enter without Ctrl, Shift or Alt acts as Tab, so focus moves to the next control in tab
    ''' order.
    ''' </summary>
    Private Sub TXT_TRARIFNO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_TARIF.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.Enter
                    SendKeys.Send("{TAB}")
            End Select
        End If
    End Sub

    Private Sub cmb_invtype_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmb_invtype.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    ''' <summary>
    ''' Opens the e-data form for the current bill, using the id in txt_Bill.Tag and the number in
    ''' its text.
    ''' </summary>
    Private Sub btnEData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEData.Click
        Dim frmEData As New GARRETRA.Common.XtraEData()
        frmEData.XShow(MdiParent, txt_Bill.Tag, txt_Bill.Text, _CompanyID, _UserID, _mnuType, conn)
    End Sub


    ''' <summary>
    ''' Focus cannot leave the challan box while CheckChallanDuplicate returns True.
    ''' </summary>
    Private Sub txt_Challan_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Challan.Validating
        e.Cancel = CheckChallanDuplicate()
    End Sub


#End Region

End Class
