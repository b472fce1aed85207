' Read-only lookups for menu points, their entry-pad templates (inputdesign_master rows with
' inputdesign_child columns) and MySQL column schema. Most methods take an optional connection.
' When one is given it is used and left open for the caller; otherwise a connection is built from
' dbConnBuildr.ConnectionString, opened and disposed inside the method. On any exception the
' message goes to Me.Exceptions with a method label, and the empty or default result built so far
' is returned instead of a throw. GetSchemaInfo builds on the three-argument GetSchema, and
' GetColComboList relies on QuoteIdentifier for table and field names.
Imports System.Text
Imports System.Data.Common
Imports System.Windows.Forms
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient

Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Disable Warning IDE0044 ' Add readonly modifier
#Enable Warning IDE0044 ' Add readonly modifier

    ''' <summary>
    ''' Returns one menu point by id, with its linked accounts, template pad name and stock type
    ''' resolved through left joins. Because the joins are outer joins, the menumaster row comes
    ''' back even when the account, template or stock type is missing. An unknown id gives a DataSet
    ''' with one empty table.
    ''' </summary>
    Public Function GetMenuPointData(ByVal MenuPointTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsMenuPointData As New DataSet
        ' The account columns are shown as "name [code]". For example, acname Sales with accode
        ' S01 becomes "Sales [S01]". MySQL concat returns NULL if either part is NULL, so an
        ' unlinked account yields NULL here. stktypes falls back to the text 'none' when no
        ' stktype row matches.
        Dim sqlstring As String = "select concat(menuac.acname, ' [', menuac.accode,']') as conac,concat(refac.acname, ' [', refac.accode,']') as refac, menumaster.actrnasid as conacid," &
        "menumaster.ref_account as refacid,menumaster.trnasid,menumaster.menudesc, menumaster.menutype,menumaster.companyid,menumaster.showasmenu," &
        "menumaster.templateid,menumaster.menu_for, menumaster.tultip,menumaster.taka_wise,menumaster.parantmenu,menumaster.trans_type,menumaster.out_after_purch," &
        " menumaster.shortentry,menumaster.mtype,menumaster.designwise,ifnull(stktype.stktypes,'none') as stktypes,inputdesign_master.padname,menumaster.ewaygen,menumaster.sw_gstr1,menumaster.catlgorder,menumaster.chkacp " &
        "from menumaster left outer join accountmaster menuac on (menumaster.actrnasid = menuac.trnasid) " &
        "left outer join accountmaster refac on (menumaster.ref_account = refac.trnasid) " &
        "left outer join `inputdesign_master` on (menumaster.templateid = `inputdesign_master`.trnasid) " &
        "left outer join `stktype` on (menumaster.stktypes = `stktype`.trnasid) where(menumaster.trnasid = " & MenuPointTransID & ");"
        Try
            ' A caller-supplied connection must already be usable. Fill opens and closes a closed
            ' connection by itself, so the caller's connection state is preserved.
            If Not IsNothing(mysqlConn) Then
                Using adp As New MySqlDataAdapter(sqlstring, mysqlConn)
                    adp.Fill(dsMenuPointData)
                End Using
            Else
                ' The Using blocks dispose the private connection even when Fill throws, before
                ' the Catch runs.
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using adp As New MySqlDataAdapter(sqlstring, newConn)
                        adp.Fill(dsMenuPointData)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The error is reported rather than rethrown. Callers therefore get a DataSet that may
            ' hold no rows or no table at all and must check before indexing.
            Me.Exceptions(ex.Message, "GetMenuPointData")
        Finally

        End Try

        Return dsMenuPointData
    End Function

    ''' <summary>
    ''' Reads MenuType for a menumaster row by its TrnasID. It returns 0 when the row is missing,
    ''' the value is NULL or the query fails, so 0 cannot be told apart from a failed lookup.
    ''' </summary>
    Public Function GetMenuType(ByVal MenuPointTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As Integer
        Dim mnyType As Integer = 0

        ' The reader is declared outside the Using blocks so that the Finally can close it on
        ' every path.
        Dim dbReader As MySqlDataReader = Nothing
        Dim SqlString As String = "SELECT MenuType FROM menumaster WHERE TrnasID=" & MenuPointTransID & ";"
        Try
            If Not IsNothing(mysqlConn) Then
                Using MySqlCmd As New MySqlCommand(SqlString, mysqlConn)
                    dbReader = MySqlCmd.ExecuteReader
                    If dbReader.HasRows Then
                        ' If several rows matched, each later non-null value overwrites the
                        ' earlier one, so the last row read wins.
                        While dbReader.Read
                            If Not dbReader.IsDBNull(0) Then mnyType = dbReader("MenuType")
                        End While
                    End If
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using MySqlCmd As New MySqlCommand(SqlString, newConn)
                        dbReader = MySqlCmd.ExecuteReader
                        If dbReader.HasRows Then
                            While dbReader.Read
                                If Not dbReader.IsDBNull(0) Then mnyType = dbReader("MenuType")
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetMenuType")
        Finally
            ' The reader is closed explicitly because it is not in a Using. On a borrowed
            ' connection an open MySqlDataReader would block any further command the caller runs
            ' on that connection.
            If Not IsNothing(dbReader) Then dbReader.Close()
        End Try

        Return mnyType
    End Function

    ''' <summary>
    ''' Same lookup as GetMenuType, but it finds the menu by its linked account (AcTrnasID) and
    ''' always uses a private connection. When an account is linked to several menus, the MenuType
    ''' of the last row read is returned; when none is linked, it returns 0.
    ''' </summary>
    Public Function GetMenuTypeOfAnAccount(ByVal mAccountID As Integer) As Integer
        Dim mnyType As Integer = 0
        Dim dbReader As MySqlDataReader = Nothing

        Dim SqlString As String = "SELECT MenuType FROM menumaster WHERE AcTrnasID=" & mAccountID & ";"
        Try
            Using MySqlConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                MySqlConn.Open()
                Using MySqlCmd As New MySqlCommand(SqlString, MySqlConn)
                    dbReader = MySqlCmd.ExecuteReader
                    If dbReader.HasRows Then
                        While dbReader.Read
                            If Not dbReader.IsDBNull(0) Then mnyType = dbReader("MenuType")
                        End While
                    End If
                End Using
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetMenuTypeOfAnAccount")
        Finally
            If Not IsNothing(dbReader) Then dbReader.Close()
        End Try

        Return mnyType
    End Function

    ''' <summary>
    ''' Looks for another voucher of the same menu type and company that already uses this cheque
    ''' number, with BillID fixed at -20. The current VoucherNo is excluded, so re-saving the same
    ''' voucher does not report itself.
    ''' </summary>
    Public Function SearchDuplicateCheque(ByVal ChequeNo As String, ByVal VoucherNo As Integer, ByVal MenuType As Integer, ByVal CompanyID As Integer) As String
        Dim strValue As String = ""
        Dim dbReader As MySqlDataReader = Nothing

        ' ChequeNo is passed as a parameter because it is free text. The other values are integers
        ' and are concatenated into the SQL.
        Dim SqlString As String = "SELECT garretra.ChequeNo,accountmaster.AcName,garretra.MenuType,garretra.VoucherNo FROM garretra INNER JOIN accountmaster ON (garretra.AcTrnasID = accountmaster.TrnasID) WHERE garretra.ChequeNo = @ChequeNo AND garretra.VoucherNo <> " & VoucherNo &
        " AND garretra.MenuType =" & MenuType & " AND garretra.BillID = -20 AND GARRETRA.CompanyID = " & CompanyID & ";"
        Try
            Using MySqlConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                MySqlConn.Open()
                Using MySqlCmd As New MySqlCommand(SqlString, MySqlConn)
                    MySqlCmd.Parameters.AddWithValue("@ChequeNo", ChequeNo)
                    dbReader = MySqlCmd.ExecuteReader
                    If dbReader.HasRows Then
                        ' Only the last matching row survives, because strValue is reassigned
                        ' rather than appended for each row. The result has the form
                        ' "ChequeNo;AcName;MenuType;VoucherNo", for example "CH12;Some
                        ' Account;5;17". An empty string means no duplicate was found or the query
                        ' failed.
                        While dbReader.Read
                            If Not dbReader.IsDBNull(0) Then
                                strValue = dbReader.GetString("ChequeNo") & ";"
                                strValue &= dbReader.GetString("AcName") & ";"
                                strValue &= dbReader.GetString("MenuType") & ";"
                                strValue &= dbReader.GetString("VoucherNo")
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "SearchDuplicateCheque")
        Finally
            If Not IsNothing(dbReader) Then dbReader.Close()
        End Try

        Return strValue
    End Function

    ''' <summary>
    ''' Loads one inputdesign_master row (all columns) plus the text of its nature code, taken from
    ''' the conature table in the defaultsas database. That database name is prefixed with
    ''' GetDBPrefix, so a prefix "p_" would address p_defaultsas.conature. The left join keeps the
    ''' template row when no nature matches, with nature as NULL.
    ''' </summary>
    Public Function GetEPTMasterEntries(ByVal EPTTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim dtEPTMaster As New DataTable
        Dim dfcom As String = GetDBPrefix
        Dim sqlstring As String = "SELECT inputdesign_master.*," & dfcom & "defaultsas.conature.nature as nature FROM inputdesign_master LEFT OUTER JOIN " & dfcom & "defaultsas.conature ON (inputdesign_master.naturecode =" & dfcom & "defaultsas.conature.TrnasID) WHERE(inputdesign_master.TrnasID =" & EPTTransID & ");"
        Try
            If Not IsNothing(mysqlConn) Then
                Using adp As New MySqlDataAdapter(sqlstring, mysqlConn)
                    adp.Fill(dtEPTMaster)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using adp As New MySqlDataAdapter(sqlstring, newConn)
                        adp.Fill(dtEPTMaster)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetEPTMasterEntries")
        Finally

        End Try

        Return dtEPTMaster
    End Function

    ''' <summary>
    ''' Returns every menumaster row of one menu type, widened with its template's columns and
    ''' account display names. It needs a caller connection and has no fallback. When menumaster and
    ''' inputdesign_master share a column name, such as trnasid, the DataTable renames the
    ''' duplicate. ept_id is therefore selected explicitly so the template id stays reachable under
    ''' a known name.
    ''' </summary>
    Public Function GetMenuWithEPT(ByVal pmnuType As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        Dim dtMenu As New DataTable
        ' trim(ifnull(...,space(1))) turns a missing account into an empty string rather than
        ' NULL. For example, no ref_account gives refacname "" while a linked one gives "Name
        ' [Code]".
        Dim sqlstring As String = "select menumaster.*,inputdesign_master.*,inputdesign_master.trnasid as ept_id, trim(ifnull(concat(menuac.acname,' [',menuac.accode,']'),space(1))) as menuacname,trim(ifnull(concat(refac.acname,' [',refac.accode,']'),space(1))) as refacname " &
        "from menumaster left join inputdesign_master on (menumaster.templateid = inputdesign_master.trnasid) " &
        "left join accountmaster menuac on (menumaster.actrnasid = menuac.trnasid) " &
        "left join accountmaster refac on (menumaster.ref_account = refac.trnasid) " &
        "where(menumaster.menutype =" & pmnuType & ");"
        Try
            Using adp As New MySqlDataAdapter(sqlstring, mysqlConn)
                adp.Fill(dtMenu)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetMenuWithEPT")
        End Try

        Return dtMenu

    End Function

    ''' <summary>
    ''' Lists menu points for a picker, sorted by description. menuTypeCondition is inserted
    ''' verbatim after "MenuType=", so it must be text MySQL accepts there. For example, "3"
    ''' produces MenuType=3.
    ''' </summary>
    Public Function GetMenuPointItems(ByVal menuTypeCondition As String) As DataSet
        Dim dsmenu As New DataSet
        Dim SqlString As String = "SELECT menumaster.TrnasID,menumaster.MenuDesc,menumaster.MenuType,ParantMenu FROM menumaster WHERE (menumaster.MenuType=" & menuTypeCondition & " ) ORDER BY menumaster.MenuDesc;"
        Try
            Using MySqlConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                MySqlConn.Open()
                Using adp As New MySqlDataAdapter(SqlString, MySqlConn)
                    adp.Fill(dsmenu)
                End Using
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetMenuPointItems")
        Finally

        End Try

        Return dsmenu
    End Function
    ''' <summary>
    ''' Returns the column layout of every pad defined for a menu type and company: pad name,
    ''' caption, widths, sum flag, bound field, formula and order. The sort is only by ColOrder, so
    ''' if several pads match, their columns are interleaved by order and PadName must be used to
    ''' separate them.
    ''' </summary>
    Public Function GetInputPads(ByVal mnyType As Integer, ByVal CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim mDs As New DataSet
        Dim sqlstring As String = "SELECT inputdesign_master.PadName,inputdesign_child.ColText, inputdesign_child.ColWidth_800, inputdesign_child.ColWidth_Other, inputdesign_child.ShowSum, " &
            "inputdesign_child.ColDBField, inputdesign_child.ColFormula, inputdesign_child.ColOrder FROM inputdesign_master INNER JOIN inputdesign_child ON " &
            "(inputdesign_master.TrnasID = inputdesign_child.MasterTransID) WHERE (inputdesign_master.MenuType = " & mnyType & ") And (inputdesign_master.CompanyID = " & CompanyID & ") ORDER BY " &
            "inputdesign_child.ColOrder;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using adp As New MySqlDataAdapter(sqlstring, mysqlConn)
                    adp.Fill(mDs)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using adp As New MySqlDataAdapter(sqlstring, newConn)
                        adp.Fill(mDs)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetInputPads")
        Finally

        End Try

        Return mDs
    End Function

    ''' <summary>
    ''' Returns all inputdesign_child columns of one template in display order (ColOrder). It
    ''' returns an empty table if the template has no columns.
    ''' </summary>
    Public Function GetEPTemplateData(ByVal MasterTemplateID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim mDs As New DataSet
        Dim sqlstring As String = "SELECT * FROM inputdesign_child WHERE inputdesign_child.MasterTransID =" & MasterTemplateID & " ORDER BY inputdesign_child.ColOrder;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using adp As New MySqlDataAdapter(sqlstring, mysqlConn)
                    adp.Fill(mDs)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using adp As New MySqlDataAdapter(sqlstring, newConn)
                        adp.Fill(mDs)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetEPTemplateData")
        Finally

        End Try

        Return mDs
    End Function


    ''' <summary>
    ''' Returns id and name pairs of the templates for one menu type and company, sorted by name,
    ''' for binding to a list.
    ''' </summary>
    Public Function GetEPTNames(ByVal mnyType As Integer, ByVal CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsEPTNames As New DataSet
        Dim sqlstring As String = "SELECT TrnasID, PadName FROM inputdesign_master WHERE MenuType = " & mnyType & " And CompanyID = " & CompanyID & " ORDER BY inputdesign_master.PadName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using adp As New MySqlDataAdapter(sqlstring, mysqlConn)
                    adp.Fill(dsEPTNames)
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using adp As New MySqlDataAdapter(sqlstring, newConn)
                        adp.Fill(dsEPTNames)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetEPTNames Construction 1")
        End Try

        Return dsEPTNames
    End Function


    ''' <summary>
    ''' Lists every template id and name, with no menu type or company filter, sorted by name. It
    ''' requires an open or openable caller connection.
    ''' </summary>
    Public Function GetEntryPadTemplates(ByVal mysqlConn As MySqlConnection) As DataTable
        Dim dtTemplates As New DataTable
        Dim sqlstring As String = "select trnasid, padname from inputdesign_master order by padname;"
        Try
            Using adp As New MySqlDataAdapter(sqlstring, mysqlConn)
                adp.Fill(dtTemplates)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetEntryPadTemplates Construction 2")
        End Try

        Return dtTemplates
    End Function


    ''' <summary>
    ''' Resolves a template id to its PadName, returning an empty string when the id is unknown, the
    ''' name is NULL or the query fails. The closing logic matches GetMenuType: the reader is closed
    ''' in the Finally so a borrowed connection stays usable.
    ''' </summary>
    Public Function GetEPTName(ByVal EPTID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As String
        Dim EPTName As String = ""
        Dim DbReader As MySqlDataReader = Nothing
        Dim SqlString As String = "select padname from inputdesign_master where trnasid=" & EPTID & ";"
        Try
            If Not IsNothing(mysqlConn) Then
                Using MySqlCmd As New MySqlCommand(SqlString, mysqlConn)
                    DbReader = MySqlCmd.ExecuteReader
                    If DbReader.HasRows Then
                        While DbReader.Read
                            If Not DbReader.IsDBNull(0) Then EPTName = DbReader("PadName")
                        End While
                    End If
                End Using
            Else
                Using newConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    newConn.Open()
                    Using MySqlCmd As New MySqlCommand(SqlString, newConn)
                        DbReader = MySqlCmd.ExecuteReader
                        If DbReader.HasRows Then
                            While DbReader.Read
                                If Not DbReader.IsDBNull(0) Then EPTName = DbReader("PadName")
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetEPTName")
        Finally
            If Not IsNothing(DbReader) Then DbReader.Close()
        End Try

        Return EPTName
    End Function

    ''' <summary>
    ''' The reverse of GetEPTName: finds a template id by exact pad name, passed as a parameter. If
    ''' names repeat, the first row returned is used; if none match, it returns 0.
    ''' </summary>
    Public Function GetEPTID(ByVal eptname As String, ByVal mysqlconn As MySqlConnection) As Integer
        Dim EPTID As Integer = 0
        Dim dt As New DataTable
        Dim sqlstring As String = "select trnasid from inputdesign_master where padname=@padname;"
        Try
            Using adp As New MySqlDataAdapter(sqlstring, mysqlconn)
                adp.SelectCommand.Parameters.AddWithValue("@padname", eptname)
                adp.Fill(dt)
            End Using
            ' The id is copied into an Integer before the Finally disposes dt, so disposing the
            ' table does not affect the result.
            If dt.Rows.Count > 0 Then
                EPTID = dt.Rows(0).Item("trnasid")
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetEPTID")
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try

        Return EPTID
    End Function


    ''' <summary>
    ''' Returns the distinct values of one field in a table for a menu type, sorted, for use as a
    ''' combo box list. Table and field names cannot be SQL parameters, so both pass through
    ''' QuoteIdentifier. The table must have a MENU_TYPE column.
    ''' </summary>
    Public Function GetColComboList(ByVal pTableName As String,
                                    ByVal pFieldName As String,
                                    ByVal mysqlconn As MySqlConnection,
                                    ByVal pmnutype As Integer) As DataTable
        Dim dtColCombo As New DataTable
        Dim strQuery As String = ""
        Dim acid As Integer = 0

        If acid > 0 Then
            strQuery = "SELECT DISTINCT " & QuoteIdentifier(pFieldName) & " FROM " & QuoteIdentifier(pTableName) & " INNER JOIN accountmaster "
            strQuery &= "ON (billmaster.TrnasID=" & QuoteIdentifier(pTableName) & ".BILLTRANSID) WHERE (MENU_TYPE=" & pmnutype & ") AND (billmaster.AcTrnasID=" & acid & ") ORDER BY " & QuoteIdentifier(pFieldName) & ";"
        Else
            ' For example, pTableName "billchild" and pFieldName "size" with pmnutype 4 give
            ' SELECT DISTINCT `size` FROM `billchild` WHERE MENU_TYPE=4 ORDER BY `size`;
            strQuery = "SELECT DISTINCT " & QuoteIdentifier(pFieldName) & " FROM " & QuoteIdentifier(pTableName) & " WHERE MENU_TYPE=" & pmnutype & " ORDER BY " & QuoteIdentifier(pFieldName) & ";"
        End If

        Try
            ' The WinForms wait cursor is shown for the query. The Finally resets it to the
            ' default even when the query fails.
            Cursor.Current = Cursors.WaitCursor
            Using adp As New MySqlDataAdapter(strQuery, mysqlconn)
                adp.Fill(dtColCombo)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetColComboList")
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return dtColCombo
    End Function

    ''' <summary>
    ''' Wraps each dot-separated part of a name in backticks, trimming spaces and any existing outer
    ''' backticks and doubling inner ones. For example, " db.`tab` " becomes `db`.`tab`, and tab`x
    ''' becomes `tab``x`. A name with no dot gives a single quoted part.
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        Dim parts() As String = name.Split("."c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = "`" & parts(i).Trim().Trim("`"c).Replace("`", "``") & "`"
        Next
        Return String.Join(".", parts)
    End Function

    ''' <summary>
    ''' Lists every column of a table in a given schema from information_schema.columns, with its
    ''' name, type, comment, default and full column_type. Table and schema are parameters. The
    ''' pattern '%' matches any non-null column name, so no column is dropped.
    ''' </summary>
    Public Function GetSchema(ByVal TableName As String, ByVal DataBaseName As String, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsSchema As New DataSet
        Dim strQuery As String = ""
        Try

            strQuery = "select column_name as colname, data_type as datatype, column_comment as fielddesc, column_default as coldefault,column_type as col_type " &
                        "from information_schema.columns where " &
                        "table_name =@TableName and table_schema = @DataBaseName and column_name like '%';"

            If Not IsNothing(mysqlConn) Then
                Using adp As New MySqlDataAdapter(strQuery, mysqlConn)
                    adp.SelectCommand.Parameters.AddWithValue("@TableName", TableName)
                    adp.SelectCommand.Parameters.AddWithValue("@DataBaseName", DataBaseName)
                    adp.Fill(dsSchema)
                End Using
            Else
                Using mysqlconn2 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlconn2.Open()
                    Using adp As New MySqlDataAdapter(strQuery, mysqlconn2)
                        adp.SelectCommand.Parameters.AddWithValue("@TableName", TableName)
                        adp.SelectCommand.Parameters.AddWithValue("@DataBaseName", DataBaseName)
                        adp.Fill(dsSchema)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetSchemaInfo :  Construction 1")
        Finally

        End Try

        Return dsSchema
    End Function

    ''' <summary>
    ''' Finds one column of a table in the connected database and returns "name;data_type;comment".
    ''' If nothing matches or an error occurs, it returns the preset " ; ; ", which still splits
    ''' into three parts. The comparison trims and uppercases both sides, so "Amount " matches
    ''' "AMOUNT".
    ''' </summary>
    Public Function GetSchemaInfo(ByVal TableName As String, ByVal ColumnName As String, ByVal mysqlconn As MySqlConnection) As String
        Dim schemaInfo As String = " ; ; "
        Dim dsSchema As New DataSet
        Dim dtSchema As New DataTable
        Dim dtRow As DataRow

        Try
            ' With three arguments this calls the overload that takes an optional connection. If
            ' mysqlconn is Nothing, that overload opens its own connection.
            dsSchema = GetSchema(TableName, Me.GetConnectedDatabaseName, mysqlconn)
            dtSchema = dsSchema.Tables(0)

            For Each dtRow In dtSchema.Rows
                If dtRow("ColName").ToString.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                    ' The reader's column names are lowercase aliases (colname, datatype,
                    ' fielddesc). DataRow lookup by name falls back to a case-insensitive match,
                    ' so ColName, DataType and FieldDesc still resolve.
                    schemaInfo = dtRow("ColName") & ";" & dtRow("DataType") & ";" & dtRow("FieldDesc")
                    Exit For
                End If
            Next
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetSchemaInfo :  Construction 2")
        Finally
            dsSchema.Dispose()
            dtSchema.Dispose()
            dtRow = Nothing
        End Try

        Return schemaInfo
    End Function

    ''' <summary>
    ''' Returns the base type of one column, using MySQL SHOW COLUMNS with a LIKE pattern. The table
    ''' name is backtick-quoted with inner backticks doubled.
    ''' </summary>
    Public Function GetColumnDatatype(ByVal pTableName As String, ByVal pColumnName As String, ByVal pCONN As MySqlConnection) As String

        Dim dataType As String = ""
        Dim strQuery As String = ""
        Dim dtSchema As New DataTable

        Try
            strQuery = "SHOW COLUMNS FROM `" & pTableName.Replace("`", "``") & "` LIKE @ColumnName;"
            Using adp As New MySqlDataAdapter(strQuery, pCONN)
                adp.SelectCommand.Parameters.AddWithValue("@ColumnName", pColumnName)
                adp.Fill(dtSchema)
            End Using

            For Each dtRow As DataRow In dtSchema.Rows
                ' Everything before the first "(" is kept. For example, "decimal(12,2)" gives
                ' "decimal" and "int" stays "int". If the pattern matched several columns, the
                ' last one wins; if none matched, the result is "".
                dataType = dtRow("type").ToString.Split("(")(0)
            Next
        Catch ex As Exception
            dataType = ""
            Me.Exceptions(ex.Message, "GetColumnDatatype")
        Finally
            dtSchema.Dispose()
        End Try

        Return dataType

    End Function


    ''' <summary>
    ''' Builds a one-row table describing a column, matched by LIKE within a table and schema. All
    ''' six fields have defaults, so an unmatched column yields "" values and colLength 0.
    ''' </summary>
    Public Function GetSchema(ByVal TableName As String, ByVal ColName As String, ByVal DataBaseName As String, ByVal mysqlConn As MySqlConnection) As DataTable
        'This Function returns schema of a specified column from Information schema table of MySql
        Dim dt As New DataTable
        Dim strQuery As String = ""
        Dim dtSource As New DataTable
        Dim drowData As DataRow = Nothing

        Try
            dt.Columns.Add("colName", GetType(String)).DefaultValue = ""
            dt.Columns.Add("colDataType", GetType(String)).DefaultValue = ""
            dt.Columns.Add("colComment", GetType(String)).DefaultValue = ""
            dt.Columns.Add("colDefault", GetType(String)).DefaultValue = ""
            dt.Columns.Add("colType", GetType(String)).DefaultValue = ""
            dt.Columns.Add("colLength", GetType(Integer)).DefaultValue = 0

            strQuery = "select * FROM information_schema.columns where table_name =@TableName and table_schema=@DataBaseName and column_name like @ColName;"

            Using adp As New MySqlDataAdapter(strQuery, mysqlConn)
                adp.SelectCommand.Parameters.AddWithValue("@TableName", TableName)
                adp.SelectCommand.Parameters.AddWithValue("@DataBaseName", DataBaseName)
                adp.SelectCommand.Parameters.AddWithValue("@ColName", ColName)
                adp.Fill(dtSource)
            End Using

            ' A single new row is reused across all source rows. When the LIKE pattern matches
            ' several columns, each overwrites the previous one, and only the last is kept.
            drowData = dt.NewRow
            For Each dtrow As DataRow In dtSource.Rows
                drowData("colName") = dtrow("column_name")
                drowData("colDataType") = dtrow("data_type")
                drowData("colComment") = dtrow("column_comment")
                drowData("colDefault") = dtrow("column_default")
                drowData("colType") = dtrow("column_type")
                Dim colTypeParts() As String = dtrow("column_type").ToString.Split("(")
                ' The length is read from column_type. "varchar(45)" splits into "varchar" and
                ' "45)", giving 45. "decimal(12,2)" gives "12,2" and Val stops at the comma,
                ' giving 12. A type with no parentheses, such as "date", gives 0.
                drowData("colLength") = If(colTypeParts.Length > 1, Val(colTypeParts(1).Replace(")", "")), 0)
            Next
            ' The row is added after the loop, so a successful call returns exactly one row even
            ' when no column matched. If an error occurs before this line, the table comes back
            ' empty.
            dt.Rows.Add(drowData)
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetSchema")
        Finally
            drowData = Nothing
            dtSource.Dispose()
        End Try

        Return dt
    End Function

End Class
