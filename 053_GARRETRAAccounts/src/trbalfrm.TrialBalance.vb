' Builds and shows a trial balance for the companies chosen on the form. A Show click validates
' the group selection and turns the company combo value into a comma list of ids. It then computes
' total sales and purchases, walks the distinct accounts that have entries, and merges each
' opening balance with its period debit and credit sums into a row of DTBLE_TRIAL. The distinct
' groups of that table are taken next, and the grid is filled in the layout picked in the type
' combo. Controls stay disabled while work runs, a progress panel reports each step, and every
' resize lays the form out again.
Imports MySql.Data.MySqlClient

Imports GARRETRA.Validators
Imports GARRETRA.Common

Partial Public Class trbalfrm
    Inherits System.Windows.Forms.Form

#Region "Windows Controls Aligments"
    ''' <summary>
    ''' Positions controls from the form size and the filter group box, each one chained off
    ''' controls placed before it, so the order of statements matters. Returns True only when no
    ''' exception occurs; errors are passed to Exceptions with the method name.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        Dim functionReturnValue As Boolean = False

        Try

            gpbx_Filter.Left = 4
            gpbx_Filter.Top = 4

            ' Keeps a 10-pixel margin against the form's right edge.
            gpbx_Filter.Width = Me.Width - 10

            Label6.Left = txtmak_toDate.Left + txtmak_toDate.Width + 5
            Label6.Top = Label2.Top

            CMB_AC_GRP.Left = Label6.Left + Label6.Width + 20


            Label8.Left = Label6.Left

            CMB_COMPANY.Left = CMB_AC_GRP.Left

            ll_filters.Left = CMB_AC_GRP.Left + CMB_AC_GRP.Width + 5
            ll_filters.Top = Label2.Top

            chk_preyearbal.Left = ll_filters.Left
            chk_preyearbal.Top = ll_filters.Top + 25


            ' Right-aligns the filter panel inside the group box and overlaps its bottom edge by 7
            ' pixels so it drops just below the filters.
            pnl_filters.Left = gpbx_Filter.Width - pnl_filters.Width
            pnl_filters.Top = gpbx_Filter.Top + gpbx_Filter.Height - 7

            btn_show.Left = gpbx_Filter.Width - btn_show.Width - 5


            btn_Close.Top = Me.Width - btn_Close.Height - 5
            ' Close sits 5 pixels above the form bottom. The buttons to its left are chained right
            ' to left with 2-pixel gaps, so resizing one shifts all that follow.
            btn_Close.Top = Me.Height - btn_Close.Height - 5
            btn_Close.Left = gpbx_Filter.Width - btn_Close.Width + 4
            btn_Print.Left = btn_Close.Left - btn_Print.Width - 2
            btn_Print.Top = btn_Close.Top

            btn_export.Left = btn_Print.Left - btn_export.Width - 2
            btn_export.Top = btn_Close.Top


            BTN_JORNL.Left = btn_export.Left - BTN_JORNL.Width - 2
            BTN_JORNL.Top = btn_Close.Top

            BTN_GRPCHNG.Left = BTN_JORNL.Left - BTN_GRPCHNG.Width - 2
            BTN_GRPCHNG.Top = btn_Close.Top

            BTN_LOAD_LDGER.Left = BTN_GRPCHNG.Left - BTN_LOAD_LDGER.Width - 2
            BTN_LOAD_LDGER.Top = btn_Close.Top

            BTN_SET_CHCKED.Left = BTN_LOAD_LDGER.Left - BTN_SET_CHCKED.Width - 2
            BTN_SET_CHCKED.Top = BTN_LOAD_LDGER.Top


            LBL_SEARCH.Left = gpbx_Filter.Left

            LBL_SEARCH.Top = gpbx_Filter.Top + gpbx_Filter.Height + 5
            TXT_SEARCH.Top = LBL_SEARCH.Top - 2
            TXT_SEARCH.Left = LBL_SEARCH.Left + LBL_SEARCH.Width + 2
            LBL_SRCH_MSG.Left = TXT_SEARCH.Left + TXT_SEARCH.Width + 5
            LBL_SRCH_MSG.Top = LBL_SEARCH.Top + 2

            flxtrbal.Top = TXT_SEARCH.Top + TXT_SEARCH.Height + 3
            flxtot.Height = 25

            flxtrbal.Left = gpbx_Filter.Left
            flxtrbal.Width = gpbx_Filter.Width
            ' Grid height is the space left between the search box and the button row after
            ' reserving the 25-pixel totals grid set above; e.g. close top 600 and grid top 80
            ' give 600-80-25-2 = 493.
            flxtrbal.Height = btn_Close.Top - flxtrbal.Top - flxtot.Height - 2


            flxtot.Top = flxtrbal.Top + flxtrbal.Height + 1
            flxtot.Width = flxtrbal.Width
            flxtot.Left = flxtrbal.Left

            lbl_message.Left = gpbx_Filter.Left
            lbl_message.Top = btn_Close.Top + 2

            'progressor
            pnl_proce.Left = CInt((flxtrbal.Width - pnl_proce.Width) / 2)
            ' Centres the progress panel using the grid's size only, not its position.
            pnl_proce.Top = CInt((flxtrbal.Height - pnl_proce.Height) / 2)

            'column alignment
            SetColWidth()

            functionReturnValue = True

        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls()")
        Finally

        End Try

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Every position depends on the current width and height, so the whole layout is recomputed on
    ''' each resize.
    ''' </summary>
    Private Sub TrbalExF_Resize(sender As Object, e As EventArgs)
        AlignCtrls()
    End Sub

