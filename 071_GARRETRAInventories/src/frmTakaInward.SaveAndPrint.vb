' Moves a bill's add/less lines between the flx_AddLess grid and the database, and drives saving
' or updating a whole bill from the Save button. btn_Save_Click runs ValidateEntries and
' CheckALRates first. It then writes the bill master, its transactions, its add/less rows and the
' account copies in a fixed chain, where each step runs only if the one before it succeeded, and
' finishes by printing through PrintCall and resetting the form. LoadBillAddLessTrasactions and
' SaveBillAddLessTransactions share one encoding of the post-in-account check box as "1", "0" or
' "-1", so a saved grid reloads with the same check states. All database work uses the form's conn
' connection and _CompanyID.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Options
Imports GARRETRA.Printing
Imports GARRETRA.Common
Imports GARRETRA.Common.CommonConstants

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills flx_AddLess from the stored add/less rows of the given bill. Returns True on success,
    ''' including when there are no rows, and False after reporting any exception. Grid columns are
    ''' matched to table columns by name through CompareEPTColumns, and a table column with no
    ''' matching grid column (negative index) is skipped. Row 0 is the header, so data rows start at
    ''' 1.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        LoadBillAddLessTrasactions = False
        Dim ds As New DataSet
        ds = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn)
        Dim drw As DataRow
        Dim dcol As DataColumn
        Dim ind, colIndex As Integer
        Dim crg As C1.Win.C1FlexGrid.CellRange
        ind = 0
        colIndex = 0
        Dim arrVals() As String

        Dim tbl As New DataTable
        tbl = ds.Tables(0)
        Try

            ' With no stored rows, only the header row is kept, so lines left from a previously
            ' shown bill are cleared, and the load still counts as successful.
            If Not tbl.Rows.Count > 0 Then
                flx_AddLess.Rows.Count = 1
                LoadBillAddLessTrasactions = True
                Exit Function
            End If
            With flx_AddLess
                ' Redraw is switched off while the rows are filled and switched back on in
                ' Finally, so an exception part-way through cannot leave the grid frozen.
                .Redraw = False
                .Rows.Count = 1
                For Each drw In tbl.Rows
                    ' The first ';'-separated part of the expression decides below whether the
                    ' OnAmount cell is shaded. Split always returns at least one element, so
                    ' arrVals(0) exists even when the expression is empty.
                    arrVals = drw.Item("Expression").ToString.Split(";")
                    .Rows.Add()
                    ind = ind + 1
                    For Each dcol In tbl.Columns
                        colIndex = CompareEPTColumns(flx_AddLess, dcol.ColumnName)
                        If Not colIndex < 0 Then
                            If dcol.ColumnName.ToUpper = "SrNo".ToUpper Then
                                ' A null serial number falls back to the grid row index; either
                                ' way it is shown with two digits, e.g. 3 becomes "03".
                                .Item(ind, colIndex) = Val(IIf(IsDBNull(drw.Item(dcol.ColumnName)), ind, drw.Item(dcol.ColumnName))).ToString("00")
                            ElseIf dcol.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                ' Decodes the values SaveBillAddLessTransactions writes: "1" is
                                ' checked, "-1" means no check box at all with a shaded cell, and
                                ' any other value is unchecked.
                                If (drw.Item(dcol.ColumnName) = "1") Then
                                    .SetCellCheck(ind, colIndex, CheckEnum.Checked)
                                ElseIf drw.Item(dcol.ColumnName) = "-1" Then
                                    .SetCellCheck(ind, colIndex, CheckEnum.None)
                                    crg = .GetCellRange(ind, colIndex)
                                    crg.StyleNew.BackColor = _bckColor
                                Else
                                    .SetCellCheck(ind, colIndex, CheckEnum.Unchecked)
                                End If
                            ElseIf dcol.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                .Item(ind, colIndex) = IIf(IsDBNull(drw.Item(dcol.ColumnName)), 0, drw.Item(dcol.ColumnName))
                                crg = .GetCellRange(ind, colIndex)
                                crg.StyleNew.BackColor = _bckColor
                            ElseIf dcol.ColumnName.ToUpper = "Behavior".ToUpper Then
                                .Item(ind, colIndex) = IIf(IsDBNull(drw.Item(dcol.ColumnName)), "", drw.Item(dcol.ColumnName))
                                ' The OnAmount cell stays plain only when the expression begins
                                ' with OnAmount, compared without regard to case; any other first
                                ' part shades it.
                                If arrVals(0).ToUpper <> "OnAmount".ToUpper Then
                                    crg = .GetCellRange(ind, flxALCols.OnAmount)
                                    crg.StyleNew.BackColor = _bckColor
                                End If
                                ' Rows whose behavior is TDS also get their post-in-account cell
                                ' shaded.
                                If drw.Item(dcol.ColumnName).ToString.ToUpper = "tds".ToUpper Then
                                    crg = .GetCellRange(ind, flxALCols.PostInAC)
                                    crg.StyleNew.BackColor = _bckColor
                                End If
                            ElseIf dcol.ColumnName.ToUpper = "amount".ToUpper Then
                                ' Amounts are shown with three decimals, e.g. 12.5 becomes
                                ' "12.500", and a null amount becomes "0.000".
                                .Item(ind, colIndex) = Format(Val(IIf(IsDBNull(drw.Item(dcol.ColumnName)), 0, drw.Item(dcol.ColumnName))), "0.000")
                                crg = .GetCellRange(ind, colIndex)
                                crg.StyleNew.BackColor = _bckColor
                            Else
                                ' Any other matched column takes the stored value, with null
                                ' replaced by 0.
                                .Item(ind, colIndex) = IIf(IsDBNull(drw.Item(dcol.ColumnName)), 0, drw.Item(dcol.ColumnName))
                            End If
                        End If
                    Next
                Next
                .Redraw = True
                LoadBillAddLessTrasactions = True
            End With
        Catch ex As Exception
            LoadBillAddLessTrasactions = False
            Exceptions("" + ex.Message + "", "LoadBillAddLessTrasactions")
        Finally
            flx_AddLess.Redraw = True
            crg = Nothing
            ' The dataset and table are disposed here even after the early empty-table return,
            ' because Exit Function inside Try still runs Finally.
            ds.Dispose()
            tbl.Dispose()
            drw = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the grid row of the first add/less line whose TransID is above 0 but whose
    ''' rate/amount is zero, negative or non-numeric (Val gives 0), after warning the user. Returns
    ''' 0 when no such line exists. Row 0 is the header and is never checked, so the caller can
    ''' treat any value above 0 as a failure. An exception is reported and the row found so far is
    ''' returned.
    ''' </summary>
    Private Function CheckALRates() As Integer
        Dim errInd As Integer
        errInd = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For Rww As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(Rww, flxALCols.TransID)) > 0 Then
                        If Val(.Item(Rww, flxALCols.RateAmount)) <= 0 Then
                            MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            errInd = Rww
                            ' Stops at the first bad line, so only one warning is shown and that
                            ' row is the one returned.
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions("" + ex.Message + "", "CheckALRates")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        CheckALRates = errInd
    End Function


    ''' <summary>
    ''' Calls the field Validating handlers directly with no event args, so each one sets or clears
    ''' its ErrProvdr message, then reads those messages back in order. The first field with an
    ''' error makes the result False. After that, the entry grid must hold at least one item row and
    ''' the amount rule below must pass.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        ValidateEntries = True
        Try
            Call txt_MainAc_Validating(txt_MainAc, Nothing)
            Call txt_MainAc_Validating(txt_Account, Nothing)
            Call txt_Bill_Validating(txt_Bill, Nothing)
            Call txtmsk_Date_Validating(txtmsk_Date, Nothing)
            Call txt_VucherNo_Validating(txt_VucherNo, Nothing)
            If Not ErrProvdr.GetError(txt_Account) = "" Then
                ValidateEntries = False
            ElseIf Not ErrProvdr.GetError(txt_Bill) = "" Then
                ValidateEntries = False
            ElseIf Not ErrProvdr.GetError(txtmsk_Date) = "" Then
                ValidateEntries = False
            ElseIf Not ErrProvdr.GetError(txt_VucherNo) = "" Then
                ValidateEntries = False
            ElseIf Not flx_Entry.Rows.Count > 1 Then
                ValidateEntries = False
            Else
                ' A zero net amount is accepted outright. Otherwise, when the entry grid has a Qty
                ' column, the bill is rejected only if both the Qty total in flx_ETotals and
                ' ACTUAL_NET_AMOUNT are zero. For example, a Qty total of 0 with an actual net of
                ' 150 still passes.
                If NET_AMOUNT = 0 Then
                    ValidateEntries = True
                ElseIf Not FindColumn("Qty") < 0 Then
                    If Val(flx_ETotals.Item(0, "Qty")) = 0 And ACTUAL_NET_AMOUNT = 0 Then
                        ValidateEntries = False
                    End If
                Else
                    ValidateEntries = True
                End If
            End If
            Dim flx As C1.Win.C1FlexGrid.C1FlexGrid
            flx = flx_Misc
            flx = Nothing
        Catch ex As Exception
            ' Any exception during validation counts as invalid entries.
            ValidateEntries = False
            Exceptions(ex.Message, "ValidateEntries")
        End Try
    End Function
    ''' <summary>
    ''' Saves a new bill or updates the loaded one, depending on the button caption. Each write runs
    ''' only when the previous write returned success, and printing, refreshing and clearing the
    ''' form happen only after the last write succeeds.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If Not ValidateEntries() Then
                MessageBox.Show("Invalid entries found. Check the entries, including Item details.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Answering No to the TDS confirmation for this account and its add/less lines
            ' abandons the save before anything is written.
            If Services.TDSConfirmation(Val(txt_Account.Tag), flx_AddLess, conn) = DialogResult.No Then
                Exit Sub
            End If

            ' Both buttons are disabled so a save cannot be started twice or the form closed
            ' midway. Finally re-enables them on every exit, including the early returns below.
            btn_Save.Enabled = False
            btn_Close.Enabled = False

            ' A failing add/less line moves the grid cursor to its rate/amount cell so the user
            ' can correct it. Nothing has been written to the database at this point.
            Dim ALind As Integer = CheckALRates()
            If ALind > 0 Then
                flx_AddLess.Row = ALind
                flx_AddLess.Col = flxALCols.RateAmount
                Exit Sub
            End If
            ' Reloads the btrans table schema into SchemaDataTable when that field is already set.
            If Not IsNothing(SchemaDataTable) Then
                Dim ds As New DataSet
                ds = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn)
                SchemaDataTable = ds.Tables(0)
            End If

            ' This exact caption means a new bill. Any other caption means an update of the bill
            ' whose id is held in txt_Bill.Tag.
            If btn_Save.Text = "&Save [Ctrl+S]" Then
                ShowProcess(True, "Saving. Please wait..")
                ' SaveInBillMaster returns the new bill master id. A value of 0 or less means the
                ' master insert failed, and the form is closed after the failure is reported.
                Dim BillID As Integer = SaveInBillMaster(CInt(txt_Account.Tag), CInt(Me.Tag))
                If BillID > 0 Then
                    If SaveBillTransactions(BillID) Then
                        EditUpdate()
                        ' When the add/less save fails, that method has already reported its own
                        ' exception, so no further message is shown here and the form stays open.
                        If SaveBillAddLessTransactions(BillID) Then
                            If SaveGARRETRABillTransactions(BillID) Then
                                If SaveGARRETRAAddLessTransactions(BillID) Then
                                    ' Only after every table has been written are the takas saved,
                                    ' the bill printed, the lists refreshed, the voucher
                                    ' reservation released and the form prepared for the next bill
                                    ' with REPEAT_PARTY_ACCOUNT.
                                    Call SaveTakas(TAKAWISE_ENTRY, BillID)
                                    Call PrintCall(BillID, True)
                                    Call RefreshAllData(EumRefresh.ItemList)
                                    Call RefreshExistedBills()
                                    btn_Previous.Enabled = True
                                    Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSerial, Nothing)
                                    Call PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                Else
                                    MessageBox.Show("Could not save Bill Add/Less Data to Accounts.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Me.Close()
                                End If
                            Else
                                MessageBox.Show("Could not save Bill Data to Accounts.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Me.Close()
                            End If
                        End If
                    Else
                        Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions")
                        Me.Close()
                    End If
                Else
                    Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster")
                    Me.Close()
                End If
            Else
                ShowProcess(True, "Updating. Please wait..")
                ' Update mode rewrites the master row first, then calls Deldata with the same id
                ' before the transactions are saved again under that id.
                If UpdateBillMaster(CInt(txt_Bill.Tag)) Then
                    Deldata(CInt(txt_Bill.Tag))
                    If SaveBillTransactions(CInt(txt_Bill.Tag)) Then
                        EditUpdate()
                        ' In update mode, a failure in any of these later steps shows no message
                        ' here and leaves the form open.
                        If SaveBillAddLessTransactions(CInt(txt_Bill.Tag)) Then
                            If SaveGARRETRABillTransactions(CInt(txt_Bill.Tag)) Then
                                If SaveGARRETRAAddLessTransactions(CInt(txt_Bill.Tag)) Then
                                    Call SaveTakas(TAKAWISE_ENTRY, CInt(txt_Bill.Tag))
                                    Call PrintCall(CInt(txt_Bill.Tag), True)
                                    Call RefreshAllData(EumRefresh.ItemList)
                                    Call RefreshExistedBills()
                                    btn_Previous.Enabled = True
                                    Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSerial, Nothing)
                                    Call PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                End If
                            End If
                        End If
                    Else
                        Exceptions("Could not update Bill Transactions.", "SaveBillTransactions")
                        Me.Close()
                    End If
                Else
                    Exceptions("Could not update Bill Master.", "UpdateBillMaster")
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Save/UpdateCLK")
        Finally
            btn_Save.Enabled = True
            btn_Close.Enabled = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Prints the bill with the given id in the mode set by the company's TR_MIN_PRN_MODE option.
    ''' WINDOWS goes through the print dialog and frmPreview, DOS goes through the printer settings
    ''' rows for this menu, and any other mode prints nothing.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer, ByVal saving As Boolean)
        Dim tblSetDoccopies As New DataTable
        Dim bNoRowRFs As Boolean = False
        Dim Copies As Integer = 0
        Dim NetPrinter As String = ""
        Try
            ' A bill id of 0 or less skips printing entirely.
            If pbillid > 0 Then
                Using oGo As New GetOption(_CompanyID, _AcYear, conn, "defaultsas")
                    If oGo.TR_MIN_PRN_MODE.ToUpper = "WINDOWS" Then
                        Me.Cursor = Cursors.WaitCursor
                        Using tmpFrm As New printddialogfrm(Enumerations.PRINTMODEL.MILLINWARD, "")
                            tmpFrm.ShowMeNow(Me.MdiParent, _mnuType, _CompanyID, _AcYear, Nothing)
                            ' Nothing is printed when the print dialog is cancelled.
                            If Not tmpFrm.Cancelled Then
                                Dim frmPre As New frmPreview(Services.GetDBPrefix)
                                ' When bar codes are enabled, the value joins the bill id, voucher
                                ' number, bill number, menu type and company id with dashes. For
                                ' example, 57, "12", "A5", 3 and 1 give "57-12-A5-3-1".
                                If oGo.CO_PRNT_SHW_BAR_COD = "1" Then
                                    frmPre.BarCodeValue = pbillid.ToString + "-" + txt_VucherNo.Text + "-" + txt_Bill.Text + "-" + _mnuType.ToString() + "-" + _CompanyID.ToString()
                                Else
                                    frmPre.BarCodeValue = ""
                                End If
                                frmPre.CompanyID = _CompanyID
                                frmPre.PrintPreview = tmpFrm.PrintPreview
                                frmPre.TransactionID = pbillid
                                frmPre.NetAmount = NET_AMOUNT
                                frmPre.ReportLayout = tmpFrm.ReportLayOut
                                frmPre.Copies = tmpFrm.Copies
                                frmPre.InvoiceCaption = "DISPATCH CHALLAN"
                                frmPre.PrinterName = tmpFrm.PrinterName
                                ' Print receives the btrans table name together with the
                                ' transaction id, layout, copies and printer chosen in the dialog
                                ' set above.
                                If frmPre.Print(Me.MdiParent, Enumerations.PRINTMODEL.MILLINWARD, Enumerations.PRINTOPTION.None, conn, Nothing, "", 0, 0, 0, True, "btrans", False) Then
                                End If
                            End If

                            Me.Cursor = Cursors.Default
                        End Using
                    ElseIf oGo.TR_MIN_PRN_MODE.ToUpper = "DOS" Then
                        ' Settings rows are taken for the current company or for company 0, so
                        ' rows stored under 0 apply to every company. The menu name is upper-cased
                        ' before matching and is passed as a parameter.
                        Using da As New MySqlDataAdapter(" select * from settings where menu_descr = @menuDescr  and companyId  in ( " + _CompanyID.ToString + ", 0 ) ", conn)
                            da.SelectCommand.Parameters.AddWithValue("@menuDescr", _mnuName.ToString.ToUpper)
                            da.Fill(tblSetDoccopies)
                        End Using
                        If tblSetDoccopies.Rows.Count > 0 Then
                            Using tmpdialog As New Global.PrintDialog.dialogfrm
                                tmpdialog.ShowPrintDialog(Me.MdiParent, _mnuType, _CompanyID, tblSetDoccopies)
                                Copies = tmpdialog.GetCopies
                                NetPrinter = tmpdialog.GetFormat
                                Dim iBillCt As Integer
                                ' Each copy is printed by its own PrintSamples call, so a Copies
                                ' value of 0 prints nothing.
                                If Copies > 0 Then
                                    If NetPrinter <> "" Then
                                        For iBillCt = 1 To Copies
                                            Using tmpPrev As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                                                tmpPrev.nTransid = pbillid
                                                ' The chosen format is expected to look like
                                                ' "name(value)". For example, "Draft(PRN1)" splits
                                                ' on "(" into "Draft" and "PRN1)", the trailing ")"
                                                ' is cut off, and ShowMe receives "PRN1" first and
                                                ' "Draft" second. A format without "(" prints
                                                ' nothing for that copy.
                                                If NetPrinter.ToString.Split("(").Length > 1 Then
                                                    tmpPrev.ShowMe(NetPrinter.ToString.Split("(")(1).Substring(0, NetPrinter.ToString.Split("(")(1).Length - 1), NetPrinter.ToString.Split("(")(0), "", 0, 1, True)
                                                End If
                                            End Using
                                        Next
                                    Else
                                        bNoRowRFs = True
                                    End If
                                End If
                            End Using
                        Else
                            bNoRowRFs = True
                        End If
                        If bNoRowRFs Then
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "PrintCall")
        Finally
            tblSetDoccopies.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the stored add/less rows of the given bill with the grid's current lines. Existing
    ''' rows are removed first, then each grid row whose TransID is above 0 is inserted through the
    ''' Insert_bill_add_less_trans stored procedure. Returns True only when every insert finishes;
    ''' any exception is reported and gives False.
    ''' </summary>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        SaveBillAddLessTransactions = False
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Removing first lets the same method serve both new and updated bills, without
            ' duplicating rows when it runs again for the same id.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _CompanyID, conn, 0)
            Using NewSAACommand As New MySqlCommand("Insert_bill_add_less_trans", conn)
                NewSAACommand.CommandTimeout = conn.ConnectionTimeout
                NewSAACommand.CommandType = CommandType.StoredProcedure
                ' One command object is reused for every row, and its parameters are cleared after
                ' each execution so the next row does not add the same names again.
                For NewRow As Integer = 1 To flx_AddLess.Rows.Count - 1
                    If Val(flx_AddLess.Item(NewRow, flxALCols.TransID)) > 0 Then
                        ' A new TrnasID is fetched from GetMaxNo for each row, after the previous
                        ' row's insert has already run.
                        NewSAACommand.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                        NewSAACommand.Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                        NewSAACommand.Parameters.AddWithValue("pSrNo", flx_AddLess.Item(NewRow, flxALCols.SrNo))
                        ' The description is cut to its first 35 characters and the remark below
                        ' to 30. Mid is 1-based and returns the whole string when it is shorter.
                        NewSAACommand.Parameters.AddWithValue("pDescription", Mid(flx_AddLess.Item(NewRow, flxALCols.Description), 1, 35))
                        NewSAACommand.Parameters.AddWithValue("pRateAmount", flx_AddLess.Item(NewRow, flxALCols.RateAmount))
                        NewSAACommand.Parameters.AddWithValue("pOnAmount", flx_AddLess.Item(NewRow, flxALCols.OnAmount))
                        NewSAACommand.Parameters.AddWithValue("pAmount", flx_AddLess.Item(NewRow, flxALCols.ALAmount))
                        ' A null remark is stored as an empty string.
                        NewSAACommand.Parameters.AddWithValue("pRemark", IIf(IsDBNull(flx_AddLess.Item(NewRow, flxALCols.Remarks)), "", Mid(flx_AddLess.Item(NewRow, flxALCols.Remarks), 1, 30)))
                        NewSAACommand.Parameters.AddWithValue("pOutPutAmount", flx_AddLess.Item(NewRow, flxALCols.OutPut))
                        NewSAACommand.Parameters.AddWithValue("pALTransID", flx_AddLess.Item(NewRow, flxALCols.TransID))
                        NewSAACommand.Parameters.AddWithValue("pACTransID", flx_AddLess.Item(NewRow, flxALCols.ACTransID))
                        NewSAACommand.Parameters.AddWithValue("pExpression", flx_AddLess.Item(NewRow, flxALCols.Expression))
                        NewSAACommand.Parameters.AddWithValue("pBehavior", flx_AddLess.Item(NewRow, flxALCols.Behavior))
                        NewSAACommand.Parameters.AddWithValue("pCalWithBill", flx_AddLess.Item(NewRow, flxALCols.CalWithBill))
                        NewSAACommand.Parameters.AddWithValue("pSourceValue", flx_AddLess.Item(NewRow, flxALCols.SourceVal))
                        NewSAACommand.Parameters.AddWithValue("pALOutPut", flx_AddLess.Item(NewRow, flxALCols.Kind))
                        NewSAACommand.Parameters.AddWithValue("pCompanyID", _CompanyID)

                        ' The check state is written as "1" for checked, "0" for unchecked and
                        ' "-1" for a cell with no check box, which is what
                        ' LoadBillAddLessTrasactions decodes.
                        Select Case flx_AddLess.GetCellCheck(NewRow, flxALCols.PostInAC)
                            Case CheckEnum.Checked
                                NewSAACommand.Parameters.AddWithValue("pPostInAccount", "1")
                            Case CheckEnum.Unchecked
                                NewSAACommand.Parameters.AddWithValue("pPostInAccount", "0")
                            Case Else
                                NewSAACommand.Parameters.AddWithValue("pPostInAccount", "-1")
                        End Select
                        NewSAACommand.Parameters.AddWithValue("pTTYPE", "BILL")
                        ' recpay_id is read from the displayed text, so a blank or non-numeric
                        ' cell becomes 0 through Val.
                        NewSAACommand.Parameters.AddWithValue("precpay_id", Val(flx_AddLess.GetDataDisplay(NewRow, flxALCols.recpay_id)))
                        NewSAACommand.ExecuteNonQuery()
                        NewSAACommand.Parameters.Clear()
                    End If
                Next
            End Using
            SaveBillAddLessTransactions = True
        Catch ex As Exception
            SaveBillAddLessTransactions = False
            Exceptions("" + ex.Message + "", "SaveBillAddLessTransactions")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function


End Class
