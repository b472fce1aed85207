Imports MySql.Data.MySqlClient

''' <summary>
''' Reads the rights that the user manager (umanager) saves in defaultsas.usersub: one row per
''' user and key, trtype MENU (keyid = menu type; addnew, edit, remove), COMP (keyid = company
''' id; addnew = allowed) or OTHR (keyid = -1 to -12, the standard privileges; addnew = allowed).
''' Administrators and the software vendor hold every right.
''' </summary>
Public Class Privileges : Inherits GARRETRA.Core.ObjectDisposeClass

    ''' <summary>
    ''' The right asked of a menu entry. Each name reads one column of the MENU row.
    ''' </summary>
    Public Enum ModeEnum As Integer
        'addnew
        Add = 1
        Insert = 1
        Save = 1
        'edit
        Edit = 2
        Update = 2
        Modify = 2
        'remove
        Delete = 3
        DeleteMode = 3
        DeletePriv = 3
        ViewOnly = 3
    End Enum

    ''' <summary>
    ''' The standard privileges, keyed as umanager saves its check boxes (OTHR rows).
    ''' </summary>
    Public Enum StdPrivilegesTypeEnum As Integer
        'Menu Point
        All = -1
        'Change Bill Status
        CASH_BANK_VOUCHER = -2
        'Ledger Tallying Processes
        Tally = -8
        'Reports [All]
        Reports = -9
        ReportAccess = -9
        eReports = -9
        XReports = -9
        ViewReports = -9
        prvReportOthers = -9
        PrintRetry = -9
        SUPER_USER_RIGHTS = -9
        ReportDesigner = -9
        CustomerLedger = -9
        FinancialReportings = -9
        AccessStockReports = -9
        ACCOUNTING_REPORT = -9
        NewYear = -9
        BankBook = -9
        MenuMonthlyReport = -9
        ptCreateReport = -9
        AccountLedger = -9
        Reports_ParameterSetup = -9
        Sales_Report_And_View_Entry = -9
        PrintGoDown = -9
        Agening15Rpt = -9
        StockReport = -9
        'Default Ledger
        SPE_AC_REGISTER_ALLOW = -10
        'Default Trial Balance
        TrialBalance = -11
        'Rate Change in Sale Bill
        spSaleRatePriceChange = -12
    End Enum

    ''' <summary>
    ''' True for the ADMINISTRATORS and GARRETRA (vendor) user types, in any case.
    ''' </summary>
    Public Function IsThisAdmin(ByVal userid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim result As Boolean = False
        Try
            Using cmd As New MySqlCommand("select utype from defaultsas.usermster where (uid=@uid);", mysqlconn)
                cmd.Parameters.AddWithValue("@uid", userid)
                Dim utype As Object = cmd.ExecuteScalar()
                If Not IsNothing(utype) AndAlso Not IsDBNull(utype) Then
                    Select Case utype.ToString.Trim.ToUpper
                        Case "ADMINISTRATORS", "GARRETRA"
                            result = True
                    End Select
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-IsThisAdmin]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return result
    End Function

    Public Function GetStandardPrivilege(ByVal userid As Integer, ByVal privilege As StdPrivilegesTypeEnum, ByVal mysqlconn As MySqlConnection) As Boolean
        If IsThisAdmin(userid, mysqlconn) Then Return True
        Return ReadRight(userid, "OTHR", CInt(privilege), "addnew", mysqlconn)
    End Function

    Public Function GetMenuPrivilege(ByVal userid As Integer, ByVal menutype As Integer, ByVal mode As ModeEnum, ByVal mysqlconn As MySqlConnection) As Boolean
        If IsThisAdmin(userid, mysqlconn) Then Return True
        Dim column As String = "addnew"
        Select Case mode
            Case ModeEnum.Edit
                column = "edit"
            Case ModeEnum.Delete
                column = "remove"
        End Select
        Return ReadRight(userid, "MENU", menutype, column, mysqlconn)
    End Function

    ''' <summary>
    ''' The ids of the companies the user may open, comma-separated in id order for an IN (...)
    ''' list, e.g. "1,4". "" when none is allowed or on error.
    ''' </summary>
    Public Function GetCompanyAllowedIDsOfUser(ByVal userid As Integer, ByVal mysqlconn As MySqlConnection) As String
        Dim ids As New List(Of String)
        Try
            Using cmd As New MySqlCommand("select distinct keyid from defaultsas.usersub where (uid=@uid) and (trtype='COMP') and (addnew=1) order by keyid;", mysqlconn)
                cmd.Parameters.AddWithValue("@uid", userid)
                Using rd As MySqlDataReader = cmd.ExecuteReader
                    While rd.Read
                        ids.Add(rd(0).ToString)
                    End While
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-GetCompanyAllowedIDsOfUser]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return String.Join(",", ids)
    End Function

    ''' <summary>
    ''' umanager deletes a user's rows before saving them again, so a key has one row. A missing
    ''' row means no right.
    ''' </summary>
    Private Function ReadRight(ByVal userid As Integer, ByVal trtype As String, ByVal keyid As Integer, ByVal column As String, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim result As Boolean = False
        Try
            Using cmd As New MySqlCommand("select `" & column & "` from defaultsas.usersub where (uid=@uid) and (trtype=@trtype) and (keyid=@keyid) limit 1;", mysqlconn)
                cmd.Parameters.AddWithValue("@uid", userid)
                cmd.Parameters.AddWithValue("@trtype", trtype)
                cmd.Parameters.AddWithValue("@keyid", keyid)
                Dim value As Object = cmd.ExecuteScalar()
                If Not IsNothing(value) AndAlso Not IsDBNull(value) Then result = (Val(value) = 1)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UM-ReadRight]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return result
    End Function

End Class
