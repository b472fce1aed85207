' Posts the interest worked out on this form as journal vouchers for the selected account, dated
' on the to-date, with a second voucher for TDS when there is any. SaveJournals drives the
' sequence: GenerateMenu makes sure the menu type exists, DeleteVoucher clears earlier vouchers,
' then SaveMaster, SaveTransactionData and SaveGARRETRATransaction run for interest and again for
' TDS. They share the CONN connection, the _INT_AMT, _INT_ON_AMT, _TDS_AMT and _TDS_ON_AMT fields,
' and the account ids kept in the text boxes' Tag values. Call order matters, because
' SaveTransactionData rounds _TDS_AMT before SaveGARRETRATransaction reads it.
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports Init
Imports MySql.Data.MySqlClient
Imports System.Math
Imports GARRETRA.Constants
Imports System.Drawing.Printing

Partial Public Class intrep2Sform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one integer per grid column: the dr_ fields cover the debit side, the cr_ fields cover
    ''' the credit side, and blnk sits between them.
    ''' </summary>
    Private Structure grdcols
        Dim dr_dt As Integer
        Dim dr_bno As Integer
        Dim dr_refac As Integer
        Dim dr_rmk As Integer
        Dim dr_sdays As Integer
        Dim dr_days As Integer
        Dim dr_amt As Integer
        Dim dr_ank As Integer
        Dim dr_int As Integer
        Dim blnk As Integer
        Dim cr_dt As Integer
        Dim cr_cqno As Integer
        Dim cr_refac As Integer
        Dim cr_rmk As Integer
        Dim cr_days As Integer
        Dim cr_amt As Integer
        Dim cr_ank As Integer
        Dim cr_int As Integer
    End Structure
    ''' <summary>
    ''' Finds every journal voucher on the to-date for this menu type and company that has a line
    ''' with the selected account as party or main account. It then deletes those masters, their
    ''' lines and their clearing rows, so reposting for the same date replaces the earlier vouchers
    ''' instead of doubling them.
    ''' </summary>
    Private Sub DeleteVoucher()
        'code added to delete existing voucher
        Dim qry As String = ""
        Dim could123 As String = ""
        Dim MySqlRdr1 As MySqlDataReader = Nothing
        Try
            ' The WHERE tests on journaltrn_trans columns drop masters that have no matching line,
            ' even though the join is a left join. A master with several matching lines appears
            ' more than once, and the IN lists below accept the repeats.
            qry = "select ifnull(journaltrn.trnasid,0) as id from journaltrn" & _
                  " left join journaltrn_trans on (journaltrn.trnasid=journaltrn_trans.mastertransid)" & _
                  " where (journaltrn.transdate='" & Date.Parse(txt_to_dt.Text).ToString("yyyy/MM/dd") & "')" & _
                  " and (journaltrn.mnutype=" & _MENU_TYPE & ")" & _
                  " and (journaltrn.companyid=" & COMPANY_ID & ")" & _
                  " and (journaltrn_trans.partyacid=" & Val(txt_account.Tag) & " or journaltrn_trans.mainacid=" & Val(txt_account.Tag) & ");"

            Using cmd1 As New MySqlCommand(qry, CONN)
                MySqlRdr1 = cmd1.ExecuteReader
                While MySqlRdr1.Read
                    ' Builds a comma-separated id list: ids 12 and 15 give "12,15,", and the next
                    ' step trims the trailing comma to "12,15".
                    could123 = could123 & MySqlRdr1.GetInt32("ID").ToString & ","
                End While
            End Using

            If could123.Trim.Length > 0 Then
                If could123.Contains(",") = True Then could123 = Mid(could123, 1, could123.Length - 1)
                ' The reader must be closed before any other command runs, because MySQL
                ' Connector/NET allows only one open reader per connection.
                If IsNothing(MySqlRdr1) = False Then MySqlRdr1.Close()
                If could123 > 0 Then
                    ' Each delete runs only if the one before it succeeded. Clearing rows are
                    ' matched on BillID, which holds the journal master id, and also on menu type
                    ' and company.
                    If Services.ExecuteQuery("delete from journaltrn where (TrnasID In (" & could123 & "));", True, CONN) Then
                        If Services.ExecuteQuery("delete from journaltrn_trans where (MasterTransID In (" & could123 & "));", True, CONN) Then
                            If Services.ExecuteQuery("delete from garretra where (BillID In (" & could123 & ")) And (MenuType=" & _MENU_TYPE & ") And (CompanyID=" & COMPANY_ID & ");", True, CONN) Then
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are shown and rethrown, so SaveJournals does not post when the old
            ' voucher could not be removed.
            MessageBox.Show("[DeleteVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Throw
        Finally
            If IsNothing(MySqlRdr1) = False Then MySqlRdr1.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when the interest voucher is fully saved and, if _TDS_AMT is non-zero, the
    ''' TDS voucher is saved as well. An exception rethrown by DeleteVoucher lands in the Catch here
    ''' and gives False.
    ''' </summary>
    Private Function SaveJournals() As Boolean
        Dim RetVal As Boolean = False
        Dim lastid As Integer = 0
        Dim LastVoucherNo As Integer = 0
        Try
            If GenerateMenu() = True Then
                DeleteVoucher()
                ' SaveMaster fills LastVoucherNo through ByRef, and the clearing record then uses
                ' that number.
                lastid = SaveMaster(LastVoucherNo)
                If lastid > 0 Then
                    If SaveTransactionData(lastid, True) = True Then
                        If SaveGARRETRATransaction(lastid, LastVoucherNo, True) = True Then
                            If _TDS_AMT <> 0 Then
                                ' A second call fetches a new id and voucher number, so the TDS
                                ' entry becomes a voucher of its own. LastVoucherNo is overwritten
                                ' with the TDS voucher's number.
                                lastid = SaveMaster(LastVoucherNo)
                                If lastid > 0 AndAlso SaveTransactionData(lastid, False) = True Then
                                    If SaveGARRETRATransaction(lastid, LastVoucherNo, False) = True Then
                                        RetVal = True
                                    End If
                                End If
                            Else
                                'no tds calculate case
                                RetVal = True
                            End If

                        End If
                    End If
                End If
            End If 'generate menu
        Catch ex As Exception
            RetVal = False
            MessageBox.Show(vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return RetVal
    End Function
    ''' <summary>
    ''' Inserts one journaltrn master through the Insert_journaltrn procedure and returns its id, or
    ''' 0 on failure, which the caller treats as failure. The voucher number comes back through vhno
    ''' and is also used as the slip, slip number and bill/cheque values.
    ''' </summary>
    Private Function SaveMaster(ByRef vhno As Integer) As Integer
        Dim lastid As Integer = 0
        Try


            vhno = GetLastVoucherNo()

            Using cmd As New MySqlCommand("Insert_journaltrn", CONN)
                ' The id is taken from Services.GetMaxNo before the insert and passed in
                ' explicitly, so the id this method returns is the one that was written.
                lastid = Services.GetMaxNo("journaltrn", "TrnasID", "", CONN)
                cmd.CommandTimeout = CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", lastid)
                cmd.Parameters.AddWithValue("pVoucherNo", vhno)
                cmd.Parameters.AddWithValue("pSlipNo", vhno)
                cmd.Parameters.AddWithValue("pmnuType", _MENU_TYPE)
                cmd.Parameters.AddWithValue("pCompanyID", COMPANY_ID)
                cmd.Parameters.AddWithValue("pTransDate", Date.Parse(txt_to_dt.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pUserID", USER_ID)
                cmd.Parameters.AddWithValue("pslip", vhno)
                cmd.Parameters.AddWithValue("pbillcheq", vhno)
                cmd.Parameters.AddWithValue("pAUTO_POST", "0")
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            lastid = 0
            MessageBox.Show("[SaveMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return lastid
    End Function
    ''' <summary>
    ''' Writes the single line (serial 1) of a voucher. InterestPost picks between the interest line
    ''' and the TDS line. The sign of the amount decides the debit flag and which account is main or
    ''' party, and the stored amount is always the absolute value.
    ''' </summary>
    Private Function SaveTransactionData(ByVal pTransID As Integer, ByVal InterestPost As Boolean) As Boolean
        Dim RetVal As Boolean = False
        Dim strRemark As String = ""
        Try
            ' With a rate of 12, the interest remark reads "Int @12.00 upto " followed by the
            ' to-date text, and the TDS remark reads "TDS @" with the TDS percent to two decimals.
            strRemark = IIf(InterestPost = True, "Int @" & Val(txt_Rate.Text).ToString("0.00") & " upto " & txt_to_dt.Text, "TDS @" & Val(txtTDS_perc.Text).ToString("0.00"))

            Using cmd As New MySqlCommand("Insert_journaltrn_trans", CONN)
                cmd.CommandTimeout = CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("journaltrn_trans", "TrnasID", "", CONN))
                cmd.Parameters.AddWithValue("pMasterTransID", pTransID)
                cmd.Parameters.AddWithValue("pRemarks", strRemark)

                If InterestPost = True Then
                    If _INT_AMT > 0 Then
                        cmd.Parameters.AddWithValue("pDebit", "0")
                        cmd.Parameters.AddWithValue("pMainAcID", Val(txt_account.Tag))
                        cmd.Parameters.AddWithValue("pPartyAcID", Val(txtIntAcc.Tag))
                    Else
                        cmd.Parameters.AddWithValue("pDebit", "1")
                        cmd.Parameters.AddWithValue("pMainAcID", Val(txtIntAcc.Tag))
                        cmd.Parameters.AddWithValue("pPartyAcID", Val(txt_account.Tag))
                    End If
                    cmd.Parameters.AddWithValue("pAmount", Math.Abs(_INT_AMT))

                Else
                    ' Positive TDS is posted as a debit against the TDS account, with the selected
                    ' account as party; otherwise the accounts and the flag swap.
                    If _TDS_AMT > 0 Then
                        cmd.Parameters.AddWithValue("pDebit", "1")
                        cmd.Parameters.AddWithValue("pMainAcID", Val(txtTDSAC.Tag))
                        cmd.Parameters.AddWithValue("pPartyAcID", Val(txt_account.Tag))

                    Else
                        cmd.Parameters.AddWithValue("pDebit", "0")
                        cmd.Parameters.AddWithValue("pMainAcID", Val(txt_account.Tag))
                        cmd.Parameters.AddWithValue("pPartyAcID", Val(txtTDSAC.Tag))
                    End If
                    ' The rounded value is written back to _TDS_AMT. SaveGARRETRATransaction, which
                    ' runs after this, then stores the same amount as the journal line.
                    _TDS_AMT = _ComnFunc.GetRoundedValue(RndMode.ROUNDOFF, 0, _TDS_AMT, "0.000")
                    cmd.Parameters.AddWithValue("pAmount", Math.Abs(_TDS_AMT))
                End If

                cmd.Parameters.AddWithValue("pSrNo", 1)
                cmd.Parameters.AddWithValue("pbillid", 0)
                cmd.Parameters.AddWithValue("palcode", 0)
                cmd.Parameters.AddWithValue("palrate", IIf(InterestPost = True, Val(txt_Rate.Text), Val(txtTDS_perc.Text)))
                ' The base amount is filled in only for TDS lines; interest lines pass 0.
                cmd.Parameters.AddWithValue("palonamount", IIf(InterestPost = True, 0, Math.Abs(_TDS_ON_AMT)))


                cmd.Parameters.AddWithValue("pbbalance", 0)
                cmd.Parameters.AddWithValue("pcrremark", strRemark)
                cmd.ExecuteNonQuery()
            End Using
            RetVal = True
        Catch ex As Exception

            RetVal = False
            MessageBox.Show("[SaveTransactionData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return RetVal
    End Function
    ''' <summary>
    ''' Replaces the clearing record for voucher vhno. Existing journal-entry clearing rows for that
    ''' voucher are removed first, and a new row is saved only if the removal returned True, so a
    ''' failed removal returns False and saves nothing.
    ''' </summary>
    Private Function SaveGARRETRATransaction(ByVal pTrid As Integer, ByVal vhno As Integer, ByVal InterestPost As Boolean) As Boolean
        Dim Retval As Boolean = False
        Dim garretraRecs() As String
        Dim strRemark As String = IIf(InterestPost = True, "Int @" & Val(txt_Rate.Text).ToString("0.00") & " upto " & txt_to_dt.Text, "TDS @" & Val(txtTDS_perc.Text).ToString("0.00"))
        Try

            garretraRecs = Services.GetGARRETRAClearingData(vhno, _MENU_TYPE, COMPANY_ID, CONN).Split(";")
            ' Removal is keyed by voucher number, menu type and company, so each pass clears only
            ' its own voucher's rows.
            Retval = Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.JournalEntry, vhno, _MENU_TYPE, COMPANY_ID, 0, 0, CONN)

            If Retval = True Then

                If InterestPost Then
                    ' The side flag is True for positive interest. The TDS call below passes the
                    ' inverse for positive TDS, so the TDS clearing record sits opposite the interest record.
                    Retval = Services.SaveGARRETRATransaction(vhno, pTrid, "", Val(txt_account.Tag), Val(txtIntAcc.Tag), COMPANY_ID, _MENU_TYPE, txt_to_dt.Text, _
                                                       Math.Abs(_INT_AMT), 0, "", Date.Parse("26/05/1979"), 0, 0, 0, strRemark, "1", USER_ID, vhno, Date.Parse("26/05/1979"), "0", 0, _
                                                       Val(txt_Rate.Text), Math.Abs(_INT_ON_AMT), 0, 0, AC_YEAR, IIf(_INT_AMT > 0, True, False), _
                                                          CONN, 0, False, 0, False, 0, "", "BILL", strRemark, "", "0", Nothing, False, 0)
                Else
                    ' The TDS record carries the TDS account, the absolute amount already rounded
                    ' in SaveTransactionData, the TDS percent and the TDS base amount.
                    Retval = Services.SaveGARRETRATransaction(vhno, pTrid, "", Val(txt_account.Tag), Val(txtTDSAC.Tag), COMPANY_ID, _MENU_TYPE, txt_to_dt.Text, _
                                                   Math.Abs(_TDS_AMT), 0, "", Date.Parse("26/05/1979"), 0, 0, 0, strRemark, "1", USER_ID, vhno, Date.Parse("26/05/1979"), "0", 0, _
                                                   Val(txtTDS_perc.Text), Math.Abs(_TDS_ON_AMT), 0, 0, AC_YEAR, IIf(_TDS_AMT > 0, False, True), _
                                                      CONN, 0, False, 0, False, 0, "", "BILL", strRemark, "", "0", Nothing, False, 0)
                End If

            End If

        Catch ex As Exception

            Retval = False
            MessageBox.Show("[SaveGARRETRATransaction]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try


        Return Retval
    End Function

    ''' <summary>
    ''' Makes sure a menumaster row exists for _MENU_TYPE, inserting it under the Journals parent if
    ''' it is missing. Returns True when the row already exists or the insert succeeds.
    ''' </summary>
    Private Function GenerateMenu() As Boolean
        Dim RetVal As Boolean = False
        Dim myqry As String = ""
        Try

            ' A count of zero or less means the menu type has no row yet.
            If Services.EntryExist("menumaster", "MenuType", _MENU_TYPE, Nothing, False) <= 0 Then

                myqry = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) " & _
                                  "VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'Auto Interest With TDS','T'," & _
                                   _MENU_TYPE & ",'Journals','OUTWARD');"

                RetVal = Services.ExecuteQuery(myqry, True, CONN)
            Else
                RetVal = True
            End If

        Catch ex As Exception
            RetVal = False
            MessageBox.Show("[SaveGARRETRATransaction]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return RetVal
    End Function

    Private Sub txtTDSLimit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTDSLimit.KeyPress
        ' Pressing Enter in the TDS limit box runs the same handler as clicking the show button.
        If Asc(e.KeyChar) = Keys.Enter Then btn_show.PerformClick()
    End Sub

End Class
