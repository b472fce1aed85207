' Saves an edited sales bill's header through a stored procedure, prints a saved bill, and handles
' Enter navigation in the entry grid. UpdateBillMaster can first fold the extra add/less table
' total into the NET_AMOUNT and ACTUAL_NET_AMOUNT fields. It then sends header values from the
' form's text boxes and the flx_Misc and flx_Misc_Defalt grids inside one transaction, and
' afterwards writes the add/less breakdown with a separate query. PrintCall, reached from the
' print button, either fills a preview form using GetChallanNos and NET_AMOUNT, or prints copies
' in a format read from the settings table. NET_AMOUNT is shared state: the update adjusts it and
' the print path reads it.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.License
Imports GARRETRA.Core
Imports GARRETRA.Listers
Imports GARRETRA.Masters
Imports GARRETRA.messaging.Core
Imports GARRETRA.Options
Imports GARRETRA.Printing
Imports GARRETRA.Users
Imports GARRETRA.Validator
Imports GARRETRA.Validator.interface
Imports RaldaDor.Services
Imports EPTEngine
Imports GARRETRA.Common.frmBase
Imports GARRETRA.Listers.Product
Imports System.Collections.Concurrent
Imports Expression
Imports accountlister
Imports printdilog
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Net bill amount sent as both pNetAmount and pact_recamt; UpdateBillMaster adjusts it in
    ''' place, and PrintCall prints it less the advance amount.
    ''' </summary>
    Private NET_AMOUNT#
    Private ACTUAL_NET_AMOUNT#
    ''' <summary>
    ''' Sent unchanged as pEXCNG_AMT; nothing in this code assigns it.
    ''' </summary>
    Private EXCNG_AMT#


    ''' <summary>
    ''' Returns True only when the stored procedure ran and the transaction committed; errors go to
    ''' Exceptions and give False instead of propagating. A BillMasterTransID of 0 skips the
    ''' follow-up breakdown update.
    ''' </summary>
    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean

        Dim _RetVal As Boolean = False
        Dim cmd As MySqlCommand = Nothing
        Dim tran As MySqlTransaction = Nothing
        Dim PACKING As Double = 0.0
        Dim PATTI As Double = 0.0
        Dim CHATTAI As Double = 0.0
        Dim BARDAN As Double = 0.0
        Dim BETHAN As Double = 0.0
        Dim PLASTIC As Double = 0.0
        Dim HAMALI As Double = 0.0
        Dim MUKADAMI As Double = 0.0
        Dim POSTAGE As Double = 0.0
        Dim FREIGHT As Double = 0.0
        Dim OTHERS As Double = 0.0
        Dim TOTAL As Double = 0.0
        ' Set only when the add/less table comes back Nothing. When the CO_SALE_EXTRA_AL option is
        ' off it stays False, so the later breakdown update still runs, writing zeros and the grid
        ' freight text.
        Dim ZeroTotal As Boolean = False

        Try


            Cursor = Cursors.WaitCursor
            _ComnFunc.ExecuteQry("flush query cache", conn)
            ' Cleared so text from a previous call is not kept if an error occurs before the grid
            ' value is read.
            _FRIEGHT = ""
            If Val(APP_OPTIONS.CO_SALE_EXTRA_AL) = 1 Then
                Dim TBL As New DataTable
                TBL = ShowExtraAddLess(BillMasterTransID)
                Try
                    If Not IsNothing(TBL) Then
                        ' Subtracts the add/less amount shown in TXT_EX_AL and then adds TOTAL
                        ' from the table, so the amount is replaced rather than counted twice. For
                        ' example, 1000 with TXT_EX_AL 50 and TOTAL 80 becomes 1000 - 50 + 80 =
                        ' 1030. Only the first row of the table is read.
                        NET_AMOUNT -= Val(TXT_EX_AL.Text)
                        ACTUAL_NET_AMOUNT -= Val(TXT_EX_AL.Text)
                        PACKING = Val(TBL.Rows(0)("PACKING"))
                        PATTI = Val(TBL.Rows(0)("PATTI"))
                        CHATTAI = Val(TBL.Rows(0)("CHATTAI"))
                        BARDAN = Val(TBL.Rows(0)("BARDAN"))
                        BETHAN = Val(TBL.Rows(0)("BETHAN"))
                        PLASTIC = Val(TBL.Rows(0)("PLASTIC"))
                        HAMALI = Val(TBL.Rows(0)("HAMALI"))
                        MUKADAMI = Val(TBL.Rows(0)("MUKADAMI"))
                        POSTAGE = Val(TBL.Rows(0)("POSTAGE"))
                        FREIGHT = Val(TBL.Rows(0)("FREIGHT"))
                        OTHERS = Val(TBL.Rows(0)("OTHERS"))
                        TOTAL = Val(TBL.Rows(0)("TOTAL"))
                        NET_AMOUNT += TOTAL
                        ACTUAL_NET_AMOUNT += TOTAL
                    Else
                        ZeroTotal = True
                    End If
                Catch ex As Exception
                Finally
                    ' Disposed whether the row was read or the inner Catch absorbed an error.
                    If Not IsNothing(TBL) Then TBL.Dispose()
                End Try
            End If

            cmd = conn.CreateCommand()
            ' The transaction starts before the parameters are built, so a failure while building
            ' any of them, such as DateTime.Parse, reaches the outer Catch and is rolled back.
            tran = conn.BeginTransaction()
            ' Reuses the connection's timeout value, in seconds, as the command timeout.
            cmd.CommandTimeout = conn.ConnectionTimeout
            With cmd
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Update_Bill_Master"
                .Transaction = tran

                ' Keeps at most the first 10 characters of the grid cell; this value also feeds
                ' the breakdown update after the transaction.
                _FRIEGHT = Mid$(flx_Misc.Item(1, 3), 1, 10)
                With cmd
                    ' The broker code is held in the UserData of row 0; Val turns a missing or
                    ' non-numeric value into 0.
                    _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                    .Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                    .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                    .Parameters.AddWithValue("pAcTrnasID", txt_Account.Tag)
                    .Parameters.AddWithValue("pBill", txt_Bill.Text.ToUpper)
                    .Parameters.AddWithValue("pChalln", txt_Challan.Text.ToUpper)
                    ' The bill date is parsed with the current culture and sent as yyyy/MM/dd;
                    ' text that cannot be parsed throws and aborts the update.
                    .Parameters.AddWithValue("pBillDate", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                    .Parameters.AddWithValue("pTranportrCode", GetTransporterCode(flx_Misc.GetDataDisplay(0, 7)))
                    .Parameters.AddWithValue("pHasteCode", GetHateCode(flx_Misc_Defalt.GetDataDisplay(1, 1)))
                    ' Mid$(text, 1, n) caps each grid text at n characters before it is sent.
                    .Parameters.AddWithValue("pLRNumber", Mid$(flx_Misc.Item(0, 1), 1, 20))
                    ' The LR date falls back to the bill date when the grid cell does not hold a
                    ' date.
                    If Not IsDate(flx_Misc.GetDataDisplay(0, 3)) Then
                        .Parameters.AddWithValue("pLRDate", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    Else
                        .Parameters.AddWithValue("pLRDate", Format(DateTime.Parse(flx_Misc.Item(0, 3)), "yyyy/MM/dd"))
                    End If
                    .Parameters.AddWithValue("pCaseNo", Mid$(flx_Misc.Item(0, 5), 1, 20))
                    .Parameters.AddWithValue("pNoOfCases", Mid$(flx_Misc.Item(1, 5), 1, 15))
                    .Parameters.AddWithValue("pWeight", Mid$(flx_Misc.Item(1, 1), 1, 10))
                    .Parameters.AddWithValue("pFreight", _FRIEGHT)
                    .Parameters.AddWithValue("pDhara", Mid$(flx_Misc_Defalt.Item(2, 1), 1, 10))
                    .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt.Item(3, 1))
                    .Parameters.AddWithValue("pRemarks", Mid$(flx_Misc_Defalt.Item(5, 1), 1, 100).Trim())
                    .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                    .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                    .Parameters.AddWithValue("pOrderNo", txtPurPrder.Text.Trim().ToUpper())
                    ' Both pOrderDate and pUpdatedOn use today's date, not the bill date.
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))

                    .Parameters.AddWithValue("pUpdatedUser", _UserID)
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(txt_Account.Tag), conn))
                    .Parameters.AddWithValue("pEPTID", _EPTemplateID)
                    .Parameters.AddWithValue("pGAmt", GetGrossAmt())
                    .Parameters.AddWithValue("pDelivery", Val(flx_Misc_Defalt.Rows(4).UserData))

                    .Parameters.AddWithValue("pDestination", Mid(IIf(IsNothing(flx_Misc.GetDataDisplay(1, 7)), "", flx_Misc.GetDataDisplay(1, 7)), 1, 50).Trim().ToUpper())
                    ' The due date is the bill date plus the pay days in row 3 of flx_Misc_Defalt.
                    ' For example, 30 gives a date thirty days later; a blank cell gives 0, so the
                    ' due date equals the bill date.
                    .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt.Item(3, 1)), DateTime.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                    ' Computed by GetNumeralBillNo with an empty argument.
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo(""))
                    If (CASH_SALE = True) Then
                        .Parameters.AddWithValue("pchecker", "CASH")
                    Else
                        .Parameters.AddWithValue("pchecker", "")
                    End If
                    .Parameters.AddWithValue("pchdt", Format(DateTime.Parse(txtmsk_chDate.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", _GODWN)
                    ' Sends the same txtPurPrder text as pOrderNo, upper-cased but not trimmed.
                    .Parameters.AddWithValue("plotno", txtPurPrder.Text.ToUpper)
                    .Parameters.AddWithValue("pterms", cmb_terms.Text.Trim.ToUpper)
                    .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                    .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                    .Parameters.AddWithValue("pEXCNG_AMT", EXCNG_AMT)
                    .Parameters.AddWithValue("pEXCNG_RATE", Val(txt_encng.Text))
                    ' IIf evaluates both branches; a hidden combo sends an empty string.
                    .Parameters.AddWithValue("pTAX_TYPE", IIf((cmb_taxtype.Visible = True), cmb_taxtype.Text, ""))
                    .Parameters.AddWithValue("pINV_TYPE", IIf((cmb_invtype.Visible = True), cmb_invtype.Text, ""))
                    ' Receives the same NET_AMOUNT value as pNetAmount.
                    .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                    .ExecuteNonQuery()
                End With
                _RetVal = True
            End With
            tran.Commit()

        Catch ex As Exception
            _RetVal = False
            ' Rolls back only when a transaction was actually begun.
            If tran IsNot Nothing Then tran.Rollback()
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            cmd.Dispose()
            Cursor = Cursors.Default
        End Try

        ' When the grid freight is blank, it falls back to FREIGHT from the add/less table, which
        ' VB converts from Double to text, for example 0 becomes "0".
        If _FRIEGHT.Trim.Length = 0 Then _FRIEGHT = FREIGHT
        ' Runs only when the update succeeded, an add/less table was read and for an existing bill.
        ' It runs after and outside the procedure's transaction, and the freight text is escaped
        ' before it is placed in the SQL.
        If (ZeroTotal = False) AndAlso _RetVal Then
            If BillMasterTransID <> 0 Then
                Dim str1 As String = ""
                ' The numeric values are concatenated directly into the statement text, while
                ' _FRIEGHT is quoted. The trailing commit is sent as part of the same text.
                str1 = "update billmaster set PACKING=" & PACKING & ",PATTI=" & PATTI & ",CHATTAI=" & CHATTAI & ",BARDAN=" & BARDAN & ",BETHAN=" & BETHAN & ",PLASTIC=" & PLASTIC & ",HAMALI=" & HAMALI & ",MUKADAMI=" & MUKADAMI & ",POSTAGE=" & POSTAGE & ",OTHERS=" & OTHERS & ",FREIGHT='" & MySqlHelper.EscapeString(_FRIEGHT) & "',EX_AL_TOTAL=" & TOTAL & " where (TrnasID=" & BillMasterTransID & "); commit;"
                Services.ExecuteQuery(str1, True, conn)
            End If
        End If
        Return _RetVal

    End Function

    ''' <summary>
    ''' In the desc1 column, Enter or Space (codes 13 and 32) becomes an Enter through SendKeys. If
    ''' a DISPER column exists, the same applies only in that column and other keys pass through.
    ''' Otherwise Enter asks MoveToNextCol where to go: -2 goes to desc1 on the next row, -1 appends
    ''' a row, and any other value is the target column.
    ''' </summary>
    Private Sub flx_Entry_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles flx_Entry.KeyPress
        With flx_Entry
            If .Col = .Cols("desc1").Index Then
                If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 32 Then SendKeys.Send("{ENTER}")
            Else
                If SearchColumns("DISPER") Then
                    If (.Col = .Cols("DISPER").Index) Then
                        If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 32 Then SendKeys.Send("{ENTER}")
                    End If
                Else
                    If Asc(e.KeyChar) = 13 Then
                        Dim Col As Integer = MoveToNextCol(flx_Entry.Row, flx_Entry.Col)
                        Select Case Col
                            Case -2 : .Row = flx_Entry.Row + 1 : .Col = .Cols("desc1").Index
                            Case -1 : InsertNewRowAtLast(flx_Entry)
                            Case Else : .Col = Col
                        End Select
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Has no Handles clause here; it reloads only the item list through RefreshAllData.
    ''' </summary>
    Private Sub RefreshItemQualityListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RefreshAllData(EumRefresh.ItemList)
    End Sub

    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Print.Click
        ' Prints the bill whose id is held in txt_Bill.Tag.
        PrintCall(txt_Bill.Tag, False)
    End Sub


    Private Sub PrintCall(ByVal pbillid As Integer, ByVal saving As Boolean)
        Dim ZTbl As New DataTable
        Dim zNotValidFormat As Boolean = False
        Dim zNoOfCopies As Integer = 0
        Dim zFormat As String = ""
        Dim zLayout As String = ""
        Try
            ' An id of 0 means there is no saved bill, so nothing is printed. PRINTMODE values
            ' other than WINDOWS and DOS print nothing but still refocus.
            If pbillid = 0 Then Exit Sub
            Select Case PRINTMODE
                Case "WINDOWS"
                    Cursor = Cursors.WaitCursor
                    ' The party's own invoice layout is passed to the dialog as its starting
                    ' layout.
                    zLayout = _ComnFunc.GetPartyInvoiceLayout(txt_Account.Tag, conn)
                    Using _Dialog As New printddialogfrm(0, zLayout)
                        _Dialog.ShowMeNow(Me.MdiParent, _mnuType, _CompanyID, _AcYear, Nothing)
                        If Not _Dialog.Cancelled Then
                            Dim ReportMain As New frmPreview(Services.GetDBPrefix)
                            If APP_OPTIONS.CO_PRNT_SHW_BAR_COD = "1" Then
                                ' Joins the bill id, voucher number, bill text, menu type and
                                ' company id with hyphens, for example 15-V7-B12-3-1.
                                ReportMain.BarCodeValue = pbillid.ToString & "-" & txt_VucherNo.Text & "-" & txt_Bill.Text & "-" & _mnuType.ToString & "-" & _CompanyID.ToString
                            Else
                                ReportMain.BarCodeValue = ""
                            End If
                            ReportMain.CompanyID = _CompanyID
                            ReportMain.PrintPreview = _Dialog.PrintPreview
                            ReportMain.TransactionID = pbillid
                            ' The printed net is the bill net less GetAdvanceAmount.
                            ReportMain.NetAmount = NET_AMOUNT - GetAdvanceAmount()
                            ReportMain.ReportLayout = _Dialog.ReportLayOut
                            ReportMain.Copies = _Dialog.Copies
                            ' The caption depends on whether the party's state TIN is non-blank.
                            If Services.GetStateTIN(Val(txt_Account.Tag), conn).Trim.Length > 0 Then
                                ReportMain.InvoiceCaption = "TAX INVOICE"
                            Else
                                ReportMain.InvoiceCaption = "RETAIL INVOICE"
                            End If
                            ReportMain.PrinterName = _Dialog.PrinterName
                            ReportMain.ChallanNumbers = GetChallanNos(pbillid)
                            If ReportMain.Print(Me.MdiParent, 0, PRINTOPTION.LivePrint, conn, Nothing, "", 0, 0, 0, False, "btrans", False) Then

                            End If
                        End If
                        Cursor = Cursors.Default
                    End Using
                Case "DOS"
                    ' Reads settings rows for this menu name in upper case, for the current
                    ' company or for company 0.
                    Using Adp As New MySqlDataAdapter(" select * from settings where menu_descr = @menu_descr  and companyId  in ( @companyId, 0 ) ", conn)
                        Adp.SelectCommand.Parameters.AddWithValue("@menu_descr", _mnuName.ToString.ToUpper)
                        Adp.SelectCommand.Parameters.AddWithValue("@companyId", _CompanyID)
                        Adp.Fill(ZTbl)
                    End Using
                    If ZTbl.Rows.Count > 0 Then
                        Using Prnt As New PrintDialog.dialogfrm
                            Prnt.ShowPrintDialog(Me.MdiParent, _mnuType, _CompanyID, ZTbl)
                            zNoOfCopies = Prnt.GetCopies
                            zFormat = Prnt.GetFormat
                            If zNoOfCopies > 0 Then
                                If zFormat <> "" Then
                                    For i As Integer = 1 To zNoOfCopies
                                        Using rptPrint As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                                            rptPrint.nTransid = pbillid
                                            ' Expects a format like name(file): the text after
                                            ' "(", without its last character, goes first and the
                                            ' text before it goes second. For example,
                                            ' INVOICE(inv01) gives inv01 and INVOICE. A format
                                            ' without "(" prints nothing.
                                            If zFormat.ToString.Split("(").Length > 1 Then
                                                rptPrint.ShowMe(zFormat.ToString.Split("(")(1).Substring(0, zFormat.ToString.Split("(")(1).Length - 1), zFormat.ToString.Split("(")(0), "", 0, 1, True)
                                            End If
                                        End Using
                                    Next
                                Else
                                    ' A blank format is reported as invalid; zero copies ends
                                    ' silently.
                                    zNotValidFormat = True
                                End If
                            End If
                        End Using
                    Else
                        zNotValidFormat = True
                    End If
                    If zNotValidFormat Then
                        MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
            ' In edit mode, focus returns to the voucher number with its text selected.
            If EditMode Then
                txt_VucherNo.SelectAll()
                txt_VucherNo.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            ZTbl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the bill numbers of the billmaster rows referenced by pur_bill_id on this bill's
    ''' btrans rows, one per distinct pur_bill_id, joined with commas. Sorting by the bill padded
    ''' with zeros to 10 places puts 9 before 10. A missing bill becomes a single space, and no rows
    ''' give an empty string.
    ''' </summary>
    Private Function GetChallanNos(ByVal billid As Integer) As String
        GetChallanNos = ""
        Dim qrychk As String = ""
        Dim Temptbl As New DataTable
        Dim Row As DataRow
        Try
            qrychk = "select ifnull(billmaster.bill,space(1)) as cno from btrans left join billmaster on (billmaster.trnasid=btrans.pur_bill_id) where (btrans.billtransid =" & billid & ") group by btrans.pur_bill_id order by lpad(ifnull(billmaster.bill,space(1)),10,'0');"
            Temptbl = _ComnFunc.GetData(qrychk, conn, False)
            For Each Row In Temptbl.Rows
                GetChallanNos &= Row.Item("cno") & ","
            Next
            ' Drops the trailing comma, so "5,12," becomes "5,12".
            If GetChallanNos.Contains(",") Then GetChallanNos = Mid(GetChallanNos, 1, GetChallanNos.Length - 1)
        Catch ex As Exception
            Exceptions(ex.Message, "GetChallanNos")
        Finally
            Temptbl.Dispose()
        End Try
    End Function
End Class
