' Checks the verify helpers that format account codes and text to save, test e-mail addresses and
' date spans, map database nulls by column type, and decide posting mode. The database-backed
' tests create a temporary companymaster or holidays table on an open connection and pass that
' same connection in, because a MySQL temporary table is visible only to the session that created
' it. Tests that pass dates as strings switch the thread to en-GB for dd/MM parsing and restore
' the culture afterwards.
Imports System.Globalization
Imports System.Threading
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' GARRETRA.Validators.verify: account codes, text to save, e-mail, date spans, the
''' accounting-period check and the entry counter of automatic entries.
''' </summary>
Public Class ValidatorsTests

    ''' <summary>
    ''' Pooling is off, so each Open starts a fresh session and temporary tables from one test
    ''' cannot leak into another.
    ''' </summary>
    Private Const CONN_STRING As String = "server=127.0.0.1;port=3310;user=root;password=;database=defaultsas;SslMode=none;Pooling=false"

    <Fact>
    Public Sub GetAccode_PutsLettersFirstAndPadsNumberToLength()
        Dim v As New verify
        ' Letters move to the front and the digits are zero-padded to a six-character code: "A1B2"
        ' splits into "AB" and "12" and becomes "AB0012".
        Assert.Equal("SA0012", v("SA12"))
        Assert.Equal("AB0012", v("A1B2"))
        ' The letters alone already exceed a length of 6, and the asserted result shows the code
        ' comes back whole, not cut.
        Assert.Equal("ABCDEFG5", v("ABCDEFG5", 6))
    End Sub

    <Fact>
    Public Sub GetStringToSave_ReplacesQuotesTruncatesAndUppercases()
        Dim v As New verify
        ' The quote becomes a space, the backslash becomes a hyphen, and the trailing space is
        ' dropped before uppercasing.
        Assert.Equal("O NEIL-CO", v.GetStringToSave("O'Neil\Co "))
        ' With a length of 4, the cleaned "O NEIL-CO" is cut to "O NE".
        Assert.Equal("O NE", v.GetStringToSave("O'Neil\Co ", 4))
    End Sub

    <Fact>
    Public Sub IsValidEmail_AcceptsListedSuffixesRejectsPlus()
        Dim v As New verify
        Assert.True(v.IsValidEmail("Accounts@Example.co.in"))
        ' An address with a plus is refused even though its suffix is a common one.
        Assert.False(v.IsValidEmail("a+b@example.com"))
        Assert.False(v.IsValidEmail("name@example"))
    End Sub

    <Fact>
    Public Sub CompareDates_SplitsIntoYearsMonthsDaysInEitherOrder()
        ' The later date is passed first, yet the span still comes out as 1 year, 1 month and 1
        ' day.
        Dim span As verify.DateTimeSpan = New verify.DateTimeSpan().CompareDates(New Date(2021, 3, 1), New Date(2020, 1, 31))
        Assert.Equal(1, span.GetYears)
        Assert.Equal(1, span.GetMonths)
        Assert.Equal(1, span.GetDays)
    End Sub

    <Fact>
    Public Sub RemoveNull_MapsDbNullByColumnType()
        Dim v As New verify
        Assert.Equal("", v.RemoveNull("varchar(50)", DBNull.Value))
        Assert.Equal("26/05/1979", v.RemoveNull("datetime", DBNull.Value))
        ' Each column type has its own empty value: varchar gives "", datetime a fixed date
        ' string, and int gives 0.
        Assert.Equal(0, v.RemoveNull("int(11)", DBNull.Value))
        Assert.Equal(12.5, v.RemoveNull("double", 12.5))
    End Sub

    <Fact>
    Public Sub AccountPostingMode_PreviousYearIsNoElseFlagDecides()
        Dim t As New DataTable
        t.Columns.Add("ac_post")
        Dim r As DataRow = t.Rows.Add("1")
        Dim v As New verify
        Assert.Equal("YES", v.AccountPostingMode(r, 1))
        ' Mode 100 gives NO even though the ac_post flag is "1". Mode 1 lets the flag decide.
        Assert.Equal("NO", v.AccountPostingMode(r, 100))
    End Sub

    <Fact>
    Public Sub ValidateTrasactionDate_KeepsDatesInsideCompanyPeriod()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' Under en-GB, "15/02/2024" reads as 15 February, so the period checks below parse as
        ' intended.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", False)
        Try
            Using conn As New MySqlConnection(CONN_STRING)
                conn.Open()
                ' The row uses id 7 with a period from 1 April 2023 to 31 March 2024, and it is
                ' read through the same connection.
                Using cmd As New MySqlCommand("CREATE TEMPORARY TABLE companymaster (trnasid INT, fromdt DATE, todate DATE);" & _
                                              "INSERT INTO companymaster VALUES (@id, @from, @to);", conn)
                    cmd.Parameters.AddWithValue("@id", 7)
                    cmd.Parameters.AddWithValue("@from", New Date(2023, 4, 1))
                    cmd.Parameters.AddWithValue("@to", New Date(2024, 3, 31))
                    cmd.ExecuteNonQuery()
                End Using
                Dim v As New verify
                Assert.True(v.ValidateTrasactionDate("15/02/2024", 7, conn, 1, ShowMessageBox:=False))
                ' In mode 1, 15 April 2024 is after the period end, so the date is refused.
                ' Passing ShowMessageBox False keeps the test from waiting on a dialog.
                Assert.False(v.ValidateTrasactionDate("15/04/2024", 7, conn, 1, ShowMessageBox:=False))
                ' Previous-year entries must lie before the period start.
                Assert.True(v.ValidateTrasactionDate("15/03/2023", 7, conn, 100, ShowMessageBox:=False))
                Assert.False(v.ValidateTrasactionDate("15/02/2024", 7, conn, 100, ShowMessageBox:=False))
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

    <Fact>
    Public Sub GetTransactionLoopCounter_DailySkipsWeekdayAndHolidays_OthersDivide()
        Using conn As New MySqlConnection(CONN_STRING)
            conn.Open()
            ' Holidays are stored as day and month only, so ('2', '1') means 2 January of any
            ' year.
            Using cmd As New MySqlCommand("CREATE TEMPORARY TABLE holidays (hday VARCHAR(2), hmonth VARCHAR(2), hdesc VARCHAR(50));" & _
                                          "INSERT INTO holidays VALUES ('2', '1', 'Local fair');", conn)
                cmd.ExecuteNonQuery()
            End Using
            Dim v As New verify
            ' Mon 1 to Sun 7 January 2024: Sunday and the 2nd are left out.
            Assert.Equal(5, v.GetTransactionLoopCounter(verify.GARRETRA_DATEINTERVAL.DAILY, "Sunday", New Date(2024, 1, 1), New Date(2024, 1, 7), 0, conn))
            ' With "NONE", no weekday is skipped, and only the holiday is removed: 7 − 1 = 6.
            Assert.Equal(6, v.GetTransactionLoopCounter(verify.GARRETRA_DATEINTERVAL.DAILY, "NONE", New Date(2024, 1, 1), New Date(2024, 1, 7), 0, conn))
            Assert.Equal(6, v.GetTransactionLoopCounter(v.GetInterval("weekly"), "NONE", New Date(2024, 1, 1), New Date(2024, 2, 15), 0, conn))
            ' For limited entries, the count passed in (9) is returned as it stands, whatever the
            ' dates.
            Assert.Equal(9, v.GetTransactionLoopCounter(v.GetInterval("limited entries"), "NONE", New Date(2024, 1, 1), New Date(2024, 2, 15), 9, conn))
        End Using
    End Sub

    <Fact>
    Public Sub GetNextWorkingDate_StepsOverHolidayAndSkipDay()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The culture is set as in the period test before the holiday lookup, and it is restored
        ' in Finally.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", False)
        Try
            Using conn As New MySqlConnection(CONN_STRING)
                conn.Open()
                Using cmd As New MySqlCommand("CREATE TEMPORARY TABLE holidays (hday VARCHAR(2), hmonth VARCHAR(2), hdesc VARCHAR(50));" & _
                                              "INSERT INTO holidays VALUES ('25', '12', 'Christmas');", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Dim v As New verify
                ' Saturday 25 Dec 2021 is a holiday and Sunday is skipped, so Monday 27 follows.
                Assert.Equal(New Date(2021, 12, 27), v.GetNextWorkingDate(New Date(2021, 12, 25), conn, Day.Sunday))
                ' A working Saturday stays as it is.
                Assert.Equal(New Date(2021, 12, 18), v.GetNextWorkingDate(New Date(2021, 12, 18), conn, Day.Sunday))
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

End Class
