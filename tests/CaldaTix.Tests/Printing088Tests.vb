' Runs the account register form against a scratch year database and checks the rows it builds.
' The test fills the ledger with vouchers inside and outside the period and from two companies. It
' sets the form's filters through ReportYearDb helpers, which reach the form's members by name,
' and reads back the DataTable the form produces. The record selector is switched between its
' first two entries, so the same filters first list active and then cancelled vouchers.
Imports System.Globalization
Imports System.Threading
Imports Xunit

''' <summary>
''' The register of accounts of 088 (xtraRegister): which postings of the year database it lists
''' (active or cancelled vouchers, the companies chosen) and what each register row carries
''' (the company header and the amounts in words), in the scratch year database of P88YearDb.
''' </summary>
Public Class Printing088Tests

    <Fact>
    Public Sub Register_ListsActiveOrCancelledVouchersOfThePeriod_WithTheCompanyHeaderAndAmountsInWords()
        ' The old culture is kept so the Finally can put it back, even when an assertion fails.
        ' The en-GB culture set below makes the day-first date texts parse day before month.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New P88YearDb("p88_register_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' Two active vouchers and a cancelled one (rectype 2) in the year, one active
                ' voucher after it and one of company 2.
                db.Exec("INSERT INTO accountmaster (trnasid,acname) VALUES (5,'CASH'),(6,'CUSTOMER');" &
                        "INSERT INTO garretra (trnasid,acdate,actrnasid,refactrnasid,companyid,menutype,dramount,cramount,voucherno,bill,rectype) VALUES " &
                        "(1,'2024-05-02',5,6,1,401,1250.5,0,'1','',1),(2,'2024-06-10',5,6,1,401,0,300,'2','',1)," &
                        "(3,'2024-06-11',5,6,1,401,999,0,'3','',2),(4,'2025-05-01',5,6,1,401,10,0,'4','',1),(5,'2024-06-12',5,6,2,401,20,0,'5','',1);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraRegister(db.Name)
                        ReportYearDb.SetField(f, "_CompanyID", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "SetCtrls")))
                        For Each n As String In {"CMB_ACGROUP", "CMB_MENUS", "CMB_BOOK", "CMB_PARTY", "cmbBrokers"}
                            ' The other filter combos are blanked so only the company and the
                            ' period restrict the rows. With company 1 picked, voucher 5 of
                            ' company 2 stays out.
                            CType(ReportYearDb.Member(f, n), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = ""
                        Next
                        CType(ReportYearDb.Member(f, "cmbCompany"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        ' The period covers one year, so voucher 4, dated after it, is left out as
                        ' well.
                        CType(ReportYearDb.Member(f, "mskfrmDt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "mskTodt"), Control).Text = "31/03/2025"
                        Dim record As DevExpress.XtraEditors.ComboBoxEdit = CType(ReportYearDb.Member(f, "cmbRecord"), DevExpress.XtraEditors.ComboBoxEdit)

                        ' Index 0 lists active vouchers (rectype 1). Of the five inserted, only 1
                        ' and 2 remain.
                        record.SelectedIndex = 0
                        Dim active As DataTable = CType(ReportYearDb.Run(f, "PopulateData"), DataTable)
                        Assert.Equal({"1", "2"}, active.Rows.Cast(Of DataRow).Select(Function(r) r("VHNO").ToString).ToArray())
                        Assert.Equal("TEST TRADERS", active.Rows(0)("COM_NAME").ToString)
                        Assert.Equal(1250.5, CDbl(active.Rows(0)("DR_CR")))
                        ' 1250.5 splits into 1250 rupees and 50 paise, each spelt out. 300 has no
                        ' fraction, so its words carry no paise part.
                        Assert.Equal("Rupees One Thousand Two Hundred Fifty and Fifty Paise Only", active.Rows(0)("DRAMT_IN_WORDS").ToString)
                        Assert.Equal("Rupees Three Hundred Only", active.Rows(1)("CRAMT_IN_WORDS").ToString)

                        ' Index 1 switches to cancelled vouchers. The same filters now keep only
                        ' voucher 3, the one posted with rectype 2.
                        record.SelectedIndex = 1
                        Dim cancelled As DataTable = f.GetRegisterData(False)
                        Assert.Equal({"3"}, cancelled.Rows.Cast(Of DataRow).Select(Function(r) r("VHNO").ToString).ToArray())
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

End Class
