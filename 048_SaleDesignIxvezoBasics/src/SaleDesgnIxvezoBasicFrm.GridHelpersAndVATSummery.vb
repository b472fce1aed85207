' Keeps the sale pad's item grid (flx_Entry) and its one-row totals grid (flx_ETotals) computed,
' and turns the grid into an item-wise tax table that two save routines post. The lines flow in a
' fixed order: EvaluatateFormulaAndTotals fills each row's formula columns and column totals, and
' SetSummeryColumns writes the hidden GROSSAMT and VATAMT columns. VATSummery then reads those
' columns and rebuilds ITEMWISE_VAT_TABLE, which SaveItemwise_AL and SaveGARRETRAItemwise_AL both
' read, so it must run before either of them. Voucher reservations are held under Me.Tag:
' AutoGenerations sets it, and MoveToBill and FormClosing release it. The misc grid, the design
' list and the account list are driven by their own keyboard handlers.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

' Members this form's pieces call but none of them declares. Most are the same helpers as in the
' sibling entry forms (salereturnfrm, SaleChallanForm, salesfrm); the rest are worked out from
' their callers here.
Partial Public Class SaleDesgnIxvezoBasicFrm

    ''' <summary>
    ''' Passes the call and the caller's connection straight to Services, with no change to the
    ''' result.
    ''' </summary>
    Private Function GetEPTMasterEntries(ByVal EPTTransID As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        Return Services.GetEPTMasterEntries(EPTTransID, mysqlConn)
    End Function

    ''' <summary>
    ''' Passes the call straight to Services in the same way; the DataSet is returned as Services
    ''' builds it.
    ''' </summary>
    Private Function GetEPTemplateData(ByVal MasterTemplateID As Integer, ByVal mysqlConn As MySqlConnection) As DataSet
        Return Services.GetEPTemplateData(MasterTemplateID, mysqlConn)
    End Function

    ''' <summary>
    ''' Recomputes the formula columns of row mRow left to right (formulas are packed in
    ''' Cols(i).UserData as TrnasID|Editable|ShowSum|ColFormula|ShowInBill) and rebuilds the total
    ''' of every column whose ShowSum is "1".
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        ' Holds the current column's UserData split on "|". Index 1 is the Editable flag, 2 is
        ' ShowSum and 3 is the formula, so a UserData with fewer than four parts throws here and
        ' the Catch skips every column after it.
        Dim ALvFromulaParts() As String = Nothing
        Me.Cursor = Cursors.WaitCursor
        Try
            With flx_Entry
                ' Starts at column 1 because column 0 holds the serial numbers that SetGrdSrNos
                ' writes. Columns are visited left to right, so a value written to an earlier
                ' column in this pass is already in the grid when a later column's formula is
                ' evaluated.
                For count As Integer = 1 To (.Cols.Count - 1)
                    ' Hidden columns and columns without UserData are left alone entirely, and
                    ' their totals cell is not touched either.
                    If .Cols(count).Visible AndAlso Not IsNothing(.Cols(count).UserData) Then
                        ALvFromulaParts = .Cols(count).UserData.ToString.Split("|")
                        If ALvFromulaParts(3).Trim.Length > 0 Then
                            ' A formula that starts with "IIF{" (in any case) goes to the decision
                            ' evaluator and takes precedence over the special handling of the Rate
                            ' and Amount columns.
                            If Mid(ALvFromulaParts(3), 1, 4).ToUpper = "IIF{" Then
                                .Item(mRow, count) = EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, ALvFromulaParts(3))
                            ElseIf .Cols(count).Name.ToUpper = "RATE" Then
                                .Item(mRow, count) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, count, txtmsk_Date.Text), "0.00")
                            ElseIf .Cols(count).Name.ToUpper = "AMOUNT" Then
                                ' Amount is computed only while Rate is above zero; otherwise it
                                ' is zeroed only when the column is not editable.
                                If Val(.Item(mRow, "Rate")) > 0 Then
                                    .Item(mRow, count) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, ALvFromulaParts(3), "", 0, 0, False), "0.00")
                                ElseIf ALvFromulaParts(1) = "0" Then
                                    .Item(mRow, count) = 0
                                End If
                            Else
                                .Item(mRow, count) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, ALvFromulaParts(3), "", 0, 0, False), "0.00")
                            End If
                        ' Without a formula, only a column named Rate gets a value; any other
                        ' formula-less column keeps what was typed.
                        ElseIf .Cols(count).Name.ToUpper = "RATE" Then
                            .Item(mRow, count) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, count, txtmsk_Date.Text), "0.000")
                        End If
                        ' The total is rebuilt from zero over every row rather than adjusted, so
                        ' changes made to other rows since the last pass are also reflected. For
                        ' example, rows holding 10.5 and 4.25 in a totals column formatted "0.00"
                        ' give "14.75"; empty cells count as 0 through Val.
                        If ALvFromulaParts(2) = "1" Then
                            flx_ETotals.Item(0, count) = 0.0
                            For grcnt As Integer = 1 To (.Rows.Count - 1)
                                flx_ETotals.Item(0, count) = Format(Val(flx_ETotals.Item(0, count)) + Val(.Item(grcnt, count)), flx_ETotals.Cols(count).Format)
                            Next
                        Else
                            ' Columns without ShowSum "1" get an empty totals cell rather than a
                            ' zero.
                            flx_ETotals.Item(0, count) = ""
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' After an error, the remaining columns of this row are not evaluated and their totals
            ' keep their old values.
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            ALvFromulaParts = Nothing
            ' The cursor is restored in Finally so an error cannot leave it as the wait cursor.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the hidden GROSSAMT and VATAMT columns that VATSummery reads: the gross is the row's
    ''' amount and the tax is the gross at the row's VAT percentage, e.g. 1000 at 5% gives 50.
    ''' </summary>
    Private Sub SetSummeryColumns()
        Try
            With flx_Entry
                ' Missing columns are added to both grids together so that a column index means
                ' the same column in flx_Entry and flx_ETotals, which EvaluatateFormulaAndTotals
                ' relies on when it writes totals by index. The added columns are hidden.
                For Each cName As String In New String() {"GROSSAMT", "VATAMT"}
                    If Not SearchColumns(cName) Then
                        .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                        ' The column name is also written into header row 0, where the other
                        ' column headings sit.
                        .Item(0, .Cols.Count - 1) = cName
                        .Cols(.Cols.Count - 1).Name = cName : .Cols(.Cols.Count - 1).Visible = False
                        flx_ETotals.Cols(.Cols.Count - 1).Name = cName : flx_ETotals.Cols(.Cols.Count - 1).Visible = False
                    End If
                Next
                ' Every data row is refilled on each call, so the hidden columns always follow the
                ' current AMOUNT and VATPERCENTAGE.
                For i As Integer = 1 To .Rows.Count - 1
                    Dim gross As Double = IIf(SearchColumns("AMOUNT"), Val(.GetDataDisplay(i, "AMOUNT")), 0)
                    .Item(i, "GROSSAMT") = gross
                    ' The tax is rounded to two places per row before VATSummery adds rows up. For
                    ' example, 333.33 at 12.5% is 41.66625 and is stored as 41.67; an empty
                    ' VATPERCENTAGE gives 0 tax.
                    .Item(i, "VATAMT") = Math.Round(gross * Val(.GetDataDisplay(i, "VATPERCENTAGE")) / 100, 2)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetSummeryColumns")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the party's own rate (and discount, where the pad has one) of every item on this
    ''' bill in party_item_trans, replacing what was kept for that party and item before.
    ''' </summary>
    Private Sub ManagePartWiseItemDataSub()
        Try
            With flx_Entry
                For i As Integer = 1 To .Rows.Count - 1
                    ' Lines without a positive item code, such as blank lines, are not kept.
                    If Val(.GetDataDisplay(i, "ITEMCODE")) <= 0 Then Continue For
                    ' Deleting before inserting leaves one kept row per party, item and company.
                    ' If the same item appears twice on the bill, the later line wins, because its
                    ' delete removes what the earlier line inserted.
                    Using cmd As New MySqlCommand("DELETE FROM party_item_trans WHERE acid=@acid AND itemcode=@itemcode AND companyid=@coid;", conn)
                        cmd.Parameters.AddWithValue("@acid", Val(txt_Account.Tag))
                        cmd.Parameters.AddWithValue("@itemcode", .GetDataDisplay(i, "ITEMCODE"))
                        cmd.Parameters.AddWithValue("@coid", _CompanyID)
                        cmd.ExecuteNonQuery()
                        ' The same command is reused for the INSERT, so the @acid, @itemcode and
                        ' @coid parameters added for the DELETE still apply; only the remaining
                        ' parameters are added here.
                        cmd.CommandText = "INSERT INTO party_item_trans (trnasid,acid,acgrpid,companyid,itemcode,itcode,itemname,rates,dis_perc) VALUES (@trnasid,@acid,@acgrpid,@coid,@itemcode,@itcode,@itemname,@rates,@disper);"
                        ' A fresh TrnasID is taken for each line just before its insert.
                        cmd.Parameters.AddWithValue("@trnasid", Services.GetMaxNo("party_item_trans", "TrnasID", "", conn))
                        cmd.Parameters.AddWithValue("@acgrpid", Val(Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), conn)))
                        cmd.Parameters.AddWithValue("@itcode", IIf(SearchColumns("ITCODE"), .GetDataDisplay(i, "ITCODE"), ""))
                        cmd.Parameters.AddWithValue("@itemname", IIf(SearchColumns("DESC1"), .GetDataDisplay(i, "DESC1"), ""))
                        cmd.Parameters.AddWithValue("@rates", Val(.GetDataDisplay(i, "RATE")))
                        cmd.Parameters.AddWithValue("@disper", IIf(SearchColumns("DISPER"), Val(.GetDataDisplay(i, "DISPER")), 0))
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End With
        Catch ex As Exception
            ' An error stops the loop, so lines after the failing one are not kept; the rows
            ' already replaced stay replaced.
            Exceptions(ex.Message, "ManagePartWiseItemDataSub")
        End Try
    End Sub

    ''' <summary>Keeps the bills of this menu (id, voucher and bill number) and their bill numbers.</summary>
    Private Sub RefreshExistedBills()
        Try
            ' Both dsBills and aListBill are replaced rather than appended to, so each call
            ' reflects only the current bills of this company and menu.
            dsBills = New DataSet
            Using adpt As New MySqlDataAdapter("SELECT TrnasID, VoucherNo, Bill FROM billmaster WHERE CoID=@coid AND MenuType=@mnutype ORDER BY VoucherNo;", conn)
                adpt.SelectCommand.Parameters.AddWithValue("@coid", _CompanyID)
                adpt.SelectCommand.Parameters.AddWithValue("@mnutype", _mnuType)
                adpt.Fill(dsBills)
            End Using
            aListBill = New ArrayList
            For Each r As DataRow In dsBills.Tables(0).Rows
                ' Bill numbers are stored trimmed and upper-cased, so a check against aListBill
                ' must normalise its input the same way.
                aListBill.Add(r("Bill").ToString.Trim.ToUpper)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshExistedBills")
        End Try
    End Sub

    ''' <summary>The reservations held under the form's Tag (a viewed bill's, a new voucher's) are given back on closing, as the sales pad does.</summary>
    Private Sub SaleDesgnIxvezoBasicFrm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Without an open connection nothing is released; the form still closes, because e.Cancel
        ' is not set.
        If conn Is Nothing OrElse conn.State <> ConnectionState.Open Then Exit Sub
        ' Releases the voucher reservation first and then the edit-mode reservations, both keyed
        ' on Me.Tag and _DSerial.
        Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
        Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
    End Sub

    Private Sub MoveNext()
        ' Uses ">" with ascending order to pick the nearest higher voucher. With vouchers 3, 5 and
        ' 8 and voucher 5 shown, this loads 8.
        MoveToBill(">", "ASC")
    End Sub

    Private Sub MovePrevious()
        ' Uses "<" with descending order to pick the nearest lower voucher. With vouchers 3, 5 and
        ' 8 and voucher 5 shown, this loads 3.
        MoveToBill("<", "DESC")
    End Sub

    ''' <summary>
    ''' Loads the bill of this menu whose voucher number comes next (or before) the one shown; when
    ''' there is none the form closes, as after any other update.
    ''' </summary>
    Private Sub MoveToBill(ByVal cmp As String, ByVal order As String)
        Try
            Dim billID As Object
            ' The cmp and order arguments are joined into the SQL text rather than passed as
            ' parameters; the only callers shown pass the fixed values ">"/"ASC" and "<"/"DESC".
            Using cmd As New MySqlCommand("SELECT TrnasID FROM billmaster WHERE CoID=@coid AND MenuType=@mnutype AND VoucherNo" & cmp & "@vno ORDER BY VoucherNo " & order & " LIMIT 1;", conn)
                cmd.Parameters.AddWithValue("@coid", _CompanyID)
                cmd.Parameters.AddWithValue("@mnutype", _mnuType)
                ' Val turns a non-numeric voucher box into 0. Next then finds the lowest voucher
                ' of the menu, and Previous finds none, which closes the form.
                cmd.Parameters.AddWithValue("@vno", Val(txt_VucherNo.Text))
                billID = cmd.ExecuteScalar()
            End Using
            ' ExecuteScalar gives Nothing when no row matches, and DBNull when the selected value
            ' is null; both count as "no bill here".
            If IsNothing(billID) OrElse IsDBNull(billID) Then
                Me.Close()
                Exit Sub
            End If
            ' The reservations of the bill shown so far are released before another bill is
            ' loaded, so they are not held on after the form moves on.
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            ' EditMode is set before loading so the load routines run in edit mode.
            EditMode = True
            ' AndAlso stops at the first load that fails, so the bill id and the Update caption
            ' are set only when the master, its lines and its add/less rows all loaded. The
            ' reservations released above are not taken back when a load fails.
            If LoadBillMaster(CInt(billID)) AndAlso LoadBillTransactions(CInt(billID)) AndAlso LoadBillAddLessTrasactions(CInt(billID)) Then
                txt_Bill.Tag = CInt(billID)
                btn_Save.Text = "&Update"
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "MoveToBill")
        End Try
    End Sub

    ''' <summary>
    ''' The bill date must fall in the company's accounting period; a valid date also becomes the
    ''' LR date.
    ''' </summary>
    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating
        ' A failed check only sets the error icon; e.Cancel is not set, so focus still leaves the
        ' box.
        If New GARRETRA.Validators.verify().ValidateTrasactionDate(txtmsk_Date.Text, _CompanyID, conn, _mnuType, True, False, True) = False Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid date.")
        Else
            ErrProvdr.SetError(txtmsk_Date, "")
            ' Cell (0, 3) of flx_Misc is the LR Date value cell that SetMiscInfoGrd seeds from the
            ' bill date, so a valid bill date keeps the two in step.
            flx_Misc.Item(0, 3) = txtmsk_Date.Text
        End If
    End Sub

    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        ' Enabled, z-order and visibility all follow Shows, so the hidden panel can neither cover
        ' nor block the controls beneath it.
        Me.pnl_MainProcess.Enabled = Shows
        If Shows = True Then
            Me.pnl_MainProcess.BringToFront()
        Else
            Me.pnl_MainProcess.SendToBack()
        End If
        Me.pnl_MainProcess.Visible = Shows
        ' Leaving ProText out clears the label.
        Me.lbl_ProText.Text = ProText
        ' DoEvents lets the panel paint before the caller continues with long work on the UI
        ' thread.
        Application.DoEvents()
    End Sub

    Private Function SearchColumns(ByVal fldName As String) As Boolean
        Dim funcret As Boolean = False
        For Cols As Integer = 0 To flx_Entry.Cols.Count - 1
            ' The match ignores case and surrounding spaces on both sides, and compares column
            ' Names, not captions; column 0 is included.
            If flx_Entry.Cols(Cols).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                funcret = True
                Exit For
            End If
        Next
        Return funcret
    End Function

    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            ' Only the first three letters of mDType are compared. "int…" maps to Int32, "dou…" to
            ' Double, "tin…" (as in tinyint) to Boolean, and anything else, such as "bigint",
            ' "varchar" or "date", to String.
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(System.Double)
                    ' The format gets one "0" per decimal place: pDecimals 3 gives "0.000", and 0
                    ' gives "0.".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    Private Function GetColCmbList(ByVal pfldName As String) As String
        ' Values are wrapped in pipes, so rows "A" and "B" give "|A|B|", and an empty result stays
        ' "|".
        Dim listStr As String = "|"
        Try
            For Each row As DataRow In Services.GetColComboList("btrans", pfldName, conn, _mnuType).Rows
                listStr = listStr & row(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            ' After an error, the values gathered so far are still returned.
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return listStr
    End Function

    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        Dim mRow As Integer = 0

        Try
            If flx.Rows.Count <= 1 Then Exit Try

            For mRow = 1 To (flx.Rows.Count - 1)
                ' Rows 1 to 9 are zero-padded so the numbers align: row 3 becomes "03.", and row
                ' 12 becomes "12.".
                flx.Item(mRow, 0) = IIf(mRow <= 9, "0" & mRow.ToString(), mRow.ToString) & "."
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        Dim mReturn As Boolean = False, mRow As Integer = 0

        Try
            ' A grid holding only its header row passes.
            If flx.Rows.Count = 1 Then
                mReturn = True
                Exit Try
            End If

            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    ' The item grid is always accepted here.
                    mReturn = True
                Case "flx_AddLess".ToUpper
                    With flx
                        For mRow = 1 To (.Rows.Count - 1)
                            ' Every add/less row needs both RateAmount and OnAmount present and
                            ' above zero. The first row that fails shows the warning and stops the
                            ' check, so only one message appears.
                            If IsDBNull(.Item(mRow, flxALCols.RateAmount)) Or IsDBNull(.Item(mRow, flxALCols.OnAmount)) Then
                                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                mReturn = False
                                Exit For
                            Else
                                If Val(.Item(mRow, flxALCols.RateAmount)) > 0 And Val(.Item(mRow, flxALCols.OnAmount)) > 0 Then
                                    mReturn = True
                                Else
                                    MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                    mReturn = False
                                    Exit For
                                End If
                            End If
                        Next
                    End With
            End Select

        Catch ex As Exception
            ' Any grid name other than these two, or an error, returns False, because mReturn
            ' starts False.
            Exceptions(ex.Message, "ValidateRow")
        End Try

        Return mReturn
    End Function

    ''' <summary>
    ''' Returns the next visible column to the right whose displayed back colour differs from
    ''' _bckColor. It returns -1 when none remains on a row that is not the last, and -2 when none
    ''' remains on the last row. For example, with columns 0 to 5, current column 3 and column 4
    ''' hidden, it returns 5 if column 5 is not painted _bckColor.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Dim ColCounter As Integer = -1
        Dim NextCounter As Integer = currentCol + 1
        Dim TOtalCols As Integer = 0
        Try
            With flxGrd
                ' Counts visible columns only; hidden columns may come before the editable ones.
                For C As Integer = 0 To .Cols.Count - 1
                    If .Cols(C).Visible = True Then
                        TOtalCols = TOtalCols + 1
                    End If
                Next
                ' Past the last column on a row that is not the last, the result is -1.
                If NextCounter > .Cols.Count - 1 AndAlso currentRow < .Rows.Count - 1 Then
                    Return ColCounter
                End If
                For Col As Integer = NextCounter To .Cols.Count - 1
                    If .Cols(Col).Visible = True Then
                        ' A cell painted _bckColor is treated as not editable; the heading style
                        ' of SetMiscInfoGrd uses the same colour.
                        If .GetCellRange(currentRow, Col, currentRow, Col).StyleDisplay.BackColor <> _bckColor Then
                            ColCounter = Col
                            Return ColCounter
                        End If
                    End If
                Next
                ' On the last row, reaching the end, including starting from the last column,
                ' gives -2 rather than -1.
                If currentRow = .Rows.Count - 1 Then
                    ColCounter = -2
                End If
            End With
        Catch ex As Exception
            Me.Exceptions(ex.Message, "FindNextEditableCol")
        End Try
        Return ColCounter
    End Function

    Private Sub FocusToColumn()
        With flx_Entry
            .Select()
            .Focus()
            ' In barcode entry the cursor starts on ITCODE, falling back to column 1 when that
            ' column does not exist (FindColumn below 0); otherwise it starts on DESC1.
            If BARCODE_ENTRY = False Then
                .Col = FindColumn("desc1")
            Else
                .Col = IIf(FindColumn("itcode") < 0, 1, FindColumn("itcode"))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds ITEMWISE_VAT_TABLE as one row per tax rate and add/less head from the item grid. Tax-free lines are
    ''' collected under their own TAX_LESS row. ITEMWISE_VAT_POSTING is set only when at least one
    ''' grid line carries tax: a bill of tax-free lines alone posts its net amount.
    ''' </summary>
    Private Sub VATSummery()

        Dim vdr As DataRow
        Dim vdt As New DataTable
        Dim vdro As New DataTable
        Dim VSFilter As DataRow()
        Dim GROSSAMT As Double
        Dim VATAMt As Double
        Dim ITVAT As Double
        Dim vatrowno As Integer
        Dim viteminsert As DataRow
        Try
            ' The flag is cleared first, so an error or a bill without taxed lines leaves it
            ' False.
            ITEMWISE_VAT_POSTING = False
            With ITEMWISE_VAT_TABLE
                ' Reset drops both rows and columns; the schema is then rebuilt identically in the
                ' working table vdt so rows can be moved across column by column.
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
                For i As Integer = 1 To .Rows.Count - 1
                    ITVAT = Val(.GetDataDisplay(i, "VATPERCENTAGE"))
                    ' Lines without a description or without a positive item code add nothing to
                    ' the summary.
                    If .GetDataDisplay(i, "DESC1").Trim.Length > 0 Then
                        If Val(.GetDataDisplay(i, "ITEMCODE")) > 0 Then
                            If ITVAT > 0 Then

                                ' A taxed line with its own add/less head is recorded under that
                                ' head with kind "VAT". Integer.Parse throws on an empty AL_AC_ID,
                                ' which ends the whole summary through the Catch.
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
                                        vdr("AL_ID") = Integer.Parse(flx_Entry.GetDataDisplay(i, "AL_ID"))
                                        vdr("AL_AC_ID") = Integer.Parse(flx_Entry.GetDataDisplay(i, "AL_AC_ID"))
                                        .Rows.Add(vdr)
                                    End With
                                Else
                                    ' A taxed line without its own head takes the head and kind of
                                    ' the first line at the same percentage that has a non-zero
                                    ' AL_ID, but keeps its own amounts. For example, if row 1 is
                                    ' 5% with head 7 and row 2 is 5% without a head, row 2 is
                                    ' recorded under head 7. A rate with no headed line adds
                                    ' nothing.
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
                                                Exit For
                                            End If
                                        End If

                                    Next

                                End If
                            Else

                                ' A tax-free line goes under the TAX_LESS description with AL_ID
                                ' -999 and POST "0", and its VATAMT is set equal to its gross.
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

            ' The grouped table is built only when at least one collected line has a positive
            ' rate. Otherwise ITEMWISE_VAT_TABLE stays empty, even if TAX_LESS lines were
            ' collected.
            If vdt.Select("VATPERCENTAGE > 0").Length > 0 Then

                ITEMWISE_VAT_POSTING = True
                ITEMWISE_VAT_TABLE.Clear()

                ' Distinct combinations of the key columns give one output row each; CAL_BILL_AMT
                ' is not a key and is taken from the first matching line.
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
                    If VSFilter.Length > 0 Then
                        For VatFCTR As Integer = 0 To VSFilter.Length - 1
                            GROSSAMT = GROSSAMT + Val(VSFilter(VatFCTR)("GROSSAMT"))
                            VATAMt = VATAMt + Val(VSFilter(VatFCTR)("VATAMT"))
                        Next
                        With ITEMWISE_VAT_TABLE
                            viteminsert = ITEMWISE_VAT_TABLE.NewRow
                            viteminsert("AL_DESC") = VSFilter(0)("AL_DESC")
                            viteminsert("VATPERCENTAGE") = VSFilter(0)("VATPERCENTAGE")
                            ' Sums are rounded once more after adding, since each per-line value
                            ' was already rounded in SetSummeryColumns.
                            viteminsert("GROSSAMT") = Math.Round(GROSSAMT, 2)
                            viteminsert("VATAMT") = Math.Round(VATAMt, 2)
                            viteminsert("KIND") = VSFilter(0)("KIND")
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
            Exceptions(ex.Message, "VATSummery")
        Finally
            vdr = Nothing
            ' Only the working tables are disposed; ITEMWISE_VAT_TABLE is kept for the save
            ' routines.
            vdt.Dispose()
            vdro.Dispose()
            VSFilter = Nothing
            viteminsert = Nothing
        End Try
    End Sub

    Private Function SaveItemwise_AL(ByVal NewBillMasterTransID As Integer) As Boolean
        ' Starts True, so an empty ITEMWISE_VAT_TABLE commits an empty transaction and returns
        ' True.
        SaveItemwise_AL = True
        Dim SettCmd As MySqlCommand = Nothing
        Dim SettTrans As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            SettCmd = conn.CreateCommand
            ' All rows go into one transaction, so a failure on any row rolls back every row
            ' inserted before it.
            SettTrans = conn.BeginTransaction()
            SettCmd.CommandTimeout = conn.ConnectionTimeout
            SettCmd.CommandType = CommandType.StoredProcedure
            SettCmd.CommandText = "Insert_bill_add_less_trans"
            SettCmd.Transaction = SettTrans
            With SettCmd
                For Each row As DataRow In ITEMWISE_VAT_TABLE.Rows
                    .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                    .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                    .Parameters.AddWithValue("pSrNo", 0)
                    ' The description is cut to its first 35 characters.
                    .Parameters.AddWithValue("pDescription", Mid(row("AL_DESC"), 1, 35))
                    .Parameters.AddWithValue("pRateAmount", row("VATPERCENTAGE"))
                    .Parameters.AddWithValue("pOnAmount", row("GROSSAMT"))
                    .Parameters.AddWithValue("pAmount", row("VATAMT"))
                    .Parameters.AddWithValue("pRemark", "")
                    ' The output amount depends on the kind: additive kinds give gross plus tax,
                    ' so 300 and 15 give 315; LESS, RGP and RGB give 285; any other kind gives 0.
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
                    ' POST values "1" and "0" pass through unchanged, and anything else is sent as
                    ' "-1".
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
                    .Parameters.Clear()
                Next
            End With
        Catch ex As Exception
            SaveItemwise_AL = False
            Exceptions(ex.Message, "SaveItemwise_AL")
        Finally
            ' Commit or rollback is chosen in Finally from the result flag, after the Catch has
            ' set it to False on any error.
            If SaveItemwise_AL Then
                SettTrans.Commit()
            Else
                SettTrans.Rollback()
            End If
            SettCmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Function SetMiscInfoGrd() As Boolean
        Dim bReturn As Boolean = False
        Dim objrange As C1.Win.C1FlexGrid.CellRange
        Dim sty_Trans, sty_LRNo, sty_LrDt, sty_CaseNo, sty_Cases, sty_Weight, sty_Fright, sty_Desty As C1.Win.C1FlexGrid.CellStyle

        Try
            Dim _new_font As New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)
            Me.Cursor = Cursors.WaitCursor
            With flx_Misc
                'creating new styles
                Dim sty_Entry As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Entry")

                ' Captions use _bckColor, the colour that FindNextEditableCol treats as not
                ' editable.
                Dim sty_fixed As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Heading")
                sty_fixed.BackColor = _bckColor
                sty_fixed.Font = _new_font

                sty_Trans = .Styles.Add("Trans")
                sty_LRNo = .Styles.Add("LRNo")
                sty_LrDt = .Styles.Add("LrDt")
                sty_CaseNo = .Styles.Add("CaseNo")
                sty_Cases = .Styles.Add("Cases")
                sty_Weight = .Styles.Add("Weight")
                sty_Fright = .Styles.Add("Fright")
                sty_Desty = .Styles.Add("Desty")

                'setting grid properties
                .Rows.Count = 2 : .Rows.Fixed = 0
                .Cols.Count = 8 : .Cols.Fixed = 0

                .Item(0, 0) = "LR No." : .Item(0, 2) = "LR Date" : .Item(0, 4) = "Case No." : .Item(0, 6) = "Transporter"
                .Item(1, 0) = "Weight" : .Item(1, 2) = "Freight" : .Item(1, 4) = "Cases" : .Item(1, 6) = "Destination"

                For ColIndx As Integer = 0 To .Cols.Count - 1
                    Select Case ColIndx
                        Case 0, 2, 4, 6
                            .Cols(ColIndx).Style = sty_fixed
                            .Cols(ColIndx).Width = 100
                        Case Else
                            ' Widths follow the screen width: from 800 to 999 value columns are 85
                            ' wide and the last is 127; anything else, including below 800 and
                            ' from 1000 to 1023, gets 100 and 307.
                            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                                If ColIndx = 7 Then
                                    .Cols(ColIndx).Width = 127
                                Else
                                    .Cols(ColIndx).Width = 85
                                End If
                            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then  ' 1024*768 option
                                If ColIndx = 7 Then
                                    .Cols(ColIndx).Width = 307
                                Else
                                    .Cols(ColIndx).Width = 100
                                End If
                            Else    ' 1280*1024 option
                                If ColIndx = 7 Then
                                    .Cols(ColIndx).Width = 307
                                Else
                                    .Cols(ColIndx).Width = 100
                                End If
                            End If
                    End Select
                Next

                For rowIndx As Integer = 0 To .Rows.Count - 1
                    For colIndx As Integer = 0 To .Cols.Count - 1
                        If rowIndx = 0 Then
                            Select Case colIndx
                                Case 1
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_LRNo.DataType = GetType(String)
                                    sty_LRNo.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_LRNo
                                    .Item(rowIndx, colIndx) = ""
                                Case 3
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    ' The LR Date cell is typed as Date, shown as dd/MM/yyyy, and
                                    ' starts as the bill date; txtmsk_Date_Validating later copies
                                    ' each valid bill date into it.
                                    sty_LrDt.DataType = GetType(Date)
                                    sty_LrDt.Format = "dd/MM/yyyy"
                                    sty_LrDt.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_LrDt
                                    .Item(rowIndx, colIndx) = txtmsk_Date.Text
                                Case 5
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_CaseNo.DataType = GetType(String)
                                    sty_CaseNo.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_CaseNo
                                    .Item(rowIndx, colIndx) = ""
                                Case 7
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Trans.DataType = GetType(String)
                                    sty_Trans.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Trans
                                    .Item(rowIndx, colIndx) = ""
                            End Select
                        ElseIf rowIndx = 1 Then
                            Select Case colIndx
                                Case 1
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Cases.DataType = GetType(String)
                                    sty_Cases.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Cases
                                    .Item(rowIndx, colIndx) = ""
                                Case 3
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Weight.DataType = GetType(String)
                                    sty_Weight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Weight
                                    .Item(rowIndx, colIndx) = ""
                                Case 5
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Fright.DataType = GetType(String)
                                    sty_Fright.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Fright
                                    .Item(rowIndx, colIndx) = ""
                                Case 7
                                    objrange = .GetCellRange(rowIndx, colIndx)
                                    sty_Desty.DataType = GetType(String)
                                    sty_Desty.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                    objrange.Style = sty_Desty
                                    .Item(rowIndx, colIndx) = ""
                            End Select
                        End If
                    Next
                Next

            End With

            ' True is returned only when the whole layout was built without error.
            bReturn = True

        Catch ex As Exception
            Call Exceptions(ex.Message, "SetMiscInfoGrd")
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return bReturn
    End Function

    Private Sub AutoGenerations()
        ' The generated string is split on ";" into the voucher number, the bill number and a
        ' reservation id, in that order.
        Dim Gen() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, _CompanyID, conn).Split(";"c)
        If Gen.Length > 0 Then
            GeneratedBill = Gen(1)
            txt_VucherNo.Text = Gen(0)
            txt_Bill.Text = GeneratedBill
            ' The reservation id becomes Me.Tag, which FormClosing and MoveToBill release.
            Me.Tag = Integer.Parse(Gen(2))
            Me.Text = "New Sale Bill of " & _mnuName & " [ Voucher " & Gen(0) & " ]"
        Else
            Exceptions("Could not generate Voucher Number at this time." + vbCrLf + "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub

    ''' <summary>
    ''' It is used to  save  into the tables for garretra.
    ''' </summary>
    ''' <returns>False if exceptions and true when everything is OK.</returns>
    ''' <remarks></remarks>
    Private Function SaveGARRETRAItemwise_AL(ByVal mBillMasterID As Integer) As Boolean
        ' Starts True so a bill with no rows to post succeeds. A failed posting leaves it False
        ' while later rows are still posted.
        SaveGARRETRAItemwise_AL = True
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For Each R As DataRow In ITEMWISE_VAT_TABLE.Rows
                    ' Only rows with POST "1" are posted, so the TAX_LESS row of tax-free lines is
                    ' never posted here.
                    If R("POST").ToString = "1" Then
                        ' Additive kinds pass True in the argument after _AcYear, and other kinds
                        ' pass False. GCESS is in this list but not in SaveItemwise_AL's, so a
                        ' GCESS row is additive here but gets an output amount of 0 there.
                        Select Case R("KIND").ToString.ToUpper
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", _
                                 "STAX", "INTEREST", "IGST", "SGST", "CGST", "GCESS", "TCS"
                                ' The only difference between the branches is the argument after
                                ' SINGLE_ACCOUNT_POSTING: "0" rows pass 0, other rows pass 1 when
                                ' SINGLE_ACCOUNT_POSTING is True and 0 otherwise. VATSummery
                                ' always sets CAL_BILL_AMT to "1".
                                If R("CAL_BILL_AMT") = "0" Then
                                    SaveGARRETRAItemwise_AL = SaveGARRETRAItemwise_AL And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                            R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING, 0, _
                                                            False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)

                                Else
                                    SaveGARRETRAItemwise_AL = SaveGARRETRAItemwise_AL And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                            R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING = True, 1, 0), _
                                                            False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)
                                End If

                            Case Else
                                If R("CAL_BILL_AMT") = "0" Then
                                    SaveGARRETRAItemwise_AL = SaveGARRETRAItemwise_AL And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                           R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING, 0, _
                                                           False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)

                                Else
                                    SaveGARRETRAItemwise_AL = SaveGARRETRAItemwise_AL And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), R("AL_AC_ID"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                           R("VATAMT"), flx_Misc_Defalt(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, "0", _UserID, "", Date.Parse("26/05/1979"), "0", R("AL_ID"), R("VATPERCENTAGE"), R("GROSSAMT"), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING = True, 1, 0), _
                                                           False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)
                                End If
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            SaveGARRETRAItemwise_AL = False
            Exceptions(ex.Message, "SaveGARRETRAItemwise_AL")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The DESG column's editor: what is typed finds the design in the design list (shown under the
    ''' cell), Up/Down move in it, Enter takes the design into the row, Escape hides the list.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        ' Emptying the editor does not search or hide the list; the list opens on the first typed
        ' character.
        If txt_GrdEditor.Text.Trim.Length = 0 Then Exit Sub
        If pnl_ItemList.Visible = False Then ShowDesignLister(True)
        ' The search looks in the DESIGN column from row 1, ignoring case, without requiring a
        ' full match and without wrapping. When nothing is found, Row becomes -1, so Enter then
        ' takes nothing.
        flx_designList.Row = flx_designList.FindRow(txt_GrdEditor.Text.Trim, 1, flx_designList.Cols("DESIGN").Index, False, False, False)
    End Sub

    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        With flx_designList
            Select Case e.KeyCode
                Case Keys.Down
                    e.Handled = True
                    ' Handled stops the caret from moving in the editor. Movement stops at the
                    ' last row and at row 1, since row 0 is the header.
                    If .Row < .Rows.Count - 1 Then .Row += 1
                Case Keys.Up
                    e.Handled = True
                    If .Row > 1 Then .Row -= 1
                Case Keys.Enter
                    ' Enter takes a design only while a data row is selected.
                    If .Row > 0 Then SelectDesign()
                Case Keys.Escape
                    ShowDesignLister(False)
            End Select
        End With
    End Sub

    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave
        ' Leaving the editor always hides the list, whether or not a design was taken.
        ShowDesignLister(False)
    End Sub

    ''' <summary>
    ''' The picked design fills the row: the design, its id and image, its quality (item code and
    ''' name) and, where the row has none yet, the design's rate (also as the account item rate the
    ''' pad works the rate out from, as the sales pad sets it), cut and per.
    ''' </summary>
    Private Sub SelectDesign()
        Dim r As Integer = flx_designList.Row
        Dim row As Integer = flx_Entry.Row
        ' The design, its id and its image come from the selected list row.
        flx_Entry(row, "DESG") = flx_designList(r, "DESIGN")
        flx_Entry(row, "DESIGN_ID") = flx_designList(r, "TRNASID")
        flx_Entry(row, "DESIGN_IMG") = flx_designList(r, "IMAGE")
        ' The design's QUALITYID becomes the line's item code.
        flx_Entry(row, "ITEMCODE") = flx_designList(r, "QUALITYID")
        If SearchColumns("DESC1") Then flx_Entry(row, "DESC1") = flx_designList(r, "ITEMNAME")
        ' A value is filled only where the cell is empty or 0, so a rate already typed is kept.
        ' Each column is checked on its own: with RATE 110 and ACITEMRATE 0, only ACITEMRATE takes
        ' the list's RATE, for example 120.
        For Each col As String In {"RATE", "ACITEMRATE", "CUT", "PER"}
            If SearchColumns(col) AndAlso Val(flx_Entry.GetDataDisplay(row, col)) = 0 Then flx_Entry(row, col) = flx_designList(r, If(col = "ACITEMRATE", "RATE", col))
        Next
        ' The editor text is set to the design name so the edit committed from the editor carries
        ' the name and not the partial text typed.
        txt_GrdEditor.Text = flx_designList(r, "DESIGN").ToString
        ShowDesignLister(False)
        DP_ADD_IMAGES(row)
    End Sub

    ''' <summary>
    ''' An edited line: a typed rate is its account item rate (from which the pad works the rate out,
    ''' as in the sales return pad), then the line's formulas, the totals and the net amount.
    ''' </summary>
    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        ' The account item rate is copied before evaluating, so the formulas already see the new
        ' value.
        If flx_Entry.Cols(e.Col).Name.Trim.ToUpper = "RATE" AndAlso SearchColumns("ACITEMRATE") Then flx_Entry(e.Row, "ACITEMRATE") = flx_Entry(e.Row, "RATE")
        EvaluatateFormulaAndTotals(e.Row)
        CalculateNETAmount(True)
    End Sub

    ''' <summary>
    ''' The account boxes: typing opens the account list (txt_Account_TextChanged), Up/Down move in
    ''' it, Enter takes the account (SelectAccount), Escape hides the list.
    ''' </summary>
    Private Sub txt_Account_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Account.KeyDown, txt_MainAc.KeyDown, txt_delivery.KeyDown
        ' One handler serves three boxes, and sender decides which box receives the selected
        ' account.
        With flx_AccList
            Select Case e.KeyCode
                Case Keys.Down
                    e.Handled = True
                    If .Row < .Rows.Count - 1 Then .Row += 1
                Case Keys.Up
                    e.Handled = True
                    If .Row > 1 Then .Row -= 1
                Case Keys.Enter
                    ' Enter takes an account only while the list is shown and a data row is
                    ' selected.
                    If pnl_AccList.Visible AndAlso .Row > 0 Then SelectAccount(CType(sender, TextBox))
                Case Keys.Escape
                    ShowAccountLister(False)
            End Select
        End With
    End Sub

    ''' <summary>Previous and Next load the bill of the voucher before or after the one shown.</summary>
    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        MovePrevious()
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        MoveNext()
    End Sub

End Class
