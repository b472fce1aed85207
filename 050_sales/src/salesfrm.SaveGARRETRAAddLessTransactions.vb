' Posts a saved bill's add/less grid rows as account transactions, resets the sales form for the
' next bill, and rebuilds combo lists on entry-grid columns. The posting function walks
' flx_AddLess from row 1 and skips rows with no TransID or an unchecked PostInAC box. It sends
' each remaining row to Services.SaveGARRETRATransaction with the voucher number, bill text, party
' account Tag, bill date and clearing values, which it fetches once per call. PrepareToNewBill
' clears totals, party fields and grids, releases this form's voucher and edit-mode reservations,
' and then calls RefreshList, which reads _EPT_DTBLE to set ComboList on flagged columns. Each
' routine reports its exceptions through Exceptions instead of rethrowing them.
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic.FileIO
Imports GARRETRA.Options
Imports System.IO.Ports

Imports GARRETRA.Masters.Items
Imports DevExpress.XtraEditors
Imports TextBox = System.Windows.Forms.TextBox
Imports GARRETRA.Listers
Imports DevExpress.XtraGrid

Imports System.Math
Imports GARRETRA.Listers.Product
Imports C1.Win.C1FlexGrid
Imports accountLister

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The result is True when nothing is posted, either because NET_AMOUNT is zero or because
    ''' AC_POSTING is "NO". Otherwise it is the AND of every posting call. Example: three rows
    ''' returning True, False, True give False.
    ''' </summary>
    Private Function SaveGARRETRAAddLessTransactions(ByVal mBillMasterID As Integer) As Boolean

        ' A failed posting leaves this value False while later rows are still posted; an
        ' exception anywhere sets it to False.
        SaveGARRETRAAddLessTransactions = True
        Try
            ' Returning inside Try still runs the Finally block, so the cursor is reset on this
            ' path as well.
            If NET_AMOUNT = 0 Then Return True
            If AC_POSTING = "NO" Then Return True
            Me.Cursor = Cursors.WaitCursor
            _ComnFunc.ExecuteQry("flush query cache", conn)
            ' The clearing data is split on semicolons and read by position. Index 0 is parsed as
            ' a date, and indexes 1 and 2 are passed as strings. Fewer than three parts make the
            ' indexing throw, and the Catch turns that into False.
            Dim SerialArr() = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(";")

            With flx_AddLess
                ' Row 0 is the header, so data rows start at 1. A grid holding only the header
                ' posts nothing and returns True.
                For i As Integer = 1 To .Rows.Count - 1
                    ' Val gives 0 for blank or non-numeric text, so such rows are skipped.
                    If Val(.Item(i, flxALCols.TransID)) > 0 Then
                        If .GetCellCheck(i, flxALCols.PostInAC) = CheckEnum.Checked Then

                            Select Case .Item(i, flxALCols.Behavior).ToString.ToUpper  'i.e different cases of amount classification given to the 'add less' amounts

                                ' Matching uses the upper-cased text, so lowercase behaviors match
                                ' too. This group posts to the row's own ACTransID account and
                                ' passes True in the argument after _AcYear, whereas the BROK and
                                ' default cases pass False there.
                                Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "GCESS", "TCS"

                                    ' When CalWithBill shows "0", False and 0 go in the
                                    ' single-account arguments. Otherwise SINGLE_ACCOUNT_POSTING
                                    ' is passed along with 1 or 0 derived from it. That is the
                                    ' only difference between the two calls.
                                    If .GetDataDisplay(i, flxALCols.CalWithBill) = "0" Then

                                        ' Date.Parse reads the text with the current culture.
                                        ' A non-numeric voucher number or account Tag
                                        ' makes CInt throw.
                                        SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), CInt(.Item(i, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), .Item(i, flxALCols.ALAmount), CInt(flx_Misc_Defalt(3, 1)), "", New Date(1979, 5, 26), 0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, SerialArr(2), _UserID, SerialArr(1), Date.Parse(SerialArr(0)), "0", CInt(.Item(i, flxALCols.TransID)), .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, True, conn, , False, 0, False, 0, "", "BILL", "", _GODWN, "0", Nothing, False) And SaveGARRETRAAddLessTransactions
                                    Else
                                        SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), CInt(.Item(i, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), .Item(i, flxALCols.ALAmount), CInt(flx_Misc_Defalt(3, 1)), "", New Date(1979, 5, 26), 0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, SerialArr(2), _UserID, SerialArr(1), Date.Parse(SerialArr(0)), "0", CInt(.Item(i, flxALCols.TransID)), .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, True, conn, , SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", _GODWN, "0", Nothing, False) And SaveGARRETRAAddLessTransactions
                                    End If

                                ' Brokerage rows post against _BrokerCode instead of the row's
                                ' ACTransID and carry the brokerage description.
                                Case "BROK"
                                    ' With a broker code of zero or less, a BROK row posts nothing
                                    ' and leaves the result unchanged.
                                    If _BrokerCode > 0 Then
                                        If .GetDataDisplay(i, flxALCols.CalWithBill) = "0" Then
                                            SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), CInt(_BrokerCode), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), .Item(i, flxALCols.ALAmount), CInt(flx_Misc_Defalt(3, 1)), "", New Date(1979, 5, 26), 0, 0, 0, "Brokerage Entry of Bill " & txt_Bill.Text, SerialArr(2), _UserID, SerialArr(1), Date.Parse(SerialArr(0)), "0", CInt(.Item(i, flxALCols.TransID)), .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, False, conn, , False, 0, False, 0, "", "BILL", "", _GODWN, "0", Nothing, False) And SaveGARRETRAAddLessTransactions

                                        Else
                                            SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), CInt(_BrokerCode), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), .Item(i, flxALCols.ALAmount), CInt(flx_Misc_Defalt(3, 1)), "", New Date(1979, 5, 26), 0, 0, 0, "Brokerage Entry of Bill " & txt_Bill.Text, SerialArr(2), _UserID, SerialArr(1), Date.Parse(SerialArr(0)), "0", CInt(.Item(i, flxALCols.TransID)), .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, False, conn, , SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", _GODWN, "0", Nothing, False) And SaveGARRETRAAddLessTransactions
                                        End If
                                    End If
                                ' Any other behavior, including an unrecognized one, posts to
                                ' ACTransID like the tax group but passes False after _AcYear.
                                Case Else

                                    If .GetDataDisplay(i, flxALCols.CalWithBill) = "0" Then
                                        SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), CInt(.Item(i, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), .Item(i, flxALCols.ALAmount), CInt(flx_Misc_Defalt(3, 1)), "", New Date(1979, 5, 26), 0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, SerialArr(2), _UserID, SerialArr(1), Date.Parse(SerialArr(0)), "0", CInt(.Item(i, flxALCols.TransID)), .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, False, conn, , False, 0, False, 0, "", "BILL", "", _GODWN, "0", Nothing, False) And SaveGARRETRAAddLessTransactions
                                    Else
                                        SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), CInt(.Item(i, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), .Item(i, flxALCols.ALAmount), CInt(flx_Misc_Defalt(3, 1)), "", New Date(1979, 5, 26), 0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, SerialArr(2), _UserID, SerialArr(1), Date.Parse(SerialArr(0)), "0", CInt(.Item(i, flxALCols.TransID)), .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, False, conn, , SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", _GODWN, "0", Nothing, False) And SaveGARRETRAAddLessTransactions

                                    End If

                            End Select
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            ' An error stops the loop at the row where it was thrown, so later rows are not sent.
            ' Postings already made by earlier calls are not undone here.
            SaveGARRETRAAddLessTransactions = False
            Exceptions(ex.Message, "SaveGARRETRAAddLessTransactions")
        Finally
            ' This runs on every exit path, including the early Returns, so the wait cursor never
            ' stays on.
            Me.Cursor = Cursors.Default
        End Try

    End Function
    ''' <summary>
    ''' prepeatParty True keeps the party account, rate level, _ADAT_PERC and _DISC_PERC, and clears
    ''' only rows 0 and 1 of flx_Misc. False clears the party and its default-grid rows, saves an
    ''' explorer handler of 0, and rebuilds the misc grid. AutoUpdateMode True skips
    ''' AutoGenerations.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean, Optional ByVal AutoUpdateMode As Boolean = False)
        Try

            TXT_EX_AL.Text = 0
            NET_AMOUNT = 0
            ACTUAL_NET_AMOUNT = 0
            EXCNG_AMT = 0
            pnl_status.Tag = 0

            txt_Challan.Enabled = True
            ErrProvdr.SetError(txt_Account, "")
            cmbCat.SetEditValue(-1)
            ' A currency prefix is used only when CO_SALE_ENBL_EXCNG_DLG is "1", and any unmatched
            ' currency falls to USD. Example: with the format "0.00", UAE DIRHAM gives "DHRS:
            ' 0.00".
            If APP_OPTIONS.CO_SALE_ENBL_EXCNG_DLG = "1" Then
                Select Case APP_OPTIONS.CO_CURRENCY_DEALING
                    Case "INDIAN RUPEE"
                        lbl_NetAmount.Text = "RS. : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                    Case "UAE DIRHAM"
                        lbl_NetAmount.Text = "DHRS: " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                    Case Else
                        lbl_NetAmount.Text = "USD : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                End Select
            Else
                lbl_NetAmount.Text = "Amount : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
            End If



            LRNO_PRESENT_FOR_SMS = ""
            _FRIEGHT = ""
            ll_status.Text = ""
            TXT_TARIF.Text = ""
            ' hh with tt gives 12-hour time. Example: 14:05:09 shows as 02:05:09 PM.
            TXT_RML_TIME.Text = Now.ToString("dd/MM/yyyy hh:mm:ss tt")
            TXT_CFORM.Text = ""
            cmb_invtype.SelectedIndex = 0

            btn_copybill.Visible = False
            BTN_EWAY.Visible = False
            btnEData.Visible = False
            ' The button is hidden, but its Enabled state still follows _ewaygen: any value other
            ' than "0" enables it.
            BTN_EWAY.Enabled = Not _ewaygen = "0"
            btnWhatApp.Visible = False
            _PARTYNAME = ""
            _PARTYADD1 = ""
            _PARTYADD2 = ""
            _PARTYADD3 = ""
            If Not prepeatParty Then
                _ADAT_PERC = 0
                _DISC_PERC = 0
                CMB_RATE_LVL.SelectedIndex = 0
                txt_Account.Text = ""
                txt_Account.Tag = 0

                ' Rows 4 and 0 of the defaults grid lose both their text and their UserData, so no
                ' ID remains behind a blank cell.
                flx_Misc_Defalt(4, 1) = ""
                flx_Misc_Defalt.Rows(4).UserData = 0
                flx_Misc_Defalt(0, 1) = ""
                flx_Misc_Defalt.Rows(0).UserData = 0
                _ComnFunc.SaveExplorerHandler(_DSerial, _mnuType, 0, conn)
                SetMiscInfoGrd()
            Else
                With flx_Misc
                    .Item(0, 1) = ""
                    .Item(0, 3) = ""
                    .Item(0, 5) = ""

                    .Item(1, 1) = ""
                    .Item(1, 3) = ""
                    .Item(1, 5) = ""
                End With
            End If
            flx_Misc_Defalt(1, 1) = ""
            txtPurPrder.Clear()
            flx_Misc_Defalt(5, 1) = ""
            txt_Bill.Tag = 0
            txt_Challan.Clear()
            ' Both grids are cut back to the header here. They get their data rows again only at
            ' the end, after the refresh calls.
            flx_Entry.Rows.Count = 1
            flx_AddLess.Rows.Count = 1
            If APP_OPTIONS.CO_SALE_KEEP_BDT_CURRNT = "1" Then
                ' ToString with no format uses the current culture and includes a midnight time
                ' part. The masked boxes receive that text as is.
                txtmsk_Date.Text = Now.Date.Date.ToString
                txtmsk_chDate.Text = Now.Date.Date.ToString

            End If

            ' Only row 0 of each totals grid is cleared, across every column.
            For ii As Integer = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals.Item(0, ii) = ""
            Next

            For ii As Integer = 0 To flx_AlTotal.Cols.Count - 1
                flx_AlTotal.Item(0, ii) = ""
            Next

            SetSManTermsData()
            cmb_sale_man.Text = ""
            cmb_terms.Text = ""
            cmb_taxtype.Text = ""
            cmb_invtype.Text = ""

            ' Reservations held under this form's Tag and _DSerial are released before
            ' AutoGenerations runs.
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType)
            If Not AutoUpdateMode Then AutoGenerations()
            RefreshAllData(EumRefresh.ItemList)
            RefreshList()
            ShowCurrentBalances(_mnuMasterAcID, False)
            SetTAXObjects()
            EditMode = False
            btn_Close.Text = "&Close [F9]"

            ' Normal style needs no reset. DesignSubList clears DTBLE_DSUBLIST, and any other
            ' style does nothing here.
            Select Case EPT_STYLE_ENUM
                Case EnumEPTStyle.Normal
                Case EnumEPTStyle.DesignSubList
                    DTBLE_DSUBLIST.Clear()
            End Select

            FirstRun_for_textChange_AccountList = False
            ' flx_AddLess ends with the header plus one empty row. flx_Entry is reset to the
            ' header again before InsertNewRowAtLast adds its single entry row.
            flx_AddLess.Rows.Count = 2
            flx_Entry.Rows.Count = 1
            InsertNewRowAtLast(flx_Entry)

            ' Focus goes to txt_MainAc when it is editable, and otherwise to txt_Account.
            If txt_MainAc.ReadOnly = False Then
                txt_MainAc.Focus()

            Else
                txt_Account.Focus()
            End If

        Catch ex As Exception
            ' On an error the sub reports it and returns, so the steps after the failing one do
            ' not run.
            Exceptions(ex.Message, "PrepareToNewBill")
        End Try
    End Sub
    ''' <summary>
    ''' For each _EPT_DTBLE row, this finds the flx_Entry column named by ColDBField and replaces
    ''' its ComboList with the result of GetColCmbList.
    ''' </summary>
    Private Sub RefreshList()
        Try

            For Each DRROW As DataRow In _EPT_DTBLE.Rows
                With DRROW
                    ' Only rows whose colcombo equals "1" are touched. Columns from other rows
                    ' keep their current list.
                    If .Item("colcombo") = "1" Then
                        flx_Entry.Cols(.Item("ColDBField")).ComboList = GetColCmbList(.Item("ColDBField"))
                    End If
                End With
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshList")
        End Try
    End Sub
End Class
