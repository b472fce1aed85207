' Loads the data behind an item register report: the company header, the report rows, and a
' writable copy of those rows with a running row number. The three functions share form-level
' state: the connection CONN, COMPANY_ID, the tables DTBLE_COMPANY, DTBLE_DATA and DTBLE_LEDGER,
' and the _SETTINGS object. GetData must run before WriteDataTable, because the ledger copies its
' columns and rows from DTBLE_DATA. Each function returns True on success and shows a message box
' on failure instead of throwing.
Imports GARRETRA.Reports.[interface]
Partial Public Class itemregierfrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "COMPANY HEADER"

    ''' <summary>
    ''' Fills DTBLE_COMPANY with one header row, preferring the master company's details over the
    ''' current company's own.
    ''' </summary>
    Private Function GetCompanyData() As Boolean
        GetCompanyData = False

        Dim sSQL As String = ""
        ''=============================================================='
        Try
            ' Reset clears rows, columns and constraints, so each fill rebuilds the schema from
            ' the query's aliases.
            DTBLE_COMPANY.Reset()

            ' Looks up COMPANY_ID as a sub-company joined to its master through MasterCoID, and
            ' returns the master's name, address and tax numbers. City and state are outer joins,
            ' so a missing city or state gives a single space rather than dropping the row.
            sSQL = "SELECT " & _
                        "MAIN_CO.CoName AS CO_NAME," & _
                        "MAIN_CO.CoShopNo AS ADD1, " & _
                        "MAIN_CO.CoStreetRd AS ADD2, " & _
                        "MAIN_CO.CoOthers AS ADD3," & _
                        "IFNULL(citymaster.CityName,SPACE(1)) AS CITY," & _
                        "IFNULL(statemaster.StName,SPACE(1)) AS STATE, " & _
                        "MAIN_CO.CoPAN AS PAN_NO," & _
                        "MAIN_CO.CoTAN AS TAN_NO," & _
                        "MAIN_CO.CoStateTIN AS GST, " & _
                        "MAIN_CO.CoCentralTIN AS CST," & _
                        "MAIN_CO.CoExciseNo AS EXCISE " & _
                    "FROM " & _
                        "companymaster SUB_CO " & _
                        "INNER JOIN `companymaster` MAIN_CO ON (SUB_CO.MasterCoID = MAIN_CO.TrnasID) " & _
                        "LEFT OUTER JOIN `citymaster` ON (MAIN_CO.CoCityCode = `citymaster`.TrnasID) " & _
                        "LEFT OUTER JOIN `statemaster` ON (MAIN_CO.CoState = `statemaster`.TrnasID) " & _
                    "WHERE" & _
                        "(SUB_CO.TrnasID =@CoID);"
            ''=============================================================='
            Using adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(sSQL, CONN)
                ' The company ID is passed as a parameter, not built into the SQL text.
                adapter.SelectCommand.Parameters.AddWithValue("@CoID", COMPANY_ID)
                adapter.Fill(DTBLE_COMPANY)
            End Using
            ''=============================================================='
            If DTBLE_COMPANY.Rows.Count = 0 Then
                ' The first fill left an empty table with a schema, so it is reset before the
                ' second fill.
                DTBLE_COMPANY.Reset()
                ' Fallback when the company has no master row: the same columns, read from the
                ' company's own record.
                sSQL = "SELECT " & _
                            "MAIN_CO.CoName AS CO_NAME," & _
                            "MAIN_CO.CoShopNo AS ADD1," & _
                            "MAIN_CO.CoStreetRd AS ADD2, " & _
                            "MAIN_CO.CoOthers AS ADD3," & _
                            "IFNULL(citymaster.CityName,SPACE(1)) AS CITY," & _
                            "IFNULL(statemaster.StName,SPACE(1)) AS STATE, " & _
                            "MAIN_CO.CoPAN AS PAN_NO," & _
                            "MAIN_CO.CoTAN AS TAN_NO," & _
                            "MAIN_CO.CoStateTIN AS GST, " & _
                            "MAIN_CO.CoCentralTIN AS CST," & _
                            "MAIN_CO.CoExciseNo AS EXCISE " & _
                        "FROM " & _
                            "companymaster MAIN_CO " & _
                            "LEFT OUTER JOIN citymaster ON (MAIN_CO.CoCityCode = citymaster.TrnasID) " & _
                            "LEFT OUTER JOIN statemaster ON (MAIN_CO.CoState = statemaster.TrnasID) " & _
                        "WHERE " & _
                            "(MAIN_CO.TrnasID =@CoID)"
                Using adapter As New MySql.Data.MySqlClient.MySqlDataAdapter(sSQL, CONN)
                    adapter.SelectCommand.Parameters.AddWithValue("@CoID", COMPANY_ID)
                    adapter.Fill(DTBLE_COMPANY)
                End Using
            End If

            ''=============================================================='
            GetCompanyData = (DTBLE_COMPANY.Rows.Count > 0)

        Catch ex As Exception
            ' Any database error ends with False, so the caller cannot tell it apart from "company
            ' not found".
            GetCompanyData = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [LoadComapnyHead]", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Replaces DTBLE_DATA with the report result set, filtered, grouped and sorted by the clauses
    ''' the form's GetWHERE, GetGROUPBY, GetHAVING and GetORDERBY functions build.
    ''' </summary>
    Private Function GetData() As Boolean
        GetData = False
        Try
            DTBLE_DATA.Reset()
            ''=================================================''
            ' GET THE RESULT SET FROM DB..
            ''=================================================''
            Using _resGetter As New GetResultSet
                ' The table is reassigned to the returned object, so the Reset above only clears
                ' the previous instance.
                DTBLE_DATA = _resGetter.GetItemRegReport(CONN, GetWHERE(), GetGROUPBY(), GetHAVING, GetORDERBY())
            End Using
            ''=================================================''
            If (DTBLE_DATA.Rows.Count = 0) Then
                MessageBox.Show("There are no transactions with specified manner.", My.Application.Info.Title & " - GetData" _
                                , MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' An empty result counts as failure, so the report is not built.
                Exit Function
            End If
            ''=================================================''
            GetData = True
            ''=================================================''
        Catch ex As Exception
            GetData = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetData" _
                                , MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Builds DTBLE_LEDGER as a copy of DTBLE_DATA with an extra leading AUTO_PRI column, then
    ''' hands both tables to _SETTINGS to evaluate its expressions.
    ''' </summary>
    Private Function WriteDataTable() As Boolean
        WriteDataTable = False
        Dim NewRow As DataRow

        Try

            ' AUTO_PRI numbers rows 1, 2, 3… in the order they are added. For example, three
            ' source rows get AUTO_PRI 1, 2 and 3.
            Dim AUTO_PRI As New DataColumn("AUTO_PRI", GetType(System.Int32))
            AUTO_PRI.Unique = True
            AUTO_PRI.AutoIncrement = True
            AUTO_PRI.AutoIncrementSeed = 1
            AUTO_PRI.AutoIncrementStep = 1

            ' DTBLE_LEDGER must not already hold these columns. A second call on the same table
            ' throws on the duplicate column name, which ends in False.
            DTBLE_LEDGER.Columns.Add(AUTO_PRI)
            ''=======================================================================' 
            ''''' ADD REMAINING COVUMNS, AND RECORDS ''''''
            ''=======================================================================' 
            For Each col As DataColumn In DTBLE_DATA.Columns
                ' The copied columns keep the source names and types, so the copy by name below
                ' lines up.
                DTBLE_LEDGER.Columns.Add(col.ColumnName, col.DataType)
            Next

            For Each row As DataRow In DTBLE_DATA.Rows
                ' NewRow assigns the next AUTO_PRI value. Only the source columns are copied into
                ' it.
                NewRow = DTBLE_LEDGER.NewRow
                ''----------------------''
                For Each col As DataColumn In DTBLE_DATA.Columns
                    NewRow.Item(col.ColumnName) = row.Item(col.ColumnName)
                Next
                ''----------------------''
                DTBLE_LEDGER.Rows.Add(NewRow)
            Next
            ''=======================================================================' 
            _SETTINGS.ReportDataTable = DTBLE_DATA   ''''TABLE LINK WITH OUR FORMULA FIELD ROUTINE.. :-)
            ' The source table stays the read side and the ledger is the write side.
            ' CalculateExpression needs both to be set first.
            _SETTINGS.ReportTableWritable = DTBLE_LEDGER
            _SETTINGS.CalculateExpression()
            WriteDataTable = True
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Catch ex As Exception
            WriteDataTable = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteDataTable", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            NewRow = Nothing

        End Try
    End Function

End Class
