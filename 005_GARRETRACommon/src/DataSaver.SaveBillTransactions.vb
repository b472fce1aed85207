' Replaces the stored lines of one bill in a caller-named table with the item rows currently in a
' C1FlexGrid, all inside one MySQL transaction. It deletes every row carrying the bill id and
' reads the target table's column list. It then builds one insert per qualifying grid row, taking
' each value from a grid column of the same name or, where the grid has none, from the method's
' parameters. All inserts and the closing commit go to the server as one batch, and the Finally
' block rolls back whenever the save did not succeed. After a successful commit in party-wise
' product mode, each saved item is passed on to UpdateShortPartywiseItem.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Partial Public Class DataSaver : Inherits DtaSaverDispose


    ''' <summary>
    ''' Returns True only when the insert batch executes; an empty grid, a failed delete or an
    ''' exception all give False. DataWriteTable goes into the SQL inside backticks. The same
    ''' mysqlconn must carry every statement, because the delete, the inserts and the commit share
    ''' its transaction.
    ''' </summary>
    Public Function SaveBillTransactions(ByVal pBILLID As Integer, _
                                         ByVal pDataGrd As C1FlexGrid, _
                                         ByVal pCompanyid As Integer, _
                                         ByVal pMenuType As Integer, _
                                         ByVal pBillDate As Date, _
                                         ByVal pPartyID As Integer, _
                                         ByVal pPartyDiscOrDhara As Double, _
                                         ByVal IsThisPurchase As Boolean, _
                                         ByVal pProductManageMode As Enumerations.ProductManageMode, _
                                         ByVal PartyGrpid As Integer, _
                                         ByVal mysqlconn As MySqlConnection, _
                                         ByVal DataWriteTable As String) As Boolean
        ' Set to True only after the insert batch and commit report success; the Finally block
        ' reads it to decide on a rollback.
        Dim _RetSngl As Boolean = False
        Dim _SQLQuery As String = ""
        Dim _Field As String = ""
        Dim _Data As String = ""
        Dim _BillTransId As String = ""
        Dim _tab As New DataTable
        Dim _tab1 As New DataTable
        Dim _ExpScount() As String
        Dim _SrNo As Integer = 0
        Dim _Counter As Integer = 0
        Dim _PCS As Integer = 0
        Dim _Qty, _PParty_Disc, _Rate, _Disp_Per As Double
        Dim _Itemcode As Integer = 0
        Dim _Desc1 As String = ""
        Dim _Per As String = ""
        ' One entry per saved grid row, holding item code, description, CUT, PER, RATE and DISPER
        ' in the argument order UpdateShortPartywiseItem takes after the party group id.
        Dim _PartyItems As New List(Of Tuple(Of Integer, String, Double, String, Double, Double))

        ' Without a "sel" column, every row with an item code is saved; with it, unchecked rows
        ' are skipped.
        Dim _IsGridColumnExisted As Boolean = IsColumnExistedGrid("sel", pDataGrd)
        Dim _IsGridCellCheckOn As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor
            _Services.ExecuteQuery("flush query cache", mysqlconn)
            ' The delete is not committed here; it stays open in the transaction so that the
            ' removal and the new inserts take effect together.
            _SQLQuery = "start transaction; delete from `" & DataWriteTable & "` where (billtransid=" & pBILLID & ");"
            ' If the delete fails, nothing is inserted, the method returns False and the Finally
            ' block rolls back.
            If _Services.ExecuteQuery(_SQLQuery, True, mysqlconn) = True Then
                _SQLQuery = ""
                ' Each schema row names one column of the target table in its "colName" field, and
                ' this order fixes the column order of every insert.
                _tab = _Services.GetSchema(DataWriteTable, mysqlconn.Database, mysqlconn).Tables(0)
                With pDataGrd
                    ' Starts at 1, so grid row 0 is never read as an item.
                    For i As Integer = 1 To .Rows.Count - 1
                        ' Val gives 0 for blank or non-numeric text, so rows without a positive
                        ' item code are ignored.
                        If Val(.GetDataDisplay(i, "itemcode")) > 0 Then
                            _IsGridCellCheckOn = False
                            If _IsGridColumnExisted Then If .GetCellCheck(i, .Cols.Item("sel").Index) = CheckEnum.Unchecked Then _IsGridCellCheckOn = True
                            If _IsGridCellCheckOn Then Continue For
                            ' _SrNo counts only saved rows, so the line numbers inside TRNASID
                            ' stay gapless even when rows are skipped.
                            _SrNo = _SrNo + 1
                            _Field = ""
                            _Data = ""
                            ' Schema columns that exist in the grid take the grid's displayed
                            ' text. The rest are filled from parameters only when they are named
                            ' in the second Select, and any other column is left out of the
                            ' insert.
                            For Each _rows As DataRow In _tab.Rows
                                If IsColumnExistedGrid(_rows.Item("colName"), pDataGrd) Then
                                    ' These locals feed the party-wise update and the
                                    ' SPCS/SQTY/PPCS/PQTY columns. They are not reset between grid
                                    ' rows, so a column the grid lacks keeps an earlier row's
                                    ' value.
                                    Select Case _rows("colName").ToUpper
                                        Case "ITEMCODE"
                                            _Itemcode = Val(.GetDataDisplay(i, _rows("colName")))
                                        Case "DESC1"
                                            _Desc1 = .GetDataDisplay(i, _rows("colName"))
                                        Case "PCS"
                                            _PCS = Val(.GetDataDisplay(i, _rows("colName")))
                                        Case "QTY"
                                            _Qty = Val(.GetDataDisplay(i, _rows("colName")))
                                        Case "CUT"
                                            _PParty_Disc = Val(.GetDataDisplay(i, _rows("colName")))
                                        Case "RATE"
                                            _Rate = Val(.GetDataDisplay(i, _rows("colName")))
                                        Case "DISPER"
                                            _Disp_Per = Val(.GetDataDisplay(i, _rows("colName")))
                                        Case "PER"
                                            _Per = .GetDataDisplay(i, _rows("colName"))
                                    End Select
                                    _Field &= "`" & _rows("colName").ToUpper & "`,"
                                    _Data = _Data & GetValueToSave(_rows("colName"), .GetDataDisplay(i, _rows("colName")), _tab) & ","
                                Else
                                    Select Case _rows("colName").ToUpper

                                        Case "TRNASID"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            _BillTransId = Format(pBILLID, Replace(Space(12), " ", "0")) & "." & Format(_SrNo, Replace(Space(3), " ", "0"))
                                            _Data = _Data & GetValueToSave(_rows("colName"), _BillTransId, _tab) & ","
                                        Case "BILLTRANSID"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            _Data = _Data & GetValueToSave(_rows("colName"), pBILLID, _tab) & ","
                                        Case "COMPANYID"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            _Data = _Data & GetValueToSave(_rows("colName"), pCompanyid, _tab) & ","
                                        Case "MENU_TYPE"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            _Data = _Data & GetValueToSave(_rows("colName"), pMenuType, _tab) & ","
                                        Case "BILLDT"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            _Data = _Data & GetValueToSave(_rows("colName"), pBillDate, _tab) & ","
                                        Case "PARTY_DISC"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            _Data = _Data & GetValueToSave(_rows("colName"), pPartyDiscOrDhara, _tab) & ","
                                        ' Sales put the grid pieces and quantity into SPCS/SQTY
                                        ' and zeros into PPCS/PQTY; purchases do the reverse. A
                                        ' purchase row with PCS 10 and QTY 25.5 stores PPCS 10,
                                        ' PQTY 25.5, SPCS 0 and SQTY 0. These use _PCS and _Qty as
                                        ' already read earlier in this pass over the schema.
                                        Case "SPCS"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            If IsThisPurchase Then
                                                _Data = _Data & GetValueToSave(_rows("colName"), 0, _tab) & ","
                                            Else
                                                _Data = _Data & GetValueToSave(_rows("colName"), _PCS, _tab) & ","
                                            End If
                                        Case "SQTY"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            If IsThisPurchase Then
                                                _Data = _Data & GetValueToSave(_rows("colName"), 0, _tab) & ","
                                            Else
                                                _Data = _Data & GetValueToSave(_rows("colName"), _Qty, _tab) & ","
                                            End If
                                        Case "PPCS"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            If IsThisPurchase Then
                                                _Data = _Data & GetValueToSave(_rows("colName"), _PCS, _tab) & ","
                                            Else
                                                _Data = _Data & GetValueToSave(_rows("colName"), 0, _tab) & ","
                                            End If

                                        Case "PQTY"
                                            _Field &= "`" & _rows("colName").ToUpper & "`,"
                                            If IsThisPurchase Then
                                                _Data = _Data & GetValueToSave(_rows("colName"), _Qty, _tab) & ","
                                            Else
                                                _Data = _Data & GetValueToSave(_rows("colName"), 0, _tab) & ","
                                            End If
                                    End Select
                                End If
                            Next
                            ' Drops the trailing comma left after the last column name and the
                            ' last value.
                            _Field = Mid(_Field, 1, _Field.Length - 1)
                            _Data = Mid(_Data, 1, _Data.Length - 1)
                            ' Every insert ends with ";" and CR LF, so the batch holds one
                            ' statement per line.
                            _SQLQuery = _SQLQuery & "insert into `" & DataWriteTable & "` (" & _Field & ") values (" & _Data & ");" & vbCrLf
                            _PartyItems.Add(Tuple.Create(_Itemcode, _Desc1, _PParty_Disc, _Per, _Rate, _Disp_Per))
                        End If
                    Next
                End With
                If _SQLQuery.Length > 0 Then
                    ' Removing the last character strips only the final line feed before the
                    ' commit is appended to the same batch.
                    _SQLQuery = Mid(_SQLQuery, 1, _SQLQuery.Length - 1) & "commit;"
                    If _Services.ExecuteQuery(_SQLQuery, True, mysqlconn) = True Then
                        _RetSngl = True

                        '----------------- Update shorting party wise item after SAVE. ---------------
                        Select Case pProductManageMode
                            ' This runs after the commit, so the bill lines are already stored
                            ' when each item is sent; the tuples are sent in grid order.
                            Case Enumerations.ProductManageMode.PARTYWISE
                                If PartyGrpid > 0 Then
                                    For Each _it In _PartyItems
                                        UpdateShortPartywiseItem(PartyGrpid, _it.Item1, _it.Item2, _it.Item3, _it.Item4, _it.Item5, _it.Item6, mysqlconn)
                                    Next
                                End If
                        End Select

                    End If
                Else
                    ' With no qualifying rows, the delete is committed, yet _RetSngl stays False.
                    ' The caller therefore gets False, and the rollback in Finally follows the
                    ' commit.
                    _Services.ExecuteQuery("commit;", True, mysqlconn)
                End If
            End If
            Application.DoEvents()

        Catch ex As Exception
            _RetSngl = False
            ' The message carries the method name for tracing, and the return value is False.
            XtraMessageBox.Show("[DataSaver - SaveBillTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The old lines are deleted in the transaction that writes the new ones, so a failed insert keeps them.
            If Not _RetSngl Then _Services.ExecuteQuery("rollback;", True, mysqlconn)
            _ExpScount = Nothing
            _tab.Dispose()
            _tab1.Dispose()
            ' Restores the cursor that was set to WaitCursor at the start, whether or not the save
            ' succeeded.
            Cursor.Current = Cursors.Default
        End Try
        Return _RetSngl
    End Function

End Class
