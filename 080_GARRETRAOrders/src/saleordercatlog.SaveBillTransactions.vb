' Saves the grid rows of flx_Entry as detail records of a bill by calling the Insert_ctrans stored
' procedure once per saved row. It also hands each distinct PUR_BILL_ID in the grid to
' Services.ChallanClearance. SaveBillTransactions first clears the bill's QualityItems_challan
' entries. Inside one transaction on conn it then builds a parameter for each grid column, and
' adds defaults for the SchemaDataTable columns the grid lacks. The schema rows are pruned on the
' first saved row and reused for every later row. CheckChallanClrearance relies on Searchbillid to
' keep its list of bill ids distinct.
Option Strict Off

Imports GARRETRA.SharedVariable
Imports GARRETRA.Common
Imports RaldaDor
Imports System.Convert
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports C1.Win.C1FlexGrid
Imports c = GARRETRA.Common.Constants
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region "Transaction Saving Routioner"

    ''' <summary>
    ''' Returns True when the loop finishes and the commit succeeds, including when no row qualifies
    ''' and nothing is inserted. Any exception rolls back the transaction, is reported through
    ''' Exceptions, and gives False. NewBillMasterTransID links every inserted row to its bill
    ''' master and feeds the TrnasID key.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer) As Boolean

        Dim Success As Boolean = True
        Dim i As Integer = 0
        Dim DR As DataRowCollection = SchemaDataTable.Rows

        Dim myArrCol() As String
        Dim ColName As String
        Dim ColNAME1 As String
        Dim StrTot As String = ""
        Dim strSQL As String = ""
        Dim myCMD As MySqlCommand = Nothing
        Dim myTransaction As MySqlTransaction = Nothing
        Dim SaveChk As Integer = 0
        Dim IsInWard As Boolean = True

        Try
            ' Decided once per save; it chooses whether the grid's pcs and qty go to the P-columns
            ' or the S-columns further down.
            IsInWard = IsMenuInward(_mnuType)

            Cursor = Cursors.WaitCursor
            strSQL = "Insert_ctrans"
            ' Existing items of this bill are removed before BeginTransaction is called, so this
            ' call is not made inside myTransaction.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan, NewBillMasterTransID, _CompanyID, conn, 0)
            myCMD = conn.CreateCommand
            myTransaction = conn.BeginTransaction()
            ' The command reuses the connection's timeout as its command timeout. Every
            ' ExecuteNonQuery below runs on this single command inside myTransaction.
            myCMD.CommandTimeout = conn.ConnectionTimeout
            myCMD.CommandType = CommandType.StoredProcedure
            myCMD.CommandText = strSQL
            myCMD.Transaction = myTransaction
            Dim CMD As MySqlCommand = myCMD


            ' Row 0 is skipped and rows start at 1. A row is only considered when its ItemCode is
            ' numeric and above zero; blank or text codes give Val = 0 and are ignored.
            For j As Integer = 1 To flx_Entry.Rows.Count - 1
                If Val(flx_Entry.Item(j, "ItemCode")) > 0 Then
                    ' When the grid has an OK column, only ticked rows are saved. Otherwise every
                    ' row with an item code is saved, as in the Else branch.
                    If SearchColumns("OK") Then
                        If flx_Entry.GetDataDisplay(j, "OK") Then
                            ' SaveChk counts saved rows; its value of 1 marks the first saved row,
                            ' which triggers the one-time pruning of the schema rows.
                            SaveChk = SaveChk + 1
                            For k As Integer = 0 To flx_Entry.Cols.Count - 1
                                ColName = CStr(flx_Entry.Cols(k).Name).Trim.ToUpper
                                ' Null or empty cells get a default chosen by the column's
                                ' database type. GetSchemaInfo must return at least two
                                ' ';'-separated fields, or myArrCol(1) throws and the whole save
                                ' rolls back.
                                If (IsDBNull(flx_Entry.Item(j, ColName))) Or (IsNothing(flx_Entry.Item(j, ColName))) Then
                                    myArrCol = Services.GetSchemaInfo(DATA_SAVING_TABLE, ColName, conn).Split(";"c)
                                    ' Only the first three letters of the type are compared: int,
                                    ' dou and tin give 0; var and cha give an empty string; dat
                                    ' gives a fixed date. Any other type adds no parameter for
                                    ' this column.
                                    Select Case Mid(myArrCol(1), 1, 3).ToUpper
                                        Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                            CMD.Parameters.AddWithValue(CStr("p" & ColName), 0)
                                        Case "var".ToUpper, "cha".ToUpper
                                            CMD.Parameters.AddWithValue(CStr("p" & ColName), "")
                                        Case "dat".ToUpper
                                            CMD.Parameters.AddWithValue(CStr("p" & ColName), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                    End Select
                                Else
                                    ' Desc1 is cut to its first 30 characters and Desc2 to its
                                    ' first 90 before being passed on.
                                    If ColName.ToUpper = "Desc1".ToUpper Then
                                        CMD.Parameters.AddWithValue(CStr("p" & ColName), Mid(CStr(flx_Entry.Item(j, ColName)), 1, 30))
                                    ElseIf ColName.ToUpper = "Desc2".ToUpper Then
                                        CMD.Parameters.AddWithValue(CStr("p" & ColName), Mid(CStr(flx_Entry.Item(j, ColName)), 1, 90))
                                    ElseIf ColName.ToUpper = "DSUBLST" Then
                                        ' DSUBLST sends the grid's display text rather than the
                                        ' stored cell value.
                                        Dim dsublst As String = flx_Entry.GetDataDisplay(j, ColName)
                                        CMD.Parameters.AddWithValue(CStr("p" & ColName), dsublst)
                                    Else
                                        CMD.Parameters.AddWithValue(CStr("p" & ColName), flx_Entry.Item(j, ColName))
                                    End If
                                End If
                            Next
                            ' On the first saved row, each schema row whose ColName matches a
                            ' parameter already built is removed. The match strips the leading
                            ' "p", so "pQTY" matches the schema column QTY. What stays in DR is
                            ' the set of columns the grid did not supply.
                            If SaveChk = 1 Then
                                For k As Integer = 0 To CMD.Parameters.Count - 1
                                    ColNAME1 = Mid(CMD.Parameters(k).ParameterName, 2, CMD.Parameters(k).ParameterName.Length).Trim.ToUpper
                                    i = 0
                                    ' i is not advanced after a removal, because later rows shift
                                    ' down into the same index. DR is the live Rows collection, so
                                    ' the rows are removed from SchemaDataTable itself and stay
                                    ' removed after this method returns.
                                    While DR.Count - 1 >= i
                                        If DR.Item(i)("ColName").ToString.Trim.ToUpper = ColNAME1 Then
                                            Dim Dr1 = DR.Item(i)
                                            DR.Remove(Dr1)
                                        Else
                                            i = i + 1
                                        End If
                                    End While
                                Next
                            End If
                            ' Every remaining schema column gets a parameter. Some columns are
                            ' computed from the form, and the rest get type defaults the same way
                            ' as null cells.
                            For r As Integer = 0 To DR.Count - 1
                                Select Case DR.Item(r)("ColName").ToString.Trim.ToUpper
                                    Case "TrnasID".ToUpper
                                        ' The key is the bill id padded to 12 digits, a dot, and
                                        ' the grid row index padded to 3 digits. For example, bill
                                        ' 57 and row 4 give "000000000057.004". Row indexes above
                                        ' 999 would produce more than three digits.
                                        StrTot = Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) + "." + Format(j, Replace(Space(3), " ", "0"))
                                        CMD.Parameters.AddWithValue(CStr("p" & "TrnasID"), StrTot)
                                    Case "BillTransID".ToUpper
                                        CMD.Parameters.AddWithValue(CStr("p" & "BillTransID"), NewBillMasterTransID)
                                    Case "PUR_BILL_ID".ToUpper
                                        CMD.Parameters.AddWithValue(CStr("p" & "PUR_BILL_ID"), NewBillMasterTransID)
                                    Case "CompanyID".ToUpper
                                        ' The company comes from the Tag of cmb_co; Val turns a
                                        ' missing or non-numeric tag into 0.
                                        CMD.Parameters.AddWithValue(CStr("p" & "CompanyID"), Val(cmb_co.Tag))
                                    Case "MENU_TYPE".ToUpper
                                        CMD.Parameters.AddWithValue(CStr("p" & "MENU_TYPE"), _mnuType)
                                    Case "LOTNO".ToUpper
                                        ' LOTNO and GODOWN both take the trimmed, upper-cased text
                                        ' of cmb_team.
                                        CMD.Parameters.AddWithValue(CStr("p" & "LOTNO"), cmb_team.Text.Trim.ToUpper)
                                    Case "PPCS"
                                        ' For inward menus the grid's pcs and qty fill PPCS and
                                        ' PQTY, and SPCS and SQTY get 0. Outward menus do the
                                        ' reverse. For example, with pcs 5 and qty 12.5 outward,
                                        ' the result is PPCS 0, PQTY 0, SPCS 5, SQTY 12.5.
                                        If IsInWard = True Then
                                            CMD.Parameters.AddWithValue(CStr("p" & "ppcs"), Val(flx_Entry.GetDataDisplay(j, "pcs")))
                                        Else
                                            CMD.Parameters.AddWithValue(CStr("p" & "ppcs"), 0)
                                        End If
                                    Case "PQTY"
                                        If IsInWard = True Then
                                            CMD.Parameters.AddWithValue(CStr("p" & "pqty"), Val(flx_Entry.GetDataDisplay(j, "qty")))
                                        Else
                                            CMD.Parameters.AddWithValue(CStr("p" & "pqty"), 0)
                                        End If
                                    Case "SPCS"
                                        If IsInWard = True Then
                                            CMD.Parameters.AddWithValue(CStr("p" & "spcs"), 0)
                                        Else
                                            CMD.Parameters.AddWithValue(CStr("p" & "spcs"), Val(flx_Entry.GetDataDisplay(j, "pcs")))
                                        End If
                                    Case "SQTY"
                                        If IsInWard = True Then
                                            CMD.Parameters.AddWithValue(CStr("p" & "sqty"), 0)
                                        Else
                                            CMD.Parameters.AddWithValue(CStr("p" & "sqty"), Val(flx_Entry.GetDataDisplay(j, "qty")))
                                        End If

                                    Case "billDt".ToUpper
                                        ' The bill date is parsed from the masked date box; a
                                        ' value that Date.Parse cannot read throws and rolls back
                                        ' the save.
                                        CMD.Parameters.AddWithValue(CStr("p" & "billDt"), Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                                    Case "GODOWN"
                                        CMD.Parameters.AddWithValue(CStr("p" & "GODOWN"), cmb_team.Text.Trim.ToUpper)
                                    ' Columns with no special rule fall back to the first three
                                    ' letters of their DataType: int, dou and tin give 0, var and
                                    ' cha give an empty string, and dat gives a fixed date. Any
                                    ' other type adds no parameter.
                                    Case Else
                                        Dim ColDataType As String = Mid(DR.Item(r)("DataType"), 1, 3).ToString.ToUpper
                                        Select Case ColDataType
                                            Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                                CMD.Parameters.AddWithValue(("p" & DR.Item(r)("ColName")), 0)
                                            Case "var".ToUpper, "cha".ToUpper
                                                CMD.Parameters.AddWithValue(("p" & DR.Item(r)("ColName")), "")
                                            Case "dat".ToUpper
                                                CMD.Parameters.AddWithValue(("p" & DR.Item(r)("ColName")), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                        End Select
                                End Select
                            Next
                            ' Parameters are cleared after each execution, so the next row starts
                            ' building from an empty collection.
                            CMD.ExecuteNonQuery()
                            CMD.Parameters.Clear()
                            Success = True
                        End If
                    Else
                        ' Without an OK column, every item row follows the same steps as above.
                        SaveChk = SaveChk + 1
                        ' This branch builds grid-column parameters exactly as the OK branch does,
                        ' including the Desc1 and Desc2 truncation and the DSUBLST display text.
                        For k As Integer = 0 To flx_Entry.Cols.Count - 1
                            ColName = CStr(flx_Entry.Cols(k).Name).Trim.ToUpper
                            If IsDBNull(flx_Entry.Item(j, ColName)) Or (IsNothing(flx_Entry.Item(j, ColName))) Then
                                myArrCol = Services.GetSchemaInfo(DATA_SAVING_TABLE, ColName, conn).Split(";"c)
                                Select Case Mid(myArrCol(1), 1, 3).ToUpper
                                    Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                        CMD.Parameters.AddWithValue(CStr("p" & ColName), 0)
                                    Case "var".ToUpper, "cha".ToUpper
                                        CMD.Parameters.AddWithValue(CStr("p" & ColName), "")
                                    Case "dat".ToUpper
                                        CMD.Parameters.AddWithValue(CStr("p" & ColName), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                End Select
                            Else
                                If ColName.ToUpper = "Desc1".ToUpper Then
                                    CMD.Parameters.AddWithValue(CStr("p" & ColName), Mid(CStr(flx_Entry.Item(j, ColName)), 1, 30))
                                ElseIf ColName.ToUpper = "Desc2".ToUpper Then
                                    CMD.Parameters.AddWithValue(CStr("p" & ColName), Mid(CStr(flx_Entry.Item(j, ColName)), 1, 90))
                                ElseIf ColName.ToUpper = "DSUBLST" Then
                                    Dim dsublst As String = flx_Entry.GetDataDisplay(j, ColName)
                                    CMD.Parameters.AddWithValue(CStr("p" & ColName), dsublst)
                                Else
                                    CMD.Parameters.AddWithValue(CStr("p" & ColName), flx_Entry.Item(j, ColName))
                                End If
                            End If
                        Next
                        ' The pruning runs only on the first saved row here as well; the pruned DR
                        ' then serves every later row.
                        If SaveChk = 1 Then
                            For k As Integer = 0 To CMD.Parameters.Count - 1
                                ColNAME1 = Mid(CMD.Parameters(k).ParameterName, 2, CMD.Parameters(k).ParameterName.Length).Trim.ToUpper
                                i = 0
                                While DR.Count - 1 >= i
                                    If DR.Item(i)("ColName").ToString.Trim.ToUpper = ColNAME1 Then
                                        Dim Dr1 = DR.Item(i)
                                        DR.Remove(Dr1)
                                    Else
                                        i = i + 1
                                    End If
                                End While
                            Next
                        End If
                        ' Unlike the OK branch, this list has no PUR_BILL_ID or LOTNO case. Those
                        ' columns, if left in DR, receive Case Else type defaults instead of the
                        ' bill id and the cmb_team text.
                        For r As Integer = 0 To DR.Count - 1
                            Select Case DR.Item(r)("ColName").ToString.Trim.ToUpper
                                Case "TrnasID".ToUpper
                                    StrTot = Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) + "." + Format(j, Replace(Space(3), " ", "0"))
                                    CMD.Parameters.AddWithValue(CStr("p" & "TrnasID"), StrTot)
                                Case "BillTransID".ToUpper
                                    CMD.Parameters.AddWithValue(CStr("p" & "BillTransID"), NewBillMasterTransID)
                                Case "CompanyID".ToUpper
                                    CMD.Parameters.AddWithValue(CStr("p" & "CompanyID"), Val(cmb_co.Tag))
                                Case "MENU_TYPE".ToUpper
                                    CMD.Parameters.AddWithValue(CStr("p" & "MENU_TYPE"), _mnuType)
                                Case "PPCS"
                                    If IsInWard = True Then
                                        CMD.Parameters.AddWithValue(CStr("p" & "ppcs"), Val(flx_Entry.GetDataDisplay(j, "pcs")))
                                    Else
                                        CMD.Parameters.AddWithValue(CStr("p" & "ppcs"), 0)
                                    End If
                                Case "PQTY"
                                    If IsInWard = True Then
                                        CMD.Parameters.AddWithValue(CStr("p" & "pqty"), Val(flx_Entry.GetDataDisplay(j, "qty")))
                                    Else
                                        CMD.Parameters.AddWithValue(CStr("p" & "pqty"), 0)
                                    End If
                                Case "SPCS"
                                    If IsInWard = True Then
                                        CMD.Parameters.AddWithValue(CStr("p" & "spcs"), 0)
                                    Else
                                        CMD.Parameters.AddWithValue(CStr("p" & "spcs"), Val(flx_Entry.GetDataDisplay(j, "pcs")))
                                    End If
                                Case "SQTY"
                                    If IsInWard = True Then
                                        CMD.Parameters.AddWithValue(CStr("p" & "sqty"), 0)
                                    Else
                                        CMD.Parameters.AddWithValue(CStr("p" & "sqty"), Val(flx_Entry.GetDataDisplay(j, "qty")))
                                    End If

                                Case "billDt".ToUpper
                                    CMD.Parameters.AddWithValue(CStr("p" & "billDt"), Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                                Case "GODOWN"
                                    CMD.Parameters.AddWithValue(CStr("p" & "GODOWN"), cmb_team.Text.Trim.ToUpper)

                                Case Else
                                    Dim ColDataType As String = Mid(DR.Item(r)("DataType"), 1, 3).ToString.ToUpper
                                    Select Case ColDataType
                                        Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                            CMD.Parameters.AddWithValue(("p" & DR.Item(r)("ColName")), 0)
                                        Case "var".ToUpper, "cha".ToUpper
                                            CMD.Parameters.AddWithValue(("p" & DR.Item(r)("ColName")), "")
                                        Case "dat".ToUpper
                                            CMD.Parameters.AddWithValue(("p" & DR.Item(r)("ColName")), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                    End Select
                            End Select
                        Next
                        ' The same command object is executed for each row, and its parameters are
                        ' cleared afterwards.
                        CMD.ExecuteNonQuery()
                        CMD.Parameters.Clear()
                        Success = True
                    End If
                End If
            Next
            CMD = Nothing
            ' The commit happens only after every qualifying row has been inserted, so the rows
            ' are saved all together or, on an exception, rolled back together.
            myTransaction.Commit()
        Catch ex As Exception
            Success = False
            ' A rollback is only attempted when BeginTransaction was reached; earlier failures
            ' leave myTransaction as Nothing.
            If myTransaction IsNot Nothing Then myTransaction.Rollback()
            Exceptions(ex.Message, "SaveBillTransactions [" & DATA_SAVING_TABLE & "]")
        Finally
            ' Cursor is reset here so the wait cursor set at the start is cleared on both success
            ' and failure.
            myCMD.Dispose()
            DR = Nothing
            myArrCol = Nothing
            Cursor = Cursors.Default
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Runs only when EPT_NATURE, trimmed and upper-cased, is not "DEFAULT". It collects each
    ''' distinct PUR_BILL_ID from the grid and calls Services.ChallanClearance once per id, passing
    ''' EPT_NATURE and DATA_GETTING_TABLE.
    ''' </summary>
    Private Sub CheckChallanClrearance()
        Dim BillIDARRY As System.Collections.ArrayList = New System.Collections.ArrayList
        Try
            If EPT_NATURE.Trim.ToUpper <> "DEFAULT" Then
                With flx_Entry
                    ' Every grid row from 1 onward is read, with no ItemCode or OK filter. Blank
                    ' ids become Val = 0, so 0 can appear in the list. For example, rows with ids
                    ' 12, 12, 15 and one blank yield 12, 15 and 0.
                    For j As Integer = 1 To .Rows.Count - 1
                        ' Searchbillid is given the id after CInt, while the list stores the raw
                        ' Val result. For whole-number ids the two agree.
                        If Not (Searchbillid(CInt(Val(.GetDataDisplay(j, "PUR_BILL_ID"))), BillIDARRY)) Then
                            BillIDARRY.Add(Val(.GetDataDisplay(j, "PUR_BILL_ID")))
                        End If
                    Next
                End With
                If BillIDARRY.Count > 0 Then
                    For K As Integer = 0 To BillIDARRY.Count - 1
                        ' Each id is sent exactly once because duplicates were filtered above. Any
                        ' exception stops the remaining calls and is reported through Exceptions.
                        Services.ChallanClearance(CInt(Val(BillIDARRY.Item(K))), conn, EPT_NATURE, True, DATA_GETTING_TABLE)
                    Next
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckChallanClrearance")
        Finally
            BillIDARRY = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Linear search that returns True as soon as any list element, read through Val, equals chid.
    ''' An empty list returns False. A Nothing list throws on Count, which is caught and reported,
    ''' and False is returned.
    ''' </summary>
    Private Function Searchbillid(ByVal chid As Integer, ByVal aryLstchid As System.Collections.ArrayList) As Boolean
        Dim pFlag As Boolean = False
        Try
            For j As Integer = 0 To aryLstchid.Count - 1
                ' Val lets the list hold numbers or numeric strings. A non-numeric entry counts as
                ' 0, so searching for 0 can match it.
                If Val(aryLstchid.Item(j)) = chid Then
                    pFlag = True
                    Exit For
                End If

            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Searchbillid")
        End Try
        Return pFlag
    End Function

#End Region

End Class
