' Copies the highlighted row of the item lookup grid into the current row of the order entry grid,
' and controls which entry cells can be edited and where the cursor moves after an edit.
' SelectItem matches entry columns by upper-cased name and fills item, rate, tax and add/less
' fields. It fills the pack count only into a row that had no item, then hides the lister.
' BeforeEdit keeps a row locked until it has a description and item code. AfterEdit copies PCS or
' QTY into their conversion columns, moves to the next editable cell or adds a row, and then
' recalculates the totals.
Option Strict Off
Imports GARRETRA.Orders.SalesOrderEntryForm
Partial Public Class SalesOrderEntryForm
   Inherits System.Windows.Forms.Form

  Private Sub SelectItem()
    Try
            With flx_ItemList
                If .Rows.Count < 1 Then Exit Sub
                ' Read before the loop below overwrites ItemCode; a row that had no item reads as
                ' 0 here.
                Dim prevItemCode As Double = Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode"))

        Dim i As Integer
        Dim colName As String
        With flx_Entry
           ' Only columns that exist in the entry grid are filled, so fields missing from the grid
           ' layout are skipped without error.
           For i = 0 To .Cols.Count - 1
                    colName = .Cols(i).Name.ToUpper
                    Select Case colName
                        Case "desc1".ToUpper
                            txt_GrdEditor.Text = flx_ItemList.Item(flx_ItemList.Row, "ItemName")
                            .Item(.Row, "desc1") = flx_ItemList.Item(flx_ItemList.Row, "ItemName")
                        Case "desc2".ToUpper
                            .Item(.Row, "desc2") = flx_ItemList.Item(flx_ItemList.Row, "Description")
                        Case "RateIncVat".ToUpper
                            ' Any non-zero numeric value becomes True, e.g. "1" gives True and "0"
                            ' gives False.
                            .Item(.Row, "RateIncVat") = IIf(Val(Me.flx_ItemList.Item(Me.flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                        Case "VATPercentage".ToUpper
                            ' Kept to three decimals, e.g. 5 is stored as "5.000".
                            .Item(.Row, "VATPercentage") = Format$(flx_ItemList.Item(flx_ItemList.Row, "VATPerc"), "0.000")
                        Case "Rate".ToUpper
                            ' A rate the user already entered is kept; the last rate is looked up
                            ' only when the cell is empty or zero.
                            If Val(.Item(.Row, "Rate")) = 0 Then .Item(.Row, "Rate") = GetLastRate(flx_ItemList(flx_ItemList.Row, "TrnasID"), Val(flx_ItemList(flx_ItemList.Row, "PurcRate")))
                        Case "ItemCode".ToUpper
                            .Item(.Row, "ItemCode") = flx_ItemList.Item(flx_ItemList.Row, "TrnasID")
                        Case "cut".ToUpper
                            ' This reads the row's current ItemCode, which the loop sets when it
                            ' reaches the ItemCode column, so the outcome depends on whether that
                            ' column comes earlier in the grid.
                            If Val(.GetDataDisplay(.Row, "ItemCode")) = 0 Then .Item(.Row, "cut") = flx_ItemList.Item(flx_ItemList.Row, "cut")
                        Case "per".ToUpper
                            ' Only the first character of the unit is stored, e.g. "Packs" becomes
                            ' "P".
                            .Item(.Row, "per") = Mid(flx_ItemList.Item(flx_ItemList.Row, "per"), 1, 1)
                        Case "itcode".ToUpper
                            .Item(.Row, "itcode") = flx_ItemList.Item(flx_ItemList.Row, "code")
                        Case "pack".ToUpper
                            If Val(.GetDataDisplay(.Row, "ItemCode")) = 0 Then .Item(.Row, "pack") = flx_ItemList.Item(flx_ItemList.Row, "pack")
                        Case "BATCHNO"
                            .Item(.Row, "BATCHNO") = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "BATCHNO")
                        Case "HSNCODE"
                            .Item(.Row, "HSNCODE") = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "HSNCODE")
                        Case "KIND"
                            .Item(.Row, "KIND") = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "KIND")
                        Case "CAL_BILL_AMT"
                            .Item(.Row, "CAL_BILL_AMT") = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "CAL_BILL_AMT")
                        Case "POST"
                            .Item(.Row, "POST") = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "POST")
                        Case "AL_ID"
                            .Item(.Row, "AL_ID") = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "ADDLESS_ID")
                        Case "AL_AC_ID"
                            .Item(.Row, "AL_AC_ID") = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "ADDLESS_AC_ID")
                        Case "AL_DESC"
                            .Item(.Row, "AL_DESC") = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "ADDLESS_DESC")
                    End Select
                Next
                ' The ItemCode check below uses the value the row had before this selection, so
                ' the pack count is put only into a row that had no item.
                Select Case Mid(flx_ItemList.Item(flx_ItemList.Row, "per"), 1, 1).ToUpper()
                    Case "P" 'Packs 
                        ' FindColumn returns -1 when the layout has no PCS column, and then no
                        ' count is written.
                        If FindColumn("PCS") >= 0 Then
                            If prevItemCode = 0 Then .Item(.Row, FindColumn("PCS")) = flx_ItemList.Item(flx_ItemList.Row, "pack")
                        End If
                    Case Else
                        If FindColumn("QTY") >= 0 Then
                            If prevItemCode = 0 Then .Item(.Row, FindColumn("QTY")) = flx_ItemList.Item(flx_ItemList.Row, "pack")
                        End If
                End Select
                ' The godown is filled only in layouts that have a GODOWN column.
                If SearchColumns(flx_Entry, "GODOWN") Then .Item(.Row, "GODOWN") = GetLastGodown(flx_ItemList(flx_ItemList.Row, "TrnasID"))
            End With
        End With
        ' Hides the lister and returns focus to the entry grid so keyboard entry can continue.
        ShowItemLister(False)
        flx_Entry.Focus()
    Catch ex As Exception
      ' If an error occurs, the row keeps whatever fields were copied before the failure.
      Exceptions(ex.Message, "SelectItem")
    End Try
  End Sub

  ''' <summary>
  ''' Scans the columns in order and returns the index of the first one whose name matches, ignoring
  ''' case, or -1 when none matches.
  ''' </summary>
  Private Function FindColumn(ByVal sColName As String) As Integer
    Dim i As Integer
    FindColumn = -1
    Try
      With flx_Entry
        For i = 0 To .Cols.Count - 1
          If .Cols(i).Name.ToUpper = sColName.ToUpper Then
            FindColumn = i
            Exit For
          End If
        Next i
      End With
    Catch ex As Exception
      Exceptions(ex.Message, "FindColumn")
    End Try
  End Function

  Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
      Handles flx_Entry.BeforeEdit
    Try
      ' Row 0 is the header row.
      If e.Row = 0 Then Exit Sub
      With flx_Entry
        ' Desc1 stays editable. Other columns are blocked when they are itcode, when they use the
        ' _BCKCOLOR back color, or when the row has no description or item code, so an item must
        ' be chosen first.
        If .Cols(e.Col).Name.Trim.ToUpper <> "Desc1".ToUpper Then
          If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
            e.Cancel = True
          ElseIf .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
            e.Cancel = True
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
      Exceptions(ex.Message, "fEntry # BE")
    Finally
    End Try
  End Sub

  Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
      Handles flx_Entry.AfterEdit
    Dim Nextcol As Integer
    Try
      Select Case Me.flx_Entry.Cols(e.Col).Name.ToUpper
        Case "DESC1"
          ' Editing the description opens the sub-item lister and skips the navigation below; the
          ' Finally block still runs.
          ShowSubItemLister(True, 0)
          If Me.flx_Entry.GetDataDisplay(e.Row, "SIZEDESC").Trim.Length > 0 Then LoadSubListData(e.Row)
          Exit Sub
        Case "PCS"
          ' Copies the value into the conversion column only when ColumnExistInEPT reports that
          ' the column is absent.
          If Not ColumnExistInEPT("CONPCS") Then Me.flx_Entry.Item(e.Row, "CONPCS") = Me.flx_Entry.Item(e.Row, "PCS")
        Case "QTY"
          If Not ColumnExistInEPT("CONQTY") Then Me.flx_Entry.Item(e.Row, "CONQTY") = Me.flx_Entry.Item(e.Row, "QTY")
      End Select
      Nextcol = FindNextEditableCol(flx_Entry, e.Row, e.Col)
      ' Both -1 and -2 append a new row; -3 moves down one row; any other value is the index of
      ' the column to move to.
      Select Case Nextcol
        Case -1 'No More columns Left on current row
          InsertNewRowAtLast(flx_Entry)
        Case -2 'No Next Row
          InsertNewRowAtLast(flx_Entry)
        Case -3 'Go to next row
          flx_Entry.Row = e.Row + 1
        Case Else
          flx_Entry.Col = Nextcol
      End Select
    Catch ex As Exception
      Exceptions(ex.Message, "AE")
    Finally
      ' The Finally block runs after every edit, including the early exit and errors, so formulas,
      ' serial numbers and the net amount are always refreshed.
      EvaluatateFormulaAndTotals(e.Row, flx_Entry)
      SetGrdSrNos(flx_Entry)
      CalculateNETAmount(True)
    End Try
  End Sub

End Class
