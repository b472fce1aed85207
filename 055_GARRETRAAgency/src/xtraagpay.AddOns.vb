' Maintains the rows of the flx_entry grid on the payment form: it adds new rows with default
' values, fills a row from the add/less master table when a description is chosen, numbers the
' rows and handles keyboard shortcuts. Pressing Insert calls InsertRowAtLast, which fills
' defaults, picks the starting type from configuration or an RGP lookup, then calls
' GenerateSerialNo, which renumbers rows and calls CalculateBal. SetAddLessData reads
' DTBLE_ADDLESS and the form's shared fields (_RGDISP_ID, the _RG_DISP_ values and the old remark
' strings) to fill a row's amounts, remarks, ids and debit/credit side. Every method shows its own
' error in a message box rather than passing it on.
Imports DevExpress.XtraEditors

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    ''Added 15-2-19
    Private _OLD_RGBAL_REMARK As String

#Region "Private Functions"

#Region "Add Ons"

    ''' <summary>
    ''' Returns True only when at least one add/less record matches malDesc. If none matches, it
    ''' warns and clears the row's type and rate. If an exception occurs, it warns and returns
    ''' False. Single quotes are doubled so the DataTable.Select filter stays valid, for example
    ''' O'NEIL becomes O''NEIL.
    ''' </summary>
    Private Function SetAddLessData(ByVal malDesc As String, ByVal mRow As Integer) As Boolean
        SetAddLessData = False
        Dim RW() As DataRow
        Try
            Cursor = Cursors.WaitCursor
            RW = DTBLE_ADDLESS.Select("ALDescptn='" & Replace(malDesc, "'", "''") & "'")
            With flx_entry
                If RW.Length > 0 Then
                    ' When several records share a description, each pass writes to the same grid
                    ' row, so the last match decides the final values.
                    For X As Integer = 0 To RW.Length - 1
                        ' Ids and flags are reset to zero so the row is handled as a new, unsaved
                        ' entry.
                        .Item(mRow, fcolent.trid) = 0
                        .Item(mRow, fcolent.temp_id) = 0
                        .Item(mRow, fcolent.vhno) = 0

                        .Item(mRow, fcolent.old_val) = 0                        '/Storing Old Value
                        .Item(mRow, fcolent.save_flg) = 0

                        .Item(mRow, fcolent.primary_biils) = 0
                        .Item(mRow, fcolent.slipid) = 0
                        .Item(mRow, fcolent.type) = RW(X)("ALDescptn")
                        .Item(mRow, fcolent.bchq) = " "
                        .Item(mRow, fcolent.bchqdt) = TXT_DATE.Text
                        ' A bank value the user has already entered is kept; only a blank bank
                        ' cell gets a single space.
                        If .GetDataDisplay(mRow, fcolent.bank).Trim.Length = 0 Then .Item(mRow, fcolent.bank) = " "

                        ''Special Case For RGP KOI Repeat==============================================================
                        If RW(X)("ALBehavior").ToString.ToUpper = "RGP" Then
                            ' The RGP and RG-EXCESS branches do the same work. A blank remark gets
                            ' _OLD_RGPAID_REMARK. When a dispatch id is set, the amount, LR
                            ' number, LR date and transporter come from the _RG_DISP_ fields.
                            ' Otherwise a zero amount is filled from GetTotalRGB(True).
                            If .GetDataDisplay(mRow, fcolent.remTerms).Trim.Length = 0 Then .Item(mRow, fcolent.remTerms) = _OLD_RGPAID_REMARK

                            If _RGDISP_ID <> 0 Then
                                .Item(mRow, fcolent.onamt) = _RG_DISP_AMT
                                .Item(mRow, fcolent.lrno) = _RG_DISP_LRNO
                                .Item(mRow, fcolent.bchqdt) = _RG_DISP_LRDT
                                .Item(mRow, fcolent.bank) = _RG_DISP_TRNSPRT
                                .Item(mRow, fcolent.bchqdt) = _RG_DISP_LRDT
                            Else
                                If Val(.GetDataDisplay(mRow, fcolent.onamt)) = 0 Then .Item(mRow, fcolent.onamt) = GetTotalRGB(True)
                            End If
                            ' The dispatch id is stored on the row, or zero when no dispatch is
                            ' selected. RGB and other behaviors always store zero.
                            .Item(mRow, fcolent.rgdispid) = _RGDISP_ID
                        ElseIf RW(X)("ALBehavior").ToString.ToUpper = "RG-EXCESS" Then
                            If .GetDataDisplay(mRow, fcolent.remTerms).Trim.Length = 0 Then .Item(mRow, fcolent.remTerms) = _OLD_RGPAID_REMARK

                            If _RGDISP_ID <> 0 Then
                                .Item(mRow, fcolent.onamt) = _RG_DISP_AMT
                                .Item(mRow, fcolent.lrno) = _RG_DISP_LRNO
                                .Item(mRow, fcolent.bchqdt) = _RG_DISP_LRDT
                                .Item(mRow, fcolent.bank) = _RG_DISP_TRNSPRT
                                .Item(mRow, fcolent.bchqdt) = _RG_DISP_LRDT
                            Else
                                If Val(.GetDataDisplay(mRow, fcolent.onamt)) = 0 Then .Item(mRow, fcolent.onamt) = GetTotalRGB(True)
                            End If
                            .Item(mRow, fcolent.rgdispid) = _RGDISP_ID
                        ElseIf RW(X)("ALBehavior").ToString.ToUpper = "RGB" Then
                            ' RGB rows use the balance remark instead of the paid remark, and take
                            ' their default amount from the previous row's balance.
                            If .GetDataDisplay(mRow, fcolent.remTerms).Trim.Length = 0 Then .Item(mRow, fcolent.remTerms) = _OLD_RGBAL_REMARK

                            If Val(.GetDataDisplay(mRow, fcolent.onamt)) = 0 Then .Item(mRow, fcolent.onamt) = GetOnAmount(mRow)
                            .Item(mRow, fcolent.rgdispid) = 0
                        Else
                            ' For any other behavior, a zero amount defaults to the absolute
                            ' balance of the row above. For example, a previous balance of -1250
                            ' gives 1250.
                            If Val(.GetDataDisplay(mRow, fcolent.onamt)) = 0 Then .Item(mRow, fcolent.onamt) = GetOnAmount(mRow)
                            .Item(mRow, fcolent.rgdispid) = 0
                        End If

                        ' The master remark is used only if the earlier branches left the remark
                        ' blank; a null master remark becomes a single space.
                        If .GetDataDisplay(mRow, fcolent.remTerms).Trim.Length = 0 Then .Item(mRow, fcolent.remTerms) = IIf(IsDBNull(RW(X)("ALRemark")), " ", RW(X)("ALRemark"))

                        ' typeid and ALTransID both take TrnasID, with 0 used when it is null.
                        .Item(mRow, fcolent.typeid) = IIf(IsDBNull(RW(X)("TrnasID")), 0, RW(X)("TrnasID"))
                        .Item(mRow, fcolent.ALTransID) = IIf(IsDBNull(RW(X)("TrnasID")), 0, RW(X)("TrnasID"))
                        .Item(mRow, fcolent.ALExpression) = IIf(IsDBNull(RW(X)("ALFormula")), " ", RW(X)("ALFormula"))
                        .Item(mRow, fcolent.ALBehavior) = IIf(IsDBNull(RW(X)("ALBehavior")), " ", RW(X)("ALBehavior"))
                        .Item(mRow, fcolent.ALKind) = IIf(IsDBNull(RW(X)("ALOutput")), " ", RW(X)("ALOutput"))
                        .Item(mRow, fcolent.ALAccID) = IIf(IsDBNull(RW(X)("AcTrnasID")), 0, RW(X)("AcTrnasID"))
                        ' A null ALCalWithBillAmt defaults to "1", while the other text columns
                        ' default to a single space.
                        .Item(mRow, fcolent.ALCalWithBillAmt) = IIf(IsDBNull(RW(X)("ALCalWithBillAmt")), "1", RW(X)("ALCalWithBillAmt"))
                        ' A rate the user already entered is kept; the master rate fills the cell
                        ' only while it is zero.
                        If Val(.GetDataDisplay(mRow, fcolent.rate)) = 0 Then .Item(mRow, fcolent.rate) = IIf(IsDBNull(RW(X)("rateamount")), 0, RW(X)("rateamount"))

                        ' The side is decided from the behavior as written back to the grid. The
                        ' listed add and tax behaviors become DR, and anything else becomes CR,
                        ' including RGP, RGB and a blank value. For example, CGST gives DR and RGB
                        ' gives CR.
                        Select Case .GetDataDisplay(mRow, fcolent.ALBehavior).Trim.ToUpper
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                .Item(mRow, fcolent.DrCr) = "DR"
                            Case Else
                                .Item(mRow, fcolent.DrCr) = "CR"
                        End Select
                    Next X
                    SetAddLessData = True
                Else
                    XtraMessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Item(mRow, fcolent.type) = ""
                    .Item(mRow, fcolent.rate) = 0
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetAddLessData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            RW = Nothing
            ' Because this runs in Finally, the wait cursor is cleared even when an exception was
            ' raised.
            Cursor = Cursors.Default
        End Try
    End Function

#End Region

#Region "Misc Functions"

    ''Added 15-2-19
    Private Function GetOnAmount(ByVal mRow As Integer) As Double
        ' Returns 0 for row 1 and below, because row 0 is the header and row 1 has no data row
        ' above it. Non-numeric balance text also reads as 0 through Val.
        GetOnAmount = 0
        Try
            With flx_entry
                If mRow > 1 Then GetOnAmount = Math.Abs(Val(.GetDataDisplay(mRow - 1, fcolent.bal)))
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetOnAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the new row, or -1 when no row was added or an error occurred. Passing
    ''' RGPAID as True takes the starting type from the first RGP add/less description instead of
    ''' the default.
    ''' </summary>
    Private Function InsertRowAtLast(Optional ByVal RGPAID As Boolean = False) As Integer
        InsertRowAtLast = -1
        Try
            With flx_entry
                ' A count of 1 means only the header row exists, so the first data row takes its
                ' date from TXT_DATE. It always starts as "SELECT BILL" unless RGPAID is set.
                If .Rows.Count = 1 Then
                    InsertRowAtLast = .Rows.Add.Index
                    .Item(InsertRowAtLast, fcolent.trid) = 0
                    .Item(InsertRowAtLast, fcolent.temp_id) = 0
                    .Item(InsertRowAtLast, fcolent.vhno) = 0
                    If RGPAID Then
                        .Item(InsertRowAtLast, fcolent.type) = GetRGPaidAddless()
                    Else
                        .Item(InsertRowAtLast, fcolent.type) = "SELECT BILL"
                    End If
                    .Item(InsertRowAtLast, fcolent.typeid) = 0
                    .Item(InsertRowAtLast, fcolent.slipid) = 0
                    .Item(InsertRowAtLast, fcolent.bchqdt) = TXT_DATE.Text
                    .Item(InsertRowAtLast, fcolent.bchq) = " "
                    .Item(InsertRowAtLast, fcolent.bank) = " "
                    .Item(InsertRowAtLast, fcolent.remTerms) = " "
                    .Item(InsertRowAtLast, fcolent.onamt) = 0
                    .Item(InsertRowAtLast, fcolent.amt) = 0
                    .Item(InsertRowAtLast, fcolent.bal) = 0
                    .Item(InsertRowAtLast, fcolent.ALTransID) = 0
                    .Item(InsertRowAtLast, fcolent.ALExpression) = " "
                    .Item(InsertRowAtLast, fcolent.ALAmount) = 0
                    .Item(InsertRowAtLast, fcolent.ALOutPut) = 0
                    .Item(InsertRowAtLast, fcolent.ALBehavior) = " "
                    .Item(InsertRowAtLast, fcolent.ALKind) = " "
                    .Item(InsertRowAtLast, fcolent.ALAccID) = 0
                    .Item(InsertRowAtLast, fcolent.ALCalWithBillAmt) = " "
                    .Item(InsertRowAtLast, fcolent.DrCr) = "DR"

                    .Item(InsertRowAtLast, fcolent.old_val) = 0                        '/Storing Old Value
                    .Item(InsertRowAtLast, fcolent.save_flg) = 0
                    .Item(InsertRowAtLast, fcolent.primary_biils) = 0
                    .Item(InsertRowAtLast, fcolent.esrno) = ""
                Else
                    ' A new row is refused while the last row's amount is zero. Focus moves back
                    ' to that row's type cell and the function returns -1.
                    If Val(.GetDataDisplay(.Rows.Count - 1, fcolent.amt)) = 0 Then
                        XtraMessageBox.Show("Can not insert new row. Previous row is invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        .Row = .Rows.Count - 1 : .Col = fcolent.type
                        Exit Function
                    End If
                    InsertRowAtLast = .Rows.Add.Index
                    .Item(InsertRowAtLast, fcolent.trid) = 0
                    .Item(InsertRowAtLast, fcolent.temp_id) = 0
                    .Item(InsertRowAtLast, fcolent.vhno) = 0
                    If RGPAID Then
                        .Item(InsertRowAtLast, fcolent.type) = GetRGPaidAddless()
                    Else
                        ' A DEF_ADDLESS configuration value of 1 makes later rows start as
                        ' "PAYMENT"; any other value keeps "SELECT BILL".
                        If Val(_CNFGREADER.GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.DEF_ADDLESS, _CONN, 0)) = 1 Then
                            .Item(InsertRowAtLast, fcolent.type) = "PAYMENT"
                        Else
                            .Item(InsertRowAtLast, fcolent.type) = "SELECT BILL"
                        End If
                    End If
                    .Item(InsertRowAtLast, fcolent.typeid) = 0
                    .Item(InsertRowAtLast, fcolent.slipid) = 0
                    ' The date is copied from the row above, so consecutive entries share a date
                    ' until the user changes it.
                    .Item(InsertRowAtLast, fcolent.bchqdt) = .GetDataDisplay(InsertRowAtLast - 1, fcolent.bchqdt)
                    .Item(InsertRowAtLast, fcolent.bchq) = " "
                    .Item(InsertRowAtLast, fcolent.bank) = " "
                    .Item(InsertRowAtLast, fcolent.remTerms) = " "
                    .Item(InsertRowAtLast, fcolent.onamt) = 0
                    .Item(InsertRowAtLast, fcolent.amt) = 0
                    .Item(InsertRowAtLast, fcolent.bal) = 0
                    .Item(InsertRowAtLast, fcolent.ALTransID) = 0
                    .Item(InsertRowAtLast, fcolent.ALExpression) = " "
                    .Item(InsertRowAtLast, fcolent.ALAmount) = 0
                    .Item(InsertRowAtLast, fcolent.ALOutPut) = 0
                    .Item(InsertRowAtLast, fcolent.ALBehavior) = " "
                    .Item(InsertRowAtLast, fcolent.ALKind) = " "
                    .Item(InsertRowAtLast, fcolent.ALAccID) = 0
                    .Item(InsertRowAtLast, fcolent.ALCalWithBillAmt) = " "
                    .Item(InsertRowAtLast, fcolent.DrCr) = "DR"

                    .Item(InsertRowAtLast, fcolent.old_val) = 0                        '/Storing Old Value
                    .Item(InsertRowAtLast, fcolent.save_flg) = 0
                    .Item(InsertRowAtLast, fcolent.primary_biils) = 0
                    .Item(InsertRowAtLast, fcolent.esrno) = ""
                End If
                ' The cursor lands on the type cell of the new row so the user can pick the
                ' add/less description next.
                .Row = InsertRowAtLast : .Col = fcolent.type
            End With

            ' Serial numbers and balances are recomputed after every successful insertion.
            GenerateSerialNo(flx_entry)
        Catch ex As Exception
            ' If an exception occurs, -1 is returned even when the row may already have been
            ' added.
            InsertRowAtLast = -1
            XtraMessageBox.Show("[InsertRowAtLast]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Reads the description of one addless_master record whose behavior is RGP. It falls back to
    ''' "SELECT BILL" when no such record exists or the query fails.
    ''' </summary>
    Private Function GetRGPaidAddless() As String
        GetRGPaidAddless = "SELECT BILL"
        Dim DT = New DataTable
        Dim QUERY As String = "select ALDescptn from addless_master where (ALBehavior='RGP') limit 1;"
        Try
            DT = _SERVICES.ExecuteQuery(QUERY, _CONN).Tables(0)
            If DT.Rows.Count > 0 Then
                GetRGPaidAddless = CStr(DT.Rows(0)("ALDescptn"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[InsertRowAtLast]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

#End Region

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Both checks only exit early, and any exception is ignored, so this handler does no other
    ''' work.
    ''' </summary>
    Private Sub flx_entry_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_entry.BeforeRowColChange
        Try
            If flx_entry.Rows.Count = 1 Then Exit Sub
            If e.NewRange.r1 < 0 Then Exit Sub
        Catch ex As Exception

        End Try
    End Sub

    Private Sub flx_entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_entry.KeyDown
        ' Insert adds a row and F5 calls RefreshALLists, each only when no modifier key is held.
        ' Shift+Delete alone calls RemoveSelRows on the grid.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Insert Then InsertRowAtLast(False)
        If Not e.Control And e.Shift And Not e.Alt And e.KeyCode = Keys.Delete Then RemoveSelRows(flx_entry, False)
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then RefreshALLists()
    End Sub

    ''' <summary>
    ''' Numbers rows whose column 1 is not blank, counting up from 1 and zero-padded to three
    ''' digits. Blank rows are skipped and do not use up a number, so data, blank, data gives "001",
    ''' then nothing, then "002". After numbering, CalculateBal recomputes the balances.
    ''' </summary>
    Private Sub GenerateSerialNo(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim SRNO As Integer = 1
        Try
            With flx
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, 1).Trim.Length > 0 Then
                        .Item(i, fcolent.srno) = Format(SRNO, "000")
                        SRNO += 1
                    End If
                Next
                CalculateBal()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateSerialNo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

End Class
