' Moves a bill and its linked GARRETRA payment/receipt rows to another party inside one MySQL
' transaction, and drives the payment-entry grid flx_pay_entry. btn_ok_Click confirms the change
' and calls UpdateBill, which rewrites billmaster and two kinds of GARRETRA rows and commits only
' when all three statements succeed. The add/less part shares the in-memory table DTBLE_ADDLESS:
' RefreshAddLess loads it, LoadAddLessDesc turns it into the type drop-down list, and
' GetAddLessDetails looks rows up in it. flx_pay_entry_AfterEdit uses those lookups to copy an
' entry's settings into the edited row, then calls the calculation helpers and rebuilds the
' balance label. Reads use the shared conn, while the updates open their own connection.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports GARRETRA.Common.CommonUtils

Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form


    'Col def for flx_main

    'Col def for flx_bills_entries

    'Col def for flx_pay_entry



#Region "Form Events"

    ''' <summary>
    ''' The Tag of txt_newparty holds the chosen party id, and a value of 0 or less is rejected.
    ''' After a successful change, answering Yes clears both party boxes, their codes and the bill
    ''' number and resets their Tag ids to 0, so the next bill starts from nothing. Answering No
    ''' hides the party-change panel and returns to the BillNo column of flx_main.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        If Val(txt_newparty.Tag) > 0 Then
            If MessageBox.Show("Are you sure you want to change this Bill, " & txt_billno.Text & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                If UpdateBill() Then
                    If MessageBox.Show("Bill has been changed. Do you want to change any other bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        txt_cparty.Clear()
                        txt_cparty.Tag = 0

                        txt_newparty.Clear()
                        txt_newparty.Tag = 0

                        txt_pcode.Clear()
                        txt_newpartycode.Clear()

                        txt_billno.Clear()
                        txt_billno.Tag = 0
                        txt_billno.Focus()
                    Else
                        ShowPartyChangeWind(False)
                        flx_main.Focus()
                        flx_main.Col = fcolMain.BillNo
                    End If
                End If
            End If
        Else
            MessageBox.Show("Invalid new Party reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_newparty.Clear()
            txt_newparty.Focus()
        End If
    End Sub

#End Region

#Region "Update bill & Bill Adjustable Value for better GridView Populating"

    ''' <summary>
    ''' Takes the bill id from txt_billno.Tag and the party from txt_newparty.Tag, and looks up the
    ''' party's group first so every table gets a matching party and group. Example: party 45 in
    ''' group 3 and bill 1200 give billmaster row 1200 AcTrnasID 45 and GCODE 3, and the matching
    ''' GARRETRA rows of bill 1200 get party 45 and group 3. Returns True only after the commit.
    ''' </summary>
    Private Function UpdateBill() As Boolean
        Dim sREtVAL As Boolean = False
        Dim sqlQryStr As String = ""
        Dim gcode As Integer = Services.GetAccountPartyGroupID(Val(txt_newparty.Tag), Nothing)

        ' Only GARRETRA rows whose MenuType falls in one of these three ranges are moved to
        ' the new party; other rows with the same BillID keep the old party.
        Dim menutype As String = " ((MenuType BETWEEN 101 AND 199) OR (MenuType BETWEEN 4101 AND 4199) OR (MenuType BETWEEN 6101 AND 6199)) "

        ' The three updates run in one transaction on their own connection; Close rolls back what
        ' was not committed, so a failed update leaves the bill and its ledger rows with the old party.
        Dim mconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mconn.Open()
            Dim tran As MySqlTransaction = mconn.BeginTransaction()

            'Update party code in master table
            sqlQryStr = "UPDATE billmaster SET AcTrnasID=" & Val(txt_newparty.Tag) & ", GCODE=" & gcode & " WHERE TrnasID=" & Val(txt_billno.Tag) & ";"
            ' The statements are chained, so each one runs only if the one before reported
            ' success, and a False result anywhere skips the commit.
            If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                'Update Payment/Receipt Master linking/reference party
                sqlQryStr = "UPDATE GARRETRA SET RefAcTrnasID=" & Val(txt_newparty.Tag) & ",RefGCODE=" & gcode & " WHERE (BillID=" & Val(txt_billno.Tag) & ") AND (RecType=1) AND " & menutype & ";"
                ' RecType 1 rows hold the party as a reference (RefAcTrnasID/RefGCODE), while
                ' RecType 2 rows hold it in AcTrnasID/GCODE, so each kind needs its own statement.
                If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                    'Update Payment/Receipt Entries
                    sqlQryStr = "UPDATE GARRETRA SET AcTrnasID=" & Val(txt_newparty.Tag) & ",GCODE=" & gcode & " WHERE (BillID=" & Val(txt_billno.Tag) & ") AND (RecType=2) AND " & menutype & ";"
                    If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                        tran.Commit()
                        sREtVAL = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' sREtVAL is set only after Commit, so an exception at any step makes the function
            ' return False.
            Exceptions(ex.Message, "UpdateBill")
        Finally
            mconn.Close()
        End Try
        Return sREtVAL
    End Function

    ''' <summary>
    ''' Overload for a bill id passed in. The new party comes from the partyid column of the current
    ''' flx_main row, only MenuType 601 to 699 rows are touched, and the txt_Slip text is written
    ''' into Slips on both GARRETRA row kinds. That text is escaped because it goes inside quotes.
    ''' </summary>
    Private Function UpdateBill(ByVal preturnbillid As Integer) As Boolean
        Dim sREtVAL As Boolean = False
        Dim sqlQryStr As String = ""
        ' This runs before the Try, so a blank or non-numeric partyid cell raises to the caller
        ' instead of being reported through Exceptions.
        Dim newparty As Integer = CInt(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))
        Dim newpartygroup As Integer = Services.GetAccountPartyGroupID(newparty, Nothing)
        Dim menutype As String = " (MenuType BETWEEN 601 AND 699) "

        ' One transaction, as in UpdateBill above.
        Dim mconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mconn.Open()
            Dim tran As MySqlTransaction = mconn.BeginTransaction()
            'Update master Table
            sqlQryStr = "UPDATE billmaster SET AcTrnasID=" & newparty & ", GCODE=" & newpartygroup & " WHERE TrnasID=" & preturnbillid & ";"
            If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                'Update Payment/Receipt Master linking/reference party
                sqlQryStr = "UPDATE GARRETRA SET Slips='" & MySqlHelper.EscapeString(txt_Slip.Text) & "',RefAcTrnasID=" & newparty & ",RefGCODE=" & newpartygroup & " WHERE (BillID=" & preturnbillid & ") AND (RecType=1) AND " & menutype & ";"
                If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                    'Update Payment/Receipt Entries
                    sqlQryStr = "UPDATE GARRETRA SET Slips='" & MySqlHelper.EscapeString(txt_Slip.Text) & "',AcTrnasID=" & newparty & ",GCODE=" & newpartygroup & " WHERE (BillID=" & preturnbillid & ") AND (RecType=2) AND " & menutype & ";"
                    If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                        tran.Commit()
                        sREtVAL = True
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBill")
        Finally
            mconn.Close()
        End Try
        Return sREtVAL
    End Function

