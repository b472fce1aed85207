' Builds employee codes and reads employee, attendance, allowance and production records from
' MySQL, returning each result as a DataTable, a DataSet with named tables, or a Boolean. Queries
' are assembled as text with the argument values concatenated in, then run through a
' MySqlDataAdapter or a data reader. On an error the message goes to Exceptions with a tag naming
' the method, and whatever had been filled so far is returned. GenerateEmployeeCode chains
' GetCatogeryShort, GetCompanyShortName and GetMaxNo to form the code. The three production
' methods first use SHOW TABLE STATUS to check that productionmst exists. When no connection is
' passed, they open their own from dbConnBuildr.
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports System.Data.Common
Partial Public Class Fetch
    Inherits ObjectDisposeClass
#Region "PAYROLL"
    ''' <summary>
    ''' Reads CoShtName for the company whose TrnasID is pCompanyID and keeps only its first two
    ''' characters. If several rows come back, the last non-null one wins. An empty string is
    ''' returned when there is no row, when the value is NULL, or when the query fails. The reader
    ''' is closed in Finally because it is declared outside the Using, which disposes only the
    ''' command.
    ''' </summary>
    Private Function GetCompanyShortName(pCompanyID As Integer, ByVal mysqlconn As MySqlConnection) As String
        Dim lShortName As String = ""
        Dim mysqlrd As MySqlDataReader = Nothing
        Dim stb As String = "SELECT CoShtName FROM companymaster WHERE TrnasID=" & pCompanyID & ";"
        Try
            Using cmd As New MySqlCommand(stb, mysqlconn)
                mysqlrd = cmd.ExecuteReader
                If mysqlrd.HasRows Then
                    While mysqlrd.Read
                        ' Mid with start 1 and length 2 returns a shorter value whole, so "X"
                        ' stays "X" and "ABC" becomes "AB".
                        If Not mysqlrd.IsDBNull(0) Then lShortName = Mid(mysqlrd.Item(0), 1, 2)
                    End While
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyShortName-PAYROLL")
        Finally
            If Not IsNothing(mysqlrd) Then mysqlrd.Close()
        End Try
        Return lShortName.Trim
    End Function
    ''' <summary>
    ''' The code is the company short name, a hyphen, the category abbreviation, and a zero-padded
    ''' number. The padding makes the total 12 characters as long as the number fits. For example,
    ''' company "AB" and category "Casual Labour" give the prefix "AB-CL".
    ''' </summary>
    Public Function GenerateEmployeeCode(pCatogry As String, pCompanyid As Integer, ByVal mysqlConn As MySqlConnection) As String
        Dim lEmpCode As String = ""
        Dim lcatshtname As String, lprefixcode As String, lsuffixcode As String, lMaxNo As Integer
        Try
            lcatshtname = GetCatogeryShort(pCatogry)
            lprefixcode = GetCompanyShortName(pCompanyid, mysqlConn) & "-" & lcatshtname
            ' Space$ gives 12 minus the prefix length in blanks, and Replace turns them into
            ' zeros, so the 5-character "AB-CL" yields the format mask "0000000". A prefix longer
            ' than 12 makes the count negative, Space$ throws, and the Catch leaves the result
            ' empty.
            lsuffixcode = Replace$(Space$(12 - lprefixcode.Length), " ", "0")
            ' The category is escaped with MySqlHelper.EscapeString before being quoted. The value
            ' GetMaxNo returns for this category and company fills the numeric part.
            lMaxNo = GetMaxNo("prol_employi", "lastno", "catog='" & MySqlHelper.EscapeString(pCatogry) & "' AND companyid=" & pCompanyid, mysqlConn)
            ' Format$(42, "0000000") gives "0000042", so the example becomes "AB-CL0000042". A
            ' number with more digits than the mask is not cut, which makes the code longer than
            ' 12 characters.
            lEmpCode = lprefixcode & Format$(lMaxNo, lsuffixcode)
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateEmployeeCode-PAYROLL")
        End Try
        ' Upper-casing here means a mixed-case company short name or category abbreviation still
        ' produces an all-capital code.
        Return lEmpCode.Trim.ToUpper
    End Function
    ''' <summary>
    ''' Returns two characters: the first character of the trimmed category, plus the character
    ''' after its first space, else after its first hyphen, else its second-to-last character. For
    ''' example, "Casual Labour" gives "CL", "Semi-Skilled" gives "SS", and "Staff" gives "Sf". Case
    ''' is kept here and only upper-cased later by GenerateEmployeeCode.
    ''' </summary>
    Private Function GetCatogeryShort(pCateogry As String) As String
        Dim lcateShort As String = ""
        ' This runs before the Try, so a null category throws to the caller rather than being
        ' reported here.
        Dim lPrefix As String = Mid$(pCateogry.Trim, 1, 1)
        Try
            If pCateogry.Trim.Contains(" ") Then
                lcateShort = lPrefix & Mid$(pCateogry.Trim, InStr(pCateogry.Trim, " ") + 1, 1)
            ElseIf pCateogry.Trim.Contains("-") Then
                lcateShort = lPrefix & Mid$(pCateogry.Trim, InStr(pCateogry.Trim, "-") + 1, 1)
            Else
                ' Mid$ is 1-based, so Length - 1 points at the second-to-last character. For a
                ' one-character or empty category the start is 0 or below, Mid$ throws, and the
                ' Catch leaves the result empty.
                lcateShort = lPrefix & Mid$(pCateogry.Trim, pCateogry.Trim.Length - 1, 1)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCatogeryShort-PAYROLL")
        End Try
        Return lcateShort.Trim
    End Function
    ''' <summary>
    ''' Returns one company's employees with their department name, designation and full payment
    ''' columns, sorted by first name. The INNER JOIN on prol_desig drops employees whose desig_id
    ''' has no designation row. A missing department or payment only leaves those columns null. An
    ''' employee with several payment rows appears once per payment row.
    ''' </summary>
    Public Function GetEmployees(pcompanyid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        ' MySQL's CONCAT yields NULL when any of the three name parts is NULL. The alias comes
        ' first, so it takes the column name sName. The adapter gives a numbered name to the later
        ' prol_employi.sName and to any other column name repeated between the two starred tables.
        Dim stb As String = "SELECT CONCAT(prol_employi.sName, ' ',prol_employi.sName2,' ',prol_employi.sName3) " &
                            "AS sName,prol_employi.*,accountmaster.AcName AS Depart, prol_payments.*,prol_desig.desig " &
                            "FROM prol_employi LEFT OUTER JOIN accountmaster ON (prol_employi.depart_id = accountmaster.TrnasID) " &
                            "LEFT OUTER JOIN prol_payments ON (prol_employi.TrnasID = prol_payments.emp_id) " &
                            "INNER JOIN `prol_desig` ON (prol_employi.desig_id = `prol_desig`.TrnasID) " &
                            "WHERE (prol_employi.companyid =" & pcompanyid & ") ORDER BY prol_employi.sName;"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployees-PAYROLL : Construction 1")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Covers all companies. Every join is an outer join, so employees with no designation or
    ''' department are kept, and only basic and pf_id are taken from payments.
    ''' </summary>
    Public Function GetEmployees(ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT CONCAT(prol_employi.sName, ' ',prol_employi.sName2,' ',prol_employi.sName3) " &
                            "AS sName,prol_employi.*,accountmaster.AcName AS Depart,prol_payments.basic,prol_payments.pf_id,prol_desig.desig" &
                            " FROM prol_employi LEFT OUTER JOIN accountmaster ON (prol_employi.depart_id = accountmaster.TrnasID) " &
                            "LEFT OUTER JOIN prol_payments ON (prol_employi.TrnasID = prol_payments.emp_id) " &
                            "LEFT OUTER JOIN `prol_desig` ON (prol_employi.desig_id = `prol_desig`.TrnasID) " &
                            " ORDER BY prol_employi.sName;"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployees-PAYROLL : Construction 2")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Narrows the list to one company, department and designation. The department table is joined
    ''' only for filtering, so unlike the other overloads there is no Depart column.
    ''' </summary>
    Public Function GetEmployees(ByVal pcompanyid As Integer, departid As Integer, desigid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT CONCAT(prol_employi.sName, ' ',prol_employi.sName2,' ',prol_employi.sName3) AS sName,prol_employi.*,prol_payments.* " &
                        "FROM prol_employi LEFT OUTER JOIN prol_payments ON (prol_employi.TrnasID = prol_payments.emp_id) " &
                        "INNER JOIN `prol_desig` ON (prol_employi.desig_id = `prol_desig`.TrnasID) " &
                        "INNER JOIN `accountmaster` ON (prol_employi.depart_id = `accountmaster`.TrnasID) " &
                        "WHERE (`prol_desig`.TrnasID =" & desigid & ") AND (`accountmaster`.TrnasID = " & departid & ") AND (prol_employi.companyid =" & pcompanyid & ") " &
                        "ORDER BY prol_employi.sName;"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployees-PAYROLL : Construction 3")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Returns employees whose dt_leave equals leavingdt and whose reject flag is '0', with only
    ''' prol_employi columns. A pcompanyid of 0, the default, means all companies; any other value
    ''' adds a company condition.
    ''' </summary>
    Public Function GetEmployees(leavingdt As Date, ByVal mysqlconn As MySqlConnection, Optional pcompanyid As Integer = 0) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT CONCAT(prol_employi.sName, ' ', prol_employi.sName2, ' ', prol_employi.sName3) AS sName" &
                            ", prol_employi.* FROM prol_employi" &
                            " WHERE (prol_employi.dt_leave = '" & leavingdt.ToString("yyyy/MM/dd") & "') AND (prol_employi.reject = '0') " &
                            IIf(pcompanyid = 0, "", "AND (prol_employi.companyid=" & pcompanyid & ")") & " ORDER BY prol_employi.sName;"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployees-PAYROLL : Construction 4")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Returns one employee's header row with the department, designation, state and company names
    ''' resolved. statemaster is joined twice, as present and permanant, so the two address states
    ''' come back as pres_state and prem_state. The designation and both state joins are INNER, so
    ''' the table is empty when any of those ids has no matching row, even if the employee exists.
    ''' </summary>
    Public Function GetEmployiMaster(pTransID As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT prol_employi.TrnasID,prol_employi.sName,prol_employi.sName2,prol_employi.sName3,prol_employi.catog_id,prol_employi.catog," &
                                    "prol_employi.ecode, prol_employi.pf_code,accountmaster.AcName AS depart,prol_employi.depart_id,prol_desig.desig,prol_employi.desig_id, " &
                                    "prol_employi.dt_join,prol_employi.dt_leave,prol_employi.reject,prol_employi.pres_ad,prol_employi.pres_city, present.StName AS pres_state," &
                                    "prol_employi.pres_state_id,prol_employi.pres_ph,prol_employi.pres_cell,prol_employi.use_padd_mail, prol_employi.prem_ad,prol_employi.prem_city," &
                                    "prol_employi.prem_state_id,permanant.StName AS prem_state,prol_employi.prem_ph, prol_employi.prem_cell, prol_employi.email, prol_employi.img_name, " &
                                    "prol_employi.experiance, companymaster.CoName FROM prol_employi LEFT OUTER JOIN accountmaster ON (prol_employi.depart_id = accountmaster.TrnasID)" &
                                    " INNER JOIN prol_desig ON (prol_employi.desig_id = prol_desig.TrnasID) INNER JOIN statemaster present ON (prol_employi.pres_state_id = present.TrnasID)" &
                                    " INNER JOIN statemaster permanant ON (prol_employi.prem_state_id = permanant.TrnasID)" &
                                    " LEFT OUTER JOIN companymaster ON (prol_employi.companyid = companymaster.TrnasID)" &
                                    " WHERE(prol_employi.TrnasID = " & pTransID & ");"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployiMaster-PAYROLL")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Fills "Academic" from prol_quali_ac and "Technical" from prol_quali_tech, each sorted by
    ''' passyr, and callers find them by those names. If the academic fill throws, the technical
    ''' fill is never attempted.
    ''' </summary>
    Public Function GetEmployeQualif(pEmpID As Integer, ByVal mysqlconn As MySqlConnection) As DataSet
        Dim ds As New DataSet
        Dim _stb As String = "SELECT * FROM prol_quali_ac WHERE (prol_quali_ac.emp_id =" & pEmpID & ") ORDER BY passyr;"
        Dim stb As String = "SELECT * FROM prol_quali_tech WHERE (prol_quali_tech.emp_id =" & pEmpID & ") ORDER BY passyr;"
        Try
            Using da As New MySqlDataAdapter(_stb, mysqlconn)
                da.Fill(ds, "Academic")
            End Using

            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(ds, "Technical")
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployeQualif-PAYROLL")
        Finally

        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Returns all prol_physcal rows for the employee, or an empty table when there are none.
    ''' </summary>
    Public Function GetEmployiPhysical(pEmpID As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT * FROM prol_physcal WHERE (emp_id=" & pEmpID & ");"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployiPhysical-PAYROLL")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Fills three tables named "Personal", "Childern" and "Dependants", with children sorted by
    ''' age and dependants by dname. Callers must use these exact names. The fills run in this
    ''' order, and a failure skips the ones after it.
    ''' </summary>
    Public Function GetEmployePersonal(pEmpID As Integer, ByVal mysqlconn As MySqlConnection) As DataSet
        Dim ds As New DataSet
        Dim stb As String = "SELECT * FROM prol_personal WHERE (emp_id =" & pEmpID & ");"
        Dim _stb As String = "SELECT * FROM prol_children WHERE (emp_id =" & pEmpID & ") ORDER BY age;"
        Dim __stb As String = "SELECT * FROM prol_dependants WHERE (emp_id =" & pEmpID & ") ORDER BY dname;"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(ds, "Personal")
            End Using
            Using da As New MySqlDataAdapter(_stb, mysqlconn)
                da.Fill(ds, "Childern")
            End Using
            Using da As New MySqlDataAdapter(__stb, mysqlconn)
                da.Fill(ds, "Dependants")
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployePersonal-PAYROLL")
        Finally

        End Try
        Return ds
    End Function
    ''' <summary>
    ''' accountmaster is joined twice: as contractor through sub_con_id, which gives the column
    ''' Contracor, and as employee through emp_ac_id, which gives the column Employee. Because both
    ''' are outer joins, the prol_others row is kept when either id has no match.
    ''' </summary>
    Public Function GetEmployiOthers(pEmpID As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT prol_others.*,contractor.AcName as Contracor,employee.AcName as Employee FROM prol_others LEFT OUTER JOIN `accountmaster` contractor ON (prol_others.sub_con_id = contractor.TrnasID)" &
                             " LEFT OUTER JOIN accountmaster employee ON (`prol_others`.emp_ac_id = employee.TrnasID)" &
                             " WHERE (prol_others.emp_id =" & pEmpID & ");"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployiOthers-PAYROLL")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Returns the raw prol_payments rows for one employee, without the name and department joins
    ''' used by GetEmployees.
    ''' </summary>
    Public Function GetEmployiPayment(pEmpID As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT * FROM prol_payments WHERE (emp_id=" & pEmpID & ");"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployiPayment-PAYROLL")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Returns the employee's allowance lines with the allowance name from prol_allowance. The
    ''' INNER JOIN drops lines whose allowance_id has no master row.
    ''' </summary>
    Public Function GetEmployiAllowaces(pEmpID As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT prol_allowance_trans.*,prol_allowance.ALLOWANCE FROM prol_allowance_trans INNER JOIN prol_allowance ON (prol_allowance_trans.allowance_id = prol_allowance.TRNASID)" &
                            " WHERE (prol_allowance_trans.emp_id =" & pEmpID & ");"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployiAllowaces-PAYROLL")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Returns the employee's remarks in rem_date order.
    ''' </summary>
    Public Function GetEmployiRemarks(pEmpID As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim stb As String = "SELECT * FROM prol_remarks WHERE (emp_id=" & pEmpID & ") ORDER BY rem_date;"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetEmployiRemarks-PAYROLL")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Returns every allowance master row sorted by name, with no filter.
    ''' </summary>
    Public Function GetAllowances(ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Try
            Using da As New MySqlDataAdapter("SELECT * FROM prol_allowance ORDER BY ALLOWANCE;", mysqlconn)
                da.Fill(dtbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAllowances")
        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Fills "Masters" with one row per employee who has attendance for the company in the given
    ''' month and year, collapsed by GROUP BY on TrnasID. Fills "Attendance" with each attendance
    ''' row plus employee details, sorted by name then date. The company match uses
    ''' prol_attendace.coid, not the employee's companyid. A pMonth outside 1 to 12 matches nothing,
    ''' so both tables come back empty.
    ''' </summary>
    Public Function GetAttendance(pcompany As Integer, pMonth As Integer, pYear As Integer, ByVal mysqlconn As MySqlConnection) As DataSet
        Dim ds As New DataSet
        Dim stb As String = "SELECT concat(prol_employi.sName, ' ', prol_employi.sName2, ' ', prol_employi.sName3) AS sName, prol_employi.ecode," &
                             "prol_employi.pf_code,prol_employi.dt_join,prol_employi.companyid, prol_employi.TrnasID" &
                             " FROM prol_attendace INNER JOIN prol_employi ON (prol_attendace.emp_id = prol_employi.TrnasID) " &
                             "WHERE (prol_attendace.coid =" & pcompany & ") AND (MONTH(prol_attendace.adate) = " & pMonth & ") AND (YEAR(prol_attendace.adate) =" & pYear & ") GROUP BY prol_employi.TrnasID ORDER BY prol_employi.sName;"
        Dim _stb As String = "SELECT concat(prol_employi.sName, ' ', prol_employi.sName2, ' ', prol_employi.sName3) AS sName, prol_employi.ecode," &
                             "prol_employi.pf_code,prol_employi.dt_join,prol_employi.companyid,prol_employi.TrnasID,prol_attendace.*" &
                             " FROM prol_attendace INNER JOIN prol_employi ON (prol_attendace.emp_id = prol_employi.TrnasID) " &
                             "WHERE (prol_attendace.coid =" & pcompany & ") AND (MONTH(prol_attendace.adate) = " & pMonth & ") AND (YEAR(prol_attendace.adate) =" & pYear & ") ORDER BY prol_employi.sName,prol_attendace.adate;"
        Try
            Using da As New MySqlDataAdapter(stb, mysqlconn)
                da.Fill(ds, "Masters")
            End Using
            Using da As New MySqlDataAdapter(_stb, mysqlconn)
                da.Fill(ds, "Attendance")
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAttendance")
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Returns the whole productionmst table. If productionmst does not exist, it returns an empty
    ''' table with no columns. When mysqlConn is Nothing, each query gets its own connection from
    ''' dbConnBuildr.ConnectionString, which Using closes right afterwards.
    ''' </summary>
    Public Function GetProdMaster(comnpanyid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim dtbl As New DataTable
        Dim dtbl2 As New DataTable

        Try
            ' SHOW TABLE STATUS LIKE returns one row per matching table in the current database.
            ' So a row count above 0 means the table exists, and a database without it gives an
            ' empty result instead of a query error.
            Dim checktbl As String = "SHOW TABLE status LIKE 'productionmst'"
            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(checktbl, mysqlConn)
                    da.Fill(dtbl2)
                End Using
            Else
                Using dcnb As New MySqlConnection(dbConnBuildr.ConnectionString)
                    dcnb.Open()
                    Using da As New MySqlDataAdapter(checktbl, dcnb)
                        da.Fill(dtbl2)
                    End Using
                End Using
            End If

            If dtbl2.Rows.Count > 0 Then
                Dim stb As String = "SELECT * FROM PRODUCTIONMST ;"
                If Not IsNothing(mysqlConn) Then
                    Using da As New MySqlDataAdapter(stb, mysqlConn)
                        da.Fill(dtbl)
                    End Using
                Else
                    Using dcnb As New MySqlConnection(dbConnBuildr.ConnectionString)
                        dcnb.Open()
                        Using da As New MySqlDataAdapter(stb, dcnb)
                            da.Fill(dtbl)
                        End Using
                    End Using
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetProductionMst")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Returns boxes of productionmst whose BoxNo equals pCartoon and whose BillChlId is 0, meaning
    ''' not yet on a bill. The columns are renamed CartoonNo and Denier, where Denier is the item
    ''' name. The left join leaves Denier null when the item is missing. Once a box is billed it no
    ''' longer appears here until RemoveProductionEntry resets it.
    ''' </summary>
    Public Function GetProductionEntry(pCartoon As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dtbl As New DataTable
        Dim dtbl2 As New DataTable
        Try
            Dim checktbl As String = "SHOW TABLE status LIKE 'productionmst'"
            If Not IsNothing(mysqlconn) Then
                Using da As New MySqlDataAdapter(checktbl, mysqlconn)
                    da.Fill(dtbl2)
                End Using
            Else
                Using dcnb As New MySqlConnection(dbConnBuildr.ConnectionString)
                    dcnb.Open()
                    Using da As New MySqlDataAdapter(checktbl, dcnb)
                        da.Fill(dtbl2)
                    End Using
                End Using
            End If

            If dtbl2.Rows.Count > 0 Then
                Dim stb As String = ""
                stb = " select a.`BoxNo` CartoonNo, b.ItemName Denier, a.`Units`, " &
                      " a.`NetWt`, a.`Colour`, a.lotno from `productionmst` a " &
                      " left join itemmaster b on b.trnasid = a.itemid " &
                      " where  a.`BoxNo` = '" & pCartoon & "' and a.`BillChlId` = 0 "
                If Not IsNothing(mysqlconn) Then
                    Using da As New MySqlDataAdapter(stb, mysqlconn)
                        da.Fill(dtbl)
                    End Using
                Else
                    Using dcnb As New MySqlConnection(dbConnBuildr.ConnectionString)
                        dcnb.Open()
                        Using da As New MySqlDataAdapter(stb, dcnb)
                            da.Fill(dtbl)
                        End Using
                    End Using
                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetProductionEntry")
        Finally

        End Try
        Return dtbl
    End Function
    ''' <summary>
    ''' Releases every box tied to BillId by setting BillChlId and BillChlDetId back to 0, which
    ''' makes those boxes visible again to GetProductionEntry. It returns the Boolean from
    ''' ExecuteQuery boxed as Object. The result is False when productionmst does not exist or an
    ''' exception occurs.
    ''' </summary>
    Public Function RemoveProductionEntry(BillId As Integer, CompanyId As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As Object
        Dim isDeleted As Boolean = False
        Dim dtbl As New DataTable

        Try
            Dim checktbl As String = "SHOW TABLE status LIKE 'productionmst'"
            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(checktbl, mysqlConn)
                    da.Fill(dtbl)
                End Using
            Else
                Using dcnb As New MySqlConnection(dbConnBuildr.ConnectionString)
                    dcnb.Open()
                    Using da As New MySqlDataAdapter(checktbl, dcnb)
                        da.Fill(dtbl)
                    End Using
                End Using
            End If

            If dtbl.Rows.Count > 0 Then
                Dim stb As String = ""

                stb = " update `productionmst` a set a.`BillChlDetId` = 0, a.`BillChlId` = 0 " &
                      " where a.`BillChlId` = '" & BillId & "'"
                If Not IsNothing(mysqlConn) Then
                    isDeleted = ExecuteQuery(stb, True, mysqlConn)
                Else
                    isDeleted = ExecuteQuery(stb, True, Nothing)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveProductionEntry")
        Finally

        End Try
        Return isDeleted
    End Function
#End Region
End Class
