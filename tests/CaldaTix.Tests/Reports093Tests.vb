' Runs the account check list window against a scratch year database. Each test builds the window
' over that database, sets its private company field and filter controls by reflection through
' ReportYearDb, runs GetData, and reads the DTBLE_DATA table that GetData fills. The thread
' culture is switched to en-GB so the day-first period texts parse, and it is restored in Finally
' whatever the outcome. A dialog-closing timer stays alive around the window so that a message box
' raised during GetData cannot block the run.
Imports System.Globalization
Imports System.Threading
Imports Xunit

''' <summary>
''' The account check list (093 chcklistform): the postings REPO_201_AC_CHEKLST returns for the
''' form's filters, in the scratch year database of ReportYearDb.
''' </summary>
Public Class Reports093Tests

    <Fact>
    Public Sub AccountCheckList_ListsThePostingsInThePeriod_ForTheCheckedCompaniesOnly()
        ' Saved before the switch so the culture can be put back even when an assertion fails.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_chcklist_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.chcklistform(db.Name)
                        ReportYearDb.SetField(f, "COMPANY_ID", 1)
                        ' Day-first text, which is read as intended only under the en-GB culture
                        ' set above.
                        CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "cmb_gp1"), Control).Text = "NONE"
                        CType(ReportYearDb.Member(f, "cmb_gp2"), Control).Text = "NONE"
                        CType(ReportYearDb.Member(f, "cmb_account"), Control).Text = "Transaction Date"
                        ' GetData's return value converts to a Boolean that must be True; the rows
                        ' it reads are left in DTBLE_DATA, which is read back after each run.
                        Assert.True(CBool(ReportYearDb.Run(f, "GetData")))
                        Dim dt As DataTable = CType(ReportYearDb.Member(f, "DTBLE_DATA"), DataTable)
                        ' The March posting is before the period; both companies' June receipts count.
                        Assert.Equal(4, dt.Rows.Count)
                        ' Compute sums the column over all rows, because the empty filter selects
                        ' every row.
                        Assert.Equal(360.0, CDbl(dt.Compute("SUM(DEBIT)", "")))
                        Assert.Equal(510.0, CDbl(dt.Compute("SUM(CREDIT)", "")))

                        ' Only company 2 checked: its one receipt.
                        Dim comp As DevExpress.XtraEditors.CheckedComboBoxEdit = CType(ReportYearDb.Member(f, "cmb_comp"), DevExpress.XtraEditors.CheckedComboBoxEdit)
                        ' The checked combo can only check values it holds as items, so both
                        ' companies are added unchecked before the edit value is set.
                        comp.Properties.Items.Add(1, "TEST TRADERS", CheckState.Unchecked, True)
                        comp.Properties.Items.Add(2, "BRANCH", CheckState.Unchecked, True)
                        ' An edit value of "2" checks only the item whose value is 2, so the
                        ' second GetData is limited to that company and must return a single row.
                        comp.SetEditValue("2")
                        Assert.True(CBool(ReportYearDb.Run(f, "GetData")))
                        dt = CType(ReportYearDb.Member(f, "DTBLE_DATA"), DataTable)
                        Assert.Equal(1, dt.Rows.Count)
                        Assert.Equal(50.0, CDbl(dt.Rows(0)("CREDIT")))
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AccountCheckListOfAPartyGroup_ListsOnlyThePostingsOfThatGroupsParties()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_chcklist_grp_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' CUSTOMER (6) is in the group TRADE DEBTORS (8); SALES (7) is not.
                ReportYearDb.Exec("USE " & db.Name & "; INSERT INTO accountmaster (trnasid,acname) VALUES (8,'TRADE DEBTORS'); UPDATE accountmaster SET acgrpid=8 WHERE trnasid=6;")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.chcklistform(db.Name)
                        ReportYearDb.SetField(f, "COMPANY_ID", 1)
                        CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "cmb_gp1"), Control).Text = "NONE"
                        CType(ReportYearDb.Member(f, "cmb_gp2"), Control).Text = "NONE"
                        ' The party-group filter takes the group's id as its edit value, and the
                        ' mode text set next selects the group filter.
                        CType(ReportYearDb.Member(f, "txt_account"), DevExpress.XtraEditors.BaseEdit).EditValue = 8
                        CType(ReportYearDb.Member(f, "cmb_account"), Control).Text = "Party Group"
                        Assert.True(CBool(ReportYearDb.Run(f, "GetData")))
                        Dim dt As DataTable = CType(ReportYearDb.Member(f, "DTBLE_DATA"), DataTable)
                        ' Distinct over AC_ID reduces the rows to the accounts posted. A result of
                        ' exactly one value, 6, means no other account's postings passed the group
                        ' filter.
                        Assert.Equal({"6"}, dt.Rows.Cast(Of DataRow).Select(Function(x) x("AC_ID").ToString).Distinct().ToArray())
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

End Class
