' Handles the edit events of the order entry grid: one handler decides which cells may be edited,
' the other fills and moves on after an edit. When the description is edited, the row is filled
' from the item lister when APP_OPTIONS.CO_ITMGRP_LISTER is "1"; otherwise, if the grid has an
' isub_entry column, the sub-item dialog sets that column and the piece count. Editing the rate
' can set SRATE. After every edit, focus moves to the next column or row, and the formulas, serial
' numbers and net amount are worked out again.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Common.SAMenuItems
Imports GARRETRA.Common.AppVariables
Imports GARRETRA.Common.KeyBoardNavigations
Imports GARRETRA.Common.CommonFunctions
Imports System.Windows.Forms
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Partial Public Class porderform
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Row 0 is the header and is never guarded. The Desc1 column is always editable. Other columns
    ''' are blocked if they are the itcode column, if they are shown in the _BCKCOLOR back colour,
    ''' or if the row has no description or a zero ItemCode.
    ''' </summary>
    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            If e.Row = 0 Then
                Return
            End If

            With flx_Entry
                If .Cols(e.Col).Name.Trim.ToUpper <> "Desc1".ToUpper Then
                    If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                        e.Cancel = True
                    ElseIf .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                        e.Cancel = True
                    ' Or evaluates both sides, so both cells are read even when the description is
                    ' empty.
                    ElseIf .Cols("Desc1")(e.Row) = "" Or Val(.Cols("ItemCode")(e.Row)) = 0 Then
                        e.Cancel = True

                    Else
                        e.Cancel = False
                    End If

                Else
                    If .Item(e.Row, e.Col) = "" Then
                    End If

                End If
            End With
        Catch ex As Exception
            ' A failure only reports the message and leaves e.Cancel unchanged.
            Call Exceptions(ex.Message, "fEntry # BE")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The description and rate columns each have their own handling. Every edit then runs the
    ''' shared column navigation unless the sub-item branch returns first. Whichever way it ends,
    ''' the Finally block refreshes the totals.
    ''' </summary>
    Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        Try
            Dim l_Mcol As Integer
            With flx_Entry

                If .Cols(e.Col).Name.Trim.ToUpper = "DESC1" Then
                    If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then
                        Dim l_DT As New DataTable
                        Dim G1 As GARRETRA.Listers.xtraGrpLister
                        Try
                            G1 = New GARRETRA.Listers.xtraGrpLister
                            ' The lister is passed the text just typed in desc1. Only the first
                            ' returned row is used.
                            l_DT = G1.xShow(Me.MdiParent, MENU_TYPE, CONN, flx_Entry.Item(flx_Entry.Row, "desc1"), False, False, 0)
                            If Not IsNothing(l_DT) Then
                                If l_DT.Rows.Count > 0 Then
                                    flx_Entry.Item(flx_Entry.Row, "itemcode") = l_DT.Rows(0).Item("itemcode")
                                    flx_Entry.Item(flx_Entry.Row, "desc1") = l_DT.Rows(0).Item("desc1")
                                    flx_Entry.Item(flx_Entry.Row, "ACITEMRATE") = l_DT.Rows(0).Item("RATE")
                                    flx_Entry.Item(flx_Entry.Row, "rate") = l_DT.Rows(0).Item("RATE")
                                    ' Only the first character of PER is kept, upper-cased, so
                                    ' "kg" is stored as "K".
                                    flx_Entry.Item(flx_Entry.Row, "per") = Mid(l_DT.Rows(0).Item("PER").ToString.ToUpper, 1, 1)
                                    flx_Entry.Item(flx_Entry.Row, "GRPNAME") = l_DT.Rows(0).Item("GROUPS")
                                    flx_Entry.Item(flx_Entry.Row, "ITM_SUB_GRP") = l_DT.Rows(0).Item("ITM_SUB_GRP")
                                    flx_Entry.Item(flx_Entry.Row, "GRPCODE") = l_DT.Rows(0).Item("CODE")
                                    ' A zero or blank ITEMVATPER falls back to 5, and a zero or
                                    ' blank rlperc falls back to 20. The hsncode and waste cells
                                    ' are filled only when those columns exist in the grid.
                                    If Val(l_DT.Rows(0).Item("ITEMVATPER")) = 0 Then
                                        flx_Entry.Item(flx_Entry.Row, "VATPERCENTAGE") = 5
                                    Else
                                        flx_Entry.Item(flx_Entry.Row, "VATPERCENTAGE") = l_DT.Rows(0).Item("ITEMVATPER")
                                    End If
                                    If SearchColumns("hsncode") Then
                                        flx_Entry.Item(flx_Entry.Row, "hsncode") = l_DT.Rows(0).Item("hsncode")
                                    End If
                                    If SearchColumns("waste") Then
                                        If Val(l_DT.Rows(0).Item("rlperc")) = 0 Then
                                            flx_Entry.Item(flx_Entry.Row, "waste") = 20
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "waste") = l_DT.Rows(0).Item("rlperc")
                                        End If
                                    End If

                                    txt_GrdEditor.Text = l_DT.Rows(0).Item("desc1")
                                    ' This column move is later replaced by the MoveToNextCol
                                    ' navigation below.
                                    flx_Entry.Col = flx_Entry.Col + 1
                                Else
                                    ' An empty result leaves the inner Try. The row stays
                                    ' unchanged, but navigation and recalculation still run.
                                    Exit Try
                                End If
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Item Select" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Finally
                            l_DT = Nothing
                        End Try
                    Else

                        If FindColumn("isub_entry") > 0 Then
                            Dim lFRSTRw As String
                            Dim rcpcs As Integer
                            Dim oo As GARRETRA.Common.XtraSubItems
                            ' The current isub_entry text goes to the dialog, and the value held
                            ' in lFRSTRw afterwards is written back. The returned count becomes
                            ' the row's pcs.
                            lFRSTRw = flx_Entry.GetDataDisplay(e.Row, "isub_entry")
                            rcpcs = 0
                            oo = New GARRETRA.Common.XtraSubItems(Services.GetConnectedDatabaseName)
                            rcpcs = oo.XShowMe(Me.MdiParent, .GetDataDisplay(e.Row, "itemcode"), lFRSTRw)
                            .Item(e.Row, "isub_entry") = lFRSTRw
                            .Item(e.Row, "pcs") = rcpcs

                            flx_Entry.Col = .Cols.Item("isub_entry").Index + 1
                            ' This Return skips the shared navigation, but the Finally block still
                            ' recalculates the row.
                            Return
                        End If
                    End If
                ' SRATE is derived only when adding a new order, with the lister option on, an
                ' SRATE column present and a positive packing percentage. For example, a rate of
                ' 100 at 12.5% gives 100 + Math.Round(12.5) = 112, because Math.Round rounds a
                ' midpoint to even by default.
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "RATE" Then
                    If Not EDIT_MODE Then
                        If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then
                            If SearchColumns("SRATE") Then
                                If _PACKING_PERC > 0 Then
                                    Dim Rat As Double
                                    Rat = Val(.GetDataDisplay(e.Row, "RATE"))
                                    If Rat > 0 Then
                                        .Item(e.Row, "SRATE") = Rat + Math.Round((Rat * _PACKING_PERC / 100))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                With flx_Entry
                    ' A result of -2 moves to the next row, starting from the first column after
                    ' desc1 that MoveToNextCol picks. A result of -1 appends a new last row. Any
                    ' other result is the column index to move to.
                    l_Mcol = MoveToNextCol(flx_Entry, e.Row, e.Col)
                    If l_Mcol = -2 Then
                        .Row = e.Row + 1
                        .Col = MoveToNextCol(flx_Entry, .Row, .Cols("desc1").Index)
                    ElseIf l_Mcol = -1 Then
                        InsertNewRowAtLast(flx_Entry)
                    Else
                        .Col = l_Mcol
                    End If
                End With
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "AE")
        Finally
            ' This runs on success, on an error and on the early Return, so the row's formulas,
            ' the serial numbers and the net amount always reflect the edit.
            Call EvaluatateFormulaAndTotals(e.Row)
            Call SetGrdSrNos(flx_Entry)
            Call EvaluatateFormulaAndTotals(e.Row)
            Call CalculateNETAmount(True)
        End Try
    End Sub


End Class
