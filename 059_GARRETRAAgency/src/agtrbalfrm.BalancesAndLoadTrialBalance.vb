' Builds the data side of a trial-balance form: it pulls per-account opening balances and period
' balances from MySQL, looks up group filter settings in a grid, and sets up the form. The
' constructor stores the company and account year, creates the shared DataTables and opens the
' connection conn. The queries and the privilege check reuse that connection. LoadTrialBalance
' then checks the user's privilege, derives the decimal format and runs the setup calls before
' showing the form. Both balance queries group ledger rows by ACID, fill in fallback names when
' the account or group is missing, and filter companies by the COMPANY_IDS list spliced into an IN
' clause. Every method catches its own exceptions and reports them through Exceptions, so callers
' receive an empty or default result instead of an error.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Config.ConfDBSTR
Imports GARRETRA.Users
Imports GARRETRA.Validators
Partial Public Class agtrbalfrm
    Inherits System.Windows.Forms.Form


#Region "VARIABLES"

#End Region

    ''' <summary>
    ''' Shows a warning box naming the failing routine and the exception text; it does not rethrow,
    ''' so the caller keeps running with whatever result it had prepared.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & _
                        "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
                        "Sorry for the inconvenience." & vbNewLine & vbNewLine & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & _
                        ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub GetOpeningBalance()
        Dim Query As String = ""
        Dim y() As String = sAcYear.Split("-")

        ' The range start is the date parsed from "01/04/" plus the part of sAcYear before the
        ' first dash; if there is no dash, the whole text is used.
        Dim fromdt As DateTime = DateTime.Parse("01/04/" & y(0))
        Dim opendtTo As DateTime
        Dim RefAcFrom As Integer
        Dim RefAcTo As Integer

        Try
            ' If the chosen From date is on or before that year start, the opening is only the
            ' rows dated on the year start with RefAcTrnasID of -1. Otherwise it is every row with
            ' RefAcTrnasID from -1 to 50000000, dated from the year start to the day before the
            ' From date, so earlier activity in the year rolls into the opening.
            If DateTime.Compare(fromdt, DateTime.Parse(txtmak_FromDate.Text)) >= 0 Then
                ' show the financial year opening
                RefAcFrom = -1
                RefAcTo = -1
                opendtTo = fromdt
            Else
                ' show the current financial opening
                RefAcFrom = -1
                RefAcTo = 50000000
                opendtTo = DateAdd(DateInterval.Day, -1, DateTime.Parse(txtmak_FromDate.Text))
            End If

            Query = "SELECT " & _
                    "IFNULL(acgroupmaster.AcGpName,'GROUP NOT FOUND') AS ACGROUP, " & _
                    "IFNULL(acgroupmaster.`schedule`,'00') AS ACGROUPSCH, " & _
                    "IFNULL(acgroupmaster.AcGpType,0) AS ACGROUPTYPE, " & _
                    "IFNULL(accountmaster.AcName, 'ACCOUNT NOT FOUND') AS ACCOUNT, " & _
                    "IFNULL(accountmaster.accode, SPACE(1)) AS ACCODE, " & _
                    "IFNULL((SUM(garretra_agency.DrAmount) - SUM(garretra_agency.CrAmount)), 0) AS OP_BAL, " & _
                    "IFNULL(acgroupmaster.TrnasID, 0) AS ACGROUPID," & _
                    "garretra_agency.`AcTrnasID` AS ACID " & _
                    "FROM garretra_agency LEFT OUTER JOIN " & _
                    "`accountmaster` ON (garretra_agency.AcTrnasID = `accountmaster`.TrnasID) LEFT OUTER JOIN " & _
                    "`acgroupmaster` ON (`accountmaster`.AcTypeGrpID = `acgroupmaster`.TrnasID) " & _
                    "WHERE (garretra_agency.CompanyID IN(" & COMPANY_IDS & ")) AND " & _
                    "(garretra_agency.AcDate BETWEEN '" & fromdt.ToString("yyyy/MM/dd") & "' AND '" & opendtTo.ToString("yyyy/MM/dd") & "') AND " & _
                    "(garretra_agency.RefAcTrnasID BETWEEN " & RefAcFrom & " AND " & RefAcTo & ") "
            Query &= "GROUP BY ACID " & _
                    "ORDER BY ACID;"

            Using adapter As New MySqlDataAdapter(Query, conn)
                ' Fill adds rows to DTBLE_OPENING without clearing it first, and the ACID lookup
                ' below reads whatever has been loaded into it.
                adapter.Fill(DTBLE_OPENING)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOpeningBalance : Construction 1")
        Finally
            y = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns the opening rows for one account. It gives Nothing when the opening table is empty
    ''' or the filter fails, and an empty array when the table has rows but none for this ACID, so
    ''' callers must handle both.
    ''' </summary>
    Private Function GetOpeningBalance(ByVal pacid As Integer) As DataRow()
        Dim orows() As DataRow = Nothing
        Try
            If (DTBLE_OPENING.Rows.Count > 0) Then
                orows = DTBLE_OPENING.Select("ACID=" & pacid)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetOpeningBalance : Construction 2")
        End Try

        Return orows
    End Function

    ''' <summary>
    ''' Returns debit, credit and their difference per account for the date range, leaving out rows
    ''' with BillID -100, sorted by group type, schedule and account name. On a failure the message
    ''' is shown and an empty table is returned.
    ''' </summary>
    Private Function GetAccountBalance(ByVal companyid As Int32, ByVal fromdt As DateTime, ByVal todt As DateTime, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim DTBLE As New DataTable
        Dim Query As String = "SELECT " & _
                "IFNULL(acgroupmaster.AcGpName,'GROUP NOT FOUND') AS ACGROUP, " & _
                "IFNULL(acgroupmaster.`schedule`,'00') AS ACGROUPSCH, " & _
                "IFNULL(acgroupmaster.AcGpType,0) AS ACGROUPTYPE, " & _
                "IFNULL(accountmaster.AcName, 'ACCOUNT NOT FOUND') AS ACCOUNT, " & _
                "IFNULL(accountmaster.accode, SPACE(1)) AS ACCODE, " & _
                "IFNULL(SUM(garretra_agency.DrAmount), 0) AS DRBAL," & _
                "IFNULL(SUM(garretra_agency.CrAmount), 0) AS CRBAL, " & _
                "IFNULL(SUM(garretra_agency.DrAmount), 0) - IFNULL(SUM(garretra_agency.CrAmount), 0) AS PBAL," & _
                "garretra_agency.AcTrnasID AS ACID, " & _
                "IFNULL(acgroupmaster.TrnasID, 0) AS ACGROUPID " & _
                "FROM garretra_agency LEFT OUTER JOIN " & _
                "accountmaster ON (garretra_agency.AcTrnasID = accountmaster.TrnasID) LEFT OUTER JOIN " & _
                "acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) " & _
                "WHERE (garretra_agency.CompanyID IN(" & COMPANY_IDS & ")) AND " & _
                "(garretra_agency.BillID <> -100) AND " & _
                "(garretra_agency.AcDate BETWEEN '" & fromdt.ToString("yyyy/MM/dd") & "' AND '" & todt.ToString("yyyy/MM/dd") & "') " & _
                "GROUP BY ACID ORDER BY ACGROUPTYPE,ACGROUPSCH,ACCOUNT;"

        Try
            Using adapter As New MySqlDataAdapter(Query, mysqlconn)
                adapter.Fill(DTBLE)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountBalance")
        End Try

        Return DTBLE
    End Function

    Private Function CheckGroupExisted(ByVal pGroupName As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim row As Integer
            With flx_filters
                ' The search starts at row 1 in the group column, and only a row number above zero
                ' is taken as found.
                row = .FindRow(pGroupName, 1, filtercol.acgroup, False, True, False)
                If (row > 0) Then result = True
            End With
            row = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "CheckGroupExisted")
        End Try
        Return result
    End Function

    Private Function CheckGroupVisibility(ByVal pGroupName As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim row As Integer
            With flx_filters
                row = .FindRow(pGroupName, 1, filtercol.acgroup, False, True, False)
                If (row > 0) Then
                    ' A group counts as visible only when its show cell reads YES in any letter
                    ' case; a group that is not found is treated as not visible.
                    If (.GetDataDisplay(row, filtercol.show).ToUpper = "YES") Then result = True
                End If
            End With
            row = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "CheckGroupVisibility")
        End Try
        Return result
    End Function

    Private Function CheckGroupShowSummery(ByVal pGroupName As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim row As Integer
            With flx_filters
                row = .FindRow(pGroupName, 1, filtercol.acgroup, False, True, False)
                If (row > 0) Then
                    ' Summary mode is chosen only when the cell reads SUMMERY in any letter case;
                    ' any other value, or a group that is not found, gives False.
                    If (.GetDataDisplay(row, filtercol.summery).ToUpper = "SUMMERY") Then result = True
                End If
            End With
            row = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "CheckGroupShowSummery")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Must run before LoadTrialBalance: it creates every shared table empty, sets the default
    ''' two-decimal format and opens conn, which stays open for the form's queries.
    ''' </summary>
    Sub New(ByVal piCompanyID As Int32, ByVal psAcYear As String, ByVal DatabaseName As String, ByVal userid As Integer)
        InitializeComponent()

        iCompanyID = piCompanyID
        sAcYear = psAcYear

        DTBLE_TRIAL = New DataTable
        DTBLE_GROUPS = New DataTable
        DTBLE_AC_DISTINT = New DataTable
        DTBLE_AC_BALANCE = New DataTable
        DTBLE_OPENING = New DataTable
        DTBLE_COMPANY = New DataTable

        validator = New verify
        COMPANY_DESIMALS_FORMAT = "0.00"
        ' Starts empty, and both balance queries splice it into IN(...), so it must hold a list of
        ' IDs before they run.
        COMPANY_IDS = ""
        USER_ID = userid

        '::Instance
        Services = New RaldaDor.Services.Fetch(DatabaseName)

        '::Connect To Mysql
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()

    End Sub

    Dim nPageNo As Integer = 1
    Dim nPrintPageCtr As Integer = 0

    '#### Purpose    : Method added to open this Form in MDI form
    Public Sub LoadTrialBalance(ByVal poParant As Form)
        Me.MdiParent = poParant

        '::Get User Privileges
        Using UPriv As New GARRETRA.Users.Privileges
            ' If the privilege is denied, the form closes and returns before any setup or Show.
            If (UPriv.GetStandardPrivilege(USER_ID, Privileges.StdPrivilegesTypeEnum.TrialBalance, conn) = False) Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title & " UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                CloseMe()
                Return
            End If
        End Using

        ' Builds a format with as many zeros after the point as the company's decimal count; for
        ' example, 3 turns Space(3) into "000", giving "0.000".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(iCompanyID, conn)), " ", "0")

        '::Set Date
        SetDate()

        '::Initialize Table
        InitializeTable()

        '::Initialize Grids..
        InitializeGrd()

        lbl_message.Text = ""

        cmb_types.SelectedIndex = 0

        pnl_filters.Visible = False

        contentSearchLeave()

        LoadGroups()

        LoadCompaines()

        Me.Show()
    End Sub

End Class
