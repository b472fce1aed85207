' Writes one grid row of the entry form into recdtrn and keeps related tables in step.
' SaveMasterData reads the row's cells and the form's slip and date fields, passes them to the
' Insert_recdtrn stored procedure, and then sets txntype and instdate with a second update. The
' row's trid cell decides between a new row and a replacement, and the chosen TrnasID and voucher
' are written back into the grid. The routines share the form's connection conn, the grid flx_main
' and the _mnuType and _coid values, except SetRemoveFlg, which runs on the connection it is
' given.
Imports MySql.Data.MySqlClient

Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validator.Interface
Imports System.Windows
Imports DevExpress.XtraEditors
Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

#Region "SQL Connection Objects"
#End Region

#Region "FLEX GRID Columns"
#End Region

    ''' <summary>
    ''' The grid's combo list is pipe-separated, so the leading "|" gives an empty first choice; for
    ''' example, a main account text of "hdfc" gives "|HDFC", which offers a blank choice and HDFC.
    ''' </summary>
    Private Sub SetBankCombList()
        Dim dtr As String = "|"

        Dim dt As New DataTable
        Try
            dtr &= txt_mainac.Text.ToUpper()
            flx_main.Cols(fcolMain.bank).ComboList = dtr
        Catch ex As Exception
            Exceptions(ex.Message, "SetBankCombList")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' remv_flg becomes '1' when the bill has rows in recdtrn_trans or, failing that, in billrg,
    ''' and becomes '0' only when neither table has a row; for example, bill 42 with no
    ''' recdtrn_trans rows and one billrg row gets '1'.
    ''' </summary>
    Private Sub SetRemoveFlg(ByVal billid As Integer, ByVal pmysqlconn As MySqlConnection)
        Dim csql As String = "SELECT * FROM recdtrn_trans WHERE BillID=" & billid & ";"
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter(csql, pmysqlconn)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                csql = "UPDATE billmaster SET remv_flg='1' WHERE TrnasID=" & billid & ";"
            Else
                ' Reset clears both the rows and the columns, so the billrg result loads into the
                ' same table with its own schema.
                dt.Reset()
                csql = "SELECT * FROM billrg WHERE BILLID=" & billid & ";"
                Using da As New MySqlDataAdapter(csql, pmysqlconn)
                    da.Fill(dt)
                End Using
                If dt.Rows.Count > 0 Then
                    csql = "UPDATE billmaster SET remv_flg='1' WHERE TrnasID=" & billid & ";"
                Else
                    csql = "UPDATE billmaster SET remv_flg='0' WHERE TrnasID=" & billid & ";"
                End If
            End If
            ' Every branch ends in exactly one UPDATE statement, which runs here.
            Services.ExecuteQuery(csql, True, pmysqlconn)
        Catch ex As Exception
            ' Any failure here is reported and leaves the flag as it was.
            Exceptions(ex.Message, "SetRemoveFlg")
            Exit Sub
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' An empty alias falls back to the party name, and a row is inserted only when the same ACID
    ''' and alias are not already stored, so saving repeatedly adds no duplicates.
    ''' </summary>
    Private Sub SaveAcAlias(ByVal mRow As Integer)
        Dim csql As String = ""
        Dim acalias As String = flx_main.GetDataDisplay(mRow, fcolMain.acalias).Trim().ToUpper()
        Dim party As String = flx_main.GetDataDisplay(mRow, fcolMain.Party).Trim().ToUpper()

        Try
            If acalias.Length = 0 Then acalias = party
            ' The check and the insert both use the first 70 characters, so an 80-character alias
            ' matches its stored, shortened form on the next save.
            If Services.EntryExist("recd_alias", "ACID=" & flx_main.GetDataDisplay(mRow, fcolMain.partyid) & " AND ACALIAS='" & MySqlHelper.EscapeString(Mid(acalias, 1, 70)) & "'", conn, False) <= 0 Then
                csql = "insert into recd_alias (TrnasID,ACID,ACALIAS) " & "values (" & Services.GetMaxNo("recd_alias", "TrnasID", "", conn) & "," & flx_main.GetDataDisplay(mRow, fcolMain.partyid) & ",'" & MySqlHelper.EscapeString(Mid(acalias, 1, 70).ToUpper) & "');"
                Services.ExecuteQuery(csql, True, conn)
            End If
            Exit Sub
        Catch ex As Exception
            Exceptions(ex.Message, "SaveAcAlias")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns the saved TrnasID, or 0 when the save fails; pVoucher carries the voucher in and the
    ''' voucher actually used out.
    ''' </summary>
    Private Function SaveMasterData(ByVal mRow As Integer, ByRef pVoucher As Integer, ByVal trid As Integer) As Integer
        Dim ret As Integer = 0

        Dim cmd As New MySqlCommand
        Dim tran As MySqlTransaction = Nothing
        Dim VoucherExist As Boolean = False

        Dim Voucher As Integer = 0
        '--Chq Return
        Dim chqretno As Integer = 0
        Try
            EditMode = False
            ' A trid above 0 means the row was saved before: its recdtrn row is deleted and
            ' written again under the same TrnasID and the voucher already in the grid, in one
            ' transaction with the insert.
            If trid > 0 Then
                '-UPDATE
                EditMode = True
                ret = trid
                pVoucher = CInt(flx_main.Item(mRow, fcolMain.voucher))
            Else
                '-NEW-GENERATE TRANID
                EditMode = False
                ret = CInt(Services.GetMaxNo("recdtrn", "TrnasID", "", conn))
                ' The voucher is numbered within the current mnuType and CompanyID. For example,
                ' if 15 is passed in and GetMaxNo gives 16, pVoucher becomes 16 and the user is
                ' told about the change afterwards.
                Voucher = CInt(Services.GetMaxNo("recdtrn", "VoucherNo", "mnuType=" & _mnuType & " AND CompanyID=" & _coid, conn))

                If pVoucher <> Voucher Then
                    VoucherExist = True
                    pVoucher = Voucher
                Else
                    VoucherExist = False
                    pVoucher = Voucher
                End If
            End If

            With cmd
                .Connection = conn
                .CommandTimeout = conn.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Insert_recdtrn"

                ' The IDs go into the grid before the procedure runs, and the Catch block undoes
                ' the trid cell if anything fails.
                flx_main.Item(mRow, fcolMain.trid) = ret
                flx_main.Item(mRow, fcolMain.voucher) = pVoucher

                If VoucherExist Then flx_main.Item(mRow, fcolMain.oldVoucher) = pVoucher

                .Parameters.AddWithValue("pTrnasID", ret)
                .Parameters.AddWithValue("pVoucherNo", pVoucher)
                .Parameters.AddWithValue("pmnuType", _mnuType)
                .Parameters.AddWithValue("pmnuAcTransID", _mnuAcTransID)
                .Parameters.AddWithValue("pAcTransID", Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid)))
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid))), conn))
                .Parameters.AddWithValue("pCompanyID", _coid)
                ' Mid caps each text at its column length (slip 15, remarks 100, bank 60, bill
                ' number 20, cheque number 15) and returns a shorter string unchanged.
                .Parameters.AddWithValue("pSlipNo", Mid(txt_Slip.Text.Trim(), 1, 15).ToUpper)
                ' DateTime.Parse throws on text it cannot read, which sends the row to the Catch
                ' block unsaved.
                .Parameters.AddWithValue("pTransDate", Format(DateTime.Parse(DateMaskedTextBox2.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pPartEntry", Val(flx_main.GetDataDisplay(mRow, fcolMain.adjbill)))
                .Parameters.AddWithValue("pUserID", _UserID)
                .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy-MM-dd"))
                .Parameters.AddWithValue("pAmount", Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)))
                .Parameters.AddWithValue("pRemarks", Mid(flx_main.GetDataDisplay(mRow, fcolMain.remarks), 1, 100))
                .Parameters.AddWithValue("pslip", GetNumeralBillNo())
                .Parameters.AddWithValue("pBANK", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank), 1, 60))

                .Parameters.AddWithValue("pBNO", Mid(flx_main.GetDataDisplay(mRow, fcolMain.BillNo), 1, 20))
                .Parameters.AddWithValue("pCHQ_NO", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim().ToUpper(), 1, 15))
                ' The cheque date and the clearing date both come from the same dates cell.
                .Parameters.AddWithValue("pCHQ_DT", Format(DateTime.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pCLG_DT", Format(DateTime.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pROW_ID", Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid)))
                .Parameters.AddWithValue("pACALIAS", flx_main.GetDataDisplay(mRow, fcolMain.acalias).Trim().ToUpper())
                .Parameters.AddWithValue("pAUTO_POST", Val(flx_main.GetDataDisplay(mRow, fcolMain.autopost)))
                .Parameters.AddWithValue("pCHQ_RET", Val(flx_main.GetDataDisplay(mRow, fcolMain.chqRetrn)))
                .Parameters.AddWithValue("pCHQRET_VHID", chqretno)
                ' Only an edit opens a transaction, so that the delete and the re-insert commit
                ' together; a new row is inserted without one.
                If EditMode Then
                    tran = conn.BeginTransaction()
                    Using delCmd As New MySqlCommand("delete from recdtrn where trnasid=" & trid & ";", conn, tran)
                        delCmd.ExecuteNonQuery()
                    End Using
                    .Transaction = tran
                End If
                .ExecuteNonQuery()
                If tran IsNot Nothing Then tran.Commit()
            End With

            Dim strset As String = ""
            'CHQRETURN
            If chqretno > 0 Then
                strset = "update recdtrn set CHQ_RET='0' where (TrnasID=" & chqretno & "); commit;"
                Services.ExecuteQuery(strset, True, conn)
            End If

            If VoucherExist Then
                MessageBox.Show("VOUCHER NUMBER CHANGED." & vbCrLf & "PLEASE NOTE THE NEW VOUCHER NUMBER : " & pVoucher.ToString() & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' txntype and instdate are not in the procedure call, so they are set here by a
            ' separate update on the same TrnasID.
            ' An empty instrument date takes the row's date, as a new row starts with it.
            Dim instdt As String = flx_main.GetDataDisplay(mRow, fcolMain.instdate)
            If instdt.Trim().Length = 0 Then instdt = flx_main.GetDataDisplay(mRow, fcolMain.dates)
            ' txntype is escaped, and instdate is parsed and written as yyyy/MM/dd, matching the
            ' other date parameters.
            strset = "update recdtrn set txntype='" & MySqlHelper.EscapeString(flx_main.GetDataDisplay(mRow, fcolMain.txntype)) & "',instdate='" & DateTime.Parse(instdt).ToString("yyyy/MM/dd") & "' where (trnasid=" & ret & "); commit;"
            Services.ExecuteQuery(strset, True, conn)

        Catch ex As Exception
            ' A return of 0 and a trid of 0 in the grid mark the row as not saved. An edited row
            ' is rolled back and keeps its TrnasID.
            ret = 0
            ' Keeping the old trid on a failed edit lets the next save still treat the row as an
            ' edit.
            flx_main.Item(mRow, fcolMain.trid) = If(EditMode, trid, 0)
            If tran IsNot Nothing Then
                Try
                    ' Any error from the rollback is swallowed so that the original exception is
                    ' the one reported.
                    tran.Rollback()
                Catch
                End Try
            End If
            Exceptions(ex.Message, "SaveMasterData")
        Finally
            ' The transaction and the command are disposed on both the success path and the
            ' failure path.
            If tran IsNot Nothing Then tran.Dispose()
            cmd.Dispose()
        End Try
        Return ret
    End Function

End Class
