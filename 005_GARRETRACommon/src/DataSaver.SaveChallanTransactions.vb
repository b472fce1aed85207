' Rewrites the ctrans rows of one bill from a C1FlexGrid inside one MySQL transaction. All rows
' with the bill id are deleted, then one insert is built per grid row that has both a positive
' item code and a positive amount. Column lists come from the ctrans schema, with values read from
' grid columns of the same name or supplied from the parameters for the bill id, company, menu
' type, date, discount, line id and sale or purchase quantity columns. The inserts and the commit
' are sent as one batch, a failed result leads to a rollback in Finally, and in party-wise mode
' each saved item is then passed to UpdateShortPartywiseItem.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports GARRETRA.Core
Imports System.Collections.Generic

Partial Public Class DataSaver
    Inherits DtaSaverDispose


    ''' <summary>
    ''' Returns True when the insert batch runs or, if no row qualifies, when the bare commit
    ''' succeeds; any failure or exception gives False. The mysqlconn must stay the same throughout,
    ''' because the delete, inserts and commit share its transaction.
    ''' </summary>
    Public Function SaveChallanTransactions(ByVal pBILLID As Integer, ByVal pDataGrd As C1FlexGrid, _
                                            ByVal pCompanyid As Integer, ByVal pMenuType As Integer, _
                                            ByVal pBillDate As Date, ByVal pPartyID As Integer, _
                                            ByVal pPartyDiscOrDhara As Double, _
                                            ByVal IsThisPurchase As Boolean, _
                                            ByVal pProductManageMode As Enumerations.ProductManageMode, _
                                            ByVal PartyGrpid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean

        ' Drives the rollback in Finally: it stays False until either the insert batch or the
        ' empty-case commit succeeds.
        Dim Success As Boolean = False

        Dim str_Qry As String = ""
        Dim Inswhf As String = ""
        Dim insval As String = ""
        Dim TRNASID As String = ""
        Dim dtTRANS As New DataTable
        Dim dtCons As New DataTable
        Dim tblNames() As String
        Dim i As Integer = 0
        Dim SerialNo As Integer = 0
        Dim pcs As Integer = 0
        ' CUT is read into Pqty and DISPER into disAmt. These, like the other locals, persist
        ' between grid rows and are overwritten only when the grid has the column.
        Dim Qty, Pqty, Rate, disAmt As Double
        Dim ItemCode As Integer = 0
        Dim Desc1 As String = ""
        Dim Product As String = ""
        ' Holds item code, description, CUT, PER, RATE and DISPER per saved row, in the order
        ' UpdateShortPartywiseItem expects after the group id.
        Dim ShortItems As New List(Of Tuple(Of Integer, String, Double, String, Double, Double))

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim J As Integer

            'Have to say first delete all items
            'Then add all the items
            str_Qry = "START TRANSACTION;delete from ctrans where (BILLTRANSID=" & pBILLID & ");"
            ' A failed delete skips everything else; Success stays False, so Finally rolls back.
            If _Services.ExecuteQuery(str_Qry, True, mysqlconn) = True Then

                str_Qry = ""
                ' Schema rows give the ctrans column names in "colName", and their order sets the
                ' column order of each insert.
                dtTRANS = _Services.GetSchema("ctrans", mysqlconn.Database, mysqlconn).Tables(0)

                With pDataGrd
                    ' Row 0 is skipped because the loop begins at 1.
                    For J = 1 To .Rows.Count - 1
                        ' Val turns blank or non-numeric text into 0, so such rows are not saved,
                        ' and neither are rows that have an item code but no positive amount.
                        If Val(.GetDataDisplay(J, "itemcode")) > 0 And Val(.GetDataDisplay(J, "amount")) > 0 Then

                            ' i counts saved rows only and becomes the serial part of TRNASID.
                            i += 1
                            Inswhf = ""
                            insval = ""

                            For Each dr As DataRow In dtTRANS.Rows

                                ' Grid columns win over parameter values. A ctrans column absent
                                ' from the grid and not listed below is omitted from the insert,
                                ' leaving it to the table's own default.
                                If IsColumnExistedGrid(dr("colName"), pDataGrd) Then

                                    'only If grid exist column then used
                                    Select Case dr("colName").ToUpper
                                        Case "ITEMCODE"
                                            ItemCode = Val(.GetDataDisplay(J, dr("colName")))
                                        Case "DESC1"
                                            Desc1 = .GetDataDisplay(J, dr("colName"))
                                        Case "PCS"
                                            pcs = Val(.GetDataDisplay(J, dr("colName")))
                                        Case "QTY"
                                            Qty = Val(.GetDataDisplay(J, dr("colName")))
                                        Case "CUT"
                                            Pqty = Val(.GetDataDisplay(J, dr("colName")))
                                        Case "RATE"
                                            Rate = Val(.GetDataDisplay(J, dr("colName")))
                                        Case "DISPER"
                                            disAmt = Val(.GetDataDisplay(J, dr("colName")))
                                        Case "PER"
                                            Product = .GetDataDisplay(J, dr("colName"))
                                    End Select
                                    Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                    insval = insval & GetValueToSave(dr("colName"), .GetDataDisplay(J, dr("colName")), dtTRANS) & ","

                                Else
                                    Select Case dr("colName").ToUpper
                                        Case "TRNASID"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            ' The id is the bill id padded to twelve digits, a
                                            ' dot, then the serial padded to three; the third
                                            ' saved row of bill 7 gives "000000000007.003".
                                            TRNASID = Format(pBILLID, Replace(Space(12), " ", "0")) & "." & Format(i, Replace(Space(3), " ", "0"))
                                            insval = insval & GetValueToSave(dr("colName"), TRNASID, dtTRANS) & ","
                                        Case "BILLTRANSID"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            insval = insval & GetValueToSave(dr("colName"), pBILLID, dtTRANS) & ","
                                        Case "COMPANYID"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            insval = insval & GetValueToSave(dr("colName"), pCompanyid, dtTRANS) & ","
                                        Case "MENU_TYPE"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            insval = insval & GetValueToSave(dr("colName"), pMenuType, dtTRANS) & ","
                                        Case "BILLDT"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            insval = insval & GetValueToSave(dr("colName"), pBillDate, dtTRANS) & ","
                                        Case "PARTY_DISC"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            insval = insval & GetValueToSave(dr("colName"), pPartyDiscOrDhara, dtTRANS) & ","
                                        ' For a sale, SPCS/SQTY get the grid's PCS and QTY and
                                        ' PPCS/PQTY get 0; for a purchase it is reversed. A sale
                                        ' row with PCS 4 and QTY 12 stores SPCS 4, SQTY 12, PPCS 0
                                        ' and PQTY 0. pcs and Qty hold what was read for PCS and
                                        ' QTY earlier in this same schema pass.
                                        Case "SPCS"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            If IsThisPurchase Then
                                                insval = insval & GetValueToSave(dr("colName"), 0, dtTRANS) & ","
                                            Else
                                                insval = insval & GetValueToSave(dr("colName"), pcs, dtTRANS) & ","
                                            End If
                                        Case "SQTY"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            If IsThisPurchase Then
                                                insval = insval & GetValueToSave(dr("colName"), 0, dtTRANS) & ","
                                            Else
                                                insval = insval & GetValueToSave(dr("colName"), Qty, dtTRANS) & ","
                                            End If
                                        Case "PPCS"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            If IsThisPurchase Then
                                                insval = insval & GetValueToSave(dr("colName"), pcs, dtTRANS) & ","
                                            Else
                                                insval = insval & GetValueToSave(dr("colName"), 0, dtTRANS) & ","
                                            End If
                                        Case "PQTY"
                                            Inswhf = Inswhf & "`" & dr("colName").ToUpper & "`,"
                                            If IsThisPurchase Then
                                                insval = insval & GetValueToSave(dr("colName"), Qty, dtTRANS) & ","
                                            Else
                                                insval = insval & GetValueToSave(dr("colName"), 0, dtTRANS) & ","
                                            End If
                                    End Select
                                End If
                            Next

                            ' Removes the comma after the last column name and the last value.
                            Inswhf = Mid(Inswhf, 1, Inswhf.Length - 1)
                            insval = Mid(insval, 1, insval.Length - 1)

                            str_Qry = str_Qry & "INSERT INTO CTRANS (" & Inswhf & ")" & _
                                     " VALUES (" & insval & ");" & vbCrLf
                            ' Added only for rows that got an insert, so the short-list update
                            ' matches what was written.
                            ShortItems.Add(Tuple.Create(ItemCode, Desc1, Pqty, Product, Rate, disAmt))
                        End If
                    Next
                End With

                If str_Qry.Length > 0 Then
                    ' Each insert ends with CR LF; cutting one character leaves the CR, and COMMIT
                    ' is then appended to the same batch.
                    str_Qry = Mid(str_Qry, 1, str_Qry.Length - 1) & "COMMIT;"

                    If _Services.ExecuteQuery(str_Qry, True, mysqlconn) = True Then

                        Success = True

                        Select Case pProductManageMode

                            ' Only party-wise mode with a positive group id updates the short
                            ' list. This happens after the commit, so the ctrans rows are already
                            ' stored.
                            Case Enumerations.ProductManageMode.PARTYWISE

                                'update the party's item shortlist
                                If PartyGrpid > 0 Then

                                    For Each si As Tuple(Of Integer, String, Double, String, Double, Double) In ShortItems
                                        UpdateShortPartywiseItem(PartyGrpid, _
                                                                 si.Item1, si.Item2, si.Item3, _
                                                                 si.Item4, si.Item5, si.Item6, _
                                                                 mysqlconn)
                                    Next

                                End If

                        End Select

                    End If
                Else
                    ' With no qualifying rows, committing here makes the delete permanent and
                    ' leaves the bill with no ctrans rows; the result of this commit becomes the
                    ' return value.
                    Success = _Services.ExecuteQuery("COMMIT;", True, mysqlconn)
                End If

            End If

            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Success = False
            XtraMessageBox.Show("[DataSaver - SaveChallanTransactions 1]" & vbCrLf & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Rolls back the open transaction on every unsuccessful path, whether a failed delete,
            ' a failed batch, a failed commit or an exception.
            If Not Success Then _Services.ExecuteQuery("ROLLBACK;", True, mysqlconn)
            tblNames = Nothing
            dtTRANS.Dispose()
            dtCons.Dispose()

            ' Resets the cursor that was set to WaitCursor at the start.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

        Return Success

    End Function


End Class
