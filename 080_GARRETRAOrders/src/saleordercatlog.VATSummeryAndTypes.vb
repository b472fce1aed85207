' Builds and saves the item-wise VAT breakdown of a sale order, and holds small input handlers for
' the order form. VATSummery reads the entry grid flx_Entry and collects qualifying item rows,
' with their add/less account, into a working table. It then groups them by VAT percentage into
' the shared ITEMWISE_VAT_TABLE and sets ITEMWISE_VAT_POSTING. SaveItemwise_AL writes each row of
' that table through the Insert_bill_add_less_trans stored procedure inside one MySQL transaction,
' so the summary must be rebuilt from the current grid before it is saved. CalculateNetRate gives
' a row's rate with VAT added, and the handlers move focus on Enter, fill the reference account
' from a lister and load catalogue designs from a barcode.
Imports MySql.Data.MySqlClient
Imports Infragistics.Win
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports GARRETRA.Listers
Imports GARRETRA.Listers.Product
Imports GARRETRA.Validator.Interface
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region "TAX Implementation"
    ''' <summary>
    ''' The field names follow the parameter names of the Insert_bill_add_less_trans procedure used
    ''' below (SrNo, Description, RateAmount, OnAmount, Behavior, CalWithBill, recpay_id and so on),
    ''' and every field is an Integer.
    ''' </summary>
    Public Structure AddLessCols
        Dim SrNo, Description, PostInAC, RateAmount, OnAmount, ALAmount, Remarks, OutPut, _
       TransID, ACTransID, Expression, Behavior, CalWithBill, Kind, SourceVal, recpay_id As Integer
    End Structure
    ''' <summary>
    ''' Rebuilds ITEMWISE_VAT_TABLE from scratch on each call. Any failure, including Integer.Parse
    ''' on a non-numeric AL_ID or AL_AC_ID, is reported through Exceptions and leaves the tables as
    ''' far as they had got.
    ''' </summary>
    Private Sub VATSummery()

        Dim NewRow As DataRow
        Dim SummaryRow As DataRow
        Dim GroupTable As New DataTable
        Dim VatTable As New DataTable
        Dim Result() As DataRow
        Dim GrossAmt As Double
        Dim VatAmt As Double
        Dim VatPercentage As Double

        Try

            ' Set to False first so that it stays False when no grid row qualifies, which leaves
            ' nothing item-wise to post.
            ITEMWISE_VAT_POSTING = False

            With ITEMWISE_VAT_TABLE
                ' Reset drops both columns and rows, so the schema is re-added on every call.
                ' GroupTable gets the identical nine columns so its rows can be summarised into
                ' ITEMWISE_VAT_TABLE field by field.
                .Reset()

                GroupTable.Reset()

                .Columns.Add("AL_DESC", GetType(String))
                GroupTable.Columns.Add("AL_DESC", GetType(String))

                .Columns.Add("VATPERCENTAGE", GetType(Double))
                GroupTable.Columns.Add("VATPERCENTAGE", GetType(Double))

                .Columns.Add("GROSSAMT", GetType(Double))
                GroupTable.Columns.Add("GROSSAMT", GetType(Double))

                .Columns.Add("VATAMT", GetType(Double))
                GroupTable.Columns.Add("VATAMT", GetType(Double))

                .Columns.Add("KIND", GetType(String))
                GroupTable.Columns.Add("KIND", GetType(String))

                .Columns.Add("CAL_BILL_AMT", GetType(String))
                GroupTable.Columns.Add("CAL_BILL_AMT", GetType(String))

                .Columns.Add("POST", GetType(String))
                GroupTable.Columns.Add("POST", GetType(String))

                .Columns.Add("AL_ID", GetType(Integer))
                GroupTable.Columns.Add("AL_ID", GetType(Integer))

                .Columns.Add("AL_AC_ID", GetType(Integer))
                GroupTable.Columns.Add("AL_AC_ID", GetType(Integer))

            End With

            With flx_Entry
                ' Starts at 1, skipping grid row 0. A row qualifies only if it has a description,
                ' an item code above zero and a VAT percentage above zero.
                For intCtr As Integer = 1 To .Rows.Count - 1
                    VatPercentage = Val(.GetDataDisplay(intCtr, "VATPERCENTAGE"))
                    If .GetDataDisplay(intCtr, "DESC1").Trim.Length > 0 Then
                        If Val(.GetDataDisplay(intCtr, "ITEMCODE")) > 0 Then
                            If VatPercentage > 0 Then
                                ' The row has its own add/less entry, so its amounts and account
                                ' details are copied as they are.
                                If Val(.GetDataDisplay(intCtr, "AL_ID")) > 0 Then
                                    With GroupTable
                                        NewRow = .NewRow
                                        NewRow("AL_DESC") = flx_Entry.GetDataDisplay(intCtr, "AL_DESC").Trim.ToUpper
                                        NewRow("VATPERCENTAGE") = Val(flx_Entry.GetDataDisplay(intCtr, "VATPERCENTAGE"))
                                        NewRow("GROSSAMT") = Val(flx_Entry.GetDataDisplay(intCtr, "GROSSAMT"))
                                        NewRow("VATAMT") = Val(flx_Entry.GetDataDisplay(intCtr, "VATAMT"))
                                        NewRow("KIND") = flx_Entry.GetDataDisplay(intCtr, "KIND").Trim.ToUpper
                                        NewRow("CAL_BILL_AMT") = flx_Entry.GetDataDisplay(intCtr, "CAL_BILL_AMT").Trim
                                        NewRow("POST") = "1"
                                        NewRow("AL_ID") = Integer.Parse(flx_Entry.GetDataDisplay(intCtr, "AL_ID"))
                                        NewRow("AL_AC_ID") = Integer.Parse(flx_Entry.GetDataDisplay(intCtr, "AL_AC_ID"))

                                        .Rows.Add(NewRow)
                                    End With
                                Else
                                    ' The row has no add/less entry of its own. It borrows the
                                    ' description, kind, bill flag and account IDs from the first
                                    ' grid row with the same VAT percentage and a non-zero AL_ID.
                                    ' If no such row exists, the item is left out of the summary.
                                    For intCtrI As Integer = 1 To flx_Entry.Rows.Count - 1
                                        If Val(flx_Entry.GetDataDisplay(intCtrI, "VATPERCENTAGE")) = VatPercentage Then
                                            If Val(flx_Entry.GetDataDisplay(intCtrI, "AL_ID")) <> 0 Then
                                                With GroupTable
                                                    NewRow = .NewRow
                                                    NewRow("AL_DESC") = flx_Entry.GetDataDisplay(intCtrI, "AL_DESC").Trim.ToUpper
                                                    ' The amounts come from intCtr, the row being
                                                    ' summarised, not from the matched row intCtrI.
                                                    NewRow("VATPERCENTAGE") = Val(flx_Entry.GetDataDisplay(intCtr, "VATPERCENTAGE"))
                                                    NewRow("GROSSAMT") = Val(flx_Entry.GetDataDisplay(intCtr, "GROSSAMT"))
                                                    NewRow("VATAMT") = Val(flx_Entry.GetDataDisplay(intCtr, "VATAMT"))
                                                    NewRow("KIND") = flx_Entry.GetDataDisplay(intCtrI, "KIND").Trim.ToUpper
                                                    NewRow("CAL_BILL_AMT") = flx_Entry.GetDataDisplay(intCtrI, "CAL_BILL_AMT").Trim
                                                    NewRow("POST") = "1"
                                                    NewRow("AL_ID") = Integer.Parse(flx_Entry.GetDataDisplay(intCtrI, "AL_ID"))
                                                    NewRow("AL_AC_ID") = Integer.Parse(flx_Entry.GetDataDisplay(intCtrI, "AL_AC_ID"))

                                                    .Rows.Add(NewRow)
                                                End With
                                                ' Only the first match is used, so one item row adds
                                                ' at most one group row.
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End With

            ' Produces one summary row per distinct percentage. For example, grid rows of 5% with
            ' gross 100 and VAT 5, 5% with gross 200 and VAT 10, and 12% with gross 50 and VAT 6
            ' give two rows: 5% with gross 300 and VAT 15, and 12% with gross 50 and VAT 6.
            If GroupTable.Rows.Count > 0 Then
                ITEMWISE_VAT_POSTING = True

                ITEMWISE_VAT_TABLE.Clear()

                ' One entry per percentage; the totals below sum every row of that percentage.
                VatTable = GroupTable.DefaultView.ToTable(True, "VATPERCENTAGE")

                For Each intCtr As DataRow In VatTable.Rows

                    GrossAmt = 0
                    VatAmt = 0

                    ' The percentage is quoted into the filter text, and DataTable compares it
                    ' against the Double column. Result holds every group row of that percentage.
                    Result = GroupTable.Select("VATPERCENTAGE='" & intCtr("VATPERCENTAGE") & "'")
                    If Result.Length > 0 Then
                        For intCtrL As Integer = 0 To Result.Length - 1

                            GrossAmt = GrossAmt + Val(Result(intCtrL)("GROSSAMT"))
                            VatAmt = VatAmt + Val(Result(intCtrL)("VATAMT"))
                        Next

                        With ITEMWISE_VAT_TABLE
                            SummaryRow = ITEMWISE_VAT_TABLE.NewRow()
                            ' The descriptive fields come from the first matching group row. When
                            ' items of one percentage carry different add/less entries, only the
                            ' first entry's description, kind and accounts are kept.
                            SummaryRow("AL_DESC") = Result(0)("AL_DESC")
                            SummaryRow("VATPERCENTAGE") = Result(0)("VATPERCENTAGE")
                            ' The totals are rounded to two decimals once, after summing, rather
                            ' than row by row.
                            SummaryRow("GROSSAMT") = Math.Round(GrossAmt, 2)
                            SummaryRow("VATAMT") = Math.Round(VatAmt, 2)
                            SummaryRow("KIND") = Result(0)("KIND")
                            SummaryRow("CAL_BILL_AMT") = Result(0)("CAL_BILL_AMT")
                            SummaryRow("POST") = Result(0)("POST")
                            SummaryRow("AL_ID") = Result(0)("AL_ID")
                            SummaryRow("AL_AC_ID") = Result(0)("AL_AC_ID")

                            .Rows.Add(SummaryRow)
                        End With
                    End If
                Next
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "VATSummery")
        Finally
            NewRow = Nothing
            ' VatTable now refers to the table returned by ToTable, and that is the one disposed
            ' here. ITEMWISE_VAT_TABLE is kept for SaveItemwise_AL.
            GroupTable.Dispose()
            VatTable.Dispose()
            Result = Nothing
            SummaryRow = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Writes each ITEMWISE_VAT_TABLE row as an add/less line of bill NewBillMasterTransID. All
    ''' inserts share one transaction on conn. The result starts True and any exception sets it
    ''' False. The Finally block commits on True and rolls back on False, so either every row is
    ''' saved or none is. An empty table commits with no inserts and returns True.
    ''' </summary>
    Private Function SaveItemwise_AL(ByVal NewBillMasterTransID As Integer) As Boolean

        SaveItemwise_AL = True

        Dim iCmd As MySqlCommand = Nothing
        Dim iTrans As MySqlTransaction = Nothing

        Try
            ' The wait cursor is restored in the Finally block whether the save succeeds or fails.
            Cursor = Cursors.WaitCursor

            iCmd = conn.CreateCommand
            iTrans = conn.BeginTransaction()
            iCmd.CommandTimeout = conn.ConnectionTimeout

            iCmd.CommandType = CommandType.StoredProcedure
            iCmd.CommandText = "Insert_bill_add_less_trans"

            iCmd.Transaction = iTrans

            With iCmd
                For Each intRow As DataRow In ITEMWISE_VAT_TABLE.Rows

                    ' The line ID comes from Services.GetMaxNo for the bill_add_less_trans table,
                    ' fetched separately for each row before that row is inserted.
                    .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                    .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                    .Parameters.AddWithValue("pSrNo", 0)
                    ' Mid keeps at most the first 35 characters of the description.
                    .Parameters.AddWithValue("pDescription", Mid(intRow("AL_DESC"), 1, 35))
                    ' RateAmount carries the VAT percentage, OnAmount the grouped gross and Amount
                    ' the grouped VAT.
                    .Parameters.AddWithValue("pRateAmount", intRow("VATPERCENTAGE"))
                    .Parameters.AddWithValue("pOnAmount", intRow("GROSSAMT"))
                    .Parameters.AddWithValue("pAmount", intRow("VATAMT"))
                    .Parameters.AddWithValue("pRemark", "")

                    ' The output amount depends on the kind. Adding kinds give gross plus VAT
                    ' (gross 300, VAT 15 gives 315). Deducting kinds give gross minus VAT (300
                    ' minus 15 gives 285). Any other kind gives 0.
                    Select Case intRow("KIND").ToString.Trim.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                            .Parameters.AddWithValue("pOutPutAmount", Val(intRow("GROSSAMT")) + Val(intRow("VATAMT")))
                        Case "LESS", "RGP", "RGB"
                            .Parameters.AddWithValue("pOutPutAmount", Val(intRow("GROSSAMT")) - Val(intRow("VATAMT")))
                        Case Else
                            .Parameters.AddWithValue("pOutPutAmount", 0)
                    End Select

                    .Parameters.AddWithValue("pALTransID", intRow("AL_ID"))
                    .Parameters.AddWithValue("pACTransID", intRow("AL_AC_ID"))
                    .Parameters.AddWithValue("pExpression", "")
                    .Parameters.AddWithValue("pBehavior", intRow("KIND"))
                    .Parameters.AddWithValue("pCalWithBill", intRow("CAL_BILL_AMT"))
                    .Parameters.AddWithValue("pSourceValue", "")
                    .Parameters.AddWithValue("pALOutPut", 0)
                    .Parameters.AddWithValue("pCompanyID", _CompanyID)
                    ' VATSummery always sets POST to "1". The "0" and "-1" branches map any other
                    ' stored value.
                    Select Case intRow("POST").ToString.Trim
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
                    ' Parameters are added by name on each pass, so they must be cleared after
                    ' each execute or the next row would add duplicates.
                    .Parameters.Clear()
                Next
            End With

        Catch ex As Exception
            SaveItemwise_AL = False
            Exceptions(ex.Message, "SaveItemwise_AL")
        Finally
            If SaveItemwise_AL Then
                iTrans.Commit()
            Else
                iTrans.Rollback()
            End If
            iCmd.Dispose()
            Cursor = Cursors.Default
        End Try

    End Function
