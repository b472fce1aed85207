' Saves and reloads production vouchers, each made of a master record, production lines,
' consumption lines and production and consumption rolls. SaveTransactions opens a MySQL
' transaction on mysql_conn and deletes the voucher's existing lines. It then walks the production
' grid and, for each filled row, calls the four helpers in order, passing the production line's
' trnasid on as the parent of its consumption lines. Consumption lines and rolls come from the
' in-memory tables dTble_Consume, dTble_Pro_Rolls and dTble_Con_Rolls, matched by pro_row_id.
' LoadProductionVoucher reads one voucher back into the header controls and the grid, then hands
' the master id to the loaders of the consumption and roll tables.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports DevExpress.XtraEditors

Partial Public Class ppfab_production
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Save Transactions"
    ''' <summary>
    ''' Returns True only when at least one grid row saved fully and no qualifying row failed. The
    ''' caller gets False, and the database is rolled back, in every other case.
    ''' </summary>
    Private Function SaveTransactions(ByVal production_master_id As Integer) As Boolean
        Dim re As Boolean = False
        Dim item_id As Integer = 0
        Dim pro_trasns_tr_id As String = ""
        Dim pro_id As Integer = 0
        Dim row_saved As Boolean = False
        Dim all_rows_saved As Boolean = True
        Try
            Dim del_qry As String = ""
            ' The deletes and the inserts below run in one transaction, so all production,
            ' consumption and roll lines of this voucher are gone before any new line is inserted,
            ' and come back when a line fails to save; saving always rewrites the whole voucher from
            ' the grid and the three tables.
            del_qry = "start transaction; delete from ppfab_pro_trans where (pro_mst_id=" & production_master_id & ");" & _
                      "delete from ppfab_pro_rolls where (pro_mst_id=" & production_master_id & ");" & _
                      "delete from ppfab_con_rolls where (pro_mst_id=" & production_master_id & ");"
            ' The inserts in the helpers use MySqlCommand objects on the same mysql_conn, so they
            ' run in the session transaction opened here and are covered by the commit or rollback
            ' at the end.
            comn_func.ExecuteQry(del_qry, mysql_conn)

            With FlxProduction
                ' Row 0 is skipped and data starts at row 1. The scan ends at the first row whose
                ' item cell displays blank, so rows below a blank line are never saved.
                For r As Integer = 1 To .Rows.Count - 1
                    If (.GetDataDisplay(r, pro_col.item).Trim.Length > 0) Then
                        ' Rows that have item text but a zero or missing item_id or kg are passed
                        ' over without touching either flag. And (not AndAlso) evaluates both cell
                        ' comparisons.
                        If ((.Item(r, pro_col.item_id) > 0) And (.Item(r, pro_col.kg) > 0)) Then
                            ' production_srno is a form field that keeps counting across rows and
                            ' is never reset in this method. Its value when the method is called
                            ' decides the first serial number and trnasid of this save.
                            production_srno += 1
                            pro_id = .Item(r, pro_col.pro_row_id)
                            item_id = .Item(r, pro_col.item_id)
                            ' An empty string means the production insert failed. The consumption
                            ' and roll steps are then skipped for this row.
                            pro_trasns_tr_id = SaveProductionTransactions(production_master_id, r)
                            row_saved = False
                            If pro_trasns_tr_id.Trim.Length > 0 Then
                                If SaveConsumptionTransactions(production_master_id, pro_id, item_id, pro_trasns_tr_id) Then
                                    If SaveProductionRolls(production_master_id, pro_id) Then
                                        If SaveConsumptionRolls(production_master_id, pro_id) Then
                                            ' re turns True once any row completes all four steps
                                            ' and is only set back to False by an exception. A
                                            ' later row that fails clears all_rows_saved instead.
                                            row_saved = True
                                            re = True
                                        End If
                                    End If
                                End If
                            End If
                            ' A qualifying row that fails at any of the four steps clears
                            ' all_rows_saved, which forces a rollback at the end even if earlier
                            ' rows saved.
                            If Not row_saved Then all_rows_saved = False
                        End If
                    Else
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            ' The helpers catch their own exceptions and report failure through their return
            ' values. This handler only sees errors raised directly in this method, such as the
            ' delete query or reading grid cells.
            re = False
            XtraMessageBox.Show("[SaveTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        ' For example, two rows that both save give commit. One saved and one failed gives
        ' rollback. A grid with no qualifying rows leaves re False, so the rollback also restores
        ' the deleted lines.
        comn_func.ExecuteQry(If(re AndAlso all_rows_saved, "commit;", "rollback;"), mysql_conn)
        Return re AndAlso all_rows_saved
    End Function
    ''' <summary>
    ''' Inserts one production line (etype 1) from grid row rowindex. It returns the generated
    ''' trnasid, or "" if the insert throws. Production amounts go to pkg and pqty, with skg and
    ''' sqty fixed at 0.
    ''' </summary>
    Private Function SaveProductionTransactions(ByVal production_master_id As Integer, ByVal rowindex As Integer) As String
        Dim transaction_id As String = ""
        Dim ref_id As String = ""
        Dim qry As String = ""
        Try
            qry = "insert into ppfab_pro_trans (trnasid,pro_mst_id,etype,srno,batch,pkg,skg," & _
                "pqty,sqty,per,rate,amt,rmks,item_id,parent_item_id,pro_row_id,parent_trnasid) " & _
                "values (@trnasid,@pro_mst_id,@etype,@srno,@batch,@pkg,@skg," & _
                "@pqty,@sqty,@per,@rate,@amt,@rmks,@item_id,@parent_item_id,@pro_row_id,@parent_trnasid);"
            With FlxProduction
                Using cmmd As New MySqlCommand(qry, mysql_conn)
                    ' The id is the master id padded to five digits, then "1", then
                    ' production_srno padded to three digits. For example, master 42 and srno 3
                    ' give "00042.1.003".
                    ref_id = Format(production_master_id, Strings.Replace(Space(5), " ", "0")) & "." & "1" & "." & _
                             Format(production_srno, Strings.Replace(Space(3), " ", "0"))
                    cmmd.Parameters.AddWithValue("@trnasid", ref_id)
                    cmmd.Parameters.AddWithValue("@pro_mst_id", production_master_id)
                    cmmd.Parameters.AddWithValue("@etype", 1)
                    cmmd.Parameters.AddWithValue("@srno", production_srno)
                    cmmd.Parameters.AddWithValue("@batch", .Item(rowindex, pro_col.batch))
                    cmmd.Parameters.AddWithValue("@pkg", .Item(rowindex, pro_col.kg))
                    cmmd.Parameters.AddWithValue("@skg", 0)
                    cmmd.Parameters.AddWithValue("@pqty", .Item(rowindex, pro_col.qty))
                    cmmd.Parameters.AddWithValue("@sqty", 0)
                    cmmd.Parameters.AddWithValue("@per", .Item(rowindex, pro_col.per))
                    cmmd.Parameters.AddWithValue("@rate", .Item(rowindex, pro_col.rate))
                    cmmd.Parameters.AddWithValue("@amt", .Item(rowindex, pro_col.amt))
                    cmmd.Parameters.AddWithValue("@rmks", .Item(rowindex, pro_col.rmks))
                    cmmd.Parameters.AddWithValue("@item_id", .Item(rowindex, pro_col.item_id))
                    cmmd.Parameters.AddWithValue("@parent_item_id", 0)
                    cmmd.Parameters.AddWithValue("@pro_row_id", .Item(rowindex, pro_col.pro_row_id))
                    cmmd.Parameters.AddWithValue("@parent_row_id", 0)
                    cmmd.Parameters.AddWithValue("@parent_trnasid", "")
                    cmmd.ExecuteNonQuery()
                End Using
            End With
            ' This is reached only after ExecuteNonQuery returned without throwing, so a non-empty
            ' result means the row was inserted.
            transaction_id = ref_id
        Catch ex As Exception
            transaction_id = ""
            XtraMessageBox.Show("[SaveProductionTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return transaction_id
    End Function
    ''' <summary>
    ''' Inserts one etype 2 line for every consumption row of the given production row. Each line
    ''' carries parent_item_id, parent_row_id and the parent production trnasid, which link it back
    ''' to its production line.
    ''' </summary>
    Private Function SaveConsumptionTransactions(ByVal production_master_id As Integer, ByVal pro_row_id As Integer, ByVal parent_item_id As Integer, ByVal parent_trnasid As String) As Boolean
        Dim p As Boolean = False
        Dim ref_id As String = ""
        Dim qry As String = ""
        Dim dRows() As DataRow = Nothing
        Try
            ' The filter matches pro_row_id as a quoted literal, and its result fixes both how
            ' many lines are inserted and the order they are inserted in.
            dRows = dTble_Consume.Select("pro_row_id='" & pro_row_id & "'")
            qry = "insert into ppfab_pro_trans (trnasid,pro_mst_id,etype,srno,batch,pkg,skg," & _
                 "pqty,sqty,per,rate,amt,rmks,item_id,parent_item_id,parent_row_id,parent_trnasid,con_row_id) " & _
                 "values (@trnasid,@pro_mst_id,@etype,@srno,@batch,@pkg,@skg," & _
                 "@pqty,@sqty,@per,@rate,@amt,@rmks,@item_id,@parent_item_id,@parent_row_id,@parent_trnasid,@con_row_id);"
            ' When no consumption rows match, p stays False. The caller then counts the production
            ' row as unsaved, and the whole save rolls back.
            If dRows.Length > 0 Then
                Using cmmd As New MySqlCommand(qry, mysql_conn)
                    For r As Integer = 0 To dRows.Length - 1
                        ' consumption_srno is a form field that continues across all production
                        ' rows, unlike the roll counters, which restart with every call.
                        consumption_srno += 1
                        ' For example, master 42 and consumption_srno 7 give "00042.2.007". The
                        ' middle "2" keeps consumption ids apart from production ids ("1") in the
                        ' same table.
                        ref_id = Format(production_master_id, Strings.Replace(Space(5), " ", "0")) & "." & "2" & "." & _
                               Format(consumption_srno, Strings.Replace(Space(3), " ", "0"))
                        cmmd.Parameters.AddWithValue("@trnasid", ref_id)
                        cmmd.Parameters.AddWithValue("@pro_mst_id", production_master_id)
                        cmmd.Parameters.AddWithValue("@etype", 2)
                        cmmd.Parameters.AddWithValue("@srno", consumption_srno)
                        cmmd.Parameters.AddWithValue("@batch", dRows(r).Item("batch"))
                        cmmd.Parameters.AddWithValue("@pkg", 0)
                        cmmd.Parameters.AddWithValue("@skg", dRows(r).Item("kg"))
                        cmmd.Parameters.AddWithValue("@pqty", 0)
                        cmmd.Parameters.AddWithValue("@sqty", dRows(r).Item("qty"))
                        cmmd.Parameters.AddWithValue("@per", dRows(r).Item("per"))
                        cmmd.Parameters.AddWithValue("@rate", dRows(r).Item("rate"))
                        cmmd.Parameters.AddWithValue("@amt", dRows(r).Item("amt"))
                        cmmd.Parameters.AddWithValue("@rmks", dRows(r).Item("rmks"))
                        cmmd.Parameters.AddWithValue("@item_id", dRows(r).Item("item_id"))
                        cmmd.Parameters.AddWithValue("@parent_item_id", parent_item_id)
                        cmmd.Parameters.AddWithValue("@parent_row_id", pro_row_id)
                        cmmd.Parameters.AddWithValue("@parent_trnasid", parent_trnasid)
                        cmmd.Parameters.AddWithValue("@con_row_id", dRows(r).Item("con_row_id"))
                        cmmd.ExecuteNonQuery()
                        ' AddWithValue appends to the collection, so one command is reused for
                        ' every row and cleared after each execute. Without this, the next row
                        ' would add a second set of parameters with the same names.
                        cmmd.Parameters.Clear()
                    Next
                End Using
                p = True
            End If

        Catch ex As Exception
            p = False
            XtraMessageBox.Show("[SaveConsumptionTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dRows = Nothing
        End Try
        Return p
    End Function
    ''' <summary>
    ''' Inserts every production roll of one production row into ppfab_pro_rolls, numbering them
    ''' from 1 within that row. company_id is stored as coid.
    ''' </summary>
    Private Function SaveProductionRolls(ByVal production_master_id As Integer, ByVal pro_row_id As Integer) As Boolean
        Dim re As Boolean = False
        Dim ref_id As String = ""
        Dim srn As Integer = 0
        Dim qry As String = ""
        Dim dRows() As DataRow = Nothing
        Try
            dRows = dTble_Pro_Rolls.Select("pro_row_id='" & pro_row_id & "'")
            qry = "insert into ppfab_pro_rolls (trnasid,pro_mst_id,coid,srno,roll,rollno,sizes," & _
                  "qty,gr_weight,tr_weight,net_weight,avg_kg,avg_gram,loom_no,rmks,item_id,pro_row_id,unit) " & _
                  "values (@trnasid,@pro_mst_id,@coid,@srno,@roll,@rollno,@sizes," & _
                  "@qty,@gr_weight,@tr_weight,@net_weight,@avg_kg,@avg_gram,@loom_no,@rmks,@item_id,@pro_row_id,@unit);"
            If dRows.Length > 0 Then
                Using cmm As New MySqlCommand(qry, mysql_conn)
                    For r As Integer = 0 To dRows.Length - 1
                        ' srn is local, so roll serial numbers restart at 1 for each production
                        ' row.
                        srn += 1
                        ' The middle part is pro_row_id padded to two digits. For example, master
                        ' 42, pro_row_id 4 and the second roll give "00042.04.002". A pro_row_id
                        ' of 100 or more simply prints all its digits.
                        ref_id = Format(production_master_id, Strings.Replace(Space(5), " ", "0")) & "." & pro_row_id.ToString("00") & "." & _
                            Format(srn, Strings.Replace(Space(3), " ", "0"))
                        cmm.Parameters.AddWithValue("@trnasid", ref_id)
                        cmm.Parameters.AddWithValue("@pro_mst_id", production_master_id)
                        cmm.Parameters.AddWithValue("@coid", company_id)
                        cmm.Parameters.AddWithValue("@srno", srn)
                        cmm.Parameters.AddWithValue("@roll", dRows(r).Item("roll"))
                        cmm.Parameters.AddWithValue("@rollno", dRows(r).Item("rollno"))
                        cmm.Parameters.AddWithValue("@sizes", dRows(r).Item("sizes"))
                        cmm.Parameters.AddWithValue("@unit", dRows(r).Item("unit"))
                        cmm.Parameters.AddWithValue("@qty", dRows(r).Item("qty"))
                        cmm.Parameters.AddWithValue("@gr_weight", dRows(r).Item("gr_weight"))
                        cmm.Parameters.AddWithValue("@tr_weight", dRows(r).Item("tr_weight"))
                        cmm.Parameters.AddWithValue("@net_weight", dRows(r).Item("net_weight"))
                        cmm.Parameters.AddWithValue("@avg_kg", dRows(r).Item("avg_kg"))
                        cmm.Parameters.AddWithValue("@avg_gram", dRows(r).Item("avg_gram"))
                        cmm.Parameters.AddWithValue("@loom_no", dRows(r).Item("loom_no"))
                        cmm.Parameters.AddWithValue("@rmks", dRows(r).Item("rmks"))
                        cmm.Parameters.AddWithValue("@item_id", dRows(r).Item("item_id"))
                        ' pro_row_id is written from the data row itself. It matches the method
                        ' argument only because the Select above filtered on it.
                        cmm.Parameters.AddWithValue("@pro_row_id", dRows(r).Item("pro_row_id"))
                        cmm.ExecuteNonQuery()
                        cmm.Parameters.Clear()
                    Next
                End Using
            End If
            ' Having no rolls is not a failure here: with an empty selection the method still
            ' returns True, unlike SaveConsumptionTransactions.
            re = True
        Catch ex As Exception
            re = False
            XtraMessageBox.Show("[SaveProductionRolls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dRows = Nothing
        End Try
        Return re
    End Function
    ''' <summary>
    ''' Inserts the consumption rolls of one production row into ppfab_con_rolls. The parent item,
    ''' parent trnasid and con_row_id are copied from each data row rather than taken from
    ''' arguments.
    ''' </summary>
    Private Function SaveConsumptionRolls(ByVal production_master_id As Integer, ByVal pro_row_id As Integer) As Boolean
        Dim re As Boolean = False
        Dim ref_id As String = ""
        Dim conrowid As Integer = 0
        Dim srn As Integer = 0
        Dim qry As String = ""
        Dim dRows() As DataRow = Nothing
        Try
            dRows = dTble_Con_Rolls.Select("pro_row_id='" & pro_row_id & "'")
            qry = "insert into ppfab_con_rolls (trnasid,pro_mst_id,coid,srno,roll,rollno,sizes," & _
                  "qty,gr_weight,tr_weight,net_weight,avg_kg,avg_gram,loom_no,rmks,item_id,pro_row_id,con_row_id,parent_item_id,parent_trnasid,unit) " & _
                  "values (@trnasid,@pro_mst_id,@coid,@srno,@roll,@rollno,@sizes," & _
                  "@qty,@gr_weight,@tr_weight,@net_weight,@avg_kg,@avg_gram,@loom_no,@rmks,@item_id,@pro_row_id,@con_row_id,@parent_item_id,@parent_trnasid,@unit);"
            If dRows.Length > 0 Then
                Using cmm As New MySqlCommand(qry, mysql_conn)
                    For r As Integer = 0 To dRows.Length - 1
                        srn += 1
                        ' Each roll's con_row_id is read into an Integer, so a null in that column
                        ' throws, and the Catch reports the failure.
                        conrowid = dRows(r)("con_row_id")
                        ' The middle part is the roll's own con_row_id, while srn counts every
                        ' roll of this production row. For example, master 42, con_row_id 3 and
                        ' the third roll selected give "00042.03.003".
                        ref_id = Format(production_master_id, Strings.Replace(Space(5), " ", "0")) & "." & conrowid.ToString("00") & "." & _
                            Format(srn, Strings.Replace(Space(3), " ", "0"))
                        cmm.Parameters.AddWithValue("@trnasid", ref_id)
                        cmm.Parameters.AddWithValue("@pro_mst_id", production_master_id)
                        cmm.Parameters.AddWithValue("@coid", company_id)
                        cmm.Parameters.AddWithValue("@srno", srn)
                        cmm.Parameters.AddWithValue("@roll", dRows(r).Item("roll"))
                        cmm.Parameters.AddWithValue("@rollno", dRows(r).Item("rollno"))
                        cmm.Parameters.AddWithValue("@sizes", dRows(r).Item("sizes"))
                        cmm.Parameters.AddWithValue("@unit", dRows(r).Item("unit"))
                        cmm.Parameters.AddWithValue("@qty", dRows(r).Item("qty"))
                        cmm.Parameters.AddWithValue("@gr_weight", dRows(r).Item("gr_weight"))
                        cmm.Parameters.AddWithValue("@tr_weight", dRows(r).Item("tr_weight"))
                        cmm.Parameters.AddWithValue("@net_weight", dRows(r).Item("net_weight"))
                        cmm.Parameters.AddWithValue("@avg_kg", dRows(r).Item("avg_kg"))
                        cmm.Parameters.AddWithValue("@avg_gram", dRows(r).Item("avg_gram"))
                        cmm.Parameters.AddWithValue("@loom_no", dRows(r).Item("loom_no"))
                        cmm.Parameters.AddWithValue("@rmks", dRows(r).Item("rmks"))
                        cmm.Parameters.AddWithValue("@item_id", dRows(r).Item("item_id"))
                        cmm.Parameters.AddWithValue("@pro_row_id", dRows(r).Item("pro_row_id"))
                        cmm.Parameters.AddWithValue("@con_row_id", dRows(r).Item("con_row_id"))
                        cmm.Parameters.AddWithValue("@parent_item_id", dRows(r).Item("parent_item_id"))
                        cmm.Parameters.AddWithValue("@parent_trnasid", dRows(r).Item("parent_trnasid"))
                        cmm.ExecuteNonQuery()
                        cmm.Parameters.Clear()
                    Next
                End Using
            End If
            ' As with production rolls, a production row with no consumption rolls still counts as
            ' saved.
            re = True
        Catch ex As Exception
            re = False
            XtraMessageBox.Show("[SaveConsumptionRolls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dRows = Nothing
        End Try
        Return re
    End Function

#End Region
#Region "Load Production Voucher"
    ''' <summary>
    ''' comn_func is checked first because it is needed for the query. The handler does nothing
    ''' until that object exists.
    ''' </summary>
    Private Sub TxtVoucher_EditValueChanged(sender As Object, e As EventArgs) Handles TxtVoucher.EditValueChanged
        If Not IsNothing(comn_func) Then
            LoadProductionVoucher()
        End If
    End Sub

    ''' <summary>
    ''' Fills the header controls and the production grid for the voucher number in TxtVoucher,
    ''' limited to the current company_id and menu_type. It then fills the consumption and roll
    ''' tables and sets the buttons for an existing or a new voucher.
    ''' </summary>
    Private Sub LoadProductionVoucher()
        ' The edit value is converted to an Integer and placed directly into the SQL text below.
        Dim voucher As Integer = TxtVoucher.EditValue
        Dim qry As String = ""
        Dim dTble As New DataTable
        Dim rowcount As Integer = 0
        Dim flex_rowcount As Integer = 0
        Try
            PrepareToLoadVoucher()
            ' Left joins keep the master row even when it has no etype 1 lines. In that case one
            ' row comes back with null line columns. Lines are ordered by srno, so the grid shows
            ' them in their saved order.
            qry = "select ppfab_pro_mst.trnasid,ppfab_pro_mst.vhno,ppfab_pro_mst.vhdt,ppfab_pro_mst.refno," & _
                  "ppfab_pro_mst.rmks,ppfab_pro_mst.pro_acid,ppfab_pro_mst.con_acid,pro.acname as prod_at," & _
                  "con.acname as consume_to,itemmaster.itemname as item,ppfab_pro_trans.srno,ppfab_pro_trans.batch," & _
                  "ppfab_pro_trans.pkg as kg,ppfab_pro_trans.pqty as qty,ppfab_pro_trans.per,ppfab_pro_trans.rate," & _
                  "ppfab_pro_trans.amt,ppfab_pro_trans.rmks,ppfab_pro_trans.item_id,ppfab_pro_trans.pro_row_id " & _
                  "from ppfab_pro_mst left join ppfab_pro_trans on (ppfab_pro_trans.pro_mst_id=ppfab_pro_mst.trnasid and ppfab_pro_trans.etype=1)" & _
                  " left join itemmaster on (itemmaster.trnasid=ppfab_pro_trans.item_id) left join accountmaster pro on (pro.trnasid=ppfab_pro_mst.pro_acid)" & _
                  " left join accountmaster con on (con.trnasid=ppfab_pro_mst.con_acid)" & _
                  " where (ppfab_pro_mst.vhno = " & voucher & ") and (ppfab_pro_mst.coid=" & company_id & ") and (ppfab_pro_mst.menutype=" & menu_type & ")" & _
                  " order by ppfab_pro_trans.srno;"
            dTble = comn_func.GetData(qry, mysql_conn, False)
            With FlxProduction
                ' No rows means no voucher with this number exists for the company and menu type.
                ' The form is then treated as a new entry.
                If (dTble.Rows.Count > 0) Then
                    For Each drow As DataRow In dTble.Rows
                        rowcount += 1
                        flex_rowcount += 1
                        ' Header fields appear on every joined row, so they are copied only from
                        ' the first one.
                        If (rowcount = 1) Then
                            ' The master trnasid is kept in TxtVoucher.Tag and is the key passed
                            ' to the consumption and roll loaders below.
                            TxtVoucher.Tag = drow.Item("trnasid")
                            SearchLukup_Prod.EditValue = drow.Item("pro_acid")
                            SearchLukup_Consum.EditValue = drow.Item("con_acid")
                            TxtVoucher.EditValue = drow.Item("vhno")
                            TxtRefNo.Text = drow.Item("refno")
                            TxtDate.EditValue = Date.Parse(drow.Item("vhdt"))
                            TxtRemarks.Text = drow.Item("rmks")
                        End If
                        ' Lines are written from grid row 1 onward, one per result row, into rows
                        ' the grid already has. rowcount and flex_rowcount always advance
                        ' together.
                        .Item(flex_rowcount, pro_col.item) = drow.Item("item")
                        .Item(flex_rowcount, pro_col.batch) = drow.Item("batch")
                        .Item(flex_rowcount, pro_col.kg) = drow.Item("kg")
                        .Item(flex_rowcount, pro_col.qty) = drow.Item("qty")
                        .Item(flex_rowcount, pro_col.per) = drow.Item("per")
                        .Item(flex_rowcount, pro_col.rate) = drow.Item("rate")
                        .Item(flex_rowcount, pro_col.amt) = drow.Item("amt")
                        .Item(flex_rowcount, pro_col.rmks) = drow.Item("rmks")
                        .Item(flex_rowcount, pro_col.item_id) = drow.Item("item_id")
                        .Item(flex_rowcount, pro_col.pro_row_id) = drow.Item("pro_row_id")
                    Next
                    ' These loaders run only after the grid loop, once Tag holds the master
                    ' trnasid.
                    PutConsumptionDataToDataTable(TxtVoucher.Tag)
                    PutProductionRollsToDataTable(TxtVoucher.Tag)
                    CalculateTotals(0, FlxProduction)
                    ' The consumption view starts on the first production line, using the
                    ' pro_row_id just written to grid row 1.
                    LoadConsumptionDataTable(.Item(1, pro_col.pro_row_id))
                    ' An existing voucher can be deleted, and the close button reads Cancel while
                    ' it is open.
                    BtnDelete.Enabled = True
                    BtnClose.Text = "Cancel [F9]"
                Else
                    ' The buttons are reset so that a leftover loaded state cannot offer Delete
                    ' for a voucher number that does not exist.
                    BtnDelete.Enabled = False
                    BtnClose.Text = "Close [F9]"
                End If
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadProductionVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' dTble holds the table returned by GetData. The grid and controls already hold copied
            ' values, so it can be disposed here.
            If Not IsNothing(dTble) Then dTble.Dispose()
        End Try
    End Sub
#End Region
End Class
