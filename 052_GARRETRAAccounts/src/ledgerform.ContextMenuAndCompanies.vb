' Decides which grid context-menu items are enabled for a ledger row, fills the year combo boxes
' and the company grid from per-year databases, and unpins the dock windows. SetContextMenu reads
' the row's party and bill IDs and, for payment and receipt rows, calls EnableChequeRMenu, which
' calls IsthisChequeReturned only when the party is a bank account. GetDatabasesYear and
' LoadCompanies both switch the shared CONN to another database and set it back to
' DEFAULT_DATABASE in their Finally blocks, so later code using CONN finds the default database
' again. Errors are shown through Exceptions or a message box instead of being raised to the
' caller.
#Region "Option Statements"

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region "Imports Directives"

Imports MySql.Data.MySqlClient
Imports GARRETRA.CORE
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common

#End Region

Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

#Region "Intialize Globals"



#End Region

#Region "Grid Context Menu"
    ''' <summary>
    ''' Set Context Menu Dynimically
    ''' </summary>
    Private Sub SetContextMenu(mrow As Integer)
        ' Rows at or below zero are skipped before any cell is read.
        If mrow <= 0 Then Exit Sub
        ' Val gives 0 for an empty or non-numeric cell, so pid and billID become 0 instead of
        ' raising an error.
        Dim pid As Integer = CInt(Val(flx_ledger.GetDataDisplay(mrow, grdcol.PARTY_ID)))
        Dim billID As Integer = CInt(Val(flx_ledger.GetDataDisplay(mrow, grdcol.BILL_ID)))
        Try
            ' Every item is first reset to its default state so settings from the previously
            ' clicked row do not carry over; only reload stays enabled for every row.
            tsm_load.Text = "&Load"
            tsm_load.Enabled = False
            tsm_billitm.Enabled = False
            tsm_relod.Enabled = True
            ttsmLoadLedger.Enabled = False
            tms_chqreturn.Enabled = False
            If mrow > 0 Then
                With flx_ledger
                    ' Only rows whose TYPE reads BODY, in any letter case, get voucher items;
                    ' other rows keep the reset state.
                    If (.GetDataDisplay(mrow, grdcol.TYPE).ToUpper = "BODY") Then
                        ' The MENU_TYPE band picks the voucher kind: for example 215 falls in 201
                        ' To 299 and becomes a Sale Voucher with bill items enabled. A value in no
                        ' listed band, such as 700 or 1200, matches no case and leaves the load
                        ' items disabled.
                        Select Case Val(.GetDataDisplay(mrow, grdcol.MENU_TYPE))
                            Case 101 To 199
                                tsm_load.Text = "&Load this Purchase Voucher"
                                tsm_billitm.Enabled = True
                                tsm_load.Enabled = True
                                ttsmLoadLedger.Enabled = True
                            Case 201 To 299
                                tsm_load.Text = "&Load this Sale Voucher"
                                tsm_billitm.Enabled = True
                                tsm_load.Enabled = True
                                ttsmLoadLedger.Enabled = True
                            Case 301 To 399
                                tsm_load.Text = "&Load this Payment Voucher"
                                tsm_load.Enabled = True
                                ttsmLoadLedger.Enabled = True
                                ' The cheque-return item is offered only for payment and receipt
                                ' rows, and only when EnableChequeRMenu finds a bank account whose
                                ' voucher is not yet marked returned.
                                tms_chqreturn.Enabled = EnableChequeRMenu(pid, billID)
                            Case 401 To 499
                                tsm_load.Text = "&Load this Receipt Voucher"
                                tsm_load.Enabled = True
                                ttsmLoadLedger.Enabled = True
                                tms_chqreturn.Enabled = EnableChequeRMenu(pid, billID)
                            Case 501 To 599
                                tsm_load.Text = "&Load this Journal Voucher"
                                tsm_load.Enabled = True
                                ttsmLoadLedger.Enabled = True
                            Case 601 To 699
                                tsm_load.Text = "&Load this Purchase Return Voucher"
                                tsm_billitm.Enabled = True
                                tsm_load.Enabled = True
                                ttsmLoadLedger.Enabled = True
                            ' Grey purchase rows enable load and bill items but, unlike the other
                            ' bands, leave the load-ledger item disabled.
                            Case 1101 To 1199
                                tsm_load.Text = "&Load this Grey Purchase Voucher"
                                tsm_billitm.Enabled = True
                                tsm_load.Enabled = True
                            Case 4101 To 4199
                                tsm_load.Text = "&Load this Mill Inward Voucher"
                                tsm_billitm.Enabled = True
                                tsm_load.Enabled = True
                                ttsmLoadLedger.Enabled = True
                            Case 6101 To 6199
                                tsm_load.Text = "&Load this Handwork Inward Voucher"
                                tsm_billitm.Enabled = True
                                tsm_load.Enabled = True
                                ttsmLoadLedger.Enabled = True
                        End Select
                    End If
                End With
            End If
        Catch ex As Exception
            ' If reading cells or the database fails, the items keep whatever state they had
            ' reached.
            Exceptions(ex.Message, "SetContextMenu")
        End Try
    End Sub
#End Region
#Region "Cheque Return"
    ''' <summary>
    ''' Check The Account Master type is Bank
    ''' </summary>
    Private Function EnableChequeRMenu(ByVal acid As Integer, ByVal vhid As Integer) As Boolean
        ' Stays False when no account row exists, the type is not BANK, or a query fails.
        EnableChequeRMenu = False
        Dim ds As New DataTable
        Dim sql As String = ""
        Try
            sql = "select AC_TR_TYPE from accountmaster where (TrnasID=" & acid & ");"
            ds = Services.ExecuteQuery(sql, CONN).Tables(0)
            If (ds.Rows.Count > 0) Then
                ' Only the first returned row is checked, and uppercasing lets "Bank" or "bank"
                ' match as well.
                If ds.Rows(0)("AC_TR_TYPE").ToString.ToUpper = "BANK" Then
                    EnableChequeRMenu = True
                End If
            End If

            ' The second query runs only for bank accounts, and its result is inverted so an
            ' already returned cheque disables the menu item.
            If EnableChequeRMenu = True Then
                EnableChequeRMenu = Not IsthisChequeReturned(vhid)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "EnableChequeRMenu")
        Finally
            ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Check Cheque return from Receipt Transaction RECDTRN
    ''' </summary>
    Private Function IsthisChequeReturned(ByVal voucherid As Integer) As Boolean
        IsthisChequeReturned = False
        Dim ds As New DataTable
        Dim sql As String = ""
        Try
            sql = "select CHQ_RET from recdtrn where (TrnasID=" & voucherid & ");"
            ds = Services.ExecuteQuery(sql, CONN).Tables(0)
            If (ds.Rows.Count > 0) Then
                ' A CHQ_RET of 1 marks the cheque as returned; any other value, or no matching
                ' row, counts as not returned.
                If Val(ds.Rows(0)("CHQ_RET")) = 1 Then
                    IsthisChequeReturned = True
                End If
            End If
        Catch ex As Exception
            ' On failure this returns False, so EnableChequeRMenu then reports the item as enabled
            ' for a bank account.
            Exceptions(ex.Message, "IsthisChequeReturned")
        Finally
            ds.Dispose()
        End Try
    End Function
#End Region
#Region "Databases and Company"

    ''' <summary>
    ''' Get databases on combobox by default company year
    ''' </summary>
    ''' <remarks>This has prepared to Change Company year</remarks>
    Private Sub GetDatabasesYear()
        Try
            With cmb_year
                ' Both combos are filled from the same rows in one pass, with updates suspended so
                ' they do not repaint per item.
                cmb_acyear.BeginUpdate()
                cmb_acyear.Items.Clear()

                .BeginUpdate()
                .Items.Clear()
                ' The year list comes from the prefixed defaultsas database; the Finally block
                ' switches CONN back.
                CONN.ChangeDatabase(Services.GetDBPrefix & "defaultsas")
                ' The year combo is disabled while filling and re-enabled in Finally, even when
                ' the fill fails.
                .Enabled = False
                For Each drw As DataRow In Services.GetExistedDatabases(CONN).Tables(0).Rows

                    .Items.Add(drw("CoAYear").ToString)
                    cmb_acyear.Items.Add(drw("CoAYear").ToString)
                Next

                ' FindStringExact returns -1 when DEFAULT_YEAR is not listed, which leaves the
                ' combo with no selection.
                .SelectedIndex = .FindStringExact(DEFAULT_YEAR)
                cmb_acyear.SelectedIndex = cmb_acyear.FindStringExact(DEFAULT_YEAR)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetDatabasesYear", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            cmb_year.EndUpdate()
            cmb_acyear.EndUpdate()
            cmb_year.Enabled = True
            CONN.ChangeDatabase(DEFAULT_DATABASE)
        End Try
    End Sub


    ''' <summary>
    ''' 'Load Company Details Based on Company Year
    ''' </summary>
    ''' <param name="pyear">Company Year</param>
    ''' <remarks>this prepared to change company year</remarks>
    Private Sub LoadCompanies(ByVal pyear As String)
        Dim sSql As String
        ' The year is bound as the @pyear parameter rather than joined into the SQL text.
        sSql = "SELECT * FROM companymaster Where CoAYear=@pyear ORDER BY TrnasID;"

        Dim DT As New DataTable
        Dim count As Integer = 0
        Dim nRow As Integer

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            cmb_year.Enabled = False
            ' Each year has its own database; the year's hyphens are dropped, so "2023-24" opens
            ' prefix plus "garretra202324".
            CONN.ChangeDatabase(Services.GetDBPrefix & "garretra" & pyear.Replace("-", ""))

            Using da As MySqlDataAdapter = New MySqlDataAdapter(sSql, CONN)
                da.SelectCommand.Parameters.AddWithValue("@pyear", pyear)
                da.Fill(DT)
            End Using

            With flx_co
                ' Cutting the count to 1 keeps only row 0 and drops earlier companies; adding the
                ' table's count puts the nth company in row n, so three companies fill rows 1 to
                ' 3.
                .Rows.Count = 1
                .Redraw = False
                If (DT.Rows.Count > 0) Then
                    .Rows.Count += DT.Rows.Count
                    For Each drw As DataRow In DT.Rows
                        count += 1
                        ' The serial is padded to two digits, so 7 shows as "07" and 12 as "12".
                        .Item(count, cogrdcol.srno) = count.ToString("00")
                        ' Every company starts checked; only the current company is unchecked
                        ' below.
                        .SetCellCheck(count, cogrdcol.sel, CheckEnum.Checked)
                        .Item(count, cogrdcol.coname) = drw("CoName").ToString.ToUpper
                        .Item(count, cogrdcol.coyear) = drw("CoAYear").ToString.ToUpper
                        .Item(count, cogrdcol.coid) = drw("TrnasID")
                        ' Rows whose visible column is false stay in the grid but are hidden.
                        .Rows(count).Visible = CBool(drw("visible"))
                    Next

                    ' The coid column is searched from row 1 for the current COMPANY_ID text; a
                    ' match is selected, scrolled to the top and unchecked, otherwise the first
                    ' company row is unchecked instead.
                    nRow = .FindRow(COMPANY_ID.ToString, 1, cogrdcol.coid, False, True, False)
                    If nRow > 0 Then
                        .Row = nRow
                        .TopRow = nRow
                        .SetCellCheck(nRow, cogrdcol.sel, CheckEnum.Unchecked)
                    Else
                        .SetCellCheck(1, cogrdcol.sel, CheckEnum.Unchecked)
                    End If
                End If
                .Redraw = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadCompanies", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Redraw is turned back on here as well, because an exception inside the With block
            ' would otherwise leave the grid with redraw switched off.
            flx_co.Redraw = True
            DT.Dispose()
            cmb_year.Enabled = True
            CONN.ChangeDatabase(DEFAULT_DATABASE)
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

#End Region
#Region "Intilize Dock Manager"

    ''' <summary>
    ''' Closed all Autohide window
    ''' </summary>
    Private Sub IntilzlizeDM()
        Try
            With dm
                ' Any error while unpinning is passed to Exceptions rather than raised to the
                ' caller.
                .UnpinAll()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "IntilzlizeDM")
        End Try
    End Sub

#End Region

End Class
