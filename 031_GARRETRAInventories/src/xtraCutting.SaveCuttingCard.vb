' Validates, saves, clears and prints a cutting card whose header sits in the form's controls and
' whose rows sit in the FLX grid. A save click runs ValidateEntry first. Then, inside one database
' transaction, SaveCuttingCardMaster writes the header and returns its id, and
' SaveCuttingCardTrans writes one cutting_trans row per grid row under that id. After the commit
' the lot flag is set, the card is offered for printing and ClearControl resets the form.
' TXT_VHNO.Tag carries the id of a loaded card through validation, saving and clearing, with zero
' meaning a new card.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing

Partial Public Class xtraCutting
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Print"

    ''' <summary>
    ''' Shows the print dialog for the CUTTING print model. Unless the user cancels, it hands the
    ''' chosen preview flag, layout, copy count and printer to a preview form, which prints the
    ''' saved card by its transaction id. Errors are shown in a message box, and the Finally block
    ''' restores the cursor on every path, including a cancelled dialog.
    ''' </summary>
    Private Sub PrintCall(pbillid As Integer)
        Dim dt As New DataTable
        Dim cancel As Boolean = False
        Dim copies As Integer = 0
        Dim printername As String = ""
        Try

            ' Zero is the id of no saved card, so the method returns before the cursor changes or
            ' any dialog opens.
            If pbillid = 0 Then
                Return
            End If
            Me.Cursor = Cursors.WaitCursor

            Using objPrintings As New GARRETRA.Printing.printddialogfrm(Common.Enumerations.PRINTMODEL.CUTTING, "")
                ' The dialog gets the MDI parent, menu type, company and accounting year; its
                ' Cancelled, PrintPreview, ReportLayOut, Copies and PrinterName properties are
                ' read only after this call returns.
                objPrintings.ShowMeNow(Me.MdiParent, _MENU_TYPE, _COMPANYID, _AC_YEAR, Nothing)
                If Not objPrintings.Cancelled Then
                    Dim frm As GARRETRA.Printing.frmPreview = New GARRETRA.Printing.frmPreview(_Services.GetDBPrefix)
                    frm.CompanyID = _COMPANYID
                    frm.PrintPreview = objPrintings.PrintPreview
                    frm.TransactionID = pbillid
                    ' Net amount is passed as zero for cutting cards.
                    frm.NetAmount = 0
                    frm.ReportLayout = objPrintings.ReportLayOut
                    frm.Copies = objPrintings.Copies
                    frm.PrinterName = objPrintings.PrinterName
                    ' Print receives the open connection and the "btrans" argument along with the
                    ' CUTTING model and MULTIPLE option.
                    If frm.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.CUTTING, Common.Enumerations.PRINTOPTION.MULTIPLE, _CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then

                    End If
                End If
                Me.Cursor = Cursors.Default
            End Using

        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            dt.Dispose()
        End Try
    End Sub

#End Region

