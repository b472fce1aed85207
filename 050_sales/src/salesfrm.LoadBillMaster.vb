' Loads the header of one saved sale bill into the edit form. It fetches a DataSet from
' Services.LoadBillMaster and copies each column of the first table's rows into the form's text
' boxes, combos, the two misc grids and form-level fields, using blanks or zeros where a column is
' DBNull. Along the way it registers the party with the explorer handler and reserves the bill for
' editing under this machine and user. It also retitles the form and shows balances, broker and
' receipt status. Any exception goes to Exceptions instead of propagating.
Imports GARRETRA.Core

Imports System.Drawing.Printing


Imports RaldaDor
Imports ACTENGINE
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports SVCConstants
Imports GARRETRA.Common
Imports GARRETRA.Options.Interface
Imports GARRETRA.Masters.Items
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports printdilog
Imports PrintSample
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports GARRETRA.Users.Manager
Imports GARRETRA.Printing
Imports GARRETRA.Messaging.Core
Imports GARRETRA.Listers.Product
Imports Infragistics.Win.UltraWinMaskedEdit
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Menu
Imports sales.EVENT_LOGGER
Imports Infragistics.Win.UltraWinListView
Imports GARRETRA.Validator.Interface
Imports C1.C1Excel
Imports DevExpress.XtraGrid.Columns
Imports GARRETRA.Users
Imports SacForms
Imports GSTEngine
Imports sales.LoaderForm
Imports sales.SalesLoader
Imports GARRETRA.License
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Data
Imports GARRETRA.Core.BaseEntities

