' Builds a per-VAT-rate summary of the item lines in the entry grid into ITEMWISE_VAT_TABLE, then
' writes that summary to the database as item-type add/less rows through a stored procedure.
' SaveItemwise_AL reads only ITEMWISE_VAT_TABLE, so it depends on VATSummery having filled it, and
' it needs the id of a bill master record that is already saved. ITEMWISE_VAT_POSTING tells other
' form code whether the summary has any rows. The file also computes a VAT-inclusive rate for one
' grid row, and it handles Enter-key navigation and the reference-account lookup on header
' controls.
Imports MySql.Data.MySqlClient
Imports accountLister
Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

    '----ONLY FOR ADDLESS COLUMNS IN GRID
    Structure AddLessCols
        ''' <summary>
        ''' Every field is an Integer, one for each add/less grid column named in the comment above.
        ''' </summary>
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
    End Structure
    ''' <summary>
    ''' Groups Integer fields named after the columns of an order or challan selection list.
    ''' </summary>
    Structure ordervh
        Dim SrNo2 As Integer
        Dim selects As Integer
        Dim challan As Integer
        Dim ChallanDate As Integer
        Dim party As Integer
        Dim menu As Integer
        Dim billid As Integer
        Dim clear As Integer
        Dim accode As Integer
    End Structure
    ''' <summary>
    ''' Groups Integer fields named after the columns of the item lines in that order selection.
    ''' </summary>
    Structure orderitems
        Dim srno As Integer
        Dim selects As Integer
        Dim challan As Integer
        Dim items As Integer
        Dim billid As Integer
        Dim uid As Integer
        Dim bpcs As Integer
        Dim bqty As Integer
        Dim rate As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim itemcode As Integer
        Dim PER As Integer
        Dim CUT As Integer
        Dim PUR_BILL_ID As Integer
        Dim COLORCODE As Integer
    End Structure

    ''' <summary>
    ''' Groups Integer fields named after the columns of a bill selection list, including transport,
    ''' broker and packing details.
    ''' </summary>
    Structure pbillgrd
        Dim SrNo As Integer
        Dim Selected As Integer
        Dim voucher As Integer
        Dim billno As Integer
        Dim billdt As Integer
        Dim party As Integer
        Dim Gross As Integer
        Dim menu As Integer
        Dim billid As Integer
        Dim color As Integer
        Dim accode As Integer
        Dim trsporter As Integer
        Dim desti As Integer
        Dim broker As Integer
        Dim brokerid As Integer
        Dim haste As Integer
        Dim remarks As Integer

        Dim dhara As Integer
        Dim packrate As Integer
    End Structure

    ''' <summary>
    ''' The members are numbered from 1, so a default of 0 matches none of them.
    ''' </summary>
    Private Enum EumRefresh
        All = 1
        EntryType = 2
        ItemList = 3
        Broker = 4
        Transporter = 5
        Haste = 6
    End Enum

