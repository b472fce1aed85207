' Keeps order, courier, sales-return and payment details in a customdb.orm table of a MySQL
' database, and checks whether that customdb schema exists at all. Each save method trims its text
' inputs, reformats the import date and writes to rows matching an order_no, using parameterised
' commands on a connection that the caller supplies and the methods never open or close
' themselves. The insert paths take their id from comn.GetMaxNo. The return and payment saves
' first ask comn.IsEntryExist whether the order is already stored and update it instead of
' inserting. Every method reports failure by showing an error dialog and returning False rather
' than throwing.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Public Class customdbmng

    ''' <summary>
    ''' Shared helper instance that supplies the query, id and existence lookups used by all four
    ''' methods.
    ''' </summary>
    Dim comn As New GARRETRA.Common.comfunc

    ''' <summary>
    ''' Returns True only when information_schema lists a schema named customdb; a failed query
    ''' shows a message and also yields False.
    ''' </summary>
    Public Function ClientCustomizationEnabled(ByVal mysqlConn As MySqlConnection) As Boolean

        Dim result As Boolean = False
        Dim str As String = ""

        Try

            str = "select * from information_schema.schemata where (schema_name='customdb');"

            ' The presence of any matching row is the only test; no column values are read.
            If comn.GetData(str, mysqlConn, False).Rows.Count > 0 = True Then result = True Else result = False

        Catch ex As Exception

            result = False
            XtraMessageBox.Show("customdbmng [ClientCustomizationEnabled]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return result

    End Function

#Region "orm_table"

    Public Function Save_Orm(ByVal imp_dt As String, ByVal order_no As String, ByVal awb_no As String, ByVal courier As String, _
                             ByVal sku As String, ByVal qty As Double, _
                             ByVal mysqlConn As MySqlConnection) As Boolean

        Dim result As Boolean = False
        Dim sqlstr As String = ""
        Dim orm_id As Integer = 0

        Try

            ' The trailing commit runs in the same ExecuteNonQuery call as the insert.
            sqlstr = "insert into customdb.orm (id,imp_dt,order_no,awb_no,courier,sku,qty) values (@id,@imp_dt,@order_no,@awb_no,@courier,@sku,@qty); commit;"
            ' The id comes from comn.GetMaxNo on the id column and is computed before the command
            ' is built, so the insert depends on that lookup succeeding first.
            orm_id = comn.GetMaxNo("customdb.orm", "id", mysqlConn, "")

            Using cmd As New MySqlCommand(sqlstr, mysqlConn)

                cmd.Parameters.AddWithValue("@id", orm_id)
                ' Date.Parse follows the current culture, and an unparseable string throws into
                ' the Catch below, so nothing is written; the slash in the output pattern is the
                ' culture's date separator.
                cmd.Parameters.AddWithValue("@imp_dt", Date.Parse(imp_dt).ToString("yyyy/MM/dd"))
                ' Trim on a Nothing argument throws, which the Catch turns into a False result.
                cmd.Parameters.AddWithValue("@order_no", order_no.Trim)
                cmd.Parameters.AddWithValue("@awb_no", awb_no.Trim)
                cmd.Parameters.AddWithValue("@courier", courier.Trim)
                cmd.Parameters.AddWithValue("@sku", sku.Trim)
                cmd.Parameters.AddWithValue("@qty", qty)
                cmd.ExecuteNonQuery()
                result = True

            End Using

        Catch ex As Exception

            result = False
            XtraMessageBox.Show("customdbmng [Save_Orm]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return result

    End Function

    Public Function Save_Orm_SalesReturn(ByVal imp_dt As String, ByVal order_no As String, ByVal sr_awb_no As String, _
                                         ByVal mysqlConn As MySqlConnection) As Boolean

        Dim result As Boolean = False
        Dim sqlstr As String = ""

        Try

            order_no = order_no.Trim

            ' A non-Nothing result from IsEntryExist means the order is already stored, so only
            ' its return airway bill is changed.
            If IsNothing(comn.IsEntryExist("customdb.orm", "order_no", "order_no", order_no, mysqlConn, "")) = False Then

                ' The update touches every row with this order_no, and imp_dt is left unchanged on
                ' this path.
                sqlstr = "update customdb.orm set sr_awb_no=@sr_awb_no where (order_no=@order_no); commit;"

                Using cmd As New MySqlCommand(sqlstr, mysqlConn)

                    cmd.Parameters.AddWithValue("@order_no", order_no)
                    cmd.Parameters.AddWithValue("@sr_awb_no", sr_awb_no.Trim)
                    cmd.ExecuteNonQuery()
                    result = True

                End Using

            Else

                Dim orm_id As Integer = comn.GetMaxNo("customdb.orm", "id", mysqlConn, "")

                ' Only the date, order and return airway bill are written; the other columns take
                ' whatever the table gives them by default.
                sqlstr = "insert into customdb.orm (id,imp_dt,order_no,sr_awb_no) values (@id,@imp_dt,@order_no,@sr_awb_no); commit;"

                Using cmd As New MySqlCommand(sqlstr, mysqlConn)

                    cmd.Parameters.AddWithValue("@id", orm_id)
                    cmd.Parameters.AddWithValue("@imp_dt", Date.Parse(imp_dt).ToString("yyyy/MM/dd"))
                    cmd.Parameters.AddWithValue("@order_no", order_no)
                    cmd.Parameters.AddWithValue("@sr_awb_no", sr_awb_no.Trim)
                    cmd.ExecuteNonQuery()
                    result = True

                End Using

            End If

        Catch ex As Exception

            result = False
            XtraMessageBox.Show("customdbmng [Save_Orm_SalesReturn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return result

    End Function

    Public Function Save_Orm_Payments(ByVal imp_dt As String, ByVal order_no As String, ByVal pay_sku As String, _
                                      ByVal amt_recd As Double, ByVal pay_status As String, ByVal pay_qty As Double, _
                                      ByVal mysqlConn As MySqlConnection) As Boolean

        Dim result As Boolean = False
        Dim sqlstr As String = ""

        Try

            order_no = order_no.Trim

            If IsNothing(comn.IsEntryExist("customdb.orm", "order_no", "order_no", order_no, mysqlConn, "")) = False Then

                ' An existing order has all five payment columns overwritten, so a later import
                ' replaces earlier figures rather than adding to them.
                sqlstr = "update customdb.orm set pay_sku=@pay_sku,pay_status=@pay_status,amt_recd=@amt_recd,sr_amt=@sr_amt,sr_qty=@sr_qty where (order_no=@order_no); commit;"

                Using cmd As New MySqlCommand(sqlstr, mysqlConn)

                    cmd.Parameters.AddWithValue("@order_no", order_no)
                    cmd.Parameters.AddWithValue("@pay_sku", pay_sku)
                    cmd.Parameters.AddWithValue("@pay_status", pay_status.Trim)
                    ' A non-positive amount whose status is "shipped" after trimming and
                    ' lowercasing is stored as a return: for example, -250 with " Shipped " gives
                    ' amt_recd 0, sr_amt 250 and sr_qty pay_qty. In every other case the amount is
                    ' stored as given, so 500 with "delivered" gives amt_recd 500, and -250 with
                    ' "cancelled" keeps -250, with sr_amt and sr_qty both 0.
                    If amt_recd <= 0 And pay_status.Trim.ToLower = "shipped" Then
                        cmd.Parameters.AddWithValue("@amt_recd", 0)
                        cmd.Parameters.AddWithValue("@sr_amt", Math.Abs(amt_recd))
                        cmd.Parameters.AddWithValue("@sr_qty", pay_qty)
                    Else
                        cmd.Parameters.AddWithValue("@amt_recd", amt_recd)
                        cmd.Parameters.AddWithValue("@sr_amt", 0)
                        cmd.Parameters.AddWithValue("@sr_qty", 0)
                    End If
                    cmd.ExecuteNonQuery()
                    result = True

                End Using

            Else

                Dim orm_id As Integer = comn.GetMaxNo("customdb.orm", "id", mysqlConn, "")

                sqlstr = "insert into customdb.orm (id,imp_dt,order_no,pay_sku,sr_amt,sr_qty,amt_recd,pay_status) values (@id,@imp_dt,@order_no,@pay_sku,@sr_amt,@sr_qty,@amt_recd,@pay_status); commit;"

                Using cmd As New MySqlCommand(sqlstr, mysqlConn)

                    cmd.Parameters.AddWithValue("@id", orm_id)
                    cmd.Parameters.AddWithValue("@imp_dt", Date.Parse(imp_dt).ToString("yyyy/MM/dd"))
                    cmd.Parameters.AddWithValue("@order_no", order_no)
                    cmd.Parameters.AddWithValue("@pay_sku", pay_sku)
                    cmd.Parameters.AddWithValue("@pay_status", pay_status.Trim)
                    ' The same return rule as in the update branch, so new and existing orders
                    ' store identical values.
                    If amt_recd <= 0 And pay_status.Trim.ToLower = "shipped" Then
                        cmd.Parameters.AddWithValue("@amt_recd", 0)
                        cmd.Parameters.AddWithValue("@sr_amt", Math.Abs(amt_recd))
                        cmd.Parameters.AddWithValue("@sr_qty", pay_qty)
                    Else
                        cmd.Parameters.AddWithValue("@amt_recd", amt_recd)
                        cmd.Parameters.AddWithValue("@sr_amt", 0)
                        cmd.Parameters.AddWithValue("@sr_qty", 0)
                    End If
                    cmd.ExecuteNonQuery()
                    result = True

                End Using

            End If

        Catch ex As Exception

            ' Any failure in the lookup, id fetch, date parse or command ends here with a message
            ' box and False.
            result = False
            XtraMessageBox.Show("customdbmng [Save_Orm_Payments]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return result

    End Function

#End Region

End Class
