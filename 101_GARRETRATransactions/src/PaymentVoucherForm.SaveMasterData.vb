' Saves payment voucher grid rows to MySQL. SaveMasterData writes one row of flx_main through the
' Insert_recdtrn stored procedure, then writes the TrnasID and voucher number back into that row.
' A new row gets its TrnasID and voucher number from Services.GetMaxNo; an edited row is deleted
' and re-inserted under its old TrnasID inside one transaction. SaveAcAlias records a party alias
' in recd_alias, SetRemoveFlg sets a bill's remv_flg from what references it, and SetBankCombList
' fills the bank column's drop-down from the main account box.
Imports GARRETRA.UserRights
Imports GARRETRA.UserRights.Users
Imports SAas
Imports GARRETRA

Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

    Private Sub SetBankCombList()
        ' The list begins with the "|" separator, and the upper-cased main account text is
        ' appended after it.
        Dim bankList As String = "|"
        Dim dstBanker As DataTable = New DataTable
        Try
            bankList = bankList & txt_mainac.Text.ToUpper
            flx_main.Cols(fcolMain.bank).ComboList = bankList
        Catch ex As Exception
            Exceptions(ex.Message, "SetBankCombList")
        Finally
            dstBanker.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sets remv_flg to '1' when the bill id has rows in recdtrn_trans or, failing that, in billrg,
    ''' and to '0' otherwise. For example, billid 42 with no rows in either table gets remv_flg='0'.
    ''' Any error skips the update with no message.
    ''' </summary>
    Private Sub SetRemoveFlg(ByVal billid As Integer, ByVal pmysqlconn As MySql.Data.MySqlClient.MySqlConnection)
        Dim qrystr = "SELECT * FROM recdtrn_trans WHERE BillID=" & billid & ";"
        Dim dtG As DataTable = New DataTable
        Try
            Using da As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, pmysqlconn)
                da.Fill(dtG)
            End Using
            If dtG.Rows.Count > 0 Then
                qrystr = "UPDATE billmaster SET remv_flg='1' WHERE TrnasID=" & billid & ";"
            Else
                ' Reset clears both rows and columns, so the second Fill builds the table from
                ' billrg's own schema.
                dtG.Reset()
                qrystr = "SELECT * FROM billrg WHERE BILLID=" & billid & ";"
                Using da As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, pmysqlconn)
                    da.Fill(dtG)
                End Using
                If dtG.Rows.Count > 0 Then
                    qrystr = "UPDATE billmaster SET remv_flg='1' WHERE TrnasID=" & billid & ";"
                Else
                    qrystr = "UPDATE billmaster SET remv_flg='0' WHERE TrnasID=" & billid & ";"
                End If
            End If
            Services.ExecuteQuery(qrystr, True, pmysqlconn)
        Catch ex As Exception
            Exit Sub
        Finally
            dtG.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Stores at most one alias per party per text: an empty alias falls back to the party name.
    ''' The value is cut to 70 characters, escaped and upper-cased before it is checked and
    ''' inserted.
    ''' </summary>
    Private Sub SaveAcAlias(ByVal mRow As Integer)
        Dim qrystr As String = ""
        Dim acalias As String = flx_main.GetDataDisplay(mRow, fcolMain.acalias).Trim.ToUpper
        Dim party As String = flx_main.GetDataDisplay(mRow, fcolMain.Party).Trim.ToUpper

        Try
            If acalias.Length = 0 Then acalias = party
            ' Exits without inserting when recd_alias already holds this ACID with the same alias.
            If Services.EntryExist("recd_alias", "ACID=" & flx_main.GetDataDisplay(mRow, fcolMain.partyid) _
                                    & " AND ACALIAS='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Mid(acalias, 1, 70)) & "'", conn, False) > 0 Then Exit Sub


            qrystr = "insert into recd_alias (TrnasID,ACID,ACALIAS) values (" & Services.GetMaxNo("recd_alias", "TrnasID", "", conn) _
                                                                             & "," & flx_main.GetDataDisplay(mRow, fcolMain.partyid) _
                                                                             & ",'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Mid(acalias, 1, 70).ToUpper) & "');"
            Services.ExecuteQuery(qrystr, True, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "SaveAcAlias")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the saved TrnasID, or 0 on any failure. On failure the row's trid cell is also reset
    ''' to 0, or kept for an edited row. pVoucher hands the number actually saved back to the caller.
    ''' </summary>
    Private Function SaveMasterData(ByVal mRow As Integer, ByRef pVoucher As Integer, ByVal trid As Integer) As Integer
        ' Holds the TrnasID to return. It stays 0 if anything fails.
        Dim tridx As Integer = 0
        Dim cmindx As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand
        Dim tran As MySql.Data.MySqlClient.MySqlTransaction = Nothing
        Dim VoucherEdited As Boolean = False
        Dim nVoucher As Integer = 0
        Dim chqretr As Integer = 0

        Try
            Me.EditMode = False
            ' When editing, the old row is deleted and re-inserted with the same TrnasID and the
            ' grid's voucher number, in one transaction.
            If trid > 0 Then
                Me.EditMode = True
                tridx = trid

                ' An edit keeps the voucher number already shown in the grid instead of drawing a
                ' new one.
                pVoucher = flx_main.Item(mRow, fcolMain.voucher)
            Else
                Me.EditMode = False
                tridx = Services.GetMaxNo("recdtrn", "TrnasID", "", conn)
                ' Voucher numbers are drawn separately for each menu type and company.
                nVoucher = Services.GetMaxNo("recdtrn", "VoucherNo", "mnuType=" & Me._mnuType & " AND CompanyID=" & Me._coid, conn)
                ' If the number the caller expected differs from the one drawn, the caller's value
                ' is replaced and the user is told. For example, a caller passing 15 when 16 is
                ' drawn gets pVoucher=16 and the message.
                If Not pVoucher = nVoucher Then
                    VoucherEdited = True
                    pVoucher = nVoucher
                Else
                    VoucherEdited = False
                    pVoucher = nVoucher
                End If

            End If
            cmindx.Connection = conn
            ' Reuses the connection's timeout, so a slow procedure fails after the same limit as
            ' the connect.
            cmindx.CommandTimeout = conn.ConnectionTimeout
            cmindx.CommandType = CommandType.StoredProcedure
            cmindx.CommandText = "Insert_recdtrn"

            With cmindx
                ' The grid gets the ids before the insert runs. The Catch block undoes the trid
                ' cell if the save fails.
                flx_main.Item(mRow, fcolMain.trid) = tridx
                flx_main.Item(mRow, fcolMain.voucher) = pVoucher
                ' oldVoucher receives the replacement number, not the one the caller passed.
                If VoucherEdited Then flx_main.Item(mRow, fcolMain.oldVoucher) = pVoucher
                .Parameters.AddWithValue("pTrnasID", tridx)
                .Parameters.AddWithValue("pVoucherNo", pVoucher)
                .Parameters.AddWithValue("pmnuType", _mnuType)
                .Parameters.AddWithValue("pmnuAcTransID", _mnuAcTransID)
                .Parameters.AddWithValue("pAcTransID", Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid)))
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid)), conn))
                .Parameters.AddWithValue("pCompanyID", _coid)
                .Parameters.AddWithValue("pSlipNo", Mid(txt_Slip.Text.Trim, 1, 15).ToUpper)
                ' Date.Parse follows the current culture, and unparsable text throws into the
                ' Catch block. Dates are sent as yyyy/MM/dd.
                .Parameters.AddWithValue("pTransDate", Format(Date.Parse(DateMaskedTextBox2.Text), "yyyy/MM/dd"))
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
                ' The clearing date is taken from the same dates column as the cheque date.
                .Parameters.AddWithValue("pCLG_DT", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pROW_ID", Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid)))
                .Parameters.AddWithValue("pACALIAS", flx_main.GetDataDisplay(mRow, fcolMain.acalias).Trim.ToUpper)
                .Parameters.AddWithValue("pAUTO_POST", Val(flx_main.GetDataDisplay(mRow, fcolMain.autopost)))
                .Parameters.AddWithValue("pCHQ_RET", Val(flx_main.GetDataDisplay(mRow, fcolMain.chqRetrn)))
                .Parameters.AddWithValue("pCHQRET_VHID", chqretr)
                ' Only edits run in a transaction. A new row is inserted without one, so there is
                ' no delete to undo.
                If Me.EditMode Then
                    tran = conn.BeginTransaction()
                    Using delCmd As New MySql.Data.MySqlClient.MySqlCommand("DELETE FROM recdtrn WHERE TrnasID=" & trid & ";", conn, tran)
                        delCmd.ExecuteNonQuery()
                    End Using
                    ' The insert joins the delete's transaction, so both commit or roll back
                    ' together and the row is never left deleted.
                    .Transaction = tran
                End If
                .ExecuteNonQuery()
                If tran IsNot Nothing Then tran.Commit()
            End With
            If chqretr > 0 Then
                ' Runs a separate statement outside the transaction above, so it is not undone if
                ' it fails.
                Dim qrystr As String = "update recdtrn set CHQ_RET='0' where (TrnasID=" & chqretr & "); commit;"
                Services.ExecuteQuery(qrystr, True, conn)
            End If
            ' Shown only after a successful save, so the number the user notes is the one stored.
            If VoucherEdited Then
                MessageBox.Show("VOUCHER NUMBER CHANGED." & vbNewLine & "PLEASE NOTE THE NEW VOUCHER NUMBER : " & pVoucher.ToString & "." _
                                , My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch Ex As Exception
            ' Any failure in the steps above, including date parsing, lands here and makes the
            ' function return 0.
            tridx = 0
            ' An edited row is rolled back and keeps its TrnasID.
            flx_main.Item(mRow, fcolMain.trid) = If(Me.EditMode, trid, 0)
            If tran IsNot Nothing Then
                Try
                    ' A failing rollback is ignored so the original error is still reported.
                    tran.Rollback()
                Catch
                End Try
            End If
            Exceptions(Ex.Message, "SaveMasterData")
            ' Leaves with the function's default value of 0, skipping the Return below.
            Exit Function
        Finally
            ' Runs on success and failure alike, after Commit or Rollback has already ended the
            ' transaction.
            If tran IsNot Nothing Then tran.Dispose()
            cmindx.Dispose()
        End Try
        Return tridx
    End Function

End Class
