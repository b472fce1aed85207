' Drives the add/less grid flxal on the bill form: it fills the type column's drop-down from
' DTBLE_ADDLESS, copies a chosen description's settings into its row, and keeps a running balance
' per row. Choosing a posting mode in cmb_postjv enables or disables the grid, may append a first
' row, reloads the description list and recomputes balances. Editing a type cell runs a duplicate
' check, a lookup, the row fill, CalculateALAmount and CalulateBal in that order. Editing an
' amount recomputes, then either moves to the next row or appends one, and appending needs
' ValidateRecpEntry to pass. The methods share flxal, DTBLE_ADDLESS and the bill text boxes.
Imports MySql.Data.MySqlClient
Imports C1.C1Excel
Imports GARRETRA.Common
Imports System.ComponentModel

Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the pipe-separated ComboList for the type column, leaving out add/less items already
    ''' saved against the given bill id.
    ''' </summary>
    Private Sub LoadAddLessDesc(ByVal billid As Integer)
        ' Starts with a separator and each description adds its own trailing "|", so descriptions
        ' A and B give "|A|B|".
        Dim strFilter As String = "|"
        Dim dRows As DataRow()
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Cleared first, so if the query or filter throws, the drop-down is left empty rather
            ' than stale.
            flxal.Cols(fcolentry.types).ComboList = ""
            Dim strSQL As String

            Dim strTranIDs As String = ""

            ' Collects the add/less ids stored for this bill in SrNo order as a comma-joined list;
            ' the bill id is concatenated straight into the SQL text.
            strSQL = "SELECT ALTransID FROM bill_add_less_trans WHERE BillTransID=" & billid & " ORDER BY SrNo;"
            Using da As New MySqlDataAdapter(strSQL, conn)
                da.Fill(dt)
                For Each dr As DataRow In dt.Rows
                    strTranIDs = strTranIDs & dr("ALTransID").ToString & ","
                Next
            End Using

            ' With ids "3,7," the trailing comma is cut to "3,7" and the filter becomes "TrnasID
            ' NOT IN (3,7)". With no saved rows, every entry with a non-empty description is
            ' offered.
            If strTranIDs.Contains(",") Then
                strTranIDs = Mid(strTranIDs.Trim(), 1, strTranIDs.Length - 1)
                strSQL = "TrnasID NOT IN (" & strTranIDs & ")"
            Else
                strSQL = "ALDescptn<>''"
            End If

            ' DataTable.Select evaluates the filter against the in-memory add/less table, not the
            ' database.
            dRows = DTBLE_ADDLESS.Select(strSQL)

            If dRows.Length > 0 Then
                For instx As Int32 = 0 To dRows.Length - 1
                    strFilter = strFilter & dRows(instx).Item("ALDescptn") & "|"
                Next
            End If
            flxal.Cols(fcolentry.types).ComboList = strFilter
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDesc : Construction 2")
        Finally
            ' The Finally block always runs, so the cursor is restored even when the load fails.
            dt.Dispose()
            dRows = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Both "YES" and "NO" enable the grid and append a first row when only the header row exists.
    ''' "YES" reloads the descriptions with True as the id, and "NO" reloads only when txt_bill.Tag
    ''' holds a positive bill id. Any other text disables the grid. Balances are recomputed in every
    ''' case.
    ''' </summary>
    Private Sub cmb_postjv_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_postjv.SelectedIndexChanged
        'all add/less is enabled ;as they need to be posted in JV
        If cmb_postjv.Text.Trim.ToUpper = "YES" Then
            flxal.Enabled = True
            lbl_ald.Enabled = True

            lbl_post.Text = "Entries will be posted as JV"
            ' A count of one means only the fixed header row is present.
            If flxal.Rows.Count <= 1 Then
                InsertNewRowAtLast()
            End If
            LoadAddLessDesc(True)
        ElseIf cmb_postjv.Text.Trim.ToUpper = "NO" Then
            flxal.Enabled = True
            lbl_ald.Enabled = True

            lbl_post.Text = "Entries will be adjusted in Bill"
            If flxal.Rows.Count <= 1 Then
                InsertNewRowAtLast()
            End If
            If Val(txt_bill.Tag) > 0 Then
                LoadAddLessDesc(Convert.ToInt32(txt_bill.Tag))
            End If

        Else 'Disabled ;meaning no add/less is applied
            flxal.Enabled = False
            lbl_ald.Enabled = False

            lbl_post.Text = "Disabled"
        End If

        CalulateBal()

    End Sub

    ''' <summary>
    ''' Appends a row and puts the cursor on its type column, but only after the existing rows pass
    ''' ValidateRecpEntry.
    ''' </summary>
    Private Sub InsertNewRowAtLast()
        Try
            If ValidateRecpEntry() = False Then
                Exit Sub
            End If
            With flxal
                .Row = .Rows.Add.Index
                .Col = fcolentry.types
                .Focus()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Serial numbers are rewritten in Finally, so they are refreshed even when validation
            ' blocks the new row.
            SetGrdSrNosAndTotals()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes each data row's 1-based index, zero-padded, into column 0, so row 7 shows "007".
    ''' </summary>
    Private Sub SetGrdSrNosAndTotals()
        Dim tmpRow As Int32

        Dim totOrdQty As Double = 0
        Try
            If flxal.Rows.Count <= 1 Then
                Exit Sub
            End If
            For tmpRow = 1 To flxal.Rows.Count - 1
                flxal.Item(tmpRow, 0) = Format(tmpRow, "000")
            Next

        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNosAndTotals")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Returns True for a grid with no data rows. Otherwise it needs a positive txt_bal and, for
    ''' each row, a non-zero amount, a type and a positive balance. It stops at the first failing
    ''' row.
    ''' </summary>
    Private Function ValidateRecpEntry() As Boolean
        ValidateRecpEntry = True
        Try

            If flxal.Rows.Count = 1 Then
                Return True
            End If

            If Val(txt_bal.Text) <= 0 Then
                ValidateRecpEntry = False
                MessageBox.Show("Balance amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            With flxal
                For rowindex As Int32 = 1 To .Rows.Count - 1
                    ' Val gives 0 for blank or non-numeric text, so an empty amount cell counts as
                    ' an invalid entry.
                    If Val(.GetDataDisplay(rowindex, fcolentry.amt)) = 0.0 Or .GetDataDisplay(rowindex, fcolentry.types).Trim.Length = 0 Then
                        ValidateRecpEntry = False
                        MessageBox.Show("Invalid entry at row " & rowindex.ToString & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Function
                    End If
                    ' A row balance of exactly zero fails without a message, so no further row can
                    ' be appended once the balance is fully used up.
                    If Val(.GetDataDisplay(rowindex, fcolentry.bbal)) = 0 Then
                        ValidateRecpEntry = False
                        Exit Function
                    ElseIf Val(.GetDataDisplay(rowindex, fcolentry.bbal)) < 0 Then
                        ValidateRecpEntry = False
                        MessageBox.Show("Invalid Balance amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Function
                    End If
                Next

            End With
            Return True
        Catch ex As Exception
            ValidateRecpEntry = False
            Exceptions(ex.Message, "ValidateRecpEntry")
        End Try

    End Function

    ''' <summary>
    ''' Returns the DTBLE_ADDLESS rows whose description matches exactly, and warns when there are
    ''' none. A caller gets an empty array for an unknown description.
    ''' </summary>
    Private Function GetAddLessDetails(pDesc As String) As DataRow()
        GetAddLessDetails = Nothing
        Try
            ' Apostrophes are doubled for the Select expression, so "Bank's fee" becomes 'Bank''s
            ' fee'.
            GetAddLessDetails = DTBLE_ADDLESS.Select("ALDescptn='" & Replace(pDesc, "'", "''") & "'")
            If GetAddLessDetails.Length = 0 Then
                MessageBox.Show("Referred Add/Less description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDetails")
        End Try
    End Function

    ''' <summary>
    ''' Returns True after a warning when any other data row has the same type text, compared
    ''' trimmed and case-insensitively, so "Freight " matches "FREIGHT".
    ''' </summary>
    Private Function CheckDuplicateALTypes(mrow As Int32) As Boolean
        CheckDuplicateALTypes = False
        Try
            With flxal
                For outerrow As Int32 = 1 To .Rows.Count - 1
                    If outerrow = mrow Then
                        Continue For
                    End If
                    If .GetDataDisplay(mrow, fcolentry.types).Trim.ToUpper = .GetDataDisplay(outerrow, fcolentry.types).Trim.ToUpper Then
                        MessageBox.Show("Referred type, " & .GetDataDisplay(mrow, fcolentry.types) & " already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return True
                    End If
                Next

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateALTypes")
        End Try

    End Function

    ''' <summary>
    ''' Dispatches on the edited column: type, amount, rate or any other column.
    ''' </summary>
    Private Sub flxal_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxal.AfterEdit
        Dim drsal As DataRow()

        Dim grdal As C1.Win.C1FlexGrid.C1FlexGrid

        Try
            grdal = flxal
            If e.Col = fcolentry.types Then

                ' On a duplicate the handler leaves the typed value in place and skips the lookup
                ' and recalculation.
                If CheckDuplicateALTypes(e.Row) = True Then
                    Exit Sub
                End If

                drsal = GetAddLessDetails(grdal.GetDataDisplay(e.Row, fcolentry.types))
                If (drsal.Length > 0) Then
                    'fill data row specific Add.Less items
                    grdal.Item(e.Row, fcolentry.srno) = Format(e.Row, "000")
                    grdal.Item(e.Row, fcolentry.types) = drsal(0).Item("ALDescptn")            '"ALDescptn"
                    grdal.Item(e.Row, fcolentry.rate) = drsal(0).Item("RateAmount") '"RateAmount"
                    grdal.Item(e.Row, fcolentry.onamt) = 0                                          '"OnAmount"
                    grdal.Item(e.Row, fcolentry.alid) = drsal(0).Item("TrnasID")               '"TrnasID"

                    grdal.Item(e.Row, fcolentry.alacid) = drsal(0).Item("AcTrnasID")                 '"AcTrnasID"
                    grdal.Item(e.Row, fcolentry.alacpost) = drsal(0).Item("ALAcPosting")             '"ALAcPosting"
                    grdal.Item(e.Row, fcolentry.alformula) = drsal(0).Item("ALFormula")               '"ALFormula"
                    grdal.Item(e.Row, fcolentry.alcalwithbill) = drsal(0).Item("ALCalWithBillAmt")    '"ALCalWithBillAmt"
                    grdal.Item(e.Row, fcolentry.alBehavior) = drsal(0).Item("ALBehavior")            '"ALBehavior"

                    grdal.Item(e.Row, fcolentry.aloutput) = drsal(0).Item("ALOutput")           '"ALOutput"

                    grdal.Item(e.Row, fcolentry.alsourcevalue) = drsal(0).Item("ALSourceVal")        '"ALSourceVal"

                    ' Moves the cursor one column right of the type column.
                    grdal.Col = e.Col + 1
                    ' Each row is charged on the balance left by the row above; only the first row
                    ' uses txt_bal. If txt_bal is 1000 and row 1 ends at 1100, row 2's base amount
                    ' is 1100.
                    If e.Row = 1 Then
                        flxal.Item(grdal.Row, fcolentry.onamt) = txt_bal.Text
                    Else
                        flxal.Item(grdal.Row, fcolentry.onamt) = flxal.GetDataDisplay(e.Row - 1, fcolentry.bbal)

                    End If
                    ' The row's amount is worked out from the stored formula before balances are
                    ' recomputed, so CalulateBal sees the new amount.
                    CalculateALAmount(e.Row, e.Col, grdal.Item(e.Row, fcolentry.alformula))

                    CalulateBal()

                Else
                    ' For an unknown description, the row's settings are blanked or zeroed and the
                    ' cells from type through balance are set back to a white background. The
                    ' cursor returns to the type column so the entry can be retyped.
                    grdal.Item(e.Row, fcolentry.srno) = Format(e.Row, "000")
                    grdal.Item(e.Row, fcolentry.types) = ""
                    grdal.Item(e.Row, fcolentry.rate) = 0
                    grdal.Item(e.Row, fcolentry.onamt) = 0
                    grdal.Item(e.Row, fcolentry.alid) = 0
                    grdal.Item(e.Row, fcolentry.alacid) = 0
                    grdal.Item(e.Row, fcolentry.alacpost) = "0"
                    grdal.Item(e.Row, fcolentry.alformula) = ""
                    grdal.Item(e.Row, fcolentry.alcalwithbill) = "0"

                    grdal.Item(e.Row, fcolentry.alBehavior) = ""
                    grdal.Item(e.Row, fcolentry.aloutput) = ""

                    grdal.Item(e.Row, fcolentry.alsourcevalue) = ""
                    With grdal.GetCellRange(e.Row, fcolentry.types, e.Row, fcolentry.bbal)
                        .StyleNew.BackColor = Color.White
                    End With

                    grdal.Col = fcolentry.types
                End If

            ElseIf e.Col = fcolentry.amt Then
                CalculateALAmount(e.Row, e.Col, grdal.Item(e.Row, fcolentry.alformula))
                CalulateBal()
                ' A zero balance means the bill is settled: focus moves to numedtamt, chkstst is
                ' ticked and no row is added. Otherwise chkstst is cleared and entry moves down,
                ' with a new row appended only after the last row.
                If Val(grdal.GetDataDisplay(e.Row, fcolentry.bbal)) = 0.0 Then
                    numedtamt.Select()
                    numedtamt.Focus()

                    chkstst.Checked = True
                    ' "00/00/0000" is the empty mask value; in both branches it is replaced by
                    ' today's date in dd/MM/yyyy form.
                    If txtmsk_Date.Text = "00/00/0000" Then
                        txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
                    End If

                Else

                    chkstst.Checked = False
                    If txtmsk_Date.Text = "00/00/0000" Then
                        txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
                    End If
                    If e.Row = grdal.Rows.Count - 1 Then
                        InsertNewRowAtLast()
                    Else
                        grdal.Row = e.Row + 1
                        grdal.Col = fcolentry.types
                    End If

                End If

            ElseIf e.Col = fcolentry.rate Then
                ' A rate edit only advances the cursor and triggers no recalculation.
                grdal.Col = e.Col + 1

            Else
                ' Every other column recalculates the row and all balances, then advances one
                ' column.
                CalculateALAmount(e.Row, e.Col, grdal.Item(e.Row, fcolentry.alformula))

                CalulateBal()
                grdal.Col = e.Col + 1

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "flx_rec_entry_AfterEdit")
        Finally
            drsal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes each row's running balance and the net add/less total. The start value is net
    ''' minus paid, old part, rg and trgp: 10000 - 2000 - 500 - (300 + 200) = 7000.
    ''' </summary>
    Private Sub CalulateBal()
        Dim dtotalsetamt As Double = 0.0
        Dim tmpBal As Double = 0.0
        Dim dAddLTotal As Double = 0.0

        Try
            dtotalsetamt = Val(txt_netamt.Text) - Val(txt_paid.Text) - Val(TXT_OLD_PART.Text) - (Val(txt_rg.Text) + Val(txt_trgp.Text))
            With flxal
                For rowindex As Int32 = 1 To .Rows.Count - 1
                    ' Rows with a zero or negative amount are skipped entirely, and their balance
                    ' cell keeps its old value.
                    If Val(.GetDataDisplay(rowindex, fcolentry.amt)) > 0 Then

                        ' Row 1 starts from the settlement amount, and later rows build on tmpBal
                        ' carried from earlier rows. From 7000, a row-1 "ADD" of 500 gives 7500,
                        ' and a row-2 discount of 200 gives 7300, with a total of +300.
                        If rowindex = 1 Then
                            Select Case .GetDataDisplay(rowindex, fcolentry.alBehavior).ToUpper()

                                Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                    tmpBal = dtotalsetamt + Val(.GetDataDisplay(rowindex, fcolentry.amt))
                                    dAddLTotal += Val(.GetDataDisplay(rowindex, fcolentry.amt))

                                ' TDS and ADVANCE rows change neither the balance nor the total,
                                ' but the unchanged balance is still written to their row.
                                Case "TDS", "ADVANCE"

                                Case Else
                                    tmpBal = dtotalsetamt - Val(.GetDataDisplay(rowindex, fcolentry.amt))
                                    dAddLTotal -= Val(.GetDataDisplay(rowindex, fcolentry.amt))
                            End Select
                        Else
                            Select Case .GetDataDisplay(rowindex, fcolentry.alBehavior).ToUpper()
                                Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                    tmpBal += Val(.GetDataDisplay(rowindex, fcolentry.amt))
                                    dAddLTotal += Val(.GetDataDisplay(rowindex, fcolentry.amt))

                                Case "TDS", "ADVANCE"

                                Case Else
                                    tmpBal -= Val(.GetDataDisplay(rowindex, fcolentry.amt))
                                    dAddLTotal -= Val(.GetDataDisplay(rowindex, fcolentry.amt))
                            End Select
                        End If

                        .Item(rowindex, fcolentry.bbal) = tmpBal
                        ' txt_tal is updated only while the posting combo's second entry is
                        ' selected.
                        If cmb_postjv.SelectedIndex = 1 Then
                            txt_tal.Text = dAddLTotal
                        End If

                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalulateBal")
        End Try
    End Sub

End Class
