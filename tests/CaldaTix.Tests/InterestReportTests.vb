' Runs the double-sided interest report form against a scratch year database and compares its
' totals with interest worked out independently by Interest. Each test sets the form's private
' fields and filter controls by reflection through ReportYearDb, calls InitializeGrd, then calls
' GetEstimate for row 0 and reads the detail, grand-total or net-total grid. The thread culture is
' switched to en-GB around each run, so day-first date text is read as intended, and restored in
' Finally. The tests differ in the options they set: settlement days from the form, settlement
' days from each bill, or side days together with TDS.
Imports System.Globalization
Imports System.Threading
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The double-sided interest report (094 intrep2Sform): interest on each debit and credit of an
''' account from its date to the end of the period, with the balance before the period brought in
''' as one opening debit, in the scratch year database of ReportYearDb.
''' </summary>
Public Class InterestReportTests

    ''' <summary>
    ''' The dates carry no time of day, so TotalDays is already whole before lessDays is taken off.
    ''' For example, 1000 dated at the period start runs 365 days and gives 1000/365*365*12/100 =
    ''' 120.00.
    ''' </summary>
    Private Shared Function Interest(ByVal amount As Double, ByVal fromDate As Date, Optional ByVal lessDays As Integer = 0) As Double
        ' 12 % a year over 365 days, counted to the day after 31/03/2025.
        Dim days As Integer = CInt((New Date(2025, 4, 1) - fromDate).TotalDays) - lessDays
        ' The fixed 365 and 12 must stay in step with the txt_days and txt_Rate values the tests
        ' enter.
        Return Math.Round(amount / 365 * days * 12 / 100, 2)
    End Function

    <Fact>
    Public Sub InterestOnDebitsAndCredits_RunsToThePeriodEnd_AndNetsToTheDifference()
        ' The current culture is saved before it changes, so Finally can restore it for later
        ' tests on the same thread.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_interest_test")
            Try
                ' en-GB reads the date boxes as day/month/year. Under a month-first culture, text
                ' such as 31/03/2025 would not parse as a date.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.Interest.intrep2Sform(db.Name)
                        ReportYearDb.SetField(f, "COMPANY_ID", 1)
                        ReportYearDb.SetField(f, "AC_YEAR", "2024-2025")
                        ReportYearDb.SetField(f, "from_menutype", 100)
                        ReportYearDb.SetField(f, "To_menutype", 300)
                        ReportYearDb.Run(f, "InitializeGrd")
                        CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "txt_account"), Control).Tag = 6
                        CType(ReportYearDb.Member(f, "txt_days"), Control).Text = "365"
                        CType(ReportYearDb.Member(f, "txt_Rate"), Control).Text = "12"
                        CType(ReportYearDb.Member(f, "txt_sdays"), Control).Text = "15"
                        CType(ReportYearDb.Member(f, "CHK_LESS_SDAYS"), CheckBox).Checked = True
                        CType(ReportYearDb.Member(f, "cmb_type"), ComboBox).SelectedIndex = 0
                        ' Row 0 stands for the heading rows the report writes first.
                        CType(ReportYearDb.Member(f, "flx"), C1FlexGrid).Rows.Count = 1
                        ' GetEstimate must return True, and the grids read below are taken as it
                        ' leaves them.
                        Assert.True(CBool(ReportYearDb.Run(f, "GetEstimate", 0)))

                        ' Debits: the 1000 before April as the opening on 01/04, the May sale of 360,
                        ' a bill, less its 15 settlement days. Credit: company 1's June receipt of
                        ' 100 (company 2's is not this company's).
                        Dim dr As Double = Interest(1000, New Date(2024, 4, 1)) + Interest(360, New Date(2024, 5, 2), 15)
                        ' Worked figures: the opening 1000 gives 120.00. The 360 sale runs 334
                        ' days, less 15 = 319, giving 37.76, so dr = 157.76. The 100 receipt runs
                        ' 295 days and gives 9.70, so the expected net is 148.06.
                        Dim cr As Double = Interest(100, New Date(2024, 6, 10))
                        Dim gnd As C1FlexGrid = CType(ReportYearDb.Member(f, "flx_gnd_tot"), C1FlexGrid)
                        Dim net As C1FlexGrid = CType(ReportYearDb.Member(f, "flx_net_tot"), C1FlexGrid)
                        ' In the grand-total grid, columns 5 and 14 hold the debit and credit
                        ' amounts and columns 7 and 16 their interest. Val reads the leading
                        ' number of the display text whatever the culture.
                        Assert.Equal(1360.0, Val(gnd.GetDataDisplay(0, 5)))
                        Assert.Equal(100.0, Val(gnd.GetDataDisplay(0, 14)))
                        ' The third argument compares to 2 decimal places, because each expected
                        ' figure is rounded separately.
                        Assert.Equal(dr, Val(gnd.GetDataDisplay(0, 7)), 2)
                        Assert.Equal(cr, Val(gnd.GetDataDisplay(0, 16)), 2)
                        ' Column 7 of the net-total grid carries debit interest less credit
                        ' interest.
                        Assert.Equal(dr - cr, Val(net.GetDataDisplay(0, 7)), 2)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CreditBill_LessesItsOwnPayDays_NotThoseOfTheLastDebit()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_interest_crdays")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' A return of 200 on 01/08 against its bill of 20 pay days; the debits' bills have none.
                ReportYearDb.Exec("USE " & db.Name & ";" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,paydays) VALUES (6,1,250,'2024-08-01','6','R1',6,20);" &
                    "INSERT INTO garretra (trnasid,acdate,actrnasid,refactrnasid,companyid,menutype,dramount,cramount,voucherno,bill,billid) VALUES (6,'2024-08-01',6,7,1,250,0,200,'6','R1',6);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.Interest.intrep2Sform(db.Name)
                        ReportYearDb.SetField(f, "COMPANY_ID", 1)
                        ReportYearDb.SetField(f, "AC_YEAR", "2024-2025")
                        ReportYearDb.SetField(f, "from_menutype", 100)
                        ReportYearDb.SetField(f, "To_menutype", 300)
                        ReportYearDb.Run(f, "InitializeGrd")
                        CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "txt_account"), Control).Tag = 6
                        CType(ReportYearDb.Member(f, "txt_days"), Control).Text = "365"
                        CType(ReportYearDb.Member(f, "txt_Rate"), Control).Text = "12"
                        ' With days taken from each bill, the return lessens its own bill's 20
                        ' days, while the debits' bills add none.
                        CType(ReportYearDb.Member(f, "chk_sday_fm_bill"), CheckBox).Checked = True
                        CType(ReportYearDb.Member(f, "CHK_LESS_SDAYS"), CheckBox).Checked = True
                        CType(ReportYearDb.Member(f, "cmb_type"), ComboBox).SelectedIndex = 0
                        CType(ReportYearDb.Member(f, "flx"), C1FlexGrid).Rows.Count = 1
                        Assert.True(CBool(ReportYearDb.Run(f, "GetEstimate", 0)))

                        ' Worked figures: the 200 return runs 243 days, less 20 = 223, giving
                        ' 14.66. Added to 9.70 for the receipt, the expected credit interest is
                        ' 24.36.
                        Dim cr As Double = Interest(100, New Date(2024, 6, 10)) + Interest(200, New Date(2024, 8, 1), 20)
                        Dim gnd As C1FlexGrid = CType(ReportYearDb.Member(f, "flx_gnd_tot"), C1FlexGrid)
                        Assert.Equal(cr, Val(gnd.GetDataDisplay(0, 16)), 2)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SideDays_TdsIsTakenOnTheInterestOfThisRun()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New ReportYearDb("rep_interest_tds")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.Interest.intrep2Sform(db.Name)
                        ReportYearDb.SetField(f, "COMPANY_ID", 1)
                        ReportYearDb.SetField(f, "AC_YEAR", "2024-2025")
                        ReportYearDb.SetField(f, "from_menutype", 100)
                        ReportYearDb.SetField(f, "To_menutype", 300)
                        ReportYearDb.Run(f, "InitializeGrd")
                        CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "txt_account"), Control).Tag = 6
                        CType(ReportYearDb.Member(f, "txt_days"), Control).Text = "365"
                        CType(ReportYearDb.Member(f, "txt_Rate"), Control).Text = "12"
                        CType(ReportYearDb.Member(f, "txt_extradays"), Control).Text = "10"
                        ' Settlement days are switched off here, so only the 10 side days affect
                        ' the interest.
                        CType(ReportYearDb.Member(f, "CHK_LESS_SDAYS"), CheckBox).Checked = False
                        ' A TDS limit of 1 lies below the interest asserted to exceed 10, so a TDS
                        ' amount must appear.
                        CType(ReportYearDb.Member(f, "txtTDSLimit"), Control).Text = "1"
                        CType(ReportYearDb.Member(f, "txtTDS_perc"), Control).Text = "10"
                        CType(ReportYearDb.Member(f, "cmb_type"), ComboBox).SelectedIndex = 0
                        Dim flx As C1FlexGrid = CType(ReportYearDb.Member(f, "flx"), C1FlexGrid)
                        flx.Rows.Count = 1
                        Assert.True(CBool(ReportYearDb.Run(f, "GetEstimate", 0)))

                        ' The interest shown after the side days, and 10 % of it as TDS.
                        Dim intRow As Integer = flx.FindRow("Interest Amount:", 1, 0, False, True, False)
                        Dim tdsRow As Integer = flx.FindRow("TDS Amount:", 1, 0, False, True, False)
                        Assert.True(Val(flx.GetDataDisplay(intRow, 3)) > 10)
                        Assert.True(tdsRow > 0)
                        ' TDS is expected as 10 % of the shown interest rounded to a whole number,
                        ' with halves rounding to even. For example, 148.06 gives 14.806, expected
                        ' as 15.
                        Assert.Equal(Math.Round(Val(flx.GetDataDisplay(intRow, 3)) / 10), Val(flx.GetDataDisplay(tdsRow, 3)))
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

End Class
