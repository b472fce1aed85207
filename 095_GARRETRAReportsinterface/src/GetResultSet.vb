''' <summary>
''' Runs MySQL stored procedures that build report tables, and keeps per-report column settings in
''' the rep_setup table of the defaultsas schema under a database prefix. Each report function takes
''' an open connection from the caller, passes clause text (WHERE, GROUP BY, HAVING, ORDER BY) as
''' string parameters to a named procedure, and fills a new DataTable. Errors are shown in a warning
''' MessageBox instead of being thrown, so a report function returns a table even when it fails. The
''' settings methods build SQL with DB_PREFIX, which is read once in the constructor.
''' ChangeReportSettings uses IsColumnExisted to choose between an UPDATE and an INSERT through
''' SaveReportSettings.
''' </summary>
Public Class GetResultSet
    Inherits interfaceDisp
    ''' <summary>
    ''' Put in front of "defaultsas" in every settings query, for example
    ''' "&lt;prefix&gt;defaultsas.rep_setup". It is set only in the constructor and only read after
    ''' that.
    ''' </summary>
    Dim DB_PREFIX As String
    Sub New()
        ' The Fetch object is used only to read the prefix, and the Using block disposes it
        ' straight away.
        Using F As New RaldaDor.Services.Fetch("defaultsas")
            DB_PREFIX = F.GetDBPrefix
        End Using
    End Sub
    ''' <summary>
    ''' This is the only report that takes a company and a date range. By default it groups by bill,
    ''' menu type, company, date, voucher and item, and sorts by date, group name and item name. A
    ''' WHERE text of a single space is the default.
    ''' </summary>
    Public Function GetItemLedger(ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pCompany As String, ByVal pFromDate As String, ByVal pToDate As String, Optional ByVal pWHERE As String = " ", Optional ByVal pGROUPBY As String = " group by BILL_ID,MENU_TYPE,CO_ID,TRNDATE,VOUCHER,ITEM_ID ", Optional ByVal pOREDERBY As String = " order by TRNDATE,GRPNAME,ITEMNAME") As DataTable
        Dim DTab As New DataTable
        Try
            ' Parameters are matched to the procedure's declared parameters by name, so the order
            ' in which they are added does not matter, but the names must match exactly.
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("REPO_101_ITEMLEDGER", pCONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("COMPANY", pCompany)
                ' Date.Parse reads the text using the current culture. In a custom format the "/"
                ' is the culture's date separator, so a culture that uses "." gives dotted text.
                ' If the text cannot be parsed, a FormatException is thrown, caught below, shown,
                ' and an empty table is returned.
                da.SelectCommand.Parameters.AddWithValue("FROMDT", Date.Parse(pFromDate).ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("TODT", Date.Parse(pToDate).ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWHERE)
                da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", pGROUPBY)
                da.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", pOREDERBY)
                ' If the connection is closed, Fill opens it for the call and closes it again
                ' afterwards. If it is already open, it stays open.
                da.Fill(DTab)
            End Using
        Catch myex As MySql.Data.MySqlClient.MySqlException
            ' MySQL errors and all other errors are handled the same way. The window title names
            ' the method so the user can tell which report failed.
            MessageBox.Show(myex.Message, My.Application.Info.Title & " [Interface - GetItemLedger]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetItemLedger]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Always returned. After a failure it has no rows, and maybe no columns, so callers must
        ' allow for an empty schema.
        Return DTab
    End Function
    ''' <summary>
    ''' Runs REPO_201_AC_CHEKLST. Besides the four clause texts it passes ST_DBPREFIX, which
    ''' defaults to an empty string, as plain text for the procedure to use. By default it groups by
    ''' TrnasID and sorts by voucher number, then account date.
    ''' </summary>
    Public Function GetAcCheckList(ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal pWHERE As String = " ", Optional ByVal pGROUPBY As String = " group by garretra.`TrnasID` ", Optional ByVal pHAVING As String = " ", Optional ByVal pORDERBY As String = " order by GARRETRA.`VoucherNo`,GARRETRA.`AcDate`", Optional ByVal pDBPREFIX As String = "") As DataTable
        Dim DTab As New DataTable
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("REPO_201_AC_CHEKLST", pCONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWHERE)
                da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", pGROUPBY)
                da.SelectCommand.Parameters.AddWithValue("ST_HAVING", pHAVING)
                da.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", pORDERBY)
                da.SelectCommand.Parameters.AddWithValue("ST_DBPREFIX", pDBPREFIX)
                da.Fill(DTab)
            End Using
        Catch myex As MySql.Data.MySqlClient.MySqlException
            MessageBox.Show(myex.Message, My.Application.Info.Title & " [Interface - GetAcCheckList]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetAcCheckList]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return DTab
    End Function
    ''' <summary>
    ''' Every clause is required here. A second condition, ST_WHERE_OP, is passed apart from
    ''' ST_WHERE. fromdat is already a Date, so it is only formatted as yyyy/MM/dd with no parsing,
    ''' and it cannot fail the way GetItemLedger's date strings can.
    ''' </summary>
    Public Function GetAgencyLedger(ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, fromdat As Date, ByVal pWHERE As String, pWHERE_OP As String, ByVal pGROUPBY As String, ByVal pHAVING As String, ByVal pORDERBY As String) As DataTable
        Dim DTab As New DataTable
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("REPO_1_LEDGER", pCONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWHERE)
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE_OP", pWHERE_OP)
                da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", pGROUPBY)
                da.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", pORDERBY)
                ' Added after the ORDER BY text and before HAVING. Binding is by name, so this
                ' order has no effect on the call.
                da.SelectCommand.Parameters.AddWithValue("ST_FROM_DT", fromdat.ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("ST_HAVING", pHAVING)
                da.Fill(DTab)
            End Using
        Catch myex As MySql.Data.MySqlClient.MySqlException
            MessageBox.Show(myex.Message, My.Application.Info.Title & " [Interface - GetAgencyLedger]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetAgencyLedger]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return DTab
    End Function
    ''' <summary>
    ''' Same pattern as GetAgencyLedger but on REPO_2_AG_FINAL, with no date and no second WHERE
    ''' text. All four clause strings are required.
    ''' </summary>
    Public Function GetAgencyFinalReport(ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWHERE As String, ByVal pGROUPBY As String, ByVal pHAVING As String, ByVal pORDERBY As String) As DataTable
        Dim DTab As New DataTable
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("REPO_2_AG_FINAL", pCONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWHERE)
                da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", pGROUPBY)
                da.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", pORDERBY)
                da.SelectCommand.Parameters.AddWithValue("ST_HAVING", pHAVING)
                da.Fill(DTab)
            End Using
        Catch myex As MySql.Data.MySqlClient.MySqlException
            MessageBox.Show(myex.Message, My.Application.Info.Title & " [Interface - GetAgencyFinalReport]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetAgencyFinalReport]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return DTab
    End Function
    ''' <summary>
    ''' Runs REPO_301_AG_AC_CHEKLST with the same five parameters as GetAcCheckList. The defaults
    ''' for WHERE, GROUP BY, HAVING and the prefix match those of GetAcCheckList.
    ''' </summary>
    Public Function GetAgencyCheckList(ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal pWHERE As String = " ", Optional ByVal pGROUPBY As String = " group by garretra.`TrnasID` ", Optional ByVal pHAVING As String = " ", Optional ByVal pORDERBY As String = " group by GARRETRA.`VoucherNo`,GARRETRA.`AcDate`", Optional ByVal pDBPREFIX As String = "") As DataTable
        Dim DTab As New DataTable
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("REPO_301_AG_AC_CHEKLST", pCONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWHERE)
                da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", pGROUPBY)
                da.SelectCommand.Parameters.AddWithValue("ST_HAVING", pHAVING)
                da.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", pORDERBY)
                da.SelectCommand.Parameters.AddWithValue("ST_DBPREFIX", pDBPREFIX)
                da.Fill(DTab)
            End Using
        Catch myex As MySql.Data.MySqlClient.MySqlException
            MessageBox.Show(myex.Message, My.Application.Info.Title & " [Interface - GetAgencyCheckList]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetAgencyCheckList]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return DTab
    End Function
    ''' <summary>
    ''' Runs the payment register procedure with the four required clause texts. There are no dates
    ''' or company, so any filter must already be inside pWHERE.
    ''' </summary>
    Public Function GetPaymentRegReport(ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWHERE As String, ByVal pGROUPBY As String, ByVal pHAVING As String, ByVal pORDERBY As String) As DataTable
        Dim DTab As New DataTable
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("REPO_401_PAYREG", pCONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWHERE)
                da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", pGROUPBY)
                da.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", pORDERBY)
                da.SelectCommand.Parameters.AddWithValue("ST_HAVING", pHAVING)
                da.Fill(DTab)
            End Using
        Catch myex As MySql.Data.MySqlClient.MySqlException
            MessageBox.Show(myex.Message, My.Application.Info.Title & " [Interface - GetPaymentRegReport]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetPaymentRegReport]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return DTab
    End Function
    ''' <summary>
    ''' Same four-clause pattern as GetPaymentRegReport, aimed at REPO_501_ITEM_REG.
    ''' </summary>
    Public Function GetItemRegReport(ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWHERE As String, ByVal pGROUPBY As String, ByVal pHAVING As String, ByVal pORDERBY As String) As DataTable
        Dim DTab As New DataTable
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("REPO_501_ITEM_REG", pCONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWHERE)
                da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", pGROUPBY)
                da.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", pORDERBY)
                da.SelectCommand.Parameters.AddWithValue("ST_HAVING", pHAVING)
                da.Fill(DTab)
            End Using
        Catch myex As MySql.Data.MySqlClient.MySqlException
            MessageBox.Show(myex.Message, My.Application.Info.Title & " [Interface - GetItemRegReport]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetItemRegReport]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return DTab
    End Function
    ''' <summary>
    ''' Takes no GROUP BY text. It adds the company id as an Integer parameter, ST_CO_ID, so the
    ''' company is passed as a typed value and not as text.
    ''' </summary>
    Public Function GetMasterList(ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWHERE As String, ByVal pHAVING As String, ByVal pORDERBY As String, ByVal pCOMPANYID As Integer) As DataTable
        Dim DTab As New DataTable
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("REPO_601_MSTERLST", pCONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWHERE)
                da.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", pORDERBY)
                da.SelectCommand.Parameters.AddWithValue("ST_HAVING", pHAVING)
                da.SelectCommand.Parameters.AddWithValue("ST_CO_ID", pCOMPANYID)
                da.Fill(DTab)
            End Using
        Catch myex As MySql.Data.MySqlClient.MySqlException
            MessageBox.Show(myex.Message, My.Application.Info.Title & " [Interface - GetMasterList]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetMasterList]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return DTab
    End Function

    ''' <summary>
    ''' Inserts one column-settings row. flxUserdata must split on ";" into at least seven parts, in
    ''' the order name;caption;visible;summary;dtype;index;width. For example,
    ''' "Qty;Quantity;1;SUM;N;3;80" stores col_name Qty and col_width 80. With fewer parts, an
    ''' IndexOutOfRangeException is caught and shown. Parts after the seventh are ignored.
    ''' </summary>
    Public Sub SaveReportSettings(ByVal repid As Integer, ByVal repname As String, ByVal flxUserdata As String, ByVal CONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim str As String = "START TRANSACTION;"
        ' Split runs before the Try. A Nothing string therefore throws a NullReferenceException to
        ' the caller instead of showing a message box.
        Dim data() As String = flxUserdata.Split(";"c)
        Try
            ' repid is an Integer, so it is put into the text as digits. Every string value goes
            ' in as a named parameter. START TRANSACTION and COMMIT travel in the same command
            ' text as the INSERT.
            str &= "INSERT INTO " & DB_PREFIX & "defaultsas.rep_setup (rep_id,rep_name,col_name,col_caption,col_visible,col_summ,col_dtype,col_index,col_width) VALUES (" & repid & ",@rep_name,@col_name,@col_caption,@col_visible,@col_summ,@col_dtype,@col_index,@col_width);"
            str &= "COMMIT;"
            Using CMD As New MySql.Data.MySqlClient.MySqlCommand(str, CONN)
                CMD.Parameters.AddWithValue("@rep_name", repname)
                CMD.Parameters.AddWithValue("@col_name", data(0))
                CMD.Parameters.AddWithValue("@col_caption", data(1))
                CMD.Parameters.AddWithValue("@col_visible", data(2))
                CMD.Parameters.AddWithValue("@col_summ", data(3))
                CMD.Parameters.AddWithValue("@col_dtype", data(4))
                CMD.Parameters.AddWithValue("@col_index", data(5))
                CMD.Parameters.AddWithValue("@col_width", data(6))
                ' Unlike DataAdapter.Fill, ExecuteNonQuery does not open the connection. CONN must
                ' already be open, or the resulting exception is caught and shown.
                CMD.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetItemLedger]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a column row or inserts it. The row is found by repid and pColName. When the row
    ''' exists, only parts 1 to 6 of flxUserdata are written and part 0 is ignored. When it does not
    ''' exist, the insert uses part 0 as col_name, not pColName.
    ''' </summary>
    Public Sub ChangeReportSettings(ByVal repid As Integer, ByVal repname As String, ByVal flxUserdata As String, ByVal pColName As String, ByVal CONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim str As String = "START TRANSACTION;"
        Dim data() As String = flxUserdata.Split(";"c)
        Try
            ' The existence check is a separate round trip outside the UPDATE's transaction. If
            ' the check fails, it shows its own message and returns False, which sends control to
            ' the insert branch.
            If (Me.IsColumnExisted(repid, pColName, CONN)) Then
                str &= "UPDATE " & DB_PREFIX & "defaultsas.rep_setup SET col_caption=@col_caption,col_visible=@col_visible,col_summ=@col_summ,col_dtype=@col_dtype,col_index=@col_index,col_width=@col_width WHERE (" & DB_PREFIX & "defaultsas.rep_setup.rep_id=" & repid & ") AND (" & DB_PREFIX & "defaultsas.rep_setup.col_name=@col_name);"
                str &= "COMMIT;"
                Using CMD As New MySql.Data.MySqlClient.MySqlCommand(str, CONN)
                    CMD.Parameters.AddWithValue("@col_caption", data(1))
                    CMD.Parameters.AddWithValue("@col_visible", data(2))
                    CMD.Parameters.AddWithValue("@col_summ", data(3))
                    CMD.Parameters.AddWithValue("@col_dtype", data(4))
                    CMD.Parameters.AddWithValue("@col_index", data(5))
                    CMD.Parameters.AddWithValue("@col_width", data(6))
                    ' pColName is the key in the WHERE clause. col_name itself is never changed by
                    ' this UPDATE.
                    CMD.Parameters.AddWithValue("@col_name", pColName)
                    CMD.ExecuteNonQuery()
                End Using
            Else
                ' Reuses the insert path. repname is used only here, because the UPDATE does not
                ' change rep_name.
                Me.SaveReportSettings(repid, repname, flxUserdata, CONN)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - ChangeReportSettings]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every settings row for the report id. If no rows match, the command simply affects
    ''' zero rows and no error is shown.
    ''' </summary>
    Public Sub RemoveReportSettings(ByVal repid As Integer, ByVal CONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim str As String = "START TRANSACTION;"
        Try
            str &= "DELETE FROM " & DB_PREFIX & "defaultsas.rep_setup WHERE (" & DB_PREFIX & "defaultsas.rep_setup.rep_id=" & repid & ");"
            str &= "COMMIT;"
            Using CMD As New MySql.Data.MySqlClient.MySqlCommand(str, CONN)
                CMD.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - RemoveReportSettings]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Default indexed property, so a caller can write obj(formId, conn) to get the settings table.
    ''' Its lookup uses the rep_frm_id column, while the other settings methods use rep_id.
    ''' </summary>
    Default Public ReadOnly Property GetReportSettings(prepfrmid As Integer, CONN As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Get
            Return GetRepSetting(prepfrmid, CONN)
        End Get
    End Property
    Private Function GetRepSetting(prepfrmid As Integer, ByVal CONN As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim Dtab As New DataTable
        Dim Str As String = ""
        Try
            ' Sorts by col_index so the rows come back in stored column-index order. The form id
            ' is an Integer turned into digits, and the rest of the query is fixed text.
            Str = "SELECT * FROM " & DB_PREFIX & "defaultsas.rep_setup WHERE (" & DB_PREFIX & "defaultsas.rep_setup.rep_frm_id=" & prepfrmid.ToString & ") ORDER BY col_index;"
            Using REP As New MySql.Data.MySqlClient.MySqlDataAdapter(Str, CONN)
                REP.Fill(Dtab)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetRepSetting]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
        ' After a failure the table is returned empty and without columns.
        Return Dtab
    End Function

    ''' <summary>
    ''' Read-only parameterised property that just forwards to CheckColExistance. It runs a fresh
    ''' query on every read.
    ''' </summary>
    Public ReadOnly Property IsColumnExisted(prepid As Integer, pColName As String, CONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Get
            Return CheckColExistance(prepid, pColName, CONN)
        End Get
    End Property

    Private Function CheckColExistance(prepid As Integer, pColName As String, ByVal CONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim bln As Boolean = False
        Dim DTab As New DataTable
        Dim str As String = ""
        Try
            ' col_name is bound as a parameter because it is free text. Only the integer report id
            ' is put directly into the SQL.
            str = "SELECT * FROM " & DB_PREFIX & "defaultsas.rep_setup WHERE (" & DB_PREFIX & "defaultsas.rep_setup.rep_id=" & prepid.ToString & ") AND (" & DB_PREFIX & "defaultsas.rep_setup.col_name=@col_name);"
            Using REP As New MySql.Data.MySqlClient.MySqlDataAdapter(str, CONN)
                REP.SelectCommand.Parameters.AddWithValue("@col_name", pColName)
                REP.Fill(DTab)
            End Using
            ' Any number of matches above zero counts as existing, so duplicate rows also give
            ' True.
            bln = DTab.Rows.Count > 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - CheckColExistance]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The table is disposed whether the query succeeds or fails. The result was already
            ' saved in bln, and it stays False after an error.
            DTab.Dispose()
        End Try
        Return bln
    End Function

    ''' <summary>
    ''' Reverse lookup from a caption the user sees to the stored col_name for one report. It
    ''' forwards to GetColName on every read.
    ''' </summary>
    Public ReadOnly Property GetColumnName(prepid As Integer, pColCaption As String, CONN As MySql.Data.MySqlClient.MySqlConnection) As String
        Get
            Return GetColName(prepid, pColCaption, CONN)
        End Get
    End Property

    Private Function GetColName(prepid As Integer, pColCaption As String, ByVal CONN As MySql.Data.MySqlClient.MySqlConnection) As String
        Dim ColName As String = ""
        Dim DTab As New DataTable
        Dim str As String = ""
        Try
            ' The caption is bound as a parameter. Captions are not unique in the table, so the
            ' result may have several rows, and the code below handles that case.
            str = "SELECT col_name FROM " & DB_PREFIX & "defaultsas.rep_setup WHERE (" & DB_PREFIX & "defaultsas.rep_setup.rep_id=" & prepid.ToString & ") AND (" & DB_PREFIX & "defaultsas.rep_setup.col_caption=@col_caption);"
            Using REP As New MySql.Data.MySqlClient.MySqlDataAdapter(str, CONN)
                REP.SelectCommand.Parameters.AddWithValue("@col_caption", pColCaption)
                REP.Fill(DTab)
            End Using
            ' Zero matches return an empty string without any message. More than one match shows
            ' an information box and also returns an empty string. A caller can therefore tell
            ' "not found" from "ambiguous" only by the message box.
            If DTab.Rows.Count > 0 Then
                If DTab.Rows.Count > 1 Then
                    MessageBox.Show("Could not access column name. There are multiple columns with same caption.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' ToString turns a DBNull col_name into an empty string, which a caller cannot
                    ' tell apart from a missing row.
                    ColName = DTab.Rows(0)("col_name").ToString
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Interface - GetColName]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The lookup table is released here. ColName already holds the string, so disposing
            ' does not affect the return value.
            DTab.Dispose()
        End Try
        Return ColName
    End Function
End Class