#End Region

    Private Sub btn_Close_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub txtmak_FromDate_Enter(sender As Object, e As EventArgs)
        ' Puts the caret at the start of the masked date so typing fills it from the first
        ' position.
        Call SendKeys.Send("{HOME}")
    End Sub

    Private Sub txtmak_FromDate_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Enter behaves like Tab, moving focus to the next control; the two handlers below do the
        ' same.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtmak_toDate_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_colFilter_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Rebuilds COMPANY_IDS from the combo's comma-separated value, keeping only parts that parse
    ''' as integers, so the result can go straight into SQL IN lists. For example "3, x,5" gives
    ''' "3,5". With no valid parts, or if reading the value throws, it stays empty.
    ''' </summary>
    Private Sub SetCoIDs()
        COMPANY_IDS = ""

        Try
            Dim idList As New List(Of String)
            For Each idPart As String In CMB_COMPANY.EditValue.ToString.Split(","c)
                Dim companyId As Integer
                If Integer.TryParse(idPart.Trim, companyId) Then idList.Add(companyId.ToString)
            Next
            COMPANY_IDS = String.Join(",", idList)
        Catch ex As Exception
            Exceptions(ex.Message, "SetCoIDs")
        End Try
    End Sub

    ''' <summary>
    ''' The order is fixed: validate the group, build the company ids, stop on an empty list, then
    ''' load groups, compute totals and fill the grid. LoadTrialBal runs only when UpdateTotals
    ''' reports success.
    ''' </summary>
    Private Sub btn_update_Click(sender As Object, e As EventArgs)
        If pnl_filters.Visible = True Then pnl_filters.Visible = False

        If ValidateAcGpSelection() = False Then Exit Sub
        SetCoIDs()

        If COMPANY_IDS.Trim.Length = 0 Then
            MessageBox.Show("Company does not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        flxtrbal.Select()
        flxtrbal.Focus()

        ' Inputs stay disabled for the whole pipeline and are re-enabled at the end either way.
        EnableCtrl(False)
        LoadGroups()

        If UpdateTotals() Then
            LoadTrialBal()
            flxtrbal.Focus()
        End If

        EnableCtrl(True)
    End Sub

    ''' <summary>
    ''' The journal, group-change and load-ledger buttons are left out because they follow the row
    ''' selection instead.
    ''' </summary>
    Private Sub EnableCtrl(mEnable As Boolean)
        cmb_types.Enabled = mEnable
        txtmak_FromDate.Enabled = mEnable
        txtmak_toDate.Enabled = mEnable
        chkbx_woop.Enabled = mEnable
        btn_show.Enabled = mEnable
        ll_filters.Enabled = mEnable
        btn_export.Enabled = mEnable
        btn_Print.Enabled = mEnable

        Label6.Enabled = mEnable
        CMB_AC_GRP.Enabled = mEnable

        Label8.Enabled = mEnable
        CMB_COMPANY.Enabled = mEnable
        chk_preyearbal.Enabled = mEnable
    End Sub

    Private Sub flxtrbal_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim sgCol As Integer

        sgCol = e.Col

        ' After a tick in the selection column, the three account action buttons are enabled only
        ' while at least one account is selected.
        If sgCol = bgrdCols.sel Then
            BTN_GRPCHNG.Enabled = IsanyAccountSelected()
            BTN_JORNL.Enabled = BTN_GRPCHNG.Enabled
            BTN_LOAD_LDGER.Enabled = BTN_GRPCHNG.Enabled
        ElseIf sgCol = bgrdCols.AccName Then
            Dim sgRow As Integer
            sgRow = e.Row

            ' An edit in the name column renames the account; on success the cursor returns to
            ' that column.
            If ChangeAccountName() Then flxtrbal.Col = bgrdCols.AccName
        End If
    End Sub

    Private Sub flxTrBalance_DoubleClick(sender As Object, e As EventArgs)
        ' Double-clicks on the selection column only toggle the tick. Elsewhere Esc cancels any
        ' edit and the ledger opens for the current row.
        If flxtrbal.Col = bgrdCols.sel Then Exit Sub
        SendKeys.Send("{ESC}")

        LoadLedger(flxtrbal.Row)
    End Sub


    Private Sub cmb_types_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Changing the layout re-renders from the DTBLE_TRIAL already loaded without querying
        ' again, and does nothing until a load has filled the groups.
        If DTBLE_GROUPS.Rows.Count = 0 Then Exit Sub
        InitializeTrialBalance()
    End Sub

    ''' <summary>
    ''' Clears the work tables and rebuilds DTBLE_TRIAL one account at a time. The progress bar
    ''' first counts three preparation steps, then restarts at the number of accounts. Returns True
    ''' unless an exception occurs, including when no accounts are found.
    ''' </summary>
    Private Function UpdateTotals() As Boolean
        Dim functionReturnValue As Boolean = False
        Dim sqlText As String = ""
        Dim opBal As Double = 0
        Dim bal As Double = 0
        Dim drBal As Double = 0
        Dim crBal As Double = 0
        Dim clBal As Double = 0
        Dim trRows() As DataRow

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Keeps only the header row while the data is rebuilt.
            flxtrbal.Rows.Count = 1
            flxtrbal.Redraw = False

            DTBLE_TRIAL.Clear()
            DTBLE_AC_DISTINT.Clear()
            DTBLE_AC_BALANCE.Clear()
            DTBLE_OPENING.Clear()

            lbl_message.Text = ""
            probar.Value = 0
            probar.Maximum = 3
            lbl_names.Text = ""
            ShowProcess(True, "Preparing. Please wait...")

            lbl_names.Text = "Reading Accounts.."
            ' Both totals must exist before the loop, because GenerateTrialBalance divides by them
            ' for the percentage column.
            CalculateTotalSales()
            CalculateTotalPurchase()
            Application.DoEvents()

            ' Sorting by group type, schedule, then city or account name fixes the order in which
            ' rows are appended to DTBLE_TRIAL.
            sqlText = "select distinct garretra.actrnasid as acid from garretra  left outer join accountmaster on (garretra.actrnasid = accountmaster.trnasid) left outer join acgroupmaster on (accountmaster.actypegrpid = acgroupmaster.trnasid) where (garretra.companyid in (" & COMPANY_IDS & ")) " & IIf(chkSortCity.Checked, "order by acgroupmaster.acgptype,acgroupmaster.schedule,accountmaster.cityname;", "order by acgroupmaster.acgptype,acgroupmaster.schedule,accountmaster.acname;")
            DTBLE_AC_DISTINT = Services.ExecuteQuery(sqlText, conn).Tables(0)
            probar.Value += 1
            Application.DoEvents()

            lbl_names.Text = "Getting Opening Entries.."
            If chkbx_woop.Checked Then GetOpeningBalance()
            probar.Value += 1
            Application.DoEvents()

            lbl_names.Text = "Getting Balances.."
            ' Balance rows keyed by ACID cover the period typed in the two date boxes; a date that
            ' fails to parse throws here, so the method returns False.
            DTBLE_AC_BALANCE = GetAccountBalance(iCompanyID, DateTime.Parse(txtmak_FromDate.Text), DateTime.Parse(txtmak_toDate.Text), conn)
            probar.Value += 1
            Application.DoEvents()

            If DTBLE_AC_DISTINT.Rows.Count > 0 Then
                probar.Value = 0
                probar.Maximum = DTBLE_AC_DISTINT.Rows.Count

                For Each dRow As DataRow In DTBLE_AC_DISTINT.Rows
                    ' Opening balance falls back to 0 when the lookup gives Nothing or no rows.
                    Dim opRows() As DataRow = GetOpeningBalance(CInt(dRow("ACID")))

                    If Not IsNothing(opRows) Then
                        If opRows.Length > 0 Then
                            opBal = CDbl(opRows(0)("OP_BAL"))
                        Else
                            opBal = 0
                        End If
                    Else
                        opBal = 0
                    End If

                    ' Accounts with period entries take their group and name details from the
                    ' balance row. Those without are added from the opening row only when the
                    ' opening balance is non-zero, so accounts with neither never appear.
                    If TransactionExist(CInt(dRow("ACID"))) Then
                        trRows = GetTtrasactions(CInt(dRow("ACID")))
                        If trRows.Length > 0 Then
                            bal = Val(trRows(0)("PBAL"))
                            drBal = Val(trRows(0)("DRBAL"))
                            crBal = Val(trRows(0)("CRBAL"))
                            ' Closing balance is opening plus debits minus credits, e.g. 100 + 50
                            ' - 30 = 120.
                            clBal = opBal + drBal - crBal

                            GenerateTrialBalance(trRows(0)("ACGROUP").ToString, CInt(Val(trRows(0)("ACGROUPID"))), trRows(0)("ACCOUNT").ToString, CInt(Val(trRows(0)("ACID"))), opBal, bal, drBal, crBal, trRows(0)("ACCODE").ToString, trRows(0)("PAN").ToString, trRows(0)("CITY").ToString, trRows(0)("MOBILE").ToString, CInt(trRows(0)("ACTYPE")))

                            lbl_names.Text = trRows(0)("ACCOUNT").ToString.ToUpper
                        End If
                    Else
                        bal = 0
                        If opBal <> 0 Then
                            GenerateTrialBalance(opRows(0)("ACGROUP").ToString, CInt(Val(opRows(0)("ACGROUPID"))), opRows(0)("ACCOUNT").ToString, CInt(Val(opRows(0)("ACID"))), opBal, bal, 0, 0, opRows(0)("ACCODE").ToString, opRows(0)("PAN").ToString, opRows(0)("CITY").ToString, opRows(0)("MOBILE").ToString, CInt(opRows(0)("ACTYPE")))
                        End If
                    End If

                    opRows = Nothing
                    probar.Value += 1
                    ' Shows the share of accounts processed, e.g. 3 of 12 gives "25 %".
                    lbl_promsg.Text = "Checking Balances  " & (probar.Value / probar.Maximum * 100).ToString("0") & " %"
                    Application.DoEvents()
                Next
            Else
                ' With no accounts the table stays empty, and InitializeTrialBalance later stops
                ' early because it has no rows.
                MessageBox.Show("There are no trasactions in this company named, " & Services.GetCompanyName(iCompanyID, conn, "") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            functionReturnValue = True

        Catch ex As Exception
            Exceptions(ex.Message, "UpdateTotals")
        Finally
            ' Redraw, the progress panel and the cursor are restored even when the loop fails.
            flxtrbal.Redraw = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Returns every balance row for the account, but callers use only the first. Returns Nothing
    ''' if the select throws.
    ''' </summary>
    Private Function GetTtrasactions(acid As Integer) As DataRow()
        Dim functionReturnValue() As DataRow = Nothing

        Try
            functionReturnValue = DTBLE_AC_BALANCE.Select("ACID=" & CStr(acid))
        Catch ex As Exception
            Exceptions(ex.Message, "GetTtrasactions")
        End Try

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Uses the same filter as GetTtrasactions and is True only when at least one row matches.
    ''' </summary>
    Private Function TransactionExist(acid As Integer) As Boolean
        Dim functionReturnValue As Boolean = False
        Dim trRows() As DataRow

        Try
            trRows = DTBLE_AC_BALANCE.Select("ACID=" & CStr(acid))
            If trRows.Length > 0 Then functionReturnValue = True
        Catch ex As Exception
            Exceptions(ex.Message, "TransactionExist")
        Finally
            trRows = Nothing
        End Try

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Appends one trial row. Each call also runs two queries, for the previous-year balance and
    ''' the check flag, so the cost grows with the number of accounts.
    ''' </summary>
    Private Sub GenerateTrialBalance(pacgroup As String, pacgroupid As Integer, paccount As String, pacid As Integer, popbal As Double, pbal As Double, pdrbal As Double, pcrbal As Double, paccode As String, pPan As String, pCity As String, pMobile As String, pAcType As Integer)
        Dim dRow As DataRow

        Try
            With DTBLE_TRIAL
                dRow = .NewRow
                dRow("ACGROUP") = pacgroup
                dRow("ACGROUPID") = pacgroupid
                dRow("ACCOUNT") = paccount
                dRow("PAN") = pPan.ToUpper
                dRow("MOBILE") = pMobile.Trim
                dRow("CITY") = pCity.ToUpper
                dRow("ACCODE") = paccode
                dRow("OPBAL") = popbal
                dRow("BAL") = pbal
                dRow("DRBAL") = pdrbal
                dRow("CRBAL") = pcrbal
                dRow("ACID") = pacid
                dRow("ACTYPE") = pAcType
                dRow("PYBAL") = GetPreviousYearBalance(COMPANY_IDS, pacid)
                dRow("ACCHECK") = GetAccountCheckFlag(pacid)

                ' Types 1 and 2 divide the period balance by total sales. Other types use credits
                ' over purchases when the balance is negative, otherwise debits over sales. For
                ' example 5000 over 200000 gives 2.5 in the company decimal format plus " %". A
                ' zero total makes the Double division give Infinity or NaN text rather than an
                ' exception.
                Select Case pAcType
                    Case 1, 2
                        dRow("PERC") = (pbal / _TOTAL_SALES * 100).ToString(COMPANY_DESIMALS_FORMAT) & " %"
                    Case Else
                        If pbal < 0 Then
                            dRow("PERC") = (pcrbal / _TOTAL_PURCHASE * 100).ToString(COMPANY_DESIMALS_FORMAT) & " %"
                        Else
                            dRow("PERC") = (pdrbal / _TOTAL_SALES * 100).ToString(COMPANY_DESIMALS_FORMAT) & " %"
                        End If
                End Select

                .Rows.Add(dRow)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateTrial")
        Finally
            dRow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 unless the previous-year box is checked. Reads the database named in the checkbox
    ''' Tag, using that database's own period dates, and sums debit minus credit while excluding
    ''' menu type 500. The query groups by account, so an account without entries returns no row and
    ''' stays 0.
    ''' </summary>
    Private Function GetPreviousYearBalance(companyid As String, accountid As Integer) As Double
        Dim functionReturnValue As Double = 0
        Dim sqlText As String = ""
        Dim dbName As String = CStr(chk_preyearbal.Tag)
        Dim dtble As New DataTable
        Dim fromDate As String = ""
        Dim toDate As String = ""

        Try
            If chk_preyearbal.Checked Then
                fromDate = validator.GetCompanyPediodStart(iCompanyID, conn, 0, dbName).ToString("yyyy/MM/dd")
                toDate = validator.GetCompanyPediodEnd(iCompanyID, conn, 0, dbName).ToString("yyyy/MM/dd")

                sqlText = "select sum(temp.dramount)-sum(temp.cramount) as pybal from " & dbName & ".garretra temp where (temp.companyid in (" & companyid & ")) and (temp.actrnasid=" & CStr(accountid) & ") and (temp.menutype <> 500) and (temp.acdate between '" & fromDate & "' and '" & toDate & "') group by temp.actrnasid;"
                dtble = comnFunc.GetData(sqlText, conn, False)

                If dtble.Rows.Count > 0 Then functionReturnValue = CDbl(dtble.Rows(0)("pybal"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetPreviousYearBalance")
        Finally
            If Not IsNothing(dtble) Then dtble.Dispose()
        End Try

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Reads tbcheck for the account under iCompanyID only; 0 when there is no row.
    ''' </summary>
    Private Function GetAccountCheckFlag(accountid As Integer) As Integer
        Dim functionReturnValue As Integer = 0
        Dim dtble As New DataTable
        Dim sqlText As String = ""

        Try
            sqlText = "select tbcheck from acmst_trans where (coid=" & CStr(iCompanyID) & ") and (acid=" & CStr(accountid) & ");"
            dtble = comnFunc.GetData(sqlText, conn, False)

            If dtble.Rows.Count > 0 Then functionReturnValue = CInt(dtble.Rows(0)("tbcheck"))
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountCheckFlag")
        Finally
            If Not IsNothing(dtble) Then dtble.Dispose()
        End Try

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Stores the sales total for COMPANY_IDS in _TOTAL_SALES through comfunc.
    ''' </summary>
    Private Sub CalculateTotalSales()
        Dim cFunc As New comfunc
        _TOTAL_SALES = cFunc.GetCompanyTotalSales(COMPANY_IDS, conn, "")
        cFunc = Nothing
    End Sub

    Private Sub CalculateTotalPurchase()
        Dim sqlText As String = ""
        Dim dtble As New DataTable

        Try
            ' Sums debits for menu types 101 to 199 with alcode 0; ifnull gives 0 rather than null
            ' when nothing matches.
            sqlText = "select ifnull(sum(dramount),0) as bal from garretra where (garretra.`menutype` between 101 and 199) and (garretra.`alcode`=0) and (garretra.`companyid` in (" & COMPANY_IDS & "));"
            dtble = Services.ExecuteQuery(sqlText, conn).Tables(0)

            If dtble.Rows.Count > 0 Then _TOTAL_PURCHASE = CDbl(dtble.Rows(0)("bal"))
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateTotalPurchase")
        Finally
            dtble.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DTBLE_GROUPS from the trial rows and then renders the grid in the chosen layout.
    ''' </summary>
    Private Sub LoadTrialBal()
        Try
            EnableCtrl(False)
            Me.Cursor = Cursors.WaitCursor
            probar.Value = 0
            ShowProcess(True, "Loading Trial Balance. Please wait...")

            DTBLE_GROUPS.Reset()
            DTBLE_GROUPS.Clear()
            ' The True argument makes ToTable keep only distinct group name and id pairs.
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

    ''' <summary>
    ''' Applies the column options, clears the grid and fills it in the chosen layout, then
    ''' refreshes the company heading. The account action buttons stay disabled until a new
    ''' selection is made.
    ''' </summary>
    Private Sub InitializeTrialBalance()
        Try
            EnableCtrl(False)
            BTN_JORNL.Enabled = False
            BTN_GRPCHNG.Enabled = False
            BTN_LOAD_LDGER.Enabled = False

            flxtrbal.Cols(bgrdCols.perc).Visible = CHK_SHOW_SPERC.Checked
            flxtrbal.Cols(bgrdCols.city).Visible = SHOW_CITY.Checked
            flxtrbal.Cols(bgrdCols.acode).Visible = SHOW_CODE.Checked
            flxtrbal.Cols(bgrdCols.pan).Visible = SHOW_PAN.Checked
            flxtrbal.Cols(bgrdCols.prebalance).Visible = chk_preyearbal.Checked

            ' Rows are cleared with redraw off so the grid is not repainted while it is being
            ' refilled.
            flxtrbal.Rows.Count = 0
            flxtrbal.Redraw = False

            ShowProcess(True, "Loading " & cmb_types.Text & " type. Please wait..")
            Me.Cursor = Cursors.WaitCursor

            ' Exit Sub inside Try still runs Finally, so controls, redraw and the cursor are
            ' restored.
            If Not DTBLE_TRIAL.Rows.Count > 0 Then Exit Sub

            ' Maps the combo text to a layout code: Standard 0, Opening Balance 1, Detail 2, any
            ' other text 3.
            Select Case cmb_types.Text.ToUpper.Trim
                Case "Standard".ToUpper
                    LoadTrialBala(0)
                Case "Opening Balance".ToUpper
                    LoadTrialBala(1)
                Case "Detail".ToUpper
                    LoadTrialBala(2)
                Case Else
                    LoadTrialBala(3)
            End Select

            ' The company heading is refreshed only after the grid has been filled.
            GetCompanyData()
            SetComapnyHead()
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeTrialBalance")
        Finally
            EnableCtrl(True)
            flxtrbal.Redraw = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Declaration"

#End Region

End Class
