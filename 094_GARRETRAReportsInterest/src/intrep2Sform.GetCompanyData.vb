' Loads the company header details for the report into the shared DTBLE_COMPANY table, using the
' selected COMPANY_ID and the shared connection CONN. When COMPANY_ID is 0 it builds a single
' placeholder row by hand. Otherwise it reads the details of the selected company's master
' company. If that finds nothing, it falls back to the selected company's own record. The function
' returns True only when a row was loaded, and shows a warning on any exception.
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.Common.CommonFunctions
Imports GARRETRA.Common.CommonVariables
Imports MySql.Data.MySqlClient

Partial Public Class intrep2Sform
    Inherits System.Windows.Forms.Form

    Private Function GetCompanyData() As Boolean
        GetCompanyData = False
        Dim strSQL As String = ""

        Try
            ' Reset clears both rows and schema, so a previous call's columns never mix with the
            ' columns added or filled below.
            DTBLE_COMPANY.Reset()
            ' Zero selects no particular company. The hand-built columns match the aliases used by
            ' the queries below, so the report sees the same shape of data in every case.
            If COMPANY_ID = 0 Then
                DTBLE_COMPANY.Columns.Add("CO_NAME", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("ADD1", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("ADD2", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("ADD3", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("CITY", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("STATE", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("PAN_NO", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("TAN_NO", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("GST", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("CST", Type.GetType("System.String"))
                DTBLE_COMPANY.Columns.Add("EXCISE", Type.GetType("System.String"))
                Dim dtRow As DataRow = DTBLE_COMPANY.NewRow
                dtRow.Item("CO_NAME") = "COMMON COMPANY"
                dtRow.Item("ADD1") = ""
                dtRow.Item("ADD2") = ""
                dtRow.Item("ADD3") = ""
                dtRow.Item("CITY") = ""
                dtRow.Item("STATE") = ""
                dtRow.Item("PAN_NO") = ""
                dtRow.Item("TAN_NO") = ""
                dtRow.Item("GST") = ""
                dtRow.Item("CST") = ""
                dtRow.Item("EXCISE") = ""
                DTBLE_COMPANY.Rows.Add(dtRow)
            Else
                ' Self-join: SUB_CO is the selected company and MAIN_CO is the company named by
                ' its MasterCoID, so the header shows the master's details. The left joins keep
                ' the row when the city or state is missing, and IFNULL turns that case into a
                ' single space.
                strSQL = "SELECT MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1, MAIN_CO.CoStreetRd AS ADD2, MAIN_CO.CoOthers AS ADD3,IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE, MAIN_CO.CoPAN AS PAN_NO,MAIN_CO.CoTAN AS TAN_NO,MAIN_CO.CoStateTIN AS GST, MAIN_CO.CoCentralTIN AS CST,MAIN_CO.CoExciseNo AS EXCISE FROM companymaster SUB_CO INNER JOIN `companymaster` MAIN_CO ON (SUB_CO.MasterCoID = MAIN_CO.TrnasID) LEFT OUTER JOIN `citymaster` ON (MAIN_CO.CoCityCode = `citymaster`.TrnasID) LEFT OUTER JOIN `statemaster` ON (MAIN_CO.CoState = `statemaster`.TrnasID) WHERE(SUB_CO.TrnasID = @CoID);"
                Using da As New MySqlDataAdapter(strSQL, CONN)
                    da.SelectCommand.Parameters.AddWithValue("@CoID", COMPANY_ID)
                    da.Fill(DTBLE_COMPANY)
                End Using
                ' No row comes back when the company's MasterCoID matches no company record. In
                ' that case its own companymaster record is used instead.
                If DTBLE_COMPANY.Rows.Count = 0 Then
                    ' Drops the schema built by the first Fill, so the second Fill builds the
                    ' table afresh.
                    DTBLE_COMPANY.Reset()
                    strSQL = "SELECT MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1,MAIN_CO.CoStreetRd AS ADD2, MAIN_CO.CoOthers AS ADD3,IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE, MAIN_CO.CoPAN AS PAN_NO,MAIN_CO.CoTAN AS TAN_NO,MAIN_CO.CoStateTIN AS GST, MAIN_CO.CoCentralTIN AS CST,MAIN_CO.CoExciseNo AS EXCISE FROM companymaster MAIN_CO LEFT OUTER JOIN citymaster ON (MAIN_CO.CoCityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (MAIN_CO.CoState = statemaster.TrnasID) WHERE (MAIN_CO.TrnasID = @CoID)"
                    Using da As New MySqlDataAdapter(strSQL, CONN)
                        da.SelectCommand.Parameters.AddWithValue("@CoID", COMPANY_ID)
                        da.Fill(DTBLE_COMPANY)
                    End Using
                End If
            End If
            ' An id found by neither query yields False with no message.
            GetCompanyData = DTBLE_COMPANY.Rows.Count > 0
        Catch ex As Exception
            GetCompanyData = False
            ' The bracketed tag in the title shows which load failed; the caller still receives
            ' False.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [LoadComapnyHead]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

End Class
