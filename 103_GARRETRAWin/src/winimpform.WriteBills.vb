' Builds, one column at a time, the column list and value list of SQL INSERT statements for bill
' masters and bill transactions, and builds the query that finds bills with pieces still
' outstanding. WriteBillMaster and WriteBtrans are called once per DataColumn of a source row.
' Each appends a name to the shared colName and a literal to the shared colValue, each followed by
' a comma, so a finished row's lists end in a trailing comma. WriteBillMaster sets the shared
' BILLID when it meets TRNASID, while WriteBtrans takes the bill id as a parameter to build its
' keys. Columns not handled by name are looked up in the schema, and the first three letters of
' their type choose how the value or a null default is written.
Imports GARRETRA.Services.GlobelServices
Imports MySql.Data.MySqlClient
Imports GARRETRA.Structures


Partial Public Class winimpform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a SELECT for bills of menu type pMenuType that are not taka-cleared and whose first
    ''' transaction row (SRNO 1) still has pieces left. It is limited to company pcoid only when
    ''' pcoid is above 0. Subquery h totals CONPCS from bills with menu types 6101 to 6199, per
    ''' outward bill, item, UID and job type, and is matched on outward bill id, lot, job type and
    ''' item code. Example: PCS 10 with 4 counted in h leaves 6, so the bill is kept; with 10
    ''' counted it is dropped.
    ''' </summary>
    Private Function GetHandWorkQry(ByVal pcoid As Integer, ByVal pMenuType As Integer) As String
        Dim strQry As String = ""
        Try


            ' The filter also requires MenuType between 5201 and 5299, so a pMenuType outside that
            ' range returns no rows. The UID used for grouping is the four characters starting at
            ' position 17, cast to a number.
            strQry = "              select  a.*  from   ((`billmaster` `a`  left join `btrans` `b` " & _
                     "on((`b`.`BILLTRANSID` = `a`.`TrnasID`)))  left join(select `z`.`OUT_BILL_ID` " & _
                     "AS `OUT_BILL_ID`, `z`.`ITEMCODE` AS `ITEMCODE`,     z.LOTNO as LOTNO,      Z.SRNO " & _
                     "AS SRNO,     `z`.`JTYPE` AS `JTYPE`,     `z`.`UID` AS `UID`,      sum(`z`.`conPc" & _
                     "s`) AS `Pcs`      from(select     `o`.`TRNASID` AS `TRNASID`,     `o`.`BILLTRANSID`" & _
                     " AS `BILLTRANSID`,     `o`.`OUT_BILL_ID` AS `OUT_BILL_ID`,     `o`.`ITEMCODE` AS `" & _
                     "ITEMCODE`,      o.`SRNO` AS SRNO,     `o`.`LOTNO` AS `LOTNO`,     `o`.`JTYPE` AS `JT" & _
                     "YPE`,      cast(substr(`o`.`UID`,17,4) as unsigned) AS `UID`,      cast(ifnull(sum" & _
                     "(`o`.`CONPCS`),0) as decimal) AS `conPcs`,      cast(ifnull(sum(`o`.`PCS`),0) as s" & _
                     "igned) AS `PCS`             from      (`btrans` `O` left join `billmaster` `p` o" & _
                     "n((`o`.`BILLTRANSID` = `p`.`TrnasID`)))             where     (`p`.`MenuType` bet" & _
                     "ween 6101 and 6199)             group by     o.`SRNO`,`o`.`JTYPE`,`o`.`TRNASID`,`o`." & _
                     "`OUT_BILL_ID`,`o`.`ITEMCODE`,cast(`p`.`VoucherNo` as char charset latin1)          " & _
                     "   order by    o.`SRNO` ) `Z`             group by    `z`.`OUT_BILL_ID`,`z`.`ITEMCOD" & _
                     "E`,`z`.`UID`,`z`.`JTYPE`             order by    z.`SRNO` )   `h` on(((`h`.`OUT_B" & _
                     "ILL_ID` = `a`.`TrnasID`) and (H.LOTNO = `b`.`LOTNO`) and (`h`.`JTYPE` = `b`.`JTYP" & _
                     "E`) and (h.ITEMCODE = b.ITEMCODE))))             where " & IIf(pcoid > 0, "a.CoID=" & pcoid & " and ", "") & " (MenuType=" & pMenuType & ") and " & _
                      "   `a`.`takacleared` = 0  and " & _
                      "    cast((`b`.`PCS` - ifnull(`h`.`Pcs`,0)) as signed) > 0  and " & _
                      "    (`a`.`MenuType` between 5201 and 5299)and (b.`SRNO`=1)  " & _
                      "            group by " & _
                      "   `a`.`Bill`,`a`.`BillDate` " & _
                      "            order by " & _
                      "    `a`.`BillDate`,`a`.`VoucherNo`; "

        Catch ex As Exception
            ' On an error the message is shown, and the string built so far (empty) is returned.
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Import Data [Import]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return strQry
    End Function

    ''' <summary>
    ''' Appends one bill master column to colName and colValue. Columns in the skip lists add
    ''' nothing. existedid is the old bill id looked up under TRNASID, and UPD is written as a
    ''' number for the UPD column.
    ''' </summary>
    Private Sub WriteBillMaster(ByVal pdRow As DataRow, ByVal pdCol As DataColumn, ByVal pImpmenuType As Integer, ByVal existedid As Integer, Optional ByVal UPD As String = "0")
        Dim TmpVal As String = ""
        ' The lengths at entry let the Catch cut both lists back, so a column that fails halfway
        ' leaves neither its name nor its value behind.
        Dim startNameLen As Integer = Len(colName)
        Dim startValueLen As Integer = Len(colValue)
        Try


            Select Case pdCol.ColumnName.ToUpper
                Case "TRNASID"
                    colName = colName & pdCol.ColumnName & ","
                    ' BILLID is a shared field. A negative result from the old_billid lookup is
                    ' kept as the id, and any other result is replaced by the next number from
                    ' GetMaxNo.
                    BILLID = Services.EntryExist("billmaster", "old_billid=" & existedid, CONN, False)
                    If BILLID < 0 Then

                    Else
                        BILLID = Services.GetMaxNo("billmaster", "TrnasID", "", CONN)
                    End If
                    colValue = colValue & BILLID.ToString & ","

                Case "MENUTYPE"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & pImpmenuType.ToString & ","

                Case "VOUCHERNO"
                    ' Purchase-stock imports keep the voucher number, and every other import
                    ' negates it. Example: 125 becomes -125. Val turns a non-numeric value into 0.
                    If rb_pur_stock.Checked Then
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & Val(pdRow(pdCol)) & ","
                    Else
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & Val(pdRow(pdCol)) * -1 & ","
                    End If


                Case "BILL"
                    colName = colName & pdCol.ColumnName & ","
                    ' Bill and challan numbers get an 'O' prefix and are escaped. Example: 12
                    ' becomes 'O12'.
                    colValue = colValue & "'O" & EscapeSqlText(pdRow(pdCol).ToString) & "',"
                Case "CHALLN"

                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & "'O" & EscapeSqlText(pdRow(pdCol).ToString) & "',"
                Case "UPD"

                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & "'" & Val(UPD) & "',"
                ' Balance columns, and the columns listed further down, are left out of the INSERT
                ' entirely.
                Case "BALQTY", "BALPCS"

                Case "LOTNO"
                    colName = colName & pdCol.ColumnName & ","
                    ' Only a non-blank lot gets the 'O' prefix. Backslashes, quotes and backticks
                    ' are removed rather than escaped, so a lot A'1 is stored as OA1.
                    If pdRow(pdCol).ToString.Trim.Length > 0 Then
                        colValue = colValue & "'O" & pdRow(pdCol).ToString.Replace("\", "").Replace("'", "").Replace("`", "") & "',"
                    Else
                        colValue = colValue & "'" & pdRow(pdCol).ToString & "',"
                    End If


                Case "GAMT"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & Val(pdRow("GAMT")) & ","
                Case "NETAMOUNT"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & Val(pdRow("NETAMOUNT")) & ","
                Case "DB", "REMV_FLG", "OLD_BILLID", "PY_MENU", "OLD_YEAR", "BAL_PCS", "BAL_QTY", "TDS", "PY_RECD_AMT"


                Case Else
                    colName = colName & pdCol.ColumnName & ","
                    If IsDBNull(pdRow(pdCol)) = True Then
                        ' The BILL schema type chooses the null default. INT/DOU give 0, and DAT
                        ' gives a fixed date parsed with the current culture, which must read the
                        ' day first. TIN/BOO give '0'. Other types give '0' for size 1 and
                        ' otherwise a single space.
                        Select Case Mid(GetDataType(pdCol.ColumnName, Schema.BILL), 1, 3).ToUpper
                            Case "INT", "DOU"
                                colValue = colValue & CInt(0) & ","

                            Case "DAT"
                                colValue = colValue & "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"

                            Case "TIN", "BOO"
                                colValue = colValue & "'0',"


                            Case Else
                                If CDbl(GetSize(GetDataType(pdCol.ColumnName, Schema.BILL))) = 1 Then
                                    colValue = colValue & "'0',"
                                Else
                                    colValue = colValue & "' ',"
                                End If
                        End Select
                    Else
                        Select Case Mid(GetDataType(pdCol.ColumnName, Schema.BILL), 1, 3).ToUpper
                            Case "INT", "DOU"
                                colValue = colValue & pdRow(pdCol).ToString & ","

                            Case "DAT"
                                ' A value that is not a date falls back to the same fixed date
                                ' used for a null.
                                If IsDate(pdRow(pdCol)) = True Then
                                    colValue = colValue & "'" & Date.Parse(pdRow(pdCol).ToString).ToString("yyyy/MM/dd") & "',"
                                Else
                                    colValue = colValue & "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                                End If

                            Case "TIN", "BOO"
                                ' The value is compared as text, so a stored numeric 1 is written
                                ' as 0.
                                colValue = colValue & "'" & IIf(pdRow(pdCol).ToString.ToUpper = "TRUE", "1", "0") & "',"

                            Case Else
                                ' Text here is stripped of backslashes, quotes and backticks,
                                ' unlike WriteBtrans, which doubles quotes and backslashes.
                                TmpVal = pdRow(pdCol).ToString.Replace("\", "").Replace("'", "").Replace("`", "")
                                colValue = colValue & "'" & TmpVal & "',"
                        End Select
                    End If
            End Select
        Catch ex As Exception
            colName = Strings.Left(colName, startNameLen)
            colValue = Strings.Left(colValue, startValueLen)
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Import Data [WriteBillMaster]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one bill transaction column. pcs, Mtrs and Amt replace the row's own values for the
    ''' piece, quantity and amount columns. IsthisPurchase decides whether they go into the P
    ''' columns or the S columns, and the other side is written as 0. Example: a purchase of 5
    ''' pieces writes PPCS 5 and SPCS 0.
    ''' </summary>
    Private Sub WriteBtrans(ByVal pbillid As Integer, ByVal rowno As Integer, ByVal pcoid As Integer, ByVal pdRow As DataRow, ByVal pdCol As DataColumn, ByVal pImpmenuType As Integer, ByVal pcs As Integer, ByVal Mtrs As Double, ByVal Amt As Double, Optional ByVal IsthisPurchase As Boolean = False)
        Dim TmpVal As String = ""
        Dim datatype As String = ""
        ' Used by the Catch to undo a partial append, as in WriteBillMaster.
        Dim startNameLen As Integer = Len(colName)
        Dim startValueLen As Integer = Len(colValue)
        Try
            Select Case pdCol.ColumnName.ToUpper
                Case "TRNASID"
                    colName = colName & pdCol.ColumnName & ","
                    ' The 12-digit bill id, a dot and the 3-digit row. Example: bill 42, row 7
                    ' gives '000000000042.007'. Row numbers above 999 widen the suffix.
                    colValue = colValue & "'" & Format(pbillid, Replace(Space(12), " ", "0")) & "." & Format(rowno, Replace(Space(3), " ", "0")) & "',"
                Case "MENU_TYPE"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & pImpmenuType.ToString & ","
                Case "BILLTRANSID"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & pbillid.ToString & ","
                Case "COMPANYID"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & pcoid.ToString & ","
                Case "PCS"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & pcs & ","
                Case "SPCS"
                    If IsthisPurchase = True Then
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & 0 & ","
                    Else
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & pcs & ","
                    End If
                Case "SQTY"
                    If IsthisPurchase = True Then
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & 0 & ","
                    Else
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & Mtrs & ","
                    End If
                Case "PPCS"
                    If IsthisPurchase = False Then
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & 0 & ","
                    Else
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & pcs & ","
                    End If
                Case "PQTY"
                    If IsthisPurchase = False Then
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & 0 & ","
                    Else
                        colName = colName & pdCol.ColumnName & ","
                        colValue = colValue & Mtrs & ","
                    End If
                ' Delivered pieces and quantity, and QTY, always take the passed values, whatever
                ' IsthisPurchase is.
                Case "DPCS"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & pcs & ","

                Case "DQTY"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & Mtrs & ","
                Case "QTY"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & Mtrs & ","
                Case "AMOUNT"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & Amt & ","
                ' Return columns start at 0 for the new row.
                Case "RPCS", "RQTY", "RSHORT"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & 0 & ","
                Case "LOTNO"
                    colName = colName & pdCol.ColumnName & ","
                    ' Unlike WriteBillMaster, the length is not trimmed, so a lot of only spaces
                    ' still gets the 'O' prefix.
                    If pdRow(pdCol).ToString.Length > 0 Then
                        colValue = colValue & "'O" & EscapeSqlText(pdRow(pdCol).ToString) & "',"
                    Else
                        colValue = colValue & "'" & EscapeSqlText(pdRow(pdCol).ToString) & "',"
                    End If
                Case Else
                    datatype = GetDataType(pdCol.ColumnName, Schema.BTRANS).Trim
                    ' A column with no type in the BTRANS schema is skipped entirely, so source
                    ' columns absent from the table add neither a name nor a value.
                    If datatype.Length > 0 Then
                        colName = colName & pdCol.ColumnName & ","
                        If IsDBNull(pdRow(pdCol)) = True Then
                            Select Case Mid(GetDataType(pdCol.ColumnName, Schema.BTRANS), 1, 3).ToUpper
                                Case "INT", "DOU"
                                    colValue = colValue & CInt(0) & ","

                                Case "DAT"
                                    colValue = colValue & "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"

                                Case "TIN", "BOO"
                                    colValue = colValue & "'0',"


                                Case Else
                                    If CDbl(GetSize(GetDataType(pdCol.ColumnName, Schema.BTRANS))) = 1 Then
                                        colValue = colValue & "'0',"
                                    Else
                                        ' Null text longer than one character becomes an empty
                                        ' string here, while WriteBillMaster writes a space.
                                        colValue = colValue & "'',"
                                    End If
                            End Select
                        Else
                            Select Case Mid(GetDataType(pdCol.ColumnName, Schema.BTRANS), 1, 3).ToUpper
                                Case "INT", "DOU"
                                    colValue = colValue & pdRow(pdCol).ToString & ","

                                Case "DAT"
                                    If IsDate(pdRow(pdCol)) = True Then
                                        colValue = colValue & "'" & Date.Parse(pdRow(pdCol).ToString).ToString("yyyy/MM/dd") & "',"
                                    Else
                                        colValue = colValue & "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                                    End If
                                Case "TIN", "BOO"
                                    colValue = colValue & "'" & IIf(pdRow(pdCol).ToString.ToUpper = "TRUE", "1", "0") & "',"
                                Case Else
                                    TmpVal = pdRow(pdCol).ToString
                                    ' Quotes and backslashes are doubled, so text such as O'Neil
                                    ' stays one MySQL literal instead of losing characters as in
                                    ' WriteBillMaster.
                                    TmpVal = TmpVal.Replace("'", "''")
                                    TmpVal = TmpVal.Replace("\", "\\")
                                    colValue = colValue & "'" & TmpVal & "',"
                            End Select
                        End If
                    End If
            End Select
        Catch ex As Exception
            colName = Strings.Left(colName, startNameLen)
            colValue = Strings.Left(colValue, startValueLen)
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Import Data [WriteBtrans]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the text stays inside a MySQL single-quoted
    ''' literal. Example: a\b'c becomes a\\b''c.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function


End Class