#Region "    Accounting Integration    "

    ''' <summary>
    ''' Collects every qualifying item row into a scratch table, with the add/less account it should
    ''' post to. It then groups those rows by VAT percentage into ITEMWISE_VAT_TABLE, one row per
    ''' rate, with summed gross and VAT amounts.
    ''' </summary>
    Private Sub VATSummery()
        Dim vVATRow As DataRow
        Dim vVATTable As New DataTable
        Dim vVATTable1 As New DataTable
        Dim vVATRows As DataRow()
        Dim vVATSUM As Double
        Dim vVATNET As Double
        Dim vVATPer As Double
        Dim nRow As DataRow
        Try
            ' The flag is cleared first so that it stays False if no row qualifies or if an
            ' exception stops the method before the summary is built.
            ITEMWISE_VAT_POSTING = False
            With ITEMWISE_VAT_TABLE
                ' Reset drops both rows and columns, so the schema is rebuilt on every call. Both
                ' tables get the same columns so that the summary can copy fields across by name.
                .Reset()
                vVATTable.Reset()
                .Columns.Add("AL_DESC", GetType(System.String))
                vVATTable.Columns.Add("AL_DESC", GetType(System.String))

                .Columns.Add("VATPERCENTAGE", GetType(System.Double))
                vVATTable.Columns.Add("VATPERCENTAGE", GetType(System.Double))

                .Columns.Add("GROSSAMT", GetType(System.Double))
                vVATTable.Columns.Add("GROSSAMT", GetType(System.Double))

                .Columns.Add("VATAMT", GetType(System.Double))
                vVATTable.Columns.Add("VATAMT", GetType(System.Double))

                .Columns.Add("KIND", GetType(System.String))
                vVATTable.Columns.Add("KIND", GetType(System.String))

                ' CAL_BILL_AMT and POST are kept as strings; SaveItemwise_AL later matches POST
                ' against the text "1" and "0".
                .Columns.Add("CAL_BILL_AMT", GetType(System.String))
                vVATTable.Columns.Add("CAL_BILL_AMT", GetType(System.String))

                .Columns.Add("POST", GetType(System.String))
                vVATTable.Columns.Add("POST", GetType(System.String))

                .Columns.Add("AL_ID", GetType(System.Int32))
                vVATTable.Columns.Add("AL_ID", GetType(System.Int32))

                .Columns.Add("AL_AC_ID", GetType(System.Int32))
                vVATTable.Columns.Add("AL_AC_ID", GetType(System.Int32))
            End With
            With flx_Entry
                ' Starts at 1, skipping grid row 0.
                For vRow As Integer = 1 To .Rows.Count - 1
                    vVATPer = Val(.GetDataDisplay(vRow, "VATPERCENTAGE"))
                    ' A row counts only when it has a non-blank description, an item code above
                    ' zero and a VAT rate above zero.
                    If .GetDataDisplay(vRow, "DESC1").Trim.Length > 0 Then
                        If Val(.GetDataDisplay(vRow, "ITEMCODE")) > 0 Then
                            If vVATPer > 0 Then
                                ' A row that carries its own add/less id is copied as it is.
                                If Val(.GetDataDisplay(vRow, "AL_ID")) > 0 Then
                                    With vVATTable
                                        vVATRow = .NewRow
                                        vVATRow("AL_DESC") = flx_Entry.GetDataDisplay(vRow, "AL_DESC").Trim.ToUpper
                                        vVATRow("VATPERCENTAGE") = Val(flx_Entry.GetDataDisplay(vRow, "VATPERCENTAGE"))
                                        vVATRow("GROSSAMT") = Val(flx_Entry.GetDataDisplay(vRow, "GROSSAMT"))
                                        vVATRow("VATAMT") = Val(flx_Entry.GetDataDisplay(vRow, "VATAMT"))
                                        vVATRow("KIND") = flx_Entry.GetDataDisplay(vRow, "KIND").Trim.ToUpper
                                        vVATRow("CAL_BILL_AMT") = flx_Entry.GetDataDisplay(vRow, "CAL_BILL_AMT").Trim
                                        vVATRow("POST") = "1"
                                        ' Integer.Parse throws on a blank or non-numeric id. The
                                        ' Catch then reports the error, and the summary table is
                                        ' left with columns but no rows.
                                        vVATRow("AL_ID") = Integer.Parse(flx_Entry.GetDataDisplay(vRow, "AL_ID"))
                                        vVATRow("AL_AC_ID") = Integer.Parse(flx_Entry.GetDataDisplay(vRow, "AL_AC_ID"))
                                        .Rows.Add(vVATRow)
                                    End With
                                Else
                                    ' A row with no add/less id borrows the description, kind,
                                    ' bill flag and ids of the first grid row that has the same
                                    ' VAT rate and a nonzero id. The amounts still come from the
                                    ' current row. If no such row exists, the current row is left
                                    ' out of the summary.
                                    For vROW1 As Integer = 1 To flx_Entry.Rows.Count - 1
                                        ' The inner With block has already closed here, so the
                                        ' leading dot refers to flx_Entry.
                                        If Val(.GetDataDisplay(vROW1, "VATPERCENTAGE")) = vVATPer Then
                                            If Val(.GetDataDisplay(vROW1, "AL_ID")) <> 0 Then
                                                With vVATTable
                                                    vVATRow = .NewRow
                                                    vVATRow("AL_DESC") = flx_Entry.GetDataDisplay(vROW1, "AL_DESC").Trim.ToUpper
                                                    vVATRow("VATPERCENTAGE") = Val(flx_Entry.GetDataDisplay(vRow, "VATPERCENTAGE"))
                                                    vVATRow("GROSSAMT") = Val(flx_Entry.GetDataDisplay(vRow, "GROSSAMT"))
                                                    vVATRow("VATAMT") = Val(flx_Entry.GetDataDisplay(vRow, "VATAMT"))
                                                    vVATRow("KIND") = flx_Entry.GetDataDisplay(vROW1, "KIND").Trim.ToUpper
                                                    vVATRow("CAL_BILL_AMT") = flx_Entry.GetDataDisplay(vROW1, "CAL_BILL_AMT").Trim
                                                    vVATRow("POST") = "1"
                                                    vVATRow("AL_ID") = Integer.Parse(flx_Entry.GetDataDisplay(vROW1, "AL_ID"))
                                                    vVATRow("AL_AC_ID") = Integer.Parse(flx_Entry.GetDataDisplay(vROW1, "AL_AC_ID"))
                                                    .Rows.Add(vVATRow)
                                                End With
                                                ' Only the first matching row is used, so each item
                                                ' row adds at most one scratch row.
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

            If vVATTable.Rows.Count > 0 Then
                ITEMWISE_VAT_POSTING = True
                ' Reset already removed all rows, so Clear leaves only the empty schema before the
                ' grouped rows are added.
                ITEMWISE_VAT_TABLE.Clear()

                ' Distinct rows give one entry per rate; the totals below
                ' are then summed over every row with that rate.
                vVATTable1 = vVATTable.DefaultView.ToTable(True, "VATPERCENTAGE")
                For Each nRow In vVATTable1.Rows
                    vVATSUM = 0 'vVATSum=vatamt
                    vVATNET = 0 'vVATNet=grossamt
                    ' Example: scratch rows (5%, gross 100, VAT 5), (5%, 200, 10) and (12%, 50, 6)
                    ' give the two rates 5 and 12. The filter for 5 returns the first two rows.
                    vVATRows = vVATTable.Select("VATPERCENTAGE='" & nRow("VATPERCENTAGE") & "'")

                    If vVATRows.Length > 0 Then
                        For vRow As Integer = 0 To vVATRows.Length - 1
                            ' Continuing the example, the 5% group sums to gross 300 and VAT 15.
                            vVATNET += Val(vVATRows(vRow)("GROSSAMT"))
                            vVATSUM += Val(vVATRows(vRow)("VATAMT"))
                        Next

                        With ITEMWISE_VAT_TABLE
                            vVATRow = ITEMWISE_VAT_TABLE.NewRow
                            ' The text and id fields of a group come from its first scratch row,
                            ' so rows with the same rate but different accounts merge under the
                            ' first one's account.
                            vVATRow("AL_DESC") = vVATRows(0)("AL_DESC")
                            vVATRow("VATPERCENTAGE") = vVATRows(0)("VATPERCENTAGE")
                            ' Rounding is applied after summing, so each line's fractions add up
                            ' before being cut to 2 decimals.
                            vVATRow("GROSSAMT") = Math.Round(vVATNET, 2)
                            vVATRow("VATAMT") = Math.Round(vVATSUM, 2)
                            vVATRow("KIND") = vVATRows(0)("KIND")
                            vVATRow("CAL_BILL_AMT") = vVATRows(0)("CAL_BILL_AMT")
                            vVATRow("POST") = vVATRows(0)("POST")
                            vVATRow("AL_ID") = vVATRows(0)("AL_ID")
                            vVATRow("AL_AC_ID") = vVATRows(0)("AL_AC_ID")
                            .Rows.Add(vVATRow)
                        End With

                    End If
                Next
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "VATSummery")
        Finally
            ' The tables are disposed even on error; ITEMWISE_VAT_TABLE keeps whatever state it
            ' reached.
            vVATRow = Nothing
            vVATTable.Dispose()
            vVATTable1.Dispose()
            vVATRows = Nothing
            nRow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one add/less transaction per summary row, all under one transaction on the shared
    ''' connection. It returns True when every insert succeeds, and it also returns True with
    ''' nothing written when the summary is empty.
    ''' </summary>
    Private Function SaveItemwise_AL(ByVal NewBillMasterTransID As Integer) As Boolean
        Dim ret As Boolean = True
        Dim Comm As MySqlCommand = Nothing
        Dim Tran As MySqlTransaction = Nothing
        Try
            Cursor = Cursors.WaitCursor
            Comm = conn.CreateCommand
            Tran = conn.BeginTransaction
            ' The command timeout is set to the connection's timeout value.
            Comm.CommandTimeout = conn.ConnectionTimeout
            Comm.CommandType = CommandType.StoredProcedure
            Comm.CommandText = "Insert_bill_add_less_trans"
            Comm.Transaction = Tran

            With Comm
                For Each nRow As DataRow In ITEMWISE_VAT_TABLE.Rows
                    ' A new id is fetched through Services.GetMaxNo for each row, before that
                    ' row's insert.
                    .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                    .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                    ' The serial number is always 0 for these rows.
                    .Parameters.AddWithValue("pSrNo", 0)
                    ' The description is cut to its first 35 characters.
                    .Parameters.AddWithValue("pDescription", Mid(nRow("AL_DESC"), 1, 35))
                    .Parameters.AddWithValue("pRateAmount", nRow("VATPERCENTAGE"))
                    .Parameters.AddWithValue("pOnAmount", nRow("GROSSAMT"))
                    .Parameters.AddWithValue("pAmount", nRow("VATAMT"))

                    .Parameters.AddWithValue("pRemark", "")
                    ' Example with gross 300 and VAT 15: an add-type kind such as VAT or CGST
                    ' gives an output of 315, and LESS, RGP or RGB gives 285. Any other kind sends
                    ' 0.
                    Select Case nRow("KIND").ToString.Trim.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                            .Parameters.AddWithValue("pOutPutAmount", Val(nRow("GROSSAMT")) + Val(nRow("VATAMT")))
                        Case "LESS", "RGP", "RGB"
                            .Parameters.AddWithValue("pOutPutAmount", Val(nRow("GROSSAMT")) - Val(nRow("VATAMT")))
                        Case Else
                            .Parameters.AddWithValue("pOutPutAmount", 0)
                    End Select
                    .Parameters.AddWithValue("pALTransID", nRow("AL_ID"))
                    .Parameters.AddWithValue("pACTransID", nRow("AL_AC_ID"))
                    .Parameters.AddWithValue("pExpression", "")
                    .Parameters.AddWithValue("pBehavior", nRow("KIND"))
                    .Parameters.AddWithValue("pCalWithBill", nRow("CAL_BILL_AMT"))
                    .Parameters.AddWithValue("pSourceValue", "")
                    .Parameters.AddWithValue("pALOutPut", 0)

                    .Parameters.AddWithValue("pCompanyID", _CompanyID)

                    ' VATSummery always sets POST to "1", so the "0" and other branches apply only
                    ' to rows set some other way. A value other than "1" or "0" is sent as "-1".
                    Select Case nRow("POST").ToString.Trim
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
                    ' The parameters are cleared after each row; without this, the next row's
                    ' AddWithValue calls would add duplicate names.
                    .Parameters.Clear()

                Next
            End With
        Catch ex As Exception
            ' The first failing row ends the loop, so the rows after it are never attempted.
            ret = False
            Exceptions(ex.Message, "SaveItemwise_AL")
        Finally
            ' The commit runs only when every row succeeded; otherwise all rows are rolled back.
            If ret Then
                Tran.Commit()
            Else
                Tran.Rollback()
            End If
            Comm.Dispose()
            Cursor = Cursors.Default
        End Try
        Return ret
    End Function

