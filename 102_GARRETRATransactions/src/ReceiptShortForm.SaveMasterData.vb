' Saves one receipt row of the main grid as a recdtrn record through the Insert_recdtrn stored
' procedure, after checking the user's update or save privilege. A positive trid means an edit:
' the old record is deleted and reinserted under the same TrnasID in one transaction. Otherwise
' new TrnasID and voucher numbers come from Services.GetMaxNo, the grid row is stamped with them,
' and the insert runs without a transaction. The function returns the TrnasID used, or 0 when
' permission is denied or any step throws.
Imports MySql.Data.MySqlClient

Partial Public Class ReceiptShortForm
    Inherits Form

#Region "Save Records"

    ''' <summary>
    ''' mRow is the grid row to save; pVoucher comes in as the voucher number the caller expects and
    ''' goes back out as the number actually written.
    ''' </summary>
    Private Function SaveMasterData(ByVal mRow As Integer, ByRef pVoucher As Integer, ByVal trid As Integer) As Integer
        SaveMasterData = 0

        Dim cmd As New MySqlCommand
        Dim tran As MySqlTransaction = Nothing

        Try
            Dim oldVCNo As Boolean = False
            Dim nextVCNo As Integer = 0
            Dim CHRet_VCNo As Integer = 0
            ' EditMode is not declared in this method; it is set here so the Catch block knows
            ' which trid to put back in the grid.
            EditMode = False
            If trid > 0 Then
                Using Priv As New Users.Privileges()
                    If Priv.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Update, conn) = False Then
                        MessageBox.Show("You don't have any permission to update the receipt voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return 0
                    End If
                End Using
                EditMode = True
                SaveMasterData = trid
                ' In edit mode the voucher number is read back from the grid, so the caller's
                ' pVoucher value is replaced.
                pVoucher = flx_main(mRow, fcolMain.voucher)
            Else
                EditMode = False
                Using Priv As New Users.Privileges()
                    If Priv.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Save, conn) = False Then
                        MessageBox.Show("You don't have any permission to make the receipt voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return 0
                    End If
                End Using
                ' TrnasID comes from the whole table, while the voucher number is counted only
                ' within this menu type and company.
                SaveMasterData = Services.GetMaxNo("recdtrn", "TrnasID", "", conn)
                nextVCNo = Services.GetMaxNo("recdtrn", "VoucherNo", "mnuType=" & _mnuType & " AND CompanyID=" & _coid, conn)
                ' Both branches take nextVCNo and differ only in oldVCNo, which marks that the
                ' caller's number was replaced. For example, if the caller expects 15 and the next
                ' number is 16, the grid's oldVoucher column is set and a notice shows after the
                ' save.
                If Not pVoucher = nextVCNo Then
                    oldVCNo = True
                    pVoucher = nextVCNo
                Else
                    oldVCNo = False
                    pVoucher = nextVCNo
                End If

            End If

            cmd.Connection = conn
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Insert_recdtrn"

            With cmd
                ' The grid row is stamped before the insert runs. The Catch block clears trid of a
                ' new row so a failed row is not taken as saved.
                flx_main(mRow, fcolMain.trid) = SaveMasterData
                flx_main(mRow, fcolMain.voucher) = pVoucher
                If oldVCNo Then
                    flx_main(mRow, fcolMain.oldVoucher) = pVoucher
                End If

                'params
                .Parameters.AddWithValue("pTrnasID", SaveMasterData)

                .Parameters.AddWithValue("pVoucherNo", pVoucher)
                .Parameters.AddWithValue("pmnuType", _mnuType)
                .Parameters.AddWithValue("pmnuAcTransID", _mnuAcTransID)

                ' Val reads leading digits of the grid text and gives 0 when there are none, so
                ' "12abc" becomes 12.
                .Parameters.AddWithValue("pAcTransID", Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid)))
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid))), conn))
                .Parameters.AddWithValue("pCompanyID", _coid)

                ' Mid with start 1 keeps at most the first n characters, so longer text is cut
                ' rather than rejected.
                .Parameters.AddWithValue("pSlipNo", Mid(txt_Slip.Text.Trim, 1, 15).ToUpper)
                ' Date.Parse throws on text that is not a date, which sends the save to the Catch
                ' block and returns 0.
                .Parameters.AddWithValue("pTransDate", Format(Date.Parse(DateMaskedBox.Text), "yyyy/MM/dd"))

                .Parameters.AddWithValue("pPartEntry", Val(flx_main.GetDataDisplay(mRow, fcolMain.adjbill)))

                .Parameters.AddWithValue("pUserID", _UserID)
                .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy-MM-dd"))

                .Parameters.AddWithValue("pAmount", Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)))

                .Parameters.AddWithValue("pRemarks", Mid(flx_main.GetDataDisplay(mRow, fcolMain.remarks), 1, 100))

                .Parameters.AddWithValue("pslip", GetNumeralBillNo())
                .Parameters.AddWithValue("pBANK", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank), 1, 60))
                .Parameters.AddWithValue("pBNO", Mid(flx_main.GetDataDisplay(mRow, fcolMain.BillNo), 1, 20))
                .Parameters.AddWithValue("pCHQ_NO", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                .Parameters.AddWithValue("pCHQ_DT", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy/MM/dd"))
                ' The clearing date takes the same grid dates column as the cheque date.
                .Parameters.AddWithValue("pCLG_DT", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pROW_ID", Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid)))
                .Parameters.AddWithValue("pACALIAS", "")

                .Parameters.AddWithValue("pAUTO_POST", Val(flx_main.GetDataDisplay(mRow, fcolMain.autopost)))
                .Parameters.AddWithValue("pCHQ_RET", Val(flx_main.GetDataDisplay(mRow, fcolMain.chqRetrn)))
                .Parameters.AddWithValue("pCHQRET_VHID", CHRet_VCNo)

                If EditMode Then
                    ' Deleting then inserting with the same TrnasID replaces the record; only
                    ' edits open a transaction around the two steps.
                    tran = conn.BeginTransaction()
                    Using delCmd As New MySqlCommand("DELETE FROM recdtrn WHERE TrnasID=" & trid & ";", conn, tran)
                        delCmd.ExecuteNonQuery()
                    End Using
                    .Transaction = tran
                End If

                .ExecuteNonQuery()
                ' New records have no transaction, so the insert stands on its own.
                If tran IsNot Nothing Then tran.Commit()
            End With
            ' The notice appears only after the insert succeeded, since any exception skips it.
            If oldVCNo Then
                MessageBox.Show("VOUCHER NUMBER CHANGED." & vbNewLine & "PLEASE NOTE THE NEW VOUCHER NUMBER : " & pVoucher.ToString & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            SaveMasterData = 0
            ' An edited row is rolled back and still saved under its old TrnasID.
            flx_main(mRow, fcolMain.trid) = If(EditMode, trid, 0)
            If tran IsNot Nothing Then
                ' The rollback is guarded so a failure while rolling back does not replace the
                ' error reported below.
                Try
                    tran.Rollback()
                Catch
                End Try
            End If
            Exceptions(ex.Message, "SaveMasterData")
        Finally
            ' This runs on every path, including the early permission returns, where tran is still
            ' Nothing.
            If tran IsNot Nothing Then tran.Dispose()
            cmd.Dispose()
        End Try
    End Function

#End Region

End Class
