' Asks the user to confirm a bill status change, then rewrites that bill's status, amounts and
' party links in billmaster. It then copies the broker, party and tallied flag onto the bill's
' garretra rows. Nothing is written unless the user answers Yes and WriteOffBill returns True.
' Which billmaster columns are written depends on the numeric code held in txt_netamt.Tag. After
' both updates it saves brokerage, clears the form and cuts the grid back to its first row, and
' any exception is reported through Exceptions rather than rethrown.
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports MySql.Data.MySqlClient

Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every id is read from a control's Tag through Val, so a missing or non-numeric Tag becomes 0
    ''' and is written as 0.
    ''' </summary>
    Private Sub ChangeStatus()
        Dim pdate As String = ""
        Dim btn As MessageBoxDefaultButton = MessageBoxDefaultButton.Button2
        Dim bacenty As String = ""
        Dim blcd As Integer = Val(txt_party.Tag)
        Dim broker As Integer = Val(TXT_BROKER.Tag)
        Try
            ' pdate is formatted yyyy/MM/dd for the SQL date literals; when the masked text is not
            ' a valid date a fixed fallback date is used, so RECD_DT and CNG_DATE always receive a
            ' value.
            If IsDate(txtmsk_Date.Text) Then
                pdate = Date.Parse(txtmsk_Date.Text).ToString("yyyy/MM/dd")
            Else
                pdate = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
            End If
            ' No is the default button unless chkstst is checked, so pressing Enter confirms only
            ' when the status flag is being set.
            If chkstst.Checked Then btn = MessageBoxDefaultButton.Button1
            If MessageBox.Show("Are you sure you want to change the status of the bill, " + txt_bill.Text + "?", My.Application.Info.Title + " - Confirm Status Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question, btn) = Windows.Forms.DialogResult.Yes Then
                ' WriteOffBill runs first; when it returns False nothing is written and the form
                ' keeps its values.
                If WriteOffBill() Then
                    Dim tptype As Double = Val(txt_netamt.Tag)
                    ' Val returns a Double, so a Tag of "100" matches here, while an empty Tag
                    ' gives 0 and falls through to the last branch; these codes also overwrite
                    ' NetAmount and set g2b_flg.
                    If tptype = 100 OrElse tptype = 200 OrElse tptype = 4100 OrElse tptype = 1100 OrElse tptype = 600 OrElse tptype = 700 OrElse tptype = 800 OrElse tptype = 900 Then
                        ' Remarks have quotes turned into spaces before EscapeString. CNG_REMAK
                        ' and CNG_AMT are filled only when chkstst is checked, otherwise they are
                        ' blank and 0, while bremark and RecPayAmount always take the entered
                        ' values. woff_jv_entry is NONE when flxal holds only one row.
                        Services.ExecuteQuery("update billmaster SET NetAmount=" & Val(txt_netamt.Text) & ",Upd='" & IIf(chkstst.Checked, "1", "0") & "'," &
                                    "takacleared='" & IIf(CHK_STK_CLEAR.Checked, "1", "0") & "'," &
                                      "g2b_flg=" & IIf(CHK_2B_CLEAR.Checked, 1, 0) & "," &
                                    "mnuAcTransID=" & Val(TXT_BOOK.Tag) & "," &
                                    "AcTrnasID=" & Val(txt_party.Tag) & "," &
                                    "BrokerCode=" & Val(TXT_BROKER.Tag) & "," &
                                    "HasteCode=" & GetHasteID(CMB_HASTE.Text) & "," &
                                    "CNG_REMAK='" & IIf(chkstst.Checked, MySqlHelper.EscapeString(txt_remak.Text.Trim.ToUpper.Replace("'", " ")), "") & "'," &
                                    "bremark ='" & MySqlHelper.EscapeString(txt_remak.Text.Trim.ToUpper.Replace("'", " ")) & "'," &
                                    "CNG_AMT=" & IIf(chkstst.Checked, Val(numedtamt.Text), 0) & "," &
                                    "RG_AMT=" & Val(txt_rg.Text) & "," & _
                                    "RG_PAID=" & Val(txt_trgp.Text) & "," & _
                                    "TOT_AL=" & Val(txt_tal.Text) & "," & _
                                    "dcnote=" & Val(TXT_DCNOTE.Text) & "," &
                                    "RecPayAmount=" & Val(numedtamt.Text) & "," &
                                    "RECD_DT='" & pdate & "'," &
                                    "CNG_DATE='" & pdate & "'," &
                                    "PY_RECD_AMT=" & Val(TXT_OLD_PART.Text) & "," &
                                    "others=" & Val(TxtTDS.Text) & "," &
                                    "woff_jv_entry='" & IIf(flxal.Rows.Count <= 1, "NONE", MySqlHelper.EscapeString(cmb_postjv.Text.ToUpper)) & "' " &
                                    "WHERE (TrnasID=" & Val(txt_bill.Tag).ToString & ");commit;", True, conn)
                    ElseIf tptype = 10001 Then
                        ' Code 10001 also copies NetAmount into act_recamt but leaves g2b_flg
                        ' unchanged.
                        Services.ExecuteQuery("update billmaster SET NetAmount=" & Val(txt_netamt.Text) & ",act_recamt=" & Val(txt_netamt.Text) & ",Upd='" & IIf(chkstst.Checked, "1", "0") & "'," &
                                    "takacleared='" & IIf(CHK_STK_CLEAR.Checked, "1", "0") & "'," &
                                    "mnuAcTransID=" & Val(TXT_BOOK.Tag) & "," &
                                    "AcTrnasID=" & Val(txt_party.Tag) & "," &
                                    "BrokerCode=" & Val(TXT_BROKER.Tag) & "," &
                                    "HasteCode=" & GetHasteID(CMB_HASTE.Text) & "," &
                                    "CNG_REMAK='" & IIf(chkstst.Checked, MySqlHelper.EscapeString(txt_remak.Text.Trim.ToUpper.Replace("'", " ")), "") & "'," &
                                    "bremark ='" & MySqlHelper.EscapeString(txt_remak.Text.Trim.ToUpper.Replace("'", " ")) & "'," &
                                    "CNG_AMT=" & IIf(chkstst.Checked, Val(numedtamt.Text), 0) & "," &
                                    "RG_AMT=" & Val(txt_rg.Text) & "," & _
                                    "RG_PAID=" & Val(txt_trgp.Text) & "," & _
                                    "TOT_AL=" & Val(txt_tal.Text) & "," & _
                                    "dcnote=" & Val(TXT_DCNOTE.Text) & "," &
                                    "RecPayAmount=" & Val(numedtamt.Text) & "," &
                                    "RECD_DT='" & pdate & "'," &
                                    "CNG_DATE='" & pdate & "'," &
                                    "PY_RECD_AMT=" & Val(TXT_OLD_PART.Text) & "," &
                                    "others=" & Val(TxtTDS.Text) & "," &
                                    "woff_jv_entry='" & IIf(flxal.Rows.Count <= 1, "NONE", MySqlHelper.EscapeString(cmb_postjv.Text.ToUpper)) & "' " &
                                    "WHERE (TrnasID=" & Val(txt_bill.Tag).ToString & ");commit;", True, conn)
                    Else
                        ' Any other code leaves NetAmount and act_recamt untouched and writes only
                        ' the status, link and amount columns.
                        Services.ExecuteQuery("update billmaster SET Upd='" & IIf(chkstst.Checked, "1", "0") & "'," &
                                    "takacleared='" & IIf(CHK_STK_CLEAR.Checked, "1", "0") & "'," &
                                      "g2b_flg=" & IIf(CHK_2B_CLEAR.Checked, 1, 0) & "," &
                                    "mnuAcTransID=" & Val(TXT_BOOK.Tag) & "," &
                                    "AcTrnasID=" & Val(txt_party.Tag) & "," &
                                    "BrokerCode=" & Val(TXT_BROKER.Tag) & "," &
                                    "HasteCode=" & GetHasteID(CMB_HASTE.Text) & "," &
                                    "CNG_REMAK='" & IIf(chkstst.Checked, MySqlHelper.EscapeString(txt_remak.Text.Trim.ToUpper.Replace("'", " ")), "") & "'," &
                                    "bremark ='" & MySqlHelper.EscapeString(txt_remak.Text.Trim.ToUpper.Replace("'", " ")) & "'," &
                                    "CNG_AMT=" & IIf(chkstst.Checked, Val(numedtamt.Text), 0) & "," &
                                    "RG_AMT=" & Val(txt_rg.Text) & "," & _
                                    "RG_PAID=" & Val(txt_trgp.Text) & "," & _
                                    "TOT_AL=" & Val(txt_tal.Text) & "," & _
                                    "dcnote=" & Val(TXT_DCNOTE.Text) & "," &
                                    "RecPayAmount=" & Val(numedtamt.Text) & "," &
                                    "RECD_DT='" & pdate & "'," &
                                    "CNG_DATE='" & pdate & "'," &
                                    "others=" & Val(TxtTDS.Text) & "," &
                                    "PY_RECD_AMT=" & Val(TXT_OLD_PART.Text) & "," &
                                    "woff_jv_entry='" & IIf(flxal.Rows.Count <= 1, "NONE", MySqlHelper.EscapeString(cmb_postjv.Text.ToUpper)) & "' " &
                                    "WHERE (TrnasID=" & Val(txt_bill.Tag).ToString & ");commit;", True, conn)
                    End If

                    ' _PARTYID is a class-level field, so members that read it after this call see
                    ' the party of the bill just changed.
                    _PARTYID = Val(txt_party.Tag)
                    broker = Val(TXT_BROKER.Tag)
                    ' RecType=1 rows receive the party in RefAcTrnasID, and RecType=2 rows (next
                    ' statement) receive it in AcTrnasID. Both are limited to this bill, _MENUTYPE
                    ' and COMPANYID, and tallied follows chkstst just as Upd does in billmaster.
                    bacenty = "update garretra set bcd=" & broker & ",RefAcTrnasID=" & _PARTYID & ",tallied='" & IIf(chkstst.Checked, "1", "0") & "' where " &
                        "(billid=" & Val(txt_bill.Tag) & ")" &
                        " and (MenuType=" & _MENUTYPE & ")" &
                        " and " &
                        "(garretra.CompanyID=" & COMPANYID & ")" &
                        " and (RecType=1);commit;"
                    bacenty = bacenty & "update garretra set bcd=" & broker & ",AcTrnasID=" & _PARTYID & ",tallied='" & IIf(chkstst.Checked, "1", "0") & "' where " &
  "(billid=" & Val(txt_bill.Tag) & ")" &
  " and (MenuType=" & _MENUTYPE & ")" &
  " and " &
  "(garretra.CompanyID=" & COMPANYID & ")" &
  " and (RecType=2);commit;"
                    ' Both garretra statements go in one call; the billmaster update before it
                    ' ended with its own commit, so it stays even if this call throws.
                    Services.ExecuteQuery(bacenty, True, conn)
                    ' Brokerage is saved only after both tables are updated and before the
                    ' controls are cleared.
                    SaveBrokerage()
                    ClearCtrl()
                    btn_Save.Enabled = False
                    lnklbl_hist.Enabled = False
                    ' Keeping a single row in flxal matches the Rows.Count <= 1 test above, so the
                    ' next bill writes NONE unless rows are added again.
                    flxal.Rows.Count = 1
                    ' Selecting the bill text lets the next bill number typed replace it directly.
                    txt_bill.SelectAll()
                End If
            End If
        Catch ex As Exception
            ' Errors from WriteOffBill, the updates or the later steps are reported under the name
            ' ChangeStatus and not rethrown, so the caller cannot tell that the change failed.
            Exceptions(ex.Message, "ChangeStatus")
        End Try
    End Sub
End Class
