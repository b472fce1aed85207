' Controls cell editing in the inward entry grid flx_Entry. BeforeEdit locks the itcode column,
' columns shown in _BCKCOLOR and any row lacking a description and item code. AfterEdit either
' fills a picked product into the item-name column or moves the cursor onward. After any edit it
' then recomputes formulas, serial numbers and the net amount.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.GlobalStuff
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Listers
Imports GARRETRA.Options
Imports GARRETRA.Options.Interface
Imports GARRETRA.RaldaDor
Imports GARRETRA.Users.Manager
Imports GARRETRA.Validator
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Printing.Interface

Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

    Private Sub flx_Entry_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            If e.Row = 0 Then Exit Sub
            With Me.flx_Entry
                Select Case .Cols(e.Col).Name.Trim.ToUpper
                    Case "Desc1".ToUpper
                        If CObj(.Item(e.Row, e.Col)) = "" Then

                        End If
                    Case "itcode".ToUpper
                        e.Cancel = True
                    Case Else
                        ' A column displayed in _BCKCOLOR is read-only whatever the row holds.
                        If .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                            e.Cancel = True
                            Exit Sub
                        End If

                        ' Other cells stay locked until the row has a description and a nonzero
                        ' ItemCode; an ItemCode of "0" gives Val 0 and cancels the edit.
                        If (CObj(.Cols("Desc1")(e.Row)) = "" Or Val(.Cols("ItemCode")(e.Row)) = 0) Then
                            e.Cancel = True
                        Else
                            e.Cancel = False
                        End If
                End Select

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # BE")
            Exit Sub
        Finally

        End Try

    End Sub
    Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        Dim icol As Integer

        Try
            If SearchColumns("INW_ITM_NAME") Then

                Select Case e.Col
                    Case flx_Entry.Cols.Item("INW_ITM_NAME").Index

                        Dim slViewer As New xtraProLister(CONN, ProductManageMode.MASTER)
                        Dim sTable As New DataTable
                        Try

                            ' The typed cell text is the search term, looked up with purchase
                            ' rates for the current company.
                            sTable = slViewer.xShow(Me.MdiParent, flx_Entry.GetDataDisplay(e.Row, e.Col), COMPANY_ID, 0, 0, RateType.PURCHASES, "")

                            ' Each returned row overwrites the same two cells, so the last row
                            ' wins; an empty table leaves the cell as typed.
                            For Each xRow As DataRow In sTable.Rows

                                flx_Entry.Item(e.Row, "kfc_acid") = xRow("itemcode")
                                flx_Entry.Item(e.Row, e.Col) = xRow("desc1")

                            Next
                            flx_Entry.Col = e.Col + 1
                            ' This skips the navigation below, but the outer Finally still runs.
                            Exit Sub

                        Catch ex As Exception
                            Exceptions(ex.Message, "AE")
                            Exit Sub
                        Finally

                            slViewer = Nothing

                            If Not IsNothing(sTable) Then
                                sTable.Dispose()

                            End If

                        End Try
                    Case Else
                End Select


            End If

            With Me.flx_Entry

                icol = MoveToNextCol(Me.flx_Entry, e.Row, e.Col)
                ' A result of -2 moves to the next row, starting after desc1; -1 appends a row;
                ' any other value is the target column.
                Select Case icol
                    Case -2
                        .Row = e.Row + 1
                        .Col = MoveToNextCol(Me.flx_Entry, .Row, .Cols("desc1").Index)

                    Case -1
                        InsertNewRowAtLast(Me.flx_Entry)
                    Case Else
                        .Col = icol
                End Select

            End With

        Catch ex As Exception
            Exceptions(ex.Message, "AE")
        Finally
            ' Runs on every path, including the exit after a product pick, and evaluates formulas
            ' again after renumbering.
            EvaluatateFormulaAndTotals(e.Row)
            SetGrdSrNos(Me.flx_Entry)
            EvaluatateFormulaAndTotals(e.Row)
            CalculateNETAmount(True)
        End Try

    End Sub
End Class
