' Keeps the column layout of one saved report format and draws report data into a C1FlexGrid by
' that layout. The constructor opens one MySQL connection, and every database method uses it until
' Close. Formats live in the rep_master and rep_setup tables, and _settingsTable holds an
' in-memory copy of the rep_setup rows that the lookups and the property grid (SetGrdColumns,
' FillPropertyData, SavePropertySettings) work from. Saving has three steps: SavePropertySettings
' rebuilds the in-memory rows, SaveSettingMaser may assign a new format id, and SaveSettingChild
' writes the rows under _REP_FRM_ID, so it has to follow SaveSettingMaser when a new id is
' assigned. To show a report, the caller sets the grid, the progress bar, the group captions and
' both data tables, can run CalculateExpression to add computed columns, and then calls
' LoadEntries, which adds group headings, detail rows and totals to the grid.
Imports RaldaDor
Imports MySql.Data.MySqlClient

Public Class Settings
    Inherits SettingsDispose


    ''' <summary>
    ''' In-memory rows that mirror rep_setup for the current format. ResetSettingTable rebuilds its
    ''' columns from the database table definition; SaveSettings, AddColumn and SavePropertySettings
    ''' fill it. The caption, calculation-type, data-type and repeat-mode lookups read it rather
    ''' than the database.
    ''' </summary>
    Private _settingsTable As New DataTable
    ''' <summary>
    ''' Source rows whose distinct key values drive the outer loop of LoadEntries.
    ''' RemoveContainedData deletes rows from it together with the writable table.
    ''' </summary>
    Private _ReportDataTable As DataTable
    ''' <summary>
    ''' Rows that LoadEntries actually draws and totals. CalculateExpression adds its computed
    ''' columns here, and GetColumValue and Compute filter it by AUTO_PRI.
    ''' </summary>
    Private _ReportTableWritable As DataTable
    Public _Parantform As Form
    ''' <summary>
    ''' Report id written into every rep_master and rep_setup row, and used to scope the
    ''' duplicate-name check.
    ''' </summary>
    Private _REP_ID As Integer
    ''' <summary>
    ''' Format id, used as the key TrnasID in rep_master and as rep_frm_id in rep_setup. Zero means
    ''' no format has been saved yet, and SaveSettingMaser then fetches a new id.
    ''' </summary>
    Private _REP_FRM_ID As Integer
    ''' <summary>
    ''' Name that SaveSettingMaser and SaveSettingChild write as rep_name. It is set by the
    ''' constructor or by GetReportName.
    ''' </summary>
    Private _REP_NAME As String
    ''' <summary>
    ''' Single connection that New opens and that every query, adapter and stored-procedure call
    ''' shares. A reader left open on it would block the next command, which is why each reader
    ''' below is closed before other queries run.
    ''' </summary>
    Private CONN As MySqlConnection
    ''' <summary>
    ''' Helper whose EntryExist, GetMaxNo and ExecuteQuery calls run on CONN. Close disposes it
    ''' through a cast.
    ''' </summary>
    Private Services As New Services.Fetch("defaultsas")


    ''' <summary>
    ''' Grid that LoadEntries, the header, total and register helpers, and the context-menu actions
    ''' write to. It must be assigned through FlxGridReport first.
    ''' </summary>
    Private _flx As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' LoadEntries matches this caption against a fixed list to choose the key column and the
    ''' heading column.
    ''' </summary>
    Private _Grp1 As String = "" ' Store value for Group1 final format
    ''' <summary>
    ''' When this is blank, LoadEntries writes a level-0 heading for each key. When it holds text,
    ''' that heading is left out.
    ''' </summary>
    Private _Grp1Value As String = ""
    ''' <summary>
    ''' Caption of Group 2. The text NONE turns this level off; any other value is mapped to a
    ''' column name through GetColumnName.
    ''' </summary>
    Private _Grp2 As String = ""
    ''' <summary>
    ''' Caption of Group 3, with the same NONE rule as Group 2.
    ''' </summary>
    Private _Grp3 As String = ""
    ''' <summary>
    ''' .NET numeric format string used for every Double and Decimal value and total written to the
    ''' grid. For example, "0.00" shows 12.5 as 12.50.
    ''' </summary>
    Private _DesimalFormat As String = ""
    ''' <summary>
    ''' LoadEntries sets its Maximum to the number of distinct keys and steps it once per key in its
    ''' first branch.
    ''' </summary>
    Private _pProgressBar As DevExpress.XtraEditors.ProgressBarControl
    ''' <summary>
    ''' When True, detail rows are left out, and the total helpers write into the heading row
    ''' already added instead of a new row.
    ''' </summary>
    Private _pSummary As Boolean = False

    ''' <summary>
    ''' Opens the connection at once and outside any Try, so a failed open comes out of New as an
    ''' exception. The ids and name given here are the ones that later saves and lookups use.
    ''' </summary>
    Public Sub New(ByVal parant As Form, ByVal pRepid As Integer, ByVal pRepFrmid As Integer, ByVal pRepName As String)
        _Parantform = parant
        _REP_ID = pRepid
        _REP_FRM_ID = pRepFrmid
        _REP_NAME = pRepName
        ' The connection string comes from the helper, so the class never builds one itself.
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    ''' <summary>
    ''' Caption of Group 1 read by LoadEntries. It must match one of the captions listed there, or
    ''' the AC_ID/ACCOUNT defaults apply.
    ''' </summary>
    Public Property Group1_Text() As String
        Get
            Return _Grp1
        End Get
        Set(ByVal Value As String)
            _Grp1 = Value
        End Set
    End Property

    ''' <summary>
    ''' A non-blank value makes LoadEntries take its second branch, which writes no level-0
    ''' headings.
    ''' </summary>
    Public Property Group1_Value() As String
        Get
            Return _Grp1Value
        End Get
        Set(ByVal Value As String)
            _Grp1Value = Value
        End Set
    End Property

    ''' <summary>
    ''' The text NONE disables Group 2. Any other caption must match a col_caption in the settings
    ''' table to resolve to a column.
    ''' </summary>
    Public Property Group2_Text() As String
        Get
            Return _Grp2
        End Get
        Set(ByVal Value As String)
            _Grp2 = Value
        End Set
    End Property

    ''' <summary>
    ''' The text NONE disables Group 3. It is only used when Group 2 is also active.
    ''' </summary>
    Public Property Group3_Text() As String
        Get
            Return _Grp3
        End Get
        Set(ByVal Value As String)
            _Grp3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be assigned before LoadEntries, GenerateRegister or any context-menu action, all of
    ''' which write to this grid without checking it.
    ''' </summary>
    Public Property FlxGridReport() As C1.Win.C1FlexGrid.C1FlexGrid
        Get
            Return _flx
        End Get
        Set(ByVal Value As C1.Win.C1FlexGrid.C1FlexGrid)
            _flx = Value
        End Set
    End Property

    ''' <summary>
    ''' LoadEntries uses this control without a null check, so it has to be set first.
    ''' </summary>
    Public Property ProgressBarCtrl() As DevExpress.XtraEditors.ProgressBarControl
        Get
            Return _pProgressBar
        End Get
        Set(ByVal Value As DevExpress.XtraEditors.ProgressBarControl)
            _pProgressBar = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by LoadEntries and the total helpers to decide whether detail rows and separate total
    ''' rows are added.
    ''' </summary>
    Public Property Summary() As Boolean
        Get
            Return _pSummary
        End Get
        Set(ByVal Value As Boolean)
            _pSummary = Value
        End Set
    End Property

    ''' <summary>
    ''' Format string passed to Double.ToString for every decimal value this class shows.
    ''' </summary>
    Public Property DesimalFormat() As String
        Get
            Return _DesimalFormat
        End Get
        Set(ByVal Value As String)
            _DesimalFormat = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this replaces the table object itself. ResetSettingTable later resets whatever table
    ''' is held here.
    ''' </summary>
    Public Property SettingsTable() As DataTable
        Get
            Return _settingsTable
        End Get
        Set(ByVal Value As DataTable)
            _settingsTable = Value
        End Set
    End Property

    Public Property ReportDataTable() As DataTable
        Get
            Return _ReportDataTable
        End Get
        Set(ByVal Value As DataTable)
            _ReportDataTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Must hold the rows to draw before LoadEntries or CalculateExpression runs. Both methods
    ''' change or read it directly.
    ''' </summary>
    Public Property ReportTableWritable() As DataTable
        Get
            Return _ReportTableWritable
        End Get
        Set(ByVal Value As DataTable)
            _ReportTableWritable = Value
        End Set
    End Property

    ''' <summary>
    ''' GET INDEX LIST OF COLUMN THAT WOULD RETRIEVE AS RESULT OF EXPRESSION
    ''' </summary>
    ''' <param name="prepfrmid">REPORT FORMAT ID, WHOSE EXPRESSION REQUIRE LIST</param>
    ''' <returns>COLUMN SETTINGS TABLE FOR CALULCATION COLUMNS</returns>
    ''' <remarks></remarks>
    Public Function GetFormulaFields(ByVal prepfrmid As Integer) As DataTable
        Dim dt As New DataTable
        Dim strsql As String = "" ' STRING FOR STORING SQL TO GET LIST OF FORMULA COLUMNS

        Try
            ' Rows with col_exp_index above zero are the calculated columns. Ordering by col_index
            ' gives CalculateExpression the columns in layout order, and the Integer format id
            ' adds only digits to the text.
            strsql = "SELECT * FROM rep_setup WHERE (rep_frm_id=" & prepfrmid.ToString & ") AND (col_exp_index>0) ORDER BY col_index;"
            Using da As New MySqlDataAdapter(strsql, CONN)
                ' On an error the message is shown and whatever was filled, usually nothing, is
                ' returned, so callers get an empty list rather than an exception.
                da.Fill(dt)
            End Using
        Catch ex As System.Exception
            MessageBox.Show("[Interface {GetFormulaFields}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' CHECK THAT COLUMN EXIST IN REPORT TABLE, WHILE SENT EXPRESSION HAS COLUMN
    ''' </summary>
    ''' <param name="pFormula">EXPRESSION THAT HAS COLUMN LIST TO BE VALIDATE</param>
    ''' <param name="pReportTable">REPORT TABLE WHERE COLUMN SHOULD EXIST</param>
    ''' <returns>TRUE WHEN ALL COLUMAN EXIST, FALSE WHEN ANY MISSING</returns>
    ''' <remarks></remarks>
    Public Function CheckFormulaColumnExist(ByVal pFormula As String, ByVal pReportTable As DataTable) As Boolean
        ' Starts False, so a formula with no bracketed name, or an empty formula, reports False.
        Dim bln As Boolean = False
        Dim tmp As String = pFormula

        Try
            ' Both brackets must appear somewhere in the text before any name is extracted.
            If tmp.Contains("[") And tmp.Contains("]") Then
                ' Splitting on "[" leaves one name at the start of each piece. For example,
                ' "[QTY]*[RATE]" splits into "", "QTY]*" and "RATE]".
                Dim arrCol As String() = tmp.Split("[")
                For c As Integer = 0 To arrCol.Length - 1
                    ' Blank pieces, such as the empty one before a leading "[", are skipped.
                    If arrCol(c).Trim.Length > 0 Then
                        If arrCol(c).Contains("]") Then
                            ' The text before the first "]" is the column name, so "QTY]*" yields
                            ' QTY.
                            Dim strColName As String = arrCol(c).Split("]")(0)
                            ' Each name is checked in turn. The first missing name sets False and
                            ' stops the loop, so True means every bracketed name is a column of
                            ' pReportTable.
                            If pReportTable.Columns.Contains(strColName) Then
                                bln = True
                            Else
                                bln = False
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As System.Exception
            bln = False
            ' A failure is shown to the user and treated as a missing column.
            MessageBox.Show("[Interface {CheckFormulaColumnExist}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return bln
    End Function

    ''' <summary>
    ''' GET EXPRESSION FOR GIVEN COLUMN IF EXIST
    ''' </summary>
    ''' <param name="ExpressionColumn">COLUMN NAME FOR WHICH EXPRESSION REQUIRMENT</param>
    ''' <param name="repfrmid">REPORT FORMAT ID FOR WHICH EXPRESSION COLUMN</param>
    ''' <returns>EXPRESSION OF THE COLUMN</returns>
    ''' <remarks></remarks>
    Public Function GetColumnExpression(ByVal ExpressionColumn As String, ByVal repfrmid As Integer) As String
        Dim strExpression As String = "" ' STRING TO STORE EXPRESSION
        Dim strQuery As String = "" ' STRING FOR STORING SQL TO GET TABLE SCRIPT
        Dim dr As MySqlDataReader = Nothing

        Try
            ' The column name goes in as a bound parameter. The format id is an Integer, so
            ' joining it into the text adds only digits.
            strQuery = "SELECT col_formula FROM rep_setup WHERE (rep_frm_id=" & repfrmid.ToString & ") AND (col_name=@col_name);"
            Using cmd As New MySqlCommand(strQuery, CONN)
                cmd.Parameters.AddWithValue("@col_name", ExpressionColumn)
                dr = cmd.ExecuteReader()
                ' If several rows match, the loop keeps the last non-null formula. No match, or
                ' only nulls, returns "".
                While dr.Read
                    If Not dr.IsDBNull(0) Then
                        strExpression = dr.GetString("col_formula")
                    End If
                End While
            End Using
        Catch ex As System.Exception
            strExpression = ""
            MessageBox.Show("[Interface {GetColumnExpression}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The reader is closed in Finally so that the shared connection can run the next
            ' command, since MySQL Connector/NET allows only one open reader per connection.
            If Not IsNothing(dr) Then dr.Close()
        End Try
        Return strExpression
    End Function

    ''' <summary>
    ''' GET FORMATTED EXPRESSION FOR GIVEN COLUMN IF EXIST
    ''' </summary>
    ''' <param name="ExpressionColumn">COLUMN NAME FOR WHICH EXPRESSION REQUIRMENT</param>
    ''' <param name="repfrmid">REPORT FORMAT ID FOR WHICH EXPRESSION COLUMN</param>
    ''' <returns>EXPRESSION WITH ITS CALCULATION FUNCTION</returns>
    ''' <remarks></remarks>
    Public Function GetFormattedColumnExpression(ByVal ExpressionColumn As String, ByVal repfrmid As Integer) As String
        Dim strRetVal As String = "" ' STRING TO STORE EXPRESSION
        Dim strQuery As String = "" ' STRING FOR STORING SQL TO GET TABLE SCRIPT
        Dim dr As MySqlDataReader = Nothing
        Dim strExpression As String = ""
        Dim arrExpresn() As String

        Try
            ' Reads col_formula_f, the form of the formula split by semicolons, rather than
            ' col_formula.
            strQuery = "SELECT col_formula_f FROM rep_setup WHERE (rep_frm_id=" & repfrmid.ToString & ") AND (col_name=@col_name);"
            Using cmd As New MySqlCommand(strQuery, CONN)
                cmd.Parameters.AddWithValue("@col_name", ExpressionColumn)
                dr = cmd.ExecuteReader()
                While dr.Read
                    If Not dr.IsDBNull(0) Then
                        strExpression = dr.GetString("col_formula_f")
                    End If
                End While
            End Using
            ' The reader is closed before GetFormulaCalculationType runs its own query on the same
            ' connection, which could not run while this reader was still open.
            If Not IsNothing(dr) Then dr.Close()

            If strExpression.Trim.Length > 0 Then
                ' Only a stored value that contains ";" is rewritten. A value with no ";" leaves
                ' strRetVal empty, so the method returns "".
                If strExpression.Contains(";") Then
                    arrExpresn = strExpression.Split(";")
                    For x As Integer = 0 To arrExpresn.Length - 1
                        If arrExpresn(x).Trim.Length > 0 Then
                            ' The calculation type is fetched again for every non-blank part, one
                            ' query each. Only its first three letters, upper-cased, are compared,
                            ' so CONCAT matches "CON".
                            Dim fldCalType As String = Mid(GetFormulaCalculationType(ExpressionColumn, repfrmid).ToUpper, 1, 3)
                            Select Case fldCalType
                                ' Parts that name a column are wrapped in the aggregate, and
                                ' operator parts pass through. For example, "[QTY];*;[RATE]" with
                                ' col_summ CONCAT becomes "CONCAT([QTY])*CONCAT([RATE])".
                                Case "CON"
                                    If arrExpresn(x).Contains("[") And arrExpresn(x).Contains("]") Then
                                        strRetVal = strRetVal & "CONCAT(" & arrExpresn(x) & ")"
                                    Else
                                        strRetVal = strRetVal & arrExpresn(x)
                                    End If
                                ' Every type other than CON wraps in SUM, including AVG, COUNT and
                                ' blank. So "[QTY];*;[RATE]" becomes "SUM([QTY])*SUM([RATE])",
                                ' which Compute can evaluate on one filtered row.
                                Case Else
                                    If arrExpresn(x).Contains("[") And arrExpresn(x).Contains("]") Then
                                        strRetVal = strRetVal & "SUM(" & arrExpresn(x) & ")"
                                    Else
                                        strRetVal = strRetVal & arrExpresn(x)
                                    End If
                            End Select
                        End If
                    Next
                End If
            End If

        Catch ex As System.Exception
            ' On an error the partly built expression is dropped, so callers get "" and not a
            ' fragment.
            strRetVal = ""
            MessageBox.Show("[Interface {GetFormattedColumnExpression}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            arrExpresn = Nothing
            If Not IsNothing(dr) Then dr.Close()
        End Try
        Return strRetVal
    End Function

    ''' <summary>
    ''' GET FIELD CALCULATION TYPE FOR SELECTED EXPRESSION COLUMN
    ''' </summary>
    ''' <param name="pColumnName">COLUMN NAME, WHOSE CALCULATION TYPE REQUIRED</param>
    ''' <param name="pRepfrmid">FORMAT ID FOR SELECTED REPORT</param>
    ''' <returns>RETURNS FIELD CALCULATION TYPE</returns>
    ''' <remarks></remarks>
    Private Function GetFormulaCalculationType(ByVal pColumnName As String, ByVal pRepfrmid As Integer) As String
        Dim FlCalType As String = ""
        Dim strExecQuery As String = "" ' STRING FOR EXEUCTABLE QUERY
        Dim dt As New DataTable ' DATATABLE FOR GETTING TABLE FROM DATABASE


        Try
            ' Reads col_summ from the database rather than from _settingsTable, so it reflects the
            ' last save and not unsaved edits in the grid.
            strExecQuery = "select col_summ from rep_setup where (rep_frm_id=" & pRepfrmid & ") and (col_name=@col_name);"
            Using da As New MySqlDataAdapter(strExecQuery, CONN)
                da.SelectCommand.Parameters.AddWithValue("@col_name", pColumnName)
                da.Fill(dt)
            End Using
            ' Only the first matching row is used. No match leaves "", which
            ' GetFormattedColumnExpression handles in its SUM branch.
            If dt.Rows.Count > 0 Then
                FlCalType = dt.Rows(0)("col_summ")
            End If
        Catch ex As Exception
            FlCalType = ""
            MessageBox.Show("[Interface {GetFormulaCalculationType}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The temporary table is disposed in Finally, whether the query succeeded or not.
            dt.Dispose()
        End Try
        Return FlCalType
    End Function

    ''' <summary>
    ''' CHECKS THAT GIVEN FORMAT NAME ALREADY EXIST OR NOT
    ''' </summary>
    ''' <param name="pFormatName">SELECTED FORMAT NAME FOR VALIDATION</param>
    ''' <returns>RETURN FALSE WHEN FORMAT NAME DOES NOT EXIST IN DATABASE</returns>
    ''' <remarks></remarks>
    Public Function CheckFormatExist(ByVal pFormatName As String, ByVal SaveAs As Boolean, Optional ForceNameValidation As Boolean = True) As Boolean
        ' Defaults to False, so a call with ForceNameValidation False reports the name as free
        ' without querying.
        Dim bln As Boolean

        Try
            If ForceNameValidation Then
                ' Save As creates a new format, so any existing format under this report with the
                ' same name counts as a clash.
                If SaveAs Then 'When its it SaveAs function then no need to check for current transaction number
                    ' The name is escaped with MySqlHelper.EscapeString, and Nothing is treated as
                    ' "". Any positive count from EntryExist means the name is taken.
                    bln = Services.EntryExist("rep_master", "rep_id=" & _REP_ID & " AND rep_name='" & MySqlHelper.EscapeString(If(pFormatName, "")) & "'", CONN, False) > 0
                Else
                    ' When updating, the format's own row (TrnasID equal to _REP_FRM_ID) is
                    ' excluded, so saving a format under its unchanged name does not clash with
                    ' itself.
                    bln = Services.EntryExist("rep_master", "rep_id=" & _REP_ID & " AND rep_name='" & MySqlHelper.EscapeString(If(pFormatName, "")) & "' AND TrnasID<>" & _REP_FRM_ID, CONN, False) > 0
                End If

            End If
        Catch ex As System.Exception
            ' Any error counts as "exists", so SavePropertySettings refuses to rebuild the
            ' settings instead of going on with an unchecked name.
            bln = True
            MessageBox.Show("[Interface {CheckFormatExist}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return bln
    End Function

    ''' <summary>
    ''' Name that SaveSettingMaser and SaveSettingChild write. Set it before saving if the format
    ''' name has changed.
    ''' </summary>
    Public Property GetReportName() As String
        Get
            Return _REP_NAME
        End Get
        Set(ByVal Value As String)
            _REP_NAME = Value
        End Set
    End Property

    ''' <summary>
    ''' Report id written with each saved format and used in the duplicate-name filter.
    ''' </summary>
    Public Property GetReportID() As Integer
        Get
            Return _REP_ID
        End Get
        Set(ByVal Value As Integer)
            _REP_ID = Value
        End Set
    End Property

    ''' <summary>
    ''' SaveSettingMaser may overwrite this with a new id, so read it after saving to learn which id
    ''' was used.
    ''' </summary>
    Public Property GetReportFormatID() As Integer
        Get
            Return _REP_FRM_ID
        End Get
        Set(ByVal Value As Integer)
            _REP_FRM_ID = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes the rep_master row for the format through the Insert_rep_master procedure. It first
    ''' settles which id the row gets, and SaveSettingChild uses that same id for the rep_setup
    ''' rows.
    ''' </summary>
    Public Function SaveSettingMaser(ByVal pSaveAS As Boolean, ByVal pBook As String, ByVal pGroup1 As String, ByVal pGroup2 As String, ByVal pGroup3 As String, ByVal pSummary As Boolean, ByVal rectype As String) As Boolean
        Dim blnRetrunValue As Boolean = False

        Try
            ' Save As and a first save both take their id from GetMaxNo. Only an update of an
            ' existing format keeps its id.
            If pSaveAS Then
                ' because pSaveAs=True, you don't have to delete current format, as this is save as so, user requested to save new format.
                _REP_FRM_ID = Services.GetMaxNo("rep_master", "TrnasID", "", CONN)
            Else
                ' pSaveAs is false, it means user requested to save update format changes
                If _REP_FRM_ID = 0 Then
                    ' This is the start of new format, so get its ID
                    _REP_FRM_ID = Services.GetMaxNo("rep_master", "TrnasID", "", CONN)
                Else
                    ' Updating deletes the existing master row, and the insert below recreates it
                    ' under the same TrnasID, so the id stays the same across saves.
                    Services.ExecuteQuery("delete from rep_master where (TrnasID=" & _REP_FRM_ID.ToString & ");", True, CONN)
                End If
            End If
            Using cmd As New MySqlCommand("Insert_rep_master", CONN)
                cmd.CommandType = CommandType.StoredProcedure
                ' The stored-procedure timeout is set to the connection's timeout, in seconds.
                cmd.CommandTimeout = CONN.ConnectionTimeout
                cmd.Parameters.AddWithValue("pTrnasID", _REP_FRM_ID)
                cmd.Parameters.AddWithValue("prep_id", _REP_ID)
                ' The name comes from _REP_NAME and not from a parameter, so GetReportName must
                ' hold the intended name before this call.
                cmd.Parameters.AddWithValue("prep_name", _REP_NAME)
                ' The book text is trimmed, cut to its first 500 characters and upper-cased. Mid
                ' returns a shorter string whole.
                cmd.Parameters.AddWithValue("pBOOK", Mid(pBook.Trim, 1, 500).ToUpper)
                cmd.Parameters.AddWithValue("pGROUP_1", pGroup1)
                cmd.Parameters.AddWithValue("pGROUP_2", pGroup2)
                cmd.Parameters.AddWithValue("pGROUP_3", pGroup3)
                ' The Boolean summary flag is stored as the text "1" or "0".
                cmd.Parameters.AddWithValue("pSUMMARY", IIf(pSummary, "1", "0"))
                cmd.Parameters.AddWithValue("pREC_TYPE", rectype)
                cmd.ExecuteNonQuery()
            End Using

            ' True only when the insert ran without an exception. The id assigned above stays in
            ' _REP_FRM_ID either way.
            blnRetrunValue = True
        Catch ex As System.Exception
            blnRetrunValue = False
            MessageBox.Show("[Interface {SaveSettingMaser}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return blnRetrunValue
    End Function

    ''' <summary>
    ''' Replaces all rep_setup rows of the current format with the rows of _settingsTable, one
    ''' Insert_rep_setup call per row.
    ''' </summary>
    Public Function SaveSettingChild() As Boolean
        Dim blnRetrunValue As Boolean = False

        Try
            ' Clear old format settings from database
            Services.ExecuteQuery("delete from rep_setup where (rep_frm_id=" & _REP_FRM_ID.ToString & ");", True, CONN)

            ' A single command object is reused for every row. Its parameters are rebuilt each
            ' pass.
            Using cmd As New MySqlCommand("Insert_rep_setup", CONN)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = CONN.ConnectionTimeout

                ' Each row must carry col_name through col_repeat. A missing column raises, and
                ' the method returns False after the delete above has already run.
                For Each dr As DataRow In _settingsTable.Rows
                    ' rep_id, rep_frm_id, rep_name, col_name, col_caption, col_visible, col_summ, col_index, col_width, col_formula
                    cmd.Parameters.AddWithValue("prep_id", _REP_ID)
                    cmd.Parameters.AddWithValue("prep_frm_id", _REP_FRM_ID)
                    cmd.Parameters.AddWithValue("prep_name", _REP_NAME)
                    cmd.Parameters.AddWithValue("pcol_name", dr("col_name"))
                    cmd.Parameters.AddWithValue("pcol_caption", dr("col_caption"))
                    cmd.Parameters.AddWithValue("pcol_visible", dr("col_visible"))
                    cmd.Parameters.AddWithValue("pcol_summ", dr("col_summ"))
                    cmd.Parameters.AddWithValue("pcol_dtype", dr("col_dtype"))
                    cmd.Parameters.AddWithValue("pcol_index", dr("col_index"))
                    cmd.Parameters.AddWithValue("pcol_width", dr("col_width"))
                    cmd.Parameters.AddWithValue("pcol_formula", dr("col_formula"))
                    cmd.Parameters.AddWithValue("pcol_exp_index", dr("col_exp_index"))
                    cmd.Parameters.AddWithValue("pcol_formula_f", dr("col_formula_f"))
                    cmd.Parameters.AddWithValue("pcol_omit_flag", dr("col_omit_flag"))
                    ' Only the text TRUE, in any letter case, is stored as "1". Every other value
                    ' is stored as "0".
                    cmd.Parameters.AddWithValue("pcol_repeat", IIf(dr("col_repeat").ToString.ToUpper = "TRUE", "1", "0"))
                    cmd.ExecuteNonQuery()
                    ' AddWithValue appends, so the parameters are cleared after each execute.
                    ' Without this, the second row would add a second set of parameters with the
                    ' same names.
                    cmd.Parameters.Clear()
                Next
            End Using

            ' True after every row has been inserted. An empty settings table still deletes the
            ' old rows and returns True.
            blnRetrunValue = True
        Catch ex As System.Exception
            blnRetrunValue = False
            MessageBox.Show("[Interface {SaveSettingChild}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return blnRetrunValue
    End Function

    ''' <summary>
    ''' Rebuilds _settingsTable with one default row per column of pReportTable. Nothing is written
    ''' to the database here, and the class fields keep their values; the arguments only fill the
    ''' row fields.
    ''' </summary>
    Public Function SaveSettings(ByVal pReportTable As DataTable, ByVal pRepid As Integer, ByVal pRepFrmid As Integer, ByVal pRepName As String) As Boolean
        Dim blnRetrunValue As Boolean = False
        Dim drw As DataRow
        Dim x As Integer = 0 ' Column index

        Try
            ' The schema has to be rebuilt before rows are added, because NewRow needs the
            ' rep_setup columns. If that fails, no row is added and False is returned.
            If ResetSettingTable() Then

                ' Populate _settingTable, so it can be saved into database
                Select Case pRepid
                    ' Report 100 and every other report fill their rows the same way in these two
                    ' branches, so a change in one branch is not seen in the other.
                    Case 100
                        For Each col As DataColumn In pReportTable.Columns
                            drw = _settingsTable.NewRow
                            ' rep_id, rep_frm_id, rep_name, col_name, col_caption, col_visible, col_summ, col_index, col_width, col_formula
                            drw("rep_id") = pRepid
                            drw("rep_frm_id") = pRepFrmid
                            drw("rep_name") = pRepName

                            ' The caption starts as the column name itself, and the user can
                            ' change it later in the property grid.
                            drw("col_name") = col.ColumnName
                            drw("col_caption") = col.ColumnName

                            ' A column name with an underscore is saved hidden. For example, AC_ID
                            ' gets col_visible 0 and ACCOUNT gets 1.
                            If col.ColumnName.Contains("_") Then
                                drw("col_visible") = "0"
                            Else
                                drw("col_visible") = "1"
                            End If

                            ' Get calculation opt, true for SUM
                            If col.DataType.Name.ToUpper.Contains("DOUBLE") Then
                                ' Only columns typed Double default to SUM. Int32 and Decimal
                                ' columns start with no calculation, because their type names do
                                ' not contain DOUBLE.
                                drw("col_summ") = "SUM"
                            Else
                                drw("col_summ") = ""
                            End If

                            drw("col_dtype") = col.DataType.Name
                            ' Indexes run 0, 1, 2 in the source column order. For example, AC_ID,
                            ' ACCOUNT and AMOUNT get 0, 1 and 2, and only AMOUNT is summed.
                            drw("col_index") = x
                            ' Every column starts 110 pixels wide. UpdateSettingColumnWidth
                            ' changes the width later.
                            drw("col_width") = 110
                            drw("col_formula") = "" ' No formula for SQL Data automatically extracted columns.
                            ' Columns set nowhere here, such as col_exp_index, col_formula_f and
                            ' col_omit_flag, take the defaults ResetSettingTable gave them.
                            drw("col_repeat") = "1"
                            x += 1
                            _settingsTable.Rows.Add(drw)
                        Next
                    Case Else
                        For Each col As DataColumn In pReportTable.Columns
                            drw = _settingsTable.NewRow
                            ' rep_id, rep_frm_id, rep_name, col_name, col_caption, col_visible, col_summ, col_index, col_width, col_formula
                            drw("rep_id") = pRepid
                            drw("rep_frm_id") = pRepFrmid
                            drw("rep_name") = pRepName

                            drw("col_name") = col.ColumnName
                            drw("col_caption") = col.ColumnName

                            If col.ColumnName.Contains("_") Then
                                drw("col_visible") = "0"
                            Else
                                drw("col_visible") = "1"
                            End If

                            ' Get calculation opt, true for SUM
                            If col.DataType.Name.ToUpper.Contains("DOUBLE") Then
                                ' Same rule as the first branch: only Double columns start with
                                ' SUM.
                                drw("col_summ") = "SUM"
                            Else
                                drw("col_summ") = ""
                            End If

                            drw("col_dtype") = col.DataType.Name
                            drw("col_index") = x
                            drw("col_width") = 110
                            drw("col_formula") = "" ' No formula for SQL Data automatically extracted columns.
                            drw("col_repeat") = "1"
                            x += 1
                            _settingsTable.Rows.Add(drw)
                        Next
                End Select
                ' True means the in-memory table was rebuilt. SaveSettingChild must run to store
                ' it.
                blnRetrunValue = True
            End If
        Catch ex As System.Exception
            blnRetrunValue = False
            MessageBox.Show("[Interface {SaveSettings}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drw = Nothing
        End Try
        Return blnRetrunValue
    End Function

    ''' <summary>
    ''' Drops all rows and columns of _settingsTable and recreates the columns from the live
    ''' rep_setup definition, so the in-memory columns follow the database table.
    ''' </summary>
    Private Function ResetSettingTable() As Boolean
        Dim blnRetrunValue As Boolean = False

        Try
            ' Reset Datatabel
            _settingsTable.Reset()

            ' Add Columns and set DataTypes to Columns
            Dim ColType As String

            ' SHOW COLUMNS returns one row per table column. Only its field, type and default
            ' values are read here.
            For Each dr As DataRow In Services.ExecuteQuery("SHOW COLUMNS FROM `REP_SETUP`;", CONN).Tables(0).Rows
                ' The first three letters of the database type choose the .NET type. For example,
                ' int(11) gives INT and varchar(50) gives VAR.
                ColType = Mid(dr("type").ToString.ToUpper, 1, 3)
                Select Case ColType
                    Case "INT", "DOU", "DEC"
                        ' INT, DOUBLE and DECIMAL columns are all held as Integer here, and a null
                        ' default becomes 0.
                        _settingsTable.Columns.Add(dr("field").ToString, GetType(Integer)).DefaultValue = IIf(IsDBNull(dr("default")), 0, dr("default"))
                    Case Else
                        ' Every other type is held as String, and a null default becomes a single
                        ' space.
                        _settingsTable.Columns.Add(dr("field").ToString, GetType(String)).DefaultValue = IIf(IsDBNull(dr("default")), " ", dr("default"))
                End Select
            Next

            ' True only after every column was added. A failure part way leaves the table with the
            ' columns added so far.
            blnRetrunValue = True
        Catch ex As System.Exception
            blnRetrunValue = False
            MessageBox.Show("[Interface {ResetSettingTable}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return blnRetrunValue
    End Function

    ''' <summary>
    ''' Appends one settings row for a column not yet in the settings, using the same visibility and
    ''' SUM rules as SaveSettings.
    ''' </summary>
    Public Sub AddColumn(ByVal pColumn As DataColumn, ByVal pRepid As Integer, ByVal pRepFrmid As Integer, ByVal pRepName As String)
        Dim drw As DataRow
        ' The new index follows the existing row count. For example, a table with five rows gives
        ' the new column index 6.
        Dim indx As Integer = _settingsTable.Rows.Count + 1

        Try
            'pRepid, pRepFrmid, pRepName, pColumn.ColumnName, pColumn caption, col_visible, calculate, type, pColIndex, 110, "", "1"
            drw = _settingsTable.NewRow
            drw("rep_id") = pRepid
            drw("rep_frm_id") = pRepFrmid
            drw("rep_name") = pRepName

            drw("col_name") = pColumn.ColumnName
            drw("col_caption") = pColumn.ColumnName

            ' Underscore rule as in SaveSettings: a name like AC_ID starts hidden.
            If pColumn.ColumnName.Contains("_") Then
                drw("col_visible") = "0"
            Else
                drw("col_visible") = "1"
            End If


            ' Get calculation opt, true for SUM
            If pColumn.DataType.Name.ToUpper.Contains("DOUBLE") Then
                drw("col_summ") = "SUM"
            Else
                drw("col_summ") = ""
            End If

            drw("col_dtype") = pColumn.DataType.Name
            drw("col_index") = indx
            drw("col_width") = 110
            drw("col_formula") = ""
            ' Unlike SaveSettings, this sets formula_f, the omit flag and repeat itself, so the
            ' row does not depend on the database defaults.
            drw("col_formula_f") = ""
            drw("col_omit_flag") = "0"
            drw("col_repeat") = "1"

            ' The row lives only in memory until SaveSettingChild runs.
            _settingsTable.Rows.Add(drw)
        Catch ex As System.Exception
            ' A failure only shows a message. No row is added, and the caller gets no result to
            ' check.
            MessageBox.Show("[Interface {AddColumn}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drw = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Check rwo exist in settings table or not whose calumn is same as parameter
    ''' </summary>
    ''' <param name="pColumnName">Coulmn name to check row existance</param>
    ''' <returns>True when row exist in settings table whose col_name is mataching with parameter</returns>
    Public Function CheckSettingsRowExist(ByVal pColumnName As String) As Boolean
        Dim blnRow As Boolean = False
        Dim drwArr As DataRow()

        Try
            ' Matches col_name exactly as text. Comparison follows the table's CaseSensitive
            ' setting, which is False by default for a DataTable.
            drwArr = _settingsTable.Select("col_name='" & pColumnName & "'")
            ' True as soon as one row matches. Duplicate names also count as existing.
            blnRow = drwArr.Length > 0
        Catch ex As Exception
            blnRow = False
            MessageBox.Show("[Interface {CheckSettingsRowExist}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return blnRow
    End Function

    ''' <summary>
    ''' Check colum exist in data table or not.
    ''' </summary>
    ''' <param name="pColumnName">Column name to check header existance</param>
    ''' <returns>Retrun true when column exist in data table.</returns>
    Public Function CheckDataColumnExist(ByVal pColumnName As String, ByVal pReportTable As DataTable) As Boolean
        Dim blnColumn As Boolean = False

        Try
            ' Checks the data table's columns directly, not the settings rows, so it tells whether
            ' the data has the column, not whether it is configured.
            blnColumn = pReportTable.Columns.Contains(pColumnName)
        Catch ex As Exception
            blnColumn = False
            MessageBox.Show("[Interface {CheckDataColumnExist}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return blnColumn
    End Function

    ''' <summary>
    ''' Mark selected row to remove from report after normalize operation
    ''' </summary>
    ''' <param name="pColumnName">Column name to be remove</param>
    ''' <returns>Returns tue when column row successfully marked in setting table</returns>
    Public Function MarkSettingsRowToHide(ByVal pColumnName As String) As Boolean
        Dim blnRetrunValue As Boolean = False
        Dim drwARR As DataRow()

        Try
            ' Finds the settings row by its column name.
            drwARR = _settingsTable.Select("col_name='" & pColumnName & "'")

            If drwARR.Length > 0 Then
                ' Only the first matching row is flagged. FillPropertyData hides grid rows whose
                ' col_omit_flag is non-zero, and ResetMarkedSettingRows clears the flag again.
                drwARR(0).Item("col_omit_flag") = "1"
                ' AcceptChanges makes the edit part of the row's current values. The flag reaches
                ' the database only when SaveSettingChild writes the table.
                _settingsTable.AcceptChanges()
            End If

            ' Returns True even when no row matched the name.
            blnRetrunValue = True
        Catch ex As Exception
            blnRetrunValue = False
            MessageBox.Show("[Interface {MarkSettingsRowToRemove}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drwARR = Nothing
        End Try
        Return blnRetrunValue
    End Function

    Public Function UpdateSettingColumnPosition(ByVal pColNewIndex As Integer, ByVal pflx As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        Dim blnRowAdded As Boolean = False
        Dim drwRow() As DataRow

        Try
            With pflx
                ' Each grid column's position becomes the col_index of the settings row with the
                ' same name, and grid columns without a settings row are skipped. For example,
                ' moving AMOUNT from position 2 to 1 gives AMOUNT 1 and ACCOUNT 2.
                For x As Integer = 0 To .Cols.Count - 1
                    drwRow = _settingsTable.Select("col_name='" & .Cols(x).Name & "'")
                    If drwRow.Length > 0 Then drwRow(0).Item("col_index") = x
                Next
                _settingsTable.AcceptChanges()
                ' Saves at once by rewriting all rep_setup rows of the format, so a column move
                ' persists without a separate save.
                SaveSettingChild()

            End With

            blnRowAdded = True
        Catch ex As Exception
            blnRowAdded = False
            MessageBox.Show("[Interface {UpdateSettingColumnPosition}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drwRow = Nothing
        End Try
        Return blnRowAdded
    End Function

    Public Function UpdateSettingColumnWidth(ByVal pColumnName As String, ByVal pNewWidth As Integer) As Boolean
        Dim blnRowAdded As Boolean = False
        Dim drwRow() As DataRow

        Try
            drwRow = _settingsTable.Select("col_name='" & pColumnName & "'")
            ' Only an existing row is changed and saved. An unknown column name returns True with
            ' nothing written.
            If drwRow.Length > 0 Then
                drwRow(0).Item("col_width") = pNewWidth
                _settingsTable.AcceptChanges()
                ' Like the position update, this rewrites every rep_setup row of the format, not
                ' just the one that changed.
                SaveSettingChild() ' In order to keep new width this should be saved to database
            End If
            blnRowAdded = True
        Catch ex As Exception
            blnRowAdded = False
            MessageBox.Show("[Interface {UpdateSettingColumnWidth}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drwRow = Nothing
        End Try
        Return blnRowAdded
    End Function

    ''' <summary>
    ''' If seetings table has marked rows then resting that to normal state
    ''' </summary>
    ''' <returns>True when update execute successfully Or no update required</returns>
    Public Function ResetMarkedSettingRows() As Boolean
        Dim blnMarkExist As Boolean = False
        Dim drwArr As DataRow()

        Try
            ' Check exist or not
            drwArr = _settingsTable.Select("col_omit_flag='1'")
            If drwArr.Length > 0 Then
                For c As Integer = 0 To drwArr.Length - 1
                    ' Each flag goes back to "0", so FillPropertyData shows those rows again.
                    ' Nothing is saved to the database here.
                    drwArr(c).Item("col_omit_flag") = "0"
                    _settingsTable.AcceptChanges()
                Next
            End If
            ' True both after clearing and when no row was marked.
            blnMarkExist = True
        Catch ex As Exception
            blnMarkExist = False
            MessageBox.Show("[Interface {ResetMarkedSettingRows}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drwArr = Nothing
        End Try
        Return blnMarkExist
    End Function

    ''' <summary>
    ''' Get column caption for given column name
    ''' </summary>
    ''' <param name="pColumnName">Column name for which we need caption</param>
    ''' <returns>As string, caption of column</returns>
    Public Function GetColumnCaption(ByVal pColumnName As String) As String
        Dim strColCaption As String = ""
        Dim dRowArr As DataRow()

        Try
            dRowArr = _settingsTable.Select("col_name='" & pColumnName & "'")
            If dRowArr.Length > 0 Then
                ' The first match is used, and an unknown name gives "".
                strColCaption = dRowArr(0).Item("col_caption")
            End If
        Catch ex As Exception
            strColCaption = ""
            MessageBox.Show("[Interface {GetColumnCaption}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return strColCaption
    End Function

    ''' <summary>
    ''' Get column name whose caption is matching with sent parameter
    ''' </summary>
    ''' <param name="pColumnCaption">Caption for requesting column name</param>
    ''' <returns>As string, column name resect to sent caption</returns>
    Public Function GetColumnName(ByVal pColumnCaption As String) As String
        Dim strColName As String = ""
        Dim dRowArr As DataRow()

        Try
            ' An empty settings table skips the filter and returns "".
            If _settingsTable.Rows.Count > 0 Then
                ' Reverse lookup by caption. If two rows share a caption, the first in table order
                ' wins. LoadEntries uses this to turn group captions into column names, so a
                ' caption with no row, such as NONE, gives "".
                dRowArr = _settingsTable.Select("col_caption='" & pColumnCaption & "'")
                If dRowArr.Length > 0 Then
                    strColName = dRowArr(0).Item("col_name")
                End If
            End If
        Catch ex As Exception
            strColName = ""
            MessageBox.Show("[Interface {GetColumnName}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return strColName
    End Function

    ''' <summary>
    ''' Get Calculation type for given column
    ''' </summary>
    ''' <param name="pColumnName">Column name to get calculation type</param>
    ''' <returns>Calculation type for given column</returns>
    Public Function GetColumnCalulationType(ByVal pColumnName As String) As String
        Dim strColCaption As String = ""
        Dim drArr() As DataRow

        Try
            If _settingsTable.Rows.Count > 0 Then
                drArr = _settingsTable.Select("col_name='" & pColumnName & "'")
                If drArr.Length > 0 Then
                    ' Returns col_summ as held in memory, such as SUM, AVG, COUNT, CONCAT or
                    ' blank. The total helpers compare only its first three letters.
                    strColCaption = drArr(0).Item("col_summ")
                End If
            End If
        Catch ex As Exception
            strColCaption = ""
            MessageBox.Show("[Interface {GetColumnCalulationType}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return strColCaption
    End Function

    ''' <summary>
    ''' Get formulae for given column
    ''' </summary>
    ''' <param name="pColumnName">Column name to get formulae</param>
    ''' <returns>As string, formulae mathing with column name</returns>
    Public Function GetColumnFormula(ByVal pColumnName As String) As String
        Dim strColCaption As String = ""
        Dim drArr() As DataRow

        Try
            drArr = _settingsTable.Select("col_name='" & pColumnName & "'")
            If drArr.Length > 0 Then
                ' The formula is trimmed, and an unknown column gives "".
                strColCaption = drArr(0).Item("col_formula").ToString.Trim
            End If
        Catch ex As Exception
            strColCaption = ""
            MessageBox.Show("[Interface {GetColumnFormula}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return strColCaption
    End Function

    ''' <summary>
    ''' Get Flex Grid column index for given column name
    ''' </summary>
    ''' <param name="pColumnName">Column name to get index</param>
    ''' <param name="pflx">Flex grid in which serach will execute</param>
    ''' <returns>Integer value index of column</returns>
    Public Function GetColumnIndex(ByVal pColumnName As String, ByVal pflx As C1.Win.C1FlexGrid.C1FlexGrid) As Integer
        Dim intIndex As Integer = -1

        Try
            ' Looks up the grid column by name. A missing name throws inside the grid and is
            ' turned into -1 after a message box.
            intIndex = pflx.Cols(pColumnName).Index
        Catch ex As Exception
            intIndex = -1
            MessageBox.Show("[Interface {GetColumnIndex}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return intIndex
    End Function

    ''' <summary>
    ''' Get Column SQL Data Type based on settings stored datatype
    ''' </summary>
    ''' <param name="pColumnName">Column name</param>
    ''' <returns>To return datatype for sent column from settings</returns>
    Public Function GetColumnDataType(ByVal pColumnName As String) As String
        Dim strColType As String = ""
        Dim drRowArr() As DataRow

        Try
            drRowArr = _settingsTable.Select("col_name='" & pColumnName & "'")
            If drRowArr.Length > 0 Then
                ' Returns the type name as SaveSettings stored it, a .NET name such as Double,
                ' Int32 or String. Callers compare its first three letters.
                strColType = drRowArr(0)("col_dtype").ToString.Trim
            End If
        Catch ex As Exception
            strColType = ""
            MessageBox.Show("[Interface {GetColumnDataType @1}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drRowArr = Nothing
        End Try
        Return strColType
    End Function

    ''' <summary>
    ''' Get column data type stored in database for given column and report format
    ''' </summary>
    ''' <param name="pColumnName">Column name for whitch this functionality require</param>
    ''' <param name="pRepfrmid">Report format id for which report is executed</param>
    ''' <returns>Data type name saved for the column</returns>
    Public Function GetColumnDataType(ByVal pColumnName As String, ByVal pRepfrmid As Integer) As String
        Dim FlCalType As String = ""
        Dim strExecQuery As String = "" ' STRING FOR EXEUCTABLE QUERY
        Dim dr As MySqlDataReader = Nothing 'MySqlDataReader to read record from table


        Try
            ' Same lookup against the saved rep_setup rows. CalculateExpression uses this overload
            ' with the saved format id.
            strExecQuery = "select col_dtype from rep_setup where (rep_frm_id=" & pRepfrmid & ") and (col_name=@col_name);"
            Using cmd As New MySqlCommand(strExecQuery, CONN)
                cmd.Parameters.AddWithValue("@col_name", pColumnName)
                dr = cmd.ExecuteReader()
                While dr.Read
                    If Not IsDBNull(dr.IsDBNull(0)) Then
                        FlCalType = dr.GetString("col_dtype")
                    End If
                End While
            End Using
        Catch ex As System.Exception
            FlCalType = ""
            MessageBox.Show("[Interface {GetColumnDataType @2}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(dr) Then dr.Close()
        End Try
        Return FlCalType
    End Function

    ''' <summary>
    ''' Get repeat property of column from setting table
    ''' </summary>
    ''' <param name="pColumnName">Column name for which property value rtequired</param>
    ''' <returns>True if column value to repeat weher ever cosistency will break, False, column will visivle for only one like if SQL is providing fields in such a way</returns>
    Public Function GetColumnRepeatMode(ByVal pColumnName As String) As Boolean
        Dim blnMode As Boolean = False
        Dim drRowArr() As DataRow

        Try
            drRowArr = _settingsTable.Select("col_name='" & pColumnName & "'")
            If drRowArr.Length > 0 Then
                ' Val of "1" is 1, which gives True. "0", blank or an unknown column gives False.
                blnMode = Val(drRowArr(0)("col_repeat")) = 1
            End If
        Catch ex As Exception
            blnMode = False
            MessageBox.Show("[Interface {GetColumnRepeatMode @1}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drRowArr = Nothing
        End Try
        Return blnMode
    End Function

    ''' <summary>
    ''' Using this function functionality, column property is controle that same values should be display for all records in report or not
    ''' </summary>
    ''' <param name="pColumnName">Column name for whitch this functionality require</param>
    ''' <param name="pRepfrmid">Report format id for which report is executed</param>
    ''' <returns>Return property of printing mode, Flase representate requestecolum print once for presented index, True represented column will print in all records</returns>
    Public Function GetColumnRepeatMode(ByVal pColumnName As String, ByVal pRepfrmid As Integer) As Boolean
        ' Starts True, so an unknown column, a null value or a read error means the value repeats.
        ' This is the opposite default of the in-memory overload.
        Dim blnRepeatMode As Boolean = True
        Dim strExecQuery As String = "" ' STRING FOR EXEUCTABLE QUERY
        Dim dr As MySqlDataReader = Nothing 'MySqlDataReader to read record from table

        Try
            strExecQuery = "select col_repeat from rep_setup where (rep_frm_id=" & pRepfrmid & ") and (col_name=@col_name);"
            Using cmd As New MySqlCommand(strExecQuery, CONN)
                cmd.Parameters.AddWithValue("@col_name", pColumnName)
                dr = cmd.ExecuteReader()
                While dr.Read
                    If Not dr.IsDBNull(0) Then
                        ' Val reads the stored text as a number, so "1" gives True and "0" gives
                        ' False.
                        blnRepeatMode = Val(dr.GetString("col_repeat")) = 1
                    End If
                End While
            End Using
        Catch ex As System.Exception
            blnRepeatMode = True
            MessageBox.Show("[Interface {GetColumnRepeatMode @2}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Closed in Finally so the shared connection is free for the next query.
            If Not IsNothing(dr) Then dr.Close()
        End Try
        Return blnRepeatMode
    End Function

    ''' <summary>
    ''' Releases the settings table, the helper and the inherited resources, and ignores any
    ''' exception. Every other method uses the connection or the settings table, so none of them
    ''' should be called after this.
    ''' </summary>
    Public Sub Close()
        Try
            _settingsTable.Dispose()
            ' The helper is cast to GARRETRA.Core.ObjectDisposeClass to reach Dispose. If the cast
            ' throws, the inherited Dispose is skipped, but Finally still closes the connection.
            CType(Services, GARRETRA.Core.ObjectDisposeClass).Dispose()
            Dispose()
        Catch ex As Exception
        Finally
            ' The connection is closed whatever happened above, unless it is already closed.
            If Not CONN.State = ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Get required column value for selected record
    ''' </summary>
    ''' <param name="pPrimeryKey">Primary key value for requested record</param>
    ''' <param name="pDATA">DataTable from where we require data</param>
    ''' <param name="pColName">Column name whose values we need</param>
    ''' <returns></returns>
    Public Function GetColumValue(ByVal pPrimeryKey As Integer, ByVal pDATA As DataTable, ByVal pColName As String) As String
        Dim strVal As String = ""
        Dim strQuery As String = ""
        Dim drArr() As DataRow

        Try
            ' An empty table returns "" without filtering.
            If pDATA.Rows.Count > 0 Then
                ' AUTO_PRI is compared as text, so key 3 gives the filter AUTO_PRI='3'.
                ' CalculateExpression passes its row counter here.
                drArr = pDATA.Select("AUTO_PRI='" & pPrimeryKey.ToString & "'")
                If drArr.Length > 0 Then
                    ' The first match is used, and its value is trimmed. A pColName not in the
                    ' table raises, and "" is returned after a message.
                    strVal = drArr(0)(pColName).ToString.Trim
                End If
            End If
        Catch ex As Exception
            strVal = ""
            MessageBox.Show("[Interface {GetColumValue}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drArr = Nothing
        End Try
        Return strVal
    End Function


    ''' <summary>
    ''' This function remove report format saved in database table
    ''' </summary>
    ''' <param name="pRepfrmid">Report format id for that this operation requested</param>
    ''' <returns>Return true when operation successfully executed</returns>
    ''' <remarks></remarks>
    Public Function DeleteReportFormat(ByVal pRepfrmid As Integer) As Boolean
        Dim bln As Boolean
        Dim strExecQuery As String = "" ' Store sql query string

        Try
            ' The second button, No, is the default, so pressing Enter does not delete. Answering
            ' No returns False without touching the database.
            If MessageBox.Show("Are you sure you want to delete this report format?", My.Application.Info.Title & " - Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The child setup rows are removed first. The master row is deleted only after
                ' that delete reports success, and True needs both deletes to succeed.
                strExecQuery = "delete from rep_setup where (rep_frm_id=" & pRepfrmid & ");"
                If Services.ExecuteQuery(strExecQuery, True, CONN) Then
                    strExecQuery = "delete from rep_master where (TrnasID=" & pRepfrmid & ");"
                    If Services.ExecuteQuery(strExecQuery, True, CONN) Then
                        bln = True
                        ' The success message appears only after both deletes.
                        MessageBox.Show("Report format has been deleted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            bln = False
            MessageBox.Show("[Interface {DeleteReportFormat}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return bln
    End Function

    ''' <summary>
    ''' Set column for property grid setting grid
    ''' </summary>
    ''' <param name="FLX_PRO">Property grid for setting columns</param>
    ''' <returns>Returns true when required columns has been added to settings grid</returns>
    ''' <remarks></remarks>
    Public Function SetGrdColumns(ByVal FLX_PRO As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        Dim bln As Boolean = False
        Dim intVisibleCont As Integer = 0

        Try
            With FLX_PRO
                ' Reset grid to header row only
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                .Cols.Fixed = 0
                Dim x As Integer = 0
                If SettingsTable.Columns.Count > 0 Then
                    For Each col As DataColumn In SettingsTable.Columns
                        ' One grid column per settings column, named after it, so later code can
                        ' address cells by column name.
                        x = .Cols.Add.Index
                        .Cols(x).Name = col.ColumnName
                        Select Case col.ColumnName.ToUpper
                            ' These bookkeeping columns stay in the grid, hidden, so
                            ' SavePropertySettings can still read their values from each row.
                            Case "REP_ID", "REP_FRM_ID", "REP_NAME", "COL_DTYPE", "COL_EXP_INDEX", "COL_FORMULA_F", "COL_OMIT_FLAG"

                                .Cols(x).Visible = False
                                .Cols(x).Caption = col.ColumnName

                            Case "COL_NAME"
                                .Cols(x).Caption = "Field"
                                .Cols(x).Width = 100
                            Case "COL_CAPTION"
                                .Cols(x).Caption = "Caption"
                                .Cols(x).Width = 110
                            Case "COL_VISIBLE"
                                .Cols(x).Caption = "Show"
                                ' A Boolean data type makes the grid show a checkbox, which
                                ' SavePropertySettings reads with GetCellCheck.
                                .Cols(x).DataType = GetType(Boolean)
                                .Cols(x).Width = 50
                            Case "COL_REPEAT"
                                .Cols(x).Caption = "Repeat"
                                .Cols(x).DataType = GetType(Boolean)
                                .Cols(x).Width = 50
                            Case "COL_SUMM"
                                .Cols(x).Caption = "Calculate"
                                .Cols(x).Width = 60
                            Case "COL_WIDTH"
                                .Cols(x).Caption = "Width"
                                ' An Integer data type makes the grid accept only numbers for the
                                ' width.
                                .Cols(x).DataType = GetType(Integer)
                                .Cols(x).Width = 60
                            Case "COL_FORMULA"
                                .Cols(x).Caption = "Expression"
                                .Cols(x).Width = 100
                            Case "COL_INDEX"
                                .Cols(x).Caption = "Index"
                                .Cols(x).Width = 50
                        End Select
                    Next

                    ' Set Last column width equals to Expression Colum, and after setign setting expression column, reduce it to accomendate other columns in fixed window
                    intVisibleCont = 0
                    ' Adds up the widths of visible columns other than the expression column.
                    ' Columns not named in the Select keep their default width and also count.
                    For v As Integer = 0 To .Cols.Count - 1
                        If .Cols(v).Visible Then
                            ' COL_FORMULA must exist. If the settings columns have no such column,
                            ' this lookup throws and the method returns False.
                            If Not v = .Cols("COL_FORMULA").Index Then intVisibleCont += .Cols(v).Width
                        End If
                    Next
                    ' The expression column takes the remaining width. If only the named columns
                    ' are visible, a grid 900 wide gives 900 − 480 − 20 = 400, where 480 is
                    ' 100+110+50+50+60+60+50.
                    .Cols("COL_FORMULA").Width = FLX_PRO.Width - intVisibleCont - 20
                    bln = True
                End If
            End With
        Catch ex As Exception
            bln = False
            MessageBox.Show("[Interface {SetGrdColumns}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return bln
    End Function

    ''' <summary>
    ''' Add fields from settings table to Properties grid and sets column editors
    ''' </summary>
    ''' <param name="FLX_PRO">Property grid object in which values will insert</param>
    ''' <returns>Return true when all values are inserted successfully</returns>
    ''' <remarks></remarks>
    Public Function FillPropertyData(ByVal FLX_PRO As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        Dim bln As Boolean = False
        Dim rwCont As Integer = 1

        Try
            With FLX_PRO
                ' One grid row per settings row below the header, so grid row n holds settings row
                ' n−1.
                .Rows.Count = SettingsTable.Rows.Count + 1

                For Each drwRow As DataRow In SettingsTable.Rows
                    For Each drwColumn As DataColumn In SettingsTable.Columns
                        ' Values insert to property grid cell
                        .Item(rwCont, drwColumn.ColumnName) = drwRow(drwColumn)

                        ' Get selected record column data type
                        Select Case Mid(drwRow("col_dtype").ToUpper, 1, 3)
                            ' Double and Int32 rows (DOU, INT) get a calculation dropdown. Every
                            ' other type gets none.
                            Case "DOU", "INT"
                                ' The leading space gives a blank choice for clearing a
                                ' calculation. The other entries are the names the total helpers
                                ' and Compute understand.
                                .GetCellRange(rwCont, .Cols("col_summ").Index, rwCont, .Cols("col_summ").Index).StyleNew.ComboList = " |SUM|AVG|COUNT"
                                ' Set DECIMAL and INTEGER data type field exe list
                                If drwRow("col_name").ToString.ToUpper.Contains("XPRE") Then
                                    ' A ComboList of "..." gives the cell an ellipsis button
                                    ' instead of a dropdown. Only columns whose name contains XPRE
                                    ' get it, which is how this class tells expression columns
                                    ' apart.
                                    .GetCellRange(rwCont, .Cols("col_formula").Index, rwCont, .Cols("col_formula").Index).StyleNew.ComboList = "..."
                                Else
                                    .GetCellRange(rwCont, .Cols("col_formula").Index, rwCont, .Cols("col_formula").Index).StyleNew.ComboList = ""
                                End If
                            Case Else
                                If drwRow("col_name").ToString.ToUpper.Contains("XPRE") Then
                                    .GetCellRange(rwCont, .Cols("col_formula").Index, rwCont, .Cols("col_formula").Index).StyleNew.ComboList = "..."
                                Else
                                    ' For plain text rows both editors are cleared, so neither a
                                    ' calculation nor an expression can be chosen.
                                    .GetCellRange(rwCont, .Cols("col_summ").Index, rwCont, .Cols("col_summ").Index).StyleNew.ComboList = ""
                                    .GetCellRange(rwCont, .Cols("col_formula").Index, rwCont, .Cols("col_formula").Index).StyleNew.ComboList = ""
                                End If
                        End Select
                    Next
                    ' Names with an underscore are hidden, the same rule that sets col_visible in
                    ' SaveSettings.
                    .Rows(rwCont).Visible = Not .GetDataDisplay(rwCont, "col_name").Contains("_")
                    ' This is special section that thre are some columns that are kept in report data collection but not visible to end user
                    ' in settings table those rows has marked them COL_OMIT_FLAG=1, so based on this rows will be kept hidden.
                    If .Rows(rwCont).Visible Then
                        ' A row still visible is hidden when its col_omit_flag is non-zero. Val of
                        ' blank is 0, so a blank flag keeps the row visible.
                        .Rows(rwCont).Visible = Val(.GetDataDisplay(rwCont, "col_omit_flag")) = 0
                    End If
                    rwCont += 1
                Next
            End With
            bln = True
        Catch ex As Exception
            bln = False
            MessageBox.Show("[Interface {FillPropertyData}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return bln
    End Function


    ''' <summary>
    ''' Save Property values to settings table.
    ''' </summary>
    ''' <param name="FLX_PRO">Property grid object from which values will extract</param>
    ''' <param name="pFormatName">As string, report format name</param>
    ''' <returns>Return true when values have been copied to settings table</returns>
    ''' <remarks></remarks>
    Public Function SavePropertySettings(ByVal FLX_PRO As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pFormatName As String, ByVal pSaveAS As Boolean, Optional ForceNameValidation As Boolean = True) As Boolean
        Dim blnRetrunValue As Boolean = False
        Dim drRow As DataRow

        Try
            ' A blank or whitespace-only name is refused with a message before anything is
            ' changed.
            If pFormatName.Trim.Length > 0 Then
                ' Check that fromat name is already exist or not
                If Not CheckFormatExist(Mid(pFormatName, 1, 25), pSaveAS, ForceNameValidation) Then
                    ' Existing rows are cleared only after the name check passes, so a refused
                    ' save leaves the settings table as it was.
                    SettingsTable.Rows.Clear()

                    With FLX_PRO
                        ' Grid row x, counting from 1, becomes one settings row. Row 0 is the
                        ' header.
                        For x As Integer = 1 To .Rows.Count - 1

                            ' Before adding, check it has formula or not
                            If Val(.GetDataDisplay(x, "col_exp_index")) > 0 Then
                                ' Based on index, compiled column formaule will be executed
                                ' Don't forget to update column type before proceed, even in case of edit in excution as user can change its definition
                                If .GetDataDisplay(x, "col_formula").Trim.Length > 0 Then  ' If expression is blank than its of no use and should be ignored.
                                    drRow = SettingsTable.NewRow

                                    For y As Integer = 0 To .Cols.Count - 1
                                        ' For calculated rows, both Show and Repeat come from the
                                        ' checkbox state as "1" or "0".
                                        If .Cols(y).Name.ToUpper = "COL_VISIBLE" Or .Cols(y).Name.ToUpper = "COL_REPEAT" Then
                                            If .GetCellCheck(x, y) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                                drRow(.Cols(y).Name) = "1"
                                            Else
                                                drRow(.Cols(y).Name) = "0"
                                            End If
                                        Else
                                            If .Cols(y).Name.ToUpper = "REP_NAME" Then
                                                ' Every row gets the format name being saved,
                                                ' trimmed and upper-cased, in place of its old
                                                ' rep_name.
                                                drRow(.Cols(y).Name) = pFormatName.ToUpper.Trim
                                            ElseIf .Cols(y).Name.ToUpper = "COL_EXP_INDEX" Then
                                                ' Val turns the shown index into a number, and blank
                                                ' text gives 0.
                                                drRow(.Cols(y).Name) = Val(.GetDataDisplay(x, y))
                                            Else
                                                ' Every other value is copied as its shown text,
                                                ' upper-cased, so a caption typed Net Amt is saved
                                                ' as NET AMT and numbers pass through unchanged.
                                                drRow(.Cols(y).Name) = .GetDataDisplay(x, y).ToUpper
                                            End If
                                        End If
                                    Next

                                    SettingsTable.Rows.Add(drRow)
                                End If
                            Else
                                drRow = SettingsTable.NewRow
                                For y As Integer = 0 To .Cols.Count - 1
                                    ' For ordinary rows only Show is read as a checkbox. Repeat is
                                    ' copied as shown text, upper-cased, and SaveSettingChild
                                    ' stores 1 for it only when that text is TRUE.
                                    If .Cols(y).Name.ToUpper = "COL_VISIBLE" Then
                                        If .GetCellCheck(x, y) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                            drRow(.Cols(y).Name) = "1"
                                        Else
                                            drRow(.Cols(y).Name) = "0"
                                        End If
                                    Else
                                        If .Cols(y).Name.ToUpper = "REP_NAME" Then
                                            drRow(.Cols(y).Name) = pFormatName.ToUpper.Trim
                                        ElseIf .Cols(y).Name.ToUpper = "COL_EXP_INDEX" Then
                                            drRow(.Cols(y).Name) = Val(.GetDataDisplay(x, y))
                                        Else
                                            drRow(.Cols(y).Name) = .GetDataDisplay(x, y).ToUpper
                                        End If
                                    End If
                                Next
                                SettingsTable.Rows.Add(drRow)
                            End If
                        Next
                    End With
                    ' True means only the in-memory table was rebuilt. The database stays
                    ' unchanged until SaveSettingMaser and SaveSettingChild run.
                    blnRetrunValue = True
                Else
                    blnRetrunValue = False
                    MessageBox.Show("A report with this template name already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                blnRetrunValue = False
                MessageBox.Show("Report name should not be blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            blnRetrunValue = False

            MessageBox.Show("[Interface {SavePropertySettings}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drRow = Nothing
        End Try
        Return blnRetrunValue
    End Function

    ''' <summary>
    ''' Read data from report table and filled report window with based on settings table information 
    ''' by extracting visible columns.
    ''' </summary>
    ''' <returns></returns>
    Public Function LoadEntries() As Boolean
        Dim retVAL As Boolean = False
        ' Starts at the last fixed row. Every header, register and total helper moves this cursor
        ' by reference, so each new row lands below the previous one.
        Dim LastrowIndxInReport As Integer = _flx.Rows.Fixed - 1
        Dim LastRowIndxInTable As Integer = 0
        ' Group captions are turned into column names once. A caption with no settings row, such
        ' as NONE, gives "".
        Dim colGrp2 As String = GetColumnName(_Grp2)
        Dim colGrp3 As String = GetColumnName(_Grp3)
        Dim drGrpRow() As DataRow
        Dim drRow() As DataRow
        Dim drTempTable As New DataTable
        ' Defaults used when _Grp1 matches none of the cases below: rows keyed by AC_ID and headed
        ' by ACCOUNT.
        Dim rowSrtByColNme As String = "AC_ID"
        Dim grpSrtByColNme As String = "ACCOUNT"
        Dim drCond() As DataRow
        Dim dtCOLUMNS As New DataTable
        Dim dtRows As New DataTable

        Try
            ' Drops every report row from an earlier load but keeps the fixed header rows.
            _flx.Rows.Count = _flx.Rows.Fixed

            ' Set colusmn for data retrieval
            Select Case _Grp1.ToUpper
                ' Each Group 1 caption chooses the key column that splits the rows and, where
                ' there is one, the column whose text heads each group. For example, BROKER keys
                ' on BR_ID and is headed by BROKER.
                Case "USER"
                    rowSrtByColNme = "USER_ID"
                    grpSrtByColNme = "USERNAME"
                Case "ITEM"
                    rowSrtByColNme = "ITEM_ID"
                    grpSrtByColNme = "ITEM"
                Case "ACCOUNT"
                    rowSrtByColNme = "AC_ID"
                    grpSrtByColNme = "ACCOUNT"
                Case "PARTY GROUP"
                    rowSrtByColNme = "AC_ID"
                    grpSrtByColNme = "PARTYGRP"
                Case "A/C WITH ADD"
                    rowSrtByColNme = "AC_ID"
                    grpSrtByColNme = "PARTYADD"
                Case "BROKER"
                    rowSrtByColNme = "BR_ID"
                    grpSrtByColNme = "BROKER"
                Case "BROKER WITH ADD"
                    rowSrtByColNme = "BR_ID"
                    grpSrtByColNme = "BROKERADD"
                Case "HASTE"
                    rowSrtByColNme = "HASTE_ID"
                    grpSrtByColNme = "HASTE"
                ' For these captions the key column is also the heading, so grpSrtByColNme stays
                ' blank and only the key is used.
                Case "CITY"
                    rowSrtByColNme = "CITY"
                    grpSrtByColNme = ""
                Case "STATE"
                    rowSrtByColNme = "STATE_ID"
                    grpSrtByColNme = "STATE"
                Case "AREA"
                    rowSrtByColNme = "AREA_ID"
                    grpSrtByColNme = "AREANAME"
                Case "BILL DATE"
                    rowSrtByColNme = "BILLDT"
                    grpSrtByColNme = ""
                Case "MONTH"
                    rowSrtByColNme = "MONTHS"
                    grpSrtByColNme = ""
                Case "TRANSACTION DATE"
                    rowSrtByColNme = "TRNDATE"
                    grpSrtByColNme = ""
                Case "POSTING DATE"
                    rowSrtByColNme = "POSTDATE"
                    grpSrtByColNme = ""
                Case "COMPANY"
                    rowSrtByColNme = "COSHRT"
                    grpSrtByColNme = ""
                Case "ITEM GROUP"
                    rowSrtByColNme = "ITEMGROUP"
                    grpSrtByColNme = ""
            End Select

            ' Redraw is off while rows are added, and Finally turns it back on whatever happens.
            _flx.Redraw = False


            If _Grp1Value.Trim.Length = 0 Then
                ' If group value is not pre-selected from disply combo, then
                ' Rember this section is sorted acording to Group 1 value
                ' While sorting is not by given field
                If grpSrtByColNme.Trim.Length > 0 Then
                    ' Sorting by the heading column before ToTable makes the distinct keys come
                    ' out in heading order, such as brokers by name rather than by id. ToTable
                    ' with True keeps one row per distinct key and heading pair.
                    _ReportDataTable.DefaultView.Sort = grpSrtByColNme
                    drTempTable = _ReportDataTable.DefaultView.ToTable(True, rowSrtByColNme, grpSrtByColNme)
                Else
                    _ReportDataTable.DefaultView.Sort = rowSrtByColNme
                    drTempTable = _ReportDataTable.DefaultView.ToTable(True, rowSrtByColNme)
                End If

                ' The progress bar range is the number of distinct keys, and it is stepped once
                ' per key below.
                _pProgressBar.Properties.Maximum = drTempTable.Rows.Count
                _pProgressBar.Text = 0

                For Each dr As DataRow In drTempTable.Rows
                    ' ===========================================================================================
                    ' FIRST ROw will be Index header
                    ' second and further will be row
                    ' ====================================================================================================================

                    drRow = _ReportTableWritable.Select(rowSrtByColNme & "='" & dr(rowSrtByColNme) & "'")

                    ' A key found in the source table but with no rows in the writable table
                    ' produces nothing.
                    If drRow.Length > 0 Then
                        ' Level 1 Grouping
                        If grpSrtByColNme.Trim.Length > 0 Then
                            ' The level-0 heading is the heading column's value for this key.
                            SetGrpHeader_0(dr(grpSrtByColNme), LastrowIndxInReport, grpSrtByColNme)
                        Else
                            ' With no heading column, only keys named here get a level-0 heading.
                            ' Rows keyed by BILLDT, TRNDATE or POSTDATE go straight to their
                            ' detail rows.
                            Select Case rowSrtByColNme.ToUpper
                                Case "MONTHS", "COSHRT", "ITEMGROUP", "TRANSACTION DATE", "POSTING DATE", "CITY"
                                    SetGrpHeader_0(dr(rowSrtByColNme), LastrowIndxInReport, rowSrtByColNme)
                            End Select

                        End If

                        ' This block WILL SORTS ON GROUP2 VALUES
                        ' So, level 2 grouping is executed sequencially
                        If Not _Grp2.ToUpper = "NONE" Then
                            If Not _Grp3.ToUpper = "NONE" Then
                                ' The distinct Group 2 values come from the whole writable table,
                                ' not only from this key's rows, so each non-blank value gets a
                                ' heading under every key.
                                _ReportTableWritable.DefaultView.Sort = colGrp2
                                dtCOLUMNS.Clear()
                                dtCOLUMNS = _ReportTableWritable.DefaultView.ToTable(True, colGrp2)

                                For Each row2 As DataRow In dtCOLUMNS.Rows
                                    ' Grouping for GROUP 2
                                    If row2(colGrp2).ToString.Trim.Length > 0 Then
                                        SetGrpHeader_1(row2(colGrp2), LastrowIndxInReport, colGrp2)
                                    End If

                                    dtRows.Clear()
                                    ' The distinct Group 3 values are likewise taken from the
                                    ' whole table, then narrowed by the filter below.
                                    _ReportTableWritable.DefaultView.Sort = colGrp3
                                    dtRows = _ReportTableWritable.DefaultView.ToTable(True, colGrp3)
                                    For Each row3 As DataRow In dtRows.Rows
                                        ' Rows must match the Group 3 value, the Group 2 value and
                                        ' the key at once. Only combinations that have rows get a
                                        ' heading, detail rows and a level-2 total.
                                        drCond = _ReportTableWritable.Select(colGrp3 & "='" & row3(colGrp3) & "' AND " & colGrp2 & "='" & row2(colGrp2) & "' AND " & rowSrtByColNme & "='" & dr(rowSrtByColNme) & "'")
                                        If drCond.Length > 0 Then
                                            ' Group 3 header
                                            SetGrpHeader_2(drCond(0)(colGrp3), LastrowIndxInReport, colGrp3)
                                            ' Create Register
                                            If Not _pSummary Then GenerateRegister(drCond, LastrowIndxInReport)
                                            ' Calculate total for group 3
                                            SetGrpTotal_2(drCond, LastrowIndxInReport)
                                        End If
                                    Next
                                    ' group 2 total
                                    SetGrpTotal_1(_ReportTableWritable.Select(rowSrtByColNme & "='" & dr(rowSrtByColNme) & "' AND " & colGrp2 & "='" & row2(colGrp2) & "'"), LastrowIndxInReport)
                                Next
                            Else
                                ' WHEN GROUP 3 IS NONE
                                ' RELATED SORTS WILL APPLY IN GORUP 3
                                _ReportTableWritable.DefaultView.Sort = colGrp2 & "," & rowSrtByColNme
                                dtCOLUMNS.Clear()
                                dtCOLUMNS = _ReportTableWritable.DefaultView.ToTable(True, colGrp2)

                                For Each row2 As DataRow In dtCOLUMNS.Rows
                                    ' With Group 3 off, each Group 2 value that has rows for this
                                    ' key gets a heading, detail rows and a level-1 total. Values
                                    ' without rows for this key are skipped.
                                    drCond = _ReportTableWritable.Select(colGrp2 & "='" & row2(colGrp2) & "' AND " & rowSrtByColNme & "='" & dr(rowSrtByColNme) & "'")
                                    If drCond.Length > 0 Then
                                        'Group 2 header
                                        SetGrpHeader_1(row2(colGrp2), LastrowIndxInReport, colGrp2)
                                        ' Create Register
                                        If Not _pSummary Then GenerateRegister(drCond, LastrowIndxInReport)
                                        ' Calculate total for group 2
                                        SetGrpTotal_1(drCond, LastrowIndxInReport)
                                    End If
                                Next
                            End If
                        Else
                            ' Create Register
                            If Not _pSummary Then GenerateRegister(drRow, LastrowIndxInReport)
                            ' Not sort for gropup
                            ' Sol TOTAL Will be calculated for level 2 (group by row header)
                            Select Case rowSrtByColNme.ToUpper
                                ' Both cases make the same call: one total row computed over all
                                ' writable rows with this key.
                                Case "MONTHS", "COSHRT", "ITEMGROUP", "TRANSACTION DATE", "POSTING DATE", "CITY"
                                    SetGrpTotal_0(rowSrtByColNme, dr(rowSrtByColNme), LastrowIndxInReport)
                                Case Else
                                    SetGrpTotal_0(rowSrtByColNme, dr(rowSrtByColNme), LastrowIndxInReport)
                            End Select
                        End If
                    End If
                    ' DoEvents lets the form repaint and the progress bar move during a long load,
                    ' but it also lets other UI events run in the middle of this loop.
                    _pProgressBar.PerformStep()
                    Application.DoEvents()
                Next
                ' The grand total covers every writable row and is added once, after all keys.
                SetGrandTotal(LastrowIndxInReport)
            Else
                ' ===========================================================================================
                ' FIRST ROw will be Index header
                ' second and further will be row
                ' ====================================================================================================================
                If grpSrtByColNme.Trim.Length > 0 Then
                    _ReportDataTable.DefaultView.Sort = grpSrtByColNme
                    drTempTable = _ReportDataTable.DefaultView.ToTable(True, rowSrtByColNme, grpSrtByColNme)
                Else
                    _ReportDataTable.DefaultView.Sort = rowSrtByColNme
                    drTempTable = _ReportDataTable.DefaultView.ToTable(True, rowSrtByColNme)
                End If

                _pProgressBar.Properties.Maximum = drTempTable.Rows.Count
                _pProgressBar.Text = 0

                ' Same traversal as the first branch but with no level-0 heading and no progress
                ' steps, because a chosen Group 1 value already names the group.
                For Each dr As DataRow In drTempTable.Rows
                    ' This section is sorted acording row index column
                    ' This is how data sorted and displayed in Report
                    drRow = _ReportTableWritable.Select(rowSrtByColNme & "='" & dr(rowSrtByColNme) & "'")

                    If drRow.Length > 0 Then
                        If Not _Grp2.ToUpper = "NONE" Then
                            ' This block WILL SORTS ON GROUP2 VALUES
                            ' So, level 2 grouping is executed sequencially
                            If Not _Grp3.ToUpper = "NONE" Then
                                ' If Group 3 is not equals to NONE meas, GROUP 3 and GROUP 2 WILL SORT ACCORDING _REPORTTABLE
                                ' AND  _REPORTTABLEWRITEABLE

                                dtCOLUMNS.Clear()
                                _ReportTableWritable.DefaultView.Sort = colGrp2
                                dtCOLUMNS = _ReportTableWritable.DefaultView.ToTable(True, colGrp2)

                                For Each row2 As DataRow In dtCOLUMNS.Rows
                                    ' Grouping for GROUP 2
                                    If row2(colGrp2).ToString.Trim.Length > 0 Then
                                        SetGrpHeader_1(row2(colGrp2), LastrowIndxInReport, colGrp2)
                                    End If

                                    dtRows.Clear()
                                    _ReportTableWritable.DefaultView.Sort = colGrp3
                                    dtRows = _ReportTableWritable.DefaultView.ToTable(True, colGrp3)
                                    For Each row3 As DataRow In dtRows.Rows
                                        drCond = _ReportTableWritable.Select(colGrp3 & "='" & row3(colGrp3) & "' AND " & colGrp2 & "='" & row2(colGrp2) & "' AND " & rowSrtByColNme & "='" & dr(rowSrtByColNme) & "'")
                                        If drCond.Length > 0 Then
                                            ' Group 3 header
                                            SetGrpHeader_2(drCond(0)(colGrp3), LastrowIndxInReport, colGrp3)
                                            ' Create Register
                                            If Not _pSummary Then GenerateRegister(drCond, LastrowIndxInReport)
                                            ' Calculate total for group 3
                                            SetGrpTotal_2(drCond, LastrowIndxInReport)
                                        End If
                                    Next
                                    ' group 2 total
                                    SetGrpTotal_1(_ReportTableWritable.Select(rowSrtByColNme & "='" & dr(rowSrtByColNme) & "' AND " & colGrp2 & "='" & row2(colGrp2) & "'"), LastrowIndxInReport)
                                Next
                            Else
                                ' WHEN GROUP 3 IS NONE
                                ' RELATED SORTS WILL APPLY IN GORUP 3
                                dtCOLUMNS.Clear()
                                _ReportTableWritable.DefaultView.Sort = colGrp2
                                dtCOLUMNS = _ReportTableWritable.DefaultView.ToTable(True, colGrp2)
                                'Group 2 header
                                For Each row2 As DataRow In dtCOLUMNS.Rows
                                    ' The Group 2 column name is put in square brackets in this
                                    ' filter, so names with spaces or symbols still parse here.
                                    drCond = _ReportTableWritable.Select("[" & colGrp2 & "]='" & row2(colGrp2) & "' AND " & rowSrtByColNme & "='" & dr(rowSrtByColNme) & "'")
                                    If drCond.Length > 0 Then
                                        'Group 2 header
                                        SetGrpHeader_1(row2(colGrp2), LastrowIndxInReport, colGrp2)
                                        ' Create Register
                                        If Not _pSummary Then GenerateRegister(drCond, LastrowIndxInReport)
                                        ' Calculate total for group 2
                                        SetGrpTotal_1(drCond, LastrowIndxInReport)
                                    End If
                                Next
                            End If
                        Else
                            ' GROUP 2 IS NONE, THIS IS CASE OF RAWS.. HERE EACH ROW COVERS ONE RECORD
                            ' Create Register
                            If Not _pSummary Then GenerateRegister(drRow, LastrowIndxInReport)
                            ' NO Grouping needed
                            SetGrpTotal_0(rowSrtByColNme, dr(rowSrtByColNme), LastrowIndxInReport)
                        End If
                    End If
                Next
                SetGrandTotal(LastrowIndxInReport)
            End If

            ' The key or heading column is hidden once loading is done, because its value already
            ' appears in the heading rows.
            If grpSrtByColNme.Trim.Length > 0 Then
                _flx.Cols(grpSrtByColNme).Visible = False
            Else
                _flx.Cols(rowSrtByColNme).Visible = False
            End If

            ' TO Detect column visiblity for summary report after load
            If _pSummary Then
                ' The summary view keeps only columns with a numeric calculation. Columns whose
                ' calculation is blank or CONCAT are hidden.
                With _flx
                    For i As Integer = 0 To .Cols.Count - 1
                        Select Case GetColumnCalulationType(.Cols(i).Name).ToUpper.Trim
                            Case "", "CONCAT"
                                .Cols(i).Visible = False
                        End Select
                    Next
                End With
                ' The innermost active group column is then shown. Its cell in each summary line
                ' still holds the heading text that the totals were written over, so it labels the
                ' line.
                If Not _Grp3 = "NONE" Then
                    _flx.Cols(colGrp3).Visible = True
                    _flx.Cols(colGrp2).Visible = False
                    If grpSrtByColNme.Trim.Length > 0 Then
                        _flx.Cols(grpSrtByColNme).Visible = False
                    End If
                ElseIf Not _Grp2 = "NONE" Then
                    _flx.Cols(colGrp2).Visible = True
                    If grpSrtByColNme.Trim.Length > 0 Then
                        _flx.Cols(grpSrtByColNme).Visible = False
                    End If
                Else
                    If grpSrtByColNme.Trim.Length > 0 Then
                        _flx.Cols(grpSrtByColNme).Visible = True
                    End If
                End If
            Else
                'TO Detect column visiblity of Details report after load
                If Not _Grp2 = "NONE" Then
                    ' The detail view hides the group columns, because their values are already
                    ' shown in the heading rows.
                    _flx.Cols(colGrp2).Visible = False
                End If

                If Not _Grp3 = "NONE" Then
                    _flx.Cols(colGrp3).Visible = False
                End If
            End If
            retVAL = True
        Catch ex As Exception
            retVAL = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadEntries", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The temporary tables are disposed, redraw is restored and the progress text reset,
            ' even when the load failed.
            dtCOLUMNS.Dispose()
            dtRows.Dispose()
            _flx.Redraw = True
            drRow = Nothing
            drGrpRow = Nothing
            drCond = Nothing
            drTempTable.Dispose()
            _pProgressBar.Text = 0
        End Try
        Return retVAL
    End Function

    ''' <summary>
    ''' Adds a heading row for a level-0 group and moves the caller's row cursor onto it.
    ''' </summary>
    Private Sub SetGrpHeader_0(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal pColName As String)
        Try
            '*************************************GROUP HEADER*************************************
            If pColName.ToUpper = "MONTHS" Then
                ' MONTHS values keep only their third word split on spaces, so "A B C" gives "C".
                ' A value with fewer than three words raises, and only a message is shown.
                pHeader = pHeader.Split(" ")(2)
            Else
                ' Other values show § as " - ", so "NAME§CITY" becomes "NAME - CITY".
                pHeader = pHeader.Replace("§", " - ")
            End If
            With _flx
                pLastRow = .Rows.Add.Index
                For x As Integer = 0 To .Cols.Count - 1
                    ' The same upper-cased text goes into every column. With AllowMerging on the
                    ' row, the grid can join equal neighbouring cells into one band when its merge
                    ' mode allows.
                    .Item(pLastRow, x) = pHeader.ToUpper.Trim
                Next
                ' Level-0 and level-1 headings drop their borders, while level-2 headings keep
                ' them.
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font("Tahoma", 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Rows(pLastRow).AllowMerging = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpHeader_0", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the Group 2 heading row, with the same text rules and styling as level 0.
    ''' </summary>
    Private Sub SetGrpHeader_1(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal colName As String)
        Try
            '*************************************GROUP 2 HEADER*************************************
            If colName.ToUpper = "MONTHS" Then
                pHeader = pHeader.Split(" ")(2)
            Else
                pHeader = pHeader.Replace("§", " - ")
            End If
            With _flx
                pLastRow = .Rows.Add.Index
                For x As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, x) = pHeader.ToUpper.Trim
                Next
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font("Tahoma", 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Rows(pLastRow).AllowMerging = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpHeader_1", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the Group 3 heading row. It is bold and left-aligned like the others, but its borders
    ''' are left unchanged.
    ''' </summary>
    Private Sub SetGrpHeader_2(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal pColName As String)
        Try
            '*************************************GROUP 3 HEADER*************************************
            If pColName.ToUpper = "MONTHS" Then
                pHeader = pHeader.Split(" ")(2)
            Else
                pHeader = pHeader.Replace("§", " - ")
            End If
            With _flx
                pLastRow = .Rows.Add.Index
                For x As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, x) = pHeader.ToUpper.Trim
                Next
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font("Tahoma", 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Rows(pLastRow).AllowMerging = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpHeader_2", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the total row for one key. Its totals come from DataTable.Compute over the writable
    ''' table filtered to that key, while levels 1 and 2 add up the rows passed to them.
    ''' </summary>
    Private Sub SetGrpTotal_0(ByVal field As String, ByVal fieldValue As String, ByRef pLastRow As Integer)
        Dim TotalValue As Double = 0
        Dim strExecTemp As String = ""
        Try
            If _ReportTableWritable.Rows.Count > 0 Then
                With _flx
                    ' In summary mode no row is added, so the totals go into the row at pLastRow,
                    ' normally the heading just written, and heading and totals share one line.
                    If Not _pSummary Then
                        pLastRow = .Rows.Add.Index
                    End If
                    For i As Integer = 0 To .Cols.Count - 1
                        strExecTemp = GetColumnCalulationType(_flx.Cols(i).Name) ' As string, property for column calculation e.g. SUM
                        If strExecTemp.Trim.Length > 0 Then
                            ' CONCAT columns (CON) get a blank cell. Any other type is passed to
                            ' Compute as the aggregate name.
                            Select Case Mid(strExecTemp, 1, 3).ToUpper
                                Case "CON"
                                    ' NOT to attampt for concat opration as its calculation on record defined
                                    .Item(pLastRow, i) = ""
                                Case Else
                                    'compute(expr,filter)
                                    TotalValue = _ReportTableWritable.Compute(strExecTemp & "([" & _flx.Cols(i).Name & "])", field & "='" & fieldValue & "'")
                                    ' The stored data type sets the format: Double or Decimal use
                                    ' _DesimalFormat, and anything else is rounded to a whole
                                    ' number with "0".
                                    Select Case Mid(GetColumnDataType(_flx.Cols(i).Name), 1, 3).ToUpper
                                        Case "DOU", "DEC"
                                            .Item(pLastRow, i) = TotalValue.ToString(_DesimalFormat)
                                        Case Else
                                            .Item(pLastRow, i) = TotalValue.ToString("0")
                                    End Select
                            End Select
                        End If
                    Next
                    ' Total rows are never merged, so equal totals in nearby columns stay
                    ' separate.
                    .Rows(pLastRow).AllowMerging = False
                    ' Merging shold not work for total rows in all status
                    .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                    ' Both the row above and the total row get borders on both sides, framing the
                    ' block that ends here.
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font("Tahoma", 10, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpTotal_0", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the total row for one Group 2 block, computed in code from the rows in pdRow.
    ''' </summary>
    Private Sub SetGrpTotal_1(ByVal pdRow() As DataRow, ByRef pLastRow As Integer)
        Dim TotalValue As Double = 0.0
        Dim strExecTemp As String = ""

        Try
            If _ReportTableWritable.Rows.Count > 0 Then
                With _flx
                    ' In summary mode a new row is added only when Group 3 is active, because the
                    ' Group 3 totals already took over their own heading rows. Without Group 3,
                    ' this total goes into the Group 2 heading row.
                    If Not _pSummary Then
                        pLastRow = .Rows.Add.Index
                    Else
                        If Not _Grp3 = "NONE" Then
                            pLastRow = .Rows.Add.Index
                        End If
                    End If
                    For i As Integer = 0 To .Cols.Count - 1
                        TotalValue = 0.0
                        strExecTemp = GetColumnCalulationType(_flx.Cols(i).Name) ' As string, property for column calculation e.g. SUM
                        If strExecTemp.Trim.Length > 0 Then
                            Select Case Mid(strExecTemp, 1, 3).ToUpper
                                Case "CON"
                                    ' NOT to attampt for concat opration as its calculation on record defined
                                    .Item(pLastRow, i) = ""
                                ' AVG divides the sum by the row count. For example, 100, 250 and
                                ' 50 give 400 / 3, shown as 133.33 with "0.00".
                                Case "AVG"
                                    ' When average required
                                    TotalValue = 0
                                    For x As Integer = 0 To pdRow.Count - 1
                                        ' Val takes the leading number of each value's text, so
                                        ' blanks and non-numeric text count as 0.
                                        TotalValue += Val(pdRow(x)(.Cols(i).Name))
                                    Next
                                    TotalValue /= pdRow.Count
                                Case "COU"
                                    ' When count required
                                    TotalValue = pdRow.Count
                                ' SUM and any other type add up the values, so 100 + 250 + 50
                                ' gives 400.
                                Case Else
                                    For x As Integer = 0 To pdRow.Count - 1
                                        TotalValue += Val(pdRow(x)(.Cols(i).Name))
                                    Next
                            End Select

                            ' Same formatting rule as level 0, based on the stored data type.
                            Select Case Mid(GetColumnDataType(_flx.Cols(i).Name), 1, 3).ToUpper
                                Case "DOU", "DEC"
                                    .Item(pLastRow, i) = TotalValue.ToString(_DesimalFormat)
                                Case Else
                                    .Item(pLastRow, i) = TotalValue.ToString("0")
                            End Select
                        End If
                    Next
                    .Rows(pLastRow).AllowMerging = False
                    ' Merging shold not work for total rows in all status
                    .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font("Tahoma", 10, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpTotal_1", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the total row for one Group 3 block, using the same AVG, COUNT and SUM rules as level
    ''' 1.
    ''' </summary>
    Private Sub SetGrpTotal_2(ByVal pdRow() As DataRow, ByRef pLastRow As Integer)
        Dim TotalValue As Double = 0.0
        Dim strExecTemp As String = ""

        Try
            If _ReportTableWritable.Rows.Count > 0 Then
                With _flx
                    ' In summary mode no row is added, so the totals overwrite the Group 3 heading
                    ' row.
                    If Not _pSummary Then
                        pLastRow = .Rows.Add.Index
                    End If
                    For i As Integer = 0 To .Cols.Count - 1
                        TotalValue = 0.0
                        strExecTemp = GetColumnCalulationType(_flx.Cols(i).Name) ' As string, property for column calculation e.g. SUM
                        If strExecTemp.Trim.Length > 0 Then
                            Select Case Mid(strExecTemp, 1, 3).ToUpper
                                Case "CON"
                                    ' NOT to attampt for concat opration as its calculation on record defined
                                    .Item(pLastRow, i) = ""
                                Case "AVG"
                                    ' When average required
                                    TotalValue = 0
                                    For x As Integer = 0 To pdRow.Count - 1
                                        TotalValue += Val(pdRow(x)(.Cols(i).Name))
                                    Next
                                    ' Divides by the number of rows in this Group 3 block only.
                                    TotalValue /= pdRow.Count
                                Case "COU"
                                    ' When count required
                                    TotalValue = pdRow.Count
                                Case Else
                                    For x As Integer = 0 To pdRow.Count - 1
                                        TotalValue += Val(pdRow(x)(.Cols(i).Name))
                                    Next
                            End Select
                            Select Case Mid(GetColumnDataType(_flx.Cols(i).Name), 1, 3).ToUpper
                                Case "DOU", "DEC"
                                    .Item(pLastRow, i) = TotalValue.ToString(_DesimalFormat)
                                Case Else
                                    .Item(pLastRow, i) = TotalValue.ToString("0")
                            End Select
                        End If
                    Next
                    .Rows(pLastRow).AllowMerging = False
                    ' Merging shold not work for total rows in all status
                    .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font("Tahoma", 10, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpTotal_2", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a final row with totals over all writable rows, after every group has been written.
    ''' </summary>
    Private Sub SetGrandTotal(ByRef pLastRow As Integer)
        Dim intLastRowPoint As Integer = pLastRow
        Dim RowTotal As Double = 0.0
        Dim TotalValue As Double = 0.0
        Dim strExecTemp As String = ""

        Try
            If _ReportTableWritable.Rows.Count > 0 Then
                With _flx
                    ' Adds a row in both summary and detail mode.
                    pLastRow = .Rows.Add.Index
                    For i As Integer = 0 To .Cols.Count - 1
                        RowTotal = 0.0

                        strExecTemp = GetColumnCalulationType(_flx.Cols(i).Name) ' As string, property for column calculation e.g. SUM
                        If strExecTemp.Trim.Length > 0 Then
                            Select Case Mid(strExecTemp, 1, 3).ToUpper
                                ' Calculation values starting with 0 or 1 are skipped, leaving the
                                ' cell empty.
                                Case "0", "1"
                                    'Don't caluclate total for number field (visiblity chek or repeat check)
                                Case "CON"
                                    ' NOT to attampt for concat opration as its calculation on record defined
                                    .Item(pLastRow, i) = ""
                                Case Else
                                    'compute(expr,filter)
                                    RowTotal = _ReportTableWritable.Compute(strExecTemp & "([" & _flx.Cols(i).Name & "])", "")
                                    Select Case Mid(GetColumnDataType(_flx.Cols(i).Name), 1, 3).ToUpper
                                        Case "DOU", "DEC"
                                            .Item(pLastRow, i) = RowTotal.ToString(_DesimalFormat)
                                        Case Else
                                            .Item(pLastRow, i) = RowTotal.ToString("0")
                                    End Select
                            End Select
                        End If
                    Next
                    .Rows(pLastRow).AllowMerging = False
                    ' Merging shold not work for total rows in all status
                    .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font("Tahoma", 10, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrandTotal", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the detail rows in pDROW to the grid, one grid row per data row. Consecutive rows of
    ''' the same transaction leave out their non-repeating values.
    ''' </summary>
    Private Function GenerateRegister(ByVal pDROW() As DataRow, ByRef pLastRow As Integer) As Boolean
        Dim NowTransaction As Integer = 0
        Dim UseRepeat As Boolean = False

        Try
            If pDROW.Length > 0 Then
                With _flx
                    ' All rows are added in one call. pLastRow must be the last grid row before
                    ' this call, because each record then moves it down by one onto the rows just
                    ' added.
                    .Rows.Add(pDROW.Length)
                    For rInx As Integer = 0 To pDROW.Length - 1
                        pLastRow += 1  ' Row index is incremented for each record
                        ' TRNAS_ID tracks the transaction. For ids 5, 5 and 7, the first row is
                        ' written in full, the second only in repeating columns, and the third in
                        ' full again.
                        If Not NowTransaction = Val(pDROW(rInx)("TRNAS_ID")) Then
                            UseRepeat = False
                            NowTransaction = Val(pDROW(rInx)("TRNAS_ID"))
                        Else
                            UseRepeat = True
                        End If

                        For p As Integer = 0 To .Cols.Count - 1
                            ' The first record of each call is written in full, whatever its
                            ' TRNAS_ID.
                            If rInx > 0 Then
                                If UseRepeat Then
                                    ' On rows that continue a transaction, non-repeating columns
                                    ' stay empty, so values that belong to the whole transaction
                                    ' are shown once.
                                    If GetColumnRepeatMode(.Cols(p).Name) Then
                                        ' The type comes from the source table's column, not the
                                        ' settings: DOU/DEC, INT, DAT and STR prefixes are
                                        ' written, and others such as Boolean are not. Every grid
                                        ' column must exist in that table, or the register stops
                                        ' with False.
                                        Select Case Mid(pDROW(rInx).Table.Columns(.Cols(p).Name).DataType.Name.ToUpper, 1, 3)
                                            Case "DOU", "DEC" ' Decimal 
                                                ' Alignment is set on the whole column's style each
                                                ' time one of its cells is written.
                                                .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                                .Item(pLastRow, p) = Val(pDROW(rInx)(.Cols(p).Name)).ToString(_DesimalFormat)
                                            Case "INT" ' Integer
                                                .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                                .Item(pLastRow, p) = Val(pDROW(rInx)(.Cols(p).Name)).ToString("0")
                                            Case "DAT" 'Date
                                                .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                                ' Dates show the first 10 characters of their text
                                                ' form.
                                                .Item(pLastRow, p) = Mid(pDROW(rInx)(.Cols(p).Name).ToString, 1, 10)
                                            Case "VAR", "CHA", "STR" ' String
                                                .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                                .Cols(p).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                                                Select Case .Cols(p).Name.ToUpper
                                                    Case "REFAC"
                                                        If pDROW(rInx)(.Cols(p).Name).ToString.Contains("§") Then
                                                            ' REFAC values that hold § are split in two: the
                                                            ' first part trimmed, then a line break and the
                                                            ' second part in proper case unless it is blank. For
                                                            ' example, "NAME§north side" becomes "NAME", a new
                                                            ' line, then "North Side".
                                                            .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(0).Trim + IIf(pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(1).Trim.Length = 0, "", vbCrLf & StrConv(pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(1), VbStrConv.ProperCase))
                                                        Else
                                                            .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Trim
                                                        End If
                                                    Case "TALLIED"
                                                        ' TALLIED is shown as a checkbox: exactly "1" is
                                                        ' checked, and anything else is unchecked.
                                                        If pDROW(rInx)(.Cols(p).Name).ToString = "1" Then
                                                            ' If value is 1, that means user need check mark in flex grid
                                                            .SetCellCheck(pLastRow, p, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                                        Else
                                                            .SetCellCheck(pLastRow, p, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                                        End If
                                                    Case Else
                                                        .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Trim
                                                End Select
                                        End Select
                                    End If
                                Else
                                    ' If value of REPEATE is false
                                    Select Case Mid(pDROW(rInx).Table.Columns(.Cols(p).Name).DataType.Name.ToUpper, 1, 3)
                                        Case "DOU", "DEC" ' Decimal 
                                            .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                            .Item(pLastRow, p) = Val(pDROW(rInx)(.Cols(p).Name)).ToString(_DesimalFormat)
                                        Case "INT" ' Integer
                                            .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                            .Item(pLastRow, p) = Val(pDROW(rInx)(.Cols(p).Name)).ToString("0")
                                        Case "DAT" 'Date
                                            .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                            .Item(pLastRow, p) = Mid(pDROW(rInx)(.Cols(p).Name).ToString, 1, 10)
                                        Case "VAR", "CHA", "STR" ' String
                                            .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                            .Cols(p).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                                            Select Case .Cols(p).Name.ToUpper
                                                Case "REFAC"
                                                    If pDROW(rInx)(.Cols(p).Name).ToString.Contains("§") Then
                                                        .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(0).Trim + IIf(pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(1).Trim.Length = 0, "", vbCrLf & StrConv(pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(1), VbStrConv.ProperCase))
                                                    Else
                                                        .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Trim
                                                    End If
                                                Case "TALLIED"
                                                    If pDROW(rInx)(.Cols(p).Name).ToString = "1" Then
                                                        ' If value is 1, that means user need check mark in flex grid
                                                        .SetCellCheck(pLastRow, p, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                                    Else
                                                        .SetCellCheck(pLastRow, p, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                                    End If
                                                Case Else
                                                    .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Trim
                                            End Select
                                    End Select
                                End If
                            Else
                                ' First row insert all coulmn values
                                Select Case Mid(pDROW(rInx).Table.Columns(.Cols(p).Name).DataType.Name.ToUpper, 1, 3)
                                    ' The first record uses the same type rules, with no repeat
                                    ' check.
                                    Case "DOU", "DEC" ' Decimal 
                                        .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                        .Item(pLastRow, p) = Val(pDROW(rInx)(.Cols(p).Name)).ToString(_DesimalFormat)
                                    Case "INT" ' Integer
                                        .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                        .Item(pLastRow, p) = Val(pDROW(rInx)(.Cols(p).Name)).ToString("0")
                                    Case "DAT" 'Date
                                        .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                        .Item(pLastRow, p) = Mid(pDROW(rInx)(.Cols(p).Name).ToString, 1, 10)
                                    Case "VAR", "CHA", "STR" ' String
                                        .Cols(p).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                        .Cols(p).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                                        Select Case .Cols(p).Name.ToUpper
                                            Case "REFAC"
                                                If pDROW(rInx)(.Cols(p).Name).ToString.Contains("§") Then
                                                    .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(0).Trim + IIf(pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(1).Trim.Length = 0, "", vbCrLf & StrConv(pDROW(rInx)(.Cols(p).Name).ToString.Split("§")(1), VbStrConv.ProperCase))
                                                Else
                                                    .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Trim
                                                End If
                                            Case "TALLIED"
                                                If pDROW(rInx)(.Cols(p).Name).ToString = "1" Then
                                                    ' If value is 1, that means user need check mark in flex grid
                                                    .SetCellCheck(pLastRow, p, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                                Else
                                                    .SetCellCheck(pLastRow, p, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                                End If
                                            Case Else
                                                .Item(pLastRow, p) = pDROW(rInx)(.Cols(p).Name).ToString.Trim
                                        End Select
                                End Select
                            End If
                        Next
                    Next
                    ' True only after all rows are written. An empty pDROW returns False, because
                    ' the function value starts False.
                    GenerateRegister = True
                End With

            End If
        Catch ex As Exception
            GenerateRegister = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GenerateRegister", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return GenerateRegister
    End Function

    Public Sub AddContextMenus(ByVal pContxtMenu As ContextMenuStrip, ByVal pColName As String, ByVal pCaption As String, ByVal pVisible As Boolean, ByVal pEditable As Boolean)
        Dim mnuItem As ToolStripMenuItem

        Try
            ' Only DELROW and DELCOL create items, and any other name adds nothing. Each item is
            ' named after pColName because flx_context_menu_click chooses its action by that name.
            Select Case pColName.ToUpper
                Case "DELROW"
                    mnuItem = pContxtMenu.Items.Add(pCaption, Nothing, AddressOf flx_context_menu_click)
                    mnuItem.Name = pColName
                    mnuItem.Checked = False
                    mnuItem.ToolTipText = "Click here to remove selected rows"
                    ' pEditable decides whether the item can be clicked.
                    mnuItem.Enabled = pEditable
                Case "DELCOL"
                    mnuItem = pContxtMenu.Items.Add(pCaption, Nothing, AddressOf flx_context_menu_click)
                    mnuItem.Name = pColName
                    mnuItem.Checked = False
                    mnuItem.ToolTipText = "Click here to remove current column data"
                    mnuItem.Enabled = pEditable
            End Select
        Catch ex As Exception
            MessageBox.Show("[Interface {AddContextMenus}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    Private _ColumnName As String = ""
    Private _ColumnString As String = ""

    Public Sub AddDynamicContextMenus(ByVal pContxtMenu As ContextMenuStrip, ByVal pColumnString As String, ByVal pColumnName As String, ByVal pEditable As Boolean)
        Dim mnuItem As ToolStripMenuItem

        Try
            ' The column and value are kept in fields because the click handler receives only the
            ' menu item. RemoveContainedData reads them later.
            _ColumnName = pColumnName
            _ColumnString = pColumnString
            ' Remove current datarow remove menu, because this is not blank row.
            pContxtMenu.Items.Remove(pContxtMenu.Items("DELSELDATA"))
            pContxtMenu.Items.Remove(pContxtMenu.Items("DELNOTSELDATA"))

            ' Remove default remove row and remove cell menus option from context menu, as this section is clicked on data cell only
            If pContxtMenu.Items.Count > 2 Then
                ' When the menu has more than two items, the third one is removed. Which item that
                ' is depends on how the caller built the menu.
                pContxtMenu.Items.RemoveAt(2)
            End If
            pContxtMenu.Items.Add("-")

            ' The item text shows the column's caption rather than its internal name, both
            ' upper-cased with the value.
            mnuItem = pContxtMenu.Items.Add("Delete data from " & GetColumnCaption(_ColumnName).ToUpper & " that like " & pColumnString.ToUpper, Nothing, AddressOf flx_context_menu_click)
            mnuItem.Name = "DELSELDATA"
            mnuItem.Checked = False
            mnuItem.ToolTipText = "Click here to remove the data that is '" & pColumnString & "'"
            mnuItem.Enabled = pEditable

            mnuItem = pContxtMenu.Items.Add("Delete data from " & GetColumnCaption(_ColumnName).ToUpper & " that not like " & pColumnString.ToUpper, Nothing, AddressOf flx_context_menu_click)
            mnuItem.Name = "DELNOTSELDATA"
            mnuItem.Checked = False
            mnuItem.ToolTipText = "Click here to remove the data that is not like '" & pColumnString & "'"
            mnuItem.Enabled = pEditable

        Catch ex As Exception
            MessageBox.Show("[Interface {AddDynamicContextMenus}]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub


    Public Sub flx_context_menu_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnuSender As ToolStripMenuItem

        Try
            mnuSender = CType(sender, System.Windows.Forms.ToolStripMenuItem)
            ' Chooses the action by item name. DELSELDATA removes rows equal to the stored value,
            ' DELNOTSELDATA removes rows not equal to it, and exceptions are ignored.
            Select Case mnuSender.Name.ToUpper
                Case "DELROW"
                    RemoveSelRows()
                Case "DELCOL"
                    RemoveSelColData()
                Case "DELSELDATA"
                    RemoveContainedData(False)
                Case "DELNOTSELDATA"
                    RemoveContainedData(True)
            End Select

        Catch ex As Exception

        Finally
            mnuSender = Nothing
        End Try
    End Sub

    Private Sub RemoveSelRows()
        Dim flx As C1.Win.C1FlexGrid.C1FlexGrid

        Try
            flx = _flx
            With flx
                ' Only grid rows are removed. The data tables are left as they were, so the next
                ' LoadEntries brings these rows back.
                For Each drwRow As C1.Win.C1FlexGrid.Row In .Rows.Selected
                    .Rows.Remove(drwRow)
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - RemoveSelRows", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub RemoveSelColData()
        Dim _colIndex As Integer = 0

        Try
            With _flx
                _colIndex = .Col
                ' Blanks the current column in every non-fixed row, totals included. This changes
                ' the display only.
                For rWhitelblTotal As Integer = .Rows.Fixed To .Rows.Count - 1
                    .Item(rWhitelblTotal, _colIndex) = ""
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - RemoveSelColData", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub RemoveContainedData(ByVal notChecking As Boolean)
        Dim drRow() As DataRow

        Try
            ' Both the stored column and the value must be non-blank, otherwise an information
            ' message is shown.
            If _ColumnName.Trim.Length > 0 And _ColumnString.Trim.Length > 0 Then
                If notChecking Then
                    ' For column ACCOUNT and value CASH, True keeps only the CASH rows and False
                    ' removes them. Values are compared as text.
                    drRow = _ReportDataTable.Select(_ColumnName & "<>'" & _ColumnString & "'")
                    If drRow.Length > 0 Then
                        For x As Integer = 0 To drRow.Length - 1
                            _ReportDataTable.Rows.Remove(drRow(x))
                        Next

                        _ReportDataTable.AcceptChanges()
                        ' The writable table is filtered the same way. The grid is reloaded only
                        ' when both tables had matching rows.
                        drRow = _ReportTableWritable.Select(_ColumnName & "<>'" & _ColumnString & "'")
                        If drRow.Length > 0 Then
                            For x As Integer = 0 To drRow.Length - 1
                                _ReportTableWritable.Rows.Remove(drRow(x))
                            Next

                            _ReportTableWritable.AcceptChanges()
                            ' LoadEntries rebuilds the whole grid from the reduced tables,
                            ' including group headings and totals.
                            LoadEntries()
                        End If
                    End If
                Else
                    drRow = _ReportDataTable.Select(_ColumnName & "='" & _ColumnString & "'")
                    If drRow.Length > 0 Then
                        For x As Integer = 0 To drRow.Length - 1
                            _ReportDataTable.Rows.Remove(drRow(x))
                        Next
                        _ReportDataTable.AcceptChanges()
                        drRow = _ReportTableWritable.Select(_ColumnName & "='" & _ColumnString & "'")
                        If drRow.Length > 0 Then
                            For x As Integer = 0 To drRow.Length - 1
                                _ReportTableWritable.Rows.Remove(drRow(x))
                            Next

                            _ReportTableWritable.AcceptChanges()
                            LoadEntries()
                        End If
                    End If
                End If
            Else
                MessageBox.Show("There is no column referred to remove the data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Any exception, such as a column missing from either table, is reported with this
            ' fixed message rather than the exception text.
            MessageBox.Show("Dynamic columns cann't be used for data removal.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            drRow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Calculate expression for fields, which are declared as calculated field from setting from
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CalculateExpression()
        Dim dtFilds As New DataTable
        Dim strExpression As String = "" ' Expression column value to be execute
        Dim intIndex As Integer = 1 ' As its integer field for deepslection used as prime key auto increment and PK_I is
        ' used as reference for calulation columns, index value starts from 1
        Dim arrCon As String()

        Try
            ' Get All fields whose data is calulation or result of exprssion
            dtFilds = GetFormulaFields(_REP_FRM_ID)

            ' Add Calculation field to data table.
            If dtFilds.Rows.Count > 0 Then
                ' For each saved calculated column whose bracketed source columns all exist in the
                ' writable table, a new column is added to that table. A name already present
                ' makes Add throw and ends the method.
                For Each drRow As DataRow In dtFilds.Rows
                    ' The check uses col_formula, the plain expression, not the form split by
                    ' semicolons.
                    If CheckFormulaColumnExist(drRow("col_formula"), _ReportTableWritable) Then
                        ' Normalization required data might not exist
                        Select Case Mid(GetColumnDataType(drRow("col_name"), _REP_FRM_ID), 1, 3)
                            ' STR-typed results become String columns defaulting to " ", and all
                            ' others become Double columns defaulting to 0.
                            Case "STR"
                                _ReportTableWritable.Columns.Add(drRow("col_name"), GetType(String)).DefaultValue = " "
                            Case Else
                                _ReportTableWritable.Columns.Add(drRow("col_name"), GetType(Double)).DefaultValue = 0
                        End Select
                    End If
                Next
            End If


            ' Execute forulae to evalute expression according index order
            ' ===========================================================================
            ' This section of code, execute formulae for calculation
            '   This process is completed in two parts, firset all forlumae are extracted from table
            ' {fields whose data is result of expression has been indexed in col_formua column)
            ' Second compute function is executed to get value for given expression
            ' ===========================================================================
            For Each drw As DataRow In _ReportTableWritable.Rows
                ' Extract all columns whose cacluation is based on given expression
                For Each col As DataColumn In _ReportTableWritable.Columns
                    ' Every column whose name contains XPRE is recomputed for every row, and its
                    ' formatted expression is read from the database again each time.
                    If col.ColumnName.ToUpper.Contains("XPRE") Then
                        ' Formatted expression has delimator(;) between each part
                        Dim strFormula As String = GetFormattedColumnExpression(col.ColumnName, _REP_FRM_ID)
                        ' Guards against Nothing before the string checks below.
                        If strFormula Is Nothing Then strFormula = ""
                        strExpression = strFormula

                        ' CONCAT expressions build text. "CONCAT([A])+CONCAT([B])" becomes
                        ' "[A];[B]" after the replaces, and row values AB and CD give "AB CD "
                        ' with a trailing space.
                        Select Case strExpression.ToUpper.Contains("CONCAT")
                            Case True
                                strExpression = strExpression.Replace("CONCAT", "").Replace("(", "").Replace(")", "").Replace("+", ";").Replace("*", ";").Replace("-", ";").Replace("/", ";")
                                arrCon = strExpression.Split(";")
                                Dim strNameBuild As String = ""
                                For p As Integer = 0 To arrCon.Length - 1
                                    ' Values are looked up by AUTO_PRI equal to intIndex, so the
                                    ' n-th row of the table has to carry AUTO_PRI n.
                                    strNameBuild &= GetColumValue(intIndex, _ReportTableWritable, arrCon(p).Replace("[", "").Replace("]", "")) & " "
                                Next
                                drw.Item(col) = strNameBuild
                            Case Else
                                ' Other expressions are evaluated by Compute on the single row
                                ' with AUTO_PRI equal to intIndex. Math.Round rounds to a whole
                                ' number, halves to even, before formatting: 2 × 6.25 = 12.5
                                ' becomes 12, shown as 12.00 with "0.00".
                                drw.Item(col) = Math.Round(Val(_ReportTableWritable.Compute(strExpression, "AUTO_PRI=" & intIndex.ToString & ""))).ToString(_DesimalFormat)
                        End Select
                    End If
                Next
                ' intIndex counts rows in table order, starting at 1.
                intIndex += 1
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - CalculateExpression", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            arrCon = Nothing
            dtFilds.Dispose()
        End Try
    End Sub

    Public Sub GetColSelCalculations(ByVal pColName As String, ByVal plblCtrl As DevExpress.XtraEditors.LabelControl)
        ' Holds the month span for dates and the average for numbers.
        Dim _Months As Double = 0
        Dim _Count As Integer = 0
        Dim _Total As Double = 0.0
        Dim lblString As String = ""
        Dim sDate As Date
        Dim eDate As Date

        Try
            With _flx
                ' Figures are computed only when more than one row is selected. Otherwise the
                ' label shows zero for average, count and sum.
                If .Rows.Selected.Count > 1 Then
                    For rWhitelblTotal As Integer = .Rows.Fixed To .Rows.Count - 1
                        If .Rows(rWhitelblTotal).Selected Then
                            ' The type comes from the in-memory settings, and only its first three
                            ' letters are compared.
                            lblString = Mid(GetColumnDataType(pColName), 1, 3).ToUpper
                            If Not lblString = "DAT" Then
                                If lblString = "INT" OrElse lblString = "DOU" OrElse lblString = "DEC" Then
                                    ' Zero values are neither counted nor summed. Selecting 10, 0
                                    ' and 30 gives Count 2, Sum 40 and Average 20.
                                    If Not Val(.GetDataDisplay(rWhitelblTotal, pColName)) = 0 Then
                                        _Count += 1
                                        _Total += Val(.GetDataDisplay(rWhitelblTotal, pColName))
                                    End If
                                Else
                                    ' NO code required to execut
                                End If
                            Else
                                ' For date columns every selected row is counted. The first sets
                                ' the start date and each later one overwrites the end date, so
                                ' the span runs from the first to the last selected row in grid
                                ' order.
                                _Count += 1
                                lblString = "DAT"
                                If _Count = 1 Then
                                    sDate = Date.Parse(.GetDataDisplay(rWhitelblTotal, pColName))
                                Else
                                    eDate = Date.Parse(.GetDataDisplay(rWhitelblTotal, pColName))
                                End If
                            End If
                        End If
                    Next

                    If _Count > 0 Then
                        Select Case lblString
                            Case "DAT"
                                ' Whole months and days between the start and end dates are shown,
                                ' along with the count of selected rows.
                                _Months = DateDiff(DateInterval.Month, sDate, eDate)
                                _Total = DateDiff(DateInterval.Day, sDate, eDate)
                                plblCtrl.Text = "Months: " & _Months.ToString(0) & "  Count: " & _Count.ToString("0") & "  Days: " & _Total.ToString(0)

                            ' INT columns show whole numbers. Double and Decimal columns use
                            ' _DesimalFormat.
                            Case "INT"
                                _Months = _Total / _Count
                                plblCtrl.Text = "Average: " & _Months.ToString("0") & "  Count: " & _Count.ToString("0") & "  Sum: " & _Total.ToString("0")
                            Case Else
                                _Months = _Total / _Count
                                plblCtrl.Text = "Average: " & _Months.ToString(_DesimalFormat) & "  Count: " & _Count.ToString("0") & "  Sum: " & _Total.ToString(_DesimalFormat)
                        End Select
                    Else
                        ' Text columns count nothing, so the label is cleared.
                        plblCtrl.Text = ""
                    End If
                Else
                    plblCtrl.Text = "Average: " & _Months.ToString(_DesimalFormat) & "  Count: " & _Count.ToString("0") & "  Sum: " & _Total.ToString(_DesimalFormat)
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
End Class