#Region "Load Report"

    ''' <summary>
    ''' Enter in the voucher box loads the card with that number through LoadCuttingReport. On
    ''' success the form switches to edit mode: Print is enabled, the close button reads Cancel, and
    ''' the next save replaces the loaded card. On failure the form stays in new-entry mode.
    ''' </summary>
    Private Sub TXT_VHNO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_VHNO.KeyPress
        ' Asc gives the character code, which is compared with the value of Keys.Enter, 13, the
        ' carriage return.
        If Asc(e.KeyChar) = Keys.Enter Then
            If LoadCuttingReport() Then
                BTN_PRINT.Enabled = True
                _EDITMODE = True
                BTN_CLOSE.Text = "Cancel [F9]"
            Else
                BTN_PRINT.Enabled = False
                _EDITMODE = False
                BTN_CLOSE.Text = "Close [F9]"
            End If
        End If
    End Sub

#End Region

#Region "Clear Control"

    ''' <summary>
    ''' Resets the form for a new card. It releases the voucher and edit-mode reservations held
    ''' under the form's Tag and _DSERIAL, then clears edit mode, the id Tags, the grid, the totals
    ''' and every amount box, and reloads the lot numbers. By default it also runs AutoGenerations;
    ''' passing False skips that step. If any step throws, the error is shown and the resets after
    ''' it do not run.
    ''' </summary>
    Private Sub ClearControl(Optional ExecuteAutoGeneration As Boolean = True)
        Try
            _Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, _CONN)
            _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENU_TYPE, _CONN)

            _EDITMODE = False
            BTN_CLOSE.Text = "Close [F9]"
            ' Zero Tags mark a new card. SaveCuttingCardMaster then takes a fresh id, and the
            ' duplicate checks in ValidateEntry compare against trnasid<>0.
            CMB_LOT.Tag = 0 : TXT_VHNO.Tag = 0
            CMB_LOT.SelectedIndex = 0
            TXT_WEAVER.Text = "" : TXT_WEAVER.Tag = 0
            TXT_GRY_QUAL.Text = "" : TXT_GRY_QUAL.Tag = 0
            ' Only header row 0 is kept, and one empty data row is added so the grid always has a
            ' row to type into.
            FLX.Rows.Count = 1 : FLX.Rows.Add()

            ' Only total cells that currently show text are zeroed, so columns without a total
            ' stay blank instead of showing 0.
            For tcol As Integer = 0 To FLX_TOTAL.Cols.Count - 1
                If FLX_TOTAL.GetDataDisplay(0, tcol).Trim.Length > 0 Then
                    FLX_TOTAL(0, tcol) = 0.0
                End If
            Next
            GetPartyLOTNumbers()
            TXT_GRY_MTRS.Text = "0.00"
            TXT_GRY_RATE.Text = "0.00"
            TXT_GRY_GAMT.Text = "0.00"
            TXT_GRY_DIS.Text = "0.00"
            TXT_GRY_NAMT.Text = "0.00"

            TXT_PRO_MTRS.Text = "0.00"
            TXT_PRO_RATE.Text = "0.00"
            TXT_PRO_GAMT.Text = "0.00"
            TXT_PRO_DIS.Text = "0.00"
            TXT_PRO_NAMT.Text = "0.00"

            TXT_SND_PCS.Text = "0"
            TXT_SND_RATE.Text = "0.00"
            TXT_SND_AMT.Text = "0.00"

            TXT_CUT_CHRGS.Text = "0.00"
            TXT_INTEREST.Text = "0.00"
            TXT_CST_BASIC.Text = "0.00"
            TXT_CST_RATE_MTRS.Text = "0.00"
            TXT_CST_RATE_PCS.Text = "0.00"
            TXT_CST_MARGIN.Text = "0.00"
            TXT_CST_SLE_RATE.Text = "0.00"
            TXT_CST_INCOM_PCS.Text = "0.00"
            TXT_DHARA.Text = "0.00"
            TXT_BOX.Text = "0"

            TXT_PACK_TOTL.Text = "0.00"
            TXT_DHARA_TOTL.Text = "0.00"
            TXT_MARGIN_TOTL.Text = "0.00"

            TXT_PACKING.Text = "0.00"

            ' Print stays disabled until a card is loaded or saved again.
            BTN_PRINT.Enabled = False
            If ExecuteAutoGeneration Then
                AutoGenerations()
            End If
            TXT_DATE.Select() : TXT_DATE.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearControl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Validate"

    ''' <summary>
    ''' Returns True only when every check passes. Each failed check shows a message, puts focus on
    ''' the control at fault and exits with False. The checks run in this order: voucher and card
    ''' numbers must be non-zero, neither may already exist on another cutting row for this menu
    ''' type and company, a lot must be chosen, net income per piece must be non-zero, and the date
    ''' must pass the transaction-date validator.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        ValidateEntry = False
        Try
            ' Val reads only a leading number. "12A" gives 12, while a blank box or "A12" gives 0
            ' and fails.
            If Val(TXT_VHNO.Text) = 0 Then
                XtraMessageBox.Show("Invalid voucher number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_VHNO.SelectAll() : TXT_VHNO.Focus() : Exit Function
            End If

            If Val(TXT_CARDNO.Text) = 0 Then
                XtraMessageBox.Show("Invalid cutting card number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_CARDNO.SelectAll() : TXT_CARDNO.Focus() : Exit Function
            End If

            ' Rows whose trnasid equals TXT_VHNO.Tag are excluded, so an edited card may keep its
            ' own number. Example: editing card 57 with voucher 10 ignores row 57 but is rejected
            ' if row 60 also has voucher 10. For a new card the Tag is 0, so any row with the same
            ' vhno counts.
            If _Services.EntryExist("cutting", "menutype=" & _MENU_TYPE & " and coid=" & _COMPANYID & " and vhno=" & Val(TXT_VHNO.Text) & " and trnasid<>" & Val(TXT_VHNO.Tag), Nothing, False) > 0 Then
                XtraMessageBox.Show("Duplicate cutting card voucher number found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_VHNO.SelectAll() : TXT_VHNO.Focus() : Exit Function
            End If

            ' The card number is compared as text, escaped with MySqlHelper.EscapeString before it
            ' goes inside the quotes.
            If _Services.EntryExist("cutting", "menutype=" & _MENU_TYPE & " and coid=" & _COMPANYID & " and cardno='" & MySqlHelper.EscapeString(TXT_CARDNO.Text) & "' and trnasid<>" & Val(TXT_VHNO.Tag), Nothing, False) > 0 Then
                XtraMessageBox.Show("Duplicate card number found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_CARDNO.SelectAll() : TXT_CARDNO.Focus() : Exit Function
            End If

            If CMB_LOT.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Invalid LOT number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CMB_LOT.Focus() : Exit Function
            End If

            ' A zero net income per piece is traced back to the cut value, so focus goes to the
            ' cut box.
            If Val(TXT_CST_INCOM_PCS.Text) = 0 Then
                XtraMessageBox.Show("Invalid net income per pieces. Check the cut.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_CUT.SelectAll() : TXT_CUT.Focus() : Exit Function
            End If

            If _validator.ValidateTrasactionDate(TXT_DATE.Text, _COMPANYID, _CONN, 0, False, False, True) = False Then
                TXT_DATE.SelectAll() : TXT_DATE.Focus() : Exit Function
            End If

            ValidateEntry = True
        Catch ex As Exception
            ' Any exception during the checks counts as a failed validation.
            ValidateEntry = False
            XtraMessageBox.Show("[ValidateEntry]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region "Save Buttons"

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If ValidateEntry() Then
            Dim masterid As Integer = 0

            ' The old card's delete and the new master and rows run in one transaction, committed
            ' only when both saves succeed.
            _COMNFNC.ExecuteQry("start transaction;", _CONN)
            ' Zero means the header save failed, so the row save is skipped and the rollback below
            ' undoes the delete.
            masterid = SaveCuttingCardMaster()
            If masterid > 0 Then
                If SaveCuttingCardTrans(masterid) Then
                    _COMNFNC.ExecuteQry("commit;", _CONN)
                    ' Runs after the commit, so it is outside the transaction. Printing then reads
                    ' the committed card, and clearing follows only once printing returns.
                    SetLotClearFlag(unitType.Pieces)
                    PrintCall(masterid)
                    ClearControl()
                End If
            End If
            ' A failed save is rolled back, so the card keeps what was saved before. After the
            ' commit there is nothing to roll back.
            _COMNFNC.ExecuteQry("rollback;", _CONN)
        End If
    End Sub

    ''' <summary>
    ''' For a loaded card (Tag &gt; 0), the old header and all its rows are deleted and the card is
    ''' reinserted under the same id, so the id stays stable across edits. A new card takes its id
    ''' from GetMaxNo on cutting.trnasid. Returns the id, or 0 if the delete fails or any exception
    ''' occurs, in which case a message is shown. It runs inside the caller's transaction.
    ''' </summary>
    Private Function SaveCuttingCardMaster() As Integer
        Dim masterid As Integer = Val(TXT_VHNO.Tag)
        Dim qry As String = ""

        Try

            If masterid > 0 Then
                ' Both deletes go in one command. Rows in cutting_trans are tied to the card
                ' through their bilid column.
                qry = "delete from cutting where (trnasid=" & masterid & ");delete " &
                        "from cutting_trans where (bilid=" & masterid & ");"
                If Not _COMNFNC.ExecuteQry(qry, _CONN) Then Return 0
            Else
                masterid = _Services.GetMaxNo("cutting", "trnasid", "", _CONN)
            End If

            qry = "insert into cutting (trnasid,coid,bilid,bookid,partyid,vhno,dates,design,itmid,screen,cut,cutshrt,gdisc,pdisc,sndrate,cutchrg,interest,mrgin,cardno,lotno,gry_mtr,gry_rate,gry_gamt,gry_disc,gry_netamt,pro_mtr,pro_rate,pro_gamt,pro_disc,pro_netamt,secd_pcs,secd_rate,secd_amt,cut_chrge,cst_basic,cst_rate_mtr,cst_rate_pcs,sale_rate,net_income,dhara,box,menutype,weaverid,greyqual,greyitmid,packing,pcs,qty) values (@trnasid,@coid,@bilid,@bookid,@partyid,@vhno,@dates,@design,@itmid,@screen,@cut,@cutshrt,@gdisc,@pdisc,@sndrate,@cutchrg,@interest,@mrgin,@cardno,@lotno,@gry_mtr,@gry_rate,@gry_gamt,@gry_disc,@gry_netamt,@pro_mtr,@pro_rate,@pro_gamt,@pro_disc,@pro_netamt,@secd_pcs,@secd_rate,@secd_amt,@cut_chrge,@cst_basic,@cst_rate_mtr,@cst_rate_pcs,@sale_rate,@net_income,@dhara,@box,@menutype,@weaverid,@greyqual,@greyitmid,@packing,@pcs,@qty);"
            Using cmnd As New MySql.Data.MySqlClient.MySqlCommand(qry, _CONN)
                ' The command timeout reuses the connection's timeout value.
                cmnd.CommandTimeout = _CONN.ConnectionTimeout
                cmnd.Parameters.AddWithValue("@trnasid", masterid)
                cmnd.Parameters.AddWithValue("@coid", _COMPANYID)
                ' In cutting, bilid holds the lot id from CMB_LOT.Tag. In cutting_trans, bilid
                ' holds the card id.
                cmnd.Parameters.AddWithValue("@bilid", CMB_LOT.Tag)
                cmnd.Parameters.AddWithValue("@bookid", TXT_BOOK.Tag)
                cmnd.Parameters.AddWithValue("@partyid", TXT_PARTY.Tag)
                cmnd.Parameters.AddWithValue("@vhno", TXT_VHNO.Text)
                ' Date.Parse uses the current culture. Unparseable text throws, so the method
                ' lands in Catch and returns 0.
                cmnd.Parameters.AddWithValue("@dates", Date.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd"))
                cmnd.Parameters.AddWithValue("@design", TXT_DESGNO.Text.Trim())
                cmnd.Parameters.AddWithValue("@itmid", TXT_PRODUCT.Tag)
                cmnd.Parameters.AddWithValue("@screen", TXT_PRODUCT.Text.Trim())
                ' EditValue is passed as the editor holds it, so the provider receives whatever
                ' type the editor stores.
                cmnd.Parameters.AddWithValue("@cut", TXT_CUT.EditValue)
                cmnd.Parameters.AddWithValue("@cutshrt", TXT_CUT_SHRT.EditValue)
                cmnd.Parameters.AddWithValue("@gdisc", TXT_GRY_DIS.EditValue)                           'grey discount
                cmnd.Parameters.AddWithValue("@pdisc", TXT_PRO_DIS.EditValue)                           'process discount
                cmnd.Parameters.AddWithValue("@sndrate", TXT_SND_RATE.EditValue)                        '2nd rate
                cmnd.Parameters.AddWithValue("@cutchrg", TXT_CUT_CHRGS.EditValue)
                cmnd.Parameters.AddWithValue("@interest", TXT_INTEREST.EditValue)
                cmnd.Parameters.AddWithValue("@mrgin", TXT_CST_MARGIN.EditValue)
                cmnd.Parameters.AddWithValue("@cardno", TXT_CARDNO.EditValue)
                cmnd.Parameters.AddWithValue("@lotno", CMB_LOT.Text.Trim())
                cmnd.Parameters.AddWithValue("@gry_mtr", TXT_GRY_MTRS.EditValue)
                cmnd.Parameters.AddWithValue("@gry_rate", TXT_GRY_RATE.EditValue)
                cmnd.Parameters.AddWithValue("@gry_gamt", TXT_GRY_GAMT.EditValue)
                cmnd.Parameters.AddWithValue("@gry_disc", TXT_GRY_DIS.EditValue)
                cmnd.Parameters.AddWithValue("@gry_netamt", TXT_GRY_NAMT.EditValue)
                cmnd.Parameters.AddWithValue("@pro_mtr", TXT_PRO_MTRS.EditValue)
                cmnd.Parameters.AddWithValue("@pro_rate", TXT_PRO_RATE.EditValue)
                cmnd.Parameters.AddWithValue("@pro_gamt", TXT_PRO_GAMT.EditValue)
                cmnd.Parameters.AddWithValue("@pro_disc", TXT_PRO_DIS.EditValue)
                cmnd.Parameters.AddWithValue("@pro_netamt", TXT_PRO_NAMT.EditValue)
                cmnd.Parameters.AddWithValue("@secd_pcs", TXT_SND_PCS.EditValue)
                cmnd.Parameters.AddWithValue("@secd_rate", TXT_SND_RATE.EditValue)
                cmnd.Parameters.AddWithValue("@secd_amt", TXT_SND_AMT.EditValue)
                ' cut_chrge repeats the cutchrg value, just as gry_disc, pro_disc and secd_rate
                ' repeat gdisc, pdisc and sndrate.
                cmnd.Parameters.AddWithValue("@cut_chrge", TXT_CUT_CHRGS.EditValue)
                cmnd.Parameters.AddWithValue("@cst_basic", TXT_CST_BASIC.EditValue)
                cmnd.Parameters.AddWithValue("@cst_rate_mtr", TXT_CST_RATE_MTRS.EditValue)
                cmnd.Parameters.AddWithValue("@cst_rate_pcs", TXT_CST_RATE_PCS.EditValue)
                cmnd.Parameters.AddWithValue("@sale_rate", TXT_CST_SLE_RATE.EditValue)
                cmnd.Parameters.AddWithValue("@net_income", TXT_CST_INCOM_PCS.EditValue)
                cmnd.Parameters.AddWithValue("@dhara", TXT_DHARA.EditValue)
                cmnd.Parameters.AddWithValue("@box", TXT_BOX.EditValue)
                cmnd.Parameters.AddWithValue("@menutype", _MENU_TYPE)
                cmnd.Parameters.AddWithValue("@weaverid", TXT_WEAVER.Tag)
                cmnd.Parameters.AddWithValue("@greyqual", TXT_GRY_QUAL.Text.Trim())
                cmnd.Parameters.AddWithValue("@greyitmid", TXT_GRY_QUAL.Tag)
                cmnd.Parameters.AddWithValue("@packing", TXT_PACKING.EditValue)
                ' Piece and meter totals are worked out from the grid at save time, not read from
                ' a stored total.
                cmnd.Parameters.AddWithValue("@pcs", GetTotalFreshPieces())
                cmnd.Parameters.AddWithValue("@qty", GetTotalFreshMeters())
                cmnd.ExecuteNonQuery()

            End Using
        Catch ex As Exception
            masterid = 0
            XtraMessageBox.Show("[SaveCuttingCardMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return masterid
    End Function

    ''' <summary>
    ''' Inserts one cutting_trans row for each data row of FLX, starting after header row 0, using
    ''' one command whose parameters are cleared after each row. Returns True only if every insert
    ''' runs. An exception stops at the failing row and returns False, and the caller's rollback
    ''' then removes the rows already inserted.
    ''' </summary>
    Private Function SaveCuttingCardTrans(masterid As Integer) As Boolean
        SaveCuttingCardTrans = False
        Dim strSql As String = "", id As String = ""
        Try
            strSql = "insert into cutting_trans (trnasid,bilid,srno,dqty,qty,mshort,shrt_per,fold,cut,fpcs,fmtrs,pcs,seconds,outcut,cutpcs,gpid,takarow,contakarow,outid) values (@trnasid,@bilid,@srno,@dqty,@qty,@mshort,@shrt_per,@fold,@cut,@fpcs,@fmtrs,@pcs,@seconds,@outcut,@cutpcs,@gpid,@takarow,@contakarow,@outid);"

            With FLX
                Using cmd As New MySqlCommand(strSql, _CONN)
                    cmd.CommandTimeout = _CONN.ConnectionTimeout
                    For row As Integer = 1 To .Rows.Count - 1
                        ' Row key: masterid padded to 12 digits, a dot, then the row number padded
                        ' to 3 digits. Example: masterid 57, row 2 gives "000000000057.002".
                        id = Format(masterid, Replace(Space(12), " ", "0")) & "." & Format(row, Replace(Space(3), " ", "0"))
                        cmd.Parameters.AddWithValue("@trnasid", id)
                        cmd.Parameters.AddWithValue("@bilid", masterid)
                        cmd.Parameters.AddWithValue("@srno", row)
                        cmd.Parameters.AddWithValue("@dqty", .Item(row, _fcol.dqty))
                        cmd.Parameters.AddWithValue("@qty", .Item(row, _fcol.qty))
                        cmd.Parameters.AddWithValue("@mshort", .Item(row, _fcol.mshort))
                        cmd.Parameters.AddWithValue("@shrt_per", .Item(row, _fcol.shrt_per))
                        cmd.Parameters.AddWithValue("@fold", .Item(row, _fcol.fold))
                        cmd.Parameters.AddWithValue("@cut", .Item(row, _fcol.cut))
                        ' The fpcs column takes the grid's actulpcs column, while pcs takes the
                        ' pcs column.
                        cmd.Parameters.AddWithValue("@fpcs", .Item(row, _fcol.actulpcs))
                        cmd.Parameters.AddWithValue("@fmtrs", .Item(row, _fcol.fmtrs))
                        cmd.Parameters.AddWithValue("@pcs", .Item(row, _fcol.pcs))
                        cmd.Parameters.AddWithValue("@seconds", .Item(row, _fcol.seconds))
                        cmd.Parameters.AddWithValue("@outcut", .Item(row, _fcol.outcut))
                        cmd.Parameters.AddWithValue("@cutpcs", .Item(row, _fcol.cutpcs))
                        cmd.Parameters.AddWithValue("@gpid", .Item(row, _fcol.gpid))
                        cmd.Parameters.AddWithValue("@takarow", .Item(row, _fcol.takarow))
                        cmd.Parameters.AddWithValue("@contakarow", .Item(row, _fcol.contakarow))
                        cmd.Parameters.AddWithValue("@outid", .Item(row, _fcol.outid))
                        cmd.ExecuteNonQuery()
                        ' AddWithValue appends to the collection, so without this clear the next
                        ' row would add a second set of the same parameter names.
                        cmd.Parameters.Clear()
                    Next
                End Using
            End With
            SaveCuttingCardTrans = True
        Catch ex As Exception
            XtraMessageBox.Show("[SaveCuttingCardTrans]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
