' Fills the flx_ledger grid with a party-by-party ledger. LoadLedger first applies an optional
' master-password prompt. It then either rebuilds the data through InitializeLedger and
' SetColumns, or redraws from the DTBLE_UNIQUE and DTBLE_LEDGER tables the form already holds. For
' each party in DTBLE_UNIQUE it selects that party's rows from DTBLE_LEDGER and writes a heading
' with SetPartyGroup. When a grouping column is chosen in cmb_cst_colflr, it splits the rows into
' sub-groups with SetColGroupHead and SetColSubTotal, and it closes each party with
' SetPartySubTotal. The row indices ps and pe travel ByRef through these helpers, so each one
' appends after the last row the previous one wrote.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports Infragistics.Win.UltraWinDock


Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the ledger grid for the current filters. reaload chooses between fetching the ledger
    ''' tables again with reset columns, or only redrawing the tables from the last reload.
    ''' locatefirstaccount makes the method end by totalling the party of the current grid row.
    ''' Every exit, including the early Exit Sub lines, runs the Finally block.
    ''' </summary>
    Private Sub LoadLedger(ByVal locatefirstaccount As Boolean, ByVal reaload As Boolean)
        Dim PARTY_ID As Integer = 0
        Dim PARTY_INFO As String = ""
        Dim dr() As DataRow
        Dim dtble As New DataTable
        Dim dr2(), dr3() As DataRow
        Dim TRCD As String = ""
        ' ACID and TRCD come from the Tag properties of txt_refac and cmb_acc, not their text, and
        ' only the reload path passes them on to InitializeLedger.
        Dim ACID As String = txt_refac.Tag
        Dim CMPID As String = "1"
        Dim FOUND As Boolean = False
        Try
            TRCD = cmb_acc.Tag
            ' When a master password exists, an empty account box always prompts. A chosen account
            ' prompts only if IsMasterPasswordApplied reports it. If the prompt does not succeed,
            ' the method leaves before the grid is touched.
            If _CONFUN.IsMasterPasswordSet(CONN) Then
                If cmb_acc.Text.Trim.Length = 0 Then
                    Using xmp As New GARRETRA.Common.xtramstpass
                        If xmp.xShow(Me.MdiParent, CONN, False) = False Then
                            Exit Sub
                        End If
                    End Using
                Else
                    'SHOULD CHECK IF SELECTED LEDGER IS PROTECTED 
                    If _CONFUN.IsMasterPasswordApplied(Val(cmb_acc.Tag), CONN) Then
                        Using xmp As New GARRETRA.Common.xtramstpass
                            If xmp.xShow(Me.MdiParent, CONN, False) = False Then
                                Exit Sub
                            End If
                        End Using
                    End If
                End If
            End If

            ' MENU_CR_SORT_ORDER is re-read on every load and becomes True only when
            ' CO_LDGR_PUR_1ST is exactly "1".
            Using GetOption As New GARRETRA.Options.GetOption(PERM_COID, PERM_ACYEAR, CONN, "defaultsas")
                MENU_CR_SORT_ORDER = (GetOption.CO_LDGR_PUR_1ST = "1")
            End Using

            ' btn_show stays disabled for the whole build so a second load cannot start midway;
            ' Finally enables it again.
            Me.btn_show.Enabled = False
            Me.probar.Value = 0
            Me.ShowProcess(True, "Initializing " & Me.cmb_sf_type.Text & " Ledger...")
            If reaload = True Then
                ' With no company ids the ledger cannot be generated, so the More Filters pane is
                ' activated for the user before leaving.
                If COMPANY_IDS_FOR_LEDGER_LOAD.Trim.Length = 0 Then
                    MessageBox.Show("There is no company selected for generating Ledger." & vbNewLine & "Select Company from 'More Filters' by using key Ctrl+O or click 'MORE' from Sub Filters group.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    CType(dm.DockAreas("DP_MOPT"), DockableGroupPane).Panes("MOPT").Activate()
                    Exit Sub
                End If

                ' On success the loop below reads the party rows in DTBLE_UNIQUE and the
                ' transaction rows in DTBLE_LEDGER; on failure only the controls are re-enabled.
                If InitializeLedger(TRCD, ACID, COMPANY_IDS_FOR_LEDGER_LOAD) = True Then
                    SetColumns()
                    Me.Cursor = Cursors.WaitCursor

                    EnableCtrl(False, False)
                    ' The bar counts parties, not transactions: one step per DTBLE_UNIQUE row.
                    probar.Maximum = DTBLE_UNIQUE.Rows.Count
                    lbl_promsg.Text = "Loading " & cmb_sf_type.Text & " Ledger" & Space(5) & ((probar.Value / probar.Maximum) * 100).ToString("0") & " %"
                    Application.DoEvents()

                    flx_tot_ledger.Clear(ClearFlags.Content)
                    With flx_ledger
                        Dim ps As Integer = Nothing
                        Dim pe As Integer = Nothing
                        ' Setting Count to 1 drops every earlier data row but keeps the header
                        ' row, so new rows are appended from index 1.
                        .Rows.Count = 1
                        .BeginUpdate()

                        ' Each party yields at most one block: a heading, its transaction rows
                        ' (possibly split into column groups) and a subtotal. A party with no
                        ' matching ledger rows adds nothing.
                        For Each row As DataRow In DTBLE_UNIQUE.Rows
                            PARTY_ID = Val(row("PARTY_ID"))
                            'SHOW SELECTED COL DETAILS
                            PARTY_INFO = row("PARTY_NAME").ToString & " | "
                            ' The caption is the name followed by PAN, PH and BR, each added only
                            ' when not blank and each ending with " | "; remarks go on a new line
                            ' in proper case.
                            If row("PARTY_PAN").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & " PAN : " & row("PARTY_PAN").ToString & " | "
                            If row("PARTY_PH").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & " PH : " & row("PARTY_PH").ToString & " | "
                            If row("PARTY_BROKER").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & " BR : " & row("PARTY_BROKER").ToString & " | "
                            If row("PARTY_REM").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & vbNewLine & StrConv(row("PARTY_REM").ToString, VbStrConv.ProperCase) & " | "
                            ' The name always adds a separator, so this test always passes and
                            ' cuts the last two characters of the final " | ". For example, "ACME
                            ' | " becomes "ACME ", and SetPartyGroup trims the space left behind.
                            If PARTY_INFO.Contains("|") Then PARTY_INFO = Mid(PARTY_INFO, 1, PARTY_INFO.Length - 2)

                            ' The address is added after the separators are cut, so it sits on its
                            ' own line with no trailing " | ".
                            If row("PARTY_ADDRESS").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & vbNewLine & StrConv(row("PARTY_ADDRESS").ToString, VbStrConv.ProperCase)

                            ' DEFAULT lists the party's rows in one run. Any other choice names a
                            ' DTBLE_LEDGER column to sub-group by, and CLEARING maps to the CLDT
                            ' column.
                            If cmb_cst_colflr.Text.ToUpper = "DEFAULT" Then
                                dr = DTBLE_LEDGER.Select("PARTY_ID='" & PARTY_ID.ToString & "'")
                                If dr.Length > 0 Then
                                    FOUND = True
                                    SetPartyGroup(ps, pe, PARTY_INFO, PARTY_ID)
                                    ' The grid grows by exactly the party's transaction count
                                    ' before LoadPartyLedgerBody runs for this block.
                                    .Rows.Count = .Rows.Count + dr.Length
                                    LoadPartyLedgerBody(ps, pe, dr, 0)
                                Else
                                    FOUND = False
                                End If
                            Else
                                dtble.Clear()
                                If cmb_cst_colflr.Text.ToUpper = "CLEARING" Then
                                    ' The view is sorted by CLDT so the distinct list below comes
                                    ' out in that order. The sort stays on DTBLE_LEDGER's
                                    ' DefaultView for later ToTable calls.
                                    DTBLE_LEDGER.DefaultView.Sort = "CLDT asc"
                                    dtble = DTBLE_LEDGER.DefaultView.ToTable(True, "CLDT", "PARTY_ID")
                                Else
                                    ' ToTable with True gives distinct pairs of group value and
                                    ' PARTY_ID across the whole ledger. The table is rebuilt for
                                    ' every party and then narrowed to this party through dr3.
                                    dtble = DTBLE_LEDGER.DefaultView.ToTable(True, cmb_cst_colflr.Text.ToUpper, "PARTY_ID")
                                End If
                                dr3 = dtble.Select("PARTY_ID='" & PARTY_ID.ToString & "'")
                                If dr3.Length > 0 Then
                                    SetPartyGroup(ps, pe, PARTY_INFO, PARTY_ID)
                                    For i As Integer = 0 To dr3.Length - 1
                                        FOUND = True
                                        If cmb_cst_colflr.Text.ToUpper = "CLEARING" Then
                                            ' A CLDT equal to this fixed value gets a blank
                                            ' heading and a blank subtotal label. Any other value
                                            ' is shown as stored.
                                            If dr3(i)("CLDT") = "26/05/1979" Then
                                                SetColGroupHead(ps, pe, " ", PARTY_ID)
                                            Else
                                                SetColGroupHead(ps, pe, dr3(i)("CLDT"), PARTY_ID)
                                            End If
                                            ' Each sub-group's rows are selected again by group
                                            ' value and party. The grid grows by that count, then
                                            ' the body is loaded after the group heading at pe.
                                            dr2 = DTBLE_LEDGER.Select("CLDT='" & dr3(i)("CLDT").ToString & "' AND PARTY_ID='" & dr3(i)("PARTY_ID").ToString & "'")
                                            .Rows.Count = .Rows.Count + dr2.Length
                                            LoadPartyLedgerBody(ps, pe, dr2, pe)
                                            If dr3(i)("CLDT") = "26/05/1979" Then
                                                SetColSubTotal(ps, pe, " ", PARTY_ID, " ")
                                            Else
                                                SetColSubTotal(ps, pe, dr3(i)("CLDT"), PARTY_ID, dr3(i)("CLDT"))
                                            End If
                                        Else
                                            ' Same sequence as the CLEARING case: heading, body
                                            ' rows, then a subtotal labelled with the group value.
                                            SetColGroupHead(ps, pe, dr3(i)(cmb_cst_colflr.Text.ToUpper), PARTY_ID)
                                            dr2 = DTBLE_LEDGER.Select(cmb_cst_colflr.Text & "='" & dr3(i)(cmb_cst_colflr.Text.ToUpper).ToString & "' AND PARTY_ID='" & dr3(i)("PARTY_ID").ToString & "'")
                                            .Rows.Count = .Rows.Count + dr2.Length
                                            LoadPartyLedgerBody(ps, pe, dr2, pe)
                                            SetColSubTotal(ps, pe, dr3(i)(cmb_cst_colflr.Text.ToUpper), PARTY_ID, dr3(i)(cmb_cst_colflr.Text.ToUpper))
                                        End If
                                    Next
                                Else
                                    FOUND = False
                                End If
                                dr3 = Nothing
                            End If
                            ' FOUND is True only when rows were drawn for this party, so a
                            ' subtotal never appears without a heading. ps = pe then moves the
                            ' start past this block.
                            If FOUND Then
                                SetPartySubTotal(ps, pe, PARTY_ID)
                                ps = pe
                            End If

                            ' The percentage is computed before Value is raised, so with 4 parties
                            ' the label reads 0, 25, 50 and 75 % and never 100. DoEvents lets the
                            ' label and bar repaint.
                            lbl_promsg.Text = "Loading " & cmb_sf_type.Text & " Ledger" & Space(5) & ((probar.Value / probar.Maximum) * 100).ToString("0") & " %"
                            probar.Value += 1
                            Application.DoEvents()
                        Next


                        ' Row 0 is the header, so a count of 1 means no party produced rows.
                        If .Rows.Count > 1 Then
                            If locatefirstaccount = True Then
                                ' CalculateTotals receives the PARTY_ID shown in the current row;
                                ' the heading rows written here carry the party id in that column.
                                CalculateTotals(.GetDataDisplay(.Row, grdcol.PARTY_ID))
                            Else
                                ' In summary mode only focus moves; otherwise the cursor is also
                                ' placed on the first data row.
                                If chk_summery.Checked Then
                                    .Select()
                                Else
                                    .Select()
                                    .Row = 1
                                End If
                            End If
                        Else
                            ' EndUpdate comes before the message so the emptied grid is painted
                            ' behind it.
                            flx_ledger.EndUpdate()
                            MessageBox.Show("There are no transactions in given filter.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    End With
                Else
                    ' InitializeLedger returned False: controls come back enabled and the grid
                    ' keeps its previous contents.
                    EnableCtrl(True, False)
                End If
            Else

                ' No refetch and no SetColumns here, so the tables and columns from the last
                ' reload are reused. Compared with the reload path, remarks are left out of the
                ' caption, summary mode skips body rows, and CLEARING gets no special handling.
                Me.Cursor = Cursors.WaitCursor
                EnableCtrl(False, False)
                probar.Maximum = DTBLE_UNIQUE.Rows.Count
                lbl_promsg.Text = "Loading " & cmb_sf_type.Text & " Ledger" & Space(5) & ((probar.Value / probar.Maximum) * 100).ToString("0") & " %"
                Application.DoEvents()

                flx_tot_ledger.Clear(ClearFlags.Content)
                With flx_ledger
                    Dim ps As Integer = Nothing
                    Dim pe As Integer = Nothing
                    .Rows.Count = 1
                    ' Painting stops while rows are added; Finally sets Redraw back to True on
                    ' every path.
                    .Redraw = False

                    For Each row As DataRow In DTBLE_UNIQUE.Rows
                        PARTY_ID = Val(row("PARTY_ID"))
                        'SHOW SELECTED COL DETAILS
                        PARTY_INFO = row("PARTY_NAME").ToString & " | "
                        If row("PARTY_PAN").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & " PAN : " & row("PARTY_PAN").ToString & " | "
                        If row("PARTY_PH").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & " PH : " & row("PARTY_PH").ToString & " | "
                        If row("PARTY_BROKER").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & " BR : " & row("PARTY_BROKER").ToString & " | "
                        If PARTY_INFO.Contains("|") Then PARTY_INFO = Mid(PARTY_INFO, 1, PARTY_INFO.Length - 2)

                        If row("PARTY_ADDRESS").ToString.Trim.Length > 0 Then PARTY_INFO = PARTY_INFO & vbNewLine & StrConv(row("PARTY_ADDRESS").ToString, VbStrConv.ProperCase)

                        If cmb_cst_colflr.Text.ToUpper = "DEFAULT" Then
                            dr = DTBLE_LEDGER.Select("PARTY_ID='" & PARTY_ID.ToString & "'")
                            If dr.Length > 0 Then
                                FOUND = True
                                SetPartyGroup(ps, pe, PARTY_INFO, PARTY_ID)
                                ' With summary checked, only the party heading and its subtotal
                                ' are written, with no transaction rows.
                                If chk_summery.Checked = False Then
                                    .Rows.Count = .Rows.Count + dr.Length
                                    LoadPartyLedgerBody(ps, pe, dr, 0)
                                End If
                            Else
                                FOUND = False
                            End If
                        Else
                            dtble.Clear()
                            dtble = DTBLE_LEDGER.DefaultView.ToTable(True, cmb_cst_colflr.Text.ToUpper, "PARTY_ID")
                            dr3 = dtble.Select("PARTY_ID='" & PARTY_ID.ToString & "'")
                            If dr3.Length > 0 Then
                                SetPartyGroup(ps, pe, PARTY_INFO, PARTY_ID)
                                For i As Integer = 0 To dr3.Length - 1
                                    FOUND = True
                                    SetColGroupHead(ps, pe, dr3(i)(cmb_cst_colflr.Text.ToUpper), PARTY_ID)
                                    dr2 = DTBLE_LEDGER.Select(cmb_cst_colflr.Text & "='" & dr3(i)(cmb_cst_colflr.Text.ToUpper).ToString & "' AND PARTY_ID='" & dr3(i)("PARTY_ID").ToString & "'")
                                    .Rows.Count = .Rows.Count + dr2.Length
                                    LoadPartyLedgerBody(ps, pe, dr2, pe)
                                    SetColSubTotal(ps, pe, dr3(i)(cmb_cst_colflr.Text.ToUpper), PARTY_ID, dr3(i)(cmb_cst_colflr.Text.ToUpper))
                                Next
                            Else
                                FOUND = False
                            End If
                            dr3 = Nothing
                        End If
                        If FOUND Then
                            SetPartySubTotal(ps, pe, PARTY_ID)
                            ps = pe
                        End If

                        lbl_promsg.Text = "Loading " & cmb_sf_type.Text & " Ledger" & Space(5) & ((probar.Value / probar.Maximum) * 100).ToString("0") & " %"
                        probar.Value += 1
                        Application.DoEvents()
                    Next
                    ' Unlike the reload path, the cursor is always moved to row 1 here, after
                    ' CalculateTotals has read the current row.
                    If .Rows.Count > 1 Then
                        If locatefirstaccount = True Then
                            CalculateTotals(.GetDataDisplay(.Row, grdcol.PARTY_ID))
                        End If
                        .Row = 1
                        .Select()
                    Else
                        flx_ledger.Redraw = True
                        MessageBox.Show("There are no transactions in given filter.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                End With
            End If
        Catch ex As Exception
            ' Errors go to Exceptions with the method name, and whatever part of the grid was
            ' already built stays.
            Exceptions(ex.Message, "LoadLedger")
        Finally
            ' This cleanup also runs for the password exits, which happen before btn_show was
            ' disabled.
            btn_show.Enabled = True
            ShowProcess(False, "")
            flx_ledger.Redraw = True
            dr = Nothing
            ' Disposes whichever table dtble holds last, which is the distinct-values table from
            ' the final party when grouping was used.
            dtble.Dispose()
            dr2 = Nothing

            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Appends one sub-group heading row for a party and returns its index through both ByRef
    ''' arguments, so the body rows and subtotal that follow are placed after it. Every column
    ''' except PARTY_ID, PCS and QTY receives the same heading text, and with row merging allowed
    ''' the grid can show it as one caption.
    ''' </summary>
    Private Sub SetColGroupHead(ByRef pStartRow As Integer, ByRef pEndRow As Integer, ByVal pGroupHead As String, ByVal acid As Integer)
        Dim rng As C1.Win.C1FlexGrid.CellRange
        Try
            With flx_ledger
                pStartRow = .Rows.Add.Index
                For C As Integer = 0 To .Cols.Count - 1
                    ' Writing the party id on the heading row lets code that reads PARTY_ID from
                    ' the current row find the party.
                    If C = grdcol.PARTY_ID Then
                        .Item(pStartRow, C) = acid
                    ElseIf C = grdcol.PCS Or C = grdcol.QTY Then
                        .Item(pStartRow, C) = ""
                    Else
                        ' A heading that parses as a date and has no dash gets its weekday name in
                        ' brackets. Dashed date text and non-dates are used unchanged.
                        If IsDate(pGroupHead) Then
                            If pGroupHead.Contains("-") = False Then
                                .Item(pStartRow, C) = pGroupHead & " [" & Date.Parse(pGroupHead).ToString("dddd") & "]"
                            Else
                                .Item(pStartRow, C) = pGroupHead
                            End If
                        Else
                            .Item(pStartRow, C) = pGroupHead
                        End If
                    End If
                Next
                ' In summary mode the first cell shows the expand image aligned left.
                If chk_summery.Checked Then
                    With .GetCellRange(pStartRow, 0, pStartRow, 0)
                        .Image = My.Resources.expand
                        .StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
                    End With
                End If
                ' Columns before DEBIT use the form's font family at regular weight and the grid's
                ' font size.
                rng = .GetCellRange(pStartRow, 0, pStartRow, grdcol.DEBIT - 1)
                rng.StyleNew.Font = New Font(Me.Font.FontFamily, .Font.Size, FontStyle.Regular)
                .Rows(pStartRow).AllowMerging = True
                .Rows(pStartRow).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' TYPE is overwritten after the loop, so this row is marked CGH where other
                ' columns hold the heading; party headings are marked PGH.
                .Item(pStartRow, grdcol.TYPE) = "CGH"
                .Rows(pStartRow).Height = 25
                rng = Nothing
                ' Start and end are the same row, because the heading spans a single row and the
                ' caller continues after it.
                pEndRow = pStartRow
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetColGroupHead")
        End Try
    End Sub
    ''' <summary>
    ''' Appends the party heading row and returns its index through both ByRef arguments, which
    ''' LoadLedger then hands to the body, group and subtotal writers.
    ''' </summary>
    Private Sub SetPartyGroup(ByRef pStartRow As Integer, ByRef pEndRow As Integer, ByVal pGroupHead As String, ByVal acid As Integer)
        Dim rng As C1.Win.C1FlexGrid.CellRange
        Dim AV As Integer = 0

        Try
            ' The average comes from COMPANY_ID and the date in mtxt_todt. If that text does not
            ' parse, Date.Parse throws before any row is added, the Catch reports it, and the
            ' caller's indices keep their old values.
            AV = _CONFUN.GetAveragePayDays(acid, COMPANY_ID, Date.Parse(mtxt_todt.Text), CONN)
            With flx_ledger
                pStartRow = .Rows.Add.Index
                For C As Integer = 0 To .Cols.Count - 1
                    If C = grdcol.PARTY_ID Then
                        .Item(pStartRow, C) = acid
                    ElseIf C = grdcol.PCS Or C = grdcol.QTY Then
                        .Item(pStartRow, C) = ""
                    ElseIf AV > 0 Then
                        ' A positive average is appended to the trimmed caption. For example,
                        ' "ACME " with 12 days becomes "ACME | Average Payment in 12 day(s)"; when
                        ' an address is present, the suffix follows the address line.
                        .Item(pStartRow, C) = pGroupHead.Trim & " | Average Payment in " & AV.ToString & " day(s)"
                    Else
                        .Item(pStartRow, C) = pGroupHead.Trim
                    End If
                Next
                .Rows(pStartRow).AllowMerging = True

                ' Unlike column-group headings, the whole row, including PARTY_ID, PCS and QTY,
                ' gets the dark background, white text and bold font.
                rng = .GetCellRange(pStartRow, 0, pStartRow, .Cols.Count - 1)
                With rng
                    .StyleNew.BackColor = Color.FromArgb(57, 62, 70)
                    .StyleNew.ForeColor = Color.White
                    .StyleNew.Font = New Font("Segoe UI Semibold", 9.75!, FontStyle.Bold, GraphicsUnit.Point)
                End With

                ' PGH marks this row as a party heading, as CGH does for column-group headings.
                .Item(pStartRow, grdcol.TYPE) = "PGH"
                ' Height 50 leaves room for the second caption line that holds the address or
                ' remarks.
                .Rows(pStartRow).Height = 50
                pEndRow = pStartRow
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetPartyGroup")
        End Try
    End Sub

End Class
