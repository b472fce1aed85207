' Reassigns a bill's party in the database and drives the payment-entry grid, where add/less
' charges and payments are applied against the selected bill. The two UpdateBill overloads rewrite
' billmaster and the matching GARRETRA ledger rows under one transaction. One takes the party from
' a text box and the other from the current row of the main grid, and each keeps only ledger rows
' whose MenuType falls in its own ranges. RefreshAddLess loads the add/less master into
' DTBLE_ADDLESS, which the GetAddLessDetails lookups and LoadAddLessDesc, which fills the type
' drop-down, then read. The AfterEdit handler copies master fields into hidden row columns,
' recalculates balances, and ends by showing GetBillAdjValue in the caption.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printing
Imports GARRETRA.Listers

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the bill in txt_billno.Tag to the party in txt_newparty.Tag and returns True only
    ''' after the transaction commits. Both tags go through Val, so an empty or non-numeric tag
    ''' becomes 0 in every statement.
    ''' </summary>
    Private Function UpdateBill() As Boolean
        Dim blnStatus As Boolean = False, strQry As String = ""
        ' The party's group ID is written beside the party ID in all three updates so account and
        ' group stay in step.
        Dim glcode As Integer = Services.GetAccountPartyGroupID(Val(txt_newparty.Tag), Nothing)
        ' Only ledger rows whose MenuType lies in one of these three ranges are moved: for example
        ' 4150 matches and 200 does not. Rows of other menu types for the same BillID keep their
        ' old party.
        Dim strAllowedMenus As String = " ((MenuType BETWEEN 101 AND 199) OR " & _
                                        "(MenuType BETWEEN 4101 AND 4199) OR " & _
                                        "(MenuType BETWEEN 6101 AND 6199)) "
        ' The three updates run in one transaction on their own connection; Close rolls back what
        ' was not committed, so a failed update leaves the bill and its ledger rows with the old party.
        Dim mconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mconn.Open()
            Dim tran As MySqlTransaction = mconn.BeginTransaction()
            ' The header row goes first; if it fails, neither ledger update runs and the result
            ' stays False.
            strQry = "UPDATE billmaster SET AcTrnasID=" & Val(txt_newparty.Tag) & _
                     ", GCODE=" & glcode & " WHERE TrnasID=" & Val(txt_billno.Tag) & ";"
            If Services.ExecuteQuery(strQry, True, mconn) Then
                ' RecType=1 rows carry the party as a reference, so only the Ref columns change
                ' here.
                strQry = "UPDATE GARRETRA SET RefAcTrnasID=" & Val(txt_newparty.Tag) & _
                                ",RefGCODE=" & glcode & " " & _
                         "WHERE (BillID=" & Val(txt_billno.Tag) & ") AND (RecType=1) AND " & strAllowedMenus & ";"
                If Services.ExecuteQuery(strQry, True, mconn) Then
                    ' RecType=2 rows carry the party as their own account, so AcTrnasID and GCODE
                    ' change here.
                    strQry = "UPDATE GARRETRA SET AcTrnasID=" & Val(txt_newparty.Tag) & _
                                ",GCODE=" & glcode & " " & _
                             "WHERE (BillID=" & Val(txt_billno.Tag) & ") AND (RecType=2) AND " & strAllowedMenus & ";"
                    If Services.ExecuteQuery(strQry, True, mconn) Then
                        ' Commit is reached only when each ExecuteQuery has returned True; a False
                        ' at any step simply falls through with blnStatus still False.
                        tran.Commit()
                        blnStatus = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are reported here and not rethrown, so the caller only sees False.
            Exceptions(ex.Message, "UpdateBill")
        Finally
            mconn.Close()
        End Try

        Return blnStatus
    End Function

    ''' <summary>
    ''' Variant for a return bill: the bill ID comes from the argument, the party from the partyid
    ''' cell of flx_main's current row, and the text of txt_Slip is also stored on both ledger
    ''' record types. Only MenuType 601 to 699 is touched.
    ''' </summary>
    Private Function UpdateBill(ByVal preturnbillid As Integer) As Boolean
        Dim blnStatus As Boolean = False, strQry As String = ""
        ' CInt raises an error on a non-numeric cell; the Catch reports it and the function
        ' returns False before any update runs.
        Dim paccountid As Integer = CInt(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))
        Dim glcode As Integer = Services.GetAccountPartyGroupID(paccountid, Nothing)
        Dim strAllowedMenus As String = " (MenuType BETWEEN 601 AND 699) "
        ' One transaction, as in UpdateBill above.
        Dim mconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mconn.Open()
            Dim tran As MySqlTransaction = mconn.BeginTransaction()
            strQry = "UPDATE billmaster SET AcTrnasID=" & paccountid & _
                     ", GCODE=" & glcode & _
                                " WHERE TrnasID=" & preturnbillid & ";"
            If Services.ExecuteQuery(strQry, True, mconn) Then
                ' EscapeString lets quotes typed in the slip box sit inside the SQL string literal
                ' without ending it.
                strQry = "UPDATE GARRETRA SET Slips='" & MySqlHelper.EscapeString(txt_Slip.Text) & "',RefAcTrnasID=" & paccountid & _
                                ",RefGCODE=" & glcode & " " & _
                         "WHERE (BillID=" & preturnbillid & ") AND (RecType=1) AND " & strAllowedMenus & ";"
                If Services.ExecuteQuery(strQry, True, mconn) Then
                    strQry = "UPDATE GARRETRA SET Slips='" & MySqlHelper.EscapeString(txt_Slip.Text) & "',AcTrnasID=" & paccountid & _
                                ",GCODE=" & glcode & " " & _
                             "WHERE (BillID=" & preturnbillid & ") AND (RecType=2) AND " & strAllowedMenus & ";"
                    If Services.ExecuteQuery(strQry, True, mconn) Then
                        tran.Commit()
                        blnStatus = True
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBill")
        Finally
            mconn.Close()
        End Try

        Return blnStatus
    End Function

    ''' <summary>
    ''' Reloads the add/less master; the lookups and combo loaders below read only this in-memory
    ''' table, so they see new master entries only after this runs. If the reload throws, the old
    ''' table has already been cleared and stays empty.
    ''' </summary>
    Private Sub RefreshAddLess()
        Try
            DTBLE_ADDLESS.Clear()
            DTBLE_ADDLESS = Services.GetAddLessMaster(conn)
        Catch ex As Exception
            Exceptions(ex.Message, "")
        End Try
    End Sub
    ''' <summary>
    ''' Finds master rows by exact description. Single quotes are doubled so a description
    ''' containing an apostrophe still forms a valid filter. No match gives an empty array plus a
    ''' warning; if Select throws, Nothing is returned.
    ''' </summary>
    Private Function GetAddLessDetails(ByVal pDesc As String) As DataRow()
        Dim dr() As DataRow = Nothing

        Try
            dr = DTBLE_ADDLESS.Select("ALDescptn='" & Replace(pDesc, "'", "''") & "'")
            If dr.Length = 0 Then
                MessageBox.Show("Referred Add/Less description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDetails : Construction 1")
        End Try

        Return dr
    End Function
    ''' <summary>
    ''' Same lookup keyed by the master's TrnasID instead of its description.
    ''' </summary>
    Private Function GetAddLessDetails(ByVal alid As Integer) As DataRow()
        Dim dr() As DataRow = Nothing

        Try
            dr = DTBLE_ADDLESS.Select("TrnasID=" & alid)
            If dr.Length = 0 Then
                MessageBox.Show("Referred Add/Less description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDetails : Construction 2")
        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Builds the pipe-separated drop-down for the type column, always starting with PAYMENT. With
    ''' acPostOnly only entries with a nonzero AcTrnasID are listed; otherwise every entry with a
    ''' description. For entries A and B the list becomes "|PAYMENT|A|B|".
    ''' </summary>
    Private Sub LoadAddLessDesc(ByVal acPostOnly As Boolean)
        Dim strCombo As String = "|PAYMENT|"
        Dim dr() As DataRow
        Try
            ' Cleared first, so an error while selecting leaves the column with no list rather
            ' than a stale one.
            flx_pay_entry.Cols(fcolentry.types).ComboList = ""
            If acPostOnly Then
                dr = DTBLE_ADDLESS.Select("AcTrnasID<>'0'")
            Else
                dr = DTBLE_ADDLESS.Select("ALDescptn<>''")
            End If

            If dr.Length > 0 Then
                For hlpIndx As Integer = 0 To dr.Length - 1
                    strCombo = strCombo & dr(hlpIndx).Item("ALDescptn") & "|"
                Next
            End If
            flx_pay_entry.Cols(fcolentry.types).ComboList = strCombo
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDesc : Construction 2")
        Finally
            dr = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Variant for an existing bill: it leaves out add/less types already saved for billid in
    ''' bill_add_less_trans, so each type is offered once per bill. Saved IDs 3 and 7 collect as
    ''' "3,7,", are trimmed to "3,7", and give the filter "TrnasID NOT IN (3,7)".
    ''' </summary>
    Private Sub LoadAddLessDesc(ByVal billid As Integer)
        Dim strCombo As String = "|PAYMENT|"
        Dim dr() As DataRow
        Dim dtb As New DataTable
        Dim strSelectedALTransId As String = ""
        Dim strQr As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            flx_pay_entry.Cols(fcolentry.types).ComboList = ""

            strQr = "SELECT ALTransID FROM bill_add_less_trans WHERE BillTransID=" & billid & " ORDER BY SrNo;"
            Using dadpt As New MySqlDataAdapter(strQr, conn)
                dadpt.Fill(dtb)
                For Each ROW As DataRow In dtb.Rows
                    strSelectedALTransId = strSelectedALTransId & ROW.Item("ALTransID").ToString & ","
                Next
            End Using
            If strSelectedALTransId.Contains(",") Then
                ' Mid drops the trailing comma left by the loop above.
                strSelectedALTransId = Mid(strSelectedALTransId.Trim, 1, strSelectedALTransId.Length - 1)
                strQr = "TrnasID NOT IN (" & strSelectedALTransId & ")"
            Else
                ' With nothing saved for the bill, every described master entry is offered.
                strQr = "ALDescptn<>''"
            End If
            dr = DTBLE_ADDLESS.Select(strQr)

            If dr.Length > 0 Then
                For hlpIndx As Integer = 0 To dr.Length - 1
                    strCombo = strCombo & dr(hlpIndx).Item("ALDescptn") & "|"
                Next
            End If
            flx_pay_entry.Cols(fcolentry.types).ComboList = strCombo
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDesc : Construction 2")
        Finally
            dtb.Dispose()
            dr = Nothing
            ' Runs on both success and error, so the wait cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches on the edited column: type, amount, rate, or any other column.
    ''' </summary>
    Private Sub flx_pay_entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_pay_entry.AfterEdit
        Dim dr() As DataRow
        Try
            ' The caption is rebuilt on each edit; the balance suffix is appended only after the
            ' edit is handled, so an error leaves it without the suffix.
            lbl_receips.Text = "Payment of Bill " + flx_bills_entries.Item(flx_bills_entries.Row, fcolbills.bno)
            With flx_pay_entry
                If e.Col = fcolentry.types Then 'Description
                    ' When CheckDuplicateALTypes returns True the row is left as it is and no
                    ' balance is recalculated.
                    If CheckDuplicateALTypes(e.Row) Then
                        Exit Sub
                    End If
                    If .GetDataDisplay(e.Row, fcolentry.types).ToUpper <> "PAYMENT" Then
                        ' For an add/less type, the master row's fields are copied into hidden
                        ' columns so that CalculateALAmount and later saving read them from the
                        ' grid row.
                        dr = GetAddLessDetails(.GetDataDisplay(e.Row, fcolentry.types))
                        If dr.Length > 0 Then
                            .Item(e.Row, fcolentry.srno) = Format(e.Row, "000")
                            .Item(e.Row, fcolentry.types) = dr(0).Item("ALDescptn")
                            ' Rate and base amount are filled only when still zero, so values the
                            ' user typed survive picking the type again.
                            If Val(.Item(e.Row, fcolentry.rate)) = 0 Then
                                .Item(e.Row, fcolentry.rate) = dr(0).Item("RateAmount")
                            End If
                            If Val(.Item(e.Row, fcolentry.onamt)) = 0 Then
                                .Item(e.Row, fcolentry.onamt) = GetBillBalance(.GetDataDisplay(e.Row, fcolentry.rowid), e.Row)
                            End If
                            .Item(e.Row, fcolentry.alid) = dr(0).Item("TrnasID")
                            .Item(e.Row, fcolentry.alacid) = dr(0).Item("AcTrnasID")
                            .Item(e.Row, fcolentry.alacpost) = dr(0).Item("ALAcPosting")
                            .Item(e.Row, fcolentry.alformula) = dr(0).Item("ALFormula")
                            .Item(e.Row, fcolentry.alcalwithbill) = dr(0).Item("ALCalWithBillAmt")
                            .Item(e.Row, fcolentry.alBehavior) = dr(0).Item("ALBehavior")
                            .Item(e.Row, fcolentry.alout_kind) = dr(0).Item("ALOutput")
                            If .GetDataDisplay(e.Row, fcolentry.remarks).Trim.Length = 0 Then
                                .Item(e.Row, fcolentry.remarks) = flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bno)
                            End If
                            ' Types with ALAcPosting above zero are shaded yellow from the type
                            ' column to the balance column; others are reset to white.
                            If Val(dr(0).Item("ALAcPosting")) > 0 Then
                                .GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal).StyleNew.BackColor = Color.Yellow
                            Else
                                .GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal).StyleNew.BackColor = Color.White
                            End If
                            .Col = e.Col + 1
                            CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                            CalulateBal()
                        Else
                            ' Unknown description: the row is blanked back to defaults and focus
                            ' returns to the type column so a listed item can be chosen.
                            .Item(e.Row, fcolentry.srno) = Format(e.Row, "000")
                            .Item(e.Row, fcolentry.types) = ""
                            .Item(e.Row, fcolentry.rate) = 0
                            .Item(e.Row, fcolentry.onamt) = 0
                            .Item(e.Row, fcolentry.alid) = 0
                            .Item(e.Row, fcolentry.alacid) = 0
                            .Item(e.Row, fcolentry.alacpost) = "0"
                            .Item(e.Row, fcolentry.alformula) = ""
                            .Item(e.Row, fcolentry.alcalwithbill) = "0"
                            .Item(e.Row, fcolentry.alBehavior) = ""
                            .Item(e.Row, fcolentry.alout_kind) = ""
                            .Item(e.Row, fcolentry.remarks) = ""
                            .GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal).StyleNew.BackColor = Color.White
                            MessageBox.Show("Referred Add/Less Description does not exist or not in the list." & vbCrLf & "Refer only from the listed items.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            .Col = fcolentry.types
                        End If
                    Else 'PAYMENT
                        ' PAYMENT rows get no rate, formula or account; the amount defaults to
                        ' GetBalace when empty, the row balance is set to 0 and focus moves to the
                        ' amount.
                        .Item(e.Row, fcolentry.srno) = Format(e.Row, "000")
                        .Item(e.Row, fcolentry.types) = "PAYMENT"
                        .Item(e.Row, fcolentry.rate) = 0
                        If Val(.Item(e.Row, fcolentry.onamt)) = 0 Then
                            .Item(e.Row, fcolentry.onamt) = 0
                        End If
                        .Item(e.Row, fcolentry.alid) = -2 '-2 indicates PAYMENT
                        .Item(e.Row, fcolentry.alacid) = 0
                        .Item(e.Row, fcolentry.alacpost) = "0"
                        .Item(e.Row, fcolentry.alformula) = ""
                        .Item(e.Row, fcolentry.alcalwithbill) = "0"
                        .Item(e.Row, fcolentry.alBehavior) = ""
                        .Item(e.Row, fcolentry.remarks) = ""
                        If Val(.Item(e.Row, fcolentry.amt)) = 0 Then
                            .Item(e.Row, fcolentry.amt) = GetBalace(e.Row)
                        End If
                        .Item(e.Row, fcolentry.bbal) = 0
                        .GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal).StyleNew.BackColor = Color.White
                        CalulateBal()
                        .Col = fcolentry.amt
                    End If

                ElseIf e.Col = fcolentry.amt Then 'Amount
                    ' A zero payment is rejected with a warning; otherwise SetPaymentAmt receives
                    ' the amount, row balance and row ID, and balances are recalculated.
                    If .GetDataDisplay(e.Row, fcolentry.types).ToUpper = "PAYMENT" Then 'PAYMENT 
                        CalulateBal()
                        If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                            MessageBox.Show("Invalid payment amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            SetPaymentAmt(.GetDataDisplay(e.Row, fcolentry.amt), .GetDataDisplay(e.Row, fcolentry.bbal), .GetDataDisplay(e.Row, fcolentry.rowid))
                            CalulateBal()
                        End If
                    Else 'Other than PAYMENT
                        ' Add/less amounts are always recalculated, but only a positive amount
                        ' goes on to the balance check and row navigation.
                        If Val(.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                            CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                        Else
                            CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                            CalulateBal()
                            ' A zero row balance after this entry hands over to SetPaymentAmt;
                            ' otherwise entry continues on the next row.
                            If Val(.GetDataDisplay(e.Row, fcolentry.bbal)) = 0 Then
                                SetPaymentAmt(.GetDataDisplay(e.Row, fcolentry.amt), .GetDataDisplay(e.Row, fcolentry.bbal), .GetDataDisplay(e.Row, fcolentry.rowid))
                            Else
                                ' On the last row a new row is appended, carrying this row's
                                ' rowid.
                                If e.Row = .Rows.Count - 1 Then
                                    InsertNewRowAtLast(flx_pay_entry, Val(.GetDataDisplay(e.Row, fcolentry.rowid)))
                                Else
                                    .Row = e.Row + 1
                                    .Col = fcolentry.types
                                End If
                            End If
                        End If
                    End If
                ElseIf e.Col = fcolentry.rate Then 'Rate 
                    ' Remarks become the bill number, with the rate appended as a percentage
                    ' unless the output kind is DEFAULT: bill B12 at rate 5 gives "B12  (5%)".
                    If .GetDataDisplay(e.Row, fcolentry.alout_kind).ToUpper = "DEFAULT" Then
                        .Item(e.Row, fcolentry.remarks) = flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bno)
                    Else
                        .Item(e.Row, fcolentry.remarks) = flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bno) & "  (" & .GetDataDisplay(e.Row, fcolentry.rate) & "%)"
                    End If
                    CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                    CalulateBal()
                    .Col = e.Col + 1
                Else
                    ' Other columns only trigger recalculation, with the formula run for add/less
                    ' rows only, and then focus moves one column right.
                    If .GetDataDisplay(e.Row, fcolentry.types).ToUpper = "PAYMENT" Then
                        CalulateBal()
                    Else
                        CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                        CalulateBal()
                    End If
                    .Col = e.Col + 1
                End If
            End With
            lbl_receips.Text = lbl_receips.Text + " [ BALANCE ADJUSTABLE AMOUNT : " & GetBillAdjValue() & "]"
        Catch ex As Exception
            Exceptions(ex.Message, "flx_rec_entry_AfterEdit")
        Finally
            dr = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Returns, formatted with COMPANY_DESIMALS_FORMAT, the cheque balance of flx_main's current
    ''' row minus the balance available before the current entry row. That balance is the previous
    ''' entry row's balance, or the bill's balance for the first entry row (row 1 or less). Cheque
    ''' 1000 with 600 still available before the row gives 400.
    ''' </summary>
    Private Function GetBillAdjValue() As String
        Dim blnceAdjValue As String = (0).ToString(COMPANY_DESIMALS_FORMAT)
        Dim blr As Double = Val(flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bal))
        Dim checkBlance As Double = GetChequeBalance(flx_main.Row)
        Dim preAvblBalance As Double = 0

        Try
            If flx_pay_entry.Row > 1 Then
                preAvblBalance = Val(flx_pay_entry.GetDataDisplay(flx_pay_entry.Row - 1, fcolentry.bbal))
            Else
                preAvblBalance = blr
            End If

            blnceAdjValue = (checkBlance - preAvblBalance).ToString(COMPANY_DESIMALS_FORMAT)
        Catch ex As Exception
            ' On any error the caption shows a formatted zero instead of a partial value.
            blnceAdjValue = (0).ToString(COMPANY_DESIMALS_FORMAT)
            Exceptions(ex.Message, "GetBillAdjValue")
        End Try
        Return blnceAdjValue
    End Function


End Class
