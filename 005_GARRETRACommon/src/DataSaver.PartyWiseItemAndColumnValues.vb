' Maintains party-wise item rows and bill records, and supplies the value formatting that the
' DataSaver save methods rely on. GetValueToSave and GetDefaultColumnValue build SQL literal text
' for a column. They look up the column's DataType in a schema table from _Services.GetSchema and
' branch on its first three letters. The save, update and delete methods assemble SQL text from
' those literals and hand it to _Services.ExecuteQuery in one call. ManagePartyWiseItem first
' saves or updates the product master, then chooses between inserting and updating the party item.
' Errors are shown in a message box and turned into a False or 0 return.
Imports GARRETRA.Enumerations
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports RaldaDor.Functions
Imports GARRETRA.Utilities
Imports DevExpress.XtraLayout

Partial Public Class DataSaver : Inherits DtaSaverDispose

    ''' <summary>
    ''' Updates the name, cut, per, rate and discount of the party_item_trans rows keyed by ACGRPID
    ''' and ITEMCODE. Returns the ExecuteQuery result, or False after an exception.
    ''' </summary>
    Public Function UpdateShortPartywiseItem(ByVal pACGRPID As Integer, pITEMCODE As Integer,
                                             ByVal pITEMNAME As String, pCUT As Double, pPER As String,
                                             pRATES As Double, pDIS_PERC As Double, mysqlconn As MySqlConnection) As Boolean
        Dim qrystring As String = "" : Dim valstring As String = ""
        Dim dttable As DataTable
        Dim blnDone As Boolean = False
        dttable = New DataTable
        Try
            ' The wait cursor is restored in Finally whether or not the update succeeds.
            Cursor.Current = Cursors.WaitCursor
            dttable = _Services.GetSchema("party_item_trans", mysqlconn.Database, mysqlconn).Tables(0)
            'Apply Update Query
            valstring = "UPDATE `party_item_trans` SET "
            ' Only the five listed columns are set, each only if the schema has it; all other
            ' columns keep their stored values.
            For Each dtrow As DataRow In dttable.Rows
                Select Case dtrow("colname").ToString.ToUpper
                    Case "ITEMNAME" : valstring &= "`" & dtrow("colname").ToString.ToUpper & "`=" & GetValueToSave(dtrow("colname"), pITEMNAME, dttable) & ","
                    Case "CUT" : valstring &= "`" & dtrow("colname").ToString.ToUpper & "`=" & GetValueToSave(dtrow("colname"), pCUT, dttable) & ","
                    Case "PER" : valstring &= "`" & dtrow("colname").ToString.ToUpper & "`=" & GetValueToSave(dtrow("colname"), pPER, dttable) & ","
                    Case "RATES" : valstring &= "`" & dtrow("colname").ToString.ToUpper & "`=" & GetValueToSave(dtrow("colname"), pRATES, dttable) & ","
                    Case "DIS_PERC" : valstring &= "`" & dtrow("colname").ToString.ToUpper & "`=" & GetValueToSave(dtrow("colname"), pDIS_PERC, dttable) & ","
                End Select
            Next
            ' Drops the trailing comma after the last assignment.
            valstring = Mid(valstring, 1, valstring.Length - 1)
            ' Matches on group and item code, so every row for that pair receives the same values.
            qrystring = valstring & " where (ACGRPID=" & pACGRPID.ToString & ") AND (ITEMCODE=" & pITEMCODE & ");"
            blnDone = _Services.ExecuteQuery(qrystring, True, mysqlconn)
            Application.DoEvents()
        Catch ex As Exception
            blnDone = False
            XtraMessageBox.Show("[DataSaver - UpdateShortPartywiseItem]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dttable.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return blnDone
    End Function

    ''' <summary>
    ''' Saves an item for a party group and returns True on success. With a positive pitemid, the
    ''' existing product master is updated first and the party row is then inserted or updated.
    ''' Otherwise a new product master row is created and its code is used for a new party row.
    ''' </summary>
    Public Function ManagePartyWiseItem(ByVal pitemid As Integer, ByVal pACGRPID As Integer, ByVal pACID As Integer,
                                        ByVal pITEMNAME As String, ByVal pITEMRATE As Double, ByVal pCUT As Double,
                                        ByVal pPER As String, ByVal pITCODE As String, ByVal pDIS_PERC As Double,
                                        ByVal pCOMPANYID As Integer, ByVal pRateType As Enumerations.RateType,
                                        ByVal pCodeNum As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim blnDone As Boolean = False : Dim qrystring As String = ""
        Dim dttable As DataTable = New DataTable
        Dim itemcode As Integer = 0
        Try
            ' If UpdateProductMaster returns False, nothing is written to party_item_trans and the
            ' method returns False.
            If pitemid > 0 Then
                'Update Product Master and Party Wise Item Trans Also
                If UpdateProductMaster(pitemid, pITEMNAME, "",
                                       pITEMRATE, 0, pCUT, pPER,
                                       mysqlconn, "", "", 0,
                                       Nothing, Nothing, Nothing, Nothing, "default.png", "", "", 0, 0) Then
                    ' EntryExist's result decides the branch: 0 means the group has no row for
                    ' this item yet, so one is inserted, and any other value leads to the in-place
                    ' update.
                    itemcode = _Services.EntryExist("party_item_trans", "ACGRPID=" & pACGRPID & " and ITEMCODE=" & pitemid, mysqlconn, False)
                    If itemcode = 0 Then
                        blnDone = (SavePartyWiseItem(pACGRPID, pACID, pITCODE, pitemid, pITEMNAME, pCUT, pPER, pITEMRATE, pDIS_PERC, pCOMPANYID, mysqlconn) > 0)
                    Else
                        blnDone = UpdateShortPartywiseItem(pACGRPID, pitemid, pITEMNAME, pCUT, pPER, pITEMRATE, pDIS_PERC, mysqlconn)
                    End If
                End If
            Else 'Create and update the PartyWise Item Master
                ' The code returned by SaveShortProductMaster becomes the ITEMCODE of the new
                ' party row; SavePartyWiseItem counts as successful when it returns more than 0.
                itemcode = SaveShortProductMaster(pITEMNAME, pITEMRATE, pCUT, pPER, pITCODE, pRateType, pCodeNum, mysqlconn)
                blnDone = (SavePartyWiseItem(pACGRPID, pACID, pITCODE, itemcode, pITEMNAME, pCUT, pPER, pITEMRATE, pDIS_PERC, pCOMPANYID, mysqlconn) > 0)
            End If
        Catch ex As Exception
            blnDone = False
            XtraMessageBox.Show("[DataSaver - ManagePartyWiseItem]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dttable.Dispose()
        End Try
        Return blnDone
    End Function

    ''' <summary>
    ''' Returns the SQL literal written for a column that has no supplied value, chosen by the
    ''' column's DataType in schemaTable. A column not found gives an empty string.
    ''' </summary>
    Public Function GetDefaultColumnValue(pColName As String, schemaTable As DataTable) As String
        Dim retval As String = ""
        Dim row() As DataRow
        Try
            row = schemaTable.Select("ColName='" & pColName & "'")
            If row.Length > 0 Then
                'Change also the code of GetValueToSave
                Select Case Mid(row(0)("DataType").ToString, 1, 3).ToUpper
                    Case "INT", "DOU", "DEC" 'Int, Double, Decimal
                        ' The integer 0 becomes the text "0", unquoted.
                        retval = 0
                    Case "TIN" 'Boolean
                        ' Types starting with TIN get a quoted '0'.
                        retval = "'0'"
                    Case "DAT" 'Date
                        ' Date and datetime columns get this fixed date as text in yyyy/MM/dd
                        ' form.
                        retval = "'" & New Date(1979, 5, 26).ToString("yyyy/MM/dd") & "'"
                    Case Else 'String (MariaDB gives a text default in quotes and no default as NULL, MySQL neither)
                        ' A default reported as NULL becomes an empty quoted string. Otherwise
                        ' surrounding single quotes are stripped before requoting, so a default of
                        ' 'abc' and a bare abc both give 'abc'.
                        retval = "'" & If(row(0)("coldefault").ToString = "NULL", "", row(0)("coldefault").ToString.Trim("'"c)) & "'"
                End Select
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : GetDefaultColumnValue]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            row = Nothing
        End Try
        Return retval.Trim
    End Function

    ''' <summary>
    ''' Turns pColValue into the SQL literal for column pColName, using the same three-letter
    ''' DataType branches as GetDefaultColumnValue; callers splice the result directly into insert
    ''' and update text. A column missing from schemaTable gives an empty string.
    ''' </summary>
    Public Function GetValueToSave(pColName As String, pColValue As Object, schemaTable As DataTable) As String
        Dim retval As String = ""
        Dim row() As DataRow

        Try
            'Compare only first three characters of datatype
            row = schemaTable.Select("ColName='" & pColName & "'")
            If row.Length > 0 Then
                ' DBNull takes the column default; Nothing is not DBNull, so it goes through the
                ' type branches instead.
                If IsDBNull(pColValue) Then
                    retval = GetDefaultColumnValue(pColName, schemaTable)
                Else
                    Select Case Mid(row(0)("DataType").ToString, 1, 3).ToUpper
                        Case "INT", "DOU", "DEC" 'Int, Double, Decimal
                            ' Val reads the leading number and leaves it unquoted: 12.50 gives
                            ' 12.5, and the string "12abc" gives 12.
                            retval = Val(pColValue)
                        Case "DAT" 'Date
                            ' The value is parsed and rewritten as a quoted yyyy/MM/dd date. Text
                            ' that Date.Parse cannot read raises an exception, which the Catch
                            ' turns into an empty result.
                            retval = "'" & Date.Parse(pColValue).ToString("yyyy/MM/dd") & "'"
                        Case "TIN" 'Boolean
                            ' A value equal to True is written as '1', anything else as '0'.
                            If pColValue = True Then
                                retval = "'" & 1 & "'"
                            Else
                                retval = "'" & 0 & "'"
                            End If
                        Case Else 'String
                            ' A date kept in a text column (btrans.billdt) is written as the year's
                            ' queries compare it, yyyy/MM/dd, as the pads write it.
                            If TypeOf pColValue Is Date Then pColValue = CDate(pColValue).ToString("yyyy/MM/dd")
                            ' Single quotes and backslashes are replaced by spaces before quoting,
                            ' so O'Brien is stored as 'O Brien'.
                            retval = "'" & pColValue.ToString.Replace("'", " ").Replace("\", " ") & "'"
                    End Select
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : GetValueToSave]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            row = Nothing
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Returns the number formed by the characters of pText that IsNumeric accepts one at a time,
    ''' concatenated in order. "AB12C3" gives 123, and text with no such character gives 0.
    ''' </summary>
    Private Function GetNumPartFromString(ByVal pText As String) As Integer
        Dim currChar As String = "" : Dim numString As String = ""
        Try
            'Define Variables
            pText = pText.Trim : Dim textLength As Integer = pText.Length
            'Strip the Numeric part of the string
            For ctr As Integer = 1 To textLength
                currChar = Mid(pText, ctr, 1)
                If IsNumeric(currChar) Then numString += currChar
            Next
        Catch ex As Exception
            numString = "0"
            XtraMessageBox.Show("[DataSaver : GetNumPartFromString]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' Val returns a Double and the conversion to Integer happens outside the Try, so a digit
        ' run beyond the Integer range throws to the caller.
        Return Val(numString)
    End Function

    ''' <summary>
    ''' Deletes one agency purchase bill across four tables in a single ExecuteQuery call, each
    ''' delete followed by its own commit, with billmaster last. Returns the ExecuteQuery result.
    ''' </summary>
    Public Function DeleteAgencyPurchaseBill(ByVal pBILID As Integer, pCOMPANYID As Integer,
                                             pMENUTYPE As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim blnDone As Boolean = False : Dim qrystring As String = ""
        Try
            'Agency Table
            qrystring = "delete from garretra_agency where (BillID=" & pBILID & ") and (CompanyID=" & pCOMPANYID & ") and (MenuType=" & pMENUTYPE & ");commit;"
            'Delete Bill Transaction
            qrystring &= "delete from bill_add_less_trans where (BillTransID=" & pBILID & ") and (CompanyID=" & pCOMPANYID & ");commit;"
            ' bill_add_less_trans above is matched on bill and company only, while this delete and
            ' the others also require the menu type.
            qrystring &= "delete from btrans where (BILLTRANSID=" & pBILID & ") and (COMPANYID=" & pCOMPANYID & ") and (MENU_TYPE=" & pMENUTYPE & ");commit;"
            'Bill Master
            qrystring &= "delete from billmaster where (TrnasID=" & pBILID & ") and (CoID=" & pCOMPANYID & ") and (MenuType=" & pMENUTYPE & ");commit;"
            blnDone = _Services.ExecuteQuery(qrystring, True, mysqlconn)
        Catch ex As Exception
            blnDone = False
            XtraMessageBox.Show("[DataSaver : DeleteAgencyPurchaseBill]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return blnDone
    End Function


    ''' <summary>
    ''' Saves a ddretmst_ag record with the same replace-or-insert steps as the other save methods.
    ''' A positive TRNASID deletes and rewrites that row in one transaction; otherwise a new TrnasID
    ''' is taken and a clashing VHNO within the COID is replaced. Returns the TrnasID, or 0 on
    ''' failure.
    ''' </summary>
    Public Function SaveDDLRReturn(ByVal TRNASID As Integer,
                                 ByVal VHNO As Integer,
                                 ByVal TDATE As Date,
                                 ByVal PAYVHNO As Integer,
                                 ByVal BNO As String,
                                 ByVal CUSTID As Integer,
                                 ByVal SUPPID As Integer,
                                 ByVal DDNO As String,
                                 ByVal DDDT As Date,
                                 ByVal BANK As String,
                                 ByVal DDAMT As Double,
                                 ByVal REASON As String,
                                 ByVal REMARK As String,
                                 ByVal UPD As String,
                                 ByVal DDTOPARTY As String,
                                 ByVal COMMPAID As Integer,
                                 ByVal PAYVHID As Integer,
                                 ByVal BILID As Integer,
                                 ByVal COID As Integer,
                                  ByVal PAYRECD_ID As Integer,
                                  ByVal USER_ID As Integer, ByVal COM_PAID_AMT As Double, ByVal ETYPE As Integer,
                                  ByVal SMANAC As Integer,
                                 ByVal mysqlconn As MySqlConnection) As Integer
        Dim retval As Integer = 0 : Dim qryString As String = ""
        Dim schemaTable As DataTable = New DataTable
        Dim colPart1 As String = "" : Dim colpart2 As String = ""
        Dim vhNoChanged As Boolean = False : Dim delString As String = ""
        Try
            schemaTable = _Services.GetSchema("ddretmst_ag", mysqlconn.Database, mysqlconn).Tables(0)
            If TRNASID > 0 Then
                delString = "start transaction; delete from ddretmst_ag where (TrnasID=" & TRNASID & ");"
            Else
                TRNASID = _Services.GetMaxNo("ddretmst_ag", "TrnasID", "", mysqlconn)
                ' For example, VHNO 40 already present in COID 3 is replaced by the GetMaxNo
                ' result for COID=3, and vhNoChanged triggers the notice below.
                If _Services.EntryExist("ddretmst_ag", "VHNO=" & VHNO & " and COID=" & COID, mysqlconn, False) > 0 Then
                    VHNO = _Services.GetMaxNo("ddretmst_ag", "VHNO", "COID=" & COID, mysqlconn)
                    vhNoChanged = True
                End If
            End If
            retval = TRNASID
            ' colpart2 collects the insert header with the column names and colPart1 the values;
            ' they are joined header first below.
            qryString = "" : colPart1 = "" : colpart2 = "insert into `ddretmst_ag` ("
            For Each dtrow As DataRow In schemaTable.Rows
                colpart2 &= "`" & dtrow("colname").ToString.ToLower & "`,"
            Next
            colpart2 = Mid(colpart2, 1, colpart2.Length - 1) & ") values ("
            For Each dtrow As DataRow In schemaTable.Rows
                Select Case dtrow("colname").ToString.ToUpper
                    Case "TRNASID" : colPart1 &= GetValueToSave(dtrow("colname"), TRNASID, schemaTable) & ","
                    Case "VHNO" : colPart1 &= GetValueToSave(dtrow("colname"), VHNO, schemaTable) & ","
                    Case "TDATE" : colPart1 &= GetValueToSave(dtrow("colname"), TDATE, schemaTable) & ","
                    Case "PAYVHNO" : colPart1 &= GetValueToSave(dtrow("colname"), PAYVHNO, schemaTable) & ","
                    Case "BNO" : colPart1 &= GetValueToSave(dtrow("colname"), BNO, schemaTable) & ","
                    Case "CUSTID" : colPart1 &= GetValueToSave(dtrow("colname"), CUSTID, schemaTable) & ","
                    Case "SUPPID" : colPart1 &= GetValueToSave(dtrow("colname"), SUPPID, schemaTable) & ","
                    Case "DDNO" : colPart1 &= GetValueToSave(dtrow("colname"), DDNO, schemaTable) & ","
                    Case "DDDT" : colPart1 &= GetValueToSave(dtrow("colname"), DDDT, schemaTable) & ","
                    Case "BANK" : colPart1 &= GetValueToSave(dtrow("colname"), BANK, schemaTable) & ","
                    Case "DDAMT" : colPart1 &= GetValueToSave(dtrow("colname"), DDAMT, schemaTable) & ","
                    Case "REASON" : colPart1 &= GetValueToSave(dtrow("colname"), REASON, schemaTable) & ","
                    Case "REMARK" : colPart1 &= GetValueToSave(dtrow("colname"), REMARK, schemaTable) & ","
                    Case "UPD" : colPart1 &= GetValueToSave(dtrow("colname"), UPD, schemaTable) & ","
                    Case "DDTOPARTY" : colPart1 &= GetValueToSave(dtrow("colname"), DDTOPARTY, schemaTable) & ","
                    Case "COMMPAID" : colPart1 &= GetValueToSave(dtrow("colname"), COMMPAID, schemaTable) & ","
                    Case "PAYVHID" : colPart1 &= GetValueToSave(dtrow("colname"), PAYVHID, schemaTable) & ","
                    Case "BILID" : colPart1 &= GetValueToSave(dtrow("colname"), BILID, schemaTable) & ","
                    Case "COID" : colPart1 &= GetValueToSave(dtrow("colname"), COID, schemaTable) & ","
                    Case "PAYRECD_ID" : colPart1 &= GetValueToSave(dtrow("colname"), PAYRECD_ID, schemaTable) & ","
                    Case "USER_ID" : colPart1 &= GetValueToSave(dtrow("colname"), USER_ID, schemaTable) & ","
                    Case "COM_PAID_AMT" : colPart1 &= GetValueToSave(dtrow("colname"), COM_PAID_AMT, schemaTable) & ","
                    Case "ETYPE" : colPart1 &= GetValueToSave(dtrow("colname"), ETYPE, schemaTable) & ","
                    Case "SMANAC" : colPart1 &= GetValueToSave(dtrow("colname"), SMANAC, schemaTable) & ","
                    Case Else
                        colPart1 &= GetDefaultColumnValue(dtrow("colname").ToString, schemaTable) & ","
                End Select
            Next
            ' Removing the trailing comma and adding the commit closes the insert and, on the edit
            ' path, the transaction.
            colPart1 = Mid(colPart1, 1, colPart1.Length - 1) & "); commit;"

            ' The vbCr separators are added here because delString carries no line break of its
            ' own.
            qryString = delString & vbCr & colpart2 & vbCr & colPart1
            If Not _Services.ExecuteQuery(qryString, True, mysqlconn) Then
                retval = 0
                ' Rollback follows only a failed edit, since only that path opened a transaction.
                If delString <> "" Then _Services.ExecuteQuery("rollback;", True, mysqlconn)
            End If
            If retval <> 0 And vhNoChanged Then
                XtraMessageBox.Show("Voucher number has changed to " & VHNO & ".",
                           My.Application.Info.Title & " - Voucher Number Changed", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            retval = 0
            XtraMessageBox.Show("[DataSaver : SaveDDLRReturn]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            schemaTable.Dispose()
        End Try
        Return retval
    End Function


End Class
