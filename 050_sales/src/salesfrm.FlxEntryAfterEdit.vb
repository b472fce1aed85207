' Handles each cell edit in the sales entry grid flx_Entry. After the user leaves a cell, it reads
' the edited column's name and applies that column's rule: picking an item or batch through a
' lister, loading a unique barcode from btrans, guarding rate, piece and quantity changes, or
' working out cloth quantity from unit, metres and kilograms. Form state decides which rule
' applies, including _BATCHLIST, BARCODE_ENTRY, LISTERTYPE, SUBLISTMODE, EPT_STYLE_ENUM and the
' APP_OPTIONS flags. It then moves the editor through the auto-fill helpers, the barcode merge
' path or MoveToNextCol, and shows a stock alert once an item is chosen. Several branches leave
' early with Exit Sub, but the Finally block runs on every path, so row formulas and bill totals
' are always recomputed.
Imports System.Data.SqlClient
Imports System.Math
Imports GARRETRA.Common.ModFunctions
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.comFunc
Imports GARRETRA.ModTrnsctns
Imports GARRETRA.Masters
Imports SOAConstants
Imports GARRETRA.Net
Imports GARRETRA.Common
Imports GARRETRA.Common.Printing
Imports GARRETRA.Listers
Imports GARRETRA.Core
Imports GARRETRA.Accounts
Imports GARRETRA.Components
Imports GARRETRA.Users
Imports GARRETRA.Options
Imports GARRETRA.Listers.Product
Imports GARRETRA.Validator

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

