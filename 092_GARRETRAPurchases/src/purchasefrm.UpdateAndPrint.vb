' Saves changes to a purchase bill header, moves the cursor through the entry grids, and prints
' either the bill or its bundle barcodes. UpdateBillMaster gathers values from the text boxes, the
' flx_Misc and flx_Misc_Defalt grids and form-level amounts into one Update_Bill_Master stored
' procedure call, run inside a transaction on the shared conn. flx_Misc_Defalt_AfterEdit uses
' ShowPartyLister to fill rows 0 and 4 and stores each chosen TrnasID in that row's UserData,
' which UpdateBillMaster later reads as the broker and delivery codes. The print button picks
' PrintCall or PrintBundleBarcodes from an application option, and both take the bill id from
' txt_Bill.Tag.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing
Imports RaldaDor.Services
Imports GARRETRA.Options
Imports accountLister


Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    'for FOREIGN CURRENCY

    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean
        ' The result stays False unless ExecuteNonQuery and Commit both finish, because True is
        ' set before Commit and the Catch resets it if Commit throws.
        UpdateBillMaster = False
        Dim UpdateMasterCommand As MySqlCommand = Nothing
        Dim UpdateMasterTrans As MySqlTransaction = Nothing
        Try
            Cursor = Cursors.WaitCursor
            UpdateMasterCommand = conn.CreateCommand
            ' The transaction is opened on the form's shared connection, so conn must already be
            ' open; if it is not, BeginTransaction throws and the Catch reports it.
            UpdateMasterTrans = conn.BeginTransaction
            ' The command timeout reuses the connection's timeout value, in seconds.
            UpdateMasterCommand.CommandTimeout = conn.ConnectionTimeout
            UpdateMasterCommand.CommandType = CommandType.StoredProcedure
            UpdateMasterCommand.CommandText = "Update_Bill_Master"
            ' The command is enlisted in the transaction so that Commit or Rollback covers the
            ' stored procedure's writes.
            UpdateMasterCommand.Transaction = UpdateMasterTrans

            With UpdateMasterCommand
                ' The broker code comes from the UserData that flx_Misc_Defalt_AfterEdit stores on
                ' row 0; Val turns a missing value into 0.
                _BrokerCode = Val(Me.flx_Misc_Defalt.Rows(0).UserData)
                .Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pAcTrnasID", txt_Account.Tag)
                .Parameters.AddWithValue("pBill", txt_Bill.Text.ToUpper)
                .Parameters.AddWithValue("pChalln", txt_Challan.Text.ToUpper)
                ' If the masked date text cannot be parsed, Date.Parse throws and the whole update
                ' is rolled back. Dates are sent as yyyy/MM/dd strings.
                .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                .Parameters.AddWithValue("pTranportrCode", Me.Services.GetTransporterID(Me.flx_Misc(0, 7), Me.conn))
                .Parameters.AddWithValue("pHasteCode", Me.Services.GetHasteID(Me.flx_Misc_Defalt(1, 1), Me.conn))
                ' Mid(...,1,20) keeps at most the first 20 characters of the grid cell; the other
                ' Mid calls below cap their cells in the same way.
                .Parameters.AddWithValue("pLRNumber", Mid(Me.flx_Misc(0, 1), 1, 20))
                ' If the LR date cell does not hold a valid date, today's date is sent in its
                ' place.
                If IsDate(Me.flx_Misc(0, 3)) = True Then
                    .Parameters.AddWithValue("pLRDate", Date.Parse(Me.flx_Misc(0, 3)).ToString("yyyy/MM/dd"))
                Else
                    .Parameters.AddWithValue("pLRDate", Now.ToString("yyyy/MM/dd"))
                End If
                .Parameters.AddWithValue("pCaseNo", Mid(Me.flx_Misc(0, 5), 1, 20))
                .Parameters.AddWithValue("pNoOfCases", Mid(Me.flx_Misc(1, 5), 1, 10))
                .Parameters.AddWithValue("pWeight", Mid(Me.flx_Misc(1, 1), 1, 10))
                .Parameters.AddWithValue("pFreight", Mid(Me.flx_Misc(1, 3), 1, 10))
                .Parameters.AddWithValue("pDhara", Mid(flx_Misc_Defalt(2, 1), 1, 10))
                ' Pay days are sent as typed, while the due date below runs the same cell through
                ' Val.
                .Parameters.AddWithValue("pPayDays", Me.flx_Misc_Defalt(3, 1))
                .Parameters.AddWithValue("pRemarks", Mid(Me.flx_Misc_Defalt(5, 1), 1, 100).Trim)
                ' NET_AMOUNT is sent twice, here and again as pact_recamt.
                .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                .Parameters.AddWithValue("pOrderNo", 0)
                .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUpdatedUser", _UserID)
                .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))

                .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                .Parameters.AddWithValue("pGCODE", Me.Services.GetAccountPartyGroupID(txt_Account.Tag, Me.conn))
                .Parameters.AddWithValue("pEPTID", _EPTemplateID)
                .Parameters.AddWithValue("pGAmt", GetGrossAmt())
                ' The delivery code is the TrnasID that flx_Misc_Defalt_AfterEdit stores on row 4;
                ' it becomes 0 if nothing was picked.
                .Parameters.AddWithValue("pDelivery", Val(Me.flx_Misc_Defalt.Rows(4).UserData))
                ' A null cell becomes "". Mid runs before Trim, so leading spaces count toward the
                ' 50-character limit.
                .Parameters.AddWithValue("pDestination", Mid(IIf(IsNothing(Me.flx_Misc(1, 7)) = True, "", Me.flx_Misc(1, 7)), 1, 50).Trim.ToUpper)
                ' The due date is the bill date plus Val(pay days). For example, 30 gives a date
                ' 30 days after the bill date, and a blank cell gives 0, so the due date equals
                ' the bill date.
                .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(Me.flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", 0)
                .Parameters.AddWithValue("pchecker", "")
                .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", "")
                .Parameters.AddWithValue("plotno", "")
                .Parameters.AddWithValue("pterms", "")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                'FOR FOREIGN CURRENCY
                .Parameters.AddWithValue("pEXCNG_AMT", EXCNG_AMT)
                .Parameters.AddWithValue("pEXCNG_RATE", EXCNG_RATE)
                '------------------------------------------------------------------
                .Parameters.AddWithValue("pTAX_TYPE", IIf(Me.cmb_taxtype.Visible = True, Me.cmb_taxtype.Text, ""))
                .Parameters.AddWithValue("pINV_TYPE", IIf(Me.cmb_invtype.Visible = True, Me.cmb_invtype.Text, ""))
                .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                '------------------------------------------------------------------
                .ExecuteNonQuery()
                UpdateBillMaster = True
            End With
            UpdateMasterTrans.Commit()
        Catch ex As Exception
            UpdateBillMaster = False
            ' Rollback runs only when BeginTransaction got far enough to return a transaction.
            If UpdateMasterTrans IsNot Nothing Then UpdateMasterTrans.Rollback()
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            UpdateMasterCommand.Dispose()
            Cursor = Cursors.Default
        End Try

    End Function

    Private Sub AddNewItemQualityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.CreateNewItem(flx_Entry.Row)
    End Sub

#Region "KEY DOWN EVENTS"
    ''' <summary>
    ''' In the desc1 column, Enter or Space is re-sent as an Enter keystroke and nothing else is
    ''' done. In other columns, Enter moves to the column that FindNextEditableCol returns.
    ''' </summary>
    Private Sub flx_Entry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flx_Entry.KeyPress
        With flx_Entry
            If .Col = .Cols("desc1").Index Then
                If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 32 Then ' if its space:32, enter:13
                    SendKeys.Send("{ENTER}")
                End If
                Exit Sub
            End If

            If Asc(e.KeyChar) = 13 Then
                Dim icol As Integer = Me.FindNextEditableCol(flx_Entry, flx_Entry.Row, flx_Entry.Col)
                ' A result of -2 sends the cursor to desc1 on the next row, and a new row is
                ' appended first when the cursor is already on the last row.
                If icol = -2 Then
                    If flx_Entry.Row = flx_Entry.Rows.Count - 1 Then
                        .Row = .Rows.Add.Index
                        .Col = .Cols("desc1").Index
                    Else ' if the current row is not the last row, then select the first cell of the next row
                        .Row = Me.flx_Entry.Row + 1
                        .Col = .Cols("desc1").Index
                    End If
                ElseIf icol = -1 Then
                    InsertNewRowAtLast(flx_Entry)
                Else
                    .Col = icol
                End If
            End If
        End With

    End Sub
#End Region


    Private Sub RefreshItemQualityListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.RefreshAllData(EumRefresh.ItemList)
    End Sub


    ''' <summary>
    ''' Only the option value "0" prints the normal bill; any other value prints bundle barcodes.
    ''' Both paths take the bill id from txt_Bill.Tag.
    ''' </summary>
    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        If APP_OPTIONS.CO_BARCD_ON_BUNDLE = "0" Then 'NORMAL PRINT CALL
            Me.PrintCall(txt_Bill.Tag, False)
        Else
            Me.PrintBundleBarcodes(txt_Bill.Tag)
        End If

    End Sub

    ''' <summary>
    ''' A bill id of 0 means there is no saved bill to print, so the method returns at once.
    ''' Otherwise the user picks preview, layout, copies and printer in the print dialog, and those
    ''' choices are passed to frmPreview.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer, ByVal saving As Boolean)
        Dim dtPrintSettings As New DataTable
        Dim IsSaved As Boolean = False
        Dim VoucherNumber As Integer = 0
        Dim ChallanNumbers As String = ""
        Try
            If pbillid = 0 Then Exit Sub
            Cursor = Cursors.WaitCursor

            Using printDialogObj As printddialogfrm = New printddialogfrm(PRINTMODEL.Bill, "")
                printDialogObj.ShowMeNow(Me.MdiParent, _mnuType, _CompanyID, _AcYear, Nothing)
                ' Printing goes ahead only if the user did not cancel the print dialog.
                If printDialogObj.Cancelled = False Then

                    Dim rptPrint As frmPreview = New frmPreview(Services.GetDBPrefix)
                    If APP_OPTIONS.CO_PRNT_SHW_BAR_COD = "1" Then
                        ' The barcode joins bill id, voucher number, bill text, menu type and
                        ' company id with hyphens. For example, id 57, voucher 12, bill A1, type 3
                        ' and company 1 give 57-12-A1-3-1.
                        rptPrint.BarCodeValue = pbillid.ToString & "-" & txt_VucherNo.Text & "-" & txt_Bill.Text & "-" & Me._mnuType.ToString & "-" & Me._CompanyID.ToString
                    Else
                        rptPrint.BarCodeValue = ""
                    End If
                    rptPrint.CompanyID = _CompanyID
                    rptPrint.PrintPreview = printDialogObj.PrintPreview
                    rptPrint.TransactionID = pbillid
                    rptPrint.NetAmount = NET_AMOUNT
                    rptPrint.ReportLayout = printDialogObj.ReportLayOut
                    rptPrint.Copies = printDialogObj.Copies
                    rptPrint.InvoiceCaption = ""
                    rptPrint.PrinterName = printDialogObj.PrinterName
                    rptPrint.ChallanNumbers = ""
                    ' The Boolean result of Print is not acted on; both outcomes continue the same
                    ' way.
                    If rptPrint.Print(Me.MdiParent, PRINTMODEL.Bill, PRINTOPTION.NONE, Me.conn, Nothing, "", 0, 0, 0, False, "btrans", False) Then

                    End If
                End If
                Cursor = Cursors.Default
            End Using

            ' In edit mode, focus returns to the bill number box after printing.
            If EditMode = True Then
                txt_Bill.Select()
                txt_Bill.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            dtPrintSettings.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The bundle barcodes are first saved through _DATASERVER.SaveBundleBarcodes, and the print
    ''' dialog opens only if that save returns True. The bill id is also passed as an extra argument
    ''' to Print.
    ''' </summary>
    Private Sub PrintBundleBarcodes(ByVal billid As Integer)
        Try
            If billid <> 0 Then
                If _DATASERVER.SaveBundleBarcodes(billid, Me.conn) = True Then
                    Using printdialogobj As printddialogfrm = New printddialogfrm(PRINTMODEL.BundleBarcodes, "")
                        printdialogobj.ShowMeNow(Me.MdiParent, _mnuType, _CompanyID, _AcYear, Nothing)
                        If printdialogobj.Cancelled = False Then
                            Dim rptPrint As frmPreview = New frmPreview(Services.GetDBPrefix)
                            rptPrint.CompanyID = _CompanyID
                            rptPrint.PrintPreview = printdialogobj.PrintPreview
                            rptPrint.TransactionID = billid
                            rptPrint.NetAmount = NET_AMOUNT
                            rptPrint.ReportLayout = printdialogobj.ReportLayOut
                            rptPrint.Copies = printdialogobj.Copies
                            rptPrint.PrinterName = printdialogobj.PrinterName
                            If rptPrint.Print(Me.MdiParent, PRINTMODEL.BundleBarcodes, PRINTOPTION.NONE, Me.conn, Nothing, "", 0, billid, 0, False, "btrans", False) Then

                            End If
                        End If
                        Cursor = Cursors.Default
                    End Using
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrintBundleBarcodes")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataSet holding one table with one row. Each column is copied from a flx_Misc cell
    ''' taken from columns 1, 3 and 5 of rows 0 to 3, and empty cells become "". If an exception
    ''' occurs, the DataSet is returned without the table.
    ''' </summary>
    Private Function GetMiscInfo() As DataSet
        GetMiscInfo = New DataSet
        Dim PriContact As New DataTable
        Try
            'With pri contact
            PriContact.Columns.Add("BROKER", GetType(String)).ColumnName = "BROKER"
            PriContact.Columns.Add("TRANSPORTER", GetType(String)).ColumnName = "TRANSPORTER"

            PriContact.Columns.Add("HASTE", GetType(String)).ColumnName = "HASTE"
            PriContact.Columns.Add("LRNO", GetType(String)).ColumnName = "LRNO"

            PriContact.Columns.Add("LRDT", GetType(String)).ColumnName = "LRDT"
            PriContact.Columns.Add("CASENO", GetType(String)).ColumnName = "CASENO"

            PriContact.Columns.Add("NOCASES", GetType(String)).ColumnName = "NOCASES"
            PriContact.Columns.Add("WEIGHT", GetType(String)).ColumnName = "WEIGHT"

            PriContact.Columns.Add("FREIGHT", GetType(String)).ColumnName = "FREIGHT"
            PriContact.Columns.Add("DHARA", GetType(String)).ColumnName = "DHARA"

            PriContact.Columns.Add("PAYDAYS", GetType(String)).ColumnName = "PAYDAYS"
            PriContact.Columns.Add("REMARKS", GetType(String)).ColumnName = "REMARKS"

            Dim rowPriContact As DataRow = PriContact.NewRow
            rowPriContact("BROKER") = IIf(IsNothing(Me.flx_Misc(0, 1)) = True, "", Me.flx_Misc(0, 1))
            rowPriContact("TRANSPORTER") = IIf(IsNothing(Me.flx_Misc(0, 3)) = True, "", Me.flx_Misc(0, 3))
            rowPriContact("HASTE") = IIf(IsNothing(Me.flx_Misc(0, 5)) = True, "", Me.flx_Misc(0, 5))
            rowPriContact("LRNO") = IIf(IsNothing(Me.flx_Misc(1, 1)) = True, "", Me.flx_Misc(1, 1))

            rowPriContact("LRDT") = IIf(IsNothing(Me.flx_Misc(1, 3)) = True, "", Me.flx_Misc(1, 3))
            rowPriContact("CASENO") = IIf(IsNothing(Me.flx_Misc(1, 5)) = True, "", Me.flx_Misc(1, 5))

            rowPriContact("NOCASES") = IIf(IsNothing(Me.flx_Misc(2, 1)) = True, "", Me.flx_Misc(2, 1))
            rowPriContact("WEIGHT") = IIf(IsNothing(Me.flx_Misc(2, 3)) = True, "", Me.flx_Misc(2, 3))

            rowPriContact("FREIGHT") = IIf(IsNothing(Me.flx_Misc(2, 5)) = True, "", Me.flx_Misc(2, 5))
            rowPriContact("DHARA") = IIf(IsNothing(Me.flx_Misc(3, 1)) = True, "", Me.flx_Misc(3, 1))

            rowPriContact("PAYDAYS") = IIf(IsNothing(Me.flx_Misc(3, 3)) = True, "", Me.flx_Misc(3, 3))
            rowPriContact("REMARKS") = IIf(IsNothing(Me.flx_Misc(3, 5)) = True, "", Me.flx_Misc(3, 5))

            PriContact.Rows.Add(rowPriContact)

            GetMiscInfo.Tables.Add(PriContact)
        Catch ex As Exception
            Exceptions(ex.Message, "GetMiscInfo()")
        End Try
    End Function