#End Region


#Region "Calculation Functions"  'flx_pay_entry


    ''' <summary>
    ''' Every lookup and drop-down builder below reads DTBLE_ADDLESS, so this must run before them
    ''' and again after the add/less master changes. If the load throws, the table has already been
    ''' cleared and lookups find nothing until the next refresh.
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
    ''' The filter is a DataTable expression, so quotes are doubled: Bank's Charge becomes 'Bank''s
    ''' Charge'. No match gives an empty array plus a message, and Nothing is returned only when
    ''' Select throws. DataTable matching is case-insensitive by default.
    ''' </summary>
    Private Function GetAddLessDetails(ByVal pDesc As String) As DataRow()
        Dim sRetVal() As DataRow = Nothing
        Try
            sRetVal = DTBLE_ADDLESS.Select("ALDescptn='" & pDesc.Replace("'", "''") & "'")
            If sRetVal.Length = 0 Then MessageBox.Show("Referred Add/Less description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDetails : Construction 1")
        End Try

        Return sRetVal
    End Function

    ''' <summary>
    ''' Same lookup by the entry's TrnasID. The id is an integer, so it needs no quoting.
    ''' </summary>
    Private Function GetAddLessDetails(ByVal alid As Integer) As DataRow()
        Dim sRetVal() As DataRow = Nothing
        Try
            sRetVal = DTBLE_ADDLESS.Select("TrnasID=" & alid)
            If sRetVal.Length = 0 Then MessageBox.Show("Referred Add/Less description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDetails : Construction 2")
        End Try

        Return sRetVal
    End Function

    ''' <summary>
    ''' Builds the pipe-separated list with PAYMENT always first. For example, entries Discount and
    ''' Freight give |PAYMENT|Discount|Freight|. With acPostOnly set, only entries that have a
    ''' posting account (AcTrnasID not '0') are listed.
    ''' </summary>
    Private Sub LoadAddLessDesc(ByVal acPostOnly As Boolean)
        Dim sdesc As String = "|PAYMENT|"
        Dim drADDLESS() As DataRow
        Try
            flx_pay_entry.Cols(fcolentry.types).ComboList = ""
            If acPostOnly Then
                drADDLESS = DTBLE_ADDLESS.Select("AcTrnasID<>'0'")
            Else
                drADDLESS = DTBLE_ADDLESS.Select("ALDescptn<>''")
            End If
            If drADDLESS.Length > 0 Then
                For i As Integer = 0 To drADDLESS.Length - 1
                    sdesc = sdesc & drADDLESS(i).Item("ALDescptn") & "|"
                Next
            End If
            flx_pay_entry.Cols(fcolentry.types).ComboList = sdesc

        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDesc : Construction 2")
        Finally
            drADDLESS = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Overload that lists only entries not already used on bill billid, as recorded in
    ''' bill_add_less_trans.
    ''' </summary>
    Private Sub LoadAddLessDesc(ByVal billid As Integer)
        Dim sdesc As String = "|PAYMENT|"
        Dim drADDLESS() As DataRow
        Dim ddt As New DataTable
        Dim strcond As String = ""
        Dim selectQry As String
        Try
            Me.Cursor = Cursors.WaitCursor
            flx_pay_entry.Cols(fcolentry.types).ComboList = ""
            selectQry = "SELECT ALTransID FROM bill_add_less_trans WHERE BillTransID=" & billid & " ORDER BY SrNo;"
            Using dalp As New MySqlDataAdapter(selectQry, conn)
                dalp.Fill(ddt)
                For Each row As DataRow In ddt.Rows
                    strcond &= row("ALTransID").ToString & ","
                Next
            End Using

            ' The ids used on the bill are 7 and 3, collected as "7,3,". Dropping the trailing
            ' comma gives the filter TrnasID NOT IN (7,3).
            If strcond.Contains(",") Then
                strcond = Mid(strcond.Trim, 1, strcond.Length - 1)
                selectQry = "TrnasID NOT IN (" & strcond & ")"
            Else
                ' A bill with no recorded entries falls back to every entry that has a
                ' description.
                selectQry = "ALDescptn<>''"
            End If

            drADDLESS = DTBLE_ADDLESS.Select(selectQry)

            If drADDLESS.Length > 0 Then
                For i As Integer = 0 To drADDLESS.Length - 1
                    sdesc = sdesc & drADDLESS(i).Item("ALDescptn") & "|"
                Next
            End If

            flx_pay_entry.Cols(fcolentry.types).ComboList = sdesc

        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDesc : Construction 2")
        Finally
            ddt.Dispose()
            drADDLESS = Nothing
            ' The cursor is reset in Finally, so an error does not leave the wait cursor showing.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Handles every edit in flx_pay_entry by branching on the edited column: types, amt, rate, or
    ''' any other column. Each branch ends by recalculating and moving the cursor to the next cell.
    ''' </summary>
    Private Sub flx_pay_entry_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_pay_entry.AfterEdit
        Dim drADDLESS() As DataRow

        Try

            ' The label is rebuilt on every edit, and the balance suffix is appended at the end.
            ' An early Exit Sub leaves the label without that suffix.
            lbl_receips.Text = "Payment of Bill " + flx_bills_entries(flx_bills_entries.Row, fcolbills.bno)

            With flx_pay_entry
                If e.Col = fcolentry.types Then
                    ' When CheckDuplicateALTypes returns True, nothing else is done; Finally still
                    ' runs.
                    If CheckDuplicateALTypes(e.Row) Then Exit Sub


                    ' The typed text is compared with PAYMENT in upper case, so "payment" also
                    ' counts as the payment row.
                    If .GetDataDisplay(e.Row, fcolentry.types).ToUpper() <> "PAYMENT" Then
                        drADDLESS = GetAddLessDetails(.GetDataDisplay(e.Row, fcolentry.types))
                        If drADDLESS.Length > 0 Then
                            ' The serial number is the row index padded to three digits, so row 7
                            ' becomes 007.
                            .Item(e.Row, fcolentry.srno) = Format(e.Row, "000")
                            ' Overwrites the typed text with the master's spelling, since the
                            ' lookup ignores case.
                            .Item(e.Row, fcolentry.types) = drADDLESS(0).Item("ALDescptn")
                            ' Rate and on-amount are defaulted only when they are zero, so values
                            ' the user entered survive a change of type.
                            If Val(.Item(e.Row, fcolentry.rate)) = 0 Then .Item(e.Row, fcolentry.rate) = drADDLESS(0).Item("RateAmount")
                            If Val(.Item(e.Row, fcolentry.onamt)) = 0 Then .Item(e.Row, fcolentry.onamt) = GetBillBalance(.GetDataDisplay(e.Row, fcolentry.rowid), e.Row)
                            ' These hidden columns carry the entry's master settings, so later
                            ' edits of rate or amount can recalculate without another lookup.
                            .Item(e.Row, fcolentry.alid) = drADDLESS(0).Item("TrnasID") 'bill add less tras id
                            .Item(e.Row, fcolentry.alacid) = drADDLESS(0).Item("AcTrnasID") ' ac code
                            .Item(e.Row, fcolentry.alacpost) = drADDLESS(0).Item("ALAcPosting") ' to posting or not
                            .Item(e.Row, fcolentry.alformula) = drADDLESS(0).Item("ALFormula") ' calculation formula
                            .Item(e.Row, fcolentry.alcalwithbill) = drADDLESS(0).Item("ALCalWithBillAmt") ' calculation on bill value
                            .Item(e.Row, fcolentry.alBehavior) = drADDLESS(0).Item("ALBehavior") '+ (add)  - (less)
                            .Item(e.Row, fcolentry.alout_kind) = drADDLESS(0).Item("ALOutput") 'Default/Absolute/None
                            If .GetDataDisplay(e.Row, fcolentry.remarks).Trim.Length = 0 Then .Item(e.Row, fcolentry.remarks) = flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bno)

                            ' Yellow marks entries that post to an account. Other rows are reset
                            ' to white so a changed type does not keep the old colour.
                            If Val(drADDLESS(0).Item("ALAcPosting")) > 0 Then
                                .GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal).StyleNew.BackColor = Color.Yellow
                            Else
                                .GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal).StyleNew.BackColor = Color.White
                            End If
                            ' The cursor moves right before the calculation, but CalculateALAmount
                            ' still receives the edited column e.Col.
                            .Col = e.Col + 1
                            CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                            CalulateBal()
                        Else
                            ' Unknown description: the row is cleared to neutral values and focus
                            ' returns to the type column so the user must choose again.
                            .Item(e.Row, fcolentry.srno) = Format(e.Row, "000")
                            .Item(e.Row, fcolentry.types) = ""
                            .Item(e.Row, fcolentry.rate) = 0
                            .Item(e.Row, fcolentry.onamt) = 0

                            .Item(e.Row, fcolentry.alid) = 0 'bill add less tras id
                            .Item(e.Row, fcolentry.alacid) = 0 ' ac code
                            .Item(e.Row, fcolentry.alacpost) = "0" ' to posting or not
                            .Item(e.Row, fcolentry.alformula) = "" ' calculation formula
                            .Item(e.Row, fcolentry.alcalwithbill) = "0" ' calculation on bill value
                            .Item(e.Row, fcolentry.alBehavior) = "" '+ (add)  - (less)
                            .Item(e.Row, fcolentry.alout_kind) = ""
                            .Item(e.Row, fcolentry.remarks) = ""

                            .GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal).StyleNew.BackColor = Color.White

                            MessageBox.Show("Referred Add/Less Description does not exist or not in the list." & vbCrLf & "Refer only from the listed items.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Col = fcolentry.types

                        End If
                    Else
                        .Item(e.Row, fcolentry.srno) = Format(e.Row, "000")
                        .Item(e.Row, fcolentry.types) = "PAYMENT"
                        .Item(e.Row, fcolentry.rate) = 0
                        If Val(.Item(e.Row, fcolentry.onamt)) = 0 Then .Item(e.Row, fcolentry.onamt) = 0
                        ' An alid of -2 marks a payment row, unlike add/less rows, which carry the
                        ' master's TrnasID.
                        .Item(e.Row, fcolentry.alid) = -2
                        .Item(e.Row, fcolentry.alacid) = 0                                ' ac code
                        .Item(e.Row, fcolentry.alacpost) = "0"                            ' to posting or not
                        .Item(e.Row, fcolentry.alformula) = ""                            ' calculation formula
                        .Item(e.Row, fcolentry.alcalwithbill) = "0"                       ' calculation on bill value
                        .Item(e.Row, fcolentry.alBehavior) = ""                           '+ (add) / - (less)
                        .Item(e.Row, fcolentry.remarks) = ""

                        ' The amount is taken from GetBalace only when the cell is empty or zero.
                        If Val(.Item(e.Row, fcolentry.amt)) = 0 Then .Item(e.Row, fcolentry.amt) = GetBalace(e.Row)
                        .Item(e.Row, fcolentry.bbal) = 0
                        .GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal).StyleNew.BackColor = Color.White
                        CalulateBal()
                        .Col = fcolentry.amt
                    End If
                ElseIf e.Col = fcolentry.amt Then
                    ' For a payment row, the balance is recalculated before SetPaymentAmt, so the
                    ' bbal passed in is current, and recalculated again after it. A zero amount
                    ' only shows a warning.
                    If .GetDataDisplay(e.Row, fcolentry.types).ToUpper() = "PAYMENT" Then
                        CalulateBal()
                        If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                            MessageBox.Show("Invalid payment amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            ' to set add & less field value.
                            SetPaymentAmt(.GetDataDisplay(e.Row, fcolentry.amt), .GetDataDisplay(e.Row, fcolentry.bbal), .GetDataDisplay(e.Row, fcolentry.rowid))
                            CalulateBal()
                        End If
                    Else
                        ' A non-positive add/less amount is only recalculated, with no balance
                        ' update or cursor move.
                        If Val(.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                            CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                        Else
                            CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                            CalulateBal()
                            ' Once the remaining balance reaches zero, SetPaymentAmt is called.
                            ' Otherwise Enter on the last row adds a row carrying this row's
                            ' rowid, and on other rows it moves to the next row's type column.
                            If Val(.GetDataDisplay(e.Row, fcolentry.bbal)) = 0 Then
                                ' to set add & less field value.
                                SetPaymentAmt(.GetDataDisplay(e.Row, fcolentry.amt), .GetDataDisplay(e.Row, fcolentry.bbal), .GetDataDisplay(e.Row, fcolentry.rowid))
                            Else
                                If e.Row = .Rows.Count - 1 Then 'if last row, add new row on enter
                                    InsertNewRowAtLast(flx_pay_entry, Val(.GetDataDisplay(e.Row, fcolentry.rowid)))
                                Else
                                    .Row = e.Row + 1
                                    .Col = fcolentry.types
                                End If
                            End If
                        End If
                    End If
                ElseIf e.Col = fcolentry.rate Then
                    ' For rate 2 on bill B12, a non-DEFAULT entry gets the remark "B12  (2%)",
                    ' while a DEFAULT entry gets just B12.
                    If .GetDataDisplay(e.Row, fcolentry.alout_kind).ToUpper() = "DEFAULT" Then
                        .Item(e.Row, fcolentry.remarks) = flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bno)
                    Else
                        .Item(e.Row, fcolentry.remarks) = flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bno) + "  (" & .GetDataDisplay(e.Row, fcolentry.rate) & "%)"
                    End If

                    CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                    CalulateBal()
                    .Col = e.Col + 1
                Else
                    ' Other columns recalculate the entry, except payment rows, which only refresh
                    ' the balance.
                    If .GetDataDisplay(e.Row, fcolentry.types).ToUpper() = "PAYMENT" Then
                        CalulateBal()
                    Else
                        CalculateALAmount(e.Row, e.Col, .Item(e.Row, fcolentry.alformula))
                        CalulateBal()
                    End If
                    .Col = e.Col + 1
                End If
            End With

            'Update Balance Adjustable
            lbl_receips.Text = lbl_receips.Text & " [ BALANCE ADJUSTABLE AMOUNT : " & GetBillAdjValue() & "]"
        Catch ex As Exception
            ' Errors from this handler are reported under the tag flx_rec_entry_AfterEdit.
            Exceptions(ex.Message, "flx_rec_entry_AfterEdit")
        Finally
            drADDLESS = Nothing
        End Try
    End Sub

End Class
