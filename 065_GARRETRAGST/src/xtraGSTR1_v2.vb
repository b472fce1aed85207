' Builds the data behind each sheet of a GSTR1 spreadsheet export and the summary figures shown
' with it. GetData turns a sheet name into WHERE, HAVING, GROUP BY and ORDER BY fragments, picks a
' MySQL stored procedure for that sheet, and fills a DataTable from it. The Get*Total*,
' starting-number and end-number helpers then read that table's columns (PARTY_GSTIN, BNO, NETAMT,
' TAMT, CESS, menu_tpe). Every helper catches its own exceptions, shows a message box and returns
' a default (empty string, zero or an empty table), so callers get a value instead of an
' exception.
Imports System.Runtime.InteropServices.ComTypes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet.Model

Imports C1.C1Excel
Imports MySql.Data.MySqlClient
Imports System.Math

Imports System.Data

Partial Public Class xtraGSTR1
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Returns the GROUP BY fragment for a sheet, matched after ToUpper, so the sheet name's case
    ''' does not matter. EXP, AT, ATADJ, EXEMP and any unknown name get an empty string, meaning no
    ''' grouping.
    ''' </summary>
    Private Function GetGroupBy(ByVal sheetname As String) As String

        Dim MYVAR As String = ""

        Try

            Select Case sheetname.ToUpper

                ' This label is one literal containing commas, so only the exact combined name
                ' "B2B,SEZ,DE" matches it, not the three names separately.
                Case "B2B,SEZ,DE"
                    ' Gives one result row per transaction id and rate amount pair.
                    MYVAR = "group by billmaster.trnasid,bill_add_less_trans.rateamount "

                Case "B2CL"
                    MYVAR = "group by billmaster.trnasid,bill_add_less_trans.rateamount "

                Case "B2CS"
                    MYVAR = "group by billmaster.trnasid,bill_add_less_trans.rateamount "


                Case "CDNR"
                    MYVAR = "group by billmaster.trnasid,bill_add_less_trans.rateamount "


                Case "CDNUR"
                    MYVAR = "group by billmaster.trnasid,bill_add_less_trans.rateamount "


                Case "EXP"

                Case "AT"

                Case "ATADJ"

                Case "EXEMP"

                Case "HSN(B2B)"
                    ' Gives one row per HSN code and GST rate pair.
                    MYVAR = "group by btrans.hsncode,gst_rates "

                Case "HSN(B2C)"
                    MYVAR = "group by btrans.hsncode,gst_rates "

                Case "DOCS"
                    ' Gives one row per bill, so each row of the DOCS table stands for a single
                    ' document.
                    MYVAR = "group by billmaster.trnasid "

                Case Else

            End Select

        Catch ex As Exception
            XtraMessageBox.Show("[GetGroupBy]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed lookup yields no grouping rather than a partial clause.
            MYVAR = ""
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Returns the ORDER BY fragment. Bill numbers are left-padded with '0' to 35 characters so
    ''' that text numbers sort numerically: "9" and "10" become ...009 and ...010, so 9 comes first,
    ''' whereas plain text order would put "10" first.
    ''' </summary>
    Private Function GetOrderBy(ByVal sheetname As String) As String

        Dim MYVAR As String = ""
        Try

            If sheetname.ToUpper = "DOCS" Then
                ' For DOCS, rows come grouped by menu type with ascending bill numbers inside each
                ' group. GetStartingInvoiceNo and GetEndInvoiceNo depend on this to pick the
                ' lowest and highest number of a type.
                MYVAR = "order by billmaster.MenuType,lpad(billmaster.billno,35,'0')"
            Else
                MYVAR = "order by companymaster.coname,billmaster.billdate,lpad(billmaster.billno,35,'0')"
            End If

        Catch ex As Exception
            MYVAR = ""
            XtraMessageBox.Show("[GetOrderBy]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Builds all four SQL fragments from the sheet name, maps the sheet to a stored procedure, and
    ''' fills MYVAR from it. On an unmapped sheet or an error, the returned table is empty.
    ''' </summary>
    Private Function GetData(ByVal sheetname As String) As DataTable

        Dim MYVAR As New DataTable
        Dim PROCNAME As String = ""
        Dim WhereCondition As String = GetWhere(sheetname, False, 0)
        Dim HavingCondition As String = GetHaving(sheetname)

        Dim groupBy As String = GetGroupBy(sheetname)

        Dim order_by As String = GetOrderBy(sheetname)

        Try

            ' The always-true prefix keeps the clause valid when the fragment is empty. Any
            ' appended fragment must start with a connector such as AND for the SQL to parse.
            WhereCondition = "where (1=1) " + WhereCondition

            ' Amendment sheets (B2BA, CDNRA and so on), AT, ATA, ATADJ, ATADJA and unknown names
            ' leave PROCNAME empty. The empty case below then runs no query and returns an empty
            ' table with no columns.
            Select Case sheetname.ToUpper

                Case "B2B,SEZ,DE"

                    PROCNAME = "gstr1_b2b"

                Case "B2BA"

                Case "B2CL"

                    PROCNAME = "gstr1_b2cl"

                Case "B2CLA"

                Case "B2CS"

                    PROCNAME = "gstr1_b2cs"

                Case "B2CSA"

                Case "CDNR"

                    PROCNAME = "gstr1_cdnr"

                Case "CDNRA"

                Case "CDNUR"

                    PROCNAME = "gstr1_cdnur"

                Case "CDNURA"

                Case "EXP"

                    PROCNAME = "gstr1_exp"

                Case "EXPA"

                Case "AT"

                Case "ATA"

                Case "ATADJ"

                Case "ATADJA"

                Case "EXEMP"

                    PROCNAME = "gstr1_exemp"

                Case "HSN(B2B)"

                    PROCNAME = "gstr1_hsn_item"


                ' Both HSN sheets call the same procedure with the same grouping. They differ only
                ' in the WHERE and HAVING fragments built from the sheet name.
                Case "HSN(B2C)"

                    PROCNAME = "gstr1_hsn_item"

                Case "DOCS"

                    PROCNAME = "gstr1_bill"

            End Select

            ' The first six procedures take only the WHERE text as "pwhere". gstr1_bill and
            ' gstr1_hsn_item take ST_-prefixed parameters, including HAVING and GROUP BY.
            Select Case PROCNAME.ToUpper

                Case ""

                Case "GSTR1_B2B"

                    ' Fill opens the connection if it is closed and closes it again afterwards.
                    ' The Using block disposes the adapter after each query.
                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            ' The command timeout reuses the connection's timeout value in
                            ' seconds, rather than the command's own default.
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("pwhere", WhereCondition)
                            .Fill(MYVAR)
                        End With
                    End Using

                Case "GSTR1_B2CL"

                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("pwhere", WhereCondition)
                            .Fill(MYVAR)
                        End With
                    End Using

                Case "GSTR1_B2CS"

                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("pwhere", WhereCondition)
                            .Fill(MYVAR)
                        End With
                    End Using

                Case "GSTR1_CDNR"

                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("pwhere", WhereCondition)
                            .Fill(MYVAR)
                        End With
                    End Using

                Case "GSTR1_CDNUR"

                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("pwhere", WhereCondition)
                            .Fill(MYVAR)
                        End With
                    End Using

                Case "GSTR1_EXP"

                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("pwhere", WhereCondition)
                            .Fill(MYVAR)
                        End With
                    End Using

                Case "GSTR1_EXEMP"

                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("pwhere", WhereCondition)
                            .Fill(MYVAR)
                        End With
                    End Using

                Case "GSTR1_BILL"

                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("ST_WHERE", WhereCondition)
                            ' Period and report title are passed as a single space each.
                            .SelectCommand.Parameters.AddWithValue("ST_PERIOD", " ")
                            .SelectCommand.Parameters.AddWithValue("ST_REPTITLE", " ")
                            .SelectCommand.Parameters.AddWithValue("ST_HAVING", HavingCondition)
                            .SelectCommand.Parameters.AddWithValue("ST_GROUPBY", groupBy)
                            .SelectCommand.Parameters.AddWithValue("ST_ORDERBY", order_by)
                            .Fill(MYVAR)
                        End With
                    End Using

                Case "GSTR1_HSN_ITEM"

                    Using da As MySqlDataAdapter = New MySqlDataAdapter(PROCNAME, _CONN)
                        With da
                            .SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            .SelectCommand.CommandType = CommandType.StoredProcedure
                            .SelectCommand.Parameters.AddWithValue("ST_WHERE", WhereCondition)
                            .SelectCommand.Parameters.AddWithValue("ST_PERIOD", " ")
                            .SelectCommand.Parameters.AddWithValue("ST_REPTITLE", " ")
                            .SelectCommand.Parameters.AddWithValue("ST_HAVING", HavingCondition)
                            .SelectCommand.Parameters.AddWithValue("ST_GROUPBY", groupBy)
                            ' The HSN summary choice is sent as the combo box index in text, for
                            ' example "0" for the first item or "-1" when nothing is selected.
                            .SelectCommand.Parameters.AddWithValue("ST_HSN_QTY", CMB_HSNSUM.SelectedIndex.ToString)
                            .Fill(MYVAR)
                        End With
                    End Using

            End Select

        Catch ex As Exception
            ' After a failure, whatever rows Fill had already loaded are still returned.
            XtraMessageBox.Show("[GetData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Builds the output workbook name from the academic year, month and company. For example
    ''' "2324", "April" and "ABC Traders, Unit-1" give
    ''' "GSTR1v2_1_2324_April_ABC_Traders__Unit_1.xlsx".
    ''' </summary>
    Private Function GenerateFileName() As String

        Dim MYVAR As String = ""

        Try
            MYVAR = "GSTR1v2_1_" + _acyear.Trim + "_" + CMB_MONTHS.Text.Trim + "_" + CMB_COMPANY.Text.Trim

            ' Dots are stripped before ".xlsx" is appended, so the extension's dot is the only one
            ' left in the name.
            MYVAR = MYVAR.Replace(",", "_").Replace("/", "").Replace(".", "").Replace(" ", "_").Replace("-", "_").Replace("\", "_").Replace("&", "_").Replace("`", "").Trim

            MYVAR += ".xlsx"

        Catch ex As Exception
            ' On failure the partly built name is returned, possibly without the extension.
            XtraMessageBox.Show("[GenerateFileName]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return MYVAR.Trim

    End Function

    ''' <summary>
    ''' Counts distinct PARTY_GSTIN values using ToTable with distinct set to True. For example,
    ''' five rows spread over two GSTINs give 2.
    ''' </summary>
    Private Function GetTotalRecipients(ByVal d As DataTable) As Integer

        Dim MYVAR As Integer = 0
        Dim dynamicDT As New DataTable

        Try

            dynamicDT = d.DefaultView.ToTable(True, "PARTY_GSTIN")
            MYVAR = dynamicDT.Rows.Count

        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalRecipients]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposes the distinct copy; the caller's table is left alone.
            If Not IsNothing(dynamicDT) Then
                dynamicDT.Dispose()
            End If
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Sums NETAMT once per distinct BNO, so invoices that span several rows are not counted twice.
    ''' For example, two rate rows of one invoice, each carrying NETAMT 1180, add 1180 once.
    ''' </summary>
    Private Function GetTotalInvoiceValue(ByVal d As DataTable) As Double

        Dim MYVAR As Double = 0.0
        Dim dynamicDT As New DataTable
        Dim rows() As DataRow

        Try

            dynamicDT = d.DefaultView.ToTable(True, "BNO")

            For Each DR As DataRow In dynamicDT.Rows
                rows = d.Select("BNO=" & "'" & DR("BNO") & "'")
                If rows.Length > 0 Then
                    ' Only the first matching row's NETAMT is used, so every row of an invoice is
                    ' expected to carry the same net amount.
                    MYVAR += rows(0).Item("NETAMT")
                End If
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalInvoiceValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dynamicDT) Then
                dynamicDT.Dispose()
            End If
            rows = Nothing
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Adds TAMT from every row with no per-invoice de-duplication. For example, rows of 1000 and
    ''' 500 for the same invoice give 1500.
    ''' </summary>
    Private Function GetTotalTaxableValue(ByVal d As DataTable) As Double

        Dim MYVAR As Double = 0.0

        Try

            For Each DR As DataRow In d.Rows
                MYVAR += DR("TAMT")
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalTaxableValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Adds CESS from every row, the same way as the taxable total.
    ''' </summary>
    Private Function GetTotalCessValue(ByVal d As DataTable) As Double

        Dim MYVAR As Double = 0.0

        Try

            For Each DR As DataRow In d.Rows
                MYVAR += DR("CESS")
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalCessValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Returns BNO of the first row, in table order, whose menu_tpe equals menutype after Val. It
    ''' returns "" when no row matches. Val turns non-numeric text into 0, so such rows match a
    ''' menutype of 0.
    ''' </summary>
    Private Function GetStartingInvoiceNo(ByVal d As DataTable, ByVal menutype As Integer) As String

        Dim MYVAR As String = ""

        Try

            For Each DR As DataRow In d.Rows

                If menutype = Val(DR("menu_tpe")) Then
                    MYVAR = DR("BNO")
                    Exit For
                End If

            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetStartingInvoiceNo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Mirrors GetStartingInvoiceNo but scans from the last row backwards, so it returns the last
    ''' matching BNO in table order.
    ''' </summary>
    Private Function GetEndInvoiceNo(ByVal d As DataTable, ByVal menutype As Integer) As String

        Dim MYVAR As String = ""
        Dim i As Integer = 0
        ' For an empty table this is -1, so the loop runs zero times and "" is returned.
        Dim rowscnt As Integer = d.Rows.Count - 1

        Try

            For i = rowscnt To 0 Step -1

                If menutype = Val(d.Rows(i).Item("menu_tpe")) Then
                    MYVAR = d.Rows(i).Item("BNO")
                    Exit For
                End If

            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetEndInvoiceNo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Counts matching rows, not distinct BNO values. This equals the document count only when each
    ''' row is one bill, as with the DOCS grouping.
    ''' </summary>
    Private Function GetTotalInvoices(ByVal d As DataTable, ByVal menutype As Integer) As Integer

        Dim MYVAR As Integer = 0

        Try

            For Each DR As DataRow In d.Rows
                If menutype = Val(DR("menu_tpe")) Then
                    MYVAR += 1
                End If
            Next

        Catch ex As Exception
            ' Reset so a failure does not report a partial count.
            MYVAR = 0
            XtraMessageBox.Show("[GetTotalInvoices]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return MYVAR

    End Function

    ''' <summary>
    ''' Recalculates column widths every time the form changes size.
    ''' </summary>
    Private Sub XtraGSTR1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        SetColumnWidth()

    End Sub

End Class
