' Builds the transaction entry grid flx_Entry, and a totals grid flx_ETotals that mirrors it, from
' the entry pad template identified by _EPTID. SetEntryPad first reads the template's master row
' into form-wide posting flags. It then turns each template field row into one visible grid column
' and appends hidden helper columns that the template does not already define. SearchColumns
' guards those appends, and GetColCmbList supplies the drop-down choices for combo columns. Both
' grids are kept column-for-column aligned, so one index names the same field in each.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Validators
Imports DevExpress.XtraEditors
Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the grid is fully built and InsertNewRowAtLast has run. A missing
    ''' master row, an empty field list or any exception shows a message and returns False.
    ''' </summary>
    Private Function SetEntryPad() As Boolean
        SetEntryPad = False
        Dim ds As New DataTable
        Dim GCol As Integer = 0
        Try
            ' Exiting here still runs the Finally block, so the master table is disposed.
            ds = _Services.GetEPTMasterEntries(_EPTID, _CONN)
            If ds.Rows.Count = 0 Then
                MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & "The EPT has been removed or Invalid." & vbCrLf & "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            ' Each iteration overwrites the flags, so if the master query returns several rows the
            ' last one wins. Only the exact string "1" sets a flag to True; any other value gives
            ' False.
            For Each dw As DataRow In ds.Rows
                REPEAT_PARTY_ACCOUNT = IIf(dw("rep_party_ac") = "1", True, False)
                MERGEROW = IIf(dw("mergerow") = "1", True, False)
                ROUNDOFF_NET_AMT = IIf(dw("rndoff_net") = "1", True, False)
                BARCODE_ENTRY = IIf(dw("barcode") = "1", True, False)
                SINGLE_ACCOUNT_POSTING = IIf(dw("singlePost") = "1", True, False)
                ' The posting mode comes from VALIDATOR, using both the master row and the menu
                ' type of this form.
                AC_POSTING = VALIDATOR.AccountPostingMode(dw, _MENU_TYPE)
            Next
            ds.Reset()
            ' The second query supplies one row per entry field, in the order the columns will
            ' appear, and only its first table is used.
            ds = _Services.GetEPTemplateData(_EPTID, _CONN).Tables(0)
            If ds.Rows.Count > 0 Then
                With Me.flx_Entry
                    ' Painting stays off during the rebuild. It is switched back on after the
                    ' columns are set or in the Catch block, so the grid is never left frozen.
                    .Redraw = False
                    ' Setting Rows.Count to 1 keeps only the header row and drops any earlier
                    ' entries. One extra column is reserved at index 0 for the serial number, so 6
                    ' template rows give 7 columns, indices 0 to 6.
                    .Rows.Count = 1 : .Cols.Count = ds.Rows.Count + 1
                    'Just for Sr No inclusion
                    .Item(0, GCol) = "Sr.No"
                    .Cols.Item(GCol).Name = "SrNo"
                    .Cols.Item(GCol).DataType = GetType(String)
                    .Cols.Item(GCol).Width = 45
                    ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                    flx_ETotals.Cols.Count = .Cols.Count
                    flx_ETotals.Item(0, GCol) = ""
                    flx_ETotals.Cols(GCol).Name = .Cols.Item(GCol).Name
                    flx_ETotals.Cols(GCol).Width = 45
                    '=========================================================
                    GCol += 1
                    ' GCol starts at 1 here, so template row n becomes column n, counting from 1.
                    For Each dRow As DataRow In ds.Rows
                        .Item(0, GCol) = StrConv(dRow.Item("ColText"), VbStrConv.ProperCase)
                        .Cols(GCol).Name = dRow.Item("ColDBField")

                        flx_ETotals.Cols(GCol).Name = dRow.Item("ColDBField")

                        ' Five template attributes are packed in a fixed order, separated by "|".
                        ' Any code that splits UserData back apart relies on that order.
                        .Cols.Item(GCol).UserData = dRow.Item("TrnasID") & "|" & dRow.Item("Editable") & "|" & dRow.Item("ShowSum") & "|" & dRow.Item("ColFormula") & "|" & dRow.Item("ShowInBill")
                        '====================================================
                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        .Cols.Item(GCol).Width = dRow.Item("ColWidth_Other")
                        flx_ETotals.Cols(GCol).Width = dRow.Item("ColWidth_Other")
                        ' Only the exact string "0" gives a column the read-only look with
                        ' _BCKCOLOR. Other values keep the default style.
                        If dRow.Item("Editable") = "0" Then
                            .Cols.Item(GCol).StyleNew.BackColor = _BCKCOLOR
                            .Cols.Item(GCol).StyleNew.ForeColor = Color.Black
                        End If
                        If dRow.Item("colcombo") = "1" Then
                            ' The column is looked up by its field name, which was just assigned,
                            ' and its choices are loaded from the database.
                            .Cols.Item(dRow.Item("ColDBField")).ComboList = GetColCmbList(dRow.Item("ColDBField"))
                        End If
                        ' Decimals is parsed with Integer.Parse, so non-integer text throws. The
                        ' Catch block then fails the whole setup. The same type and precision are
                        ' applied to the totals column.
                        SetGrdColDataType(flx_Entry, GCol, dRow.Item("ColDataType"), Integer.Parse(dRow.Item("decimals").ToString))
                        SetGrdColDataType(flx_ETotals, GCol, dRow.Item("ColDataType"), Integer.Parse(dRow.Item("decimals").ToString))
                        GCol = GCol + 1
                    Next
                    ' After the loop GCol equals the old column count, so adding one column puts
                    ' ITEMCODE exactly at GCol. For example, 6 template rows leave GCol at 7, the
                    ' count goes from 7 to 8, and ITEMCODE lands at index 7. Unlike the helpers
                    ' below, ITEMCODE is added without a SearchColumns check.
                    .Cols.Count = .Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    .Item(0, GCol) = "ITEMCODE"
                    .Cols.Item(GCol).Name = "ITEMCODE"
                    .Cols(GCol).Visible = False
                    ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                    flx_ETotals.Item(0, GCol) = ""
                    flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                    flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                    '=========================================================

                    If Not SearchColumns("ACITEMRATE") Then
                        ' Each hidden helper block grows both grids by one column and advances
                        ' GCol first, so the new column is always the last. It runs only when the
                        ' template supplied no column of that name.
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "ACITEMRATE"
                        flx_Entry.Cols(GCol).Name = "ACITEMRATE"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(Double)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    ' The header text is "CODE" but the column name is ITCODE. SearchColumns
                    ' matches names, not header text.
                    If Not SearchColumns("ITCODE") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "CODE"
                        flx_Entry.Cols(GCol).Name = "ITCODE"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(String)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    ' The sub-group column holds integers, hidden, and is mirrored into the totals
                    ' grid like the others.
                    If Not SearchColumns("ITM_SUB_GRP") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "ITM_SUB_GRP"
                        flx_Entry.Cols(GCol).Name = "ITM_SUB_GRP"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(Integer)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    ' The size column is added hidden with an Integer type only if the template
                    ' lacks it.
                    If Not SearchColumns("SIZEID") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "SIZEID"
                        flx_Entry.Cols(GCol).Name = "SIZEID"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(Integer)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    ' If the template already defines BARCODE, that column stays as configured and
                    ' no hidden copy is made.
                    If Not SearchColumns("BARCODE") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "BARCODE"
                        flx_Entry.Cols(GCol).Name = "BARCODE"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(String)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    ' PUR_BAL_MTRS, PUR_BILL_ID, PRATE and SRATE follow the same pattern, each
                    ' typed as Double or Integer for numeric handling.
                    If Not SearchColumns("PUR_BAL_MTRS") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "PUR_BAL_MTRS"
                        flx_Entry.Cols(GCol).Name = "PUR_BAL_MTRS"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(Double)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    If Not SearchColumns("PUR_BILL_ID") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "PUR_BILL_ID"
                        flx_Entry.Cols(GCol).Name = "PUR_BILL_ID"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(Integer)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    If Not SearchColumns("PRATE") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "PRATE"
                        flx_Entry.Cols(GCol).Name = "PRATE"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(Double)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    If Not SearchColumns("SRATE") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        GCol = GCol + 1
                        flx_Entry.Item(0, GCol) = "SRATE"
                        flx_Entry.Cols(GCol).Name = "SRATE"
                        flx_Entry.Cols(GCol).Visible = False
                        flx_Entry.Cols(GCol).DataType = GetType(Double)

                        ' to Place for Holding Attributes of Column in flx_ETotals for future reference
                        flx_ETotals.Item(0, GCol) = ""
                        flx_ETotals.Cols(GCol).Name = flx_Entry.Cols(GCol).Name
                        flx_ETotals.Cols(GCol).Visible = flx_Entry.Cols(GCol).Visible
                        '=========================================================
                    End If

                    ' The template must contain a column named desc1. Otherwise this throws and
                    ' the Catch switches Redraw back on and returns False.
                    .Cols("desc1").Editor = txt_GrdEditor
                    ' Painting resumes only after every column exists, so the first repaint shows
                    ' the finished layout.
                    .Redraw = True
                End With
                ' The row is inserted after the grid is fully defined, and only then is success
                ' reported.
                InsertNewRowAtLast(flx_Entry)
                SetEntryPad = True
            Else
                ' A template whose master row exists but which has no field rows leaves the grid
                ' unchanged and reports failure.
                MessageBox.Show("There is no entry field referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SetEntryPad = False
            End If
        Catch ex As Exception
            ' The exception may come part-way through the build. Redraw is restored so the
            ' half-built grid still paints.
            flx_Entry.Redraw = True
            SetEntryPad = False
            XtraMessageBox.Show("[SetEntryPad]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Matches names case-insensitively and ignoring surrounding spaces, and stops at the first
    ''' hit. Only flx_Entry is searched; the totals grid carries the same names by construction.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        SearchColumns = False
        For i As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(i).Name.ToUpper.Trim = fldName.Trim.ToUpper() Then
                SearchColumns = True
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Builds a list that starts with "|" and ends each value with "|". For example, values Red and
    ''' Blue give "|Red|Blue|". An empty result gives "|".
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim mte As String = "|"
        Try
            ' The query always targets the fixed table name "btrans", filtered by field and menu
            ' type. Each row's value is read from the column named after the field.
            For Each dRow As DataRow In _Services.GetColComboList("btrans", pfldName, _CONN, _MENU_TYPE).Rows
                mte = mte & dRow(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            ' On failure the message is shown and the values gathered so far are still returned,
            ' so column setup continues.
            XtraMessageBox.Show("[GetColCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return mte
    End Function
End Class
