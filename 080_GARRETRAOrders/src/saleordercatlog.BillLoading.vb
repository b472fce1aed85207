' Loads a saved sale order back into this form for editing. LoadBillMaster reads the header row
' from Services.LoadBillMaster and copies it into text boxes, the two misc grids and form-level
' fields. It then reserves the bill for editing, shows account balances and fetches broker text
' through GetBillBroker. LoadBillTransactions rebuilds flx_Entry from the line rows, using
' CompareEPTColumns to match each data column to a grid column by name, and then recalculates
' every row. Each loader reports errors through Exceptions and returns False unless it reaches the
' end of its work.
Imports GARRETRA.Common.My.Resources
Imports GARRETRA.Common.ModFunctions
Imports GARRETRA.Common.ModMessages
Imports GARRETRA.Common.SharedAmounts_Date
Imports GARRETRA.Common.ModTranDtls
Imports GARRETRA.Common.ModResources
Imports GARRETRA.Common.ModSysAccounts
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GARRETRA.Listers
Imports GARRETRA.Reports.Receipts
Imports GARRETRA.Common
Imports SAEncDec
Imports EPTEngineEv
Imports System.Linq
Imports GARRETRA.Reports.Common
Imports System.Drawing.Printing
Imports ExpressionEv
Imports GARRETRA.SmartAccounts.Sales.Estimate
Imports GARRETRA.Common.MyGlobals
Imports GARRETRA.ListerEx
Imports DevExpress
Imports DevExpress.XtraEditors
Imports SysAccounts.AccountLister
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region " Variable Declarations "

#End Region
#Region " Instance Declaration "