#Region "flx_Misc_Defalt_AfterEdit"
    ''' <summary>
    ''' When row 5 is edited, focus moves to the first data cell of flx_Misc if its panel is
    ''' visible, or else to the save button. Rows 0 and 4 open the party lister with the typed text.
    ''' Every other row simply advances to column 1 of the next row.
    ''' </summary>
    Private Sub flx_Misc_Defalt_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc_Defalt.AfterEdit
        With flx_Misc_Defalt
            If e.Row = 5 Then
                If pnl_flxMic.Visible = True Then
                    flx_Misc.Focus()
                    flx_Misc.Col = 1
                    flx_Misc.Row = 0
                Else
                    btn_Save.Focus()
                End If
                Exit Sub
            End If

            If e.Row = 0 Then
                Dim dt As New DataTable
                Try
                    ' Row 0 asks the lister for brokers only, while row 4 below searches all
                    ' accounts. The chosen account name replaces the typed text, and its TrnasID
                    ' goes into the row's UserData.
                    dt = ShowPartyLister(.GetDataDisplay(e.Row, e.Col), True)
                    ' If nothing was chosen, the typed text and the earlier UserData are left
                    ' unchanged, but the cursor still moves to the next row.
                    If dt.Rows.Count > 0 Then
                        Me.flx_Misc_Defalt(e.Row, e.Col) = dt.Rows(0).Item("Account")
                        Me.flx_Misc_Defalt.Rows(e.Row).UserData = Val(dt.Rows(0).Item("TrnasID"))
                    End If
                    .Row = e.Row + 1
                Catch ex As Exception
                    Exceptions(ex.Message, "flx_Entry_AfterEdit : ShowPartyLister")
                Finally
                    dt.Dispose()
                End Try
            ElseIf e.Row = 4 Then
                Dim dt As New DataTable
                Try
                    dt = ShowPartyLister(.GetDataDisplay(e.Row, e.Col), False)
                    If dt.Rows.Count > 0 Then
                        Me.flx_Misc_Defalt(e.Row, e.Col) = dt.Rows(0).Item("Account")
                        Me.flx_Misc_Defalt.Rows(e.Row).UserData = Val(dt.Rows(0).Item("TrnasID"))
                    End If
                    .Row = e.Row + 1
                Catch ex As Exception
                    Exceptions(ex.Message, "flx_Entry_AfterEdit : ShowPartyLister")
                Finally
                    dt.Dispose()
                End Try

            Else
                .Row = e.Row + 1
                .Col = 1
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Returns the lister's result table. If the lister throws, an empty DataTable is returned, so
    ''' callers can test Rows.Count without a null check. The lister form is disposed after each
    ''' call.
    ''' </summary>
    Private Function ShowPartyLister(ByVal pPartyName As String, ByVal BrokerOnly As Boolean) As DataTable
        Dim result As New DataTable
        Dim lstr As New accountLister.listerfrm
        Try
            Cursor = Cursors.WaitCursor
            result = lstr.LoadLister(Me.MdiParent, listerfrm.ListerEnum.Account, pPartyName, COMPANY_DESIMALS_FORMAT, _CompanyID, conn, 0, "", listerfrm.BillEnum.NONE, "", listerfrm.BillStatEnum.NONE, False, False, _AcYear, BrokerOnly, True, False)
        Catch ex As Exception
            Exceptions(ex.Message, "ShowPartyLister")
        Finally
            lstr.Dispose()
            Cursor = Cursors.Default
        End Try
        Return result
    End Function


End Class
