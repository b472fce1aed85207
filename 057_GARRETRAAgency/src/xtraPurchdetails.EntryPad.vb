' Builds the purchase entry grid from a stored entry-pad template and handles its editing.
' SetEntryPad reads the template's master flags and column rows. It lays out flxEntry with a
' serial-number column, one column per template row and hidden key columns, and gives flxTotal the
' same column count and names so both grids line up by index. The edit events allow an edit only
' once a supplier is chosen and the row has an item code, move the cursor to the next column, and
' recompute formulas, totals and the net amount after each edit. Key handling is shared between
' flxEntry and FLXADDLESS.
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraEditors
Imports System.Data
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms

Partial Public Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the whole layout is built. An empty template or any exception shows a
    ''' message and returns False.
    ''' </summary>
    Private Function SetEntryPad() As Boolean
        Dim RtnVal As Boolean = False, dt As New DataTable, i As Integer = 0
        Try
            ' Reset first so the flag stays False when no master row comes back. The other flags
            ' are assigned only inside the loop.
            AUTO_ADD_LESS = False
            _Services.SetFlexGridAppearance(Me, _BCKCOLOR)
            dt = _Services.GetEPTMasterEntries(_EPTID, _CONN)
            ' Each row overwrites the same flags, so with several master rows the last one
            ' decides.
            For Each drw As DataRow In dt.Rows
                If Val(drw("Partywise_item")) = 1 Then
                    _PARTYWISE_ITEMS = ProductManageMode.Party_Wise
                Else
                    _PARTYWISE_ITEMS = ProductManageMode.MASTER
                End If

                ROUNDOFF_NET_AMT = IIf(drw("rndoff_net") = "1", True, False)
                REPEAT_PARTY_ACCOUNT = IIf(drw("rep_party_ac") = "1", True, False)
                AUTO_ADD_LESS = (Val(drw("CO_AUTO_ADDLESS")) = 1)
            Next
            dt.Clear()
            dt = _Services.GetEPTemplateData(_EPTID, _CONN).Tables(0)

            ' Exit Function here returns the function's default value, False, because RtnVal is
            ' never assigned to the result.
            If dt.Rows.Count <= 0 Then
                XtraMessageBox.Show("Invalid entry pad template.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
            flxEntry.Styles.Normal.Border.Color = System.Drawing.Color.Gainsboro
            ' Column 0 is the serial number and columns 1..n map to the n template rows. For
            ' example, 5 template rows give 6 columns, and the hidden ITEMCODE column then lands
            ' at index 6.
            flxEntry.Cols.Count = dt.Rows.Count + 1
            flxTotal.Cols.Count = flxEntry.Cols.Count

            flxEntry(0, i) = "Sr.No"
            flxEntry.Cols(i).Name = "SrNo"
            flxEntry.Cols(i).Width = 45
            flxEntry.Cols(i).DataType = GetType(System.String)

            flxTotal(0, i) = ""
            flxTotal.Cols(i).Width = 45
            flxTotal.Cols(i).Name = flxEntry.Cols(i).Name

            i += 1

            ' After each row, i points at the next free column, so after the loop it equals
            ' dt.Rows.Count + 1.
            For Each drw As DataRow In dt.Rows
                flxEntry(0, i) = StrConv(drw("ColText"), vbProperCase)
                flxEntry.Cols(i).Name = drw("ColDBField")
                flxTotal.Cols(i).Name = drw("ColDBField")
                flxEntry.Cols(i).UserData = drw("TrnasID") & "|" & drw("Editable") & "|" & _
                                            drw("ShowSum") & "|" & drw("ColFormula") & "|" & _
                                            drw("ShowInBill") & "|" & drw("colType").ToString.Trim.ToUpper ' trn_id,editable,show in summary,col formula,showin bill,type

                ' This back colour also marks the column as read-only, because flxEntry_BeforeEdit
                ' cancels edits in any cell whose display colour matches _BCKCOLOR.
                If drw("Editable") = "0" Then flxEntry.Cols(i).StyleNew.BackColor = _BCKCOLOR
                SetGrdColDataType(flxEntry, i, drw("ColDataType"), Integer.Parse(drw("decimals").ToString))
                SetGrdColDataType(flxTotal, i, drw("ColDataType"), Integer.Parse(drw("decimals").ToString))

                flxEntry.Cols(i).Width = Val(drw("ColWidth_other"))
                flxTotal.Cols(i).Width = Val(drw("ColWidth_other"))

                i += 1

                If drw("colcombo") = "1" Then
                    ' The combo column is found by name rather than by i, so incrementing i just
                    ' above does not affect it.
                    flxEntry.Cols(drw("ColDBField")).StyleNew.ComboList = GetColCmbList(drw("ColDBField"))
                End If
            Next

            ' ITEMCODE is always appended without an existence check. flxEntry_BeforeEdit reads it
            ' to decide whether a row may be edited.
            flxEntry.Cols.Count += 1 'FOR HIDDEN ITEMCODE COLUMN
            flxTotal.Cols.Count += 1 'FOR HIDDEN ITEMCODE COLUMN
            flxEntry(0, i) = "ITEMCODE"
            flxEntry.Cols(i).Name = "ITEMCODE"
            flxEntry.Cols(i).Visible = False
            flxTotal(0, i) = ""
            flxTotal.Cols(i).Name = flxEntry.Cols(i).Name
            flxTotal.Cols(i).Visible = flxEntry.Cols(i).Visible

            ' Each remaining hidden column is added only when the template has no column of that
            ' name yet. The match ignores case and surrounding spaces, so a template field
            ' "itcode" suppresses this one.
            If IsColumnExisted("ITCODE") = False Then
                flxEntry.Cols.Count += 1 'FOR HIDDEN ITCODE COLUMN
                flxTotal.Cols.Count += 1 'FOR HIDDEN ITCODE COLUMN
                i = i + 1
                flxEntry(0, i) = "CODE"
                flxEntry.Cols(i).Name = "ITCODE"
                flxEntry.Cols(i).Visible = False
                flxEntry.Cols(i).DataType = GetType(System.String)
                flxTotal(0, i) = ""
                flxTotal.Cols(i).Name = flxEntry.Cols(i).Name
                flxTotal.Cols(i).Visible = flxEntry.Cols(i).Visible
            End If
            If IsColumnExisted("UID") = False Then
                flxEntry.Cols.Count += 1 'FOR HIDDEN UID COLUMN
                flxTotal.Cols.Count += 1 'FOR HIDDEN UID COLUMN
                i = i + 1
                flxEntry(0, i) = "UID"
                flxEntry.Cols(i).Name = "UID"
                flxEntry.Cols(i).Visible = False
                flxEntry.Cols(i).DataType = GetType(System.String)
                flxTotal(0, i) = ""
                flxTotal.Cols(i).Name = flxEntry.Cols(i).Name
                flxTotal.Cols(i).Visible = flxEntry.Cols(i).Visible
            End If
            If IsColumnExisted("STOCK") = False Then
                flxEntry.Cols.Count += 1 'FOR HIDDEN STOCK COLUMN
                flxTotal.Cols.Count += 1 'FOR HIDDEN STOCK COLUMN
                i = i + 1
                flxEntry(0, i) = "STOCK"
                flxEntry.Cols(i).Name = "STOCK"
                flxEntry.Cols(i).Visible = False
                flxEntry.Cols(i).DataType = GetType(System.Double)
                flxTotal(0, i) = ""
                flxTotal.Cols(i).Name = flxEntry.Cols(i).Name
                flxTotal.Cols(i).Visible = flxEntry.Cols(i).Visible
            End If

            If IsColumnExisted("PUR_BILL_ID") = False Then
                flxEntry.Cols.Count += 1 'FOR HIDDEN PUR_BILL_ID COLUMN
                flxTotal.Cols.Count += 1 'FOR HIDDEN PUR_BILL_ID COLUMN
                i = i + 1
                flxEntry(0, i) = "PUR_BILL_ID"
                flxEntry.Cols(i).Name = "PUR_BILL_ID"
                flxEntry.Cols(i).Visible = False
                flxEntry.Cols(i).DataType = GetType(Integer)
                flxTotal(0, i) = ""
                flxTotal.Cols(i).Name = flxEntry.Cols(i).Name
                flxTotal.Cols(i).Visible = flxEntry.Cols(i).Visible
            End If
            If IsColumnExisted("PARTY_ID") = False Then
                flxEntry.Cols.Count += 1 'FOR HIDDEN PARTY_ID COLUMN
                flxTotal.Cols.Count += 1 'FOR HIDDEN PARTY_ID COLUMN
                i = i + 1
                flxEntry(0, i) = "PARTY_ID"
                flxEntry.Cols(i).Name = "PARTY_ID"
                flxEntry.Cols(i).Visible = False
                flxEntry.Cols(i).DataType = GetType(Integer)
                flxTotal(0, i) = ""
                flxTotal.Cols(i).Name = flxEntry.Cols(i).Name
                flxTotal.Cols(i).Visible = flxEntry.Cols(i).Visible
            End If

            ' Starts the grid with one blank entry row.
            InsertNewRowAtLast(flxEntry)
            RtnVal = True
        Catch ex As Exception
            RtnVal = False
            XtraMessageBox.Show("[SetEntryPad]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Builds a pipe-separated list that starts and ends with "|". For example, result values A and
    ''' B give "|A|B|". On an error, whatever was collected so far is returned.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim RtnVal As String = "|"
        Try
            For Each drw As DataRow In _Services.GetColComboList("btrans", pfldName, _CONN, _MENUTYPE).Rows
                ' Each result row must carry a column named exactly like the requested field.
                RtnVal = RtnVal & drw(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetColCmbList]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RtnVal
    End Function

    ''' <summary>
    ''' Only the first three letters of the type name are compared, ignoring case. "integer" maps to
    ''' Int32, "double" to Double, and "tinyint" to Boolean. Anything else, such as "decimal"
    ''' (prefix DEC), becomes a left-aligned string.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(System.Double)
                    ' Appends pDecimals zeros after the point, so 2 gives "0.00" and 0 gives "0.".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Checks only flxEntry's column names, trimmed and compared case-insensitively, and stops at
    ''' the first match.
    ''' </summary>
    Private Function IsColumnExisted(ByVal fldName As String) As Boolean
        Dim i As Integer, RtnVal As Boolean = False
        With flxEntry
            For i = 0 To .Cols.Count - 1
                If .Cols(i).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                    RtnVal = True
                    Exit For
                End If
            Next
        End With
        Return RtnVal
    End Function

    Private Sub xtraPurchdetails_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignGrdCols()
    End Sub

    Private Sub flxEntry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.AfterEdit
        Dim mCol As Integer, STK_qty As String
        Try
            ' An edit that leaves PCS at zero leaves the cell and skips the STOCK update and
            ' navigation. The Finally block still recalculates.
            If flxEntry.Cols(e.Col).Name.ToLower = "pcs" Then If Val(flxEntry.GetDataDisplay(e.Row, "PCS")) = 0 Then Exit Sub
            ' STOCK is copied from PCS when the per column reads "P" and from QTY otherwise. Grids
            ' without a per column never update STOCK here.
            If FindColumn("per") >= 0 Then
                STK_qty = flxEntry.GetDataDisplay(e.Row, "per").Trim.ToUpper
                If STK_qty = "P" Then
                    flxEntry(e.Row, "STOCK") = Val(flxEntry.GetDataDisplay(e.Row, "PCS"))
                Else
                    flxEntry(e.Row, "STOCK") = Val(flxEntry.GetDataDisplay(e.Row, "QTY"))
                End If
            End If

            With flxEntry
                ' -2 means jump to desc1 on the next row, -1 means append a new row, and any other
                ' value is the column to move to. Sending Enter there opens its editor.
                mCol = MoveToNextCol(flxEntry, e.Row, e.Col)
                Select Case mCol
                    Case -2
                        .Row = e.Row + 1
                        .Col = .Cols("desc1").Index
                    Case -1
                        InsertNewRowAtLast(flxEntry)
                    Case Else
                        .Col = mCol
                        SendKeys.Send("{ENTER}")
                End Select
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FLX-AEDT]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Formulas and totals are evaluated both before and after the serial numbers are
            ' renumbered, and then the net amount is recalculated. This runs even when the edit
            ' handling above exits early or fails.
            EvaluatateFormulaAndTotals(e.Row)
            SetGrdSrNos(flxEntry)
            EvaluatateFormulaAndTotals(e.Row)

            CalculateNETAmount(True)
        End Try
    End Sub

    Private Sub flxEntry_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.AfterResizeColumn
        Try
            ' Index-based copying works because SetEntryPad gives both grids the same column count
            ' and order.
            flxTotal.Cols(e.Col).Width = flxEntry.Cols(e.Col).Width
        Catch ex As Exception
            XtraMessageBox.Show("[FLX-ARCL]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub flxEntry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.BeforeEdit
        Try
            With flxEntry
                ' Val of an empty or non-numeric tag is 0, so until a supplier is chosen every
                ' edit is cancelled, including header cells.
                If Val(TXT_SUPPLIER.Tag) = 0 Then
                    e.Cancel = True
                    Exit Sub
                End If
                If e.Row = 0 Then Exit Sub
                ' desc1 is always editable once a supplier is set. Other columns also need a
                ' nonzero itemcode in the row and must not carry the read-only back colour set in
                ' SetEntryPad.
                If e.Col <> .Cols("desc1").Index Then
                    If Val(.GetDataDisplay(e.Row, "itemcode")) = 0 Then
                        e.Cancel = True
                    ElseIf .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                        e.Cancel = True
                    End If

                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FLX-BEDT]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both grids, so Insert and Shift+Delete act on whichever grid raised the event.
    ''' </summary>
    Private Sub flxEntry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flxEntry.KeyDown, FLXADDLESS.KeyDown
        If e.KeyCode = Keys.Insert Then InsertNewRowAtLast(sender)
        If e.Shift And e.KeyCode = Keys.Delete Then RemoveSelectedRows(sender, 0)
        ' Escape moves focus forward: from the entry grid to the add/less grid, then from there to
        ' txtLRNo.
        If e.KeyCode = Keys.Escape Then
            If DirectCast(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "FLXENTRY" Then 'to avoid crash we check for which grid
                FLXADDLESS.Focus()
            ElseIf CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "FLXADDLESS".ToUpper Then
                txtLRNo.Select()
            End If

        End If
    End Sub

End Class
