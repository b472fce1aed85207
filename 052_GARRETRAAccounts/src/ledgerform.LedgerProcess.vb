' Adds the ledger form's helper panes: a find panel, a bill-items pane, a progress message box and
' a pop-up showing the total of selected cells. Selecting a ledger row whose MENU_TYPE falls in
' the listed ranges runs SetTransMonitorGrd and then LoadBillItems. SetTransMonitorGrd builds the
' flx_trans columns from template rows. LoadBillItems fills the rows and writes per-column totals
' into flx_trans_tot, whose column count, widths and names mirror flx_trans so each total sits
' under its column. Most failures are passed to Exceptions with the method name and the method
' returns early or False.
Imports C1.Win.C1FlexGrid

Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

#Region "Ledger Process"
#Region "Find Text in Grid"
    ''' <summary>
    ''' Shows the find group box over the exact bounds of flx_tot_ledger, or hides it and returns
    ''' focus to flx_ledger. Calling it while the box is already visible leaves the column list and
    ''' result label unchanged.
    ''' </summary>
    Private Sub ShowFind(ByVal mShow As Boolean)
        Try
            If mShow Then
                If gp_find.Visible Then Exit Sub
                ' The column list is rebuilt on every show, so it matches the columns visible now
                ' and preselects the current column.
                Setcmb_sech_cols()
                gp_find.Left = flx_tot_ledger.Left
                gp_find.Top = flx_tot_ledger.Top
                gp_find.Height = flx_tot_ledger.Height
                gp_find.Width = flx_tot_ledger.Width
                lbl_fnd_resut.Text = ""
                gp_find.Visible = True
                gp_find.BringToFront()
                txt_seachtxt.Focus()
            Else
                gp_find.Visible = False
                gp_find.SendToBack()
                flx_ledger.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowFind")
        End Try
    End Sub
#End Region
#Region "Transaction to Bill Items"
    Private Sub ShowBillItemPane()
        Try
            Try
                Me.Cursor = Cursors.WaitCursor
                With flx_ledger
                    ' The items grid is cut back to its header first, so the early exits below and
                    ' a non-matching menu type never leave a previous bill's items showing; the
                    ' Finally still restores the cursor on Exit Sub.
                    flx_trans.Rows.Count = 1
                    If .Rows.Count <= 1 Then
                        Exit Sub
                    End If
                    If .Row <= 0 Then
                        Exit Sub
                    End If
                    Dim EptId As Integer = 0
                    Dim BillID As Integer = 0
                    Dim MenuID As Double = Val(.GetDataDisplay(.Row, grdcol.MENU_TYPE))
                    ' Only these menu-type ranges have bill items. For example, 150 or 6120
                    ' qualifies while 300 does not, and non-numeric text gives Val 0, which takes
                    ' the else branch.
                    If (MenuID >= 101 And MenuID <= 199) Or (MenuID >= 201 And MenuID <= 299) Or (MenuID >= 601 And MenuID <= 699) Or (MenuID >= 1101 And MenuID <= 1199) Or (MenuID >= 4101 And MenuID <= 4199) Or (MenuID >= 6101 And MenuID <= 6199) Then
                        EptId = Val(.GetDataDisplay(.Row, grdcol.EPT_ID))
                        BillID = Val(.GetDataDisplay(.Row, grdcol.BILL_ID))
                        ' Columns must exist before loading, because LoadBillItems copies only the
                        ' source columns whose names match flx_trans columns. The TRANS pane is
                        ' activated only when both steps report success.
                        If SetTransMonitorGrd(EptId) Then
                            If LoadBillItems(BillID) Then
                                dm.DockAreas("DP_TRANS").Panes.Item("TRANS").Activate()
                            End If
                        End If
                    Else
                        dm.FlyIn(True)
                    End If
                End With
            Catch ex As Exception
                Exceptions(ex.Message, "ShowBillItemPane")
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds flx_trans with a fixed Sr.No column at index 0 plus one column per template row, so
    ''' 5 template rows give 6 columns. Returns True on success and False after any exception, for
    ''' example from the template query or a bad decimals value.
    ''' </summary>
    Private Function SetTransMonitorGrd(ByVal eptid As Integer) As Boolean
        SetTransMonitorGrd = False
        Dim cnt As New DataTable
        Dim ColSI As Integer = 0
        Try
            cnt = Services.GetEPTemplateData(eptid, CONN).Tables(0)
            With flx_trans
                .Redraw = False
                .Rows.Count = 1
                .Rows.Fixed = 1
                flx_trans_tot.Rows.Count = 1
                flx_trans_tot.Rows.Fixed = 1
                .Cols.Count = cnt.Rows.Count + 1
                flx_trans_tot.Cols.Count = .Cols.Count
                .Cols.Fixed = 1
                .Item(0, ColSI) = "Sr.No"
                .Cols(ColSI).Name = "SrNo"
                .Cols(ColSI).DataType = GetType(System.String)
                .Cols(ColSI).Width = 45
                flx_trans_tot.Cols(ColSI).Width = .Cols(ColSI).Width
                ColSI = ColSI + 1
                For Each Dtr As DataRow In cnt.Rows
                    .Item(0, ColSI) = StrConv(Dtr.Item("ColText"), VbStrConv.ProperCase)
                    .Cols(ColSI).Name = Dtr.Item("ColDBField")
                    ' Packs five template fields separated by "|": TrnasID, Editable, ShowSum,
                    ' ColFormula and ShowInBill. LoadBillItems reads the third part (index 2) to
                    ' decide whether a column is totalled, so the order must stay fixed.
                    .Cols(ColSI).UserData = String.Concat(Dtr.Item("TrnasID"), "|", Dtr.Item("Editable"), "|", Dtr.Item("ShowSum"), "|", Dtr.Item("ColFormula"), "|", Dtr.Item("ShowInBill"))
                    .Cols(ColSI).Width = Val(Dtr.Item("ColWidth_Other"))
                    flx_trans_tot.Cols(ColSI).Width = .Cols(ColSI).Width
                    flx_trans_tot.Cols(ColSI).Name = .Cols(ColSI).Name
                    ' Read-only columns are marked with _bckColor and black text.
                    If Dtr.Item("Editable") = "0" Then
                        .Cols(ColSI).StyleNew.BackColor = _bckColor
                        .Cols(ColSI).StyleNew.ForeColor = Color.Black
                    End If
                    ' Integer.Parse throws on non-integer decimals text, and that lands in the
                    ' Catch, so the method returns False.
                    SetGrdColDataType(ColSI, Dtr.Item("ColDataType"), Integer.Parse(Dtr.Item("decimals").ToString()))
                    ColSI = ColSI + 1
                Next
                Dim j As Integer
                j = 0
                ' DESC1, or PARTY when there is no DESC1, takes the width left over from every
                ' other visible column, including Sr.No, minus 20. For example, a width of 800
                ' with others summing to 600 gives 180.
                If FindItemCol("DESC1") = True Then
                    For i As Integer = 0 To .Cols.Count - 1
                        If .Cols(i).Visible = True Then
                            If .Cols(i).Name.ToUpper <> "DESC1" Then
                                j = j + .Cols(i).Width
                            End If
                        End If
                    Next
                    .Cols("DESC1").Width = .Width - j - 20
                    flx_trans_tot.Cols("DESC1").Width = .Cols("DESC1").Width
                ElseIf FindItemCol("PARTY") = True Then
                    For i As Integer = 0 To .Cols.Count - 1
                        If .Cols(i).Visible = True Then
                            If .Cols(i).Name.ToUpper <> "PARTY" Then
                                j = j + .Cols(i).Width
                            End If
                        End If
                    Next
                    .Cols("PARTY").Width = .Width - j - 20
                    flx_trans_tot.Cols("PARTY").Width = .Cols("PARTY").Width
                End If
                .Redraw = True
            End With
            SetTransMonitorGrd = True
        Catch ex As Exception
            SetTransMonitorGrd = False
            Exceptions(ex.Message, "SetTransMonitorGrd")
        Finally
            cnt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills flx_trans with one row per bill item below the header, then computes the totals row.
    ''' Returns True only when the bill has rows. An empty result clears the transport boxes and
    ''' returns False. GoTo EndI skips to the end, while the Finally still disposes the table.
    ''' </summary>
    Private Function LoadBillItems(ByVal billid As Integer) As Boolean
        LoadBillItems = False
        Dim cnt As New DataTable
        Dim ColSrI As Integer = 0
        Try
            cnt = Services.LoadFullBill(billid, CONN, "")
            If cnt.Rows.Count > 0 Then
                With flx_trans
                    .Redraw = False
                    .Rows.Count = cnt.Rows.Count + 1
                    ' Lets pending window messages run while redraw is off.
                    Application.DoEvents()
                    ' Transport details are taken from the first item row only. A DBNull here
                    ' shows as an empty box.
                    txt_lr.Text = cnt.Rows(0).Item("LR").ToString
                    txt_lrdt.Text = Mid(cnt.Rows(0).Item("LRDT").ToString, 1, 10)
                    txt_transport.Text = cnt.Rows(0).Item("TRANSPORT").ToString
                    txt_broker.Text = cnt.Rows(0).Item("BROKER").ToString
                    txt_caseno.Text = cnt.Rows(0).Item("CASENO").ToString
                    TXT_DESTI.Text = cnt.Rows(0).Item("DEVL_TO").ToString
                    For Each rw As DataRow In cnt.Rows
                        ' The counter starts at 0 and is raised before use, so the first item
                        ' lands in row 1 under the header.
                        ColSrI = ColSrI + 1
                        For Each Col As DataColumn In cnt.Columns
                            If FindItemCol(Col.ColumnName) = True Then
                                If Col.ColumnName.ToUpper = "SRNO" Then
                                    ' Serial numbers are zero-padded to three digits, so 7 becomes
                                    ' "007".
                                    .Item(ColSrI, Col.ColumnName) = Val(rw.Item(Col)).ToString("000")
                                ElseIf Col.DataType.ToString.ToUpper.Contains("DATE") Then
                                    ' Shows only the date part of a date-time value; other values
                                    ' keep the first 10 characters of their text.
                                    .Item(ColSrI, Col.ColumnName) = If(TypeOf rw.Item(Col) Is Date, CDate(rw.Item(Col)).ToShortDateString(), Mid(rw.Item(Col).ToString, 1, 10))
                                Else
                                    .Item(ColSrI, Col.ColumnName) = rw.Item(Col)
                                End If
                            End If
                        Next
                    Next
                    ' For each column, the total starts at 0.0 and is then either summed or
                    ' blanked. Columns without UserData, such as Sr.No, or with ShowSum other than
                    ' "1" end up blank.
                    Dim Dtarr As String()
                    For i As Integer = 0 To .Cols.Count - 1
                        Dtarr = Nothing
                        flx_trans_tot.Item(0, i) = 0.0
                        If IsNothing(.Cols(i).UserData) = False Then
                            If .Cols(i).UserData.ToString.Contains("|") Then
                                Dtarr = .Cols(i).UserData.ToString.Split("|")
                                If Dtarr.Length > 0 Then
                                    If Dtarr(2) = "1" Then
                                        If .Cols(i).Name.ToUpper = "AMOUNT" Then
                                            For II As Integer = 1 To .Rows.Count - 1
                                                ' The running total is re-read as displayed text and
                                                ' reformatted on each step, so it adds rounded
                                                ' values. With format "0.00", rows 10.5 and 4.25
                                                ' give "10.50" and then "14.75".
                                                flx_trans_tot.Item(0, i) = Format(Val(flx_trans_tot.GetDataDisplay(0, i)) + Val(.GetDataDisplay(II, i)), flx_trans_tot.Cols(i).Format)
                                            Next
                                        Else
                                            For II As Integer = 1 To .Rows.Count - 1
                                                ' Apart from AMOUNT, summed columns skip rows whose
                                                ' RG check box is checked when the grid has an RG
                                                ' column; AMOUNT always adds every row.
                                                If FindItemCol("RG") = True Then
                                                    If .GetCellCheck(II, .Cols("RG").Index) = CheckEnum.Unchecked Then
                                                        flx_trans_tot.Item(0, i) = Format(Val(flx_trans_tot.GetDataDisplay(0, i)) + Val(.GetDataDisplay(II, i)), flx_trans_tot.Cols(i).Format)
                                                    End If
                                                Else
                                                    flx_trans_tot.Item(0, i) = Format(Val(flx_trans_tot.GetDataDisplay(0, i)) + Val(.GetDataDisplay(II, i)), flx_trans_tot.Cols(i).Format)
                                                End If
                                            Next
                                        End If
                                    Else
                                        flx_trans_tot.Item(0, i) = ""
                                    End If
                                Else
                                    flx_trans_tot.Item(0, i) = ""
                                End If
                            Else
                                flx_trans_tot.Item(0, i) = ""
                            End If
                        Else
                            flx_trans_tot.Item(0, i) = ""
                        End If
                    Next
                    .Redraw = True
                End With
                LoadBillItems = True
                GoTo EndI
            Else
                With flx_trans
                    ' Setting the row count to 0 also removes the header row, while flx_trans_tot
                    ' keeps whatever totals it held.
                    .Rows.Count = 0
                    txt_lr.Clear()
                    ' The date box gets a placeholder text instead of being cleared.
                    txt_lrdt.Text = "00/00/0000"
                    txt_transport.Clear()
                    txt_broker.Clear()
                    txt_caseno.Clear()
                    TXT_DESTI.Clear()
                End With
                GoTo EndI
            End If
        Catch ex As Exception
            LoadBillItems = False
            Exceptions(ex.Message, "LoadBillItems")
        Finally
            cnt.Dispose()
        End Try
EndI:
    End Function

    ''' <summary>
    ''' Compares names without regard to case against every flx_trans column and returns True on the
    ''' first match. It serves both the width fitting and the choice of which source columns to
    ''' copy.
    ''' </summary>
    Private Function FindItemCol(ByVal columnname As String) As Boolean
        FindItemCol = False
        Try
            With flx_trans
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Name.ToUpper = columnname.ToUpper Then
                        FindItemCol = True
                        Exit Function
                    End If
                Next
            End With
        Catch ex As Exception
            FindItemCol = False
            Exceptions(ex.Message, "FindItemCol")
        End Try
    End Function

    ''' <summary>
    ''' Picks the column type from the first three letters of the template's type text, ignoring
    ''' case. "int…" becomes right-aligned Int32. "dou…" becomes Double with pDecimals zeros, so 2
    ''' gives "0.00". "tin…" becomes a centred Boolean, and anything else becomes left-aligned
    ''' String. The totals grid copies the type only for int and double, and the format only for
    ''' double.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flx_trans
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = System.Type.GetType("System.Int32")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                    flx_trans_tot.Cols(mCol).DataType = System.Type.GetType("System.Int32")
                Case "dou".ToUpper
                    .Cols(mCol).DataType = System.Type.GetType("System.Double")
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                    flx_trans_tot.Cols(mCol).DataType = System.Type.GetType("System.Double")
                    flx_trans_tot.Cols(mCol).Format = .Cols(mCol).Format
                Case "tin".ToUpper
                    .Cols(mCol).DataType = System.Type.GetType("System.Boolean")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = System.Type.GetType("System.String")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

