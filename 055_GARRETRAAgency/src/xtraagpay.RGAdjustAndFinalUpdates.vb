' Matches the grid's RGB rows against the pending RGP total and writes the grid's amounts back to
' the database. AdjustRG gets the RGP total from GetTotalRGP and passes it row by row to
' AdjustRGAMT, which uses it up through a ByRef argument. AdjustRG then colours each touched row
' and sets its save_flg. FinalUpdates later reads those flags to update recdtrn_trans_ag and the
' matching garretra_agency rows, and sums the grid into the billmaster row keyed by flx_entry.Tag.
' Each routine shows a warning tagged with its bracketed name on an exception and keeps whatever
' it had built up.
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

#Region "DataMembers"

#End Region

#Region "Functions"

    ''' <summary>
    ''' Spreads the RGP total over the RGB rows. If one RGB row's old_val equals that total exactly,
    ''' only that row is touched; otherwise every RGB row is processed in grid order while the
    ''' remaining total shrinks.
    ''' </summary>
    Private Sub AdjustRG()

        ' Only RGP rows not yet saved (trid 0) count toward this total, and they are summed by
        ' their old_val column.
        Dim tmprg As Double = GetTotalRGP()
        Dim orgamt As Double = 0
        Dim fromrow As Integer = 0
        Dim torow As Integer = 0

        Try

            With flx_entry
                .Redraw = False
                ' Loops start at row 1 so row 0 is skipped. Exit For keeps the first exact match,
                ' so a second RGB row with the same old_val is left alone.
                For rn As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(rn, fcolent.ALBehavior).Trim.ToUpper = "RGB" Then
                        If Val(.GetDataDisplay(rn, fcolent.old_val)) = tmprg Then
                            fromrow = rn
                            torow = rn
                            Exit For
                        End If
                    End If
                Next rn

                ' No exact match leaves fromrow at 0, so the range is widened to every row.
                ' Non-RGB rows in it are then skipped by the test below.
                If fromrow = 0 Then
                    fromrow = 1
                    torow = .Rows.Count - 1
                End If

                For rn As Integer = fromrow To torow
                    If .GetDataDisplay(rn, fcolent.ALBehavior).Trim.ToUpper = "RGB" Then
                        If Val(.GetDataDisplay(rn, fcolent.amt)) > 0 Then
                            ' Once tmprg reaches 0, every later RGB row in the range is set back
                            ' to its old_val. The earlier rows that used up the total keep their
                            ' reduced amounts.
                            If tmprg = 0 Then
                                .Item(rn, fcolent.onamt) = Val(.GetDataDisplay(rn, fcolent.old_val))
                                .Item(rn, fcolent.amt) = Val(.GetDataDisplay(rn, fcolent.old_val))
                            Else
                                ' tmprg is passed ByRef and comes back smaller. With old_val 200,
                                ' 400 and 100 against a total of 300, the amounts become 0 (300
                                ' left), then 300 (0 left), then 100 restored.
                                orgamt = AdjustRGAMT(Val(.GetDataDisplay(rn, fcolent.old_val)), tmprg)
                                .Item(rn, fcolent.onamt) = orgamt
                                .Item(rn, fcolent.amt) = orgamt
                            End If
                            ' This tests the amount just written, not the one read at the top of
                            ' the branch. A fully absorbed row is shown in brown bold, a changed
                            ' row in chocolate bold, and an unchanged row in black regular.
                            If Val(.GetDataDisplay(rn, fcolent.amt)) = 0 Then
                                .GetCellRange(rn, fcolent.type, rn, .Cols.Count - 1).StyleNew.ForeColor = Color.Brown
                                .GetCellRange(rn, fcolent.type, rn, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, Font.Size, FontStyle.Bold)
                                ' save_flg is set to 1 in all three branches, so FinalUpdates
                                ' rewrites every processed row, including unchanged ones.
                                .Item(rn, fcolent.save_flg) = 1
                            Else
                                If Val(.GetDataDisplay(rn, fcolent.old_val)) <> Val(.GetDataDisplay(rn, fcolent.amt)) Then
                                    .GetCellRange(rn, fcolent.type, rn, .Cols.Count - 1).StyleNew.ForeColor = Color.Chocolate
                                    .GetCellRange(rn, fcolent.type, rn, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, Font.Size, FontStyle.Bold)
                                    .Item(rn, fcolent.save_flg) = 1
                                Else
                                    .GetCellRange(rn, fcolent.type, rn, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                                    .GetCellRange(rn, fcolent.type, rn, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, Font.Size, FontStyle.Regular)
                                    .Item(rn, fcolent.save_flg) = 1
                                End If
                            End If
                        Else
                            ' A row whose amount is already 0 or less is only restored when no RGP
                            ' total is left. Otherwise it keeps its amount, style and flag.
                            If tmprg = 0 Then
                                .Item(rn, fcolent.onamt) = Val(.GetDataDisplay(rn, fcolent.old_val))
                                .Item(rn, fcolent.amt) = Val(.GetDataDisplay(rn, fcolent.old_val))
                                .GetCellRange(rn, fcolent.type, rn, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                                .GetCellRange(rn, fcolent.type, rn, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, Font.Size, FontStyle.Regular)
                                .Item(rn, fcolent.save_flg) = 1
                            End If
                        End If
                        ' CalculateBal runs once for each RGB row in the range, after that row has
                        ' been updated.
                        CalculateBal()
                    End If
                Next
                .Redraw = True
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[AdjustRG]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Takes as much of totalRGP as it can out of one row's amount, and returns what is left of
    ''' that row.
    ''' </summary>
    Private Function AdjustRGAMT(prg_amount As Double, ByRef totalRGP As Double) As Double

        Dim tmprg As Double = 0
        Try
            ' A zero amount gets the whole remaining total as its result, and the caller's total
            ' drops to 0.
            If prg_amount = 0 Then
                tmprg = totalRGP
                totalRGP = 0
            ElseIf prg_amount <= totalRGP Then
                totalRGP = totalRGP - prg_amount
                tmprg = 0
            ElseIf prg_amount >= totalRGP Then
                totalRGP = prg_amount - totalRGP
                tmprg = totalRGP
                totalRGP = 0
            Else
                tmprg = totalRGP
                totalRGP = 0
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[AdjustRGAMT]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return tmprg
    End Function

    ''' <summary>
    ''' With oldonly True, this sums amt over saved RGB rows (trid above 0). Otherwise it sums amt
    ''' over RGB rows with a positive amount, whether or not they are saved.
    ''' </summary>
    Private Function GetTotalRGB(oldonly As Boolean) As Double
        Dim tmprg As Double = 0
        Try
            With flx_entry
                For rn As Integer = 1 To .Rows.Count - 1

                    If oldonly = True Then
                        If Val(.GetDataDisplay(rn, fcolent.trid)) > 0 Then
                            If .GetDataDisplay(rn, fcolent.ALBehavior).Trim.ToUpper = "RGB" Then
                                tmprg += Val(.GetDataDisplay(rn, fcolent.amt))
                            End If
                        End If
                    Else
                        If Val(.GetDataDisplay(rn, fcolent.amt)) > 0 Then
                            If .GetDataDisplay(rn, fcolent.ALBehavior).Trim.ToUpper = "RGB" Then
                                tmprg += Val(.GetDataDisplay(rn, fcolent.amt))
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalRGB]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return tmprg
    End Function

    ''' <summary>
    ''' Sums old_val, not amt, over unsaved RGP rows. AdjustRG depends on this being the
    ''' pre-adjustment figure.
    ''' </summary>
    Private Function GetTotalRGP() As Double
        Dim tmprg As Double = 0
        Try
            With flx_entry
                For rn As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(rn, fcolent.trid)) = 0 Then
                        If .GetDataDisplay(rn, fcolent.ALBehavior).Trim.ToUpper = "RGP" Then
                            tmprg += Val(.GetDataDisplay(rn, fcolent.old_val))
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalRGP]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return tmprg
    End Function

    ''' <summary>
    ''' Same as GetTotalRGP, but counts both RGP and RGB rows, again only unsaved ones and by
    ''' old_val.
    ''' </summary>
    Private Function GetTotalRG() As Double
        Dim tmprg As Double = 0
        Try
            With flx_entry
                For rn As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(rn, fcolent.trid)) = 0 Then
                        Select Case .GetDataDisplay(rn, fcolent.ALBehavior).Trim.ToUpper
                            Case "RGP", "RGB"
                                tmprg += Val(.GetDataDisplay(rn, fcolent.old_val))
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalRG]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return tmprg
    End Function

    ''' <summary>
    ''' Writes flagged rows to the database, then sums the grid into the bill's header. It returns
    ''' True only if the billmaster update succeeds. Any error, including an unparsable TXT_DATE,
    ''' gives False.
    ''' </summary>
    Private Function FinalUpdates(Optional removevh As Boolean = False) As Boolean
        Dim done As Boolean = False
        Dim qrystr As String = ""
        Dim wherestr As String = ""
        Dim tid As Integer = 0
        Dim uact As Boolean = False
        Dim tot_rgb As Double = 0
        Dim tot_rgp As Double = 0
        Dim tot_al As Double = 0
        Dim tot_outamt As Double = 0
        Dim tot_recamt As Double = 0
        Dim paid_back As Boolean = False

        Try
            With flx_entry
                For rn As Integer = 1 To (.Rows.Count - 1)
                    ' Only rows flagged by AdjustRG are written. Each row's transaction is located
                    ' by its trid.
                    If Val(.GetDataDisplay(rn, fcolent.save_flg)) = 1 Then
                        qrystr = "update recdtrn_trans_ag set intperoronamt=" & Val(.GetDataDisplay(rn, fcolent.amt)) & ",cramount=" & Val(.GetDataDisplay(rn, fcolent.amt)) & " where trnasid=" & Val(.GetDataDisplay(rn, fcolent.trid)) & ";"
                        uact = _SERVICES.ExecuteQuery(qrystr, True, _CONN)
                        If uact = True Then
                            ' The two garretra_agency rows linked to the transaction differ only
                            ' in rectype. rectype 1 receives the amount as cramount and rectype 2
                            ' as dramount, and both are marked tallied and stamped with the slip
                            ' text.
                            For alrow As Integer = 1 To 2
                                If alrow = 1 Then
                                    ' The lookup matches on menutype from 3001 up to MENU_TYPE,
                                    ' plus bcd from temp_id and slipid. The results of these
                                    ' ledger updates are not checked.
                                    wherestr = "(menutype between 3001 and " & MENU_TYPE.ToString & ") and (bcd=" & Val(.GetDataDisplay(rn, fcolent.temp_id)).ToString & ") and (slipid=" & Val(.GetDataDisplay(rn, fcolent.slipid)).ToString & ") and (rectype=" & alrow.ToString & ")"
                                    tid = _SERVICES.EntryExist("garretra_agency", wherestr, _CONN, False)
                                    qrystr = "update garretra_agency set tallied='" & LEDGER_TALLIED & "',slips='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_slip.Text) & "',cramount=" & Val(.GetDataDisplay(rn, fcolent.amt)).ToString & " where trnasid=" & tid & ";"
                                    _SERVICES.ExecuteQuery(qrystr, True, _CONN)
                                Else
                                    wherestr = "(menutype between 3001 and " & MENU_TYPE.ToString & ") and (bcd=" & Val(.GetDataDisplay(rn, fcolent.temp_id)).ToString & ") and (slipid=" & Val(.GetDataDisplay(rn, fcolent.slipid)).ToString & ") and (rectype=" & alrow.ToString & ")"
                                    tid = _SERVICES.EntryExist("garretra_agency", wherestr, _CONN, False)
                                    qrystr = "update garretra_agency set tallied='" & LEDGER_TALLIED & "',slips='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_slip.Text) & "',dramount=" & Val(.GetDataDisplay(rn, fcolent.amt)).ToString & " where trnasid=" & tid & ";"
                                    _SERVICES.ExecuteQuery(qrystr, True, _CONN)
                                End If
                            Next
                        End If
                    End If
                Next

                ' Only positive amounts are counted. typeid 0 rows are received amounts, typeid -1
                ' rows are outstanding amounts, and all other rows are split by ALBehavior.
                For rn As Integer = 1 To (.Rows.Count - 1)
                    If Val(.GetDataDisplay(rn, fcolent.amt)) > 0 Then
                        Select Case Val(.GetDataDisplay(rn, fcolent.typeid))
                            Case 0
                                paid_back = True
                                tot_recamt += Val(.GetDataDisplay(rn, fcolent.amt))
                            Case -1
                                tot_outamt += Val(.GetDataDisplay(rn, fcolent.amt))
                            Case Else
                                Select Case .GetDataDisplay(rn, fcolent.ALBehavior).Trim.ToUpper
                                    Case "RGB"
                                        tot_rgb += Val(.GetDataDisplay(rn, fcolent.amt))
                                    Case "RGP"
                                        tot_rgp += Val(.GetDataDisplay(rn, fcolent.amt))
                                    Case Else
                                        ' Ordinary rows are netted by side. DR 100 and CR 30 give
                                        ' a tot_al of 70.
                                        If .GetDataDisplay(rn, fcolent.DrCr).ToUpper = "DR" Then
                                            tot_al += Val(.GetDataDisplay(rn, fcolent.amt))
                                        Else
                                            tot_al -= Val(.GetDataDisplay(rn, fcolent.amt))
                                        End If
                                End Select
                        End Select
                    End If
                Next
            End With

            done = False
            ' With removevh, recd_dt is set to a fixed literal date and upd to '0'. act_recamt is
            ' tot_recamt only when some typeid 0 row had an amount; otherwise it is copied from
            ' the row's own netamount column.
            If removevh = True Then
                If paid_back = True Then
                    qrystr = "update billmaster set recd_dt='1979/05/26',recpayamount=" & tot_outamt & ",rg_amt=" & tot_rgb & ",rg_paid=" & tot_rgp & ",tot_al=" & tot_al & ",act_recamt=" & tot_recamt & ",bremark='" & GetSelectedBills() & "',upd='0' where trnasid=" & Val(flx_entry.Tag) & "; commit;"
                Else
                    qrystr = "update billmaster set recd_dt='1979/05/26',recpayamount=" & tot_outamt & ",rg_amt=" & tot_rgb & ",rg_paid=" & tot_rgp & ",tot_al=" & tot_al & ",act_recamt=netamount,bremark='" & GetSelectedBills() & "',upd='0' where trnasid=" & Val(flx_entry.Tag) & "; commit;"
                End If
            Else
                ' DateTime.Parse throws on text it cannot read. The Catch then returns False and
                ' no billmaster update is sent.
                Dim stmpdate As String = DateTime.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd")
                qrystr = "update billmaster set recd_dt='" & stmpdate & "',recpayamount=" & tot_outamt & ",rg_amt=" & tot_rgb & ",rg_paid=" & tot_rgp & ",tot_al=" & tot_al & ",act_recamt=" & tot_recamt & ",bremark='" & GetSelectedBills() & "' where trnasid=" & Val(flx_entry.Tag) & "; commit;"
            End If

            ' done becomes True as soon as this update succeeds. Failures in the old-bill reset or
            ' the share update below do not change the result.
            If _SERVICES.ExecuteQuery(qrystr, True, _CONN) = True Then
                done = True
                ' When the primary bill has changed, the old bill's received figures are cleared,
                ' and its menutype 10001 agency rows are untallied only if that clearing succeeds.
                If _OLD_PRIMERY_BILL <> 0 Then
                    If _OLD_PRIMERY_BILL <> _NEW_PRIMERY_BILL Then
                        qrystr = "update billmaster set recd_dt='1979/05/26',recpayamount=" & 0 & ",rg_amt=" & 0 & ",rg_paid=" & 0 & ",tot_al=" & 0 & ",act_recamt=netamount,bremark=' ',upd='0' where trnasid=" & _OLD_PRIMERY_BILL & "; commit;"
                        If _SERVICES.ExecuteQuery(qrystr, True, _CONN) = True Then
                            qrystr = "update garretra_agency set tallied='0',slips=' ' where (billid=" & _OLD_PRIMERY_BILL & ") and (menutype=10001); commit;"
                            _SERVICES.ExecuteQuery(qrystr, True, _CONN)
                        End If
                    End If
                End If
                ' Runs after the saves above, so the database sums it reads include this form's
                ' writes.
                UpdateSharePaymentWithBill()
            End If
        Catch ex As Exception
            done = False
            XtraMessageBox.Show("[FinalUpdates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return done

    End Function

    ''' <summary>
    ''' Splits the total payment across unsaved typeid 0 rows in proportion to their amounts, and
    ''' writes each share to recd_amt_div.
    ''' </summary>
    Private Sub SetSharePaymentWithBill()
        Dim totPayment As Double = GetTotalPayment(True)
        Dim totnet As Double = GetTotalNetAmount(True)
        Dim rfactor As Double = 0
        Dim tmpamt As Double = 0
        Dim tmppay As Double = 0

        Try
            ' Both totals must be positive, so a zero net amount never reaches the division.
            ' Otherwise the existing shares are left unchanged.
            If totPayment > 0 And totnet > 0 Then
                rfactor = totPayment / totnet
                With flx_entry
                    For rn As Integer = 1 To .Rows.Count - 1

                        If Val(.GetDataDisplay(rn, fcolent.trid)) = 0 Then
                            Select Case Val(.GetDataDisplay(rn, fcolent.typeid))
                                Case 0
                                    tmpamt = Val(.GetDataDisplay(rn, fcolent.amt))
                                    tmppay = tmpamt * rfactor
                                    ' Rounded to 3 decimals with midpoints away from zero. A
                                    ' payment of 1000 against a net of 3000 gives a factor of
                                    ' about 0.3333, so an amount of 100 gets 33.333.
                                    .Item(rn, fcolent.recd_amt_div) = Math.Round(tmppay, 3, MidpointRounding.AwayFromZero)
                            End Select
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetSharePaymentWithBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' For each unsaved typeid 0 row, this copies the stored sum of recd_amt_div for that bill into
    ''' billmaster. Values still only in the grid are not counted.
    ''' </summary>
    Private Sub UpdateSharePaymentWithBill()
        Dim billid As Integer = 0
        Dim qrystr As String = ""
        Dim CommRecord As New DataTable
        Dim tmppay As Double = 0

        Try
            With flx_entry
                For rn As Integer = 1 To .Rows.Count - 1

                    If Val(.GetDataDisplay(rn, fcolent.trid)) = 0 Then
                        Select Case Val(.GetDataDisplay(rn, fcolent.typeid))
                            Case 0
                                ' The table is replaced by each GetData call, so Reset only clears
                                ' the instance from the previous row.
                                CommRecord.Reset()
                                tmppay = 0
                                billid = CInt(Val(.GetDataDisplay(rn, fcolent.billid)))
                                ' Grouping by one billid yields at most one row. When no
                                ' transactions exist, there is no row and tmppay stays 0, which
                                ' writes 0 to the bill.
                                qrystr = "select ifnull(sum(recd_amt_div),0) as recd_amt from recdtrn_trans_ag where (typeid=0) and (billid=" & billid & ") group by billid; "
                                CommRecord = _COMNFUNC.GetData(qrystr, _CONN, False)
                                If CommRecord.Rows.Count > 0 Then tmppay = Val(CommRecord.Rows(0).Item("recd_amt"))
                                qrystr = "update billmaster set recd_amt_div=" & tmppay & " where (trnasid=" & billid & "); commit;"
                                _COMNFUNC.ExecuteQry(qrystr, _CONN)
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetSharePaymentWithBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Only the last table returned by GetData is disposed here.
            If IsNothing(CommRecord) = False Then CommRecord.Dispose()
        End Try
    End Sub
#End Region

#Region "Buttons"

    Private Sub btn_print_Click(sender As Object, e As EventArgs) Handles btn_print.Click
        PrintCall()
    End Sub

#End Region

End Class
