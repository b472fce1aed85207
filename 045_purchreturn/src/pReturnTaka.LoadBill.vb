' Loads a saved purchase-return bill back into the form for editing: the header fields come from
' one query, and the item lines come from another and fill the entry grid. Both loaders take the
' bill's transaction ID and read through Services on the shared connection. They report failures
' through Exceptions rather than rethrowing. Grid filling matches each result column to a grid
' column by name, through a case-insensitive lookup that returns -1 when there is no match.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Load Bill Details"

    ''' <summary>
    ''' Copies each result row into the header controls and form state, replacing DB nulls with 0 or
    ''' "". If several rows come back, the last one's values remain. Returns True only when at least
    ''' one row was processed, so an empty result leaves it False.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
#Region "Variables Declaration"
        LoadBillMaster = False
        Dim ds As New DataSet
        ds = Services.LoadBillMaster(BillTransID, Me._mnuType, conn)
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dr As DataRow
#End Region
        Try

            With dt
                For Each dr In .Rows
                    txt_VucherNo.Text = IIf(IsDBNull(dr("VoucherNo")), 0, dr("VoucherNo"))
                    txt_MainAc.Text = IIf(IsDBNull(dr("MnuAcName")), "", dr("MnuAcName"))
                    txt_MainAc.Tag = IIf(IsDBNull(dr("mnuAcTransID")), 0, dr("mnuAcTransID"))
                    ' Keeps the form-level account ID and name in step with what the text box now
                    ' shows.
                    Me._mnuMasterAcID = txt_MainAc.Tag
                    Me._mnuAccountName = txt_MainAc.Text
                    '_mnuType 
                    Me._mnuType = IIf(IsDBNull(dr("MenuType")), 0, dr("MenuType"))
                    txt_Account.Text = IIf(IsDBNull(dr("AcName")), "", dr("AcName"))
                    txt_Account.Tag = IIf(IsDBNull(dr("AcTrnasID")), 0, dr("AcTrnasID"))
                    txt_Bill.Text = IIf(IsDBNull(dr("Bill")), "", dr("Bill"))
                    txt_Bill.Tag = IIf(IsDBNull(dr("TrnasID")), 0, dr("TrnasID"))
                    txt_LotNo.Text = IIf(IsDBNull(dr("lotno")), "", dr("lotno"))
                    txtmsk_Date.Text = IIf(IsDBNull(dr("BillDate")), "", dr("BillDate"))
                    flx_Misc(0, 7) = IIf(IsDBNull(dr("TrnsName")), "", dr("TrnsName")) 'TransactionType
                    flx_Misc_Defalt(1, 1) = IIf(IsDBNull(dr("HasteDesc")), "", dr("HasteDesc"))
                    flx_Misc(0, 1) = IIf(IsDBNull(dr("LRNumber")), 0, dr("LRNumber")) 'LR NO
                    flx_Misc(0, 3) = IIf(IsDBNull(dr("LRDate")), "", dr("LRDate")) 'LR Date
                    flx_Misc(0, 5) = IIf(IsDBNull(dr("CaseNo")), "", dr("CaseNo")) 'Case No
                    flx_Misc(1, 5) = IIf(IsDBNull(dr("NoOfCases")), 0, dr("NoOfCases")) 'NO Of Cases
                    flx_Misc(1, 1) = IIf(IsDBNull(dr("Weight")), "", dr("Weight"))
                    flx_Misc(1, 3) = IIf(IsDBNull(dr("Freight")), "", dr("Freight"))
                    flx_Misc(1, 7) = IIf(IsDBNull(dr("Destination")), "", dr("Destination"))
                    flx_Misc_Defalt(2, 1) = IIf(IsDBNull(dr("Dhara")), "", dr("Dhara"))
                    flx_Misc_Defalt(3, 1) = IIf(IsDBNull(dr("PayDays")), "", dr("PayDays"))
                    flx_Misc_Defalt(5, 1) = IIf(IsDBNull(dr("Remarks")), "", dr("Remarks"))
                    flx_Misc_Defalt(4, 1) = ""
                    txt_delivery.Tag = 0
                    gpBx_Head_1.Tag = IIf(IsDBNull(dr("accode")), "", dr("accode"))
                    txt_remarks.Text = IIf(IsDBNull(dr("Remarks")), "", dr("Remarks"))
                    ' A zero REFACID falls back to REFERENCE_ACCOUNT_ID, so the reference-account
                    ' box is never left empty.
                    If Val(dr("REFACID")) = 0 Then
                        txt_REFAC.Text = Services.GetAccountName(REFERENCE_ACCOUNT_ID, Nothing, True)
                        txt_REFAC.Tag = REFERENCE_ACCOUNT_ID
                    Else
                        txt_REFAC.Text = Services.GetAccountName(Val(dr("REFACID")), Nothing, True)
                        txt_REFAC.Tag = Val(dr("REFACID"))
                    End If
                    ' The flag is cleared only while txt_sbill is filled, and it always ends True
                    ' afterward, whatever it was before.
                    SHOW_ITEM_LISTER = False
                    txt_sbill.Text = IIf(IsDBNull(dr("rg_billno")), "", dr("rg_billno"))
                    txt_sbill.Tag = Val(dr("rgmstid"))
                    SHOW_ITEM_LISTER = True
                    If TAKAWISE_ENTRY = True Then
                    End If
                    ' Both the label and the stored amounts are rounded to two decimals, e.g. a
                    ' stored 1234.5 shows as "Amount : 1234.50" and sets NET_AMOUNT to 1234.5.
                    lbl_NetAmount.Text = "Amount : " & Format(Val(IIf(IsDBNull(dr("NetAmount")), 0, dr("NetAmount"))), "#0.00")
                    NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dr("NetAmount")), 0, dr("NetAmount"))), "#0.00"))
                    ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dr("ActualNetAmount")), 0, dr("ActualNetAmount"))), "#0.00"))
                    LoadBillMaster = True
                    ' Me.Tag receives the edit-mode reservation result for this bill, keyed by
                    ' machine name, serial, user, menu type and company.
                    Me.Tag = Services.AddEditModeResevation(txt_Bill.Tag, My.Computer.Name, _DSerial, _UserID, _mnuType, _CompanyID, conn)
                    Me.Text = "Edit Purchase Return of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
                    GetBillBroker(txt_Bill.Tag)
                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadBillMaster")
        Finally
            ds.Dispose() : dt.Dispose() : dr = Nothing
        End Try
    End Function
    Private Sub GetBillBroker(ByVal BillTransID As Integer)
        ' The broker result is split on ';' and only the second part is used. A result with no ';'
        ' makes brk(1) out of range, which the handler reports.
        Dim brk() As String = Services.GetBrokerOfABill(BillTransID, conn).Split(New Char() {";"c})
        Try
            flx_Misc_Defalt(0, 1) = brk(1)
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetBillBroker")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the entry grid from the bill's item lines. Returns True once all rows are loaded
    ''' and every row's formulas and totals are evaluated.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
#Region "Variables Declaration"
        LoadBillTransactions = False
        Dim ds As New DataSet
        ds = Services.LoadBillTransactions(BillTransID, conn, "")
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dr As DataRow
#End Region
        Dim dc As DataColumn
        Dim picrow As Integer = 0
        Dim pictakaColumn As Integer = 0
        ' Starts empty so that the collected take IDs below reflect only this load.
        flx_Entry.Tag = ""

        Try
            Call ShowProcess(True, "Loading Bill Transaction")
            With flx_Entry
                .Redraw = False
                ' Keeps only the header row (row 0); each data row then adds one grid row, with
                ' picrow tracking its index.
                .Rows.Count = 1
                For Each dr In dt.Rows
                    .Rows.Add()
                    picrow = picrow + 1
                    For Each dc In dt.Columns
                        pictakaColumn = CompareEPTColumns(flx_Entry, dc.ColumnName)
                        ' Result columns with no same-named grid column are skipped.
                        If pictakaColumn >= 0 Then
                            ' When entry is not takawise, each positive takatransid is appended
                            ' with a trailing hyphen, e.g. 12 and 15 give "12-15-".
                            If TAKAWISE_ENTRY = False Then
                                If dc.ColumnName.ToUpper = "takatransid".ToUpper Then
                                    If Val(dr(dc.ColumnName)) > 0 Then
                                        flx_Entry.Tag = flx_Entry.Tag.ToString & dr(dc.ColumnName).ToString & "-"
                                    End If
                                End If
                            End If
                            If dc.ColumnName.ToUpper = "SrNo".ToUpper Then
                                ' Serial numbers get a two-digit pad and a dot, e.g. 7 becomes
                                ' "07." and 12 becomes "12."; null becomes 0.
                                .Item(picrow, pictakaColumn) = If(IsDBNull(dr(dc.ColumnName)), CObj(0), If(dr(dc.ColumnName) < 10, "0" & dr(dc.ColumnName) & ".", dr(dc.ColumnName) & "."))
                            ElseIf dc.DataType Is GetType(System.Int32) Then
                                ' Integers are shown with no decimals, and doubles with three (2.5
                                ' becomes "2.500"). Nulls become 0 in both cases.
                                .Item(picrow, pictakaColumn) = Format(IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName)), "0")
                            ElseIf dc.DataType Is GetType(System.Double) Then
                                .Item(picrow, pictakaColumn) = Format(IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName)), "0.000")
                            Else
                                .Item(picrow, pictakaColumn) = IIf(IsDBNull(dr(dc.ColumnName)), "", dr(dc.ColumnName))
                            End If

                        End If
                    Next
                Next
                ' Drops the trailing hyphen, turning "12-15-" into "12-15".
                If flx_Entry.Tag.ToString.Trim.Length > 0 Then
                    flx_Entry.Tag = Mid(flx_Entry.Tag.ToString, 1, flx_Entry.Tag.ToString.Length - 1)
                End If
                .Redraw = True
                Dim picIndex As Integer
                ' Formulas run only after all rows are filled and redraw is back on, one grid row
                ' at a time from row 1.
                For picIndex = 1 To .Rows.Count - 1
                    Call EvaluatateFormulaAndTotals(picIndex, flx_Entry)
                Next
                LoadBillTransactions = True
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            ' Runs whether or not loading failed: the net-amount label is right-aligned in the
            ' header group box and grid redraw is restored.
            lbl_NetAmount.Left = gpBx_Head_1.Width - lbl_NetAmount.Width
            flx_Entry.Redraw = True
            ds.Dispose() : dt.Dispose() : dr = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Linear search that returns the index of the first column in FlxGrd whose name equals
    ''' ColumnName, ignoring case. For example, "SRNO" matches a column named "SrNo". It returns -1
    ''' when nothing matches.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1FlexGrid, ByVal ColumnName As String) As Integer
        CompareEPTColumns = -1
        Dim picCol As Integer
        Try
            With FlxGrd
                For picCol = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(picCol).Name.ToUpper Then
                        CompareEPTColumns = picCol
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "CompareEPTColumns")
        End Try
    End Function

End Class