#End Region
#Region "Process Message Pane"
    ''' <summary>
    ''' DoEvents lets the message box paint before the caller continues with long work on the UI
    ''' thread.
    ''' </summary>
    Private Sub ShowProcess(ByVal bShow As Boolean, Optional ByVal sProText As String = "")
        gpbx_process.Visible = bShow
        lbl_promsg.Text = sProText
        Application.DoEvents()
    End Sub
#End Region
#End Region

    Private Sub ledgerform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps the check box out of the Tab key order.
        CHK_BRKER.TabStop = False
    End Sub
#Region "Grid Cell showing Total"
    ''' <summary>
    ''' Works only when more than one ledger row is selected. It counts and sums the current
    ''' column's displayed values that pass IsNumeric, so selected values 100, "abc" and 50.5 give a
    ''' count of 2 and a sum of 150.5. The sum is also put on the clipboard, and the pane is shown
    ''' only for a non-zero sum.
    ''' </summary>
    Public Sub GetColSelCalculations()
        Dim RcUnt As Integer = 0
        Dim rwsSum As Double = 0.0
        Try
            With flx_ledger
                If .Rows.Selected.Count > 1 Then
                    For i As Integer = .Rows.Fixed To .Rows.Count - 1
                        If .Rows(i).Selected Then
                            If IsNumeric(.GetDataDisplay(i, .Col)) Then
                                RcUnt = RcUnt + 1
                                rwsSum = rwsSum + Val(.GetDataDisplay(i, .Col))
                            End If
                        End If
                    Next
                    Clipboard.Clear()
                    Clipboard.SetText(rwsSum, TextDataFormat.Text)
                    lbl_cell_cnt.Text = RcUnt.ToString("0")
                    lbl_cell_sum.Text = rwsSum.ToString(COMPANY_DESIMALS_FORMAT)
                    CellTotalPane(Not (rwsSum = 0.0))
                Else
                    CellTotalPane(False)
                End If
            End With
        Catch ex As Exception
            ' On an exception the labels are reset, but the pane's visibility is left as it was.
            lbl_cell_cnt.Text = "0"
            lbl_cell_sum.Text = "0.00"
        End Try
    End Sub
    Private Sub CellTotalPane(ByVal mShow As Boolean)
        Dim LstRow As Integer = 0
        Try
            If mShow Then
                LstRow = GetLastinaSelection()
                If LstRow > 0 Then
                    ' The pane sits to the left of the current column, overlapping it by 6 pixels,
                    ' and one pane-height below the last selected row's cell.
                    gp_cell_cal.Left = flx_ledger.Cols(flx_ledger.Col).Left - gp_cell_cal.Width + 6
                    gp_cell_cal.Top = flx_ledger.GetCellRect(LstRow, flx_ledger.Col).Bottom + gp_cell_cal.Height
                    gp_cell_cal.Visible = True
                    gp_cell_cal.BringToFront()
                End If
            Else
                gp_cell_cal.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Returns the index of the lowest selected row by scanning every row from the top. It returns
    ''' 0 when one or no rows are selected or on error, and CellTotalPane treats 0 as nothing to
    ''' place.
    ''' </summary>
    Private Function GetLastinaSelection() As Integer
        GetLastinaSelection = 0
        Try
            With flx_ledger
                If .Rows.Selected.Count > 1 Then
                    For i As Integer = .Rows.Fixed To .Rows.Count - 1
                        If .Rows(i).Selected = True Then
                            GetLastinaSelection = .Rows(i).Index
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            GetLastinaSelection = 0
        End Try
    End Function

#Region "ComboBox processing"
    ''' <summary>
    ''' Lists the names of visible ledger columns, with BeginUpdate and EndUpdate so the combo
    ''' redraws once, then selects the current column.
    ''' </summary>
    Private Sub Setcmb_sech_cols()
        Try
            With flx_ledger
                cmb_sech_cols.BeginUpdate()
                cmb_sech_cols.Items.Clear()
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        cmb_sech_cols.Items.Add(.Cols(i).Name)
                    End If
                Next
                cmb_sech_cols.EndUpdate()
                Dim md As Integer = cmb_sech_cols.FindStringExact(.Cols(.Col).Name)
                ' When the current column is not listed, REFERENCE_REMARKS is selected; if that is
                ' missing too, FindStringExact returns -1, which leaves nothing selected.
                If md < 0 Then
                    cmb_sech_cols.SelectedIndex = cmb_sech_cols.FindStringExact("REFERENCE_REMARKS")
                Else
                    cmb_sech_cols.SelectedIndex = md
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "Setcmb_sech_cols")
        End Try
    End Sub

#End Region
End Class
