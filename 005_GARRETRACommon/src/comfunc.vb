Imports System.IO
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen

''' <summary>
''' Shared helpers of the GARRETRA parts (New Common.comfunc): queries on a caller's open
''' connection, next ids and lookups, settings kept in defaultsas.sysparam, the bundled MySQL
''' service and its my.ini, combo and grid lookups. Unless a member says otherwise, an error is
''' shown in a message box tagged with the member name and the member returns its empty value.
''' </summary>
Partial Public Class comfunc

    Sub New()

    End Sub

    Private Sub ShowError(ByVal pMember As String, ByVal ex As Exception)
        XtraMessageBox.Show("[" & pMember & "]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#Region "QUERIES"
    ''' <summary>
    ''' Fills a table from Query on the caller's connection. With ShowErrorMessage False (what the
    ''' callers pass) an error is not shown here but goes to the caller's own Catch.
    ''' </summary>
    Public Function GetData(ByVal Query As String, ByVal mySqlConn As MySqlConnection, Optional ByVal ShowErrorMessage As Boolean = True) As DataTable
        Dim mDataTable As New DataTable
        Try
            Using da As New MySqlDataAdapter(Query, mySqlConn)
                da.SelectCommand.CommandTimeout = mySqlConn.ConnectionTimeout
                da.Fill(mDataTable)
            End Using
        Catch ex As Exception
            If ShowErrorMessage = False Then Throw
            ShowError("GetData", ex)
        End Try
        Return mDataTable
    End Function

    ''' <summary>
    ''' Runs Query (one or more statements). True when it ran without error.
    ''' </summary>
    Public Function ExecuteQry(ByVal Query As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim RetVal As Boolean = False
        Try
            Using mySqlCmd As New MySqlCommand(Query, mySqlConn)
                mySqlCmd.CommandTimeout = mySqlConn.ConnectionTimeout
                mySqlCmd.ExecuteNonQuery()
            End Using
            RetVal = True
        Catch ex As Exception
            RetVal = False
            ShowError("ExecuteQry", ex)
        End Try
        Return RetVal
    End Function

    Private Function GetScalar(ByVal Query As String, ByVal mySqlConn As MySqlConnection, ByVal ParamArray Values() As Object) As Object
        Using cmd As New MySqlCommand(Query, mySqlConn)
            cmd.CommandTimeout = mySqlConn.ConnectionTimeout
            For pi As Integer = 0 To Values.Length - 1
                cmd.Parameters.AddWithValue("@p" & pi, Values(pi))
            Next
            Dim res As Object = cmd.ExecuteScalar()
            If IsDBNull(res) Then res = Nothing
            Return res
        End Using
    End Function

    Private Function ExecuteParamQry(ByVal Query As String, ByVal mySqlConn As MySqlConnection, ByVal ParamArray Values() As Object) As Boolean
        Using cmd As New MySqlCommand(Query, mySqlConn)
            cmd.CommandTimeout = mySqlConn.ConnectionTimeout
            For pi As Integer = 0 To Values.Length - 1
                cmd.Parameters.AddWithValue("@p" & pi, Values(pi))
            Next
            cmd.ExecuteNonQuery()
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Next free number of fldName: the highest value plus 1, or 1 for an empty table. Without a
    ''' condition only values above 0 count; a condition is given without the word WHERE.
    ''' </summary>
    Public Function GetMaxNo(ByVal tableName As String, ByVal fldName As String, ByVal mySqlConn As MySqlConnection, Optional ByVal WhereCondition_WITHOUT_WHERE As String = "") As Long
        Dim retVal As Long = 1
        Dim mSql As String = ""
        Try
            If WhereCondition_WITHOUT_WHERE.Trim.Length = 0 Then
                mSql = "select max(" & fldName & ") as maxnum from " & tableName & " where (" & fldName & ">0);"
            Else
                mSql = "select max(" & fldName & ") as maxnum from " & tableName & " where " & WhereCondition_WITHOUT_WHERE & ";"
            End If
            Dim res As Object = GetScalar(mSql, mySqlConn)
            If Not IsNothing(res) Then retVal = CLng(res) + 1
        Catch ex As Exception
            ShowError("GetMaxNo", ex)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Value of ReturnField in the first row of TableName whose SearchField equals SearchValue
    ''' (and that meets the optional extra condition), or Nothing when there is none.
    ''' </summary>
    Public Function IsEntryExist(ByVal TableName As String, ByVal ReturnField As String, ByVal SearchField As String, ByVal SearchValue As Object, ByVal mySqlConn As MySqlConnection, Optional ByVal ExtraCondition As String = "") As Object
        Dim mSql As String = "select " & ReturnField & " from " & TableName & " where (" & SearchField & "=@p0)"
        If ExtraCondition.Trim.Length > 0 Then mSql &= " and (" & ExtraCondition & ")"
        Try
            Return GetScalar(mSql & " limit 1;", mySqlConn, If(SearchValue, ""))
        Catch ex As Exception
            ShowError("IsEntryExist", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Value of ReturnField in the first row of TableName that meets Condition (given without the
    ''' word WHERE), or Nothing when there is none.
    ''' </summary>
    Public Function IsEntryExist(ByVal TableName As String, ByVal ReturnField As String, ByVal Condition As String, ByVal mySqlConn As MySqlConnection) As Object
        Try
            Return GetScalar("select " & ReturnField & " from " & TableName & " where " & Condition & " limit 1;", mySqlConn)
        Catch ex As Exception
            ShowError("IsEntryExist", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' True when the server holds a database of that name.
    ''' </summary>
    Public Function IsDatabaseExisted(ByVal DatabaseName As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return Not IsNothing(GetScalar("select schema_name from information_schema.schemata where (schema_name=@p0);", mySqlConn, If(DatabaseName, "")))
        Catch ex As Exception
            ShowError("IsDatabaseExisted", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The colour master id of a shade name, 0 when the shade is not in colormst.
    ''' </summary>
    Public Function GetColourID(ByVal pShade As String, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return CInt(Val("" & GetScalar("select trnasid from colormst where (color=@p0) limit 1;", mySqlConn, If(pShade, ""))))
        Catch ex As Exception
            ShowError("GetColourID", ex)
        End Try
        Return 0
    End Function
#End Region

#Region "SYSTEM PARAMETERS"
    ''' <summary>
    ''' parvalue of a defaultsas.sysparam row (SOFT_OWNER, SOFT_PAYROLL, SOFT_DBVER...), "" when the
    ''' row is missing.
    ''' </summary>
    Private Function GetSysParam(ByVal pParName As String, ByVal mySqlConn As MySqlConnection) As String
        Return ("" & GetScalar("select parvalue from defaultsas.sysparam where (parname=@p0);", mySqlConn, pParName)).Trim
    End Function

    ''' <summary>
    ''' Schema version of the program's databases, as the updater writes it (SOFT_DBVER).
    ''' </summary>
    Public Function GetDatabaseVersion(ByVal mySqlConn As MySqlConnection) As String
        Try
            Return GetSysParam("SOFT_DBVER", mySqlConn)
        Catch ex As Exception
            ShowError("GetDatabaseVersion", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Registered owner entered on activation (SOFT_OWNER).
    ''' </summary>
    Public Function GetApplicationLicensedOwner(ByVal mySqlConn As MySqlConnection) As String
        Try
            Return GetSysParam("SOFT_OWNER", mySqlConn)
        Catch ex As Exception
            ShowError("GetApplicationLicensedOwner", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' True when payroll was ticked on activation (SOFT_PAYROLL holds TRUE or FALSE).
    ''' </summary>
    Public Function IsPayrollEnabled(ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return GetSysParam("SOFT_PAYROLL", mySqlConn).ToUpper = "TRUE"
        Catch ex As Exception
            ShowError("IsPayrollEnabled", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' True when the NFTC payment entry is switched on (SOFT_NFTC holds TRUE or FALSE, like
    ''' SOFT_PAYROLL).
    ''' </summary>
    Public Function IsNFTCEnabled(ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return GetSysParam("SOFT_NFTC", mySqlConn).ToUpper = "TRUE"
        Catch ex As Exception
            ShowError("IsNFTCEnabled", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The zone from the machine's time zone: India Standard Time gives India, Arabian (Gulf)
    ''' Standard Time gives Abu_Dhabi, any other zone gives Other.
    ''' </summary>
    Public Function GetAppWorkZone() As Enumerations.AppWorkZone
        Dim zone As String = (TimeZoneInfo.Local.Id & "|" & TimeZoneInfo.Local.StandardName).ToUpper
        If zone.Contains("INDIA") OrElse zone.Contains("KOLKATA") OrElse zone.Contains("CALCUTTA") Then Return Enumerations.AppWorkZone.India
        If zone.Contains("ARABIAN") OrElse zone.Contains("DUBAI") OrElse zone.Contains("MUSCAT") Then Return Enumerations.AppWorkZone.Abu_Dhabi
        Return Enumerations.AppWorkZone.Other
    End Function
#End Region

#Region "USERS AND PASSWORDS"
    ''' <summary>
    ''' True when the user's type is AUDITOR.
    ''' </summary>
    Public Function IsUserIsAuditor(ByVal pUserID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return ("" & GetScalar("select utype from defaultsas.usermster where (uid=@p0);", mySqlConn, pUserID)).Trim.ToUpper = "AUDITOR"
        Catch ex As Exception
            ShowError("IsUserIsAuditor", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' For an auditor, the menu types granted to him in the user manager (usersub rows of type
    ''' MENU with the right ticked) as a comma list such as "201,205"; "" for every other user,
    ''' who has no limit.
    ''' </summary>
    Public Function GetLimitedAccessReportMenus(ByVal pUserID As Integer, ByVal mySqlConn As MySqlConnection) As String
        Try
            If IsUserIsAuditor(pUserID, mySqlConn) Then
                Return ("" & GetScalar("select group_concat(distinct cast(keyid as signed) order by cast(keyid as signed)) from defaultsas.usersub where (uid=@p0) and (trtype='MENU') and (addnew=1);", mySqlConn, pUserID)).Trim
            End If
        Catch ex As Exception
            ShowError("GetLimitedAccessReportMenus", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' True when a master password is stored in defaultsas.comapnytypemaster.
    ''' </summary>
    Public Function IsMasterPasswordSet(ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return ("" & GetScalar("select mstpass from defaultsas.comapnytypemaster where (ifnull(mstpass,'')<>'') limit 1;", mySqlConn)).Length > 0
        Catch ex As Exception
            ShowError("IsMasterPasswordSet", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' True when pPassword is the stored master password.
    ''' </summary>
    Public Function ValidateMasterPassword(ByVal pPassword As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return Not IsNothing(GetScalar("select mstpass from defaultsas.comapnytypemaster where (mstpass=binary @p0) limit 1;", mySqlConn, If(pPassword, "")))
        Catch ex As Exception
            ShowError("ValidateMasterPassword", ex)
        End Try
        Return False
    End Function
#End Region

#Region "LOGS"
    ''' <summary>
    ''' Writes one row in the connected database's logs table: who did which action on which
    ''' document of which menu, from which computer.
    ''' </summary>
    Public Function WriteActionLog(ByVal pParent As Form, ByVal pCompanyID As Integer, ByVal pUserID As Integer, ByVal pDocumentID As Integer, ByVal pMenuType As Integer, ByVal pAction As Enumerations.LogActions, ByVal mySqlConn As MySqlConnection, Optional ByVal pReason As String = "") As Boolean
        Try
            Dim username As String = "" & GetScalar("select uname from defaultsas.usermster where (uid=@p0);", mySqlConn, pUserID)
            Dim coname As String = "" & GetScalar("select coname from companymaster where (trnasid=@p0);", mySqlConn, pCompanyID)
            Dim menuname As String = ""
            Dim parentmenu As String = ""
            menuname = "" & GetScalar("select menudesc from menumaster where (menutype=@p0);", mySqlConn, pMenuType)
            parentmenu = "" & GetScalar("select parantmenu from menumaster where (menutype=@p0);", mySqlConn, pMenuType)
            If pReason.Trim.Length = 0 Then pReason = pAction.ToString & " OF DOCUMENT ID " & pDocumentID
            Dim trnasid As Long = GetMaxNo("logs", "trnasid", mySqlConn, "")
            Return ExecuteParamQry("insert into logs (trnasid,userid,username,actiondt,actdttime,actiontype,reason,docdt,pcname,coid,coname,menuname,parentmenu,menutype) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13);", mySqlConn,
                                   trnasid, pUserID, username, Now.ToString("yyyy/MM/dd"), Now.ToString("dd/MM/yyyy hh:mm:ss tt"), pAction.ToString, pReason, Now.ToString("yyyy/MM/dd"),
                                   My.Computer.Name.ToUpper.Trim, pCompanyID, coname, menuname, parentmenu, pMenuType)
        Catch ex As Exception
            ShowError("WriteActionLog", ex)
        End Try
        Return False
    End Function
#End Region

#Region "ACCOUNTS, ITEMS AND BILLS"
    ''' <summary>
    ''' Display text of an account transaction type, e.g. "PURCHASE [PURC]"; the code in brackets
    ''' lets GetAccountTransactionType read the type back.
    ''' </summary>
    Public Function GetAccountTransactionString(ByVal pType As Enumerations.AC_TR_TYPES) As String
        Dim desc As String = ""
        Select Case pType
            Case Enumerations.AC_TR_TYPES.PURC : desc = "PURCHASE"
            Case Enumerations.AC_TR_TYPES.SALE : desc = "SALES"
            Case Enumerations.AC_TR_TYPES.CASH : desc = "CASH"
            Case Enumerations.AC_TR_TYPES.BANK : desc = "BANK"
            Case Enumerations.AC_TR_TYPES.BRKR : desc = "BROKER"
            Case Enumerations.AC_TR_TYPES.TDSA : desc = "TDS"
            Case Enumerations.AC_TR_TYPES.VATA : desc = "VAT"
            Case Enumerations.AC_TR_TYPES.LADV : desc = "LOANS AND ADVANCES"
            Case Enumerations.AC_TR_TYPES.JOBR : desc = "JOB WORKER"
            Case Enumerations.AC_TR_TYPES.OTHR : desc = "OTHERS"
            Case Enumerations.AC_TR_TYPES.CLNT : desc = "CLIENT"
            Case Enumerations.AC_TR_TYPES.TCSA : desc = "TCS"
            Case Enumerations.AC_TR_TYPES.LOCA : desc = "LOCATION"
        End Select
        Return desc & " [" & pType.ToString & "]"
    End Function

    ''' <summary>
    ''' Reads back the type from a GetAccountTransactionString text; OTHR when none is named.
    ''' </summary>
    Public Function GetAccountTransactionType(ByVal pText As String) As Enumerations.AC_TR_TYPES
        Dim code As String = If(pText, "").Trim.ToUpper
        Dim pos As Integer = code.LastIndexOf("[")
        If pos >= 0 Then code = code.Substring(pos + 1).TrimEnd("]"c).Trim
        Dim result As Enumerations.AC_TR_TYPES = Enumerations.AC_TR_TYPES.OTHR
        If [Enum].IsDefined(GetType(Enumerations.AC_TR_TYPES), code) Then result = CType([Enum].Parse(GetType(Enumerations.AC_TR_TYPES), code), Enumerations.AC_TR_TYPES)
        Return result
    End Function

    ''' <summary>
    ''' Item code for an item name: the stored code when itemmaster holds the name (pIsNew 0),
    ''' else the next free numeric code (pIsNew 1).
    ''' </summary>
    Public Function GenerateItemCode(ByVal pItemName As Object, ByRef pIsNew As Integer, ByVal mySqlConn As MySqlConnection) As String
        pIsNew = 0
        Try
            Dim code As Object = GetScalar("select itcode from itemmaster where (itemname=@p0) limit 1;", mySqlConn, "" & pItemName)
            If Not IsNothing(code) AndAlso code.ToString.Trim.Length > 0 Then Return code.ToString.Trim
            pIsNew = 1
            Return GetMaxNo("itemmaster", "cast(itcode as unsigned)", mySqlConn, "(itcode regexp '^[0-9]+$')").ToString
        Catch ex As Exception
            ShowError("GenerateItemCode", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The rate written in the shop's price code: every digit is replaced by the symbol set for it
    ''' in the RATE_SYMBOL parameter (ten symbols for 0 to 9). Without that setting the rate digits
    ''' stay as they are.
    ''' </summary>
    Public Function GetRateSymbolString(ByVal pRate As Double, ByVal mySqlConn As MySqlConnection) As String
        Dim rateText As String = Math.Round(pRate, 2).ToString("0.##")
        Try
            Dim symbols As String = GetSysParam("RATE_SYMBOL", mySqlConn)
            If symbols.Length < 10 Then Return rateText
            Dim sb As New System.Text.StringBuilder
            For Each c As Char In rateText
                If Char.IsDigit(c) Then sb.Append(symbols(AscW(c) - AscW("0"c))) Else sb.Append(c)
            Next
            Return sb.ToString
        Catch ex As Exception
            ShowError("GetRateSymbolString", ex)
        End Try
        Return rateText
    End Function

    ''' <summary>
    ''' SLIPNO and UPD of the agency posting of a bill, kept when the posting is written again.
    ''' </summary>
    Public Function GetAgBillStatus(ByVal pBillID As Integer, ByVal pMenuType As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter("select ifnull(slipno,0) as SLIPNO,ifnull(upd,0) as UPD from garretra_agency where (billid=@p0) and (menutype=@p1) and (companyid=@p2) limit 1;", mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@p0", pBillID)
                da.SelectCommand.Parameters.AddWithValue("@p1", pMenuType)
                da.SelectCommand.Parameters.AddWithValue("@p2", pCompanyID)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            ShowError("GetAgBillStatus", ex)
        End Try
        Return dt
    End Function
#End Region

#Region "RETURN GOODS / NOTES"
    ''' <summary>
    ''' Side of the invoices a note settles: sales returns (701-799) and credit notes (901-999)
    ''' settle sales invoices (SALE); purchase returns (601-699) and debit notes (801-899) settle
    ''' purchase invoices (PURC).
    ''' </summary>
    Public Function GetRGNoteTransactionType(ByVal pMenuType As Integer) As String
        Select Case pMenuType
            Case 701 To 799, 901 To 999
                Return "SALE"
            Case 601 To 699, 801 To 899
                Return "PURC"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' 1 when the menu's notes go into GSTR1 (menumaster.sw_gstr1 = '1'), else 0.
    ''' </summary>
    Public Function IsThisMenuShowsInGSTR1(ByVal pMenuType As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return If(("" & GetScalar("select sw_gstr1 from menumaster where (menutype=@p0);", mySqlConn, pMenuType)).Trim = "1", 1, 0)
        Catch ex As Exception
            ShowError("IsThisMenuShowsInGSTR1", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Removes the invoice adjustments saved for a note (billrgmast rows with BTRID = the note and
    ''' their billrg rows), so they can be saved again.
    ''' </summary>
    Public Function RemoveRGNoteTransactions(ByVal pNoteID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return ExecuteParamQry("delete from billrg where trnasid in (select trnasid from billrgmast where (btrid=@p0)); delete from billrgmast where (btrid=@p0); commit;", mySqlConn, pNoteID)
        Catch ex As Exception
            ShowError("RemoveRGNoteTransactions", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes a billrgmast row for the note (a new id when pMasterID is 0) and returns its id, 0
    ''' on error.
    ''' </summary>
    Public Function SaveRGNoteMaster(ByVal pMasterID As Integer, ByVal pNoteID As Integer, ByVal pTrType As String, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            If pMasterID <= 0 Then
                pMasterID = CInt(GetMaxNo("billrgmast", "trnasid", mySqlConn, ""))
                ExecuteParamQry("insert into billrgmast (trnasid,btrid,tr_type,companyid) values (@p0,@p1,@p2,@p3); commit;", mySqlConn, pMasterID, pNoteID, pTrType, pCompanyID)
            Else
                ExecuteParamQry("update billrgmast set btrid=@p1,tr_type=@p2,companyid=@p3 where (trnasid=@p0); commit;", mySqlConn, pMasterID, pNoteID, pTrType, pCompanyID)
            End If
            Return pMasterID
        Catch ex As Exception
            ShowError("SaveRGNoteMaster", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Writes the amount of the note set against one invoice under its billrgmast row.
    ''' </summary>
    Public Function SaveRGNoteTransactions(ByVal pMasterID As Integer, ByVal pBillID As Integer, ByVal pBillNo As String, ByVal pAmount As Double, ByVal pDate As Object, ByVal pTrType As String, ByVal pMenuType As Integer, ByVal pShowInGSTR1 As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Dim noteid As Object = GetScalar("select btrid from billrgmast where (trnasid=@p0);", mySqlConn, pMasterID)
            Dim rgdate As Date = Now.Date
            If Not IsNothing(pDate) AndAlso IsDate(pDate) Then rgdate = CDate(pDate)
            Return ExecuteParamQry("insert into billrg (trnasid,billid,billno,rg_paid,rgp_dt,tr_type,rgvhid,companyid) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7); commit;", mySqlConn,
                                   pMasterID, pBillID, If(pBillNo, ""), pAmount, rgdate.ToString("yyyy/MM/dd"), pTrType, Val("" & noteid), pCompanyID)
        Catch ex As Exception
            ShowError("SaveRGNoteTransactions", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Puts the note's amount on the original invoice: a note that goes into GSTR1 is a debit or
    ''' credit note (dcnote), any other is returned goods (rg_paid), as DataSaver.UpdateReturnGoods
    ''' does.
    ''' </summary>
    Public Function UpdateRGNoteTransactionsInOriginalInvoice(ByVal pBillID As Integer, ByVal pAmount As Double, ByVal pPaidInvoice As Integer, ByVal pMenuType As Integer, ByVal pShowInGSTR1 As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            If pShowInGSTR1 = 1 Then
                Return ExecuteParamQry("update billmaster set dcnote=@p1 where (trnasid=@p0); commit;", mySqlConn, pBillID, pAmount)
            Else
                Return ExecuteParamQry("update billmaster set rg_paid=@p1 where (trnasid=@p0); commit;", mySqlConn, pBillID, pAmount)
            End If
        Catch ex As Exception
            ShowError("UpdateRGNoteTransactionsInOriginalInvoice", ex)
        End Try
        Return False
    End Function
#End Region

#Region "CONTROLS"
    ''' <summary>
    ''' Index of the first combo item whose text equals pText, ignoring case; -1 when none does.
    ''' </summary>
    Public Function ComboFindStringExact(ByVal pCombo As ComboBoxEdit, ByVal pText As String) As Integer
        Dim find As String = If(pText, "").Trim
        For i As Integer = 0 To pCombo.Properties.Items.Count - 1
            If String.Equals(("" & pCombo.Properties.Items(i).ToString).Trim, find, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Selects the first item whose text equals pText (ignoring case), or with pContains True the
    ''' first whose text contains it. The selection is left as it is when none fits.
    ''' </summary>
    Public Function SetComboSelectedIndex(ByVal pCombo As ComboBoxEdit, ByVal pText As Object, ByVal pContains As Boolean) As Integer
        Dim find As String = ("" & If(pText, "").ToString).Trim.ToUpper
        Dim pos As Integer = -1
        For i As Integer = 0 To pCombo.Properties.Items.Count - 1
            Dim itm As String = ("" & pCombo.Properties.Items(i).ToString).Trim.ToUpper
            If (pContains AndAlso find.Length > 0 AndAlso itm.Contains(find)) OrElse (Not pContains AndAlso itm = find) Then
                pos = i
                Exit For
            End If
        Next
        If pos >= 0 Then pCombo.SelectedIndex = pos
        Return pos
    End Function

    ''' <summary>
    ''' True when the grid has a column of that name (case ignored).
    ''' </summary>
    Public Function IsGridColumnExist(ByVal pGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pColumnName As String) As Boolean
        For i As Integer = 0 To pGrid.Cols.Count - 1
            If String.Equals(pGrid.Cols(i).Name, pColumnName, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shows the wait overlay over pOwner until CloseProgressPanel is called with the handle.
    ''' </summary>
    Public Function ShowProgressPanel(ByVal pOwner As Control) As IOverlaySplashScreenHandle
        Try
            Return SplashScreenManager.ShowOverlayForm(pOwner)
        Catch ex As Exception
            ShowError("ShowProgressPanel", ex)
        End Try
        Return Nothing
    End Function

    Public Sub CloseProgressPanel(ByVal pHandle As IOverlaySplashScreenHandle)
        Try
            If Not IsNothing(pHandle) Then SplashScreenManager.CloseOverlayForm(pHandle)
        Catch ex As Exception
            ShowError("CloseProgressPanel", ex)
        End Try
    End Sub

    ''' <summary>
    ''' An Indian PIN code: six digits, the first not 0.
    ''' </summary>
    Public Function ValidatePinCode(ByVal pPinCode As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(If(pPinCode, "").Trim, "^[1-9][0-9]{5}$")
    End Function
#End Region

#Region "MACHINE, SERVICES AND PROCESSES"
    ''' <summary>
    ''' True when a connection to the internet can be opened.
    ''' </summary>
    Public Function IsInternetConnected() As Boolean
        Try
            If Not System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then Return False
            Using client As New System.Net.WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The live updater needs Windows 7 (NT 6.1) or later.
    ''' </summary>
    Public Function IsthisOSSupportedLiveUpdate() As Boolean
        Dim os As OperatingSystem = Environment.OSVersion
        Return os.Platform = PlatformID.Win32NT AndAlso os.Version >= New Version(6, 1)
    End Function

    ''' <summary>
    ''' Starts a program or opens a document; True when it was started.
    ''' </summary>
    Public Function StartProcess(ByVal pFileName As String, ByVal pArguments As String, ByVal pWindowStyle As ProcessWindowStyle) As Boolean
        Try
            Dim psi As New ProcessStartInfo(pFileName, If(pArguments, "").Trim)
            ' Where "/" separates paths (Mono on Linux) a document or folder, being no program, is
            ' opened by the desktop's opener, xdg-open, as the shell opens it on Windows.
            If Path.DirectorySeparatorChar = "/"c AndAlso (File.Exists(pFileName) OrElse Directory.Exists(pFileName)) AndAlso Not pFileName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then psi = New ProcessStartInfo("xdg-open", """" & pFileName.Replace("\", "/") & """")
            psi.WindowStyle = pWindowStyle
            psi.UseShellExecute = True
            psi.WorkingDirectory = Path.GetDirectoryName(Path.GetFullPath(pFileName))
            Process.Start(psi)
            Return True
        Catch ex As Exception
            ShowError("StartProcess", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Name of the Windows service that runs the MySQL server bundled in the program's folder
    ''' (its ImagePath lies under &lt;program folder&gt;\mysql\); "" when there is none. With a
    ''' list box given, every service and its path is listed in it.
    ''' </summary>
    Public Function GetMySQLServiceName(ByVal pList As ListBox) As String
        Dim appPath As String = (My.Application.Info.DirectoryPath.TrimEnd("\"c, "/"c) & "\").ToLower
        Dim regkeys As RegistryKey = Nothing
        Try
            If Not IsNothing(pList) Then pList.Items.Clear()
            regkeys = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services")
            If IsNothing(regkeys) Then Return ""
            For Each strkey As String In regkeys.GetSubKeyNames()
                Using regkey As RegistryKey = regkeys.OpenSubKey(strkey)
                    If IsNothing(regkey) Then Continue For
                    Dim imagepath As String = "" & regkey.GetValue("ImagePath", "").ToString
                    If imagepath.Length = 0 Then Continue For
                    If Not IsNothing(pList) Then pList.Items.Add(strkey & " | " & imagepath)
                    Dim idx As Integer = imagepath.ToLower.IndexOf("\mysql\")
                    If idx > 0 AndAlso imagepath.Substring(0, idx + 1).TrimStart(""""c).ToLower = appPath Then Return strkey
                End Using
            Next
        Catch ex As Exception
            ShowError("GetMySQLServiceName", ex)
        Finally
            If Not IsNothing(regkeys) Then regkeys.Close()
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Status of a Windows service; Stopped when it cannot be read.
    ''' </summary>
    Public Function GetWinServiceStatus(ByVal pServiceName As String) As ServiceControllerStatus
        Try
            Using sc As New ServiceController(pServiceName)
                Return sc.Status
            End Using
        Catch ex As Exception
            Return ServiceControllerStatus.Stopped
        End Try
    End Function

    ''' <summary>
    ''' Starts the service and waits up to 30 seconds; True once it runs.
    ''' </summary>
    Public Function StartMySQLService(ByVal pServiceName As String) As Boolean
        Try
            Using sc As New ServiceController(pServiceName)
                If sc.Status <> ServiceControllerStatus.Running Then
                    If sc.Status <> ServiceControllerStatus.StartPending Then sc.Start()
                    sc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
                End If
                sc.Refresh()
                Return sc.Status = ServiceControllerStatus.Running
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stops the service and waits up to 30 seconds; True once it has stopped.
    ''' </summary>
    Public Function StopMySQLService(ByVal pServiceName As String) As Boolean
        Try
            Using sc As New ServiceController(pServiceName)
                If sc.Status <> ServiceControllerStatus.Stopped Then
                    If sc.Status <> ServiceControllerStatus.StopPending Then sc.Stop()
                    sc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                End If
                sc.Refresh()
                Return sc.Status = ServiceControllerStatus.Stopped
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets innodb_force_recovery in the [mysqld] section of my.ini to pValue (0 turns recovery
    ''' off again), replacing the line where it stands, commented out or not, or adding it under
    ''' [mysqld]. False when the file is missing, has no [mysqld] section or cannot be written.
    ''' </summary>
    Public Function ChangeMySQLRecoveryValue(ByVal pValue As Integer, ByVal pIniFile As String) As Boolean
        Try
            If Not File.Exists(pIniFile) Then Return False
            Dim lines As New List(Of String)(File.ReadAllLines(pIniFile))
            Dim newline As String = "innodb_force_recovery=" & pValue.ToString
            Dim section As String = ""
            Dim mysqldAt As Integer = -1
            Dim done As Boolean = False
            For i As Integer = 0 To lines.Count - 1
                Dim t As String = lines(i).Trim
                If t.StartsWith("[") Then
                    section = t.ToLower
                    If section = "[mysqld]" Then mysqldAt = i
                    Continue For
                End If
                If section = "[mysqld]" AndAlso t.TrimStart("#"c, ";"c, " "c).ToLower.Replace(" ", "").StartsWith("innodb_force_recovery=") Then
                    If Not done Then
                        lines(i) = newline
                        done = True
                    Else
                        lines(i) = "#" & t
                    End If
                End If
            Next
            If Not done Then
                If mysqldAt < 0 Then Return False
                lines.Insert(mysqldAt + 1, newline)
            End If
            File.WriteAllLines(pIniFile, lines.ToArray)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class