#End Region
    ''' <summary>
    ''' Returns the grid row's rate, raised by its VAT percentage when
    ''' SearchColumns("VATPERCENTAGE") is true and both rate and percentage are positive. For
    ''' example, rate 200 at 5% gives 200 × 105 / 100 = 210. Otherwise, or if an exception is
    ''' reported, the plain rate is returned, or 0 if reading it failed.
    ''' </summary>
    Private Function CalculateNetRate(ByVal iRow As Integer) As Double

        Dim dblRATE As Double = 0
        Dim dblASK_RATE As Double = 0
        Dim dblASK_RATE_NoVAT As Double = 0
        Dim dblVAT_CHARGE As Double = 0

        Try
            With flx_Entry
                dblRATE = Val(.GetDataDisplay(iRow, "rate"))

                If SearchColumns("VATPERCENTAGE") Then
                    dblASK_RATE = Val(.GetDataDisplay(iRow, "rate"))
                    dblVAT_CHARGE = Val(.GetDataDisplay(iRow, "VATPERCENTAGE"))

                    If dblASK_RATE > 0 And dblVAT_CHARGE > 0 Then
                        dblRATE = dblASK_RATE * (dblVAT_CHARGE + 100) / 100
                    End If

                End If

            End With

        Catch ex As Exception
            Exceptions(ex.Message, "CalculateNetRate")
        End Try

        Return dblRATE

    End Function
