' Loads the data behind an item ledger report and returns True or False from each step instead of
' throwing, showing a message box whenever a step fails. GetCompanyData fills the report header
' with company details. GetData fetches the ledger rows into DTBLE_DATA. WriteDataTable then
' copies those rows into DTBLE_LEDGER with a running row number and a balance. GetData has to run
' before WriteDataTable, because the copy reads DTBLE_DATA and needs its INWARD and OUTWARD
' columns.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports DevExpress.LookAndFeel
Imports MySql.Data.MySqlClient
Partial Public Class itemledgrform
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Looks up the master company linked through MasterCoID first. If there is none, it uses the
    ''' company's own row instead. It returns True only when a header row was found.
    ''' </summary>
    Private Function GetCompanyData() As Boolean
        Dim bln_retr As Boolean = False
        Dim strSqlStmt As String = ""

        Try
            ' Reset removes both rows and columns, so each fill rebuilds the schema from the
            ' query's aliases.
            DTBLE_COMPANY.Reset()
            strSqlStmt = "SELECT MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1, MAIN_CO.CoStreetRd AS ADD2, MAIN_CO.CoOthers AS ADD3,IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE, MAIN_CO.CoPAN AS PAN_NO,MAIN_CO.CoTAN AS TAN_NO,MAIN_CO.CoStateTIN AS GST, MAIN_CO.CoCentralTIN AS CST,MAIN_CO.CoExciseNo AS EXCISE FROM companymaster SUB_CO INNER JOIN `companymaster` MAIN_CO ON (SUB_CO.MasterCoID = MAIN_CO.TrnasID) LEFT OUTER JOIN `citymaster` ON (MAIN_CO.CoCityCode = `citymaster`.TrnasID) LEFT OUTER JOIN `statemaster` ON (MAIN_CO.CoState = `statemaster`.TrnasID) WHERE(SUB_CO.TrnasID = @CoID);"

            Using _da_ledger_ As New MySqlDataAdapter(strSqlStmt, CONN)
                _da_ledger_.SelectCommand.Parameters.AddWithValue("@CoID", COMPANY_ID.ToString)
                _da_ledger_.Fill(DTBLE_COMPANY)
            End Using

            ' No rows means the inner join found no master company, so the second query reads the
            ' company row for COMPANY_ID directly.
            If DTBLE_COMPANY.Rows.Count = 0 Then
                DTBLE_COMPANY.Reset()
                strSqlStmt = "SELECT MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1,MAIN_CO.CoStreetRd AS ADD2, MAIN_CO.CoOthers AS ADD3,IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE, MAIN_CO.CoPAN AS PAN_NO,MAIN_CO.CoTAN AS TAN_NO,MAIN_CO.CoStateTIN AS GST, MAIN_CO.CoCentralTIN AS CST,MAIN_CO.CoExciseNo AS EXCISE FROM companymaster MAIN_CO LEFT OUTER JOIN citymaster ON (MAIN_CO.CoCityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (MAIN_CO.CoState = statemaster.TrnasID) WHERE (MAIN_CO.TrnasID = @CoID)"

                Using _da_ledger_ As New MySqlDataAdapter(strSqlStmt, CONN)
                    _da_ledger_.SelectCommand.Parameters.AddWithValue("@CoID", COMPANY_ID.ToString)
                    _da_ledger_.Fill(DTBLE_COMPANY)
                End Using
            End If
            bln_retr = (DTBLE_COMPANY.Rows.Count > 0)
        Catch ex As Exception
            bln_retr = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [LoadComapnyHead]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return bln_retr
    End Function
    Private Function GetData() As Boolean
        Dim blnRetValue As Boolean = False
        Try
            DTBLE_DATA.Reset()

            Using gRs As New GARRETRA.Reports.interface.GetResultSet
                ' DTBLE_DATA is replaced by the returned table, so the Reset above only clears the
                ' previous table. The filters come from the date text boxes and the GetWHERE,
                ' GetGROUPBY and GetORDERBY results.
                DTBLE_DATA = gRs.GetItemLedger(CONN, COMPANY_ID, txt_frm_dt.Text, txt_to_dt.Text, GetWHERE, GetGROUPBY, GetORDERBY)
            End Using

            ' An empty result counts as failure, so the caller gets False after the user is told.
            If DTBLE_DATA.Rows.Count = 0 Then
                MessageBox.Show("There are no transactions with specified manner.", My.Application.Info.Title & " - GetData", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                blnRetValue = True
            End If
        Catch ex As Exception
            blnRetValue = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetData", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
        End Try

        Return blnRetValue
    End Function
    ''' <summary>
    ''' Builds the writable ledger by copying DTBLE_DATA column by column and row by row. The
    ''' columns are added without checking whether they already exist.
    ''' </summary>
    Private Function WriteDataTable() As Boolean
        Dim blnRetValue As Boolean = False
        Dim _workingRow As DataRow = Nothing
        Const AUTO_PRI As String = "AUTO_PRI"
        Try
            ' AUTO_PRI numbers the copied rows 1, 2, 3 and so on. It is never in DTBLE_DATA, so
            ' the copy loop below never sets it.
            Dim dtc_autopri As New DataColumn(AUTO_PRI, GetType(Integer)) 'create datacolumn
            With dtc_autopri
                .Unique = True : .AutoIncrement = True : .AutoIncrementSeed = 1 : .AutoIncrementStep = 1
            End With
            DTBLE_LEDGER.Columns.Add(dtc_autopri)

            'create and add column to working datatable: each line's balance, its inward less its outward
            DTBLE_DATA.Columns.Add("BALANCE", GetType(Double), "INWARD - OUTWARD")

            ' BALANCE is copied as a plain Double column without its expression. A row with INWARD
            ' 10 and OUTWARD 4 is stored as 6 at the moment it is copied.
            For Each dtcItem As DataColumn In DTBLE_DATA.Columns
                DTBLE_LEDGER.Columns.Add(dtcItem.ColumnName, dtcItem.DataType)
            Next

            For Each dtrwdrow As DataRow In DTBLE_DATA.Rows
                _workingRow = DTBLE_LEDGER.NewRow()
                For Each dtcItem As DataColumn In DTBLE_DATA.Columns
                    _workingRow.Item(dtcItem.ColumnName) = dtrwdrow.Item(dtcItem.ColumnName)
                Next
                DTBLE_LEDGER.Rows.Add(_workingRow)
            Next

            ' Both tables are assigned before CalculateExpression runs.
            _SETTINGS.ReportDataTable = DTBLE_DATA
            _SETTINGS.ReportTableWritable = DTBLE_LEDGER
            _SETTINGS.CalculateExpression()
            blnRetValue = True
        Catch ex As Exception
            blnRetValue = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteDataTable", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            _workingRow = Nothing
        End Try

        Return blnRetValue
    End Function
End Class
