' Lets the user pick a lot from the flx_lots grid, load that lot's takas from
' Services.GetLOTTAKAs, tick and edit them, and write the ticked ones back into the invoice. The
' search box drives SearchLOT on every keystroke, and Enter runs SelectLOT, which calls GetTAKAs.
' In taka-wise mode GetTAKAs fills flx_taka_Entry; otherwise it fills the current flx_Entry row.
' Each edit recomputes the flx_taka_total row and the state of the OK button. On OK, SaveTakaRows
' replaces the TAKA_TABLE rows for the key held in pnl_odr_lst.Tag, then pushes the totals into
' the current flx_Entry row.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the takas of one lot and tags every grid row it fills with pTAKAROW. That tag is the
    ''' key SaveTakaRows later filters on. allSelect only decides where focus lands afterwards.
    ''' </summary>
    Private Sub GetTAKAs(pTAKAROW As Integer, pLotNo As String, pQualityName As String, allSelect As Boolean)

        Dim TAKAs As New DataTable

        Try
            Cursor = Cursors.WaitCursor
            ' Val turns a Tag that is empty or not numeric into 0, so the lookup still runs with a
            ' zero account or bill.
            TAKAs = Services.GetLOTTAKAs(pLotNo, Val(Me.txt_Account.Tag), _CompanyID, Val(Me.txt_Bill.Tag), conn, True)
            If TAKAs.Rows.Count > 0 Then
                'Copy LOT TAKA and create copy
                Dim mRow As Integer
                If TAKAWISE_ENTRY Then
                    With Me.flx_taka_Entry
                        ' Setting the row count to 1 keeps only the fixed header row, which drops
                        ' the takas of any lot loaded before. Redraw stays off until every row has
                        ' been added.
                        .Rows.Count = 1
                        .Redraw = False
                        For Each tRow As DataRow In TAKAs.Rows
                            mRow = .Rows.Add().Index
                            ' The serial comes from the grid row index, so row 7 shows "007".
                            .Item(mRow, "Srno") = Format(mRow, "000")
                            .Item(mRow, "desc1") = pQualityName
                            .Item(mRow, "lotno") = pLotNo
                            .Item(mRow, "dpcs") = tRow("dpcs")
                            .Item(mRow, "dqty") = tRow("dqty")
                            .Item(mRow, "CONPCS") = tRow("CPCS")
                            .Item(mRow, "CONQTY") = tRow("CQTY")
                            .Item(mRow, "pcs") = tRow("pcs")
                            .Item(mRow, "qty") = tRow("qty")
                            .Item(mRow, "SHORT") = tRow("SHORT")
                            .Item(mRow, "SHRT_PER") = tRow("SHRT_PER")
                            .Item(mRow, "ITEMCODE") = tRow("itemcode")
                            .Item(mRow, "RATE") = tRow("rate")
                            ' ACITEMRATE starts equal to RATE from the same source column.
                            .Item(mRow, "ACITEMRATE") = tRow("rate")
                            .Item(mRow, "uid") = tRow("uid")
                            .Item(mRow, "PUR_BILL_ID") = tRow("ubillid")
                            .Item(mRow, "OUT_BILL_ID") = tRow("billid")
                            .Item(mRow, "jchallan") = tRow("jchallan")
                            .Item(mRow, "TAKA") = pTAKAROW
                            ' A taka already recorded for this lot and TAKA key is shown red and
                            ' pre-ticked, so reopening the lot keeps the earlier choice. Every
                            ' other taka starts black and unticked.
                            If GetExistedLOTTAKA(pLotNo, pTAKAROW, tRow("uid")) Then
                                .GetCellRange(mRow, 1, mRow, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                                .Item(mRow, fLOT.SEL) = True
                            Else
                                .GetCellRange(mRow, 1, mRow, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                                .Item(mRow, fLOT.SEL) = False
                            End If
                        Next
                        .Redraw = True
                    End With
                    ' The totals and the OK button are computed once after the loop, because both
                    ' scan all ticked rows.
                    Me.GetTAKATotal()
                    Me.btn_o_ok.Enabled = ValidateTakaSel()
                Else
                    With Me.flx_Entry
                        mRow = .Row
                        For Each trow As DataRow In TAKAs.Rows
                            For Each tCol As DataColumn In TAKAs.Columns
                                ' Only columns that flx_Entry also has are copied by name. CPCS
                                ' and CQTY are mapped by hand, and any other column the grid lacks
                                ' is ignored.
                                If FindColumn(tCol.ColumnName) >= 0 Then
                                    .Item(mRow, tCol.ColumnName) = trow(tCol)
                                Else
                                    Select Case tCol.ColumnName.ToUpper
                                        Case "CPCS"
                                            ' CONPCS and CONQTY take the converted CPCS and
                                            ' CQTY, as in the roll grid.
                                            .Item(mRow, "CONPCS") = trow("CPCS")
                                        Case "CQTY"
                                            .Item(mRow, "CONQTY") = trow("CQTY")
                                    End Select
                                End If
                            Next
                            .Item(mRow, "SRNO") = Format(mRow, "000")
                            .Item(mRow, "TAKA") = pTAKAROW
                            .Item(mRow, "desc1") = pQualityName
                            .Item(mRow, "PUR_BILL_ID") = trow("ubillid")
                            .Item(mRow, "OUT_BILL_ID") = trow("billid")
                            ' In this branch uid comes from the takarow column, not from uid as in
                            ' the taka-wise branch. PCS and QTY are zeroed so the user enters
                            ' them.
                            .Item(mRow, "uid") = trow("takarow")
                            .Item(mRow, "PCS") = 0
                            .Item(mRow, "QTY") = 0
                        Next
                    End With
                End If
                ' This focus step runs in both modes. SelectLOT passes True, which puts focus on
                ' qty of the first taka row; otherwise focus goes to the conqty column.
                If allSelect Then
                    Me.flx_taka_Entry.Row = 1
                    Me.flx_taka_Entry.Col = Me.flx_taka_Entry.Cols("qty").Index
                    Me.flx_taka_Entry.Select()
                Else
                    Me.flx_taka_Entry.Focus()
                    Me.flx_taka_Entry.Col = Me.flx_taka_Entry.Cols("conqty").Index
                End If
            Else
                MessageBox.Show("There is no Taka data or referred LOT Number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTAKAs")
        Finally
            ' TAKAs is disposed and the cursor restored whether the load succeeded, found nothing
            ' or threw.
            With TAKAs
                .Dispose()
            End With
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks SEL on every lot row except mRow. SelectLOT passes 0, the header row, so all data
    ''' rows end up unchecked before one is ticked.
    ''' </summary>
    Private Sub DeselectLOT(ByVal mRow As Integer)
        Try
            With Me.flx_lots
                For loopCntr As Integer = 1 To .Rows.Count - 1
                    If loopCntr = mRow Then Continue For
                    .SetCellCheck(loopCntr, fLOT.SEL, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "DeselectLOT")
        End Try
    End Sub

    Private Sub txt_search_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_search.KeyPress
        ' Key code 13 is Enter. With search text it selects the row SearchLOT positioned; with an
        ' empty box it just moves focus into the lot grid's SEL column.
        If Asc(e.KeyChar) = 13 Then
            If txt_search.Text.Trim.Length > 0 Then
                Call SelectLOT()
            Else
                Me.flx_lots.Focus()
                Me.flx_lots.Col = fLOT.SEL
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of the search text. A match makes it the current lot row and enables
    ''' OK. No match sets Row to -1, which SelectLOT treats as nothing to select.
    ''' </summary>
    Private Sub SearchLOT()
        Try
            With Me.flx_lots
                Dim mRow As Integer = .FindRow(txt_search.Text.Trim, 1, fLOT.LOT, False, True, False)
                If mRow > 0 Then
                    If txt_search.Text.Trim.Length = 0 Then
                        ' An empty search reports all data rows; the header row is not counted.
                        Me.lbl_msg.Text = (.Rows.Count - 1).ToString + " Item(s) found."
                    Else
                        Me.lbl_msg.Text = FindItems(txt_search.Text, fLOT.LOT).ToString + " Item(s) found."
                    End If
                    Me.btn_o_ok.Enabled = True
                    .Row = mRow
                Else
                    Me.btn_o_ok.Enabled = False
                    Me.lbl_msg.Text = "No item(s) found !"
                    .Row = -1
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SearchLOT")
        End Try
    End Sub

    Private Sub txt_search_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_search.TextChanged
        SearchLOT()
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. On Yes it leaves exactly one lot ticked and loads its takas,
    ''' passing the display text of the TAKAROW, LOT and Quality cells. The TAKAROW text is
    ''' converted implicitly to the Integer parameter.
    ''' </summary>
    Private Sub SelectLOT()
        Dim mRow As Integer = Me.flx_lots.Row
        Try
            If mRow < 0 Then Exit Sub
            With Me.flx_lots
                If MessageBox.Show("Do you want to select the referred LOT Number and its items?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Call DeselectLOT(0)
                    .SetCellCheck(mRow, fLOT.SEL, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    GetTAKAs(.GetDataDisplay(mRow, fLOT.TAKAROW), .GetDataDisplay(mRow, fLOT.LOT), .GetDataDisplay(mRow, fLOT.Quality), True)
                    Me.btn_o_ok.Focus()
                Else
                    Me.flx_lots.Focus()
                    Me.flx_lots.Col = fLOT.SEL
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectLOT")
        End Try

    End Sub

    ''' <summary>
    ''' Counts lot rows whose trimmed, upper-cased text in pCol begins with the trimmed, upper-cased
    ''' search text. For example, "ab" matches "AB12" and "ab 9". An empty search gives a length of
    ''' 0, so Mid returns "" and every row counts. Errors are swallowed, and the count reached so
    ''' far is returned.
    ''' </summary>
    Private Function FindItems(ByVal fString As String, ByVal pCol As Integer) As Integer
        Dim mRow As Integer = 0
        Dim slength As Integer = fString.Trim.Length
        Try
            With Me.flx_lots
                For loopCntr As Integer = 1 To .Rows.Count - 1
                    If Mid(.GetDataDisplay(loopCntr, pCol).Trim.ToUpper, 1, slength) = fString.Trim.ToUpper Then mRow = mRow + 1
                Next
            End With
        Catch ex As Exception

        End Try
        Return mRow
    End Function
    ''' <summary>
    ''' Builds the single total row column by column. Hidden columns and the listed text or id
    ''' columns copy row 1's text. Every other visible column sums only ticked rows: ticked qty
    ''' values 10.5 and 4 give 14.5, and if nothing is ticked the cell is left blank.
    ''' </summary>
    Private Sub GetTAKATotal()
        Dim ColData As String = ""
        Try
            With Me.flx_taka_Entry
                For loopCntr As Integer = 1 To .Cols.Count - 1
                    If .Cols(loopCntr).Visible Then
                        Select Case .Cols(loopCntr).Name.ToUpper
                            Case "SEL", "SRNO", "DESC1", "LOTNO", "RATE", "PUR_BILL_ID", "UID", "OUT_BILL_ID", "JCHALLAN"
                                ColData = .GetDataDisplay(1, loopCntr)
                            Case Else
                                For rCntr As Integer = 1 To .Rows.Count - 1
                                    If .GetCellCheck(rCntr, .Cols("SEL").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                        ColData = Val(ColData) + Val(.GetDataDisplay(rCntr, loopCntr))
                                    End If
                                Next
                        End Select
                    Else
                        ColData = .GetDataDisplay(1, loopCntr)
                    End If
                    Me.flx_taka_total.Item(0, loopCntr) = ColData
                    ' Reset per column so one column's sum never carries into the next.
                    ColData = ""
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetTAKATotal")
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the row's shortage after any edit except one to SHORT itself. With conqty 100 and
    ''' qty 97.5, SHORT is 2.5 and SHRT_PER is 2.500. A conqty of 0 sets SHRT_PER to 0.000 instead
    ''' of dividing.
    ''' </summary>
    Private Sub flx_taka_Entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_taka_Entry.AfterEdit
        Call GetTAKATotal()
        If e.Col = Me.flx_taka_Entry.Cols("SEL").Index Then
            Me.btn_o_ok.Enabled = ValidateTakaSel()
        End If
        With Me.flx_taka_Entry
            If e.Col <> .Cols("SHORT").Index Then
                .Item(e.Row, "SHORT") = Val(.GetDataDisplay(e.Row, "conqty")) - Val(.GetDataDisplay(e.Row, "qty"))
                If Val(.GetDataDisplay(e.Row, "conqty")) <> 0 Then
                    .Item(e.Row, "SHRT_PER") = Format(Val(.GetDataDisplay(e.Row, "SHORT")) / Val(.GetDataDisplay(e.Row, "conqty")) * 100, "0.000")
                Else
                    .Item(e.Row, "SHRT_PER") = Format(0, "0.000")
                End If
                ' Entering qty ticks the row when non-zero and unticks it at zero. Totals and OK
                ' are then recomputed again, since the tick changed after the first total. Focus
                ' moves to the next row, one column left of qty, or to OK from the last row.
                If e.Col = .Cols("qty").Index Then
                    If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                        .SetCellCheck(e.Row, .Cols("SEL").Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    Else
                        .SetCellCheck(e.Row, .Cols("SEL").Index, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    End If
                    Me.GetTAKATotal()
                    Me.btn_o_ok.Enabled = ValidateTakaSel()
                    If e.Row <> .Rows.Count - 1 Then
                        .Row = e.Row + 1
                        .Col = .Cols("qty").Index - 1
                    Else
                        Me.btn_o_ok.Focus()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' pnl_odr_lst.Tag carries the TAKA key that the loaded rows were tagged with.
    ''' </summary>
    Private Sub btn_o_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_o_ok.Click
        ShowTakaEntry(False, 0, 0, "")
        SaveTakaRows(Me.pnl_odr_lst.Tag)
    End Sub
    ''' <summary>
    ''' Replaces every TAKA_TABLE row for pTakaRow with the ticked grid rows whose TAKA cell is
    ''' non-zero. Each grid column is copied by name as display text, so TAKA_TABLE needs a column
    ''' for every grid column name, or the copy throws and is reported.
    ''' </summary>
    Private Sub SaveTakaRows(ByVal pTakaRow As Integer)
        Dim tRows() As DataRow
        Dim tRow As DataRow
        Dim mRow As Integer
        Try
            tRows = TAKA_TABLE.Select("TAKA=" & pTakaRow)
            With Me.flx_taka_Entry
                ' Removing the old rows first means saving the same key again replaces the earlier
                ' takas instead of adding duplicates.
                If tRows.Length > 0 Then Call RemoveTakaEntries(pTakaRow)
                For eCntr As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(eCntr, .Cols("SEL").Index) <> CheckEnum.Checked Then Continue For
                    If Val(.GetDataDisplay(eCntr, .Cols("TAKA").Index)) = 0 Then Continue For
                    tRow = TAKA_TABLE.NewRow
                    For tCntr As Integer = 1 To .Cols.Count - 1
                        tRow(.Cols(tCntr).Name) = IIf(IsDBNull(.GetDataDisplay(eCntr, .Cols(tCntr).Name)), "0", .GetDataDisplay(eCntr, .Cols(tCntr).Name))
                    Next
                    TAKA_TABLE.Rows.Add(tRow)
                Next

            End With
            With Me.flx_taka_total
                For rCntr As Integer = 1 To .Cols.Count - 1
                    If FindColumn(.Cols(rCntr).Name) < 0 Then Continue For
                    ' Only total columns that flx_Entry also has are written, into whatever
                    ' flx_Entry row is current at that moment.
                    Me.flx_Entry.Item(Me.flx_Entry.Row, .Cols(rCntr).Name) = .GetDataDisplay(0, .Cols(rCntr).Name)
                Next
            End With
            ' The row's formulas are evaluated before the net amount is recalculated from it.
            EvaluatateFormulaAndTotals(Me.flx_Entry.Row, Me.flx_Entry)
            CalculateNETAmount(True)
            Me.flx_Entry.Focus()
            Me.flx_Entry.Col = Me.flx_Entry.Cols("qty").Index

        Catch ex As Exception
            Exceptions(ex.Message, "SaveTakaRows")
        Finally
            tRows = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Select returns a separate array, so removing rows from the table while walking that array
    ''' does not shift the loop.
    ''' </summary>
    Public Sub RemoveTakaEntries(ByVal pTakaRow As Integer)
        Dim tRows() As DataRow = TAKA_TABLE.Select("TAKA=" & pTakaRow)
        If tRows.Length > 0 Then
            For rCntr As Integer = 0 To tRows.Length - 1
                TAKA_TABLE.Rows.Remove(tRows(rCntr))
            Next
        End If
        tRows = Nothing
    End Sub

    ''' <summary>
    ''' Returns True as soon as any data row's sel cell is True. A grid with no ticked rows, or one
    ''' where the check throws, gives False.
    ''' </summary>
    Private Function ValidateTakaSel() As Boolean
        ValidateTakaSel = False
        Try
            With Me.flx_taka_Entry
                If .Rows.Count < 1 Then Exit Function
                For rCntr As Integer = 1 To .Rows.Count - 1
                    If .Item(rCntr, .Cols("sel").Index) = True Then
                        ValidateTakaSel = True
                        Exit Function
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateTakaSel")
        End Try
    End Function

    ''' <summary>
    ''' Both account boxes share these handlers; sender's Tag is passed through Val, so an empty Tag
    ''' becomes 0.
    ''' </summary>
    Private Sub txt_Account_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.GotFocus, txt_MainAc.GotFocus
        ShowAccountInf(True, Val(sender.tag))
    End Sub

    Private Sub txt_Account_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.LostFocus, txt_MainAc.LostFocus
        ShowAccountInf(False, 0)
    End Sub


End Class