#End Region
    ''' <summary>
    ''' Returns True only if at least one header row is read without error. Each row overwrites the
    ''' same controls, so if several rows came back the last one would win.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        Dim Result As Boolean = False
        Dim ds As New DataSet
        ds = Services.LoadBillMaster(BillTransID, _mnuType, conn)
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim row As DataRow
        Try
            For Each row In dt.Rows
                txt_Bill.Tag = IIf(IsDBNull(row("TrnasID")), 0, row("TrnasID"))
                txt_VucherNo.Text = IIf(IsDBNull(row("VoucherNo")), 0, row("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(row("MnuAcName")), "", row("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(row("mnuAcTransID")), 0, row("mnuAcTransID"))
                ' These copies of the main account feed ShowCurrentBalances further down.
                _mnuMasterAcID = txt_MainAc.Tag
                _mnuAccountName = txt_MainAc.Text
                _mnuType = IIf(IsDBNull(row("MenuType")), 0, row("MenuType"))
                txt_Account.Text = IIf(IsDBNull(row("AcName")), "", row("AcName"))
                txt_Account.Tag = IIf(IsDBNull(row("AcTrnasID")), 0, row("AcTrnasID"))
                txt_Bill.Text = IIf(IsDBNull(row("Bill")), "", row("Bill"))
                txtmsk_Date.Text = IIf(IsDBNull(row("BillDate")), "", row("BillDate"))
                txt_pslipno.Text = IIf(IsDBNull(row("OrderNo")), "", row("OrderNo"))

                flx_Misc(0, 7) = IIf(IsDBNull(row("TrnsName")), "", row("TrnsName"))
                ' In flx_Misc_Defalt, column 1 holds the values, one per row: 0 broker, 1 haste, 2
                ' Dhara, 3 PayDays, 4 delivery account, 5 remarks. Rows 0 and 4 also keep their
                ' account ids in UserData.
                flx_Misc_Defalt(1, 1) = IIf(IsDBNull(row("HasteDesc")), "", row("HasteDesc"))

                flx_Misc(0, 1) = IIf(IsDBNull(row("LRNumber")), 0, row("LRNumber"))
                flx_Misc(0, 3) = IIf(IsDBNull(row("LRDate")), "", row("LRDate"))
                flx_Misc(0, 5) = IIf(IsDBNull(row("CaseNo")), "", row("CaseNo"))
                flx_Misc(1, 5) = IIf(IsDBNull(row("NoOfCases")), 0, row("NoOfCases"))
                flx_Misc(1, 1) = IIf(IsDBNull(row("Weight")), "", row("Weight"))
                flx_Misc(1, 3) = IIf(IsDBNull(row("Freight")), "", row("Freight"))
                flx_Misc(1, 7) = IIf(IsDBNull(row("Destination")), "", row("Destination"))

                'flx_Misc_Defalt
                flx_Misc_Defalt(2, 1) = IIf(IsDBNull(row("Dhara")), "", row("Dhara"))
                flx_Misc_Defalt(3, 1) = IIf(IsDBNull(row("PayDays")), "", row("PayDays"))
                flx_Misc_Defalt(5, 1) = IIf(IsDBNull(row("Remarks")), "", row("Remarks"))
                flx_Misc_Defalt(4, 1) = IIf(IsDBNull(row("DeliveryAC")), "", row("DeliveryAC"))
                flx_Misc_Defalt.Rows(4).UserData = IIf(IsDBNull(row("DeliveryID")), 0, row("DeliveryID"))
                flx_Misc_Defalt(0, 1) = IIf(IsDBNull(row("brokername")), "", row("brokername"))
                flx_Misc_Defalt.Rows(0).UserData = IIf(IsDBNull(row("brokerid")), 0, row("brokerid"))
                'TXT_TARIF
                TXT_TARIF.Text = IIf(IsDBNull(row("TARIFNO")), "", row("TARIFNO"))
                ' A blank or whitespace-only alias falls back to the account name. For example, an
                ' alias of "  " trims to length 0, so _PARTYNAME becomes txt_Account.Text.
                If IIf(IsDBNull(row("alias")), "", row("alias")).ToString.Trim.Length = 0 Then
                    _PARTYNAME = txt_Account.Text
                Else
                    _PARTYNAME = IIf(IsDBNull(row("alias")), txt_Account.Text, row("alias"))
                End If
                TXT_ALIAS.Text = _PARTYNAME
                _PARTYADD = IIf(IsDBNull(row("alias_add")), "", row("alias_add"))
                ' A missing lot number selects "TEAM 1" by default.
                cmb_team.Text = IIf(IsDBNull(row("lotno")), "TEAM 1", row("lotno"))
                pTAX_TYPE = IIf(IsDBNull(row("TAX_TYPE")), "", row("TAX_TYPE"))
                pINV_TYPE = IIf(IsDBNull(row("INV_TYPE")), "", row("INV_TYPE"))
                ' NetAmount is shown and stored with two decimals, so 1234.5 is displayed as
                ' "Amount : 1234.50". NET_AMOUNT holds the value parsed back from that formatted
                ' text.
                lbl_NetAmount.Text = "Amount : " & Format(Val(IIf(IsDBNull(row("NetAmount")), 0, row("NetAmount"))), "#0.00")
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(row("NetAmount")), 0, row("NetAmount"))), "#0.00"))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(row("ActualNetAmount")), 0, row("ActualNetAmount"))), "#0.00"))
                PACK_RATE = IIf(IsDBNull(row("packrate")), 0, row("packrate"))
                Result = True
                ' Me.Tag keeps whatever the reservation call returns for this bill, machine,
                ' serial, user, menu type and company.
                Me.Tag = Services.AddEditModeResevation(txt_Bill.Tag, My.Computer.Name, _DSerial, _UserID, _mnuType, _CompanyID, conn)
                Me.Text = "Edit Sale Order " & txt_Bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                ' The main account's balance is shown with False and the party account's balance
                ' with True.
                ShowCurrentBalances(_mnuMasterAcID, False)
                ShowCurrentBalances(txt_Account.Tag, True)
                GetBillBroker(txt_Bill.Tag)
                ' A null or zero reference account only clears the Tag to 0, leaving
                ' TXT_REFAC.Text as it was.
                If IsDBNull(row("REFACID")) OrElse Val(row("REFACID")) = 0 Then
                    TXT_REFAC.Tag = 0
                Else
                    TXT_REFAC.Text = Services.GetAccountName(CInt(Val(row("REFACID"))), Nothing, True)
                    TXT_REFAC.Tag = Val(row("REFACID"))
                End If
                ' When the catalog mode is off, the catalog fields are reset to zero and the
                ' barcode is cleared, whatever the row holds.
                If CATLOG_ENBL = True Then
                    TXT_PCS.Text = IIf(IsDBNull(row("CAT_PCS")), 0, row("CAT_PCS"))
                    TXT_QTY.Text = IIf(IsDBNull(row("CAT_QTY")), 0, row("CAT_QTY"))
                    CMB_RATE_LVL.Text = IIf(IsDBNull(row("RATE_LVL")), 0, row("RATE_LVL"))
                Else
                    TXT_BARCODE.Text = ""
                    TXT_PCS.Text = 0
                    TXT_QTY.Text = 0
                    CMB_RATE_LVL.Text = 0
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            ' Disposal runs in Finally, so it happens whether or not a field assignment failed.
            ds.Dispose()
            dt.Dispose()
            row = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' The service returns a semicolon-separated string. Parts 2 to 5 are joined with no separator,
    ''' then a space and part 6, and the result is stored in flx_Misc_Defalt.Tag. A reply with fewer
    ''' than seven parts raises an error, which is caught and reported, and the Tag is left
    ''' unchanged.
    ''' </summary>
    Private Sub GetBillBroker(ByVal BillTransID As Integer)
        Dim strBill() As String
        strBill = Services.GetBrokerOfABill(BillTransID, conn).Split(";"c)
        Try
            flx_Misc_Defalt.Tag = strBill(2) & strBill(3) & strBill(4) & strBill(5) & " " & strBill(6)
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillBroker")
        End Try
    End Sub


    ''' <summary>
    ''' Returns True once all rows have been placed and every row's formulas and totals have been
    ''' evaluated.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        Dim Result As Boolean = False
        Dim ds As New DataSet
        ds = Services.LoadBillTransactions(BillTransID, conn, "ctrans")
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim row As DataRow
        Dim col As DataColumn
        Dim ROWS_COUNT As Integer = 0
        Dim COLUMN_INDEX As Integer = 0
        Try
            ShowProcess(True, "Loading Bill Transaction")
            ARLIST_CARTONS.Clear()
            With flx_Entry
                .Redraw = False
                ' Setting the count to 1 keeps only the header row and drops any earlier lines, so
                ' data rows start at index 1.
                .Rows.Count = 1
                For Each row In dt.Rows
                    .Rows.Add()
                    ' Because row 0 is the header, ROWS_COUNT always equals the grid index of the
                    ' row just added.
                    ROWS_COUNT = ROWS_COUNT + 1
                    For Each col In dt.Columns
                        ' Data columns with no matching grid column return -1 and are skipped.
                        COLUMN_INDEX = CompareEPTColumns(flx_Entry, col.ColumnName)
                        If COLUMN_INDEX >= 0 Then
                            If col.ColumnName.ToUpper = "SrNo".ToUpper Then
                                ' The stored serial number is ignored and rows are renumbered as
                                ' two digits, so row 3 shows "03" and row 12 shows "12".
                                .Item(ROWS_COUNT, COLUMN_INDEX) = ROWS_COUNT.ToString("00")
                            ElseIf col.ColumnName.ToUpper = "CARTON_NO".ToUpper Then
                                ' One entry is added per row, in row order, with 0 for a null
                                ' value. This needs the data to contain PUR_BILL_ID, otherwise the
                                ' lookup throws and loading stops.
                                ARLIST_CARTONS.Add(IIf(IsDBNull(row("PUR_BILL_ID")), 0, row("PUR_BILL_ID")))
                                .Item(ROWS_COUNT, COLUMN_INDEX) = IIf(IsDBNull(row(col.ColumnName)), 0, row(col.ColumnName))
                            Else
                                ' Null values become 0, even for columns that hold text.
                                .Item(ROWS_COUNT, COLUMN_INDEX) = IIf(IsDBNull(row(col.ColumnName)), 0, row(col.ColumnName))
                            End If
                        End If
                    Next
                Next
                .Redraw = True
                ' Formulas are evaluated for each data row only after every row is filled. With no
                ' data rows, this loop does nothing.
                Dim LastRowAffected As Integer = .Rows.Count - 1
                For X As Integer = 1 To LastRowAffected
                    EvaluatateFormulaAndTotals(X)
                Next
                Result = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            ' Repeating this in Finally keeps a failure part-way through from leaving the grid
            ' with redraw switched off.
            flx_Entry.Redraw = True
            ds.Dispose()
            dt.Dispose()
            row = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Compares the name against each grid column, ignoring case, and returns the first matching
    ''' index, or -1 if none matches. For example, "carton_no" finds a column named "CARTON_NO".
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ColumnName As String) As Integer
        Dim Result As Integer = -1
        Try
            With FlxGrd
                For I As Integer = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(I).Name.ToUpper Then
                        Result = I
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try
        Return Result
    End Function


#Region " Instance Controls "

#End Region

End Class
