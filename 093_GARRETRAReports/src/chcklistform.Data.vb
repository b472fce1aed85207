' Builds the data behind the account checklist report. Company header details go into
' DTBLE_COMPANY, checklist rows into DTBLE_DATA, and a numbered writable copy into DTBLE_LEDGER,
' which is then handed to _SETTINGS. All three methods use the shared CONN connection.
' WriteDataTable reads DTBLE_DATA, so GetData must succeed before it is called. Each method
' reports its errors in a message box and returns False instead of throwing.
Imports GARRETRA.Reports.BASE.CONTROL
Imports System
Imports MySql.Data.MySqlClient
Imports GARRETRA.Reports.[interface]
Imports GARRETRA.Validator.Interface
Imports C1.Win.C1FlexGrid

Partial Public Class chcklistform
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' First treats COMPANY_ID as a sub-company and reads the header of its master company through
    ''' MasterCoID. If that finds no row, it reads the company with that ID directly. Returns True
    ''' only when one of the queries yields a row.
    ''' </summary>
    Private Function GetCompanyData() As Boolean

        Dim _hasdata As Boolean = False
        Dim cmdstr As String = ""
        Try
            DTBLE_COMPANY.Reset()
            ' City and state use outer joins with a single space substituted, so a company with no
            ' city or state still produces a row.
            cmdstr = "SELECT MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1, MAIN_CO.CoStreetRd AS ADD2, MAIN_CO.CoOthers AS ADD3,IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE, MAIN_CO.CoPAN AS PAN_NO,MAIN_CO.CoTAN AS TAN_NO,MAIN_CO.CoStateTIN AS GST, MAIN_CO.CoCentralTIN AS CST,MAIN_CO.CoExciseNo AS EXCISE FROM companymaster SUB_CO INNER JOIN `companymaster` MAIN_CO ON (SUB_CO.MasterCoID = MAIN_CO.TrnasID) LEFT OUTER JOIN `citymaster` ON (MAIN_CO.CoCityCode = `citymaster`.TrnasID) LEFT OUTER JOIN `statemaster` ON (MAIN_CO.CoState = `statemaster`.TrnasID) WHERE(SUB_CO.TrnasID =@COMPANY_ID);"
            Using _SqlDa As New MySqlDataAdapter(cmdstr, CONN)
                _SqlDa.SelectCommand.Parameters.AddWithValue("@COMPANY_ID", COMPANY_ID.ToString)
                _SqlDa.Fill(DTBLE_COMPANY)
            End Using
            If DTBLE_COMPANY.Rows.Count = 0 Then
                ' Reset clears the schema from the failed first fill before the fallback query
                ' fills the table again.
                DTBLE_COMPANY.Reset()
                cmdstr = "SELECT MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1,MAIN_CO.CoStreetRd AS ADD2, MAIN_CO.CoOthers AS ADD3,IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE, MAIN_CO.CoPAN AS PAN_NO,MAIN_CO.CoTAN AS TAN_NO,MAIN_CO.CoStateTIN AS GST, MAIN_CO.CoCentralTIN AS CST,MAIN_CO.CoExciseNo AS EXCISE FROM companymaster MAIN_CO LEFT OUTER JOIN citymaster ON (MAIN_CO.CoCityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (MAIN_CO.CoState = statemaster.TrnasID) WHERE (MAIN_CO.TrnasID =@COMPANY_ID)"
                Using _SqlDa As New MySqlDataAdapter(cmdstr, CONN)
                    _SqlDa.SelectCommand.Parameters.AddWithValue("@COMPANY_ID", COMPANY_ID.ToString)
                    _SqlDa.Fill(DTBLE_COMPANY)
                End Using
            End If
            _hasdata = (DTBLE_COMPANY.Rows.Count > 0)
        Catch ex As Exception
            _hasdata = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [LoadComapnyHead]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _hasdata

    End Function
    ''' <summary>
    ''' Builds the checklist query from the form's WHERE, GROUP BY, HAVING and ORDER BY parts and
    ''' the database prefix. An empty result shows an information message and returns False, so
    ''' later steps are skipped.
    ''' </summary>
    Private Function GetData() As Boolean
        Dim _hasdata As Boolean = False

        Try
            DTBLE_DATA.Reset()
            Using _GS As New GetResultSet
                ' DTBLE_DATA is replaced by the returned table, so the Reset above only clears the
                ' table that was there before.
                DTBLE_DATA = _GS.GetAcCheckList(CONN, GetWHERE, GetGROUPBY, GetHAVING, GetORDERBY, Services.GetDBPrefix)
            End Using

            If DTBLE_DATA.Rows.Count = 0 Then

                MessageBox.Show("There are no transactions with specified manner.", My.Application.Info.Title & " - GetData", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                _hasdata = True
            End If

        Catch ex As Exception
            _hasdata = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetData", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally

        End Try
        Return _hasdata
    End Function
    ''' <summary>
    ''' Copies each row of DTBLE_DATA into DTBLE_LEDGER, matching columns by name, behind an extra
    ''' leading AUTO_PRI key.
    ''' </summary>
    Private Function WriteDataTable() As Boolean
        Dim _hasdata As Boolean = False
        Dim drwtbledata As DataRow
        Try
            Dim column_auto As DataColumn
            ' With seed and step 1, AUTO_PRI numbers the rows in insertion order: three source
            ' rows get 1, 2 and 3.
            column_auto = New DataColumn("AUTO_PRI", GetType(Integer))
            column_auto.Unique = True
            column_auto.AutoIncrement = True
            column_auto.AutoIncrementSeed = 1
            column_auto.AutoIncrementStep = 1
            DTBLE_LEDGER.Columns.Add(column_auto)
            For Each _dc As DataColumn In DTBLE_DATA.Columns
                DTBLE_LEDGER.Columns.Add(_dc.ColumnName, _dc.DataType)
            Next
            For Each _dr As DataRow In DTBLE_DATA.Rows
                drwtbledata = DTBLE_LEDGER.NewRow
                For Each _dc As DataColumn In DTBLE_DATA.Columns
                    drwtbledata.Item(_dc.ColumnName) = _dr.Item(_dc.ColumnName)
                Next
                DTBLE_LEDGER.Rows.Add(drwtbledata)
            Next
            ' Both tables are assigned before CalculateExpression runs, so the calculation sees
            ' the original rows and the writable copy.
            _SETTINGS.ReportDataTable = DTBLE_DATA
            _SETTINGS.ReportTableWritable = DTBLE_LEDGER
            _SETTINGS.CalculateExpression()
            _hasdata = True
        Catch ex As Exception
            _hasdata = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteDataTable", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            drwtbledata = Nothing
        End Try
        Return _hasdata

    End Function

End Class
