' Provides validation and helper routines: date checks against a company's accounting period read
' from MySQL, account-code generation and zero padding, cleanup of strings before saving,
' replacement of database nulls, email checking, and working-day and repeat-count calculations
' that skip a chosen weekday and holidays. GetHolyDays loads holidays into one shared DataTable.
' The connection-taking GetNextWorkingDate and GetTransactionLoopCounter reload that table, while
' IsHolyday and the string-skipDay GetNextWorkingDate only read it, so a loading call must run
' before them. GenerateACCode reads the highest existing account number and passes the next one to
' GetAccode for padding. Errors are caught inside each Try block, shown in a message box and
' turned into a fallback return value rather than rethrown.
Imports DevExpress.XtraEditors

Public Class verify
    Private CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Holiday rows shared by GetNextWDate and IsHolyday. Rows are matched on hday and hmonth only,
    ''' so an entry applies to that day and month in every year.
    ''' </summary>
    Private DTBLE_HOLY_DAYS As New DataTable
    ''' <summary>
    ''' Scratch result shared by GetAccode and GetStringToSave. Each call overwrites it, so it holds
    ''' only the most recent result.
    ''' </summary>
    Private RET_STRING As String = ""

    ''' <summary>
    ''' Repeat intervals for generated transactions. GetInterval maps display text to these values,
    ''' and GetDateIncrementValue maps them to day counts.
    ''' </summary>
    Public Enum GARRETRA_DATEINTERVAL As Integer
        DAILY = 0
        WEEKLY = 1
        DAYS15 = 2
        MONTHLY = 3
        TWOMONTHS = 4
        QUARTERLY = 5
        LIMITED = 6
    End Enum

    ''' <summary>
    ''' Chooses which fallback rules GetValidFormattedDate applies to its input.
    ''' </summary>
    Public Enum GARRETRA_RETRUN_DATES As Integer
        CurrentDate = 0
        FillingDate = 1
    End Enum


    ''' <summary>
    ''' Holds a calendar difference split into whole years, months and days plus the leftover time.
    ''' CompareDates fills it.
    ''' </summary>
    Public Structure DateTimeSpan
        Private years As Integer
        Private months As Integer
        Private days As Integer
        Private hours As Integer
        Private minutes As Integer
        Private seconds As Integer
        Private milliseconds As Integer

        Public Sub New(ByVal pyears As Integer, ByVal pmonths As Integer, ByVal pdays As Integer, ByVal phours As Integer, ByVal pminutes As Integer, ByVal pseconds As Integer, ByVal pmilliseconds As Integer)
            years = pyears
            months = pmonths
            days = pdays
            hours = phours
            minutes = pminutes
            seconds = pseconds
            milliseconds = pmilliseconds
        End Sub

        Public ReadOnly Property GetYears() As Integer
            Get
                Return years
            End Get
        End Property

        Public ReadOnly Property GetMonths() As Integer
            Get
                Return months
            End Get
        End Property

        Public ReadOnly Property GetDays() As Integer
            Get
                Return days
            End Get
        End Property

        Public ReadOnly Property GetHours() As Integer
            Get
                Return hours
            End Get
        End Property

        Public ReadOnly Property GetMinutes() As Integer
            Get
                Return minutes
            End Get
        End Property

        Public ReadOnly Property GetSeconds() As Integer
            Get
                Return seconds
            End Get
        End Property

        Public ReadOnly Property GetMilliseconds() As Integer
            Get
                Return milliseconds
            End Get
        End Property

        ''' <summary>
        ''' Steps of the CompareDates loop, which runs them in order: years, then months, then days,
        ''' then stop.
        ''' </summary>
        Private Enum Phase As Integer
            Years = 0
            Months = 1
            Days = 2
            None = 3
        End Enum

        ''' <summary>
        ''' Counts whole years first, then whole months from the date reached, then whole days, and
        ''' takes the remaining TimeSpan for hours and smaller units. Example: from the 10th at
        ''' 08:00 to the 25th three months later at 14:30 gives 0 years, 3 months, 15 days, 6 hours
        ''' and 30 minutes. It uses only its arguments, not the fields of the instance it is called
        ''' on. On an error it returns a zero span.
        ''' </summary>
        Public Function CompareDates(ByVal Date1 As Date, ByVal Date2 As Date) As DateTimeSpan
            Try
                ' Swaps the arguments so the loop always walks forward from the earlier date.
                ' Argument order therefore does not change the result.
                If Date2 < Date1 Then
                    Dim sub_date = Date1
                    Date1 = Date2
                    Date2 = sub_date
                End If

                Dim current = Date1
                Dim years As Integer = 0
                Dim months As Integer = 0
                Dim days As Integer = 0

                Dim currentPhase = Phase.Years
                Dim span As New DateTimeSpan()

                Do While currentPhase <> Phase.None
                    Select Case currentPhase
                        Case Phase.Years
                            ' Each test adds the candidate count to the fixed start value, not
                            ' step by step. AddYears and AddMonths clamp to the last valid day of
                            ' a month, so a day-31 start is not pushed into the next month.
                            If current.AddYears(years + 1) > Date2 Then
                                currentPhase = Phase.Months
                                current = current.AddYears(years)
                            Else
                                years += 1
                            End If
                        Case Phase.Months
                            If current.AddMonths(months + 1) > Date2 Then
                                currentPhase = Phase.Days
                                current = current.AddMonths(months)
                            Else
                                months += 1
                            End If
                        Case Phase.Days
                            If current.AddDays(days + 1) > Date2 Then
                                current = current.AddDays(days)
                                ' After the whole days are removed, the remainder is under one
                                ' day. Only its Hours, Minutes, Seconds and Milliseconds are kept.
                                Dim timeDiff = Date2 - current
                                span = New DateTimeSpan(years, months, days, timeDiff.Hours, timeDiff.Minutes, timeDiff.Seconds, timeDiff.Milliseconds)
                                currentPhase = Phase.None
                            Else
                                days += 1
                            End If
                    End Select
                Loop

                Return span
            Catch XEXC As Exception
                MessageBox.Show(XEXC.Message, My.Application.Info.Title & " - Validator [CompareDates:DateTimeSpan]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
            Return New DateTimeSpan

        End Function
    End Structure

    ''' <summary>
    ''' Returns True when pdate is allowed for the company's accounting period, and False otherwise.
    ''' Both period bounds are always read with menu type 0, so they come from companymaster. COID 0
    ''' skips all checks and returns True.
    ''' </summary>
    Public Function ValidateTrasactionDate(ByVal pdate As String, ByVal COID As Integer, ByVal CONN As MySql.Data.MySqlClient.MySqlConnection, ByVal MenuType As Integer, Optional ByVal CheckSunday As Boolean = True, Optional ByVal Add30Days As Boolean = False, Optional ByVal ShowMessageBox As Boolean = True) As Boolean
        Dim ret As Boolean = False
        Dim fromDt As Date = Me.GetPediod(True, COID, CONN, 0)
        Dim todt As Date = Me.GetPediod(False, COID, CONN, 0)
        Try
            If COID = 0 Then
                ret = True
            Else
                If Add30Days Then
                    ' When Add30Days is set, the upper bound is moved 90 days past the period end.
                    todt = DateAdd(DateInterval.Day, 90, todt)
                End If
                If Not IsDate(pdate) Then
                    ' This message is shown even when ShowMessageBox is False.
                    XtraMessageBox.Show("Invalid date or date format.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Select Case MenuType
                        ' These menu types are for previous-year entries. The date must fall
                        ' strictly before the period start, so a date equal to fromDt is rejected.
                        Case -100, 100, 200, 1100, 3200, 4100, 5200
                            If Not (Date.Parse(pdate) < fromDt) Then
                                If ShowMessageBox Then
                                    XtraMessageBox.Show("Invalid date for previous year entries." & vbNewLine & "Date must be less than " & fromDt.ToString("dd/MM/yyyy") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                ret = True
                            End If
                        Case Else
                            ' Both bounds are inclusive. Date.Parse follows the current culture,
                            ' so pdate must be in the format that culture expects.
                            If Date.Parse(pdate) < fromDt Or Date.Parse(pdate) > todt Then
                                If ShowMessageBox Then
                                    XtraMessageBox.Show("Invalid date as per the accounting period of this company." & vbNewLine & "Date should between " & fromDt.ToString("dd/MM/yyyy") & " and " & todt.ToString("dd/MM/yyyy") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                ret = True
                            End If
                    End Select
                End If
            End If
        Catch xEXc As Exception
            MessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [ValidateTrasactionDt]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns False for text that is not a date; otherwise returns the answer of
    ''' Licensing.AllowThisDate. The Using block disposes the licensing object after the call.
    ''' </summary>
    Public Function CheckLincese(ByVal pdate As String) As Boolean
        Dim bRet As Boolean = False
        Try
            If IsDate(pdate) Then
                Using licenseCheck As New GARRETRA.Core.Licensing
                    bRet = licenseCheck.AllowThisDate(pdate)
                End Using
            Else
                XtraMessageBox.Show(pdate & " is not valid date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch xEXc As Exception
            MessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [ValidateTrasactionDt]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Always returns text in yyyy/MM/dd form. In a .NET custom format the slash is the culture's
    ''' date separator. Today's date is the starting value and the value used when an exception
    ''' occurs.
    ''' </summary>
    Public Function GetValidFormattedDate(ByVal pdate As String, Optional ByVal DATE_TYPE As GARRETRA_RETRUN_DATES = GARRETRA_RETRUN_DATES.CurrentDate) As String
        Dim sdt As Date = Now
        Dim result As String
        ' Converts today's date to a string and back through the current culture, which leaves the
        ' time at midnight.
        sdt = Date.Parse(CStr(sdt.Date))
        result = sdt.ToString("yyyy/MM/dd")
        Try
            Select Case DATE_TYPE
                Case GARRETRA_RETRUN_DATES.FillingDate
                    ' FillingDate: valid input is reformatted. Anything else becomes a fixed
                    ' literal date.
                    If IsDate(pdate) Then
                        sdt = Date.Parse(pdate)
                        result = sdt.ToString("yyyy/MM/dd")
                    Else
                        sdt = Date.Parse("26/05/1979")
                        result = sdt.ToString("yyyy/MM/dd")
                    End If
                Case GARRETRA_RETRUN_DATES.CurrentDate
                    If IsDate(pdate) Then
                        ' CurrentDate: the exact text "00:00:00" becomes the same fixed literal
                        ' date, other valid input is reformatted, and invalid input becomes today.
                        If pdate = "00:00:00" Then
                            sdt = Date.Parse("26/05/1979")
                            result = sdt.ToString("yyyy/MM/dd")
                        Else
                            sdt = Date.Parse(pdate)
                            result = sdt.ToString("yyyy/MM/dd")
                        End If
                    Else
                        sdt = Now
                        sdt = Date.Parse(CStr(sdt.Date))
                        result = sdt.ToString("yyyy/MM/dd")
                    End If
            End Select
        Catch xEXc As Exception
            sdt = Now
            sdt = Date.Parse(CStr(sdt.Date))
            result = sdt.ToString("yyyy/MM/dd")
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetValidFormattedDate]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reloads holidays from the database, then starts from currentdate and moves forward past
    ''' skipDay and past holidays. The result is converted to a string and parsed back, so the
    ''' current culture must read its own format. If an error occurs first, today's date is
    ''' returned.
    ''' </summary>
    Public Function GetNextWorkingDate(ByVal currentdate As Date, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection, ByVal skipDay As Day) As Date
        Dim sdt As Date = Now
        Dim result As String
        sdt = sdt.Date
        result = sdt.ToString("dd/MM/yyyy")
        Try
            ' A Date argument always passes IsDate, so the holiday load and search always run.
            If IsDate(currentdate) Then
                GetHolyDays(mysqlconn)
                result = CStr(GetNextWDate(currentdate, skipDay))
            Else
                XtraMessageBox.Show(CStr(currentdate) & " is not a valid date or not in a correct date format.", My.Application.Info.Title & " Validator", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetNextWorkingDate]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try
        Return Date.Parse(result)
    End Function

    ''' <summary>
    ''' If currentdate is the skip weekday it moves one day forward. It then recurses one day at a
    ''' time until it reaches a date whose day and month are not in DTBLE_HOLY_DAYS. The skip-day
    ''' test is applied to each new date on recursion. With an empty holiday table, the search ends
    ''' after at most one step.
    ''' </summary>
    Private Function GetNextWDate(ByVal currentdate As Date, ByVal SkipDay As Day) As Date
        Dim sDt As Date = currentdate
        Dim p_Dt As Date = currentdate
        Dim dRows() As DataRow
        Try
            If currentdate.DayOfWeek = GetDayOfWeek(SkipDay.ToString) Then
                p_Dt = DateAdd(DateInterval.Day, 1, p_Dt)
            End If
            ' The day and month are inserted as quoted text into a DataTable filter expression.
            dRows = DTBLE_HOLY_DAYS.Select("hday='" & p_Dt.Day & "' AND hmonth='" & p_Dt.Month & "'")
            If dRows.Length = 0 Then
                sDt = p_Dt
            Else
                p_Dt = DateAdd(DateInterval.Day, 1, p_Dt)
                sDt = GetNextWDate(p_Dt, SkipDay)
            End If
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetNextWDate]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dRows = Nothing
        End Try
        Return sDt
    End Function

    ''' <summary>
    ''' Replaces the cached holiday rows with every row of the holidays table. Clear runs first so
    ''' rows from an earlier load are not kept twice.
    ''' </summary>
    Private Sub GetHolyDays(ByVal conn As MySql.Data.MySqlClient.MySqlConnection)
        Dim sSQL As String = "SELECT * FROM holidays;"

        Try
            DTBLE_HOLY_DAYS.Clear()
            Using mysqladapter As New MySql.Data.MySqlClient.MySqlDataAdapter(sSQL, conn)
                mysqladapter.Fill(DTBLE_HOLY_DAYS)
            End Using
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetHolyDays]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a database null with a default chosen from the first three letters of the column
    ''' type name, ignoring any size in brackets. For example, varchar(45) gives VAR and so an empty
    ''' string, CHAR gives an empty string, DATE or DATETIME gives a fixed literal date string, and
    ''' int(11) or DECIMAL(10,2) gives 0. Values that are not null are returned unchanged.
    ''' </summary>
    Public Function RemoveNull(ByVal pdatatype As String, ByVal pValue As Object) As Object
        Dim retval As Object = ""
        Try
            If IsDBNull(pValue) Then
                Select Case Mid(pdatatype.Split("("c)(0).Trim.ToUpper, 1, 3)
                    Case "VAR", "CHA"
                        retval = ""
                    Case "DAT"
                        retval = "26/05/1979"
                    Case Else
                        retval = 0
                End Select
            Else
                retval = pValue
            End If
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [RemoveNull]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Default property, so an instance can be indexed directly with a code string. It moves every
    ''' letter to the front, parses the digits with Val and pads them with zeros so that letters
    ''' plus digits fill sLength. Example: AB12 with 6 gives the letters AB, the format 0000 and the
    ''' result AB0012. With no digits the number is 0. When the letters already fill sLength, the
    ''' format string is empty and the number keeps its own width.
    ''' </summary>
    Default Public ReadOnly Property GetAccode(ByVal pAcode As String, Optional sLength As Integer = 6) As String
        Get
            Dim sStr As String = ""
            Dim sNum As String = ""
            Dim sLetr As Char = Chr(0)
            Dim sZero As String = ""

            pAcode = pAcode.Trim()
            For i As Integer = 1 To pAcode.Length

                sLetr = CChar(Mid(pAcode, i, 1))
                If IsNumeric(sLetr) Then
                    sNum = sNum & sLetr
                Else
                    sStr = sStr & sLetr
                End If

            Next

            ' One zero placeholder is added for each position left after the letters, setting the
            ' minimum width of the number.
            For i As Integer = sStr.Length + 1 To sLength
                sZero = sZero & "0"
            Next

            sNum = Val(sNum).ToString(sZero)
            RET_STRING = sStr & sNum
            Return RET_STRING
        End Get
    End Property


    ''' <summary>
    ''' Prepares text for storage: a backtick or backslash becomes a hyphen, a single quote becomes
    ''' a space, and the text is trimmed, cut to sLegth characters when sLegth is positive, and
    ''' uppercased by default. Example: d'souza`s gives D SOUZA-S.
    ''' </summary>
    Public ReadOnly Property GetStringToSave(ByVal sValue As String, Optional ByVal sLegth As Integer = 0, Optional ByVal covertUPPER As Boolean = True) As String
        Get
            RET_STRING = sValue.Replace("`", "-").Replace("\", "-").Replace("'", " ").Trim()
            If sLegth > 0 Then
                RET_STRING = Mid(RET_STRING, 1, sLegth)
            End If
            If covertUPPER Then
                RET_STRING = RET_STRING.ToUpper
            End If
            Return RET_STRING.Trim()
        End Get
    End Property

    ''' <summary>
    ''' Builds the next account code for a group from grpPrefix plus the first letter of pAcName.
    ''' Example: prefix S and name Kumar search codes like SK%. If the highest acd_num found is 4,
    ''' the result is GetAccode of SK5, which is SK0005. An error returns an empty string.
    ''' </summary>
    Public Function GenerateACCode(ByVal pacTypeGrp As String, ByVal pAcName As String, ByVal conn As MySql.Data.MySqlClient.MySqlConnection, ByVal grpPrefix As String) As String
        Dim sAcCode As String = ""
        Dim sSQL As String = ""
        Dim sAcNameLetter As String = ""
        Dim sMaxCode As Integer = 0
        Dim dtbleData As New DataTable
        Try
            ' MAX over no rows still returns one row, and IFNULL turns its null into 0, so the
            ' first code in a new prefix gets number 1.
            sSQL = "select ifnull(max(acd_num),0) as code from accountmaster where (accountmaster.acgpname like @acgpname) and (accode like @accode);"
            Using mysqlAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(sSQL, conn)
                mysqlAdapter.SelectCommand.Parameters.AddWithValue("@acgpname", If(pacTypeGrp, ""))
                ' The pattern uses the name's first letter as typed. The code prefix is only
                ' uppercased afterwards, so matching on case depends on the column's collation.
                mysqlAdapter.SelectCommand.Parameters.AddWithValue("@accode", grpPrefix & Mid(pAcName, 1, 1) & "%")
                mysqlAdapter.Fill(dtbleData)
            End Using

            sAcNameLetter = (grpPrefix & Mid(pAcName, 1, 1)).Trim.ToUpper
            If dtbleData.Rows.Count > 0 Then
                sMaxCode = CInt(Val(dtbleData.Rows(0)("CODE")) + 1)
            Else
                sMaxCode = 1
            End If
            sAcCode = Me.GetAccode(sAcNameLetter & sMaxCode.ToString, 6)
        Catch XEXC As Exception
            sAcCode = ""
            XtraMessageBox.Show(XEXC.Message, My.Application.Info.Title & " - Validator [GenerateACCode]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtbleData.Dispose()
        End Try
        Return sAcCode
    End Function

    ''' <summary>
    ''' Returns the non-digit characters of paccode followed by the first letter of pAcName, trimmed
    ''' and uppercased.
    ''' </summary>
    Private Function GetCodeStringPart(ByVal paccode As String, ByVal pAcName As String) As String
        Dim sStr As String = ""
        Dim sLetr As Char = Chr(0)
        Try
            paccode = paccode.Trim()
            For i As Integer = 1 To paccode.Length
                sLetr = CChar(Mid(paccode, i, 1))
                If Not IsNumeric(sLetr) Then
                    sStr = sStr & sLetr
                End If
            Next
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetCodeStringPart]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return (sStr & Mid(pAcName, 1, 1)).Trim.ToUpper
    End Function

    ''' <summary>
    ''' Returns the digits of paccode as a number in text form. Leading zeros are dropped, so AB0012
    ''' gives 12, and a code with no digits gives 0.
    ''' </summary>
    Private Function GetCodeNumericPart(ByVal paccode As String) As String
        Dim sNum As String = ""
        Dim sLetr As Char = Chr(0)
        Try
            paccode = paccode.Trim()
            For i As Integer = 1 To paccode.Length
                sLetr = CChar(Mid(paccode, i, 1))
                If IsNumeric(sLetr) Then
                    sNum = sNum & sLetr
                End If
            Next
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetCodeNumericPart]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return CStr(Val(sNum))
    End Function

    Public Function IsValidEmail(ByVal email As String) As Boolean
        Dim bIsVAlid As Boolean = False
        Try
            email = email.ToLower
            Dim sFilter As String = "^[-a-zA-Z0-9][-.a-zA-Z0-9]*@[-.a-zA-Z0-9]+(\." & "[-.a-zA-Z0-9]+)*\." &
                "(com|edu|info|gov|int|mil|net|org|biz|name|museum|coop|aero|pro|co.in|tv|[a-zA-Z]{2})$"
            Dim oRegEx As New System.Text.RegularExpressions.Regex(sFilter, System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace)
            If String.IsNullOrEmpty(email) Then
                bIsVAlid = False
            Else
                bIsVAlid = oRegEx.IsMatch(email)
            End If
        Catch xEXc As Exception
            bIsVAlid = False
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [IsValidEmail]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return bIsVAlid
    End Function

    ''' <summary>
    ''' Returns the company's period start or end. The menu types listed return a fixed literal date
    ''' without a query; other types read fromdt or todate from companymaster for pcoid. If no row
    ''' or only null values are found, Date's default value is returned.
    ''' </summary>
    Private Function GetPediod(start_date As Boolean, ByVal pcoid As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pMenuType As Integer, Optional ByVal database_name As String = "") As Date
        Dim dPeriod As Date
        Dim sSQL As String = ""
        Dim sdr As MySql.Data.MySqlClient.MySqlDataReader = Nothing

        Try
            Select Case pMenuType
                Case 100, 200, 1100, 3200, 4100, 5200
                    dPeriod = Date.Parse("01/01/2000")
                Case Else
                    If start_date Then
                        If database_name.Trim.Length = 0 Then
                            sSQL = "select fromdt from companymaster where (trnasid=" & pcoid.ToString & ");"
                        Else
                            ' Wraps a non-empty database_name in backticks, doubling any backtick
                            ' inside it, so the query can target another schema.
                            sSQL = "select fromdt from `" & database_name.Replace("`", "``") & "`.companymaster where (trnasid=" & pcoid.ToString & ");"
                        End If
                    Else
                        If database_name.Trim.Length = 0 Then
                            sSQL = "select todate from companymaster where (trnasid=" & pcoid.ToString & ");"
                        Else
                            sSQL = "select todate from `" & database_name.Replace("`", "``") & "`.companymaster where (trnasid=" & pcoid.ToString & ");"
                        End If
                    End If

                    Using mysqlComm As New MySql.Data.MySqlClient.MySqlCommand(sSQL, pCONN)
                        sdr = mysqlComm.ExecuteReader
                        While sdr.Read
                            If Not sdr.IsDBNull(0) Then
                                ' Formats the value as day/month/year text and parses it back with
                                ' CDate, which drops the time part. If several rows match, the
                                ' last non-null value is kept.
                                dPeriod = CDate(sdr.GetDateTime(0).ToString("dd/MM/yyyy"))
                            End If
                        End While
                    End Using
            End Select


        Catch xEXC As Exception
            XtraMessageBox.Show(xEXC.Message, My.Application.Info.Title & " - Validator [GetPediod]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(sdr) Then
                sdr.Close()
            End If
        End Try

        Return dPeriod
    End Function

    Public ReadOnly Property IsCompanyClosed(ByVal pCOID As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Get
            Return CompanyClosed(pCOID, pCONN)
        End Get
    End Property

    ''' <summary>
    ''' The previous-year menu types always give NO. Otherwise the ac_post column of pdRow gives YES
    ''' for 1, NO for 0, and any other value trimmed and uppercased. pdRow must contain an ac_post
    ''' column.
    ''' </summary>
    Public ReadOnly Property AccountPostingMode(ByVal pdRow As DataRow, ByVal pMenuType As Integer) As String
        Get
            Dim acPost As String = ""
            Select Case pMenuType
                Case 100, 200, 1100, 3200, 4100, 5200
                    acPost = "NO"
                Case Else
                    Select Case pdRow("ac_post").ToString().ToUpper().Trim()
                        Case "1"
                            acPost = "YES"
                        Case "0"
                            acPost = "NO"
                        Case Else
                            acPost = pdRow("ac_post").ToString().ToUpper().Trim()
                    End Select
            End Select
            Return acPost
        End Get
    End Property

    ''' <summary>
    ''' Starts as closed and reports open only when a non-null closed value other than 1 is read. A
    ''' missing company row, a null value or a query error all count as closed.
    ''' </summary>
    Private Function CompanyClosed(ByVal pcoid As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim bClosed As Boolean = True
        Dim sSQL As String = ""
        Dim sdr As MySql.Data.MySqlClient.MySqlDataReader = Nothing

        Try

            sSQL = "select closed from companymaster where (TrnasID=" & pcoid.ToString & ");"

            Using mysqlComm As New MySql.Data.MySqlClient.MySqlCommand(sSQL, pCONN)
                sdr = mysqlComm.ExecuteReader
                While sdr.Read
                    If Not sdr.IsDBNull(0) Then
                        If sdr.GetString(0) = "1" Then
                            bClosed = True
                        Else
                            bClosed = False
                        End If

                    End If
                End While
            End Using

        Catch xEXC As Exception
            bClosed = True
            XtraMessageBox.Show(xEXC.Message, My.Application.Info.Title & " - Validator [CompanyClosed]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(sdr) Then
                sdr.Close()
            End If
        End Try
        Return bClosed
    End Function

    Public ReadOnly Property GetCompanyPediodStart(ByVal pCOID As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal pMenuType As Integer = 0, Optional ByVal database_name As String = "") As Date
        Get
            Return GetPediod(True, pCOID, pCONN, pMenuType, database_name)
        End Get
    End Property

    Public ReadOnly Property GetCompanyPediodEnd(ByVal pCOID As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal pMenuType As Integer = 0, Optional ByVal database_name As String = "") As Date
        Get
            Return GetPediod(False, pCOID, pCONN, pMenuType, database_name)
        End Get
    End Property

    Public ReadOnly Property GetFirstDayOfMonth(ByVal mDate As Date) As Date
        Get
            Dim sDate As Date = mDate
            ' Subtracts the days past the 1st and keeps the time of day, unlike GetLastDayOfMonth.
            sDate = sDate.AddDays(-(sDate.Day - 1))
            Return sDate
        End Get
    End Property

    Public ReadOnly Property GetLastDayOfMonth(ByVal mDate As Date) As Date
        Get
            ' Builds the 1st of the month, moves to the 1st of the next month and subtracts that
            ' day's number, which is 1. This lands on the last day of the original month at
            ' midnight, for example the 29th for February in a leap year.
            Dim sDate As Date = New Date(mDate.Year, mDate.Month, 1)
            sDate = sDate.AddMonths(1)
            sDate = sDate.AddDays(-sDate.Day)
            Return sDate
        End Get
    End Property

    Public ReadOnly Property GetLastDayOfMonth(ByVal Month As Integer, ByVal coid As Integer, mysqlConn As MySql.Data.MySqlClient.MySqlConnection) As Date
        Get
            Return GetLastDayOfMonth(GenerateDateFromMonth(Month, coid, mysqlConn))
        End Get
    End Property

    ''' <summary>
    ''' Months 4 to 12 take the year of the period start and months 1 to 3 take the year of the
    ''' period end. Example: a period spanning two calendar years with Month 2 gives the 1st of
    ''' February in the end year. Both period lookups run before the Try block. On an error the
    ''' result stays today's date.
    ''' </summary>
    Private Function GenerateDateFromMonth(ByVal Month As Integer, ByVal coid As Integer, mysqlConn As MySql.Data.MySqlClient.MySqlConnection) As Date
        Dim mdate As Date = Now.Date
        Dim fromDt As Integer = Me.GetCompanyPediodStart(coid, mysqlConn, 0).Year
        Dim toDt As Integer = Me.GetCompanyPediodEnd(coid, mysqlConn, 0).Year
        Try

            Select Case Month
                Case 4 To 12
                    ' The text is built as day/month/year and read by Date.Parse under the current
                    ' culture, so a culture with a different order can read it differently or
                    ' reject it.
                    mdate = Date.Parse("01/" & Month.ToString("00") & "/" & fromDt.ToString)
                Case Else
                    mdate = Date.Parse("01/" & Month.ToString("00") & "/" & toDt.ToString)
            End Select
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GenerateDateFromMonth]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return mdate
    End Function

    ''' <summary>
    ''' Checks each day of mDate's month and counts those on pDay. Example: a 31-day month starting
    ''' on a Monday has five Mondays, five Tuesdays and five Wednesdays.
    ''' </summary>
    Public ReadOnly Property GetSpecifiedDayCountInMonth(ByVal pDay As DayOfWeek, ByVal mDate As Date) As Integer
        Get
            Dim dayCount As Integer = 0
            Dim sDate As Date

            Try
                For dayIndex As Integer = 1 To Date.DaysInMonth(mDate.Year, mDate.Month)
                    sDate = New Date(mDate.Year, mDate.Month, dayIndex)
                    If sDate.DayOfWeek = pDay Then
                        dayCount = dayCount + 1
                    End If
                Next
                Return dayCount

            Catch xEXc As Exception
                XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetSpecifiedDayCountInMonth]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Walks the array once and swaps each position with a randomly chosen index, which can be the
    ''' same position. The array is changed in place.
    ''' </summary>
    Public Sub ShuffleArray(ByRef pArray As String())
        Dim rand As New Random
        Dim newPos As Integer
        Dim pTemp As String
        Try
            For i As Integer = 0 To pArray.Length - 1
                newPos = rand.Next(pArray.Length)

                pTemp = pArray(newPos)
                pArray(newPos) = pArray(i)
                pArray(i) = pTemp
            Next i
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [ShuffleArray]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            rand = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the uppercased holiday description for mDate's day and month from the cached table,
    ''' or an empty string when there is none. Callers treat an empty result as a working day.
    ''' </summary>
    Private Function IsHolyday(ByVal mDate As Date) As String
        Dim sHoliyName As String = ""
        Dim preHolidayRow() As DataRow
        Try
            preHolidayRow = DTBLE_HOLY_DAYS.Select("hday='" & mDate.Day & "' AND hmonth='" & mDate.Month & "'")
            If preHolidayRow.Length > 0 Then
                sHoliyName = CStr(preHolidayRow(0)("hdesc"))
            Else
                sHoliyName = ""
            End If
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [IsHolyday]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            preHolidayRow = Nothing
        End Try
        Return sHoliyName.Trim.ToUpper
    End Function

    ''' <summary>
    ''' Maps an English day name, ignoring case and surrounding spaces, to DayOfWeek. Any other
    ''' text, including NONE, becomes Sunday, so callers check for NONE separately before using the
    ''' result.
    ''' </summary>
    Private Function GetDayOfWeek(ByVal pDay As String) As DayOfWeek
        Dim w_day As DayOfWeek

        Try
            Select Case pDay.Trim.ToUpper
                Case "MONDAY"
                    w_day = DayOfWeek.Monday
                Case "TUESDAY"
                    w_day = DayOfWeek.Tuesday
                Case "WEDNESDAY"
                    w_day = DayOfWeek.Wednesday
                Case "THURSDAY"
                    w_day = DayOfWeek.Thursday
                Case "FRIDAY"
                    w_day = DayOfWeek.Friday
                Case "SATURDAY"
                    w_day = DayOfWeek.Saturday
                Case "SUNDAY"
                    w_day = DayOfWeek.Sunday
                Case Else
                    w_day = DayOfWeek.Sunday
            End Select
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetDayOfWeek]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return w_day
    End Function


    ''' <summary>
    ''' Maps display text, ignoring case, to an interval. Unmatched text, or null text, which throws
    ''' on ToUpper, leaves the value at its default of 0, which is DAILY.
    ''' </summary>
    Public Function GetInterval(ByVal pMode As String) As GARRETRA_DATEINTERVAL
        Dim sDateInterval As GARRETRA_DATEINTERVAL
        Try
            Select Case pMode.ToUpper
                Case "DAILY"
                    sDateInterval = GARRETRA_DATEINTERVAL.DAILY
                Case "WEEKLY"
                    sDateInterval = GARRETRA_DATEINTERVAL.WEEKLY
                Case "15 DAYS"
                    sDateInterval = GARRETRA_DATEINTERVAL.DAYS15
                Case "MONTHLY"
                    sDateInterval = GARRETRA_DATEINTERVAL.MONTHLY
                Case "IN 2 MONTHS"
                    sDateInterval = GARRETRA_DATEINTERVAL.TWOMONTHS
                Case "QUARTERLY"
                    sDateInterval = GARRETRA_DATEINTERVAL.QUARTERLY
                Case "LIMITED ENTRIES"
                    sDateInterval = GARRETRA_DATEINTERVAL.LIMITED
            End Select
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetInterval]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return sDateInterval
    End Function

    ''' <summary>
    ''' Gives the day step for each interval. LIMITED has no step and returns 0;
    ''' GetTransactionLoopCounter handles LIMITED without dividing by it.
    ''' </summary>
    Public Function GetDateIncrementValue(ByVal pInterval As GARRETRA_DATEINTERVAL) As Integer
        Dim incrementValue As Integer = 0
        Try
            Select Case pInterval
                Case GARRETRA_DATEINTERVAL.DAILY
                    incrementValue = 1
                Case GARRETRA_DATEINTERVAL.WEEKLY
                    incrementValue = 7
                Case GARRETRA_DATEINTERVAL.MONTHLY
                    incrementValue = 30
                Case GARRETRA_DATEINTERVAL.DAYS15
                    incrementValue = 15
                Case GARRETRA_DATEINTERVAL.QUARTERLY
                    incrementValue = 90
                Case GARRETRA_DATEINTERVAL.TWOMONTHS
                    incrementValue = 60
            End Select
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetDateIncrementValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return incrementValue
    End Function

    ''' <summary>
    ''' Returns how many entries fit between the two dates for an interval. DAILY counts each day
    ''' from pFromDate to pToDate inclusive that is not a holiday and, unless skipDay is NONE, not
    ''' on the skip weekday. Other fixed intervals divide the whole-day difference by their step,
    ''' and LIMITED returns pEntryCount. Holidays are reloaded first because IsHolyday reads the
    ''' shared table. Errors return 0.
    ''' </summary>
    Public Function GetTransactionLoopCounter(ByVal pInterval As GARRETRA_DATEINTERVAL, ByVal skipDay As String, ByVal pFromDate As Date, ByVal pToDate As Date, ByVal pEntryCount As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As Integer
        Dim counts As Integer = 0
        Dim p_from_date As Date = pFromDate
        Dim p_to_date As Date = pToDate
        Dim difference_Date As TimeSpan
        Dim isDateClash As Boolean = False
        Dim monday_is_skip_day As DayOfWeek
        Try
            GetHolyDays(mysqlconn)
            difference_Date = p_to_date - p_from_date
            monday_is_skip_day = GetDayOfWeek(skipDay)

            Select Case pInterval
                Case GARRETRA_DATEINTERVAL.DAILY
                    ' The loop runs from 0 to Days inclusive, so a range of one day checks two
                    ' dates.
                    For i As Integer = 0 To difference_Date.Days
                        Dim c_date As Date = p_from_date.AddDays(i)

                        If skipDay.ToUpper <> "NONE" Then
                            If c_date.DayOfWeek <> monday_is_skip_day Then
                                If IsHolyday(c_date).Trim.Length = 0 Then
                                    counts = counts + 1
                                End If
                            End If
                        Else
                            If IsHolyday(c_date).Trim.Length = 0 Then
                                counts = counts + 1
                            End If
                        End If

                    Next
                Case GARRETRA_DATEINTERVAL.WEEKLY
                    ' CInt rounds to the nearest whole number, and exact halves go to the even
                    ' number. Example: 45 days weekly is 6.43, giving 6, and 75 days monthly is
                    ' 2.5, giving 2.
                    counts = CInt(difference_Date.Days / GetDateIncrementValue(GARRETRA_DATEINTERVAL.WEEKLY))
                Case GARRETRA_DATEINTERVAL.MONTHLY
                    counts = CInt(difference_Date.Days / GetDateIncrementValue(GARRETRA_DATEINTERVAL.MONTHLY))
                Case GARRETRA_DATEINTERVAL.DAYS15
                    counts = CInt(difference_Date.Days / GetDateIncrementValue(GARRETRA_DATEINTERVAL.DAYS15))
                Case GARRETRA_DATEINTERVAL.QUARTERLY
                    counts = CInt(difference_Date.Days / GetDateIncrementValue(GARRETRA_DATEINTERVAL.QUARTERLY))
                Case GARRETRA_DATEINTERVAL.TWOMONTHS
                    counts = CInt(difference_Date.Days / GetDateIncrementValue(GARRETRA_DATEINTERVAL.TWOMONTHS))
                Case GARRETRA_DATEINTERVAL.LIMITED
                    counts = pEntryCount
            End Select

        Catch xEXc As Exception
            counts = 0
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetTransactionLoopCounter]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            monday_is_skip_day = Nothing
        End Try
        Return Convert.ToInt32(CDec(counts))  'return in in (int) 32 bit
    End Function

    ''' <summary>
    ''' Moves forward one day at a time until it reaches a date that is neither the skip weekday nor
    ''' a holiday; skipDay NONE disables the weekday test. It reads the cached holiday table without
    ''' reloading it, so holidays come from the last GetHolyDays call, and with an empty table only
    ''' the weekday is skipped. If currentDate already qualifies, it is returned unchanged.
    ''' </summary>
    Public Function GetNextWorkingDate(ByVal currentDate As Date, ByVal skipDay As String) As Date
        Dim new_date = currentDate
        Dim skip_date As Boolean = True
        Dim _date_skip As DayOfWeek
        Try
            _date_skip = GetDayOfWeek(skipDay)
            While skip_date

                If skipDay.ToUpper <> "NONE" Then

                    If new_date.DayOfWeek <> _date_skip Then
                        If IsHolyday(new_date).Trim.Length = 0 Then
                            skip_date = False
                        Else
                            new_date = new_date.AddDays(1)
                        End If
                    Else
                        new_date = new_date.AddDays(1)
                    End If

                Else
                    If IsHolyday(new_date).Trim.Length = 0 Then
                        skip_date = False
                    Else
                        new_date = new_date.AddDays(1)
                    End If
                End If
            End While
        Catch xEXc As Exception
            XtraMessageBox.Show(xEXc.Message, My.Application.Info.Title & " - Validator [GetTransactionLoopCounter]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _date_skip = Nothing
        End Try
        Return new_date
    End Function
End Class
