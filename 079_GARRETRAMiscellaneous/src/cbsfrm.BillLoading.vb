' Finds a bill from the text typed in the bill box and fills the form's party, broker, book and
' haste fields from the match. It then pulls the bill's amounts, dates, flags and add/less
' adjustment rows onto the form. LoadBill runs the search: one hit is applied directly, several
' hits go through a lister picker, and none clears the form through ClearCtrl. Whenever a bill id
' results, GetBillDetails fills the amount boxes and status, then calls LoadAddLessAdjustmnets,
' which reads the bill id back from txt_bill.Tag and the JV choice from cmb_postjv, so both must
' be set first. State is shared through control Tag values and the _PARTYID and _MENUTYPE fields.
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.SqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.CommonLibrary
Imports GARRETRA.Common.Utility
Imports accountLister
Imports RaldaDor
Imports GARRETRA.Options
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Printing.Pendinglist
Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the pending individual-bills lister as soon as exactly one non-space character is in
    ''' the party box, seeding the search with that character; any other length resets the stored
    ''' party id to 0.
    ''' </summary>
    Private Sub txt_party_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_party.TextChanged
        Try
            If txt_party.Text.Trim.Length = 1 Then
                Dim lsttrans As New listerfrm
                For Each dr As DataRow In lsttrans.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.inidvidualbills,
                                                              txt_party.Text, COMPANY_DECIMAL, COMPANYID,
                                                              conn, 0, "", accountLister.listerfrm.BillEnum.individualbills, "", listerfrm.BillStatEnum.pendingbills,
                                                              False, False, "", False, True, False).Rows
                    ' Setting Text raises this handler again; unless the account name is one
                    ' character long it takes the Else branch and zeroes Tag, so Tag has to be set
                    ' after Text or the chosen id would be lost.
                    txt_party.Text = dr("Account")
                    txt_party.Tag = dr("TrnasID")
                    ' Moves focus on to the next control once a party has been picked.
                    SendKeys.Send("{TAB}")
                Next
                lsttrans.Dispose()
            Else
                txt_party.Tag = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Searches for the typed bill number, filtered by the bill-type radio buttons, and acts on the
    ''' hit count: exactly one row is applied straight to the form, more than one opens a picker,
    ''' and zero shows a message and clears the form.
    ''' </summary>
    Private Sub LoadBill()
        Dim lsttrans As New listerfrm
        Dim billtype As Fetch.BillTypes
        Dim afterbilldt As New DataTable
        Dim billopt As GetOption = New GetOption(COMPANYID, _ACYear, conn, "defaultsas")
        Dim showbill As Boolean = False
        Try
            ' A company option value of 1 turns on the showbill flag that is passed to SearchBill.
            If Val(billopt.CO_PAY_SHOW_HINW_BIL) = 1 Then showbill = True
            ' SearchBill takes 0 for all, 1 for purchase, 2 for sales and 3 for the remaining
            ' radio choice.
            If rb_all.Checked = True Then
                billtype = 0
            ElseIf rb_purc.Checked = True Then
                billtype = 1
            ElseIf rb_sales.Checked = True Then
                billtype = 2
            Else
                billtype = 3
            End If
            lbl_status.Text = ""
            ' Only the first table of the returned set is used.
            afterbilldt = Services.SearchBill(txt_bill.Text, billtype, COMPANYID, conn, False, showbill, 0, False, False).Tables(0)
            If afterbilldt.Rows.Count = 1 Then
                txt_party.ReadOnly = False
                txt_party.TabStop = True
                For Each bdr As DataRow In afterbilldt.Rows
                    txt_bill.Text = bdr("Bill")
                    txt_bill.Tag = bdr("BillTransID")
                    lnklbl_hist.Tag = bdr("eptid")
                    txt_netamt.Tag = bdr("MenuType")
                    ' Only menu types 100 and 200 let the user edit and tab into the book box;
                    ' every other type locks it.
                    Select Case txt_netamt.Tag
                        Case 100, 200
                            TXT_BOOK.ReadOnly = False
                            TXT_BOOK.TabStop = True
                        Case Else
                            TXT_BOOK.ReadOnly = True
                            TXT_BOOK.TabStop = False
                    End Select
                    TXT_BOOK.Text = bdr("book")
                    TXT_BOOK.Tag = bdr("bookid")
                    txt_tal.Tag = bdr("VoucherNo")
                    ' Text is set before Tag for the same reason as in txt_party_TextChanged:
                    ' setting Text re-enters that handler, which resets Tag to 0 for names longer
                    ' than one character.
                    txt_party.Text = bdr("AcName")
                    txt_party.Tag = Val(bdr("AccTransID"))
                    TXT_BROKER.Text = bdr("BROKER_NAME")
                    TXT_BROKER.Tag = Val(bdr("BROKER_ID"))
                    CMB_HASTE.Text = bdr("haste")
                    ' Cached party id and menu type, which ClearCtrl resets to 0.
                    _PARTYID = Val(bdr("AccTransID"))
                    _MENUTYPE = Val(bdr("MenuType"))
                Next
                ' A bill id of 0 means nothing usable was found, so details are not loaded and
                ' focus stays where it is.
                If Not Val(txt_bill.Tag) = 0 Then
                    GetBillDetails(Val(txt_bill.Tag))
                    SendKeys.Send("{TAB}")
                End If
            ElseIf afterbilldt.Rows.Count > 0 Then
                Dim st_List As New DataTable
                Dim st_lister As New listerfrm
                ' The lister's bill enum numbers the choices differently from SearchBill: all is
                ' 1, purchase is 3, and both sales and the last radio choice map to 2.
                Dim billtyped As listerfrm.BillEnum = 1
                Try
                    If rb_all.Checked = True Then
                        billtyped = 1
                    ElseIf rb_purc.Checked = True Then
                        billtyped = 3
                    Else
                        billtyped = 2
                    End If
                    ' The lister result replaces afterbilldt. Its rows use different column names
                    ' from SearchBill's (billid, Voucher, Account, TrnasID) and carry no haste
                    ' value.
                    afterbilldt = st_lister.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Bill, txt_bill.Text, COMPANY_DECIMAL, COMPANYID,
                                                       conn, 0, "", billtyped, "", listerfrm.BillStatEnum.All,
                                                       False, False, "", False, True, False)
                    For Each bdr As DataRow In afterbilldt.Rows
                        txt_bill.Text = bdr("Bill")
                        txt_bill.Tag = bdr("billid")
                        lnklbl_hist.Tag = bdr("eptid")
                        txt_netamt.Tag = bdr("MenuType")
                        txt_tal.Tag = bdr("Voucher")
                        txt_party.Text = bdr("Account")
                        txt_party.Tag = Val(bdr("TrnasID"))
                        TXT_BROKER.Text = bdr("BROKER_NAME")
                        TXT_BROKER.Tag = Val(bdr("BROKER_ID"))
                        Select Case txt_netamt.Tag
                            Case 100, 200
                                TXT_BOOK.ReadOnly = False
                                TXT_BOOK.TabStop = True
                            Case Else
                                TXT_BOOK.ReadOnly = True
                                TXT_BOOK.TabStop = False
                        End Select
                        TXT_BOOK.Text = bdr("book")
                        TXT_BOOK.Tag = bdr("bookid")
                    Next
                    If Not Val(txt_bill.Tag) = 0 Then
                        GetBillDetails(Val(txt_bill.Tag))
                        SendKeys.Send("{TAB}")
                    End If
                Catch ex As Exception
                    ' Errors in the picker path are shown here as a warning and do not reach the
                    ' outer handler.
                    MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                    st_List.Dispose()
                    st_lister.Dispose()
                End Try
            Else
                ' With zero rows the user is told, and the whole form is reset for a new bill
                ' number.
                MessageBox.Show("Referred bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ClearCtrl()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        Finally
            lsttrans.Dispose()
            afterbilldt.Dispose()
            billopt = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Resets every bill field, tag, flag and cached id to a blank state, disables save, cancel and
    ''' the history link, and returns focus to the bill box with its text selected; any error is
    ''' swallowed.
    ''' </summary>
    Private Sub ClearCtrl()
        Try
            _PARTYID = 0
            _MENUTYPE = 0
            lbl_status.Text = ""
            txt_bill.Tag = 0
            txt_party.Tag = 0
            lnklbl_hist.Tag = 0
            txt_netamt.Tag = 0
            txt_tal.Tag = 0
            txt_netamt.Text = "0.00"
            txt_tal.Text = "0.00"
            txt_rg.Text = "0.00"
            txt_trgp.Text = "0.00"
            txt_paid.Text = "0.00"
            txt_bal.Text = "0.00"
            TxtTDS.Text = "0.00"
            TXT_DCNOTE.Text = "0.00"
            cmb_postjv.SelectedIndex = 0
            CMB_HASTE.SelectedIndex = 0
            ' After the first entry is selected, the displayed text is overwritten with a single
            ' space.
            CMB_HASTE.Text = " "
            ' Leaves only the first grid row, so rows added later start at index 1.
            flxal.Rows.Count = 1
            numedtamt.Text = "0.00"
            txtBrokerage.Text = "0.00"
            ' The brokerage date defaults to today in dd/MM/yyyy format.
            txtBrokDate.Text = Now.Date.ToString("dd/MM/yyyy")
            txt_remak.Text = ""
            chkstst.Checked = False
            CHK_STK_CLEAR.Checked = False
            CHK_2B_CLEAR.Checked = False
            btn_Save.Enabled = False
            lnklbl_hist.Enabled = False
            btn_cancel.Enabled = False
            txt_bill.SelectAll()
            txt_bill.Focus()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills the amounts, dates, remarks, JV choice and paid/cleared flags for one bill id, then
    ''' updates status, balance and the adjustment grid. Each amount goes through Val and is shown
    ''' in the company decimal format.
    ''' </summary>
    Private Sub GetBillDetails(ByVal billid As Integer)
        Dim d_bilDate As Date
        Dim pendingdate As Integer
        Try
            ' cmb_postjv stays disabled while its value is set from the bill, and Finally
            ' re-enables it even when loading fails.
            cmb_postjv.Enabled = False
            For Each cbs_bill As DataRow In BillDetails(billid).Rows
                txt_netamt.Text = Format(Val(cbs_bill("BAMT")), COMPANY_DECIMAL)
                txt_tal.Text = Format(Val(cbs_bill("T_TOT_AL")), COMPANY_DECIMAL)
                txt_rg.Text = Format(Val(cbs_bill("T_RG_AMT")), COMPANY_DECIMAL)
                txt_trgp.Text = Format(Val(cbs_bill("T_RG_PAID")), COMPANY_DECIMAL)
                txt_paid.Text = Format(Val(cbs_bill("T_RECD_AMT")), COMPANY_DECIMAL)
                TXT_OLD_PART.Text = Format(Val(cbs_bill("PY_RECD_AMT")), COMPANY_DECIMAL)
                TXT_DCNOTE.Text = Format(Val(cbs_bill("DCNOTE")), COMPANY_DECIMAL)
                TxtTDS.Text = Format(Val(cbs_bill("tds_amt")), COMPANY_DECIMAL)
                LBL_BDT.Text = "Bill Date: " & Date.Parse(cbs_bill("BillDate")).ToString("dd/MM/yyyy")
                txtBrokerage.Text = cbs_bill("brokamt")
                txtBrokDate.Text = Date.Parse(cbs_bill("brokdate")).ToString("dd/MM/yyyy")
                ' Both the all-zero date text and one fixed date are shown as 00/00/0000; any
                ' other date is displayed as it is.
                If Date.Parse(cbs_bill("RECD_DT")).ToString("dd/MM/yyyy") = "00/00/0000" Then
                    txtmsk_Date.Text = "00/00/0000"
                ElseIf Date.Parse(cbs_bill("RECD_DT")).ToString("dd/MM/yyyy") = "26/05/1979" Then
                    txtmsk_Date.Text = "00/00/0000"
                Else
                    txtmsk_Date.Text = Date.Parse(cbs_bill("RECD_DT")).ToString("dd/MM/yyyy")
                End If
                d_bilDate = Date.Parse(cbs_bill("BillDate"))
                txt_remak.Text = cbs_bill("bremark").ToString
                ' FindStringExact returns -1 when the stored JV text matches no entry, which
                ' leaves the combo unselected. LoadAddLessAdjustmnets later branches on this text,
                ' so it must be set before that call.
                cmb_postjv.SelectedIndex = cmb_postjv.FindStringExact(cbs_bill("JV").ToString.ToUpper)
                If cbs_bill("UPD").ToString = "1" Then
                    STATUS = "PAID"
                    chkstst.Checked = True
                Else
                    ' The pending age is counted in whole days from the bill date to today, so a
                    ' bill dated ten days before today shows PENDING, 10 Days.
                    pendingdate = DateDiff(DateInterval.Day, Date.Parse(d_bilDate), Now.Date)
                    STATUS = "PENDING, " & pendingdate.ToString & " Days"
                    chkstst.Checked = False
                End If
                If cbs_bill("takacleared").ToString = "1" Then
                    CHK_STK_CLEAR.Checked = True
                Else
                    CHK_STK_CLEAR.Checked = False
                End If
                If Val(cbs_bill("g2b_flg")) = 1 Then
                    CHK_2B_CLEAR.Checked = True
                Else
                    CHK_2B_CLEAR.Checked = False
                End If
                ' If the bill supplied no valid receipt date, the box falls back to
                ' GetLastRecPayDate.
                If Not IsDate(txtmsk_Date.Text) Then
                    txtmsk_Date.Text = GetLastRecPayDate()
                End If
                lbl_status.Text = STATUS
                ' Balance runs only after every amount box above has been filled.
                Balance()
                LoadAddLessAdjustmnets()
                ' The editable amount starts at the total already received.
                numedtamt.Value = Val(txt_paid.Text)
                btn_Save.Enabled = True
                btn_cancel.Enabled = True
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillDetails")
        Finally
            cmb_postjv.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the add/less grid for the bill id held in txt_bill.Tag, choosing column names by
    ''' the JV combo. YES reads one set of columns and NO reads another; any other text leaves the
    ''' grid with only its first row.
    ''' </summary>
    Private Sub LoadAddLessAdjustmnets()
        Dim srv_dt As New DataTable
        Dim srv_rwcnt As Integer = 0
        Try
            With flxal
                .Tag = 0
                .Rows.Count = 1
                ' Redraw is switched off while the grid fills and is restored both at the end and
                ' in Finally, so an error does not leave redraw off.
                .Redraw = False
                srv_dt = GetAddLessAdjustments(txt_bill.Tag)
                If srv_dt.Rows.Count > 0 Then
                    Select Case cmb_postjv.Text.ToUpper
                        Case "YES"
                            For Each ser_dr As DataRow In srv_dt.Rows
                                srv_rwcnt = .Rows.Add.Index
                                ' The serial number is the row index padded to three digits, so
                                ' the first added row reads 001.
                                .Item(srv_rwcnt, fcolentry.srno) = Format(srv_rwcnt, "000")
                                .Item(srv_rwcnt, fcolentry.types) = ser_dr("ALDescptn")
                                .Item(srv_rwcnt, fcolentry.alacid) = ser_dr("AcTrnasID")
                                .Item(srv_rwcnt, fcolentry.alacpost) = ser_dr("ALAcPosting")
                                .Item(srv_rwcnt, fcolentry.alBehavior) = ser_dr("ALBehavior")
                                .Item(srv_rwcnt, fcolentry.alcalwithbill) = ser_dr("ALCalWithBillAmt")
                                .Item(srv_rwcnt, fcolentry.alformula) = ser_dr("ALFormula")
                                .Item(srv_rwcnt, fcolentry.alid) = ser_dr("ALCode")
                                .Item(srv_rwcnt, fcolentry.aloutput) = ser_dr("ALOutPut")
                                .Item(srv_rwcnt, fcolentry.alsourcevalue) = ser_dr("ALSourceVal")
                                ' Uses the debit amount when it is non-zero and otherwise the
                                ' credit amount; for example, Dr 0 and Cr 150 gives 150.
                                .Item(srv_rwcnt, fcolentry.amt) = IIf(Val(ser_dr("DrAmount")) = 0, ser_dr("CrAmount"), ser_dr("DrAmount"))
                                .Item(srv_rwcnt, fcolentry.bbal) = ser_dr("TotalQty")
                                .Item(srv_rwcnt, fcolentry.onamt) = ser_dr("ALOnAmount")
                                .Item(srv_rwcnt, fcolentry.rate) = ser_dr("ALRate")
                                .Item(srv_rwcnt, fcolentry.remarks) = ser_dr("Remarks")
                                ' Each row overwrites the grid Tag, so after the loop it holds the
                                ' JV_ID of the last row; the NO branch sets it to 0 instead.
                                .Tag = ser_dr("JV_ID")
                            Next
                        Case "NO"
                            For Each ser_dr As DataRow In srv_dt.Rows
                                srv_rwcnt = .Rows.Add.Index
                                .Item(srv_rwcnt, fcolentry.srno) = Format(srv_rwcnt, "000")
                                .Item(srv_rwcnt, fcolentry.types) = ser_dr("Description")
                                .Item(srv_rwcnt, fcolentry.alacid) = ser_dr("ACTransID")
                                .Item(srv_rwcnt, fcolentry.alacpost) = ser_dr("PostInAccount")
                                .Item(srv_rwcnt, fcolentry.alBehavior) = ser_dr("Behavior")
                                .Item(srv_rwcnt, fcolentry.alcalwithbill) = ser_dr("CalWithBill")
                                .Item(srv_rwcnt, fcolentry.alformula) = ser_dr("Expression")
                                .Item(srv_rwcnt, fcolentry.alid) = ser_dr("ALTransID")
                                .Item(srv_rwcnt, fcolentry.aloutput) = ser_dr("ALOutPut")
                                .Item(srv_rwcnt, fcolentry.alsourcevalue) = ser_dr("SourceValue")
                                .Item(srv_rwcnt, fcolentry.amt) = ser_dr("Amount")
                                .Item(srv_rwcnt, fcolentry.bbal) = ser_dr("OutPutAmount")
                                .Item(srv_rwcnt, fcolentry.onamt) = ser_dr("OnAmount")
                                .Item(srv_rwcnt, fcolentry.rate) = ser_dr("RateAmount")
                                .Item(srv_rwcnt, fcolentry.remarks) = ser_dr("Remark")
                                .Tag = 0
                            Next
                    End Select
                End If
                .Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessAdjustmnets")
        Finally
            flxal.Redraw = True
            ' srv_dt is disposed whether or not loading succeeded.
            srv_dt.Dispose()
        End Try
    End Sub
End Class
