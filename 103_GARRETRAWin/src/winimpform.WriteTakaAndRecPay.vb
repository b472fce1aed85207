' Builds SQL INSERT text for carrying records from the previous-year database into the current
' one. The Write methods are called once per column of a source DataRow. Each call appends the
' column name and a SQL literal to the shared form fields colName and colValue, and the caller
' clears both before each row, trims the trailing commas and runs the INSERT. GetPendingTakas
' drives WriteTaka this way for GOUT takas that still have quantity left, reading through
' CONN_PREYR and writing through CONN. WriteRecPayMaster sets the shared BILLID when it handles
' TRNASID, and WriteRecPayTrnsaction reads BILLID, so the master row must be built first.
Imports MySql
Imports MySql.Data.MySqlClient
Imports GARRETRA.Win.UTILITY
Imports System.Drawing

Imports System.Windows.Forms
Imports DevExpress.XtraEditors.DXErrorProvider
Imports GARRETRA.Win.CustomMessageBox
Imports DevExpress.Utils

Partial Public Class winimpform
    Inherits System.Windows.Forms.Form

#Region "Take Fields"

#End Region

#Region "Write Fields"

    ''' <summary>
    ''' Appends one column of a pending taka to colName and colValue. Any exception is shown in a
    ''' message box and is rethrown.
    ''' </summary>
    Private Sub WriteTaka(ByVal pbillid As Integer, ByVal rowno As Integer, ByVal pdRow As DataRow, ByVal pdCol As DataColumn, ByVal hndoutward As Boolean)
        Dim lstr As String = ""
        Try
            ' Columns are matched by upper-cased name. The named cases replace the source value
            ' with one for the new bill, and every other column is copied according to its type in
            ' the takas schema.
            Select Case pdCol.ColumnName.ToUpper
                Case "TRNASID"
                    colName &= pdCol.ColumnName & ","
                    ' GetMaxNo runs once per row because each row has one TRNASID column.
                    ' GetPendingTakas executes each INSERT before building the next row, so each
                    ' call sees the rows already copied.
                    colValue &= Services.GetMaxNo("takas", "trnasid", "", CONN).ToString & ","

                Case "TAKAROW", "UID"
                    colName &= pdCol.ColumnName & ","
                    ' Builds a fixed-width key from the new bill id padded to 15 digits and the
                    ' row number padded to 3. For example, bill 42 and row 3 give
                    ' '000000000000042.003'. TAKAROW and UID get the same value.
                    colValue &= "'" & Format(pbillid, Strings.Replace(Space(15), " ", "0")) & "." & Format(rowno, Strings.Replace(Space(3), " ", "0")) & "',"

                Case "TRTYPE"
                    colName &= pdCol.ColumnName & ","
                    ' GetPendingTakas passes False, so copied rows keep the GOUT type that its
                    ' query filters on.
                    If hndoutward = False Then
                        colValue &= "'GOUT',"
                    Else
                        colValue &= "'JOUT',"
                    End If

                Case "BILLID"
                    colName &= pdCol.ColumnName & ","
                    colValue &= pbillid.ToString & ","

                Case "LOTNO"
                    colName &= pdCol.ColumnName & ","
                    ' A non-empty lot number gets an O prefix after escaping, so A12 becomes
                    ' 'OA12'. A blank one is written unchanged.
                    If pdRow(pdCol).ToString.Trim.Length > 0 Then
                        colValue &= "'O" & pdRow(pdCol).ToString.Replace("'", "''").Replace("\", "\\") & "',"
                    Else
                        colValue &= "'" & pdRow(pdCol) & "',"
                    End If

                Case "CONTAKAROW"
                    colName &= pdCol.ColumnName & ","
                    ' Uses the same layout as TAKAROW but with a zero bill part, so row 3 gives
                    ' '000000000000000.003'.
                    colValue &= "'" & Format(0, Strings.Replace(Space(15), " ", "0")) & "." & Format(rowno, Strings.Replace(Space(3), " ", "0")) & "',"

                Case "UBILLID"
                    colName &= pdCol.ColumnName & ","
                    colValue &= 0 & ","

                ' These are the aggregate aliases from the GetPendingTakas query, not stored values, so
                ' they are left out of the INSERT.
                Case "OUTDQTY", "INWQTY"

                ' The first three letters from GetDataType pick the literal form. INT and DOU are
                ' written unquoted, DAT as a yyyy/MM/dd string, TIN and BOO as '0' or '1', and
                ' anything else as an escaped quoted string.
                Case Else

                    colName &= pdCol.ColumnName & ","
                    ' Null values get a type default: 0, a fixed fallback date, '0', or for other
                    ' types '0' when GetSize reports 1 and an empty string otherwise.
                    If IsDBNull(pdRow(pdCol)) = True Then
                        Select Case Strings.Mid(GetDataType(pdCol.ColumnName, Schema.TRAKAS), 1, 3).ToUpper
                            Case "INT", "DOU"
                                colValue &= 0 & ","
                            Case "DAT"
                                colValue &= "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                            Case "TIN", "BOO"
                                colValue &= "'0',"
                            Case Else
                                If GetSize(GetDataType(pdCol.ColumnName, Schema.TRAKAS)) = 1 Then
                                    colValue &= "'0',"
                                Else
                                    colValue &= "'',"
                                End If
                        End Select
                    Else
                        Select Case Strings.Mid(GetDataType(pdCol.ColumnName, Schema.TRAKAS), 1, 3).ToUpper
                            Case "INT", "DOU"
                                colValue &= pdRow(pdCol).ToString & ","
                            Case "DAT"
                                ' Values that IsDate rejects fall back to the same fixed date used
                                ' for nulls.
                                If IsDate(pdRow(pdCol)) Then
                                    colValue &= "'" & Date.Parse(pdRow(pdCol).ToString).ToString("yyyy/MM/dd") & "',"
                                Else
                                    colValue &= "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                                End If

                            Case "TIN", "BOO"
                                ' Only the text TRUE, in any case, becomes 1. Every other value
                                ' becomes 0.
                                colValue &= "'" & IIf(pdRow(pdCol).ToString.ToUpper = "TRUE", "1", "0") & "',"
                            Case Else
                                lstr = pdRow(pdCol).ToString
                                ' Single quotes and backslashes are doubled so the value stays
                                ' inside the MySQL string literal.
                                lstr = lstr.Replace("'", "''")
                                lstr = lstr.Replace("\", "\\")
                                colValue &= "'" & lstr & "',"
                        End Select
                    End If
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [WriteTaka]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Rethrowing hands the error to the handler in GetPendingTakas, which reports it again
            ' and leaves the row loop.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Appends one column of a RecPayMaster row. The TRNASID case also stores the new id in BILLID.
    ''' Errors are shown in a message box and not rethrown, so the caller goes on with the next
    ''' column.
    ''' </summary>
    Private Sub WriteRecPayMaster(ByVal pdRow As DataRow, ByVal pdCol As DataColumn, ByVal pImpmenuType As Integer, ByVal existedid As Integer, Optional ByVal UPD As String = "0")
        Dim lstr As String = ""
        Try
            Select Case pdCol.ColumnName.ToUpper
                Case "TRNASID"
                    colName &= pdCol.ColumnName & ","
                    ' BILLID is a form field that WriteRecPayTrnsaction reads later, so TRNASID
                    ' must be handled here before that method runs.
                    BILLID = Services.GetMaxNo("recdtrn", "TrnasID", "", CONN)
                    colValue &= BILLID.ToString & ","

                Case "TRANSDATE", "CREATEDON", "CHQ_DT"
                    colName &= pdCol.ColumnName & ","
                    ' These three dates are parsed directly, without the IsDate fallback used for
                    ' other date columns.
                    colValue &= "'" & Date.Parse(pdRow(pdCol)).ToString("yyyy/MM/dd") & "',"

                Case "ROW_ID"
                    colName &= pdCol.ColumnName & ","
                    colValue &= 0 & ","

                Case "VOUCHERNO"
                    colName &= pdCol.ColumnName & ","
                    ' Voucher numbers are negated, so 17 becomes -17. Val reads a leading number
                    ' and gives 0 for text that has none.
                    colValue &= Val(pdRow(pdCol)) * -1 & ","

                Case "SLIPNO"
                    colName &= pdCol.ColumnName & ","
                    ' Slip numbers get the same O prefix and escaping as lot numbers in WriteTaka,
                    ' so 5 becomes 'O5'.
                    colValue &= "'O" & pdRow(pdCol).ToString.Replace("'", "''").Replace("\", "\\") & "',"
                Case "MNUTYPE"
                    colName &= pdCol.ColumnName & ","
                    ' The menu type comes from the caller instead of the source row.
                    colValue &= pImpmenuType & ","

                Case Else
                    colName &= pdCol.ColumnName & ","
                    ' Null handling matches WriteTaka, except that wider string columns get a
                    ' single space instead of an empty string.
                    If IsDBNull(pdRow(pdCol)) = True Then
                        Select Case Strings.Mid(GetDataType(pdCol.ColumnName, Schema.RECPAY_MST), 1, 3).ToUpper
                            Case "INT", "DOU"
                                colValue &= 0 & ","
                            Case "DAT"
                                colValue &= "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                            Case "TIN", "BOO"
                                colValue &= "'0',"
                            Case Else
                                If GetSize(GetDataType(pdCol.ColumnName, Schema.RECPAY_MST)) = 1 Then
                                    colValue &= "'0',"
                                Else
                                    colValue &= "' ',"
                                End If
                        End Select
                    Else
                        Select Case Strings.Mid(GetDataType(pdCol.ColumnName, Schema.RECPAY_MST), 1, 3).ToUpper
                            Case "INT", "DOU"
                                colValue &= pdRow(pdCol).ToString & ","
                            Case "DAT"
                                If IsDate(pdRow(pdCol)) Then
                                    colValue &= "'" & Date.Parse(pdRow(pdCol).ToString).ToString("yyyy/MM/dd") & "',"
                                Else
                                    colValue &= "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                                End If
                            Case "TIN", "BOO"
                                colValue &= "'" & IIf(pdRow(pdCol).ToString.ToUpper = "TRUE", "1", "0") & "',"
                            Case Else
                                lstr = pdRow(pdCol).ToString
                                lstr = lstr.Replace("'", "''")
                                lstr = lstr.Replace("\", "\\")
                                colValue &= "'" & lstr & "',"
                        End Select
                    End If
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [WriteRecPayMaster]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one column of a RecPayTrnsaction row, linked through BILLID to the master row built
    ''' just before. Errors are shown in a message box and not rethrown.
    ''' </summary>
    Private Sub WriteRecPayTrnsaction(ByVal pdRow As DataRow, ByVal pdCol As DataColumn, ByVal pImpmenuType As Integer, ByVal existedid As Integer, Optional ByVal UPD As String = "0")
        Dim lstr As String = ""
        Dim takarow As String = ""
        Try
            Select Case pdCol.ColumnName.ToUpper
                Case "TRNASID"
                    colName &= pdCol.ColumnName & ","
                    ' The key pads BILLID to 12 digits and adds a 3-digit line number fixed at 1,
                    ' so BILLID 42 gives 000000000042.001. It is written without quotes, unlike
                    ' TAKAROW in WriteTaka.
                    takarow = Format(BILLID, Strings.Replace(Space(12), " ", "0")) & "." & Format(1, Strings.Replace(Space(3), " ", "0"))
                    colValue &= takarow.ToString & ","

                Case "SLIPID"
                    colName &= pdCol.ColumnName & ","
                    ' SLIPID ties this line to its master row through the shared BILLID.
                    colValue &= BILLID & ","

                Case "BILLORCHQDATE"
                    colName &= pdCol.ColumnName & ","
                    colValue &= "'" & Date.Parse(pdRow(pdCol)).ToString("yyyy/MM/dd") & "',"

                Case Else
                    colName &= pdCol.ColumnName & ","
                    ' Default and type handling mirror WriteRecPayMaster, using the RECPAY_TRN
                    ' schema.
                    If IsDBNull(pdRow(pdCol)) = True Then
                        Select Case Strings.Mid(GetDataType(pdCol.ColumnName, Schema.RECPAY_TRN), 1, 3).ToUpper
                            Case "INT", "DOU"
                                colValue &= 0 & ","
                            Case "DAT"
                                colValue &= "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                            Case "TIN", "BOO"
                                colValue &= "'0',"
                            Case Else
                                If GetSize(GetDataType(pdCol.ColumnName, Schema.RECPAY_TRN)) = 1 Then
                                    colValue &= "'0',"
                                Else
                                    colValue &= "' ',"
                                End If
                        End Select
                    Else
                        Select Case Strings.Mid(GetDataType(pdCol.ColumnName, Schema.RECPAY_TRN), 1, 3).ToUpper
                            Case "INT", "DOU"
                                colValue &= pdRow(pdCol).ToString & ","
                            Case "DAT"
                                If IsDate(pdRow(pdCol)) Then
                                    colValue &= "'" & Date.Parse(pdRow(pdCol).ToString).ToString("yyyy/MM/dd") & "',"
                                Else
                                    colValue &= "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                                End If
                            Case "TIN", "BOO"
                                colValue &= "'" & IIf(pdRow(pdCol).ToString.ToUpper = "TRUE", "1", "0") & "',"
                            Case Else
                                lstr = pdRow(pdCol).ToString
                                lstr = lstr.Replace("'", "''")
                                lstr = lstr.Replace("\", "\\")
                                colValue &= "'" & lstr & "',"
                        End Select
                    End If
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [WriteRecPayTrnsaction]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Both buttons share this handler: sender is the button gaining focus, which turns red until
    ''' the Leave handler restores black.
    ''' </summary>
    Private Sub btn_impot_Enter(sender As Object, e As System.EventArgs) Handles btn_impot.Enter, btn_cancel.Enter
        CType(sender, System.Windows.Forms.Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_impot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_impot.Leave, btn_cancel.Leave
        CType(sender, System.Windows.Forms.Button).ForeColor = Color.Black
    End Sub

    Private Sub cmb_com_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_com.SelectedIndexChanged
        ' Each combo item is an ItemData1. Its ItemDataID is stored in the combo's Tag and shown
        ' in the label.
        Dim itmData As ItemData1 = DirectCast(cmb_com.Items(cmb_com.SelectedIndex), ItemData1)

        cmb_com.Tag = itmData.ItemDataID
        lbl_coid.Text = "Company Code : " & cmb_com.Tag.ToString
    End Sub

    ''' <summary>
    ''' Reloads DTBLE_MENUS from menumaster in the previous-year database, filtered by GetMenuTypes
    ''' and ordered by menutype. It returns True only when at least one row loads. A missing table,
    ''' an empty result or an error gives False.
    ''' </summary>
    Private Function SetMenuTable() As Boolean
        Dim lretbool As Boolean = False
        Dim lSQL As String = ""
        Try
            If IsNothing(DTBLE_MENUS) = True Then
                Exit Try
            End If
            ' Reset drops existing rows and columns so that Fill rebuilds the schema from this
            ' query.
            DTBLE_MENUS.Reset()

            lSQL = "select * from menumaster where " & GetMenuTypes() & " order by menutype;"

            Using dad As New MySqlDataAdapter(lSQL, CONN_PREYR)
                ' The command timeout reuses the connection's timeout value.
                dad.SelectCommand.CommandTimeout = CONN_PREYR.ConnectionTimeout
                dad.Fill(DTBLE_MENUS)
            End Using
            lretbool = DTBLE_MENUS.Rows.Count > 0

        Catch ex As Exception
            lretbool = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [SetMenuTable]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return lretbool
    End Function

    Private Sub txt_comtblk_TextChanged(sender As Object, e As EventArgs) Handles txt_comtblk.TextChanged
        ' Any edit to the field sets COMMIT_SIZE to -1.
        COMMIT_SIZE = -1
    End Sub

    ''' <summary>
    ''' Get Pending Takas from OLD RECDONDISK(last year)
    ''' </summary>
    ''' <param name="oldbillid"></param>
    ''' <param name="newbillid"></param>
    ''' <returns></returns>
    Public Function GetPendingTakas(ByVal oldbillid As Integer, ByVal newbillid As Integer, ByVal oldcoid As Integer) As DataTable
        Dim dTbl As New DataTable
        Dim lSQL As String = ""
        Dim rowno As Integer
        Try
            ' Each GOUT taka of the old bill is joined to the inward takas whose contakarow points
            ' at it. Grouping by takarow sums their cqty, and HAVING keeps only takas with
            ' quantity left. For example, dqty 10 with inward 4 and 3 gives 10-7=3 and is kept,
            ' while inward totalling 10 drops it. IFNULL makes a taka with no inward rows count as
            ' 0.
            lSQL = "Select T_OUT.*," _
                    & "MAX(T_OUT.dqty) AS outDQTY," _
                    & "SUM(IFNULL(T_IN.cqty,0)) as inwqty " _
                    & "FROM takas T_OUT LEFT OUTER JOIN takas T_IN ON (T_OUT.takarow = T_IN.contakarow) " _
                    & "WHERE (T_OUT.billid = " & oldbillid & ") AND (T_OUT.trtype = 'GOUT') " _
                    & "GROUP BY T_OUT.`takarow` having (outDQTY-inwqty)>0 " _
                    & "ORDER BY T_OUT.`takarow`;"
            Using dad As New MySqlDataAdapter(lSQL, CONN_PREYR)
                dad.SelectCommand.CommandTimeout = CONN_PREYR.ConnectionTimeout
                dad.Fill(dTbl)
            End Using

            ' rowno starts at 1 for the first pending taka and numbers the new TAKAROW keys in
            ' query order.
            rowno = 0
            If dTbl.Rows.Count > 0 Then
                For Each dRow As DataRow In dTbl.Rows
                    rowno += 1
                    ' colName and colValue are shared with WriteTaka and must be cleared before
                    ' each row.
                    colName = ""
                    colValue = ""

                    For Each dCol As DataColumn In dTbl.Columns
                        WriteTaka(newbillid, rowno, dRow, dCol, False)
                    Next dCol

                    ' Drops the trailing comma that each Write call leaves, so 'a,b,' becomes
                    ' 'a,b'.
                    If colName.Contains(",") Then colName = Mid(colName, 1, colName.Length - 1)
                    If colValue.Contains(",") Then colValue = Mid(colValue, 1, colValue.Length - 1)
                    lSQL = "INSERT INTO takas (" & colName & ") VALUES (" & colValue & ");"

                    ' Inserts go to the current-year connection, one statement per pending taka.
                    Services.ExecuteQuery(lSQL, True, CONN)
                Next
            End If

        Catch ex As Exception
            ' An error from any row stops the remaining rows, because this handler sits outside
            ' the loop.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GetPendingTakas]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dTbl.Dispose()
        End Try
        Return dTbl
    End Function

End Class
