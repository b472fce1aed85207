Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

''' <summary>
''' Grid and voucher steps that the purchase bill form (purchasefrm) and the grey purchase form
''' (greypfrm) do alike: both keep the same transport/default grids, number their rows the same
''' way and step through the vouchers of their menu.
''' </summary>
Friend Module PurchaseForms

    ''' <summary>Numbers the data rows of a grid in its first column: "01.", "02." ... "10.".</summary>
    Friend Sub NumberRows(ByVal flx As C1FlexGrid)
        For r As Integer = 1 To flx.Rows.Count - 1
            flx(r, 0) = r.ToString("00") & "."
        Next
    End Sub

    ''' <summary>Sum of a grid column over the data rows (0 when the grid has no such column).</summary>
    Friend Function SumColumn(ByVal flx As C1FlexGrid, ByVal colName As String) As Double
        If Not flx.Cols.Contains(colName) Then Return 0
        Dim c As Integer = flx.Cols(colName).Index, s As Double = 0
        For r As Integer = 1 To flx.Rows.Count - 1
            s += Val("" & flx(r, c))
        Next
        Return s
    End Function

    ''' <summary>
    ''' Lays out the transport grid (two rows of caption/value pairs: LR No., LR Date, Case No.,
    ''' Transporter / Weight, Freight, Cases, Destination) and the defaults grid (caption/value
    ''' rows: Broker, Haste, Dhara, Pay Days, Delivery, Remarks), captions in the back colour.
    ''' </summary>
    Friend Sub LayoutMiscGrids(ByVal flxMisc As C1FlexGrid, ByVal flxDefault As C1FlexGrid, ByVal captionColor As Color)
        Dim misc As String(,) = {{"LR No.", "LR Date", "Case No.", "Transporter"}, {"Weight", "Freight", "Cases", "Destination"}}
        With flxMisc
            .Rows.Fixed = 0 : .Cols.Fixed = 0
            .Rows.Count = 2 : .Cols.Count = 8
            For r As Integer = 0 To 1
                For p As Integer = 0 To 3
                    .Item(r, p * 2) = misc(r, p)
                    .GetCellRange(r, p * 2).StyleNew.BackColor = captionColor
                Next
            Next
            .AllowEditing = True
        End With
        ClearMiscGrid(flxMisc)
        Dim defs As String() = {"Broker", "Haste", "Dhara", "Pay Days", "Delivery", "Remarks"}
        With flxDefault
            .Rows.Fixed = 0 : .Cols.Fixed = 0
            .Rows.Count = defs.Length : .Cols.Count = 2
            For r As Integer = 0 To defs.Length - 1
                .Item(r, 0) = defs(r)
                .Item(r, 1) = ""
                .Rows(r).UserData = 0
                .GetCellRange(r, 0).StyleNew.BackColor = captionColor
            Next
            .AllowEditing = True
        End With
    End Sub

    ''' <summary>Empties the transport values for a new bill; the LR date starts as today.</summary>
    Friend Sub ClearMiscGrid(ByVal flxMisc As C1FlexGrid)
        For r As Integer = 0 To flxMisc.Rows.Count - 1
            For c As Integer = 1 To flxMisc.Cols.Count - 1 Step 2
                flxMisc(r, c) = ""
            Next
        Next
        flxMisc(0, 3) = Now.Date
    End Sub

    ''' <summary>
    ''' The voucher number next to (pNext) or before pVoucherNo among the bills of this company and
    ''' menu, 0 when there is none.
    ''' </summary>
    Friend Function NeighbourVoucher(ByVal conn As MySqlConnection, ByVal pCompanyID As Integer, ByVal pMenuType As Integer,
                                     ByVal pVoucherNo As Integer, ByVal pNext As Boolean) As Integer
        Dim sql As String = If(pNext,
            "select min(voucherno) from billmaster where coid=@co and menutype=@mt and voucherno>@vh;",
            "select max(voucherno) from billmaster where coid=@co and menutype=@mt and voucherno<@vh;")
        Using cmd As New MySqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@co", pCompanyID)
            cmd.Parameters.AddWithValue("@mt", pMenuType)
            cmd.Parameters.AddWithValue("@vh", If(pVoucherNo <= 0 AndAlso Not pNext, Integer.MaxValue, pVoucherNo))
            Dim v As Object = cmd.ExecuteScalar()
            Return If(v Is Nothing OrElse IsDBNull(v), 0, CInt(v))
        End Using
    End Function

    ''' <summary>
    ''' Index of the next visible cell right of currentCol whose back colour differs from the
    ''' locked colour; -2 when there is none on the last row, -1 otherwise.
    ''' </summary>
    Friend Function NextEditableCol(ByVal flx As C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer, ByVal lockedColor As Color) As Integer
        For c As Integer = currentCol + 1 To flx.Cols.Count - 1
            If flx.Cols(c).Visible AndAlso flx.GetCellRange(currentRow, c).StyleDisplay.BackColor <> lockedColor Then Return c
        Next
        Return If(currentRow = flx.Rows.Count - 1, -2, -1)
    End Function

    ''' <summary>
    ''' Whether an add/less line adds to the bill (ADD and the tax kinds) rather than lessening it.
    ''' </summary>
    Friend Function IsAddKind(ByVal pBehavior As String) As Boolean
        Select Case ("" & pBehavior).Trim.ToUpper
            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Writes the add/less grid's lines (those with a description and an add/less head) as the
    ''' bill's add/less lines of type BILL, after removing the bill's old ones.
    ''' </summary>
    Friend Function SaveAddLessGrid(ByVal services As RaldaDor.Services.Fetch, ByVal pBillID As Integer, ByVal flx As C1FlexGrid,
                                    ByVal pCompanyID As Integer, ByVal conn As MySqlConnection) As Boolean
        services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, pBillID, pCompanyID, conn, 0)
        Dim saver As New GARRETRA.Common.DataSaver
        For r As Integer = 1 To flx.Rows.Count - 1
            Dim v = Function(col As String) "" & flx(r, col)
            If v("Description").Trim.Length = 0 OrElse Val(v("ALTransID")) <= 0 Then Continue For
            Dim post As String = If(flx.GetCellCheck(r, flx.Cols("PostInAccount").Index) = CheckEnum.Checked, "1", "0")
            If Not saver.SaveBillAddLessTransactions(pBillID, v("Description"), post, Val(v("RateAmount")), Val(v("OnAmount")), Val(v("Amount")), v("Remark"),
                                                     Val(v("OutPutAmount")), CInt(Val(v("ALTransID"))), CInt(Val(v("ACTransID"))), v("Expression"), v("Behavior"),
                                                     v("CalWithBill"), v("SourceValue"), v("ALOutput"), pCompanyID, "BILL", CInt(Val(v("recpay_id"))), "", conn) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Posts each add/less line of the grid ticked "post in account" (with an amount and an
    ''' account) against its own account for the bill; clearing holds the bill's clearing date,
    ''' slips and tallied flag. With single-account posting, lines calculated with the bill go in
    ''' one entry. False when a posting fails.
    ''' </summary>
    Friend Function PostAddLessGrid(ByVal services As RaldaDor.Services.Fetch, ByVal flx As C1FlexGrid, ByVal pVoucherNo As Integer, ByVal pBillID As Integer,
                                    ByVal pBill As String, ByVal pPartyID As Integer, ByVal pCompanyID As Integer, ByVal pMenuType As Integer, ByVal pDate As Date,
                                    ByVal pPayDays As Integer, ByVal pUserID As Integer, ByVal clearing() As String, ByVal pBroker As Integer, ByVal pEPTID As Integer,
                                    ByVal pAcYear As String, ByVal pSinglePosting As Boolean, ByVal conn As MySqlConnection) As Boolean
        For r As Integer = 1 To flx.Rows.Count - 1
            Dim v = Function(col As String) "" & flx(r, col)
            Dim amt As Double = Val(v("Amount"))
            If Val(v("ALTransID")) <= 0 OrElse amt = 0 OrElse Val(v("ACTransID")) <= 0 Then Continue For
            If flx.GetCellCheck(r, flx.Cols("PostInAccount").Index) <> CheckEnum.Checked Then Continue For
            Dim oneAc As Boolean = pSinglePosting AndAlso v("CalWithBill") <> "0"
            If Not services.SaveGARRETRATransaction(pVoucherNo, pBillID, pBill, pPartyID, CInt(Val(v("ACTransID"))), pCompanyID, pMenuType, pDate, amt, pPayDays, "",
                        Date.Parse("26/05/1979"), 0, 0.0, 0.0, "Add/Less Entry of Bill " & pBill, clearing(2), pUserID, clearing(1), Date.Parse(clearing(0)), "0",
                        CInt(Val(v("ALTransID"))), Val(v("RateAmount")), Val(v("OnAmount")), pBroker, pEPTID, pAcYear, Not IsAddKind(v("Behavior")), conn, 0,
                        oneAc, If(oneAc, 1, 0), False, 0.0, "", "BILL") Then Return False
        Next
        Return True
    End Function

    ''' <summary>Runs a query whose values are passed as @p0, @p1 ... and returns its rows.</summary>
    Friend Function QueryTable(ByVal conn As MySqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using cmd As New MySqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Using da As New MySqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Fills a grid from saved rows: each table column goes into the grid column of the same name
    ''' (any case); serials show as "01.", a PostInAccount of "1" ticks its cell.
    ''' </summary>
    Friend Sub FillGridByName(ByVal flx As C1FlexGrid, ByVal dt As DataTable)
        Dim map As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For c As Integer = 0 To flx.Cols.Count - 1
            If flx.Cols(c).Name <> "" AndAlso Not map.ContainsKey(flx.Cols(c).Name) Then map.Add(flx.Cols(c).Name, c)
        Next
        flx.Rows.Count = 1
        For Each dr As DataRow In dt.Rows
            Dim r As Integer = flx.Rows.Add.Index
            For Each col As DataColumn In dt.Columns
                Dim c As Integer
                If Not map.TryGetValue(col.ColumnName, c) OrElse IsDBNull(dr(col)) Then Continue For
                Select Case col.ColumnName.ToUpper
                    Case "SRNO" : flx(r, c) = r.ToString("00") & "."
                    Case "POSTINACCOUNT" : flx.SetCellCheck(r, c, If("" & dr(col) = "1", CheckEnum.Checked, CheckEnum.Unchecked))
                    Case Else : flx(r, c) = dr(col)
                End Select
            Next
        Next
    End Sub

End Module
