' Lets the user pick the book and party accounts on the receipt form from the keyboard, and shows
' details for the bill selected in the bills grid. A letter, space or Enter in either account box
' opens an account lister seeded with that text. The chosen name goes in Text and the account id
' in Tag, where 0 means none, and focus tabs on. The book's id is passed to the party lister and
' the party's id to the book lister for letters. Once a book is set, its balance is shown and the
' optional controls follow its transaction type. Moving the bills grid to a new row queries that
' bill, fills the detail fields, recomputes interest and days against the clearing date and loads
' earlier payments; row 0 or a failure clears the detail fields.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common
Imports GARRETRA.Listers
Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Book and party events"

    Private Sub TXT_BOOK_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_BOOK.KeyPress
        Dim _TR_TYPE As String = Nothing
        ' Key codes are compared after uppercasing, so lowercase letters also fall in 65 to 90.
        ' Code 46 clears both the text and the id, and the balance step below then does nothing
        ' because Tag is 0.
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 ' del
                TXT_BOOK.Text = ""
                TXT_BOOK.Tag = 0
            Case 65 To 90
                ' Handled stops the letter from being typed into the box; the letter only seeds
                ' the lister, which is filtered to all account types and given the party's id.
                e.Handled = True
                Dim D1 As New acLister(_CONN)
                Dim r1 As DataTable
                r1 = D1.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.ALL, Val(TXT_PARTY.Tag), _COMPANYID, False, 0, "")
                If Not IsNothing(r1) Then
                    TXT_BOOK.Text = r1.Rows(0)!PARTY
                    TXT_BOOK.Tag = r1.Rows(0)!P_ID
                    ' _TR_TYPE is set only when the lister returns a row. A keypress that doesn't
                    ' open it leaves the type Nothing, so the optional controls keep their state.
                    _TR_TYPE = r1.Rows(0)!P_TR_TYPE
                End If
                ' The lister is disposed on every path, whether or not a row came back.
                D1.Dispose()
                If Val(TXT_BOOK.Tag) > 0 Then SendKeys.Send("{TAB}")
            ' Space reopens the lister seeded with the current text, passing 0 for both type and
            ' id, so the party does not narrow the search here.
            Case 32
                e.Handled = True
                Dim D1 As New acLister(_CONN)
                Dim r1 As DataTable
                r1 = D1.xShow(Me.MdiParent, TXT_BOOK.Text, 0, 0, _COMPANYID, False, 0, "")
                If Not IsNothing(r1) Then
                    TXT_BOOK.Text = r1.Rows(0)!PARTY
                    TXT_BOOK.Tag = r1.Rows(0)!P_ID
                    _TR_TYPE = r1.Rows(0)!P_TR_TYPE
                End If
                D1.Dispose()
                If Val(TXT_BOOK.Tag) > 0 Then SendKeys.Send("{TAB}")
            ' Enter opens the lister only while no account is chosen; with one already set it just
            ' tabs on.
            Case 13
                If Val(TXT_BOOK.Tag) = 0 Then
                    e.Handled = True
                    Dim D1 As New acLister(_CONN)
                    Dim r1 As DataTable
                    r1 = D1.xShow(Me.MdiParent, TXT_BOOK.Text, 0, 0, _COMPANYID, False, 0, "")
                    If Not IsNothing(r1) Then
                        TXT_BOOK.Text = r1.Rows(0)!PARTY
                        TXT_BOOK.Tag = r1.Rows(0)!P_ID
                        _TR_TYPE = r1.Rows(0)!P_TR_TYPE
                    End If
                    D1.Dispose()
                End If
                If Val(TXT_BOOK.Tag) > 0 Then SendKeys.Send("{TAB}")
        End Select
        ' This runs after every key press, not only the ones handled above, so any key in a filled
        ' book box re-queries the balance. CASH disables the optional controls, and any other
        ' returned type enables them.
        If Val(TXT_BOOK.Tag) > 0 Then
            TXT_BOOK_BAL.Text = GetAccountBalance(Val(TXT_BOOK.Tag))
            If _TR_TYPE = "CASH" Then
                EnableOptionalCtrls(False, "CASH")
            ElseIf _TR_TYPE IsNot Nothing Then
                EnableOptionalCtrls(True, "")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Mirrors the book handler, but it passes the book's id in all three lister calls and does not
    ''' read a transaction type.
    ''' </summary>
    Private Sub TXT_PARTY_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_PARTY.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 ' del
                TXT_PARTY.Text = ""
                TXT_PARTY.Tag = 0
            Case 65 To 90
                e.Handled = True
                Dim D1 As New acLister(_CONN)
                Dim r1 As DataTable
                r1 = D1.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.ALL, Val(TXT_BOOK.Tag), _COMPANYID, False, 0, "")
                If Not IsNothing(r1) Then
                    TXT_PARTY.Text = r1.Rows(0)!PARTY
                    TXT_PARTY.Tag = r1.Rows(0)!P_ID
                End If
                D1.Dispose()
                If Val(TXT_PARTY.Tag) > 0 Then SendKeys.Send("{TAB}")
            Case 32
                e.Handled = True
                Dim D1 As New acLister(_CONN)
                Dim r1 As DataTable
                r1 = D1.xShow(Me.MdiParent, TXT_PARTY.Text, 0, Val(TXT_BOOK.Tag), _COMPANYID, False, 0, "")
                If Not IsNothing(r1) Then
                    TXT_PARTY.Text = r1.Rows(0)!PARTY
                    TXT_PARTY.Tag = r1.Rows(0)!P_ID
                End If
                D1.Dispose()
                If Val(TXT_PARTY.Tag) > 0 Then SendKeys.Send("{TAB}")
            Case 13
                If Val(TXT_PARTY.Tag) = 0 Then
                    e.Handled = True
                    Dim D1 As New acLister(_CONN)
                    Dim r1 As DataTable
                    r1 = D1.xShow(Me.MdiParent, TXT_PARTY.Text, 0, Val(TXT_BOOK.Tag), _COMPANYID, False, 0, "")
                    If Not IsNothing(r1) Then
                        TXT_PARTY.Text = r1.Rows(0)!PARTY
                        TXT_PARTY.Tag = r1.Rows(0)!P_ID
                    End If
                    D1.Dispose()
                End If
                If Val(TXT_PARTY.Tag) > 0 Then SendKeys.Send("{TAB}")

        End Select
        ' Like the book balance, this runs after any key press while a party is set, calling
        ' LoadAlias and then SetAlearts(0).
        If Val(TXT_PARTY.Tag) > 0 Then
            LoadAlias()
            SetAlearts(0)
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Enter in any of the three date boxes moves focus on; other keys pass through unchanged.
    ''' </summary>
    Private Sub VH_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_VH_DATE.KeyPress, TXT_CLG_DATE.KeyPress, TXT_CHQ_DT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

#Region "Bill Details"

    ''' <summary>
    ''' Returns True when the bill was found and shown, or when the type is not BILL. It returns
    ''' False when the query gives no row or throws.
    ''' </summary>
    Private Function GetVoucherData(ByVal pType As String, ByVal typeid As Integer, ByVal pbillid As Integer, ByVal pRow As Integer) As Boolean
        GetVoucherData = False
        Dim _sql_commd As String = ""
        Dim Dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            Select Case pType.ToUpper
                Case "BILL"
                    ' Only BILL rows are queried. Any other type clears the detail fields and
                    ' returns True.
                    _sql_commd = "SELECT billmaster.`Bill` as BNO,billmaster.`netamount` as AMOUNT,(billmaster.`RecPayAmount`+billmaster.PY_RECD_AMT) AS PAID,IFNULL(bill_add_less_trans.`Amount`,0) AS TDS,billmaster.`TOT_AL` AS TOTAL,billmaster.`tot_pcs` AS PCS,billmaster.`tot_qty` AS QTY,DATEDIFF(NOW(),billmaster.`BillDate`) AS DAYS,CAST(billmaster.`Upd` AS SIGNED) AS UPD,ifnull(DEV.acname,space(1)) as DEVLTO,ifnull(BROK.acname,space(1)) as BROKER,billmaster.Remarks as REMK,billmaster.Dhara as DHRA,billmaster.BillDate AS BDT, billmaster.PayDays as SDAYS,ifnull(accountmaster.int_perc,0) as INTPER, billmaster.packrate AS PCKRATE,((billmaster.NetAmount+billmaster.TOT_AL)-billmaster.RecPayAmount-billmaster.RG_PAID) AS BAL FROM billmaster LEFT JOIN bill_add_less_trans ON (`billmaster`.TrnasID=bill_add_less_trans.BillTransID and bill_add_less_trans.Behavior='TDS') LEFT JOIN accountmaster DEV ON (DEV.TrnasID=billmaster.Delivery) LEFT JOIN accountmaster BROK ON (BROK.TrnasID=billmaster.BrokerCode) LEFT JOIN accountmaster ON (accountmaster.TrnasID=billmaster.AcTrnasID) WHERE (`billmaster`.TrnasID =" & pbillid & ");"
                    ' The left joins keep the bill even without a TDS entry, delivery, broker or
                    ' account row; ifnull then gives 0 or a single space. PAID adds RecPayAmount
                    ' and PY_RECD_AMT, and DAYS counts from the bill date to the server's current
                    ' time.
                    Dt = _Services.ExecuteQuery(_sql_commd, _CONN).Tables(0)
                Case Else
                    ClearVoucherData()
                    GetVoucherData = True
                    Exit Function
            End Select

            If Dt.Rows.Count > 0 Then
                ' CalculateInterest and CalculateDays parse this text back with Date.Parse, so the
                ' written format must parse under the current culture.
                TXT_BL_DATE.Text = Date.Parse(Dt.Rows(0)!BDT).ToString("dd/MM/yyy")
                TXT_BL_BETAMT.Text = Val(Dt.Rows(0)!AMOUNT).ToString("0.00")
                TXT_BL_PCS.Text = Val(Dt.Rows(0)!PCS).ToString("0")
                TXT_BL_QTY.Text = Val(Dt.Rows(0)!QTY).ToString("0.00")
                TXT_BL_DAYS.Text = Val(Dt.Rows(0)!DAYS).ToString("0")
                TXT_BL_AL.Text = Val(Dt.Rows(0)!TOTAL).ToString("0.00")
                TXT_BL_TDS.Text = Val(Dt.Rows(0)!TDS).ToString("0.00")
                TXT_BL_RECD.Text = Val(Dt.Rows(0)!PAID).ToString("0.00")

                TXT_BL_DHARA.Text = Val(Dt.Rows(0)!DHRA).ToString("0.00")

                TXT_BL_SDAYS.Text = Val(Dt.Rows(0)!SDAYS).ToString("0")
                TXT_BL_PACKING.Text = Val(Dt.Rows(0)!PCKRATE).ToString("0.00")
                TXT_BL_INTRATE.Text = Val(Dt.Rows(0)!INTPER).ToString("0.000")
                TXT_BL_REMKS.Text = Dt.Rows(0)!REMK
                TXT_BL_AGENT.Text = Dt.Rows(0)!BROKER
                TXT_BL_DELVTO.Text = Dt.Rows(0)!DEVLTO
                ' Labels use the grid's display text for the bill column of pRow, not the queried
                ' bill number.
                LBL_DETIL_BILL.Text = "Details of bill [" & FLX_BILLS.GetDataDisplay(pRow, _fcBills.bill) & "] "
                LBL_ADJ_BIL.Text = "Adjustments and payment of bill [" & FLX_BILLS.GetDataDisplay(pRow, _fcBills.bill) & "] Esc locates to bill selections or sets bill adjustments "
                LBL_PRE_PAY_BILS.Text = "Previous payment of bill [" & FLX_BILLS.GetDataDisplay(pRow, _fcBills.bill) & "] "
                ' Must come after the fields are filled, because it reads the bill date, SDAYS and
                ' interest rate from these text boxes.
                CalculateInterest()

                GetVoucherData = True
            Else
                ' The earlier field values stay as they were and the function returns False.
                DevExpress.XtraEditors.XtraMessageBox.Show("Voucher data doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            GetVoucherData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetVoucherData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally also runs on the Exit Function in the non-BILL branch, so the cursor is
            ' always restored.
            Dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' The dates are parsed outside the Try, so a bad date throws to the caller, which is
    ''' CalculateInterest's handler. For example, a bill date of 1 March and a clearing date of 31
    ''' March write 30 to both the text box and the current grid row's days cell.
    ''' </summary>
    Private Sub CalculateDays()
        Dim date1 As Date = Date.Parse(TXT_BL_DATE.Text)
        Dim date2 As Date = Date.Parse(TXT_CLG_DATE.Text)

        Dim cur_row As Integer = FLX_BILLS.Row
        Try
            TXT_BL_DAYS.Text = DateDiff(DateInterval.Day, date1, date2)
            FLX_BILLS(cur_row, _fcBills.days) = DateDiff(DateInterval.Day, date1, date2)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CalculateDays]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Truncates the payment grid to its header row and resets each field to the zero form of the
    ''' format GetVoucherData uses. This also undoes the bill number in the three labels.
    ''' </summary>
    Private Sub ClearVoucherData()
        Try
            FLX_PAY.Rows.Count = 1
            TXT_BL_DATE.Text = ""
            TXT_BL_BETAMT.Text = "0.00"
            TXT_BL_PCS.Text = "0"
            TXT_BL_QTY.Text = "0.00"
            TXT_BL_DAYS.Text = "0"
            TXT_BL_AL.Text = "0.00"
            TXT_BL_TDS.Text = "0.00"
            TXT_BL_RECD.Text = "0.00"

            TXT_BL_DHARA.Text = "0.00"

            TXT_BL_SDAYS.Text = "0"
            TXT_BL_PACKING.Text = "0.00"
            TXT_BL_INTRATE.Text = "0.000"
            TXT_BL_INAMT.Text = "0.00"
            TXT_BL_INDAYS.Text = "0"
            TXT_BL_INPDAY.Text = "0.00"

            TXT_BL_REMKS.Text = ""
            TXT_BL_AGENT.Text = ""
            TXT_BL_DELVTO.Text = ""
            TXT_BL_MONTHS.Text = ""
            LBL_DETIL_BILL.Text = "Details of bill "
            LBL_ADJ_BIL.Text = "Adjustments and payment of bill | Esc locates to bill selections or sets bill adjustments "
            LBL_PRE_PAY_BILS.Text = "Previous payment of bill "
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearVoucherData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Example: grid amount 10000, rate 1.5, SDAYS 30, and 95 days from the bill date to the
    ''' clearing date. That gives 65 chargeable days, 5.00 per day, "02 Months, 05 Days", and
    ''' interest Round(5 × 65) = 325.00. Math.Round rounds halves to even.
    ''' </summary>
    Private Sub CalculateInterest()
        Dim TMPAMT As Double = 0
        Try
            ' Row 0 is the header, and a value below 1 means no bill row is selected.
            If FLX_BILLS.Row < 1 Then
                ClearVoucherData()
                Exit Sub
            End If

            ' With no bill date loaded, nothing is recomputed and the fields keep their values.
            If TXT_BL_DATE.Text.Trim.Length > 0 Then
                ' Interest is based on the grid row's amount column, not on the bill's net amount
                ' shown in TXT_BL_BETAMT.
                TMPAMT = Val(FLX_BILLS.GetDataDisplay(FLX_BILLS.Row, _fcBills.amt))
                ' A zero or negative amount clears every detail field and the payment grid.
                If TMPAMT > 0 Then
                    ' Chargeable days are the days from the bill date to the clearing date, less
                    ' the bill's SDAYS. The result is zero when clearing falls within
                    ' SDAYS.
                    TXT_BL_INDAYS.Text = Math.Max(0, DateDiff(DateInterval.Day, Date.Parse(TXT_BL_DATE.Text), Date.Parse(TXT_CLG_DATE.Text)) - Val(TXT_BL_SDAYS.Text)).ToString("0")
                    ' With a zero rate, the per-day, months and interest fields keep their old
                    ' values, while the chargeable days and CalculateDays are still updated.
                    If Val(TXT_BL_INTRATE.Text) > 0 Then
                        TXT_BL_INPDAY.Text = (TMPAMT * Val(TXT_BL_INTRATE.Text) / 100 / 30).ToString("0.00")

                        ' Months are fixed 30-day blocks and Int floors, so 65 days give 2 months
                        ' and 5 days.
                        Dim _MON As Integer = Int(Val(TXT_BL_INDAYS.Text) / 30)
                        Dim _DAY As Integer = Val(TXT_BL_INDAYS.Text) - (_MON * 30)
                        ' Both 0 and 1 take the singular, as in "00 Month, 01 Day".
                        TXT_BL_MONTHS.Text = _MON.ToString("00") & IIf(_MON <= 1, " Month, ", " Months, ") & _DAY.ToString("00") & IIf(_DAY <= 1, " Day", " Days")

                        TXT_BL_INAMT.Text = Math.Round(TMPAMT * Val(TXT_BL_INTRATE.Text) / 100 / 30 * Val(TXT_BL_INDAYS.Text)).ToString("0.00")

                    End If
                    CalculateDays()
                Else
                    ClearVoucherData()
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CalculateInterest]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the totals grid's column widths in step so totals stay under their columns; both grids
    ''' are indexed by the same column number.
    ''' </summary>
    Private Sub FLX_BILLS_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_BILLS.AfterResizeColumn
        FLX_BIL_TOTAL.Cols(e.Col).Width = FLX_BILLS.Cols(e.Col).Width
    End Sub
    Private Sub FLX_BILLS_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX_BILLS.AfterRowColChange
        Try
            ' A new row of 0 or less clears the details. Only a change of row reloads, so moving
            ' between columns of one row does not re-query.
            If e.NewRange.r1 <= 0 Then
                ClearVoucherData()
                Exit Sub
            Else
                If e.NewRange.r1 <> e.OldRange.r1 Then
                    LoadFromPaymentGrd(e.NewRange.r1)
                End If
            End If
        Catch ex As Exception
            ' Any failure here clears the fields without a message.
            ClearVoucherData()
        End Try
    End Sub
    ''' <summary>
    ''' Sets the labels first, but ClearVoucherData resets them when the type is blank or the bill
    ''' id is 0.
    ''' </summary>
    Private Sub LoadFromPaymentGrd(ByVal pRow As Integer)
        Try
            LBL_DETIL_BILL.Text = "Details of bill [" & FLX_BILLS.GetDataDisplay(pRow, _fcBills.bill) & "] "
            LBL_ADJ_BIL.Text = "Adjustments and payment of bill [" & FLX_BILLS.GetDataDisplay(pRow, _fcBills.bill) & "] Esc locates to bill selections or sets bill adjustments "
            LBL_PRE_PAY_BILS.Text = "Previous payment of bill [" & FLX_BILLS.GetDataDisplay(pRow, _fcBills.bill) & "] "
            If FLX_BILLS.GetDataDisplay(pRow, _fcBills.types).Trim.Length > 0 Then
                Dim _BILLTYPE As String = FLX_BILLS.GetDataDisplay(pRow, _fcBills.types)
                Dim _BILLTYPEID As Integer = Val(FLX_BILLS.GetDataDisplay(pRow, _fcBills.typeid))
                Dim _BILLID As Integer = Val(FLX_BILLS.GetDataDisplay(pRow, _fcBills.billid))

                If _BILLID <> 0 Then
                    ' The result of GetVoucherData is not checked, so LoadPaymentData runs for the
                    ' bill id even when no bill row was found.
                    GetVoucherData(_BILLTYPE, _BILLTYPEID, _BILLID, pRow)
                    LoadPaymentData(_BILLID)

                Else
                    ClearVoucherData()
                End If
            Else
                ClearVoucherData()
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadFromPaymentGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Balance is the sum of debits less the sum of credits for the account within the current
    ''' company; ifnull turns an account with no postings into 0. For example, -1250.5 shows as
    ''' "1250.50 Cr", 800 as "800.00 Dr", and 0 as "0.00".
    ''' </summary>
    Private Function GetAccountBalance(pacid As Integer) As String
        GetAccountBalance = ""
        Dim _BALANCE As Double = 0
        Dim _SQL As String = ""
        Dim Dt As New DataTable
        Try
            _SQL = "select ifnull((sum(dramount)-sum(cramount)),0) as bal from garretra where (AcTrnasID=" & pacid & ") and (CompanyID=" & _COMPANYID & ");"
            Dt = _Services.ExecuteQuery(_SQL, _CONN).Tables(0)

            If Dt.Rows.Count > 0 Then
                _BALANCE = Val(Dt.Rows(0)!bal)
            End If
            If _BALANCE = 0 Then
                GetAccountBalance = _BALANCE.ToString("0.00")
            ElseIf _BALANCE < 0 Then
                GetAccountBalance = Math.Abs(_BALANCE).ToString("0.00") & " Cr"
            Else
                GetAccountBalance = Math.Abs(_BALANCE).ToString("0.00") & " Dr"
            End If

        Catch ex As Exception
            ' On error the box shows "0.00" with no Dr or Cr suffix, and a message names the
            ' method.
            GetAccountBalance = "0.00"
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAccountBalance]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Dt.Dispose()
        End Try
    End Function

End Class
