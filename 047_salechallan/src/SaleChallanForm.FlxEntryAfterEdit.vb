' Handles each committed edit in the sale challan entry grid. The edited column's name picks a
' branch that fills the row from listers, cartons, production or sub-list data, checks stock,
' converts units or clears VAT references. Unless a branch exits early, the cursor then moves to
' the next editable column or row; in barcode entry the row is validated and merged instead. The
' Finally block runs even after an early Exit Sub, so serial numbers, row formulas and the net
' amount are always refreshed. Taka numbers continue from the row above, and the first row
' continues from the highest saved taka.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports GARRETRA.Common
Imports GARRETRA.Options

Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

    ''Options

    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        ' CurrentRow starts as the edited row, but the PROSTOCK branch moves it to each row it
        ' adds, so the Finally block evaluates whichever row that loop ended on.
        Dim CurrentRow As Integer = e.Row
        Dim unitTyp As String = ""
        Try
            With flx_Entry
                If .Cols(e.Col).Name.ToUpper = "DESC1" Then

                    ' In PROSTOCK mode, editing the description opens a stock lister. Each
                    ' returned DataRow fills one grid row, copying only the columns that also
                    ' exist in the grid under the same name.
                    If EPT_NATURE = "PROSTOCK" Then
                        Dim ds As New DataTable
                        Dim ProductDesc1 As String = .GetDataDisplay(e.Row, "desc1")
                        ' A blank itemcode gives 0, as elsewhere in the grid, and the lister
                        ' then reports that the product has no stock.
                        Dim pdtid As Integer = Val(.GetDataDisplay(e.Row, "itemcode"))
                        Dim SELECT_AGAINST_ID As Integer
                        SELECT_AGAINST_ID = REFERENCE_ACCOUNT
                        Dim manageProductLister As New GARRETRA.Listers.XtraProStockLister(conn, flx_Entry, _CompanyID, SELECT_AGAINST_ID, pdtid, _EPTemplateID)

                        ds = manageProductLister.XShow(MdiParent, ProductDesc1, DATA_GETTING_TABLE, DATA_SAVING_TABLE)
                        If IsNothing(ds) = False Then

                            ' Each returned row is written to CurrentRow, evaluated, and then a
                            ' row is appended and becomes the next target. Example: if the edited
                            ' row 5 is the last row and three rows come back, rows 5, 6 and 7 are
                            ' filled and the empty row 8 is left selected at column 1.
                            For Each dr As DataRow In ds.Rows
                                For Each dc As DataColumn In ds.Columns
                                    If _ComnFunc.IsGridColumnExist(flx_Entry, dc.ColumnName) Then
                                        .Item(CurrentRow, dc.ColumnName) = dr.Item(dc.ColumnName)
                                    End If
                                Next
                                EvaluatateFormulaAndTotals(CurrentRow)
                                CurrentRow = .Rows.Add().Index
                            Next
                            .Row = CurrentRow
                            .Col = 1
                        End If

                        ' The Exit Sub skips the text-change, taka and navigation steps below, but
                        ' the Finally block still runs.
                        If IsNothing(ds) = False Then ds.Dispose()
                        Exit Sub
                    End If

                    ' When option CO_ITM_TXT_CHANGE is "1", the description is passed through the
                    ' xtraTextChange dialog, and the text it returns replaces the cell.
                    If APP_OPTIONS.CO_ITM_TXT_CHANGE = "1" Then
                        Dim itmChnageTxt As New xtraTextChange
                        .Item(e.Row, e.Col) = itmChnageTxt.xShow(MdiParent, .GetDataDisplay(e.Row, e.Col))
                    End If
                    ' Taka numbering runs only when the TAKA column is found at an index above 0
                    ' and is visible.
                    If FindColumn("TAKA") > 0 Then
                        If .Cols("TAKA").Visible = True Then
                            IncreamentTakaNumber(e.Row)
                        End If
                    End If
                ' For a carton that is not yet selected, a successful fill moves down one row in
                ' the same column, or appends a row if this is the last one. A failed fill, or a
                ' carton that is already selected, keeps focus on the edited cell. The Exit Sub
                ' skips the general navigation below.
                ElseIf .Cols(e.Col).Name.ToUpper = "CARTON_NO" Then
                    If CheckCartonSelected(e.Row) <> True Then
                        Dim fl As Boolean = FillCartonData(.GetDataDisplay(e.Row, e.Col), e.Row)
                        If fl Then
                            If e.Row = .Rows.Count - 1 Then
                                InsertNewRowAtLast(flx_Entry)
                            Else
                                .Row = e.Row + 1
                                .Col = e.Col
                            End If
                        Else
                            .Row = e.Row
                            .Col = e.Col
                        End If
                    Else
                        .Row = e.Row
                        .Col = e.Col
                    End If
                    Exit Sub
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "CARTNO" Then
                    ' Under menu type 2101, a carton that already exists blanks the cell and
                    ' stops. Every other menu type reloads carton data instead.
                    If _mnuType = 2101 Then
                        If IsCartonExist() Then
                            .Item(e.Row, e.Col) = ""
                            Exit Sub
                        End If
                    Else
                        LoadCartonData()
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "ITCODE".ToUpper Then
                    If BARCODE_ENTRY Then
                        Dim om As New GARRETRA.Listers.manageProductLister
                        ' CInt of a Boolean gives -1 for True in Visual Basic. So this argument is
                        ' -1 when txt_Bill.Tag is nonzero and 0 otherwise. The rate level is the
                        ' numeric value of the combo text.
                        If om.GetItemCodeData(MdiParent, flx_Entry, .GetDataDisplay(e.Row, e.Col), _CompanyID, , , , conn, GARRETRA.Common.Enumerations.ProductManageMode.Normal, Val(CMB_RATE_LVL.Text).ToString, CInt(Val(txt_Bill.Tag) <> 0), , , ) = True Then
                            _ComnFunc.MoveEntryEditorNextColumn(flx_Entry, "itcode", True)
                        End If
                        om = Nothing
                    Else

                        ' Without barcode entry, a nonblank code is looked up only when the lister
                        ' type is "CODE LIST". A successful lookup recalculates the row and the
                        ' net amount straight away.
                        If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then

                            If LISTERTYPE = "CODE LIST" Then
                                If GetItemDataBasedOnCode(e.Row, .GetDataDisplay(e.Row, e.Col)) Then
                                    EvaluatateFormulaAndTotals(e.Row)
                                    Me.CalculateNETAmount(True)
                                End If
                            End If
                        End If
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "PCS".ToUpper Then
                    ' When the unit and check columns exist, qty is recomputed from check metres,
                    ' check kilograms, the UNITS text and pcs. Enum.Parse throws on a blank or
                    ' unknown unit name, which lands in the Catch; the Finally block still runs.
                    If SearchColumns("UNITS") And SearchColumns("CHKMTRS") And SearchColumns("CHKKG") Then
                        Dim ChkMtrs As Double = Val(.GetDataDisplay(e.Row, "CHKMTRS"))
                        Dim ChkKgs As Double = Val(.GetDataDisplay(e.Row, "CHKKG"))
                        Dim _Units As GARRETRA.Common.Enumerations.Units = [Enum].Parse(GetType(GARRETRA.Common.Enumerations.Units), .GetDataDisplay(e.Row, "UNITS"))
                        .Item(e.Row, "qty") = _ComnFunc.UnitCalculation(ChkMtrs, ChkKgs, _Units, Val(.GetDataDisplay(e.Row, "pcs")))
                    Else
                        Dim CartonColumnIndex As Integer = FindColumn("PCS")
                        ' A PCS column captioned "CARTOON NO" holds a production entry key. Each
                        ' matching production row overwrites Cut, Weight, desc1, lotno and
                        ' ColorCode, so when several rows match, the last one wins.
                        If .Cols(CartonColumnIndex).Caption.ToUpper = "CARTOON NO" Then
                            Dim dt As New DataTable
                            dt = Services.GetProductionEntry(.Item(e.Row, e.Col), conn)
                            If dt.Rows.Count <= 0 Then
                                MessageBox.Show("Production Entry Not Found", "GARRETRA Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                For Each dr As DataRow In dt.Rows
                                    .Item(e.Row, "Cut") = (dr.Item("units"))
                                    .Item(e.Row, "Weight") = dr.Item("netwt")

                                    .Item(e.Row, "desc1") = dr.Item("Denier")
                                    .Item(e.Row, "lotno") = dr.Item("lotno")
                                    .Item(e.Row, "ColorCode") = dr.Item("Colour")
                                Next
                                dt.Dispose()
                            End If
                        Else
                            unitTyp = _ComnFunc.GetItemMasterUnit(.Item(e.Row, "itemcode"), conn)
                            ' Only piece-unit items ("P") are stock-checked here. On failure, the
                            ' message shows bs with no decimals and the entered pieces are reset
                            ' to 0.
                            If unitTyp = "P" Then
                                Dim bs As Double = 0.0
                                ' This reads the grid's current cursor cell rather than e.Row and
                                ' e.Col; the cursor is moved only later in this handler.
                                Dim qta As Double = .Item(.Row, .Col)
                                If (_ComnFunc.IsStockAvailableInChallan(.Item(e.Row, "itemcode"), unitTyp, _mnuType, _CompanyID, bs, qta, conn) = False) Then
                                    MessageBox.Show("Insufficient stock. Current stock is " & bs.ToString("0") & " (in PCS).", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    .Item(e.Row, e.Col) = 0

                                End If
                            End If
                        End If
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "QTY".ToUpper Then
                    unitTyp = _ComnFunc.GetItemMasterUnit(.Item(e.Row, "itemcode"), conn)
                    ' Only metre ("M") and kilogram ("K") items are checked on quantity. A failing
                    ' check resets the quantity to 0 and shows bs to two decimals.
                    If (unitTyp = "M" Or unitTyp = "K") Then
                        Dim bs As Double = 0.0
                        Dim qta As Double = .Item(.Row, .Col)
                        If _ComnFunc.IsStockAvailableInChallan(.Item(e.Row, "itemcode"), unitTyp, _mnuType, _CompanyID, bs, qta, conn) = False Then
                            MessageBox.Show("Insufficient stock. Current stock is " & bs.ToString("0.00") & " (in MTS).", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            .Item(e.Row, e.Col) = 0
                        End If
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "Rate".ToUpper Then
                    ' AcItemRate follows the rate only when the committed rate differs from
                    ' RateColEditValue. Re-entering the same value leaves AcItemRate unchanged.
                    If RateColEditValue <> Val(.Item(e.Row, "Rate")) Then
                        .Item(e.Row, "AcItemRate") = .Item(e.Row, "Rate")
                    End If
                ElseIf .Cols(e.Col).Name.ToUpper = "jrRemark".ToUpper Then
                    Dim PiecesColumnIndex As Integer
                    PiecesColumnIndex = FindColumn("PCS")
                    If PiecesColumnIndex >= 0 Then
                        ' A remark containing "+" or "*" is evaluated as an expression into the
                        ' PCS column; for example, "12+8" puts 20 there. A remark with only "-" or
                        ' "/" is left alone.
                        If .GetDataDisplay(e.Row, e.Col).Contains("+") Or .GetDataDisplay(e.Row, e.Col).Contains("*") Then
                            .Item(e.Row, PiecesColumnIndex) = EvaluatEv.EvaluateExpression(.GetDataDisplay(e.Row, e.Col))
                        End If
                    End If
                ElseIf .Cols(e.Col).Name.ToUpper = "MTRSDIFF" Then

                    ' The converted difference replaces CHKMTRS. qty is recomputed directly only
                    ' by the PCS and UNITS branches.
                    If SearchColumns("UNITS") And SearchColumns("CHKMTRS") Then
                        Dim MtrsDiff As Double = Val(.GetDataDisplay(e.Row, e.Col))
                        MtrsDiff = _ComnFunc.ConvertValueToUnit(MtrsDiff)
                        .Item(e.Row, "CHKMTRS") = MtrsDiff

                    End If
                ElseIf .Cols(e.Col).Name.ToUpper = "KGDIFF" Then

                    ' Same as the metres case: the converted kilogram difference is stored in
                    ' CHKKG.
                    If SearchColumns("UNITS") And SearchColumns("CHKKG") Then
                        Dim KgsDiff As Double = Val(.GetDataDisplay(e.Row, e.Col))
                        KgsDiff = _ComnFunc.ConvertValueToUnit(KgsDiff)
                        .Item(e.Row, "CHKKG") = KgsDiff
                    End If
                ElseIf .Cols(e.Col).Name.ToUpper = "UNITS" Then
                    If SearchColumns("CHKMTRS") And SearchColumns("CHKKG") Then
                        Dim ChkMtrs As Double = Val(.GetDataDisplay(e.Row, "CHKMTRS"))
                        Dim ChkKgs As Double = Val(.GetDataDisplay(e.Row, "CHKKG"))
                        ' Same calculation as the PCS branch, but the unit is parsed from the cell
                        ' just edited.
                        Dim _Units As GARRETRA.Common.Enumerations.Units = [Enum].Parse(GetType(GARRETRA.Common.Enumerations.Units), .GetDataDisplay(e.Row, e.Col))
                        .Item(e.Row, "qty") = _ComnFunc.UnitCalculation(ChkMtrs, ChkKgs, _Units, Val(.GetDataDisplay(e.Row, "pcs")))

                    End If

                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "DSUBLST" Then
                    If Not Me.SUBLISTMODE = "NONE" Then
                        If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                            If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                                Using CModule As New comfunc(_CompanyID, _AcYear, conn)
                                    If SearchColumns("pcs") Then
                                        ' pcs comes from GetSubListPieces, while qty and gqty both
                                        ' take GetSubListQty with the same arguments. The Using
                                        ' block disposes the comfunc instance once the three
                                        ' values are set.
                                        .Item(e.Row, "pcs") = CModule.GetSubListPieces(.GetDataDisplay(e.Row, "DSUBLST"), Me.SUBLISTMODE, Me.SUBLISTCALCULATIONMODE)
                                    End If
                                    If SearchColumns("qty") Then
                                        .Item(e.Row, "qty") = CModule.GetSubListQty(.GetDataDisplay(e.Row, "DSUBLST"), Me.SUBLISTMODE, Me.SUBLISTCALCULATIONMODE)
                                    End If
                                    If SearchColumns("gqty") Then
                                        .Item(e.Row, "gqty") = CModule.GetSubListQty(.GetDataDisplay(e.Row, "DSUBLST"), Me.SUBLISTMODE, Me.SUBLISTCALCULATIONMODE)
                                    End If

                                End Using
                                ' The cursor jumps to FOLD, else CUT, else RATE. The Exit Sub
                                ' bypasses the general navigation so this choice stands.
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
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "VATPERCENTAGE" Then
                    ' Setting VAT to 0 on a row that has a positive AL_AC_ID clears the account
                    ' link, posting flags and kind. The item must be reselected to restore them.
                    ' Rows with no linked account keep their fields.
                    If Val(.GetDataDisplay(e.Row, e.Col)) = 0 And Val(.GetDataDisplay(e.Row, "AL_AC_ID")) > 0 Then
                        MessageBox.Show("VAT percentage has been changed to 0 (Zero)." & vbNewLine & vbNewLine & "It won't be posted to account and its references will be cleared." & vbNewLine & "If you want to revise it again, you have to reselect the Item/Quality again.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .Item(e.Row, "VATPERCENTAGE") = 0.0
                        .Item(e.Row, "AL_ID") = 0
                        .Item(e.Row, "AL_AC_ID") = 0
                        .Item(e.Row, "AL_DESC") = ""
                        .Item(e.Row, "POST") = "0"
                        .Item(e.Row, "CAL_BILL_AMT") = "0"
                        .Item(e.Row, "KIND") = ""
                    End If
                End If

                If BARCODE_ENTRY = True Then
                    If ValidateRow(flx_Entry) Then

                        ' CurrentRow equals e.Row here, since only the PROSTOCK branch changes it
                        ' and that branch always exits.
                        Call Me.MergeRows(e.Row, CurrentRow)
                        ' The ITCODE branch has already moved the editor, so moving it again after
                        ' an item code edit is skipped.
                        If .Cols(e.Col).Name.Trim.ToUpper <> "ITCODE".ToUpper Then
                            _ComnFunc.MoveEntryEditorNextColumn(flx_Entry, "itcode", True)
                        End If
                    End If
                Else
                    Dim NextCol As Integer = FindNextEditableCol(flx_Entry, e.Row, e.Col)
                    ' A result of -2 appends a row. A result of -1 means the row has no further
                    ' editable column, so the cursor goes to the next row, or to a new one when on
                    ' the last row. Any other value is the target column index.
                    Select Case NextCol
                        Case -2
                            InsertNewRowAtLast(flx_Entry)
                            FocusToColumn()
                        Case -1

                            If e.Row = .Rows.Count - 1 Then
                                InsertNewRowAtLast(flx_Entry)
                            Else
                                .Row = e.Row + 1
                            End If
                            FocusToColumn()
                        Case Else

                            .Col = NextCol
                    End Select
                End If
            End With

        Catch ex As Exception
            ' Errors are reported with the tag "fEntry # AE" and are not rethrown.
            Exceptions(ex.Message, "fEntry # AE")
        Finally
            ' These steps run after every branch, including those that exit early or fail.
            SetGrdSrNos(flx_Entry)
            EvaluatateFormulaAndTotals(CurrentRow)

            CalculateNETAmount(True)
        End Try
    End Sub
    Private Sub IncreamentTakaNumber(ByVal r As Integer)
        Try
            ' Row 1 takes the next number from saved challans. Later rows add one to the row
            ' above, where Val turns a blank value into 0; for example, 41 gives 42 and a blank
            ' gives 1.
            If r = 1 Then
                flx_Entry.Item(r, "TAKA") = GetLastTakaNumber()
            Else
                flx_Entry.Item(r, "TAKA") = Val(flx_Entry.Item(r - 1, "TAKA")) + 1
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "IncreamentTakaNumber")
        End Try
    End Sub
    Private Function GetLastTakaNumber() As Integer
        ' Stays 1 when the query returns no row or throws.
        GetLastTakaNumber = 1
        Dim str As String = ""
        Dim dtmaxno As New DataTable
        Try

            ' The highest saved taka is taken for this menu type and company, excluding rows of
            ' the bill being edited. ifnull turns an empty set into 0, so the result is then 1; a
            ' maximum of 57 gives 58.
            str = "select ifnull(max(ctrans.taka),0) as maxno from ctrans where (ctrans.menu_type=" & _mnuType & ") and (ctrans.companyid=" & _CompanyID & ") and (ctrans.billtransid<>" & Val(txt_Bill.Tag) & ");"
            dtmaxno = _ComnFunc.GetData(str, conn, False)

            If dtmaxno.Rows.Count > 0 Then
                GetLastTakaNumber = dtmaxno.Rows(0).Item("maxno") + 1
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetLastTakaNumber")
        Finally
            If IsNothing(dtmaxno) = False Then dtmaxno.Dispose()
        End Try
    End Function


#Region " Windows Form Designer generated code "

#End Region

End Class