Partial Public Class salesfrm
    ''' <summary>
    ''' Returns False when the bill yields no rows. Master is set True part-way through a row, so a
    ''' failure before that point returns False and a failure after it still returns True.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        Dim Master As Boolean = False
        Dim ds As New DataSet
        ' The current _mnuType is used for the query, and the loop then overwrites it with the
        ' bill's own MenuType.
        ds = Services.LoadBillMaster(BillTransID, _mnuType, conn)
        Dim DT As New DataTable
        DT = ds.Tables(0)
        Dim DR As DataRow
        Try
            ' Starts from the company-wide aadat setting; each row can only narrow it further,
            ' never turn it on.
            _CALAADAT = _ComnFunc.IsCalculateAadatInCompanyOnSale(_CompanyID, conn)
            For Each DR In DT.Rows

                txt_VucherNo.Text = IIf(IsDBNull(DR.Item("VoucherNo")), 0, DR.Item("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(DR.Item("MnuAcName")), "", DR.Item("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(DR.Item("mnuAcTransID")), 0, DR.Item("mnuAcTransID"))
                ' The main account ID and name are kept in fields as well as in the text box, so
                ' later calls such as ShowCurrentBalances can use them.
                _mnuMasterAcID = txt_MainAc.Tag
                _mnuAccountName = txt_MainAc.Text
                _mnuType = IIf(IsDBNull(DR.Item("MenuType")), 0, DR.Item("MenuType"))
                ' pnl_status.Tag holds the bill's SlipVoucher value, or 0 when it is null.
                pnl_status.Tag = IIf(IsDBNull(DR.Item("SlipVoucher")), 0, DR.Item("SlipVoucher"))

                If _CALAADAT Then
                    ' The setting stays True only when the bill's signrecd is 1, so a bill saved
                    ' without it disables aadat even if the company allows it.
                    _CALAADAT = Val(DR.Item("signrecd")) = 1
                End If

                txt_Account.Text = IIf(IsDBNull(DR.Item("AcName")), "", DR.Item("AcName"))
                txt_Account.Tag = IIf(IsDBNull(DR.Item("AcTrnasID")), 0, DR.Item("AcTrnasID"))
                ' Runs after _mnuType has been replaced from the row, so the handler is saved
                ' under the bill's own menu type.
                _ComnFunc.SaveExplorerHandler(_DSerial, _mnuType, txt_Account.Tag, conn)
                txt_Bill.Text = IIf(IsDBNull(DR.Item("Bill")), "", DR.Item("Bill"))
                txt_Bill.Tag = IIf(IsDBNull(DR.Item("TrnasID")), 0, DR.Item("TrnasID"))

                txt_Challan.Text = IIf(IsDBNull(DR.Item("Challn")), "", DR.Item("Challn"))
                txtmsk_Date.Text = IIf(IsDBNull(DR.Item("BillDate")), "", DR.Item("BillDate"))

                txtmsk_chDate.Text = IIf(IsDBNull(DR.Item("chdt")), "", DR.Item("chdt"))
                ' The lot number takes priority over the order number. For example, lotno "L12"
                ' with orderno "PO5" shows "L12", while a blank or null lotno shows "PO5".
                If IIf(IsDBNull(DR.Item("lotno")), "", DR.Item("lotno")).ToString().Trim().Length = 0 Then
                    txtPurPrder.Text = IIf(IsDBNull(DR.Item("orderno")), "", DR.Item("orderno"))
                Else
                    txtPurPrder.Text = IIf(IsDBNull(DR.Item("lotno")), "", DR.Item("lotno"))
                End If

                ' flx_Misc and flx_Misc_Defalt are filled by fixed row/column positions, so moving
                ' grid rows or columns requires changing these indexes together.
                flx_Misc.Item(0, 7) = IIf(IsDBNull(DR.Item("TrnsName")), "", DR.Item("TrnsName"))
                flx_Misc_Defalt.Item(1, 1) = IIf(IsDBNull(DR.Item("HasteDesc")), "", DR.Item("HasteDesc"))
                flx_Misc.Item(0, 5) = IIf(IsDBNull(DR.Item("CaseNo")), "", DR.Item("CaseNo"))
                flx_Misc.Item(1, 5) = IIf(IsDBNull(DR.Item("NoOfCases")), 0, DR.Item("NoOfCases"))
                flx_Misc.Item(1, 1) = IIf(IsDBNull(DR.Item("Weight")), "", DR.Item("Weight"))
                flx_Misc.Item(1, 3) = IIf(IsDBNull(DR.Item("Freight")), "", DR.Item("Freight"))
                flx_Misc.Item(0, 1) = IIf(IsDBNull(DR.Item("LRNumber")), "", DR.Item("LRNumber"))
                ' LRDate is cut to its first ten characters and written both to the grid and to
                ' the masked LR date box.
                flx_Misc.Item(0, 3) = (Mid(IIf(IsDBNull(DR.Item("LRDate")), "", DR.Item("LRDate")), 1, 10))
                txtmsk_LRdt.Text = Mid(IIf(IsDBNull(DR.Item("LRDate")), "", DR.Item("LRDate")), 1, 10)
                flx_Misc.Item(1, 7) = IIf(IsDBNull(DR.Item("Destination")), "", DR.Item("Destination"))
                flx_Misc_Defalt.Item(2, 1) = IIf(IsDBNull(DR.Item("Dhara")), "", DR.Item("Dhara"))
                flx_Misc_Defalt.Item(3, 1) = IIf(IsDBNull(DR.Item("PayDays")), "", DR.Item("PayDays"))
                flx_Misc_Defalt.Item(5, 1) = IIf(IsDBNull(DR.Item("Remarks")), "", DR.Item("Remarks"))
                ' These three boxes default to a single space rather than an empty string when the
                ' column is null.
                TXT_TARIF.Text = IIf(IsDBNull(DR.Item("TARIFNO")), Microsoft.VisualBasic.Space(1), DR.Item("TARIFNO"))
                TXT_RML_TIME.Text = IIf(IsDBNull(DR.Item("RMVTIME")), Microsoft.VisualBasic.Space(1), DR.Item("RMVTIME"))
                TXT_CFORM.Text = IIf(IsDBNull(DR.Item("CE1FORM")), Microsoft.VisualBasic.Space(1), DR.Item("CE1FORM"))
                flx_Misc_Defalt.Item(4, 1) = IIf(IsDBNull(DR.Item("DeliveryAC")), "", DR.Item("DeliveryAC"))
                ' For the delivery row (4) and broker row (0), the cell shows the name and the
                ' row's UserData carries the matching ID.
                flx_Misc_Defalt.Rows(4).UserData = IIf(IsDBNull(DR.Item("DeliveryID")), 0, DR.Item("DeliveryID"))
                flx_Misc_Defalt.Item(0, 1) = IIf(IsDBNull(DR.Item("brokername")), "", DR.Item("brokername"))
                flx_Misc_Defalt.Rows(0).UserData = IIf(IsDBNull(DR.Item("brokerid")), 0, DR.Item("brokerid"))
                _PARTYNAME = DR.Item("alias")
                _PARTYADD1 = DR.Item("alias_add")
                _PARTYADD2 = DR.Item("alias_add2")
                _PARTYADD3 = DR.Item("alias_add3")
                cmb_taxtype.Text = IIf(IsDBNull(DR.Item("TAX_TYPE")), "", DR.Item("TAX_TYPE"))

                ' A blank or null INV_TYPE selects the first invoice type in the combo, and any
                ' other value is assigned as text.
                If DR.Item("INV_TYPE").ToString().Trim().Length = 0 Then cmb_invtype.SelectedIndex = 0 Else cmb_invtype.Text = IIf(IsDBNull(DR.Item("INV_TYPE")), "Regular", DR.Item("INV_TYPE"))
                _GODWN = IIf(IsDBNull(DR.Item("godown")), "", DR.Item("godown"))
                LRNO_PRESENT_FOR_SMS = IIf(IsDBNull(DR.Item("LRNumber")), "", DR.Item("LRNumber"))
                PACK_RATE = IIf(IsDBNull(DR.Item("packrate")), 0, DR.Item("packrate"))
                If ENBL_SALES_MAN = True Then
                    cmb_sale_man.Text = IIf(IsDBNull(DR.Item("salesman")), "", DR.Item("salesman"))
                End If
                If ENBL_TERMS = True Then
                    cmb_terms.Text = IIf(IsDBNull(DR.Item("terms")), "", DR.Item("terms"))
                End If
                ' With catalogs enabled, a CATID of "0" leaves the category editor as it was. With
                ' catalogs disabled, the editor is set to -1.
                If CATLOG_ENBL = True Then
                    If DR.Item("CATID").ToString() <> "0" Then
                        cmbCat.SetEditValue(DR.Item("CATID"))
                    End If
                Else
                    cmbCat.SetEditValue(-1)
                End If
                txt_encng.Value = IIf(IsDBNull(DR.Item("EXCNG_RATE")), 0, DR.Item("EXCNG_RATE"))
                EXCNG_AMT = IIf(IsDBNull(DR.Item("EXCNG_AMT")), 0, DR.Item("EXCNG_AMT"))
                If RATE_LVL_ENBLED = True Then
                    CMB_RATE_LVL.Text = Val(IIf(IsDBNull(DR.Item("RATE_LVL")), 0, DR.Item("RATE_LVL")))
                End If
                ' The net amount label's prefix depends on the dealing currency only when the
                ' exchange dialog option is "1"; otherwise a generic "Amount : " prefix is used.
                If APP_OPTIONS.CO_SALE_ENBL_EXCNG_DLG = "1" Then
                    Select Case APP_OPTIONS.CO_CURRENCY_DEALING
                        Case "INDIAN RUPEE"
                            lbl_NetAmount.Text = "RS. : " & Format(Val(IIf(IsDBNull(DR.Item("NetAmount")), 0, DR.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                        Case "UAE DIRHAM"
                            lbl_NetAmount.Text = "DHRS: " & Format(Val(IIf(IsDBNull(DR.Item("NetAmount")), 0, DR.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                        Case Else
                            lbl_NetAmount.Text = "USD : " & Format(Val(IIf(IsDBNull(DR.Item("NetAmount")), 0, DR.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                    End Select
                Else
                    lbl_NetAmount.Text = "Amount : " & Format(Val(IIf(IsDBNull(DR.Item("NetAmount")), 0, DR.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                End If
                ' Both amounts are rounded by formatting and then parsing back. For example, with
                ' a "0.00" format, 123.456 becomes "123.46" and then 123.46.
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(DR.Item("NetAmount")), 0, DR.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(DR.Item("ActualNetAmount")), 0, DR.Item("ActualNetAmount"))), COMPANY_DESIMALS_FORMAT))

                ' The packing rate is set from the party account just loaded.
                SetPachRate(Val(txt_Account.Tag))

                Master = True
                ' Me.Tag receives whatever the edit-mode reservation returns for this bill,
                ' machine, user and menu type.
                Me.Tag = Services.AddEditModeResevation(txt_Bill.Tag, My.Computer.Name, _DSerial, _UserID, _mnuType, _CompanyID, conn)

                Me.Text = "Edit Sale Bill " & txt_Bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                ' The main account and the party account are both shown, the second call passing
                ' True and the first False.
                ShowCurrentBalances(_mnuMasterAcID, False)
                ShowCurrentBalances(txt_Account.Tag, True)
                GetBillBroker(txt_Bill.Tag)

                Dim receive_realise As String = ""
                If IsDate(DR.Item("RECD_DT")) Then
                    ' A receipt date that falls in 1979 is displayed as blank, as is a value that
                    ' is not a date.
                    If Date.Parse(DR.Item("RECD_DT")).Year = 1979 Then
                        receive_realise = ""
                    Else
                        receive_realise = Date.Parse(DR.Item("RECD_DT")).ToString("dd/MM/yyyy")
                    End If
                Else
                    receive_realise = ""
                End If

                ' Builds the status text. For example, RecPayAmount 500 with upd "1" gives "Recd.
                ' 500.00 on 05/03/2021 | Paid". A zero amount shows one of two fixed messages
                ' chosen by upd.
                Dim Status_Amount As Double = IIf(IsDBNull(DR.Item("RecPayAmount")), 0, DR.Item("RecPayAmount"))
                If Not Status_Amount = 0 Then
                    ll_status.Text = "Recd. " & Val(DR.Item("RecPayAmount")).ToString("0.00") & " on " & receive_realise & " | " + IIf(DR.Item("upd").ToString() = "1", "Paid", "Pending")
                Else
                    If DR.Item("upd").ToString() = "1" Then
                        ll_status.Text = "No any receipt; Paid!!!"
                    Else
                        ll_status.Text = "Not received, Pending"
                    End If
                End If

                ' The extra total is shown only when the CO_SALE_EXTRA_AL option is 1; otherwise
                ' the box is reset to 0.
                If Val(APP_OPTIONS.CO_SALE_EXTRA_AL) = 1 Then
                    TXT_EX_AL.Text = Val(DR.Item("ex_al_total"))
                Else
                    TXT_EX_AL.Text = 0
                End If
            Next
        Catch ex As Exception
            ' The error is reported, but execution continues to Finally and the current Master
            ' value is returned.
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            ' The DataSet and its table are disposed whether loading succeeded or failed.
            ds.Dispose()
            DT.Dispose()
            DR = Nothing
        End Try


        Return Master
    End Function

End Class
