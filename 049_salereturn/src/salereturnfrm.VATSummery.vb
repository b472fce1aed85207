' Summarises the sale-return item grid into one row per tax rate and add/less head, then writes
' those rows to the database through a stored procedure inside one transaction. VATSummery fills
' the form-level ITEMWISE_VAT_TABLE and ITEMWISE_VAT_POSTING. SaveItemwise_AL reads that table, so
' the summary must be rebuilt before the save for the stored rows to match the current grid. Both
' methods pass errors to Exceptions instead of throwing. SaveItemwise_AL signals failure only
' through its Boolean result.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports GARRETRA.SQLBuilder
Imports GARRETRA.Calculations

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region


#Region "ITEM Wise VAT Implementation"

    ''' <summary>
    ''' Builds ITEMWISE_VAT_TABLE as one row per tax rate and add/less head from the item grid. Tax-free lines are
    ''' collected under their own TAX_LESS row. ITEMWISE_VAT_POSTING is set only when at least one
    ''' grid line qualifies.
    ''' </summary>
    Private Sub VATSummery()

        Dim vdr As DataRow
        ' vdt is a scratch table with the same columns as ITEMWISE_VAT_TABLE. It holds one row per
        ' qualifying grid line before grouping. vdro later receives its distinct key combinations.
        Dim vdt As New DataTable
        Dim vdro As New DataTable
        Dim VSFilter As DataRow()
        Dim GROSSAMT As Double
        Dim VATAMt As Double
        Dim ITVAT As Double
        Dim vatrowno As Integer
        Dim viteminsert As DataRow
        Try
            ' The flag is cleared first, so an empty grid leaves it False. It becomes True only
            ' once scratch rows exist.
            ITEMWISE_VAT_POSTING = False
            With ITEMWISE_VAT_TABLE
                ' Reset drops columns as well as rows, so the column list can be added again on
                ' every call without a duplicate-column error. Both tables get the same schema,
                ' which lets grouped rows be copied field by field.
                .Reset()
                vdt.Reset()
                .Columns.Add("AL_DESC", GetType(String))
                vdt.Columns.Add("AL_DESC", GetType(String))


                .Columns.Add("VATPERCENTAGE", GetType(Double))
                vdt.Columns.Add("VATPERCENTAGE", GetType(Double))

                .Columns.Add("GROSSAMT", GetType(Double))
                vdt.Columns.Add("GROSSAMT", GetType(Double))

                .Columns.Add("VATAMT", GetType(Double))
                vdt.Columns.Add("VATAMT", GetType(Double))

                .Columns.Add("KIND", GetType(String))
                vdt.Columns.Add("KIND", GetType(String))

                .Columns.Add("CAL_BILL_AMT", GetType(String))
                vdt.Columns.Add("CAL_BILL_AMT", GetType(String))

                .Columns.Add("POST", GetType(String))
                vdt.Columns.Add("POST", GetType(String))

                .Columns.Add("AL_ID", GetType(Integer))
                vdt.Columns.Add("AL_ID", GetType(Integer))

                .Columns.Add("AL_AC_ID", GetType(Integer))
                vdt.Columns.Add("AL_AC_ID", GetType(Integer))
            End With
            With flx_Entry
                ' Grid rows are read from 1 upward. A line counts only when DESC1 is non-blank and
                ' ITEMCODE evaluates above zero, so blank or code-less lines add nothing.
                For i As Integer = 1 To .Rows.Count - 1
                    ' Val reads leading numeric text and gives 0 for blank or non-numeric text,
                    ' which sends such a line to the tax-free branch.
                    ITVAT = Val(.GetDataDisplay(i, "VATPERCENTAGE"))
                    If .GetDataDisplay(i, "DESC1").Trim.Length > 0 Then
                        If Val(.GetDataDisplay(i, "ITEMCODE")) > 0 Then
                            If ITVAT > 0 Then

                                ' A line with its own head ID is recorded as it stands, with KIND
                                ' forced to VAT.
                                If Val(.GetDataDisplay(i, "AL_ID")) > 0 Then
                                    With vdt
                                        vdr = .NewRow
                                        vdr("AL_DESC") = flx_Entry.GetDataDisplay(i, "AL_DESC").Trim.ToUpper
                                        vdr("VATPERCENTAGE") = Val(flx_Entry.GetDataDisplay(i, "VATPERCENTAGE"))
                                        vdr("GROSSAMT") = Val(flx_Entry.GetDataDisplay(i, "GROSSAMT"))
                                        vdr("VATAMT") = Val(flx_Entry.GetDataDisplay(i, "VATAMT"))
                                        vdr("KIND") = "VAT"
                                        vdr("CAL_BILL_AMT") = "1"
                                        vdr("POST") = "1"
                                        ' Integer.Parse throws on text that is not a whole number.
                                        ' The Catch then ends the method with ITEMWISE_VAT_TABLE
                                        ' holding columns but no rows.
                                        vdr("AL_ID") = Integer.Parse(flx_Entry.GetDataDisplay(i, "AL_ID"))
                                        vdr("AL_AC_ID") = Integer.Parse(flx_Entry.GetDataDisplay(i, "AL_AC_ID"))
                                        .Rows.Add(vdr)
                                    End With
                                Else
                                    ' With no head of its own, the line borrows the head of the
                                    ' first grid row that has the same rate and a non-zero AL_ID.
                                    ' Description, kind and IDs come from that row, while rate and
                                    ' amounts come from line i. If no row matches, the line is
                                    ' left out of the summary. Example: a 5% line without a head
                                    ' and a 5% line with head 12 both end up under head 12.
                                    For vatrowno = 1 To flx_Entry.Rows.Count - 1
                                        If Val(flx_Entry.GetDataDisplay(vatrowno, "VATPERCENTAGE")) = ITVAT Then
                                            If Val(flx_Entry.GetDataDisplay(vatrowno, "AL_ID")) <> 0 Then
                                                With vdt
                                                    vdr = .NewRow
                                                    vdr("AL_DESC") = flx_Entry.GetDataDisplay(vatrowno, "AL_DESC").Trim.ToUpper
                                                    vdr("VATPERCENTAGE") = Val(flx_Entry.GetDataDisplay(i, "VATPERCENTAGE"))
                                                    vdr("GROSSAMT") = Val(flx_Entry.GetDataDisplay(i, "GROSSAMT"))
                                                    vdr("VATAMT") = Val(flx_Entry.GetDataDisplay(i, "VATAMT"))
                                                    vdr("KIND") = flx_Entry.GetDataDisplay(vatrowno, "KIND").Trim.ToUpper
                                                    vdr("CAL_BILL_AMT") = "1"
                                                    vdr("POST") = "1"
                                                    vdr("AL_ID") = Integer.Parse(flx_Entry.GetDataDisplay(vatrowno, "AL_ID"))
                                                    vdr("AL_AC_ID") = Integer.Parse(flx_Entry.GetDataDisplay(vatrowno, "AL_AC_ID"))
                                                    .Rows.Add(vdr)
                                                End With
                                                ' Stopping at the first match keeps each line
                                                ' counted once.
                                                Exit For
                                            End If
                                        End If

                                    Next

                                End If
                            Else

                                ' Lines at 0% are grouped under the fixed TAX_LESS head with AL_ID
                                ' -999 and POST "0". This keeps them apart from any real head and
                                ' marks them not to post in accounts.
                                With vdt
                                    vdr = .NewRow
                                    vdr("AL_DESC") = "TAX_LESS"
                                    vdr("VATPERCENTAGE") = 0
                                    vdr("GROSSAMT") = Val(flx_Entry.GetDataDisplay(i, "GROSSAMT"))
                                    vdr("VATAMT") = Val(flx_Entry.GetDataDisplay(i, "GROSSAMT"))
                                    vdr("KIND") = "VAT"
                                    vdr("CAL_BILL_AMT") = "1"
                                    vdr("POST") = "0"
                                    vdr("AL_ID") = -999
                                    vdr("AL_AC_ID") = 0
                                    .Rows.Add(vdr)
                                End With
                            End If
                        End If
                    End If

                Next
            End With

            If vdt.Rows.Count > 0 Then

                ITEMWISE_VAT_POSTING = True
                ITEMWISE_VAT_TABLE.Clear()

                ' A distinct view over the key columns gives one row per rate and head. Amounts
                ' and CAL_BILL_AMT are left out, so lines that differ only in value fall into the
                ' same group. Example: lines at 5%, 5% and 12% under one head give two groups.
                vdro = vdt.DefaultView.ToTable(
                True, "VATPERCENTAGE", "AL_DESC", "KIND", "POST", "AL_ID", "AL_AC_ID"
                )
                For Each vrow As DataRow In vdro.Rows
                    GROSSAMT = 0
                    VATAMt = 0
                    ' The filter matches on all key columns, so the totals cover every line at that
                    ' rate and head. For example, two 5% lines with gross 100 and 200 and tax 5 and 10 give
                    ' 300 and 15.
                    VSFilter = vdt.Select("VATPERCENTAGE='" & vrow("VATPERCENTAGE") & "' AND AL_ID=" & vrow("AL_ID") &
                        " AND AL_AC_ID=" & vrow("AL_AC_ID") &
                        " AND AL_DESC='" & vrow("AL_DESC").ToString.Replace("'", "''") &
                        "' AND KIND='" & vrow("KIND").ToString.Replace("'", "''") &
                        "' AND POST='" & vrow("POST").ToString.Replace("'", "''") & "'")
                    ' Each distinct key comes from vdt, so a match is expected; the guard keeps an
                    ' empty result from reaching VSFilter(0).
                    If VSFilter.Length > 0 Then
                        For VatFCTR As Integer = 0 To VSFilter.Length - 1
                            GROSSAMT = GROSSAMT + Val(VSFilter(VatFCTR)("GROSSAMT"))
                            VATAMt = VATAMt + Val(VSFilter(VatFCTR)("VATAMT"))
                        Next
                        With ITEMWISE_VAT_TABLE
                            viteminsert = ITEMWISE_VAT_TABLE.NewRow
                            viteminsert("AL_DESC") = VSFilter(0)("AL_DESC")
                            viteminsert("VATPERCENTAGE") = VSFilter(0)("VATPERCENTAGE")
                            ' Sums are rounded to two decimals only after adding, so no per-line
                            ' rounding builds up in the totals.
                            viteminsert("GROSSAMT") = Math.Round(GROSSAMT, 2)
                            viteminsert("VATAMT") = Math.Round(VATAMt, 2)
                            viteminsert("KIND") = VSFilter(0)("KIND")
                            ' Non-key fields are copied from the first matching line. CAL_BILL_AMT
                            ' is "1" on every scratch row, so any match gives the same value.
                            viteminsert("CAL_BILL_AMT") = VSFilter(0)("CAL_BILL_AMT")
                            viteminsert("POST") = VSFilter(0)("POST")
                            viteminsert("AL_ID") = VSFilter(0)("AL_ID")
                            viteminsert("AL_AC_ID") = VSFilter(0)("AL_AC_ID")
                            .Rows.Add(viteminsert)
                        End With
                    End If
                Next
            End If
        Catch ex As Exception
            ' The error is reported and not rethrown. The caller then carries on with whatever
            ' ITEMWISE_VAT_TABLE and ITEMWISE_VAT_POSTING held at the moment of failure.
            Exceptions(ex.Message, "VATSummery")
        Finally
            vdr = Nothing
            ' The scratch tables end here; the summary lives on only in ITEMWISE_VAT_TABLE.
            vdt.Dispose()
            vdro.Dispose()
            VSFilter = Nothing
            viteminsert = Nothing
        End Try
    End Sub
#End Region

#Region "Additional Service Entry"

    ''' <summary>
    ''' Writes each summary row of ITEMWISE_VAT_TABLE as one add/less record linked to
    ''' NewBillMasterTransID, all under one transaction on conn. It relies on the column names
    ''' VATSummery creates. It returns False if any step throws, and an empty table commits nothing
    ''' and returns True.
    ''' </summary>
    Private Function SaveItemwise_AL(ByVal NewBillMasterTransID As Integer) As Boolean
        ' The result starts True and is set False only in the Catch. The Finally uses it to choose
        ' commit or rollback, so one failing row undoes every row written before it.
        SaveItemwise_AL = True
        Dim SettCmd As MySqlCommand = Nothing
        Dim SettTrans As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            SettCmd = conn.CreateCommand
            SettTrans = conn.BeginTransaction()
            ' The command timeout reuses the connection's timeout value in seconds.
            SettCmd.CommandTimeout = conn.ConnectionTimeout
            SettCmd.CommandType = CommandType.StoredProcedure
            SettCmd.CommandText = "Insert_bill_add_less_trans"
            SettCmd.Transaction = SettTrans
            With SettCmd
                For Each row As DataRow In ITEMWISE_VAT_TABLE.Rows
                    ' A fresh ID is requested from Services.GetMaxNo for each row before it is
                    ' inserted.
                    .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                    .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                    .Parameters.AddWithValue("pSrNo", 0)
                    ' Mid keeps at most the first 35 characters of the description.
                    .Parameters.AddWithValue("pDescription", Mid(row("AL_DESC"), 1, 35))
                    .Parameters.AddWithValue("pRateAmount", row("VATPERCENTAGE"))
                    .Parameters.AddWithValue("pOnAmount", row("GROSSAMT"))
                    .Parameters.AddWithValue("pAmount", row("VATAMT"))
                    .Parameters.AddWithValue("pRemark", "")
                    ' Add-type kinds store gross plus tax, deduction kinds store gross minus tax,
                    ' and any other kind stores 0. Example: a VAT row with gross 300 and tax 15
                    ' gives 315, and a LESS row with the same figures gives 285.
                    Select Case row("KIND").ToString.Trim.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS"
                            .Parameters.AddWithValue("pOutPutAmount", Val(row("GROSSAMT")) + Val(row("VATAMT")))
                        Case "LESS", "RGP", "RGB"
                            .Parameters.AddWithValue("pOutPutAmount", Val(row("GROSSAMT")) - Val(row("VATAMT")))
                        Case Else
                            .Parameters.AddWithValue("pOutPutAmount", 0)
                    End Select
                    .Parameters.AddWithValue("pALTransID", row("AL_ID"))
                    .Parameters.AddWithValue("pACTransID", row("AL_AC_ID"))
                    .Parameters.AddWithValue("pExpression", "")
                    .Parameters.AddWithValue("pBehavior", row("KIND"))
                    .Parameters.AddWithValue("pCalWithBill", row("CAL_BILL_AMT"))
                    .Parameters.AddWithValue("pSourceValue", "")
                    .Parameters.AddWithValue("pALOutPut", 0)
                    .Parameters.AddWithValue("pCompanyID", _CompanyID)
                    ' POST values "1" and "0" pass through unchanged; anything else, including
                    ' blank, is sent as "-1".
                    Select Case row("POST").ToString.Trim
                        Case "1"
                            .Parameters.AddWithValue("pPostInAccount", "1")
                        Case "0"
                            .Parameters.AddWithValue("pPostInAccount", "0")
                        Case Else
                            .Parameters.AddWithValue("pPostInAccount", "-1")
                    End Select

                    .Parameters.AddWithValue("pTTYPE", "ITEM")
                    .Parameters.AddWithValue("precpay_id", 0)
                    .ExecuteNonQuery()
                    ' AddWithValue appends to the list, so it is cleared after each execute.
                    ' Without this, the next row would add every parameter name a second time.
                    .Parameters.Clear()
                Next
            End With
        Catch ex As Exception
            SaveItemwise_AL = False
            Exceptions(ex.Message, "SaveItemwise_AL")
        Finally
            If SaveItemwise_AL Then
                SettTrans.Commit()
            Else
                SettTrans.Rollback()
            End If
            SettCmd.Dispose()
            ' The cursor is restored in Finally, so it resets on success and failure alike.
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region
End Class
