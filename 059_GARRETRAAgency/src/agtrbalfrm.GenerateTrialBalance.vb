' Builds a trial balance from per-account balances and shows it in a grid in one of three layouts.
' UpdateTotals reads the distinct account IDs for the listed companies, gathers opening and period
' balances, and appends one row per account to DTBLE_TRIAL through GenerateTrialBalance.
' LoadTrialBal turns DTBLE_TRIAL into a distinct list of groups in DTBLE_GROUPS and calls
' InitializeTrialBalance, which maps the layout combo's text to a LoadTrialBala type.
' LoadTrialBala walks the groups, writes each group's rows with a subtotal, fits the account
' column to the grid, aligns the totals grid and sets the grand total. If DTBLE_TRIAL has no rows
' when rendering starts, the grid stays empty.
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class agtrbalfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the layout, date, filter, show, export and print controls together, so nothing can
    ''' be started while the grid is rebuilt; the callers here disable first and re-enable in
    ''' Finally.
    ''' </summary>
    Private Sub EnableCtrl(ByVal mEnable As Boolean)
        cmb_types.Enabled = mEnable
        txtmak_FromDate.Enabled = mEnable
        txtmak_toDate.Enabled = mEnable
        chkbx_woop.Enabled = mEnable
        btn_show.Enabled = mEnable
        ll_filters.Enabled = mEnable
        btn_export.Enabled = mEnable
        btn_Print.Enabled = mEnable
    End Sub

    ''' <summary>
    ''' Passes the current grid row index, not an account ID, so LoadLedger must map the row back to
    ''' its account.
    ''' </summary>
    Private Sub flxTrBalance_DoubleClick(sender As Object, e As EventArgs) Handles flxtrbal.DoubleClick
        LoadLedger(flxtrbal.Row)
    End Sub

    Private Sub cmb_types_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_types.SelectedIndexChanged
        ' A layout change before any trial balance is loaded does nothing; otherwise the grid is
        ' redrawn from the existing DTBLE_TRIAL without querying the database again.
        If DTBLE_GROUPS.Rows.Count = 0 Then Exit Sub
        InitializeTrialBalance()
    End Sub

    ''' <summary>
    ''' Returns True only when the whole pass finishes; any exception is reported through
    ''' Exceptions, the result stays False and DTBLE_TRIAL may be left partly filled.
    ''' </summary>
    Private Function UpdateTotals() As Boolean
        UpdateTotals = False

        Dim iSQL As String = ""
        Dim iOPBAL As Double = 0
        Dim iPBAL As Double = 0
        Dim iDRBAL As Double = 0
        Dim iCRBAL As Double = 0
        Dim iBAL As Double = 0
        Dim iROWS() As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Leaves only the first grid row and stops repainting, so the old report disappears
            ' while the tables behind it are emptied.
            flxtrbal.Rows.Count = 1
            flxtrbal.Redraw = False
            DTBLE_TRIAL.Clear()
            DTBLE_AC_DISTINT.Clear()
            DTBLE_AC_BALANCE.Clear()
            DTBLE_OPENING.Clear()

            lbl_message.Text = ""

            probar.Value = 0
            ' Three steps for the preparation stages below; the maximum is later reset to the
            ' number of accounts.
            probar.Maximum = 3

            lbl_names.Text = ""

            ShowProcess(True, "Preparing. Please wait...")

            lbl_names.Text = "Reading Accounts.."

            ' Keeps only the integer tokens of COMPANY_IDS after trimming spaces and single
            ' quotes, e.g. "'3', 7,x" becomes "3,7", so only numbers reach the IN list.
            Dim iIDs As String = String.Join(",", If(COMPANY_IDS, "").Split(","c).Select(Function(x) x.Trim(" "c, "'"c)).Where(Function(x) Integer.TryParse(x, Nothing)))
            ' One row per account ID, ordered by group type, schedule and account name; that order
            ' becomes the row order of DTBLE_TRIAL and so of the grouped report.
            iSQL = "Select DISTINCT garretra_agency.AcTrnasID AS acid FROM garretra_agency  LEFT OUTER JOIN accountmaster ON (garretra_agency.AcTrnasID = accountmaster.TrnasID) LEFT OUTER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) WHERE (garretra_agency.CompanyID IN (" & iIDs & ")) ORDER BY acgroupmaster.AcGpType,acgroupmaster.schedule,accountmaster.AcName;"
            DTBLE_AC_DISTINT = Services.ExecuteQuery(iSQL, conn).Tables(0)

            probar.Value += 1
            Application.DoEvents()

            lbl_names.Text = "Getting Opening Entries.."
            ' Opening entries are loaded only when the checkbox is ticked.
            If chkbx_woop.Checked = True Then
                GetOpeningBalance()
            End If
            probar.Value += 1
            Application.DoEvents()

            lbl_names.Text = "Getting Balances.."
            ' Period balances cover iCompanyID over the From and To dates; text that
            ' DateTime.Parse cannot read throws, which ends the run through the Catch.
            DTBLE_AC_BALANCE = GetAccountBalance(iCompanyID, DateTime.Parse(txtmak_FromDate.Text), DateTime.Parse(txtmak_toDate.Text), conn)

            probar.Value += 1
            Application.DoEvents()

            If DTBLE_AC_DISTINT.Rows.Count > 0 Then

                probar.Value = 0
                probar.Maximum = DTBLE_AC_DISTINT.Rows.Count

                For Each idr As DataRow In DTBLE_AC_DISTINT.Rows

                    ' Only the first opening row counts; a missing or empty result gives an
                    ' opening balance of 0.
                    Dim Ops() As DataRow = GetOpeningBalance(idr.Item("ACID"))

                    If IsNothing(Ops) = False Then
                        If Ops.Length > 0 Then
                            iOPBAL = Ops(0).Item("OP_BAL")
                        Else
                            iOPBAL = 0
                        End If
                    Else
                        iOPBAL = 0
                    End If

                    ' An account with period rows takes PBAL, DRBAL and CRBAL from its first row;
                    ' Val turns unreadable text into 0.
                    If TransactionExist(idr.Item("ACID")) = True Then
                        iROWS = GetTtrasactions(idr.Item("ACID"))
                        If iROWS.Length > 0 Then
                            iPBAL = Val(iROWS(0).Item("PBAL"))
                            iDRBAL = Val(iROWS(0).Item("DRBAL"))
                            iCRBAL = Val(iROWS(0).Item("CRBAL"))
                            iBAL = iOPBAL + iDRBAL - iCRBAL
                            GenerateTrialBalance(iROWS(0).Item("ACGROUP").ToString, Val(iROWS(0).Item("ACGROUPID")), iROWS(0).Item("ACCOUNT").ToString, Val(iROWS(0).Item("ACID")), iOPBAL, iPBAL, iDRBAL, iCRBAL, iROWS(0).Item("ACCODE").ToString)
                            lbl_names.Text = iROWS(0).Item("ACCOUNT").ToString.ToUpper
                        End If
                    Else
                        ' An account with no period rows is listed only when its opening balance
                        ' is not 0, and then its group, name and code come from the opening row; a
                        ' non-zero iOPBAL means Ops has at least one row, so Ops(0) exists.
                        If iOPBAL <> 0 Then
                            GenerateTrialBalance(Ops(0).Item("ACGROUP").ToString, Val(Ops(0).Item("ACGROUPID")), Ops(0).Item("ACCOUNT").ToString, Val(Ops(0).Item("ACID")), iOPBAL, iPBAL, 0, 0, Ops(0).Item("ACCODE").ToString)
                        End If
                    End If

                    Ops = Nothing

                    probar.Value += 1
                    ' Percent done, e.g. 15 of 60 accounts gives "25 %".
                    lbl_promsg.Text = "Checking Balances  " & ((probar.Value / probar.Maximum) * 100).ToString("0") & " %"
                    Application.DoEvents()
                Next

            Else
                ' With no accounts this message is shown, yet the function still returns True.
                MessageBox.Show("There are no trasactions in this company named, " & Services.GetCompanyName(iCompanyID, conn, "") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            UpdateTotals = True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateTotals")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns the DTBLE_AC_BALANCE rows whose ACID matches, or Nothing if the filter throws.
    ''' </summary>
    Private Function GetTtrasactions(ByVal acid As Integer) As DataRow()
        GetTtrasactions = Nothing
        Try
            GetTtrasactions = DTBLE_AC_BALANCE.Select("ACID=" & acid)
        Catch ex As Exception
            Exceptions(ex.Message, "GetTtrasactions")
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter as GetTtrasactions and is True only when at least one row matches.
    ''' </summary>
    Private Function TransactionExist(ByVal acid As Integer) As Boolean
        TransactionExist = False
        Dim iROWS() As DataRow
        Try
            iROWS = DTBLE_AC_BALANCE.Select("ACID=" & acid)
            If iROWS.Length > 0 Then TransactionExist = True
        Catch ex As Exception
            Exceptions(ex.Message, "TransactionExist")
        Finally
            iROWS = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Appends one report row to DTBLE_TRIAL; pbal goes into the BAL column. If a column name is
    ''' missing the row is skipped and the error reported, and the caller's loop goes on.
    ''' </summary>
    Private Sub GenerateTrialBalance(ByVal pacgroup As String, ByVal pacgroupid As Integer, ByVal paccount As String, ByVal pacid As Integer, ByVal popbal As Double, ByVal pbal As Double, ByVal pdrbal As Double, ByVal pcrbal As Double, ByVal paccode As String)
        Dim DataValue As DataRow
        Try
            With DTBLE_TRIAL
                DataValue = .NewRow()
                DataValue("ACGROUP") = pacgroup
                DataValue("ACGROUPID") = pacgroupid
                DataValue("ACCOUNT") = paccount
                DataValue("ACCODE") = paccode
                DataValue("OPBAL") = popbal
                DataValue("BAL") = pbal
                DataValue("DRBAL") = pdrbal
                DataValue("CRBAL") = pcrbal
                DataValue("ACID") = pacid
                .Rows.Add(DataValue)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateTrial")
        Finally
            DataValue = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the group list from the accounts already collected and renders it; DTBLE_TRIAL must
    ''' be filled by UpdateTotals first, or the grid stays empty.
    ''' </summary>
    Private Sub LoadTrialBal()

        Try
            EnableCtrl(False)
            Me.Cursor = Cursors.WaitCursor
            probar.Value = 0

            ShowProcess(True, "Loading Trial Balance. Please wait...")

            DTBLE_GROUPS.Reset()
            ' ToTable with True gives one row per distinct ACGROUP and ACGROUPID pair, in
            ' DTBLE_TRIAL's order, so each group is rendered once.
            DTBLE_GROUPS = DTBLE_TRIAL.DefaultView.ToTable(True, New String() {"ACGROUP", "ACGROUPID"})

            InitializeTrialBalance()

        Catch ex As Exception
            Exceptions(ex.Message, "LoadTrialBal")
        Finally
            EnableCtrl(True)
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub InitializeTrialBalance()

        Try

            EnableCtrl(False)
            ' Empties the grid and turns off repainting while rows are added; Finally turns
            ' repainting back on.
            flxtrbal.Rows.Count = 0
            flxtrbal.Redraw = False

            ShowProcess(True, "Loading " & cmb_types.Text & " type. Please wait..")

            Me.Cursor = Cursors.WaitCursor

            ' Exit Sub inside Try still runs Finally, so the controls come back and the grid stays
            ' empty.
            If DTBLE_TRIAL.Rows.Count <= 0 Then Exit Sub

            ' The combo text is trimmed and compared in upper case; text matching none of the
            ' three layouts leaves the grid empty, but the company data and heading are still set.
            Select Case cmb_types.Text.ToUpper.Trim
                Case "Standard".ToUpper
                    LoadTrialBala(0)
                Case "Opening Balance".ToUpper
                    LoadTrialBala(1)
                Case "Detail".ToUpper
                    LoadTrialBala(2)
            End Select

            GetCompanyData()
            SetComapnyHead()

        Catch ex As Exception
            Exceptions(ex.Message, "InitializeTrialBalance")
        Finally
            EnableCtrl(True)
            flxtrbal.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Type 0 is Standard, 1 Opening Balance and 2 Detail. Types 0 and 1 hide the Opening and
    ''' Balance columns and pass each group through CheckGroupTotal with the type; type 2 shows
    ''' those columns and skips that check.
    ''' </summary>
    Private Sub LoadTrialBala(ByVal type As Integer)
        lbl_message.Text = ""
        Dim iFromRow As Integer
        Dim iToRow As Integer
        Dim iAccRows As Integer
        Try
            Select Case type
                Case 0
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = False
                        .Cols(bgrdCols.Balance).Visible = False
                        For Each row As DataRow In DTBLE_GROUPS.Rows
                            ' A group for which CheckGroupExisted is False is loaded only if its
                            ' ACGROUPID is 0, and then without a summary; any other group is
                            ' loaded only if CheckGroupVisibility allows it, with
                            ' CheckGroupShowSummery setting the summary flag.
                            If CheckGroupTotal(row("ACGROUP"), 0) = True Then
                                If CheckGroupExisted(row("ACGROUP")) = False Then
                                    If Val(row("ACGROUPID")) = 0 Then
                                        ' Single quotes in the group name are doubled for the
                                        ' Select filter, e.g. Director's becomes 'Director''s'.
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & row("ACGROUP").ToString.Replace("'", "''") & "'"), row("ACGROUP"), 0, iFromRow, iToRow, False, iAccRows) = True Then
                                            ' iFromRow, iToRow and iAccRows are given to
                                            ' LoadTrToGrd and then to SetSubTotal, and a subtotal
                                            ' is added only when LoadTrToGrd returns True.
                                            SetSubTotal(iFromRow, iToRow, row("ACGROUP"), False, iAccRows)
                                        End If
                                    End If
                                Else
                                    If CheckGroupVisibility(row("ACGROUP")) = True Then
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & row("ACGROUP").ToString.Replace("'", "''") & "'"), row("ACGROUP"), 0, iFromRow, iToRow, CheckGroupShowSummery(row("ACGROUP")), iAccRows) = True Then
                                            SetSubTotal(iFromRow, iToRow, row("ACGROUP"), CheckGroupShowSummery(row("ACGROUP")), iAccRows)
                                        End If
                                    Else
                                        ' Marks that a hidden group leaves the totals unbalanced;
                                        ' the text stays until the next render clears lbl_message.
                                        lbl_message.Text = "Some accounts are blocked to show (To check, Go Show Filters [F3]), so Trial Balance won't be tallied !"
                                    End If
                                End If
                            End If
                        Next
                    End With
                Case 1
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = False
                        .Cols(bgrdCols.Balance).Visible = False
                        For Each row As DataRow In DTBLE_GROUPS.Rows
                            If CheckGroupTotal(row("ACGROUP"), 1) = True Then
                                If CheckGroupExisted(row("ACGROUP")) = False Then
                                    If Val(row("ACGROUPID")) = 0 Then
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & row("ACGROUP").ToString.Replace("'", "''") & "'"), row("ACGROUP"), 1, iFromRow, iToRow, False, iAccRows) = True Then
                                            SetSubTotal(iFromRow, iToRow, row("ACGROUP"), False, iAccRows)
                                        End If
                                    End If
                                Else
                                    If CheckGroupVisibility(row("ACGROUP")) = True Then
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & row("ACGROUP").ToString.Replace("'", "''") & "'"), row("ACGROUP"), 1, iFromRow, iToRow, CheckGroupShowSummery(row("ACGROUP")), iAccRows) = True Then
                                            SetSubTotal(iFromRow, iToRow, row("ACGROUP"), CheckGroupShowSummery(row("ACGROUP")), iAccRows)
                                        End If
                                    Else
                                        lbl_message.Text = "Some accounts are blocked to show, so Trial Balance won't be tallied !"
                                    End If
                                End If
                            End If
                        Next
                    End With
                Case 2
                    With flxtrbal
                        ' The Detail layout shows the Opening and Balance columns and loads every
                        ' group, subject only to the existence and visibility checks.
                        .Cols(bgrdCols.Opening).Visible = True
                        .Cols(bgrdCols.Balance).Visible = True
                        For Each row As DataRow In DTBLE_GROUPS.Rows
                            If CheckGroupExisted(row("ACGROUP")) = False Then
                                If Val(row("ACGROUPID")) = 0 Then
                                    If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & row("ACGROUP").ToString.Replace("'", "''") & "'"), row("ACGROUP"), 2, iFromRow, iToRow, False, iAccRows) = True Then
                                        SetSubTotal(iFromRow, iToRow, row("ACGROUP"), False, iAccRows)
                                    End If
                                End If
                            Else
                                If CheckGroupVisibility(row("ACGROUP")) = True Then
                                    If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & row("ACGROUP").ToString.Replace("'", "''") & "'"), row("ACGROUP"), 2, iFromRow, iToRow, CheckGroupShowSummery(row("ACGROUP")), iAccRows) = True Then
                                        SetSubTotal(iFromRow, iToRow, row("ACGROUP"), CheckGroupShowSummery(row("ACGROUP")), iAccRows)
                                    End If
                                Else
                                    lbl_message.Text = "Some accounts are blocked to show, so Trial Balance won't be tallied !"
                                End If
                            End If
                        Next
                    End With
            End Select

            ' Adjust Account Width 
            Dim iColWidth As Integer = 0
            ' Adds up the widths of the visible columns other than the account name.
            For i = 0 To flxtrbal.Cols.Count - 1
                If flxtrbal.Cols(i).Visible = True Then
                    If flxtrbal.Cols(i).Index <> bgrdCols.AccName Then
                        iColWidth += flxtrbal.Cols(i).Width
                    End If
                End If
            Next
            ' The account name column takes the rest of the width less 20, e.g. a 900-wide grid
            ' with 600 used elsewhere gives 280.
            flxtrbal.Cols(bgrdCols.AccName).Width = flxtrbal.Width - iColWidth - 20

            ' Copies the width and visibility of each column to the totals grid by index so its
            ' figures sit under the matching columns; flxtot must not have more columns than
            ' flxtrbal.
            For i As Integer = 0 To flxtot.Cols.Count - 1
                flxtot.Cols(i).Width = flxtrbal.Cols(i).Width
                flxtot.Cols(i).Visible = flxtrbal.Cols(i).Visible
            Next

            ' The grand total is set only after all group rows and subtotals are in the grid.
            SetGrndTotal()
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTrialBala")
        Finally
            ShowProcess(False, "")
        End Try
    End Sub
End Class
