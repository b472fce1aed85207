' Reads per-company, per-accounting-year settings from the sasopt table of a MySQL schema and
' exposes each setting as a read-only string property. It also exposes one Boolean flag taken from
' the messaging table. The constructor stores the company id, the year and an optional
' caller-owned connection, and builds the schema name from a prefix supplied by
' RaldaDor.Services.Fetch. Every getter runs a new query through GetValue on each read and caches
' nothing, so reading the same property twice means two round trips. Failures are shown in a
' message box and come back as an empty string or False. PersistentClasses1 is a separate XPO
' persistent class that declares only constructors.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports DevExpress.Xpo
''' <summary>
''' Gives derived classes the standard dispose pattern. It holds no resources, so Dispose only
''' records that it ran, and derived classes put any cleanup in an override of Dispose(Boolean).
''' </summary>
Public Class GetOptionDisposeClass
    Implements IDisposable
    ''' <summary>
    ''' Becomes True after the first Dispose call and is never reset, so any cleanup placed inside
    ''' the guard below runs once at most.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' A second Dispose call skips this block, so cleanup added inside it is not repeated.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' Assigned outside the If, so it is set on every call; it can only change from False to
        ' True.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' No finalizer is declared here; the call tells the runtime to skip finalization if a
        ' derived class adds one, as the pattern requires.
        GC.SuppressFinalize(Me)
    End Sub
End Class
''' <summary>
''' GetOption does not override Dispose, so disposing it never closes the connection passed to the
''' constructor; that connection stays owned by the caller.
''' </summary>
Public Class GetOption
    Inherits GetOptionDisposeClass
    ''' <summary>
    ''' Written into the SQL text through ToString in GetValue and EnableEmailBill, not bound as a
    ''' parameter.
    ''' </summary>
    Dim COMPANY_ID As Integer
    Dim AC_YEAR As String
    ''' <summary>
    ''' May be Nothing. In that case GetValue opens and closes its own connection on every read.
    ''' Otherwise this connection is handed to the adapter, which opens it only for the Fill if it
    ''' was closed and leaves it open if it was already open.
    ''' </summary>
    Dim CONN As MySqlConnection
    Dim CONN_DB As String
    ''' <summary>
    ''' Schema name that qualifies sasopt in GetValue only; GetDefaultValue and EnableEmailBill
    ''' query through the default connection string and do not use it.
    ''' </summary>
    Dim DATABASE As String
    ''' <summary>
    ''' Prefix returned by the Fetch service at construction; an empty prefix leaves the database
    ''' name exactly as passed in.
    ''' </summary>
    Dim DB_PREFIX As String = ""
    ''' <summary>
    ''' databaseName defaults to "defaultsas". It is normalised against the prefix before being
    ''' stored in DATABASE, which every later GetValue query uses.
    ''' </summary>
    Public Sub New(ByVal companyid As Integer, ByVal acYear As String, ByVal mysqlconn As MySqlConnection, Optional ByVal databaseName As String = "defaultsas")
        COMPANY_ID = companyid
        AC_YEAR = acYear
        CONN = mysqlconn
        DB_PREFIX = ""
        ' The service is always created with the literal "defaultsas", whatever databaseName was
        ' passed. The Using block disposes it as soon as the prefix has been read.
        Using obj = New RaldaDor.Services.Fetch("defaultsas")
            DB_PREFIX = obj.GetDBPrefix().Trim()
        End Using
        ' When the trimmed prefix is empty, this block is skipped, so databaseName is stored
        ' without even being trimmed.
        If DB_PREFIX.Trim().Length > 0 Then
            ' A leading prefix is removed, then the trimmed remainder gets exactly one prefix in
            ' front. With prefix "p_", both "defaultsas" and "p_defaultsas" become "p_defaultsas".
            databaseName = databaseName.Trim()
            ' The ordinal comparison is case-sensitive: with prefix "p_", the name "P_defaultsas"
            ' does not match and becomes "p_P_defaultsas".
            If databaseName.StartsWith(DB_PREFIX, StringComparison.Ordinal) Then databaseName = databaseName.Substring(DB_PREFIX.Length).Trim()
            databaseName = DB_PREFIX + databaseName
        End If
        ' From here on, DATABASE is fixed for the lifetime of the instance; changing the prefix
        ' later has no effect on an existing object.
        DATABASE = databaseName

    End Sub
    ''' <summary>
    ''' Returns one column of the sasopt row for this company and year, trimmed and upper-cased. For
    ''' example, a stored " y " comes back as "Y". A NULL value, no matching row, or any error gives
    ''' "". If several rows match, the value from the last row read wins.
    ''' </summary>
    Private Function GetValue(ByVal pField As String) As String
        Dim strVal As String = ""
        Dim mdt As New DataTable
        Dim strSql As String = ""
        ' Created on every call, even when CONN is set, because its connection string is needed
        ' only on the fallback path. The Finally block disposes it either way.
        Dim objSvc As New RaldaDor.Services.Fetch("defaultsas")
        Try
            ' pField goes into the SQL as a column name, so it must be an existing sasopt column.
            ' An unknown name makes Fill throw, and the Catch below turns that into a message and
            ' "".
            strSql = "select " & pField & " from " & DATABASE & ".sasopt where (co_id=" & COMPANY_ID.ToString & ") and (ac_year=@acyear);"
            ' The path depends on whether the caller supplied a connection; both paths run the
            ' same SQL and parameter.
            If IsNothing(CONN) Then
                Using cn As New MySqlConnection(objSvc.GetConnectionString)
                    cn.Open()
                    Using da As New MySqlDataAdapter(strSql, cn)
                        ' If() with two arguments substitutes an empty string when AC_YEAR is
                        ' Nothing, so the parameter always gets a value.
                        da.SelectCommand.Parameters.AddWithValue("@acyear", If(AC_YEAR, ""))
                        da.Fill(mdt)
                    End Using
                End Using
            Else
                ' Only the adapter is disposed at End Using; CONN is not closed or disposed here,
                ' so it stays usable for the next property read.
                Using dat As New MySqlDataAdapter(strSql, CONN)
                    dat.SelectCommand.Parameters.AddWithValue("@acyear", If(AC_YEAR, ""))
                    dat.Fill(mdt)
                End Using
            End If

            ' Each row overwrites strVal, so with duplicate (co_id, ac_year) rows only the last
            ' row's value is returned.
            For Each mdr As DataRow In mdt.Rows
                ' CStr converts non-text column types, so an integer 1 comes back as "1". A
                ' numeric column with decimals is formatted with the current culture, so callers
                ' should parse it with that same culture.
                strVal = If(IsDBNull(mdr(pField)), "", CStr(mdr(pField)))
            Next
        Catch ex As Exception
            strVal = ""
            ' Each failed read shows its own modal dialog. Reading many properties against an
            ' unreachable server therefore shows one dialog per property, and the caller still
            ' gets "".
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [Option GetValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(mdt) Then
                mdt.Dispose()
            End If
            objSvc.Dispose()
            objSvc = Nothing
        End Try
        ' Because of the upper-casing, callers must compare with uppercase literals: a stored
        ' "yes" is returned as "YES".
        Return strVal.Trim().ToUpper
    End Function
    ''' <summary>
    ''' Returns the column default that the schema declares for the sasopt column whose name matches
    ''' pFileName, read from the Default field of SHOW COLUMNS. The value is returned untrimmed and
    ''' in its original case, unlike GetValue. No match or an error gives "".
    ''' </summary>
    Private Function GetDefaultValue(ByVal pFileName As String) As String

        Dim strVal As String = ""
        Dim mdt As New DataTable
        Dim objSvc As New RaldaDor.Services.Fetch("defaultsas")
        ' LIKE treats "_" as a one-character wildcard and "%" as any run of characters. A name
        ' such as "CO_PAY_PRE_ADJ" can therefore match other columns that differ only at the
        ' underscore positions; if it does, the last matching row wins.
        Dim strSql As String = "show columns from sasopt where field like @field;"
        Try
            ' Always uses a new connection from the service's connection string, so sasopt is
            ' resolved in that connection's default schema rather than in DATABASE, and CONN is
            ' ignored.
            Using cn As New MySqlConnection(objSvc.GetConnectionString)
                cn.Open()
                Using da As New MySqlDataAdapter(strSql, cn)
                    da.SelectCommand.Parameters.AddWithValue("@field", If(pFileName, ""))
                    da.Fill(mdt)
                End Using
            End Using
            For Each mdr As DataRow In mdt.Rows
                ' Overwritten for each matching column, so only the last row read counts.
                strVal = mdr("Default")
            Next
        Catch ex As Exception
            ' Errors are only reported; strVal keeps whatever it held when the exception was
            ' raised.
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [Option GetDefaultValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(mdt) Then
                mdt.Dispose()
            End If
            objSvc = Nothing
        End Try
        Return strVal
    End Function

    ''' <summary>
    ''' Reads billmailing for this company from the messaging table through a new connection each
    ''' time. The result is True only when the last row read holds a value that Val turns into
    ''' exactly 1. For example, "1" and 1 give True, while "2" and "Y" give False. AC_YEAR, DATABASE
    ''' and CONN play no part.
    ''' </summary>
    Private Function EnableEmailBill() As Boolean
        Dim mFlag As Boolean = False
        ' The filter is on company only, so the flag is the same for every accounting year.
        Dim strSql As String = "select billmailing from messaging where coid=" & COMPANY_ID.ToString & ";"
        Dim objSvc As New RaldaDor.Services.Fetch("defaultsas")
        Dim mdt As New DataTable
        Try
            Using cn As New MySqlConnection(objSvc.GetConnectionString)
                cn.Open()
                Using da As New MySqlDataAdapter(strSql, cn)
                    da.Fill(mdt)
                End Using
            End Using
            For Each mdr As DataRow In mdt.Rows
                ' Val reads the leading numeric part of the text, so "1 " and "1.0" both compare
                ' equal to 1.
                mFlag = (Val(mdr("billmailing")) = 1)
            Next
        Catch ex As Exception
            ' Any failure, including a connection error, turns into False, so callers cannot tell
            ' a failure apart from a disabled flag.
            mFlag = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [EnableEmailBill]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(mdt) Then
                mdt.Dispose()
            End If
            objSvc = Nothing
        End Try
        Return mFlag
    End Function

    ''' <summary>
    ''' Each string property below follows one rule: the getter passes its own name to GetValue, so
    ''' the property name must match a sasopt column exactly, and each read is a separate query.
    ''' </summary>
    Public ReadOnly Property CO_PUR_MNU_EDIT() As String
        Get
            Return GetValue("CO_PUR_MNU_EDIT")
        End Get
    End Property

    Public ReadOnly Property CO_SALE_MNU_EDIT() As String
        Get
            Return GetValue("CO_SALE_MNU_EDIT")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_VH_EDIT() As String
        Get
            Return GetValue("CO_SALE_VH_EDIT")
        End Get
    End Property
    Public ReadOnly Property CO_POST_JV_PAY() As String
        Get
            Return GetValue("CO_POST_JV_PAY")
        End Get
    End Property
    Public ReadOnly Property CO_POST_JV_REC() As String
        Get
            Return GetValue("CO_POST_JV_REC")
        End Get
    End Property
    Public ReadOnly Property CO_P_RET_MNU_EDIT() As String
        Get
            Return GetValue("CO_P_RET_MNU_EDIT")
        End Get
    End Property
    Public ReadOnly Property CO_P_RET_MLT_PBILLS() As String
        Get
            Return GetValue("CO_P_RET_MLT_PBILLS")
        End Get
    End Property
    Public ReadOnly Property CO_P_RET_LOAD_PBILL() As String
        Get
            Return GetValue("CO_P_RET_LOAD_PBILL")
        End Get
    End Property
    Public ReadOnly Property CO_S_RET_MNU_EDIT() As String
        Get
            Return GetValue("CO_S_RET_MNU_EDIT")
        End Get
    End Property
    Public ReadOnly Property CO_S_RET_MLT_SBILLS() As String
        Get
            Return GetValue("CO_S_RET_MLT_SBILLS")
        End Get
    End Property
    Public ReadOnly Property CO_S_RET_LOAD_SBILL() As String
        Get
            Return GetValue("CO_S_RET_LOAD_SBILL")
        End Get
    End Property
    Public ReadOnly Property AG_COM_POST_PAY() As String
        Get
            Return GetValue("AG_COM_POST_PAY")
        End Get
    End Property
    Public ReadOnly Property CO_SHOW_TAX_TYPE() As String
        Get
            Return GetValue("CO_SHOW_TAX_TYPE")
        End Get
    End Property
    Public ReadOnly Property CO_SHOW_INV_TYPE() As String
        Get
            Return GetValue("CO_SHOW_INV_TYPE")
        End Get
    End Property
    Public ReadOnly Property TR_GRP_WEIGHT_EBLE() As String
        Get
            Return GetValue("TR_GRP_WEIGHT_EBLE")
        End Get
    End Property
    ''' <summary>
    ''' Comes back as text like every option here; any numeric use requires the caller to convert it
    ''' and to handle "" for a missing row.
    ''' </summary>
    Public ReadOnly Property TR_GRP_WEIGHT_LIMIT() As String
        Get
            Return GetValue("TR_GRP_WEIGHT_LIMIT")
        End Get
    End Property
    Public ReadOnly Property TR_GRP_WEIGHT_IDEAL() As String
        Get
            Return GetValue("TR_GRP_WEIGHT_IDEAL")
        End Get
    End Property
    Public ReadOnly Property TR_GRP_WEIGHT_PARTY_WSE() As String
        Get
            Return GetValue("TR_GRP_WEIGHT_PARTY_WSE")
        End Get
    End Property
    Public ReadOnly Property TR_GRP_MNU_EDIT() As String
        Get
            Return GetValue("TR_GRP_MNU_EDIT")
        End Get
    End Property
    Public ReadOnly Property TR_PROD_GRS_WEIGHT() As String
        Get
            Return GetValue("TR_PROD_GRS_WEIGHT")
        End Get
    End Property

    Public ReadOnly Property EM_HANDWORK_BASE_TYPE() As String
        Get
            ' GetValue already trims and upper-cases, so the extra Trim and ToUpper leave its
            ' result unchanged; this property returns the same as a plain GetValue call.
            Return GetValue("EM_HANDWORK_BASE_TYPE").Trim().ToUpper
        End Get
    End Property
    Public ReadOnly Property EM_SB_HW_OUT() As String
        Get
            Return GetValue("EM_SB_HW_OUT")
        End Get
    End Property

    Public ReadOnly Property EM_JIN_MNU_EDIT() As String
        Get
            Return GetValue("EM_JIN_MNU_EDIT")
        End Get
    End Property

    Public ReadOnly Property EM_JOUT_MNU_EDIT() As String
        Get
            Return GetValue("EM_JOUT_MNU_EDIT")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_PNT_AFTR_UPDTE() As String
        Get
            Return GetValue("CO_SALE_PNT_AFTR_UPDTE")
        End Get
    End Property

    Public ReadOnly Property CO_PAY_MNU_AC_EDT() As String
        Get
            Return GetValue("CO_PAY_MNU_AC_EDT")
        End Get
    End Property
    Public ReadOnly Property CO_REC_MNU_AC_EDT() As String
        Get
            Return GetValue("CO_REC_MNU_AC_EDT")
        End Get
    End Property

    Public ReadOnly Property CO_SHOW_BAL_AC_TIPS() As String
        Get
            Return GetValue("CO_SHOW_BAL_AC_TIPS")
        End Get
    End Property
    Public ReadOnly Property CO_ALSW_AC_TIPS_ENTS() As String
        Get
            Return GetValue("CO_ALSW_AC_TIPS_ENTS")
        End Get
    End Property
    Public ReadOnly Property CO_CARRY_DATA_PREV_ENT() As String
        Get
            Return GetValue("CO_CARRY_DATA_PREV_ENT")
        End Get
    End Property


    Public ReadOnly Property CO_SALE_SHOW_LST_ITMGRP() As String
        Get
            Return GetValue("CO_SALE_SHOW_LST_ITMGRP")
        End Get
    End Property
    Public ReadOnly Property MSG_ENBL_EMAIL() As String
        Get
            Return GetValue("MSG_ENBL_EMAIL")
        End Get
    End Property
    Public ReadOnly Property MSG_ENBL_SMS() As String
        Get
            Return GetValue("MSG_ENBL_SMS")
        End Get
    End Property
    Public ReadOnly Property CO_ADD_NW_ITM_PUR_ENT() As String
        Get
            Return GetValue("CO_ADD_NW_ITM_PUR_ENT")
        End Get
    End Property
    Public ReadOnly Property CO_ADD_NW_ITM_SALE_ENT() As String
        Get
            Return GetValue("CO_ADD_NW_ITM_SALE_ENT")
        End Get
    End Property
    Public ReadOnly Property TR_PROD_MNU_EDIT() As String
        Get
            Return GetValue("TR_PROD_MNU_EDIT")
        End Get
    End Property

    Public ReadOnly Property TR_SALE_SUBLST_MODE() As String
        Get
            Return GetValue("TR_SALE_SUBLST_MODE")
        End Get
    End Property
    Public ReadOnly Property TR_SALE_SUBLST_CAL_MODE() As String
        Get
            Return GetValue("TR_SALE_SUBLST_CAL_MODE")
        End Get
    End Property
    Public ReadOnly Property CO_ENBL_MULTI_DHARA() As String
        Get
            Return GetValue("CO_ENBL_MULTI_DHARA")
        End Get
    End Property
    Public ReadOnly Property CO_ENBL_MULTI_PCK_RATE() As String
        Get
            Return GetValue("CO_ENBL_MULTI_PCK_RATE")
        End Get
    End Property
    Public ReadOnly Property CO_REC_PAID_CONFM_DLG() As String
        Get
            Return GetValue("CO_REC_PAID_CONFM_DLG")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_SHOW_SLMAN() As String
        Get
            Return GetValue("CO_SALE_SHOW_SLMAN")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_SHOW_TERMS() As String
        Get
            Return GetValue("CO_SALE_SHOW_TERMS")
        End Get
    End Property
    Public ReadOnly Property CO_SYSTEM_SET_PER_FILD() As String
        Get
            Return GetValue("CO_SYSTEM_SET_PER_FILD")
        End Get
    End Property
    Public ReadOnly Property CO_ENBL_AUTO_CHQ_AMT_PAY() As String
        Get
            Return GetValue("CO_ENBL_AUTO_CHQ_AMT_PAY")
        End Get
    End Property
    Public ReadOnly Property CO_DHARA_PERC_CONN_AL() As String
        Get
            Return GetValue("CO_DHARA_PERC_CONN_AL")
        End Get
    End Property
    Public ReadOnly Property CO_PCKRATE_CONN_AL() As String
        Get
            Return GetValue("CO_PCKRATE_CONN_AL")
        End Get
    End Property
    Public ReadOnly Property CO_PCKRATE_PERC_CONN_AL() As String
        Get
            Return GetValue("CO_PCKRATE_PERC_CONN_AL")
        End Get
    End Property
    Public ReadOnly Property CO_POST_IN_ACCOUNTS() As String
        Get
            Return GetValue("CO_POST_IN_ACCOUNTS")
        End Get
    End Property
    Public ReadOnly Property TR_MOUT_TAKA_ASC_ORDER() As String
        Get
            Return GetValue("TR_MOUT_TAKA_ASC_ORDER")
        End Get
    End Property
    Public ReadOnly Property TR_MOUT_MNU_AC_EDIT() As String
        Get
            Return GetValue("TR_MOUT_MNU_AC_EDIT")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_CNG_BLCH_APER_VH() As String
        Get
            Return GetValue("CO_SALE_CNG_BLCH_APER_VH")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_KEEP_BDT_CURRNT() As String
        Get
            Return GetValue("CO_SALE_KEEP_BDT_CURRNT")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_LIST_REMARKS() As String
        Get
            Return GetValue("CO_SALE_LIST_REMARKS")
        End Get
    End Property
    Public ReadOnly Property CO_PAY_SHOW_PRINT_DLG() As String
        Get
            Return GetValue("CO_PAY_SHOW_PRINT_DLG")
        End Get
    End Property
    Public ReadOnly Property CO_REC_SHOW_PRINT_DLG() As String
        Get
            Return GetValue("CO_REC_SHOW_PRINT_DLG")
        End Get
    End Property
    Public ReadOnly Property TR_GRP_SHOW_PRINT_DLG() As String
        Get
            Return GetValue("TR_GRP_SHOW_PRINT_DLG")
        End Get
    End Property
    Public ReadOnly Property TR_SET_SBILL_VH_AS_SCHALN() As String
        Get
            Return GetValue("TR_SET_SBILL_VH_AS_SCHALN")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_SHOW_PURC_GAMT_LST() As String
        Get
            Return GetValue("CO_SALE_SHOW_PURC_GAMT_LST")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_PBILL_LST_ITEM_SRCH() As String
        Get
            Return GetValue("CO_SALE_PBILL_LST_ITEM_SRCH")
        End Get
    End Property
    Public ReadOnly Property CO_PUR_ASK_BILL_CLEAR() As String
        Get
            Return GetValue("CO_PUR_ASK_BILL_CLEAR")
        End Get
    End Property
    Public ReadOnly Property CO_SHWALL_GRPCO_BILLS() As String
        Get
            Return GetValue("CO_SHWALL_GRPCO_BILLS")
        End Get
    End Property
    Public ReadOnly Property CO_ITEM_RATE_LEVEL() As String
        Get
            Return GetValue("CO_ITEM_RATE_LEVEL")
        End Get
    End Property

    ''' <summary>
    ''' The only Boolean property. It comes from the messaging table rather than sasopt, is not
    ''' filtered by year, and gives False on error instead of "".
    ''' </summary>
    Public ReadOnly Property EMAIL_BILL_ENABLED() As Boolean
        Get
            Return EnableEmailBill()
        End Get
    End Property

    Public ReadOnly Property CO_LDGR_PUR_1ST() As String
        Get
            Return GetValue("CO_LDGR_PUR_1ST")
        End Get
    End Property
    Public ReadOnly Property CO_ENBL_REMINDER() As String
        Get
            Return GetValue("CO_ENBL_REMINDER")
        End Get
    End Property
    Public ReadOnly Property CO_CODE_MRG_SLE_CHAN() As String
        Get
            Return GetValue("CO_CODE_MRG_SLE_CHAN")
        End Get
    End Property
    Public ReadOnly Property CO_ITM_MST_VAT_CHECK() As String
        Get
            Return GetValue("CO_ITM_MST_VAT_CHECK")
        End Get
    End Property
    Public ReadOnly Property CO_ENBL_VAT() As String
        Get
            Return GetValue("CO_ENBL_VAT")
        End Get
    End Property
    Public ReadOnly Property TR_MIN_MNU_AC_EDIT() As String
        Get
            Return GetValue("TR_MIN_MNU_AC_EDIT")
        End Get
    End Property
    Public ReadOnly Property TR_MIN_DEF_AL_DESC() As String
        Get
            Return GetValue("TR_MIN_DEF_AL_DESC")
        End Get
    End Property
    Public ReadOnly Property CO_ENBL_EXCNG_DLG() As String
        Get
            Return GetValue("CO_ENBL_EXCNG_DLG")
        End Get
    End Property
    ''' <summary>
    ''' If sasopt stores this as a number, the text is culture-formatted by CStr in GetValue, so
    ''' parse it with the current culture.
    ''' </summary>
    Public ReadOnly Property CO_EXCNG_RATE() As String
        Get
            Return GetValue("CO_EXCNG_RATE")
        End Get
    End Property
    Public ReadOnly Property CO_CURRENCY_DEALING() As String
        Get
            Return GetValue("CO_CURRENCY_DEALING")
        End Get
    End Property
    Public ReadOnly Property AG_SHOW_PURCH_VHR() As String
        Get
            Return GetValue("AG_SHOW_PURCH_VHR")
        End Get
    End Property
    Public ReadOnly Property CO_LDGR_COM_OPE_MERGE() As String
        Get
            Return GetValue("CO_LDGR_COM_OPE_MERGE")
        End Get
    End Property
    Public ReadOnly Property AG_ITEMWISE_PURCH() As String
        Get
            Return GetValue("AG_ITEMWISE_PURCH")
        End Get
    End Property
    Public ReadOnly Property CO_INT_ON_CHLNDT() As String
        Get
            Return GetValue("CO_INT_ON_CHLNDT")
        End Get
    End Property
    Public ReadOnly Property CO_PRNT_WINPRINT() As String
        Get
            Return GetValue("CO_PRNT_WINPRINT")
        End Get
    End Property
    Public ReadOnly Property CO_PRNT_SHW_CO_LOGO() As String
        Get
            Return GetValue("CO_PRNT_SHW_CO_LOGO")
        End Get
    End Property
    Public ReadOnly Property CO_PRNT_SHW_SIGN_IMG() As String
        Get
            Return GetValue("CO_PRNT_SHW_SIGN_IMG")
        End Get
    End Property
    Public ReadOnly Property CO_PRNT_SHW_BAR_COD() As String
        Get
            Return GetValue("CO_PRNT_SHW_BAR_COD")
        End Get
    End Property
    Public ReadOnly Property CO_PRNT_BNKLSIP_PG_SIZE() As String
        Get
            Return GetValue("CO_PRNT_BNKLSIP_PG_SIZE")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_DHARA_DAYS() As String
        Get
            Return GetValue("CO_SALE_DHARA_DAYS")
        End Get
    End Property
    Public ReadOnly Property CO_CHQ_PNT_MODE() As String
        Get
            Return GetValue("CO_CHQ_PNT_MODE")
        End Get
    End Property
    Public ReadOnly Property TR_MIN_PRN_MODE() As String
        Get
            Return GetValue("TR_MIN_PRN_MODE")
        End Get
    End Property
    Public ReadOnly Property TR_MOUT_PRN_MODE() As String
        Get
            Return GetValue("TR_MOUT_PRN_MODE")
        End Get
    End Property
    Public ReadOnly Property CO_SCHLAN_PRN_MODE() As String
        Get
            Return GetValue("CO_SCHLAN_PRN_MODE")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_PRNT_MODE() As String
        Get
            Return GetValue("CO_SALE_PRNT_MODE")
        End Get
    End Property
    Public ReadOnly Property CO_PAY_COWISE_CHQ() As String
        Get
            Return GetValue("CO_PAY_COWISE_CHQ")
        End Get
    End Property
    Public ReadOnly Property CO_SET_SUM_SLECHLN() As String
        Get
            Return GetValue("CO_SET_SUM_SLECHLN")
        End Get
    End Property
    Public ReadOnly Property CO_PAY_RG_LIST() As String
        Get
            Return GetValue("CO_PAY_RG_LIST")
        End Get
    End Property
    Public ReadOnly Property TR_JOB_PRINT_MODE() As String
        Get
            Return GetValue("TR_JOB_PRINT_MODE")
        End Get
    End Property
    Public ReadOnly Property RT_BARCD_NOS() As String
        Get
            Return GetValue("RT_BARCD_NOS")
        End Get
    End Property
    Public ReadOnly Property RT_DEF_SALE_PARTY() As String
        Get
            Return GetValue("RT_DEF_SALE_PARTY")
        End Get
    End Property
    Public ReadOnly Property RT_NO_ITEMS_SALES() As String
        Get
            Return GetValue("RT_NO_ITEMS_SALES")
        End Get
    End Property
    Public ReadOnly Property RT_STATIC_AL_1() As String
        Get
            Return GetValue("RT_STATIC_AL_1")
        End Get
    End Property
    Public ReadOnly Property RT_STATIC_AL_2() As String
        Get
            Return GetValue("RT_STATIC_AL_2")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_ENBL_CATLOG() As String
        Get
            Return GetValue("CO_SALE_ENBL_CATLOG")
        End Get
    End Property
    Public ReadOnly Property CO_PAY_VH_CL_DT_SME() As String
        Get
            Return GetValue("CO_PAY_VH_CL_DT_SME")
        End Get
    End Property

    Public ReadOnly Property CO_ALIAS_ON_SCHALN() As String
        Get
            Return GetValue("CO_ALIAS_ON_SCHALN")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_ENBL_EXCNG_DLG() As String
        Get
            Return GetValue("CO_SALE_ENBL_EXCNG_DLG")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_EXCNG_RATE() As String
        Get
            Return GetValue("CO_SALE_EXCNG_RATE")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_CURRENCY_DEALING() As String
        Get
            Return GetValue("CO_SALE_CURRENCY_DEALING")
        End Get
    End Property

    Public ReadOnly Property CO_SALE_ENBL_FOLD() As String
        Get
            Return GetValue("CO_SALE_ENBL_FOLD")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_ENBL_SLABS() As String
        Get
            Return GetValue("CO_SALE_ENBL_SLABS")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_RATE_FRM_MST() As String
        Get
            Return GetValue("CO_SALE_RATE_FRM_MST")
        End Get
    End Property

    Public ReadOnly Property CO_ITMGRP_LISTER() As String
        Get
            Return GetValue("CO_ITMGRP_LISTER")
        End Get
    End Property
    Public ReadOnly Property CO_PAY_PRE_ADJ() As String
        Get
            Return GetValue("CO_PAY_PRE_ADJ")
        End Get
    End Property
    Public ReadOnly Property CO_REC_PRE_ADJ() As String
        Get
            Return GetValue("CO_REC_PRE_ADJ")
        End Get
    End Property
    Public ReadOnly Property CO_SORDER_CAT() As String
        Get
            Return GetValue("CO_SORDER_CAT")
        End Get
    End Property
    Public ReadOnly Property CO_SHOW_PRINT_DLG() As String
        Get
            Return GetValue("CO_SHOW_PRINT_DLG")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_CHK_DESGIN_MST() As String
        Get
            Return GetValue("CO_SALE_CHK_DESGIN_MST")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_SELCHALNALITMS() As String
        Get
            Return GetValue("CO_SALE_SELCHALNALITMS")
        End Get
    End Property
    Public ReadOnly Property CO_PAY_SHOW_HINW_BIL() As String
        Get
            Return GetValue("CO_PAY_SHOW_HINW_BIL")
        End Get
    End Property
    Public ReadOnly Property CO_SMS_INC_BROKER() As String
        Get
            Return GetValue("CO_SMS_INC_BROKER")
        End Get
    End Property
    Public ReadOnly Property CO_INVN_STRICT() As String
        Get
            Return GetValue("CO_INVN_STRICT")
        End Get
    End Property
    Public ReadOnly Property RT_SMS_SALES() As String
        Get
            Return GetValue("RT_SMS_SALES")
        End Get
    End Property
    ''' <summary>
    ''' Returned as text; "" stands for a NULL value, a missing row and a failed query alike, so
    ''' callers need their own fallback before converting.
    ''' </summary>
    Public ReadOnly Property CO_SCHALN_BLK_DAYS() As String
        Get
            Return GetValue("CO_SCHALN_BLK_DAYS")
        End Get
    End Property
    Public ReadOnly Property CO_SBILL_BLK_DAYS() As String
        Get
            Return GetValue("CO_SBILL_BLK_DAYS")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_EXTRA_AL() As String
        Get
            Return GetValue("CO_SALE_EXTRA_AL")
        End Get
    End Property
    Public ReadOnly Property TR_MOUT_STRICT_PVHNO() As String
        Get
            Return GetValue("TR_MOUT_STRICT_PVHNO")
        End Get
    End Property
    Public ReadOnly Property CO_PUR_PRN_VH() As String
        Get
            Return GetValue("CO_PUR_PRN_VH")
        End Get
    End Property
    Public ReadOnly Property CO_LBLS_PER_ROW() As String
        Get
            Return GetValue("CO_LBLS_PER_ROW")
        End Get
    End Property
    Public ReadOnly Property TR_MIN_SHRTG_CALC() As String
        Get
            Return GetValue("TR_MIN_SHRTG_CALC")
        End Get
    End Property
    Public ReadOnly Property TR_HINW_CHALN_TO_BIL() As String
        Get
            Return GetValue("TR_HINW_CHALN_TO_BIL")
        End Get
    End Property
    Public ReadOnly Property RT_SPRNT_COPY() As String
        Get
            Return GetValue("RT_SPRNT_COPY")
        End Get
    End Property
    Public ReadOnly Property RT_CR_CRD_BANKID() As String
        Get
            Return GetValue("RT_CR_CRD_BANKID")
        End Get
    End Property
    Public ReadOnly Property CO_VALIDTE_QCD() As String
        Get
            Return GetValue("CO_VALIDTE_QCD")
        End Get
    End Property
    Public ReadOnly Property CO_PUR_UPD_SRATE() As String
        Get
            Return GetValue("CO_PUR_UPD_SRATE")
        End Get
    End Property
    Public ReadOnly Property CO_ITM_TXT_CHANGE() As String
        Get
            Return GetValue("CO_ITM_TXT_CHANGE")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_SHOW_EX_ADD() As String
        Get
            Return GetValue("CO_SALE_SHOW_EX_ADD")
        End Get
    End Property
    Public ReadOnly Property CO_SCHLN_DEL_FORCE() As String
        Get
            Return GetValue("CO_SCHLN_DEL_FORCE")
        End Get
    End Property
    Public ReadOnly Property CO_GST_AMT_EDIT() As String
        Get
            Return GetValue("CO_GST_AMT_EDIT")
        End Get
    End Property
    Public ReadOnly Property CO_SUBITEM_SHW() As String
        Get
            Return GetValue("CO_SUBITEM_SHW")
        End Get
    End Property
    Public ReadOnly Property CO_REC_VH_CL_DT_SME() As String
        Get
            Return GetValue("CO_REC_VH_CL_DT_SME")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_BLK_NO_REF() As String
        Get
            Return GetValue("CO_SALE_BLK_NO_REF")
        End Get
    End Property
    Public ReadOnly Property CO_AUTO_ADDLESS() As String
        Get
            Return GetValue("CO_AUTO_ADDLESS")
        End Get
    End Property
    Public ReadOnly Property CO_REF_VH_SEL_PARTY() As String
        Get
            Return GetValue("CO_REF_VH_SEL_PARTY")
        End Get
    End Property
    Public ReadOnly Property CO_REC_POST_VHDT() As String
        Get
            Return GetValue("CO_REC_POST_VHDT")
        End Get
    End Property
    Public ReadOnly Property CO_ADD_NW_ITM_SALECH_ENT() As String
        Get
            Return GetValue("CO_ADD_NW_ITM_SALECH_ENT")
        End Get
    End Property
    Public ReadOnly Property CO_BARCD_ON_BUNDLE() As String
        Get
            Return GetValue("CO_BARCD_ON_BUNDLE")
        End Get
    End Property
    Public ReadOnly Property CO_RELSE_EINV_LOCK() As String
        Get
            Return GetValue("CO_RELSE_EINV_LOCK")
        End Get
    End Property

    Public ReadOnly Property CO_SALE_TRANSP_FRM_MSTR() As String
        Get
            Return GetValue("CO_SALE_TRANSP_FRM_MSTR")
        End Get
    End Property
    Public ReadOnly Property TR_HIND_BLOK_DT() As String
        Get
            Return GetValue("TR_HIND_BLOK_DT")
        End Get
    End Property
    Public ReadOnly Property CO_SALE_AFTR_UPD_NEW_BIL() As String
        Get
            ' Like every getter above, this runs a new query on each access, so callers that check
            ' it repeatedly should keep the result in a local variable.
            Return GetValue("CO_SALE_AFTR_UPD_NEW_BIL")
        End Get
    End Property
End Class

Public Class PersistentClasses1
    Inherits XPObject

    ''' <summary>
    ''' Without a session argument, XPO attaches the object to its default session.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Binds the object to the given session, which then loads, tracks and saves it.
    ''' </summary>
    Public Sub New(ByVal session As Session)
        MyBase.New(session)
    End Sub


    ''' <summary>
    ''' XPO calls this only when a new object is created, not when an existing one is loaded, so
    ''' field defaults belong here after the base call.
    ''' </summary>
    Public Overrides Sub AfterConstruction()
        MyBase.AfterConstruction()
    End Sub

End Class