#Region "HOT KEYS"

    ''' <summary>
    ''' Enter (character 13) is turned into a Tab so the operator can move through the fields with
    ''' Enter. TXT_TARIF and TXT_REFAC do the same below.
    ''' </summary>
    Private Sub cmb_co_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles cmb_co.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TXT_TARIF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TXT_TARIF.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Selecting all the text on entry means the first typed key replaces it and leaves one
    ''' character. A single character is what makes TextChanged open the account lister.
    ''' </summary>
    Private Sub TXT_REFAC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_REFAC.Enter

        TXT_REFAC.SelectAll()

    End Sub

    Private Sub TXT_REFAC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TXT_REFAC.KeyPress
        If Asc(e.KeyChar) = 13 Then

            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Empty text clears the Tag. Exactly one character opens the account lister, filtered by that
    ''' character and by txt_MainAc.Tag. The first returned row sets the Tag, the displayed name and
    ''' REFERENCE_ACCOUNT, and then focus moves on. Longer text does nothing. Setting Text to the
    ''' chosen name fires this handler again, and a name longer than one character falls into
    ''' neither branch.
    ''' </summary>
    Private Sub TXT_REFAC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_REFAC.TextChanged

        With TXT_REFAC
            Dim iTable As New DataTable

            Try
                If .Text.Length = 0 Then
                    .Tag = 0
                ElseIf .Text.Length = 1 Then

                    Dim iEntry As New accountLister.listerfrm

                    iTable = iEntry.LoadLister(MdiParent, 0, TXT_REFAC.Text, "0", _CompanyID, conn, , Val(txt_MainAc.Tag), , , 0, , , , False)

                    If iTable.Rows.Count > 0 Then

                        TXT_REFAC.Tag = iTable.Rows(0).Item("TrnasID")
                        TXT_REFAC.Text = iTable.Rows(0).Item("Account")
                        REFERENCE_ACCOUNT = Val(TXT_REFAC.Tag)

                    Else
                        ' With no match the Tag is reset to 0, and REFERENCE_ACCOUNT keeps its
                        ' previous value.
                        TXT_REFAC.Tag = 0
                    End If

                    SendKeys.Send("{TAB}")

                End If
            Catch ex As Exception
                Exceptions(ex.Message, "FireLister : Reference")
            Finally
                iTable.Dispose()
            End Try
        End With

    End Sub


    ''' <summary>
    ''' Enter in the barcode box loads the catalogue designs, while other keys are typed normally.
    ''' </summary>
    Private Sub TXT_BARCODE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_BARCODE.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LoadCatalogueDesigngs()
        End If
    End Sub

    Private Sub TXT_BARCODE_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_BARCODE.TextChanged

    End Sub

    Private Enum EumRefresh As Integer
        All = 1
        EntryType = 2
        ItemList = 3
        Broker = 4
        Transporter = 5
        Haste = 6
    End Enum

    ''' <summary>
    ''' Every field of orderitems, ordervh and pbillgrd is an Integer, including date-like and
    ''' text-like names such as chdt, billdt and remarks.
    ''' </summary>
    Public Structure orderitems
        Dim srno, selects, challan, items, billid, uid, bpcs, bqty, rate, pcs, qty, itemcode, _
        PER, CUT, PUR_BILL_ID, COLORCODE As Integer
    End Structure

    Public Structure ordervh
        Dim srno, selects, challan, chdt, party, menu, billid, clear, accode As Integer
    End Structure

    Public Structure pbillgrd
        Dim SrNo, sel, voucher, billno, billdt, party, Gross, menu, billid, color, accode, _
        trsporter, desti, broker, brokerid, haste, remarks, dhara, packrate As Integer
    End Structure
End Class