#Region "CELL TYPE"
    ''' <summary>
    ''' The branch is chosen from the trimmed, upper-cased name of the edited column, and only the
    ''' first matching branch runs. The code after the big If (auto-fill, barcode merge, navigation)
    ''' runs only when that branch did not Exit Sub.
    ''' </summary>
    Private Sub flx_Entry_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        ' Holds the edited row before any branch moves .Row, so the Finally block recomputes the
        ' row the user actually edited even after navigation has moved to another row.
        Dim olddRow As Integer = e.Row
        Dim strDESC As String = ""
        ' Stays 0 unless the barcode path changes it. After GetItemCodeData it chooses whether a
        ' second row is recomputed, and it is passed on to MergeRows.
        Dim GRID_ROW As Integer = 0

        Try
            With flx_Entry
                If .Cols(e.Col).Name.Trim.ToUpper = "DESC1" Then
                    ' Without batch listing, a description edit opens the item-group lister or the
                    ' text/sub-item dialogs. With batch listing, the batch lister fills the row
                    ' instead.
                    If _BATCHLIST = False Then
                        If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then
                            Dim dt As New DataTable
                            Try
                                Dim obj As New xtraGrpLister
                                ' The lister is seeded with the text just typed into desc1. When
                                ' it returns Nothing the row is left untouched and the text-change
                                ' prompt below is skipped as well.
                                dt = obj.xShow(Me.MdiParent, _mnuType, conn, flx_Entry.Item(flx_Entry.Row, "desc1"), False, False, PACK_RATE)
                                If IsNothing(dt) = False Then
                                    If dt.Rows.Count > 0 Then
                                        flx_Entry.Item(flx_Entry.Row, "itemcode") = dt.Rows(0).Item("itemcode")
                                        flx_Entry.Item(flx_Entry.Row, "desc1") = dt.Rows(0).Item("desc1")
                                        ' The rate comes from the rate level typed in CMB_RATE_LVL
                                        ' and the account held in txt_Account.Tag. strDESC is
                                        ' handed in here and later copied to item_screen_name.
                                        Dim dblRate As Double = _ComnFunc.GetRateLevelRate(Val(.GetDataDisplay(flx_Entry.Row, "itemcode")), Val(CMB_RATE_LVL.Text), 0, strDESC, conn, IIf(Val(APP_OPTIONS.CO_SALE_RATE_FRM_MST) = 1, True, False), Val(txt_Account.Tag))
                                        ' ACITEMRATE and rate start equal. The Rate branch treats
                                        ' ACITEMRATE as the baseline, so a later rate typed below
                                        ' it needs the price-change privilege.
                                        flx_Entry.Item(flx_Entry.Row, "ACITEMRATE") = dblRate
                                        flx_Entry.Item(flx_Entry.Row, "rate") = dblRate
                                        ' Only the first letter of the unit is kept. For example,
                                        ' "pcs" becomes "P", and navigation later checks that
                                        ' letter to decide whether to skip the DSUBLST column.
                                        flx_Entry.Item(flx_Entry.Row, "per") = Mid(dt.Rows(0).Item("PER").ToString.ToUpper, 1, 1)
                                        flx_Entry.Item(flx_Entry.Row, "GRPNAME") = dt.Rows(0).Item("GROUPS")
                                        flx_Entry.Item(flx_Entry.Row, "ITM_SUB_GRP") = dt.Rows(0).Item("ITM_SUB_GRP")
                                        flx_Entry.Item(flx_Entry.Row, "GRPCODE") = dt.Rows(0).Item("CODE")
                                        flx_Entry.Item(flx_Entry.Row, "GST_SGR") = dt.Rows(0).Item("GST_SGR")
                                        If SearchColumns("item_screen_name") Then flx_Entry.Item(flx_Entry.Row, "item_screen_name") = strDESC
                                        ' An item with no VAT percent in the master falls back to
                                        ' 5. For example, ITEMVATPER 0 gives VATPERCENTAGE 5,
                                        ' while 12 is copied as 12.
                                        If Val(dt.Rows(0).Item("ITEMVATPER")) = 0 Then
                                            flx_Entry.Item(flx_Entry.Row, "VATPERCENTAGE") = 5
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "VATPERCENTAGE") = dt.Rows(0).Item("ITEMVATPER")
                                        End If
                                        If SearchColumns("HSNCODE") Then flx_Entry.Item(flx_Entry.Row, "HSNCODE") = dt.Rows(0).Item("HSNCODE")
                                        txt_GrdEditor.Text = dt.Rows(0).Item("desc1")
                                        ' Moves the editor one column right here. The navigation
                                        ' at the end of the handler may move it again.
                                        .Col = .Col + 1
                                    Else
                                        ' An empty result jumps to TAB_DESC1, which skips the
                                        ' text-change prompt and leaves this part of the branch.
                                        GoTo TAB_DESC1
                                    End If
                                    ' When text change is enabled, the user may reword the
                                    ' description just chosen. The row is recomputed right away
                                    ' because the edited cell now holds the dialog's text.
                                    If APP_OPTIONS.CO_ITM_TXT_CHANGE = "1" Then
                                        Dim frm As New xtraTextChange
                                        .Item(e.Row, e.Col) = frm.xShow(Me.MdiParent, .GetDataDisplay(e.Row, e.Col))
                                        EvaluatateFormulaAndTotals(e.Row)
                                    End If
                                End If
                            Catch ex As Exception
                                ' Errors from the lister or the row writes are reported here under
                                ' "Item Select". The rest of the handler still runs, so navigation
                                ' and the Finally totals go ahead.
                                MessageBox.Show("Item Select" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Finally
                                dt = Nothing
                            End Try
TAB_DESC1:
                        Else
                            ' When the item-group lister is off, the description is either
                            ' reworded through the text-change dialog or, if an isub_entry column
                            ' exists, broken into sub items.
                            If APP_OPTIONS.CO_ITM_TXT_CHANGE = "1" Then
                                Dim frm As New xtraTextChange
                                .Item(e.Row, e.Col) = frm.xShow(Me.MdiParent, .GetDataDisplay(e.Row, e.Col))
                            Else
                                ' FindColumn gives a positive index only when the grid has an
                                ' isub_entry column. Any other result skips the sub-item dialog.
                                Select Case FindColumn("isub_entry")
                                    Case 1 To Integer.MaxValue
                                        Dim s As String = .GetDataDisplay(e.Row, "isub_entry")
                                        Dim i As Integer = 0

                                        ' The dialog works on the current item code and the
                                        ' existing sub-item text s. Its return value becomes pcs,
                                        ' and s is written back to isub_entry. CInt throws on a
                                        ' blank item code, and the outer Catch reports that.
                                        Dim frm1 As New XtraSubItems(Services.GetConnectedDatabaseName())
                                        i = frm1.XShowMe(Me.MdiParent, CInt(.GetDataDisplay(e.Row, "itemcode")), s)

                                        .Item(e.Row, "isub_entry") = s
                                        .Item(e.Row, "pcs") = i
                                        .Col = .Cols("isub_entry").Index + 1

                                        ' Leaves before the shared navigation, since .Col has just
                                        ' been placed after isub_entry. The Finally block still
                                        ' recomputes the row.
                                        Exit Sub
                                End Select
                            End If
                        End If
                    Else ' BATCH LIST
                        Dim dtb As New DataTable
                        Dim Frm As New xtraBatchLister(conn)
                        ' The batch lister is searched by the typed description for this company.
                        dtb = Frm.xShow(Me.MdiParent, _CompanyID, .GetDataDisplay(.Row, "desc1"))
                        If IsNothing(dtb) = False Then
                            ' Every column the batch lister returns is copied into the grid column
                            ' with the same name, so its column names must match grid column
                            ' names.
                            For Each dcs As DataColumn In dtb.Columns
                                flx_Entry.Item(flx_Entry.Row, dcs.ColumnName) = dtb.Rows(0).Item(dcs.ColumnName)
                            Next
                            ' The batch's rate becomes the baseline rate that the Rate branch
                            ' compares against.
                            flx_Entry.Item(flx_Entry.Row, "ACITEMRATE") = dtb.Rows(0).Item("rate")
                        Else
                            ' No batch chosen: the handler leaves without navigating, and Finally
                            ' still recomputes.
                            Exit Sub
                        End If
                        dtb.Dispose()
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "ITCODE".ToUpper Then
                    ' Typed codes are resolved through LISTERTYPE. Scanned codes go through
                    ' manageProductLister, which writes the product straight into flx_Entry.
                    If BARCODE_ENTRY = False Then
                        ' A blank code does nothing here. Navigation below still runs.
                        If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                            If LISTERTYPE = "CODE LIST" Then
                                ' Totals are recomputed only when GetItemDataBasedOnCode reports
                                ' that it found the code.
                                If GetItemDataBasedOnCode(e.Row, .GetDataDisplay(e.Row, e.Col)) Then
                                    EvaluatateFormulaAndTotals(e.Row)
                                    CalculateNETAmount(True)
                                End If
                            ElseIf LISTERTYPE = "ITEM AND DESIGN" Then
                                SelectItem()
                            End If
                        End If
                    Else
                        Dim frmnew As New manageProductLister
                        ' The lookup gets the scanned text, company, sales rate type, rate level,
                        ' whether the bill already has an id in txt_Bill.Tag, _DISC_PERC and the
                        ' bundle option. GRID_ROW, passed in here, is checked right after.
                        If frmnew.GetItemCodeData(Me.MdiParent, flx_Entry, .GetDataDisplay(e.Row, e.Col), _CompanyID, 0, _
                                                  0, RateType.SALES, conn, Nothing, Val(CMB_RATE_LVL.Text).ToString, _
                                                  GRID_ROW, Val(txt_Bill.Tag) <> 0, _DISC_PERC, _
                                                  APP_OPTIONS.CO_BARCD_ON_BUNDLE = "1") = True Then
                        End If
                        frmnew = Nothing
                        ' When GRID_ROW is nonzero, the grid moves to that row and both the edited
                        ' row and GRID_ROW are recomputed.
                        If GRID_ROW = 0 Then
                            EvaluatateFormulaAndTotals(e.Row)
                        Else
                            EvaluatateFormulaAndTotals(e.Row)
                            .Row = GRID_ROW
                            EvaluatateFormulaAndTotals(GRID_ROW)
                        End If
                        CalculateNETAmount(True)
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "UBAR" Then
                    ' Unique barcodes are read only when LISTERTYPE is "UNQBAR". For other lister
                    ' types this column has no rule of its own.
                    If LISTERTYPE = "UNQBAR" Then
                        Dim strUbar As String = .GetDataDisplay(e.Row, e.Col).Trim
                        Dim dtS As New DataTable
                        Dim dtItmPer As New DataTable
                        Dim itemCode As Integer = 0
                        Dim PCS As Integer = 0
                        Dim QTY As Double = 0
                        Dim Str As String = ""

                        ' The barcode text is converted to a long, so non-numeric text becomes 0.
                        ' Rows from the current menu type are excluded, so only entries from other
                        ' menu types are found.
                        Str = "select * from btrans where (ubar=" & CLng(Val(strUbar)) & ") and (menu_type<>" & _mnuType & ");"
                        dtS = _ComnFunc.GetData(Str, conn, False)

                        If dtS.Rows.Count > 0 Then
                            ' Every matching btrans row is written into the same grid row e.Row.
                            ' Where several rows match, values from later rows overwrite earlier
                            ' ones.
                            For Each dr As DataRow In dtS.Rows
                                For Each dcs As DataColumn In dtS.Columns
                                    ' A positive kfc_acid takes the place of itemcode as the item
                                    ' used for master data and for the desc1 and itemcode cells.
                                    If dr.Item("kfc_acid") > 0 Then
                                        itemCode = dr.Item("kfc_acid")
                                    Else
                                        itemCode = dr.Item("itemcode")
                                    End If

                                    ' The item master and barcode stock are fetched inside the
                                    ' column loop, so they are read again for each btrans column.
                                    dtItmPer = GetItemMasterData(itemCode)
                                    GetBarcodeStock(strUbar, PCS, QTY)

                                    Select Case dcs.ColumnName.ToUpper
                                        Case "INW_ITM_NAME"
                                            If dr.Item("kfc_acid") > 0 Then
                                                .Item(e.Row, "desc1") = dr.Item(dcs.ColumnName)
                                            Else
                                                .Item(e.Row, "desc1") = dr.Item("desc1")
                                            End If
                                        ' These columns are skipped because the INW_ITM_NAME,
                                        ' KFC_ACID and UID cases already fill desc1, itemcode and
                                        ' the transaction id.
                                        Case "DESC1", "ITEMCODE", "TRNASID"
                                        Case "KFC_ACID"
                                            If dr.Item("kfc_acid") > 0 Then
                                                .Item(e.Row, "itemcode") = dr.Item(dcs.ColumnName)
                                            Else
                                                .Item(e.Row, "itemcode") = dr.Item("itemcode")
                                            End If
                                        Case "UID"
                                            .Item(e.Row, dcs.ColumnName) = dr.Item("trnasid")
                                        Case "HSNCODE"
                                            .Item(e.Row, dcs.ColumnName) = dtItmPer.Rows(0).Item("hsncode")
                                        Case "CUT"
                                            .Item(e.Row, dcs.ColumnName) = dtItmPer.Rows(0).Item("cut")  'CUT not in Btrans table
                                        ' Pieces and quantity come from GetBarcodeStock rather
                                        ' than from the btrans row.
                                        Case "PCS"
                                            .Item(e.Row, dcs.ColumnName) = PCS
                                        Case "QTY"
                                            .Item(e.Row, dcs.ColumnName) = QTY
                                        Case "VATPERCENTAGE"
                                            .Item(e.Row, dcs.ColumnName) = dtItmPer.Rows(0).Item("itemvatper")
                                        ' The sale rate from the item master sets both rate and
                                        ' its baseline ACITEMRATE.
                                        Case "RATE"
                                            .Item(e.Row, "rate") = dtItmPer.Rows(0).Item("itemsalerate")
                                            .Item(e.Row, "acitemrate") = dtItmPer.Rows(0).Item("itemsalerate")
                                        Case Else
                                            ' Any other btrans column is copied only when
                                            ' ColumnExistInEPT accepts its name.
                                            If ColumnExistInEPT(dcs.ColumnName) Then .Item(e.Row, dcs.ColumnName) = dr.Item(dcs.ColumnName)
                                    End Select
                                Next
                            Next
                            ' The barcode path does its own navigation and then leaves, skipping
                            ' the auto-fill and shared navigation below.
                            Dim NextCol As Integer = MoveToNextCol(e.Row, e.Col)
                            Select Case NextCol
                                Case -1 'ColArray Is Nothing
                                    InsertNewRowAtLast(flx_Entry)
                                Case -2 'Last Column
                                    InsertNewRowAtLast(flx_Entry)
                                Case -3 'PLess Then Current Column
                                    .Row = e.Row + 1
                            End Select
                            If NextCol >= 0 Then .Col = NextCol

                            Exit Sub
                        Else
                            ' No btrans row matches the barcode. The row keeps what was typed, and
                            ' the shared navigation still runs.
                            MessageBox.Show("Invalid barcode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            If IsNothing(dtS) = False Then dtS.Dispose()
                            If IsNothing(dtItmPer) = False Then dtItmPer.Dispose()
                        End If
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "Rate".ToUpper Then
                    ' A rate of 0, or text that Val reads as 0, is rejected with a message and an
                    ' early exit.
                    If Val(.Item(e.Row, "rate")) <> 0 Then
                        ' Lowering the rate below the baseline ACITEMRATE needs the
                        ' sale-rate-change privilege. For example, with a baseline of 100, typing
                        ' 90 without the privilege restores 100.
                        If Val(.Item(e.Row, "rate")) < Val(.Item(e.Row, "AcItemRate")) Then
                            Using prvlg As New Privileges()
                                '/// Privileges
                                If prvlg.GetStandardPrivilege(_UserID, Privileges.StdPrivilegesTypeEnum.spSaleRatePriceChange, conn) = False Then
                                    MessageBox.Show("You don't have any permission to change the sale rate.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(e.Row, "Rate") = Val(.Item(e.Row, "AcItemRate"))
                                Else
                                    ' The baseline follows the new rate only when it differs from
                                    ' RateColEditValue, so a rate left equal to that value leaves
                                    ' ACITEMRATE unchanged.
                                    If RateColEditValue <> Val(.Item(e.Row, "Rate")) Then
                                        .Item(e.Row, "AcItemRate") = .Item(e.Row, "Rate")
                                    End If
                                End If
                            End Using
                        Else
                            ' Raising the rate, or keeping it at or above the baseline, needs no
                            ' privilege. The baseline simply moves to the new rate.
                            If RateColEditValue <> Val(.Item(e.Row, "Rate")) Then
                                .Item(e.Row, "AcItemRate") = .Item(e.Row, "Rate")
                            End If
                        End If
                    Else
                        MessageBox.Show("Product rate not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Leaves before navigation so the editor stays on the rejected rate. The
                        ' Finally block still recomputes.
                        Exit Sub
                    End If
                ' A discount edit resets VAT from the rate: 2500 or more gives 18, and anything
                ' lower gives 5. For example, a rate of 3000 gives 18, 2499 gives 5, and exactly
                ' 2500 gives 18.
                ElseIf .Cols(e.Col).Name.ToUpper = "DISPER" Then
                    If Val(.GetDataDisplay(e.Row, "RATE")) >= 2500 Then
                        .Item(e.Row, "VATPERCENTAGE") = 18
                    Else
                        .Item(e.Row, "VATPERCENTAGE") = 5
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "VATPERCENTAGE" Then
                    ' Setting VAT to 0 on a row linked to an add/less account clears every
                    ' add/less reference on the row, so it is no longer posted. The item must be
                    ' picked again to restore the link.
                    If Val(.GetDataDisplay(e.Row, e.Col)) = 0 And Val(.GetDataDisplay(e.Row, "AL_AC_ID")) > 0 Then
                        MessageBox.Show("VAT percentage has been changed to 0 (Zero)." & vbCrLf & vbCrLf & "It won't be posted to account and its references will be cleared." & vbCrLf & "If you want to revise it again, you have to reselect the Item/Quality again.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .Item(e.Row, "VATPERCENTAGE") = 0.0
                        .Item(e.Row, "AL_ID") = 0
                        .Item(e.Row, "AL_AC_ID") = 0
                        .Item(e.Row, "AL_DESC") = ""
                        .Item(e.Row, "POST") = "0"
                        .Item(e.Row, "CAL_BILL_AMT") = "0"
                        .Item(e.Row, "KIND") = ""
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "PCS" Then
                    ' When ColumnExistInEPT does not report a CONPCS column, CONPCS mirrors the
                    ' pieces just typed.
                    If ColumnExistInEPT("CONPCS") = False Then .Item(e.Row, "CONPCS") = .Item(e.Row, "PCS")
                    If FindColumn("CPCS") >= 0 Then
                        ' Where a CPCS column exists, pieces above it are reset to 0. For example,
                        ' CPCS 10 with PCS 12 gives 0.
                        If Val(.GetDataDisplay(e.Row, "PCS")) > Val(.GetDataDisplay(e.Row, "CPCS")) Then
                            MessageBox.Show("Invalid Sale Piece Entry. Check Purchased/Challan Pieces.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Item(e.Row, "PCS") = 0
                        End If
                    End If
                    Dim REFERENCE_ACC_TYPE As Integer = 0

                    REFERENCE_ACC_TYPE = Services.GetMenuTypeFromMenuRefAccount(REFERENCE_AC_ID, conn)

                    ' Stock is refreshed only when the reference account's menu type lies between
                    ' 200001 and 200099 inclusive.
                    If REFERENCE_ACC_TYPE >= 200001 AndAlso REFERENCE_ACC_TYPE <= 200099 Then
                        GetStock(e.Row)
                    End If
                    '============== Just For Cloth Sale (a row with no unit picked yet keeps its qty)
                    If SearchColumns("UNITS") And SearchColumns("CHKMTRS") And SearchColumns("CHKKG") AndAlso .GetDataDisplay(e.Row, "UNITS").Trim.Length > 0 Then
                        Dim MTRS As Double = Val(.GetDataDisplay(e.Row, "CHKMTRS"))
                        Dim KG As Double = Val(.GetDataDisplay(e.Row, "CHKKG"))
                        ' Enum.Parse throws when the UNITS text is not a Units member, and the
                        ' outer Catch then reports it.
                        Dim MyUnit As Units = CType([Enum].Parse(GetType(Units), .GetDataDisplay(e.Row, "UNITS")), Units)
                        .Item(e.Row, "qty") = _ComnFunc.UnitCalculation(MTRS, KG, MyUnit, Val(.GetDataDisplay(e.Row, "pcs")))
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "QTY" Then
                    ' With slabs enabled, the rate is looked up from the party's slab for the
                    ' typed quantity and becomes the new baseline. The CQTY limit check is skipped
                    ' in this mode.
                    If Val(APP_OPTIONS.CO_SALE_ENBL_SLABS) = 1 Then
                        .Item(e.Row, "rate") = GetPartySlab(Val(.GetDataDisplay(e.Row, "qty")))
                        .Item(e.Row, "ACITEMRATE") = Val(.Item(e.Row, "rate"))
                    Else
                        If ColumnExistInEPT("CONQTY") = False Then .Item(e.Row, "CONQTY") = .Item(e.Row, "QTY")
                        If FindColumn("CQTY") >= 0 Then
                            ' Where a CQTY column exists, a quantity above it is reset to 0. For
                            ' example, CQTY 50 with QTY 60 gives 0.
                            If Val(.GetDataDisplay(e.Row, "QTY")) > Val(.GetDataDisplay(e.Row, "CQTY")) Then
                                MessageBox.Show("Invalid Sale Quantity Entry. Check Purchased/Challan Quantity.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(e.Row, "QTY") = 0
                            End If
                        End If
                    End If
                ' The metre difference typed here goes through ConvertValueToUnit and is stored in
                ' CHKMTRS, which the UNITS and PCS rules later use.
                ElseIf .Cols(e.Col).Name.ToUpper = "MTRSDIFF" Then '============== Just For Cloth Sale
                    If SearchColumns("UNITS") And SearchColumns("CHKMTRS") Then
                        Dim MTRS As Double = 0.0
                        MTRS = Val(.GetDataDisplay(e.Row, e.Col))
                        MTRS = _ComnFunc.ConvertValueToUnit(MTRS)
                        .Item(e.Row, "CHKMTRS") = MTRS
                    End If

                ' Same as the metre difference, but the converted value is stored in CHKKG.
                ElseIf .Cols(e.Col).Name.ToUpper = "KGDIFF" Then '============== Just For Cloth Sale
                    If SearchColumns("UNITS") And SearchColumns("CHKKG") Then
                        Dim KG As Double = 0.0
                        KG = Val(.GetDataDisplay(e.Row, e.Col))
                        KG = _ComnFunc.ConvertValueToUnit(KG)
                        .Item(e.Row, "CHKKG") = KG
                    End If

                ' Picking a unit recalculates qty from CHKMTRS, CHKKG, the unit and the current
                ' pieces.
                ElseIf .Cols(e.Col).Name.ToUpper = "UNITS" Then '============== Just For Cloth Sale
                    If SearchColumns("CHKMTRS") And SearchColumns("CHKKG") Then
                        Dim MTRS As Double = Val(.GetDataDisplay(e.Row, "CHKMTRS"))
                        Dim KG As Double = Val(.GetDataDisplay(e.Row, "CHKKG"))
                        Dim MyUnit As Units = CType([Enum].Parse(GetType(Units), .GetDataDisplay(e.Row, e.Col)), Units)
                        .Item(e.Row, "qty") = _ComnFunc.UnitCalculation(MTRS, KG, MyUnit, Val(.GetDataDisplay(e.Row, "pcs")))
                    End If
                ElseIf .Cols(e.Col).Name.ToUpper = "PCS" Then  '============== Just For Cloth Sale
                    If SearchColumns("UNITS") And SearchColumns("CHKMTRS") And SearchColumns("CHKKG") Then
                        Dim MTRS As Double = Val(.GetDataDisplay(e.Row, "CHKMTRS"))
                        Dim KG As Double = Val(.GetDataDisplay(e.Row, "CHKKG"))
                        Dim MyUnit As Units = CType([Enum].Parse(GetType(Units), .GetDataDisplay(e.Row, "UNITS")), Units)
                        .Item(e.Row, "qty") = _ComnFunc.UnitCalculation(MTRS, KG, MyUnit, Val(.GetDataDisplay(e.Row, "pcs")))
                    End If
                ElseIf .Cols(e.Col).Name.ToUpper = "HSNCODE" Then
                    ' Only the first data row's HSN code fills the tariff box, and only when the
                    ' box is enabled and still blank, so text already there is never overwritten.
                    If e.Row = 1 Then
                        If TXT_TARIF.Enabled Then
                            If TXT_TARIF.Text.Trim.Length = 0 Then
                                TXT_TARIF.Text = .GetDataDisplay(e.Row, .Col)
                            End If
                        End If
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "DSUBLST" Then
                    ' With a sublist mode set, a non-blank DSUBLST entry is turned into pcs, qty
                    ' and gqty, using SUBLISTMODE and SUBLISTCALCULATIONMODE for each.
                    If SUBLISTMODE <> "NONE" Then
                        If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 AndAlso .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then

                            Using com As New comFunc(_CompanyID, _AcYear, conn)
                                If SearchColumns("pcs") Then .Item(e.Row, "pcs") = com.GetSubListPieces(.GetDataDisplay(e.Row, "DSUBLST"), SUBLISTMODE, SUBLISTCALCULATIONMODE)
                                If SearchColumns("qty") Then .Item(e.Row, "qty") = com.GetSubListQty(.GetDataDisplay(e.Row, "DSUBLST"), SUBLISTMODE, SUBLISTCALCULATIONMODE)
                                If SearchColumns("gqty") Then .Item(e.Row, "gqty") = com.GetSubListQty(.GetDataDisplay(e.Row, "DSUBLST"), SUBLISTMODE, SUBLISTCALCULATIONMODE)
                            End Using

                            ' The editor jumps to FOLD, else CUT, else RATE. The early exit keeps
                            ' the shared navigation from moving it again.
                            If SearchColumns("FOLD") Then
                                .Col = .Cols("FOLD").Index
                            ElseIf SearchColumns("CUT") Then
                                .Col = .Cols("CUT").Index
                            Else
                                .Col = .Cols("RATE").Index
                            End If
                            Exit Sub
                        End If
                    End If
                ' Serial-number edits do no work here. Finally still renumbers the rows and
                ' recomputes them.
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "ITEMSRNO" Then
                    Exit Sub
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "DESG" Then
                    ' Design checks run only when the design-master option is on. With the
                    ' DesignSubList style and a combo list on DESG, a failed GeDesignData stops
                    ' the handler.
                    If Val(APP_OPTIONS.CO_SALE_CHK_DESGIN_MST) = 1 Then
                        If EPT_STYLE_ENUM = EnumEPTStyle.DesignSubList Then
                            If .Cols("DESG").ComboList.Length > 0 Then
                                If GeDesignData(e.Row) = False Then Exit Sub
                            End If
                        Else
                            ' A work zone of 1 reads design stock. Other zones look up design data
                            ' for the row.
                            If _ComnFunc.GetAppWorkZone = 1 Then '=== For Clothing
                                GetDesignStock(.GetDataDisplay(e.Row, e.Col))
                            Else
                                If GetDesignData(.GetDataDisplay(e.Row, e.Col), e.Row) = False Then
                                End If
                            End If
                        End If
                    End If
                Else
                    Select Case EPT_STYLE_ENUM
                        Case EnumEPTStyle.DesignSubList
                            If .Cols(e.Col).Name.Trim.ToUpper = "DESG" Then
                                ShowDesignSubLister(True, .GetDataDisplay(e.Row, e.Col).ToUpper, Val(.GetDataDisplay(e.Row, "taka")))
                            End If
                    End Select
                End If
                ' The seventh "|"-separated field of the column's UserData selects the auto-fill
                ' mode. UserData with fewer fields throws, and the outer Catch reports it.
                If flx_Entry.Cols(e.Col).UserData.ToString.Split("|"c)(6).ToUpper = "AUTO FILL" Then
                    ' A positive row number from SetAutoFill puts focus back on that row in the
                    ' same column. Otherwise focus moves to the add/less grid.
                    Dim Rno As Integer = SetAutoFill(e.Row, e.Col)
                    If Rno > 0 Then
                        .Row = Rno
                        .Col = e.Col
                        .Focus()
                    Else
                        ' A row count above 1 means the add/less grid already has a row after row
                        ' 0, so its description cell on row 1 is selected. Otherwise a new
                        ' add/less row is appended.
                        If flx_AddLess.Rows.Count > 1 Then
                            flx_AddLess.Row = 1
                            flx_AddLess.Col = flxALCols.Description
                            flx_AddLess.Select()
                        Else
                            InsertNewRowAtLast(flx_AddLess)
                        End If
                    End If

                    Exit Sub
                ElseIf .Cols(e.Col).UserData.ToString.Split("|"c)(6).ToUpper = "PARTY AUTO FILL" Then

                    Dim Rno As Integer = SetPartyAutoFill(e.Row, e.Col)
                    If Rno > 0 Then
                        .Row = Rno
                        .Col = e.Col
                        .Focus()
                    Else
                        If flx_AddLess.Rows.Count > 1 Then
                            flx_AddLess.Row = 1
                            flx_AddLess.Col = flxALCols.Description
                            flx_AddLess.Select()
                        Else
                            InsertNewRowAtLast(flx_AddLess)
                        End If

                    End If

                    ' Party auto fill also recomputes the net amount before leaving, on top of the
                    ' recompute in Finally.
                    CalculateNETAmount(True)
                    Exit Sub
                End If
                If BARCODE_ENTRY = True Then
                    ' In barcode mode the row must pass ValidateRow first. MergeRows then decides
                    ' whether the entry joined an existing row.
                    If ValidateRow(flx_Entry) Then
                        If MergeRows(e.Row, olddRow, GRID_ROW) = True Then
                            ' After a merge, the editor returns to the itcode column, or a fresh
                            ' row is added when the edit was on ITCODE itself.
                            If .Cols(e.Col).Name.Trim.ToUpper <> "ITCODE".ToUpper Then
                                _ComnFunc.MoveEntryEditorNextColumn(flx_Entry, "itcode", True)
                            Else
                                InsertNewRowAtLast(flx_Entry)
                            End If
                        Else
                            ' Without a merge, bundle mode "0" starts a new row. Any other bundle
                            ' mode returns to itcode.
                            If APP_OPTIONS.CO_BARCD_ON_BUNDLE = "0" Then
                                InsertNewRowAtLast(flx_Entry)
                            Else
                                _ComnFunc.MoveEntryEditorNextColumn(flx_Entry, "itcode", True)
                            End If
                        End If
                        ' Once an item is set by description or code, its stock is shown in an
                        ' alert. For example, ic 4 and iq 12.5 show "Pcs:4 | Qty:12.50", and an ic
                        ' of 0 or less also raises a no-stock error.
                        If .Cols(e.Col).Name.ToUpper = "DESC1" Or .Cols(e.Col).Name.ToUpper = "ITCODE" Then
                            Dim ic As Integer = 0
                            Dim iq As Double = 0

                            If _ComnFunc.GetProductStockForSaleBill(ic, iq, Val(.GetDataDisplay(e.Row, "ITEMCODE")), _CompanyID, conn) = True Then
                                Dim myAlert As DevExpress.XtraBars.Alerter.AlertInfo = Nothing
                                myAlert = New DevExpress.XtraBars.Alerter.AlertInfo("Stock: " & .GetDataDisplay(e.Row, "desc1"), "Pcs:" & ic.ToString & " | Qty:" & iq.ToString("0.00"))
                                ALRT_CTRL.Show(Me, myAlert)

                                If ic <= 0 Then
                                    MessageBox.Show("There is no stock.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Shared navigation for non-barcode entry. MoveToNextCol returns a column
                    ' index or one of the negative codes handled below.
                    Dim NextColIndex As Integer = MoveToNextCol(e.Row, e.Col)
                    Select Case NextColIndex
                        Case -1 'ColArray Is Nothing
                            InsertNewRowAtLast(flx_Entry)
                        Case -2 'Last Column
                            InsertNewRowAtLast(flx_Entry)
                        Case -3 'PLess Then Current Column
                            .Row = e.Row + 1
                        Case Else
                            ' When the grid has GRPCODE and the next column is DSUBLST, a per
                            ' starting with "P" skips the sublist. With no per column, .Col is
                            ' left where it is.
                            If SearchColumns("GRPCODE") Then
                                If .Cols(NextColIndex).Name.ToUpper = "DSUBLST" Then
                                    If SearchColumns("per") Then
                                        If Mid(.GetDataDisplay(e.Row, "per").ToUpper, 1, 1) = "P" Then
                                            .Col = NextColIndex + 1
                                        Else
                                            .Col = NextColIndex
                                        End If
                                    End If
                                Else
                                    .Col = NextColIndex
                                End If
                            Else
                                .Col = NextColIndex
                            End If
                    End Select
                    ' Same stock alert as the barcode path, shown after navigation for description
                    ' or code edits.
                    If .Cols(e.Col).Name.ToUpper = "DESC1" Or .Cols(e.Col).Name.ToUpper = "ITCODE" Then
                        Dim ic As Integer = 0
                        Dim iq As Double = 0

                        If _ComnFunc.GetProductStockForSaleBill(ic, iq, Val(.GetDataDisplay(e.Row, "ITEMCODE")), _CompanyID, conn) = True Then
                            Dim myAlert As DevExpress.XtraBars.Alerter.AlertInfo = Nothing
                            myAlert = New DevExpress.XtraBars.Alerter.AlertInfo("Stock: " & .GetDataDisplay(e.Row, "desc1"), "Pcs:" & ic.ToString & " | Qty:" & iq.ToString("0.00"))
                            ALRT_CTRL.Show(Me, myAlert)

                            If ic <= 0 Then
                                MessageBox.Show("There is no stock.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    End If
                End If

            End With
        Catch ex As Exception
            ' Any error in the handler is reported through Exceptions with the tag "fEntry # AE",
            ' and the Finally block still runs.
            Exceptions(ex.Message, "fEntry # AE")
        Finally
            ' Runs after every path, including each Exit Sub. It sets the per field, renumbers the
            ' grid, recomputes the originally edited row and refreshes the net amount, so totals
            ' always reflect what the branch wrote.
            SetPerField(e.Row, e.Col)
            SetGrdSrNos(flx_Entry)
            EvaluatateFormulaAndTotals(olddRow)
            CalculateNETAmount(True)
        End Try
    End Sub
#End Region

End Class
