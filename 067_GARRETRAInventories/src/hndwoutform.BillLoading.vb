' Loads a saved handwork outward challan into the form and moves between neighbouring vouchers.
' LoadBillMaster puts one header row into the text boxes, their Tags and the tooltip.
' LoadBillTransactions copies item rows into flx_Entry, using CompareEPTColumns to match data
' columns to grid columns by name, then recalculates each row. Both functions send any exception
' to Exceptions and return False. The Next and Previous handlers choose a voucher through
' GetNextVoucherID, store it in txt_bill.Tag, call the two release services for Me.Tag and then
' PrepareToLoadBill, so state is shared through form-level values such as MENU_TYPE, CONN and
' REF_ACCOUNT.
#Region "Imports"
Imports GARRETRA.Inventories.Enumerations
Imports GARRETRA.Inventories.PublicVariables
Imports GARRETRA.Inventories.Utilities
Imports GARRETRA.Inventories.GeneralFunctions
#End Region

Partial Public Class hndwoutform
    Inherits System.Windows.Forms.Form

#Region "Bill Loading and Saving "
    ''' <summary>
    ''' Returns True only after at least one row has been applied. With no rows the controls keep
    ''' their earlier values. If several rows come back, each one overwrites the same controls, so
    ''' the last row wins.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        LoadBillMaster = False
        Dim oTable As New DataTable
        Dim oDS As New DataSet
        Try
            oTable = Services.LoadBillMaster(BillTransID, MENU_TYPE, CONN).Tables(0)
            For Each Dr As DataRow In oTable.Rows
                ' Each field falls back to 0 or empty text when its column is DBNull, so a blank
                ' database value never reaches the control.
                txt_VucherNo.Text = IIf(IsDBNull(Dr("VoucherNo")), 0, Dr("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(Dr("MnuAcName")), "", Dr("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(Dr("mnuAcTransID")), 0, Dr("mnuAcTransID"))
                MENU_TYPE = IIf(IsDBNull(Dr("MenuType")), 0, Dr("MenuType"))
                txt_Account.Text = IIf(IsDBNull(Dr("AcName")), "", Dr("AcName"))
                txt_Account.Tag = IIf(IsDBNull(Dr("AcTrnasID")), 0, Dr("AcTrnasID"))
                txt_bill.Text = IIf(IsDBNull(Dr("Bill")), "", Dr("Bill"))
                txt_bill.Tag = IIf(IsDBNull(Dr("TrnasID")), 0, Dr("TrnasID"))

                ToolTipCtrl.SetTitle(Me.txt_Account, IIf(IsDBNull(Dr("party_address")), "", Dr("party_address")))
                ToolTipCtrl.SetToolTip(Me.txt_Account, IIf(IsDBNull(Dr("party_other_info")), "", Dr("party_other_info")))

                txtmsk_Date.Text = IIf(IsDBNull(Dr("BillDate")), "", Dr("BillDate"))
                ' A DBNull amount becomes 0 and is still shown in the company decimal format.
                txt_netamt.Text = CDec(IIf(IsDBNull(Dr("netamount")), 0, Dr("netamount"))).ToString(COMPANY_DESIMALS_FORMAT)
                txt_remarks.Text = IIf(IsDBNull(Dr("REMARKS")), "", Dr("REMARKS"))
                TXT_REVAL_DT.Text = IIf(IsDBNull(Dr("RMVTIME")), "", Dr("RMVTIME"))
                CMB_LOT_DESG.Text = IIf(IsDBNull(Dr("LOTNO")), "", Dr("LOTNO"))
                ' A missing due date, like a missing LR date below, defaults to today in
                ' dd/MM/yyyy form.
                TXT_DUE_DATE.Text = IIf(IsDBNull(Dr("duedate")), Now.Date.ToString("dd/MM/yyyy"), Dr("duedate"))
                TxtLRNO.Text = IIf(IsDBNull(Dr("LRNumber")), "", Dr("LRNumber"))
                TxtLrDate.Text = IIf(IsDBNull(Dr("LRDate")), Now.Date.ToString("dd/MM/yyyy"), Dr("LRDate"))
                TxtFreight.Text = IIf(IsDBNull(Dr("Freight")), "", Dr("Freight"))
                TxtWeight.Text = IIf(IsDBNull(Dr("Weight")), "", Dr("Weight"))
                TxtCaseNO.Text = IIf(IsDBNull(Dr("CaseNo")), "", Dr("CaseNo"))
                TxtCases.Text = IIf(IsDBNull(Dr("NoOfCases")), "", Dr("NoOfCases"))
                CmbTransport.Text = IIf(IsDBNull(Dr("TrnsName")), "", Dr("TrnsName"))
                txtBroker.Tag = IIf(IsDBNull(Dr("brokerid")), 0, Dr("brokerid"))
                txtBroker.Text = IIf(IsDBNull(Dr("brokername")), "", Dr("brokername"))
                txt_DevlTo.Text = IIf(IsDBNull(Dr("deliveryac")), "", Dr("deliveryac"))
                txt_DevlTo.Tag = IIf(IsDBNull(Dr("deliveryid")), 0, Dr("deliveryid"))

                ' Clears validation marks left over from an earlier bill or entry attempt.
                ErrProvdr.SetError(txt_MainAc, "") : ErrProvdr.SetError(txt_Account, "") : ErrProvdr.SetError(txt_bill, "") : ErrProvdr.SetError(txt_VucherNo, "")
                ErrProvdr.SetError(txtmsk_Date, "")
                ' REF_ACCOUNT changes only when REFACID is not blank. Otherwise the earlier value
                ' stays and is still passed to the combo on the next line.
                If IIf(IsDBNull(Dr("REFACID")), "", Dr("REFACID")).ToString.Trim.Length > 0 Then REF_ACCOUNT = IIf(IsDBNull(Dr("REFACID")), "0", Dr("REFACID"))
                CMB_REF_AC.SetEditValue(REF_ACCOUNT)
                Me.Text = "Edit Handwork Outward Challan " & txt_bill.Text & " [Voucher " & txt_VucherNo.Text & "]"

                LoadBillMaster = True
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            oTable.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Grid row 0 is the header, so data row n goes into grid row n+1. For example, 3 data rows set
    ''' Rows.Count to 4.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean

        LoadBillTransactions = False
        Dim oTable As New DataTable

        Dim i, j As Integer
        i = 0
        j = 0
        Try
            oTable = Services.LoadBillTransactions(BillTransID, CONN, _WRITE_TABLE).Tables(0)
            With flx_Entry
                ' Redraw stays off while cells are filled, and Finally turns it back on even after
                ' an error.
                .Redraw = False
                .Rows.Count = oTable.Rows.Count + 1
                For Each Row In oTable.Rows
                    i = i + 1
                    For Each Col In oTable.Columns
                        ' A data column with no matching grid column gets -1 and is skipped.
                        j = CompareEPTColumns(flx_Entry, Col.ColumnName)
                        If j >= 0 Then
                            If Col.ColumnName.ToUpper = "SrNo".ToUpper Then
                                ' SrNo is padded to three digits, so 7 becomes "007".
                                .Item(i, j) = Val(Row(Col.ColumnName)).ToString("000")
                            Else
                                .Item(i, j) = IIf(IsDBNull(Row(Col.ColumnName)), 0, Row(Col.ColumnName))
                            End If
                        End If
                    Next
                Next
                .Redraw = True
                ' Formulas and totals are worked out only after every row is filled, for each data
                ' row from 1 to Count-1.
                For k As Integer = 1 To .Rows.Count - 1
                    EvaluatateFormulaAndTotals(k)
                Next

                LoadBillTransactions = True

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            flx_Entry.Redraw = True
            oTable.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Returns the index of the first grid column whose Name matches ColumnName without regard to
    ''' case, or -1 when none matches.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ColumnName As String) As Integer

        CompareEPTColumns = -1
        Try
            With FlxGrd
                For i As Integer = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(i).Name.ToUpper Then
                        CompareEPTColumns = i
                        Exit For
                    End If
                Next

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try

    End Function

    Private Sub flx_Entry_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            ' Keeps each totals column the same width as the entry column with the same index, so
            ' each total stays lined up under its column.
            flx_ETotals.Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            Exceptions(ex.Message, "flx_Entry_AfterResizeColumn")
        End Try
    End Sub

    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        ' The button caption sets the mode. While it shows the New caption, a blank bill is
        ' prepared using REPEAT_PARTY_ACCOUNT instead of moving to another voucher.
        If btn_Next.Text = "&New [Ctrl+PgUp]" Then
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
        Else
            ' A result of 0 or less means there is no next voucher, and the form just reloads
            ' through PrepareToLoadBill.
            Dim NEXT_VCNUM As Integer = GetNextVoucherID(True)
            If NEXT_VCNUM > 0 Then
                txt_bill.Tag = NEXT_VCNUM
                Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
                PrepareToLoadBill()
                BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
                btn_Next.Focus()
            Else
                PrepareToLoadBill()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike Next, nothing is reloaded when there is no previous voucher.
    ''' BILL_MOVE_SELECTED_ACTION is set here before PrepareToLoadBill runs.
    ''' </summary>
    Private Sub btn_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Dim PREVIOUS_VCNUM As Integer = GetNextVoucherID(False)
        If PREVIOUS_VCNUM > 0 Then
            txt_bill.Tag = PREVIOUS_VCNUM
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
            btn_Previous.Focus()
        End If

    End Sub
#End Region

End Class
