Imports DevExpress.XtraEditors
Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The tax and discount (add/less) master (026 GARRETRA.Masters.XtraALMaster): a GST entry is
''' refused without its ledger account, saved with the account picked from the account list and
''' its formula into a scratch year database made from table.sql, and a second entry of the same
''' name is refused. Helpers and database set-up as in Masters074Tests; message boxes are closed by
''' a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Masters026Tests

    Private Const Db As String = "garretra_m26addless"

    <Fact>
    Public Sub GstEntryNeedsItsLedgerAccount_IsSavedWithAccountAndFormula_SameNameIsRefused()
        H.NewYearDatabase(Db)
        Try
            H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,accode) VALUES (7,'OUTPUT SGST','SG9');")
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.XtraALMaster(Db)
                    f.ShowMeNow(Nothing)
                    CType(H.Member(f, "txtDescription"), TextEdit).Text = "SGST 9%"
                    CType(H.Member(f, "cmbBehavior"), ComboBoxEdit).SelectedItem = "SGST"
                    CType(H.Member(f, "cmbOutput"), ComboBoxEdit).SelectedItem = "PERCENTAGE"
                    CType(H.Member(f, "txtRate"), TextEdit).EditValue = 9
                    ' GST without a ledger account is refused.
                    Assert.False(CBool(H.Run(f, "ValidateData")))

                    CType(H.Member(f, "chkAccountPost"), CheckEdit).Checked = True
                    Dim accounts As ComboBoxEdit = CType(H.Member(f, "cmbAccounts"), ComboBoxEdit)
                    accounts.SelectedIndex = 0
                    Assert.Equal("OUTPUT SGST [SG9]", accounts.Text)
                    Assert.True(CBool(H.Run(f, "ValidateData")))
                    Assert.True(CBool(H.Run(f, "SaveMasterData")))
                    Dim row As DataRow = H.Table("select actrnasid,alacposting,alformula,albehavior from addless_master", Db).Rows(0)
                    Assert.Equal(7, CInt(row("actrnasid")))
                    Assert.Equal("1", row("alacposting").ToString)
                    Assert.Equal("onamount;*;rateamount;/;100", row("alformula").ToString)

                    ' The same description again is a duplicate.
                    Assert.False(CBool(H.Run(f, "ValidateData")))
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub TwoEntriesSavedOneAfterTheOtherEachTakeTheirAccount()
        H.NewYearDatabase(Db)
        Try
            H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,accode) VALUES (7,'OUTPUT GST','OG1');")
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.XtraALMaster(Db)
                    f.ShowMeNow(Nothing)
                    ' As the user does: each entry typed, its account picked, Save pressed.
                    For Each name As String In {"CGST 2.5%", "SGST 2.5%"}
                        CType(H.Member(f, "txtDescription"), TextEdit).Text = name
                        CType(H.Member(f, "cmbBehavior"), ComboBoxEdit).SelectedItem = name.Substring(0, 4)
                        CType(H.Member(f, "cmbOutput"), ComboBoxEdit).SelectedItem = "PERCENTAGE"
                        CType(H.Member(f, "txtRate"), TextEdit).EditValue = 2.5
                        CType(H.Member(f, "chkAccountPost"), CheckEdit).Checked = True
                        ' The account clicked in the drop-down list: the list takes the item and
                        ' commits the pick (also when the list still held that item).
                        Dim list As ComboBox = CType(H.Member(f, "cmbAccounts"), ComboBoxEdit).Controls.OfType(Of ComboBox).Single()
                        list.SelectedIndex = 0
                        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {EventArgs.Empty})
                        CType(H.Member(f, "btnSave"), SimpleButton).PerformClick()
                    Next
                End Using
            End Using
            Assert.Equal({"CGST 2.5% 7", "SGST 2.5% 7"}, H.Table("select aldescptn,actrnasid from addless_master order by trnasid", Db).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString).ToArray)
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
