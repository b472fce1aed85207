' Handles edits in the bill-entries grid of the payment form, turning a typed or picked bill
' number into a filled bill row. The AfterEdit handler branches on the edited column. Bill numbers
' are checked for duplicates, searched as purchase bills, and picked through the account lister
' when several match or none was typed. The filled row then either opens the RG sub-list panel,
' fed by GetRGBills, or goes on to the single-post check and AdJustDirectBill. `_bnoBeforeEdit` is
' captured at StartEdit so AfterEdit can put the old bill number back on rows that already carry a
' trid.
Imports GARRETRA.Options
Imports SAExpressionEvalutor.Evaluator
Imports RaldaDor.Services

Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.VoucherAPI.API
Imports GARRETRA.SQLHelper
Imports Microsoft.Win32

Imports GARRETRA.Listers
Imports accountLister
Imports GARRETRA.xNarate
Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

#Region "declaration..."

#End Region

   ''' <summary>
   ''' Bill number shown in the row before the current edit began, written only when the bno column
   ''' starts editing.
   ''' </summary>
   Private _bnoBeforeEdit As String = ""

   ''' <summary>
   ''' Runs before AfterEdit, so the old value is saved before the grid commits the new one.
   ''' </summary>
   Private Sub flx_bills_entries_StartEditBno(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_bills_entries.StartEdit
      If e.Col = fcolbills.bno Then _bnoBeforeEdit = flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno)
   End Sub

   ''' <summary>
   ''' Dispatches on the edited column: rg, bno, bill_AL_Post_JV, fullpaid, or any other column,
   ''' which only recomputes the bal cell. The three company options are read again on every edit,
   ''' so option changes apply at once. Errors go to Exceptions under this method's name, and `dt`
   ''' is always disposed.
   ''' </summary>
   Private Sub flx_child_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_bills_entries.AfterEdit
      Dim dt As New DataTable
      Dim AskRg As Boolean = False
      Dim ShowOnlyAllgrpBIll As Boolean = False
      Try
         Dim ShowAllgrp As Boolean = False
         Using StngOpt As New GARRETRA.Options.GetOption(_coid, _AcYear, conn)
            ShowAllgrp = StngOpt.CO_SHWALL_GRPCO_BILLS = "1"
            AskRg = (StngOpt.CO_PAY_RG_LIST = "1")
            ShowOnlyAllgrpBIll = (StngOpt.CO_PAY_SHOW_HINW_BIL = "1")
         End Using

         ' When the RG option is on, bills are loaded for the current main-grid row. If any are
         ' found, the RG panel opens and the handler returns, leaving focus in that panel.
         If e.Col = fcolbills.rg Then
            If AskRg Then
               Dim blShow As Boolean = GetRGBills(flx_main.Row)
               If blShow Then
                  ShowRgSubList(True, e.Row)
                  Return
               Else
                  ' No RG bills were found, or the option is off, so the cursor moves on to the
                  ' bill_AL_Post_JV column.
                  flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
               End If
            Else
               flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
            End If

         ElseIf e.Col = fcolbills.bno Then
            ' A blank bill number or "0" skips the search and opens the full lister in the Else
            ' branch further down.
            If flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno).Trim.Length > 0 AndAlso Not flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno) = "0" Then
               ' CheckDuplicateBill returning True means another row already holds this bill. The
               ' Else branch then clears the bno and Billid cells.
               If Not CheckDuplicateBill(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno), e.Row) Then
                  ' Searches purchase bills by the typed number. The search is narrowed by the
                  ' row's party id, where Val turns a blank cell into 0, and by the two show
                  ' options.
                  dt = Services.SearchBill(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno),
                                           Fetch.BillTypes.PurchaseBill, _coid, conn, ShowAllgrp, ShowHndInwBills:=ShowOnlyAllgrpBIll, party:=Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.partyid))).Tables(0)
                  If dt.Rows.Count = 0 Then
                     MessageBox.Show("Bill number doesn't exist or that may be paid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                  ElseIf dt.Rows.Count > 1 Then
                     Dim Rst As DataTable = New DataTable
                     Using lister As New accountLister.listerfrm
                        Try
                           Rst = lister.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.BillStatus,
                                                                           flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno).Trim,
                                                                           COMPANY_DESIMALS_FORMAT,
                                                                           _coid, conn, 0, "", accountLister.listerfrm.BillEnum.AdAdjusted, , accountLister.listerfrm.BillStatEnum.Pending, ShowAllgrp,
                                                                           , _AcYear, showOnlysamebills:=ShowOnlyAllgrpBIll)

                           ' Every returned row is written into the same grid row, so when the
                           ' lister returns more than one, the last one's values stay on the row.
                           For Each R As DataRow In Rst.Rows
                              ' A trid above zero keeps the saved bill on the row.
                              If Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.trid)) > 0 Then
                                 MessageBox.Show("You can't not reload data in edit mode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                 ' Puts back the bill number saved in StartEdit, undoing the
                                 ' user's edit on a row that is already saved.
                                 flx_bills_entries.Item(e.Row, fcolbills.bno) = _bnoBeforeEdit
                              Else
                                 flx_bills_entries.Item(e.Row, fcolbills.bno) = R.Item("Bill")
                                 flx_bills_entries.Item(e.Row, fcolbills.Billid) = R.Item("billid")
                                 flx_bills_entries.Item(e.Row, fcolbills.voucher) = R.Item("Voucher")
                                 flx_bills_entries.Item(e.Row, fcolbills.menutype) = R.Item("MenuType")
                                 flx_bills_entries.Item(e.Row, fcolbills.eptid) = R.Item("eptid")
                                 flx_bills_entries.Item(e.Row, fcolbills.party) = R.Item("account")
                                 flx_bills_entries.Item(e.Row, fcolbills.partyid) = R.Item("trnasid")
                                 ' Days from the bill date to the main row's voucher date. A bill
                                 ' dated 10 days before the voucher date gives 10, and a bill
                                 ' dated after it gives a negative number.
                                 flx_bills_entries.Item(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, DateTime.Parse(R.Item("dates")), DateTime.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))
                                 GetBillInfo(flx_bills_entries.Item(e.Row, fcolbills.Billid), e.Row)
                              End If

                              ' With the RG option on, the user is sent to the rg column.
                              ' Otherwise the RG panel is hidden and the bill's ept decides the
                              ' next step. A single-post ept marks the row "YES" and adjusts at
                              ' once; otherwise the cursor moves to bill_AL_Post_JV to be
                              ' answered.
                              If AskRg Then
                                 flx_bills_entries.Col = fcolbills.rg

                              Else
                                 ShowRgSubList(False, 0)
                                 If CheckEptSinglePost(CInt(flx_bills_entries.Item(e.Row, fcolbills.eptid))) = True Then
                                    flx_bills_entries.Item(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                                    AdJustDirectBill(e.Row)
                                 Else
                                    flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                                 End If
                              End If
                           Next

                        Catch ex As Exception
                           MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Finally
                           Rst.Dispose()
                           lister.Dispose()
                        End Try
                     End Using

                  Else
                     ' Exactly one match: the same saved-row guard as above, then the columns are
                     ' filled from the search result, whose column names differ from the lister's.
                     If Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.trid)) > 0 Then
                        MessageBox.Show("You can't not reload data in edit mode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        flx_bills_entries.Item(e.Row, fcolbills.bno) = _bnoBeforeEdit
                     Else
                        flx_bills_entries.Item(e.Row, fcolbills.bno) = dt.Rows(0).Item("Bill")
                        flx_bills_entries.Item(e.Row, fcolbills.Billid) = dt.Rows(0).Item("BillTransID")
                        flx_bills_entries.Item(e.Row, fcolbills.voucher) = dt.Rows(0).Item("VoucherNo")
                        flx_bills_entries.Item(e.Row, fcolbills.menutype) = dt.Rows(0).Item("MenuType")
                        flx_bills_entries.Item(e.Row, fcolbills.eptid) = dt.Rows(0).Item("eptid")
                        flx_bills_entries.Item(e.Row, fcolbills.party) = dt.Rows(0).Item("AcName")
                        flx_bills_entries.Item(e.Row, fcolbills.partyid) = dt.Rows(0).Item("AccTransID")
                        flx_bills_entries.Item(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, DateTime.Parse(dt.Rows(0).Item("BillDate")), DateTime.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))
                        GetBillInfo(flx_bills_entries.Item(e.Row, fcolbills.Billid), e.Row)
                     End If
                     If AskRg Then
                        flx_bills_entries.Col = fcolbills.rg

                     Else
                        ShowRgSubList(False, 0)
                        If CheckEptSinglePost(CInt(flx_bills_entries.Item(e.Row, fcolbills.eptid))) = True Then
                           flx_bills_entries.Item(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                           AdJustDirectBill(e.Row)
                        Else
                           flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                        End If
                     End If
                  End If

               Else
                  MessageBox.Show("Referred Bill, " & flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno) & " already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                  flx_bills_entries.Item(e.Row, fcolbills.bno) = ""
                  flx_bills_entries.Item(e.Row, fcolbills.Billid) = 0
               End If

            Else
               ' No bill number was typed, so the lister shows all bills for the row's party, and
               ' the bill numbers on the other rows are passed to it. Unlike the typed path, the
               ' voucher, party and partyid cells are not refilled and no trid check runs.
               Dim LstBills As DataTable = New DataTable
               Using lister As New accountLister.listerfrm
                  Try
                     LstBills = lister.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.BillStatus,
                                                                        "",
                                                                        COMPANY_DESIMALS_FORMAT,
                                                                        _coid, conn,
          Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.partyid)),
                                                                        "", accountLister.listerfrm.BillEnum.AdAdjusted,
                                                                        SelectedBills(e.Row),
                                                                        accountLister.listerfrm.BillStatEnum.All, ShowAllgrp,
                                                                        , _AcYear, showOnlysamebills:=ShowOnlyAllgrpBIll)
                     If LstBills.Rows.Count > 0 Then
                        For Each R As DataRow In LstBills.Rows
                           flx_bills_entries.Item(e.Row, fcolbills.bno) = R.Item("Bill")
                           flx_bills_entries.Item(e.Row, fcolbills.Billid) = R.Item("billid")
                           flx_bills_entries.Item(e.Row, fcolbills.menutype) = R.Item("MenuType")
                           flx_bills_entries.Item(e.Row, fcolbills.eptid) = R.Item("eptid")
                           flx_bills_entries.Item(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, DateTime.Parse(R.Item("DATES")), DateTime.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))
                        Next
                        ' GetBillInfo runs once after the loop, on whatever Billid the last
                        ' returned row left in the cell.
                        GetBillInfo(flx_bills_entries.Item(e.Row, fcolbills.Billid), e.Row)
                        If AskRg Then
                           flx_bills_entries.Col = fcolbills.rg

                        Else
                           ShowRgSubList(False, 0)
                           If CheckEptSinglePost(CInt(flx_bills_entries.Item(e.Row, fcolbills.eptid))) = True Then
                              flx_bills_entries.Item(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                              AdJustDirectBill(e.Row)
                           Else
                              flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                           End If
                        End If
                     End If

                  Catch ex As Exception
                     MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader [bills_entries]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                  Finally
                     LstBills.Dispose()
                     lister.Dispose()
                  End Try
               End Using
            End If

         ElseIf e.Col = fcolbills.bill_AL_Post_JV Then
            ' Editing the bill_AL_Post_JV answer itself reruns the adjustment using the new value.
            AdJustDirectBill(e.Row)
         ElseIf e.Col = fcolbills.fullpaid Then
            ' Passes the bill id, the row id and whether the fullpaid box is now ticked.
            Update_bill_Tble_FullPaid(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.Billid), flx_bills_entries.GetDataDisplay(e.Row, fcolbills.rowid), flx_bills_entries.GetCellCheck(e.Row, fcolbills.fullpaid) = CheckEnum.Checked)
         Else
            flx_bills_entries.Item(e.Row, fcolbills.bal) = GetBillBalanceAmt()
         End If

      Catch ex As Exception
         Exceptions(ex.Message, "flx_child_AfterEdit")
      Finally
         dt.Dispose()
      End Try
   End Sub
   ''' <summary>
   ''' Returns True when the EPT master entry for `eptid` has singlePost "1". With several rows, the
   ''' last row decides. No rows or an error gives False.
   ''' </summary>
   Private Function CheckEptSinglePost(eptid As Integer) As Boolean
      Dim bl As Boolean = False
      Try
         For Each r As DataRow In Services.GetEPTMasterEntries(eptid, conn).Rows
            bl = IIf(r.Item("singlePost") = "1", True, False)
         Next
      Catch ex As Exception
         Exceptions(ex.Message, "CheckEptSinglePost")
      End Try
      Return bl
   End Function
   ''' <summary>
   ''' Fills RgGrid with bills whose MenuType lies from 600 to 699 and whose upd is '0'. The bills
   ''' must belong to any account sharing an AcGrpID with the party on main-grid row `mrow`, within
   ''' the current company, and are ordered by date and voucher. Returns True only when at least one
   ''' bill was loaded.
   ''' </summary>
   Private Function GetRGBills(ByVal mrow As Integer) As Boolean
      Dim blok As Boolean = False
      Dim MainAcID As Integer = Val(flx_main.GetDataDisplay(mrow, fcolMain.partyid))
      Dim sql As String = ""
      Dim data As New DataTable
      Try
         ' The wait cursor is reset in Finally, so it is restored even when the query fails.
         Cursor = Cursors.WaitCursor
         sql = "SELECT billmaster.`TrnasID` AS BID,billmaster.BillDate AS BDT,billmaster.VoucherNo AS VHNO,billmaster.Bill AS BNO,billmaster.NetAmount as AMOUNT, CONCAT(IFNULL(PARTY.AcName,SPACE(1)),'  [',IFNULL(PARTY.`accode`,SPACE(1)), ']') AS PARTY,IFNULL(PARTY.`TrnasID`,0) AS PARTYID FROM billmaster " &
                    "LEFT JOIN accountmaster PARTYGRP ON (PARTYGRP.TrnasID = billmaster.AcTrnasID)" &
                    "LEFT JOIN accountmaster PARTY ON (billmaster.AcTrnasID = PARTY.TrnasID)  " &
                    "LEFT JOIN accountmaster ON (accountmaster.AcGrpID = PARTYGRP.AcGrpID) " &
                    "WHERE (accountmaster.TrnasID =" & MainAcID & ") AND " &
                    "(billmaster.CoID=" & _coid & ") AND " &
                    "(billmaster.MenuType BETWEEN 600 AND 699) AND " &
                    "(billmaster.`upd`='0') " &
                    "ORDER BY billmaster.BillDate,billmaster.VoucherNo;"
         Using da As New MySqlDataAdapter(sql, conn)
            da.Fill(data)
         End Using

         If data.Rows.Count > 0 Then
            Dim ix As Integer = 0
            With RgGrid
               ' Row 0 is the header, so data rows go from 1 to the result count. For example, 3
               ' bills give Rows.Count 4.
               .Rows.Count = data.Rows.Count + 1
               For Each RW As DataRow In data.Rows
                  ix += 1
                  ' Every loaded bill starts unselected in the SEL column.
                  .SetCellCheck(ix, frgcols.SEL, CheckEnum.Unchecked)
                  .Item(ix, frgcols.BDT) = RW.Item("BDT")
                  .Item(ix, frgcols.BID) = RW.Item("BID")
                  .Item(ix, frgcols.BNO) = RW.Item("BNO")
                  .Item(ix, frgcols.AMOUNT) = RW.Item("AMOUNT")
                  .Item(ix, frgcols.PARTY) = RW.Item("PARTY")
                  .Item(ix, frgcols.PARTYID) = RW.Item("PARTYID")
                  .Item(ix, frgcols.VHNO) = RW.Item("VHNO")
               Next
            End With
            blok = True
         Else
            ' Cuts the grid back to the header row so bills from an earlier load do not stay
            ' visible.
            RgGrid.Rows.Count = 1
         End If

      Catch ex As Exception
         blok = False
         Exceptions(ex.Message, "GetRGBills")
      Finally
         data.Dispose()
         Cursor = Cursors.Default
      End Try
      Return blok
   End Function

   ''' <summary>
   ''' Shows or hides the GP_RG_DATA panel. When shown, it sits under the rg cell of grid row
   ''' `mRow`, offset by a few pixels. Tag keeps the target row, and the first SEL cell takes focus.
   ''' Hiding sets Tag to 0.
   ''' </summary>
   Private Sub ShowRgSubList(ByVal mShow As Boolean, ByVal mRow As Integer)
      Try
         If mShow Then
            GP_RG_DATA.Left = flx_bills_entries.Cols(fcolbills.rg).Left + 4
            GP_RG_DATA.Top = flx_bills_entries.Top + (flx_bills_entries.GetCellRect(mRow, fcolbills.rg).Top) + 21
            GP_RG_DATA.BringToFront()
            GP_RG_DATA.Visible = True
            GP_RG_DATA.Tag = mRow
            RgGrid.Col = frgcols.SEL
            RgGrid.Row = 1
            RgGrid.Focus()
         Else
            GP_RG_DATA.Tag = 0
            GP_RG_DATA.Visible = False
         End If
      Catch ex As Exception
         Exceptions(ex.Message, "ShowRgSubList")
      End Try
   End Sub
   ''' <summary>
   ''' Builds a comma-separated list of quoted, escaped bill numbers from every grid row except
   ''' `mRow`, for the lister call. Rows 1 to 3 holding "A1", the edited row and "C3" give
   ''' 'A1','C3'. A blank row adds '', and if no other row exists the result is ''.
   ''' </summary>
   Private Function SelectedBills(ByVal mRow As Integer) As String
      Dim str As String = ""
      Try
         With flx_bills_entries
            For ix As Integer = 1 To .Rows.Count - 1
               If ix = mRow Then Continue For
               str = str & "'" & Global.MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(ix, fcolbills.bno)) & "',"
            Next
         End With
         ' Drops the trailing comma. The '' fallback keeps the text from ever being empty.
         If str.Trim.Length = 0 Then str = "''" Else str = Mid(str, 1, str.Length - 1)

      Catch ex As Exception
         Exceptions(ex.Message, "SelectedBills")
      End Try
      Return str
   End Function
   ''' <summary>
   ''' Applies the row's bill_AL_Post_JV answer: "YES" stores "1" and calls LoadAddLessDesc(True),
   ''' anything else stores "0" and passes the bill id. It then moves on to the payment-entry grid.
   ''' The two Convert.ToInt32 calls run before the Try, so a non-numeric Billid or rowid raises to
   ''' the caller.
   ''' </summary>
   Private Sub AdJustDirectBill(ByVal mrow As Integer)
      Dim BillTransID As Integer = Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.Billid))
      Dim BillRowID As Integer = Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.rowid))
      Try
         ' Both labels name the bill being adjusted, for the previous-payments and payments panes.
         lbl_previous.Text = "Previous Payments of Bill " + flx_bills_entries.Item(mrow, fcolbills.bno)
         lbl_receips.Text = "Payments of Bill " + flx_bills_entries.Item(mrow, fcolbills.bno)

         If flx_bills_entries.Item(mrow, fcolbills.bill_AL_Post_JV) = "YES" Then
            Update_bill_Tble_Post_AS_JV(BillTransID, BillRowID, "1")
            LoadAddLessDesc(True)

         Else
            Update_bill_Tble_Post_AS_JV(BillTransID, BillRowID, "0")
            LoadAddLessDesc(Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.Billid)))

         End If
         ' If payment rows exist, the first one's types column takes focus. Otherwise a new row is
         ' added, linked by the bill row's rowid, where Val turns a blank into 0.
         If flx_pay_entry.Rows.Count > 1 Then
            flx_pay_entry.Row = 1
            flx_pay_entry.Col = fcolentry.types
            flx_pay_entry.Focus()
         Else
            InsertNewRowAtLast(flx_pay_entry, Val(flx_bills_entries.GetDataDisplay(mrow, fcolbills.rowid)))
         End If

      Catch ex As Exception
         MessageBox.Show(ex.Message, My.Application.Info.Title & " - AdJustDirectBill", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End Try
   End Sub

End Class