#End Region

    ''' <summary>
    ''' Returns the row's rate, grossed up by its VAT percentage when the grid has a VATPERCENTAGE
    ''' column and both values are positive. Example: rate 200 with 5% gives 200 × 105 / 100 = 210.
    ''' Otherwise the plain rate is returned.
    ''' </summary>
    Private Function CalculateNetRate(ByVal iRow As Integer) As Double
        Dim vQty As Double = 0
        Dim vRate As Double = 0.0
        Dim vTDisc As Double = 0.0
        Dim VatPer As Double = 0.0

        Try
            With flx_Entry
                vRate = Val(.GetDataDisplay(iRow, "rate"))
                If SearchColumns("VATPERCENTAGE") = True Then                  ' If Set
                    ' vQty is loaded from the rate column, so the formula below scales the rate
                    ' itself.
                    vQty = Val(.GetDataDisplay(iRow, "rate"))
                    VatPer = Val(.GetDataDisplay(iRow, "VATPERCENTAGE"))
                    If vQty > 0 And VatPer > 0 Then
                        vRate = (vQty * (VatPer + 100)) / 100
                    End If
                End If
            End With

        Catch ex As Exception
            ' After an error, the value held in vRate so far is returned.
            Exceptions(ex.Message, "CalculateNetRate")
        End Try
        Return vRate
    End Function

    Private Sub cmb_co_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CompanyComboBox.KeyPress
        ' Character code 13 is Enter; it is turned into a Tab so that focus moves to the next
        ' control.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TXT_TARIF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_TARIF.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Enter here jumps straight to the salesman box instead of following the tab order.
            cmbSalesMan.Focus()
        End If
    End Sub
    Private Sub TXT_REFAC_Enter(sender As Object, e As EventArgs) Handles TXT_REFAC.Enter
        TXT_REFAC.SelectAll()
    End Sub
    Private Sub TXT_REFAC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_REFAC.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Clearing the text resets the account id to 0. Only the first typed character opens the
    ''' account lister, searching by that character. A match fills the text, the Tag id and
    ''' REFERENCE_ACCOUNT from the first returned row. With no match the id is set to 0.
    ''' </summary>
    Private Sub TXT_REFAC_TextChanged(sender As Object, e As EventArgs) Handles TXT_REFAC.TextChanged
        Dim dtbl As New DataTable
        Try
            If TXT_REFAC.Text.Length = 0 Then
                TXT_REFAC.Tag = 0
            ElseIf TXT_REFAC.Text.Length = 1 Then
                '================================ Accounting Under
                Dim objListerfrm As New listerfrm
                dtbl = objListerfrm.LoadLister(Me.MdiParent, 0, TXT_REFAC.Text, "0", _CompanyID, conn, 0, 0, 0, "", 0, False, False, "", False)
                If dtbl.Rows.Count > 0 Then
                    TXT_REFAC.Tag = dtbl.Rows(0).Item("TrnasID")
                    ' Setting Text raises this handler again; when the new text is longer than one
                    ' character, neither branch runs.
                    TXT_REFAC.Text = dtbl.Rows(0).Item("Account")
                    REFERENCE_ACCOUNT = TXT_REFAC.Tag
                Else
                    TXT_REFAC.Tag = 0
                End If
                ' Focus moves on after the lookup whether or not an account was found.
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , "FireLister : Reference")
        Finally
            dtbl.Dispose()
        End Try
    End Sub
    Private Sub cmb_co_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CompanyComboBox.SelectedIndexChanged
    End Sub
    Private Sub txtmsk_Date_Enter(sender As Object, e As EventArgs) Handles txtmsk_Date.Enter
        ' Sends Home on entry, so typing starts at the beginning of the masked date.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub cmbSalesMan_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbSalesMan.KeyDown
        ' Enter moves focus from the salesman box into the entry grid.
        If e.KeyCode = Keys.Enter Then
            flx_Entry.Select()
            flx_Entry.Focus()
        End If
    End Sub

End Class
