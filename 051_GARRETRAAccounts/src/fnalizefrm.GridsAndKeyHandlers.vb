' Routines and event handlers of the finalize form that the part did not ship. xtraFinalize is
' the same job on DevExpress controls; the routines below are its InitializeGrd, AdjColWidths,
' CloseMe, SetComapnyHead, SetData, GetData and LoadTradingAccount on this form's grids, column
' structure (grdcol) and AddNewRow, with the handlers its keys and boxes call for.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class fnalizefrm

#Region "Grids"

    Private Sub InitializeGrd()
        Try
            With grdcols
                ' The indexes put a description, an amount and a hidden menu type on each side of
                ' the spacer column 3: the left side uses 0 to 2 and the right side 4 to 6. Party
                ' ids and type follow in 7 to 9, which is why each grid is given exactly 10
                ' columns below.
                .particular1 = 0 : .amount1 = 1 : .menu_type1 = 2 : .blank = 3 : .particular2 = 4 : .amount2 = 5
                .menu_type2 = 6 : .drpartyid = 7 : .crpartyid = 8 : .type = 9
            End With
            ' All three statement grids get the same structure, so AdjColWidths and SetComapnyHead
            ' can address any of them through the same grdcols indexes.
            For Each g As C1FlexGrid In New C1FlexGrid() {flx_TRD, flx_PL, flx_BS}
                With g
                    ' Free merging lets a row whose cells all hold the same text show as one band;
                    ' SetComapnyHead relies on this for its heading rows.
                    .AllowMerging = AllowMergingEnum.Free
                    ' The grids start with no rows and no fixed rows; SetComapnyHead adds the
                    ' heading rows later and makes them fixed.
                    .Rows.Count = 0 : .Rows.Fixed = 0 : .Cols.Count = 10 : .Cols.Fixed = 0
                    .Cols(grdcols.particular1).Caption = "DESCRIPTION"
                    .Cols(grdcols.amount1).Caption = "AMOUNT"
                    .Cols(grdcols.blank).Caption = ""
                    .Cols(grdcols.particular2).Caption = "DESCRIPTION"
                    .Cols(grdcols.amount2).Caption = "AMOUNT"
                    .Cols(grdcols.amount1).Width = 130
                    .Cols(grdcols.amount2).Width = 130
                    .Cols(grdcols.blank).Width = 5
                    ' The menu types, party ids and type stay in the grid as row data but are
                    ' never shown.
                    For Each hidden As Integer In New Integer() {grdcols.menu_type1, grdcols.menu_type2, grdcols.drpartyid, grdcols.crpartyid, grdcols.type}
                        .Cols(hidden).Visible = False
                    Next
                End With
            Next
        Catch ex As Exception
            ' Failures are reported and not rethrown, so the grids can be left only partly set up.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - InitializeGrd", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>The two description columns share what the other visible columns leave.</summary>
    Private Sub AdjColWidths(ByVal pFlx As C1FlexGrid)
        ' Adds up the widths of the visible columns other than the two descriptions. With the
        ' layout from InitializeGrd that is 130 + 130 + 5 = 265, because hidden columns are
        ' skipped.
        Dim others As Integer = 0
        With pFlx
            For i As Integer = 0 To .Cols.Count - 1
                If .Cols(i).Visible AndAlso i <> grdcols.particular1 AndAlso i <> grdcols.particular2 Then others += .Cols(i).Width
            Next
            ' For example, a grid 900 wide gives (900 - 265 - 20) / 2 = 307.5, which CInt rounds
            ' to 308. The floor of 50 keeps the descriptions readable in a narrow grid.
            Dim w As Integer = Math.Max(50, CInt((.Width - others - 20) / 2))
            .Cols(grdcols.particular1).Width = w
            .Cols(grdcols.particular2).Width = w
        End With
    End Sub

    ''' <summary>
    ''' The heading rows of a statement: company name, the statement's title and period, and a
    ''' blank row; they become the grid's fixed rows and pLastRow the last of them.
    ''' </summary>
    Private Sub SetComapnyHead(ByVal pflx As C1FlexGrid, ByRef pLastRow As Integer)
        Dim title As String
        ' The grid name selects the title; any name other than FLX_TRD and FLX_PL gets the
        ' balance-sheet title, just as SetData's Case Else loads account type 3.
        Select Case pflx.Name.ToUpper
            Case "FLX_TRD" : title = "TRADING ACCOUNT FOR THE PERIOD "
            Case "FLX_PL" : title = "PROFIT AND LOSS ACCOUNT FOR THE PERIOD "
            Case Else : title = "BALANCE SHEET AS ON "
        End Select
        ' A balance sheet is as on one date, so it shows only the to-date. The other two
        ' statements show the period from TXT_FOM_DT to txt_to_date, with the text taken as typed.
        If pflx.Name.ToUpper = "FLX_BS" Then
            title &= txt_to_date.Text
        Else
            title &= TXT_FOM_DT.Text & " TO " & txt_to_date.Text
        End If
        ' The name is empty when the company table has no rows or no CoName column. The table
        ' itself must already be loaded, as GetCompanyData does.
        Dim coName As String = If(DTBLE_COMPANY.Rows.Count > 0 AndAlso DTBLE_COMPANY.Columns.Contains("CoName"), DTBLE_COMPANY.Rows(0)("CoName").ToString.ToUpper, "")
        With pflx
            ' Three rows follow: company, title, and a blank row. Every cell of a row gets the
            ' same text, so free merging joins the row into one band.
            For Each text As String In New String() {coName, title, ""}
                pLastRow = .Rows.Add.Index
                For c As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, c) = text
                Next
                .Rows(pLastRow).AllowMerging = True
            Next
            ' On an empty grid pLastRow ends at 2, so rows 0 to 2 become fixed.
            .Rows.Fixed = pLastRow + 1
        End With
    End Sub

    ''' <summary>Fills one statement grid: trading (its gross result comes back in DIFFERENCE), profit and loss, balance sheet.</summary>
    Private Function SetData(ByVal pflx As C1FlexGrid, ByRef DIFFERENCE As Double) As Boolean
        Dim DT As DataTable = Nothing
        Try
            ' A reload starts from an empty grid, so heading rows from an earlier load are not
            ' stacked on top of the new ones.
            pflx.Rows.Count = 0
            pflx.Rows.Fixed = 0
            ' The grid name picks account type 1, 2 or 3. DIFFERENCE is handed to the loader by
            ' reference, so the loader can read it or set it.
            Select Case pflx.Name.ToUpper
                Case "FLX_TRD"
                    DT = GetData(1)
                    If DT IsNot Nothing Then Return LoadTradingAccount(DT, DIFFERENCE)
                Case "FLX_PL"
                    DT = GetData(2)
                    If DT IsNot Nothing Then Return LoadProfitLossAccount(DT, DIFFERENCE)
                Case Else
                    DT = GetData(3)
                    If DT IsNot Nothing Then Return LoadBalanceSeet(DT, DIFFERENCE)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Finally still runs after the Return inside Try, so the table is disposed as soon as
            ' the loader is done with it.
            If DT IsNot Nothing Then DT.Dispose()
        End Try
        ' This line is reached when GetData returned Nothing or an exception was caught.
        Return False
    End Function

    ''' <summary>
    ''' The balances, in the chosen companies and period, of the accounts of one account type
    ''' (1 trading, 2 profit and loss, 3 balance sheet), with their group and schedule.
    ''' </summary>
    Private Function GetData(ByVal pACTYPE As Integer) As DataTable
        Dim dt As New DataTable("tt")
        Try
            Dim ids As New List(Of String)
            ' Each comma-separated entry passes through Val and CInt, so only positive whole
            ' numbers reach the IN list. For example, "3, 7,x" gives 3 and 7.
            For Each s As String In Convert.ToString(chkcmbCompany.EditValue).Split(","c)
                If Val(s) > 0 Then ids.Add(CInt(Val(s)).ToString)
            Next
            ' When no company is picked, the current company is used alone.
            If ids.Count = 0 Then ids.Add(COMPANY_ID.ToString)
            ' The query gives one row per account, with bal as debit minus credit. Accounts that
            ' net to zero are dropped, and the rest are ordered by schedule and then by account
            ' name.
            Dim sql As String = "select accountmaster.trnasid as id,ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as account, ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as sort_ac, " & _
                " sum(garretra.dramount) as dr_amt,sum(garretra.cramount) as cr_amt, (sum(garretra.dramount) - sum(garretra.cramount)) as bal," & _
                " ifnull(acgroupmaster.acgpname,'GROUP NOT FOUND') as grp_name, ifnull(acgroupmaster.trnasid,0) as grp_id, " & _
                " ifnull(acgroupmaster.schedule,space(1)) as schd, garretra.menutype" & _
                " from garretra" & _
                " left join accountmaster on (garretra.actrnasid = accountmaster.trnasid)" & _
                " left join acgroupmaster on (accountmaster.actypegrpid=acgroupmaster.trnasid)" & _
                " where (accountmaster.actype=@type) and (garretra.companyid in (" & String.Join(",", ids.ToArray) & ")) and (garretra.acdate between @from and @to) " & _
                "group by id having (bal <> 0) order by schd,sort_ac;"
            Using da As New MySqlDataAdapter(sql, CONN)
                da.SelectCommand.Parameters.AddWithValue("@type", pACTYPE)
                ' Date.Parse reads the box text under the current culture, and the date is sent as
                ' a yyyy-MM-dd string. Text that will not parse throws, and the Catch then leads
                ' to Nothing.
                da.SelectCommand.Parameters.AddWithValue("@from", Date.Parse(TXT_FOM_DT.Text).ToString("yyyy-MM-dd"))
                da.SelectCommand.Parameters.AddWithValue("@to", Date.Parse(txt_to_date.Text).ToString("yyyy-MM-dd"))
                da.Fill(dt)
            End Using
            Return dt
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The trading account: the closing stock is credited, and the difference of the two sides is
    ''' the gross profit (or loss) carried to the profit and loss account (DIFFERENCE).
    ''' </summary>
    Private Function LoadTradingAccount(ByVal pdTble As DataTable, ByRef DIFFERENCE As Double) As Boolean
        Try
            ' For a company that is already finalized, the method returns True at once without
            ' adding any rows.
            If Services.IsFinalized(COMPANY_ID, CONN) Then Return True
            Dim stock As Double = Val(txt_stock.Text)
            ' The closing stock goes in with zero in the debit position and the stock value in the
            ' credit position, with a balance of minus the stock. The sums on the next line
            ' therefore include it.
            If Not AddNewRow(pdTble, -1, "CLOSING STOCK", 0, stock, -stock, "INVENTORIES", 100000000, "ZA", "ZA_CLOSING STOCK") Then Return False
            ' Prefixing "" turns a DBNull result from Compute into Val("") = 0. For example,
            ' debits of 50,000 against credits of 45,000 plus stock of 10,000 give -5,000.
            DIFFERENCE = Val("" & pdTble.Compute("SUM(DR_AMT)", "")) - Val("" & pdTble.Compute("SUM(CR_AMT)", ""))
            ' A positive value means debits exceed credits, which is a gross loss; DIFFERENCE then
            ' comes back negative, for example 3,000 becomes -3,000.
            If DIFFERENCE > 0 Then
                DIFFERENCE = -DIFFERENCE
                If Not AddNewRow(pdTble, 200000000, "GROSS LOSS TO P & L ACCOUNT", 0, DIFFERENCE, DIFFERENCE, "GROSS LOSS", 200000000, "ZB", "ZB_GROSS LOSS") Then Return False
            Else
                ' For a gross profit, for example -5,000 becomes 5,000 and goes in the debit
                ' position, so both sides of the statement total the same.
                DIFFERENCE = Math.Abs(DIFFERENCE)
                If Not AddNewRow(pdTble, 200000000, "GROSS PROFIT TO P & L ACCOUNT", DIFFERENCE, 0, DIFFERENCE, "GROSS PROFIT", 200000000, "ZB", "ZB_GROSS PROFIT") Then Return False
            End If
            Dim result As Boolean = SetTradingAccount(pdTble)
            Dim sales As Double = GetTotalSales() - GetTotalSalesRetrun()
            ' The gross result is taken as a percentage of net sales, to three decimals: 5,000 on
            ' net sales of 40,000 shows 12.500. When net sales are zero the box keeps its previous
            ' text.
            If sales <> 0 Then TXT_GP_PERC.Text = "GP % : " & (DIFFERENCE / sales * 100).ToString("0.000")
            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadTradingAccount", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return False
    End Function

#End Region

#Region "Form"

    ''' <summary>
    ''' Returns True only when the company has at least one row; SetComapnyHead reads its name from
    ''' row 0.
    ''' </summary>
    Private Function GetCompanyData() As Boolean
        Try
            DTBLE_COMPANY = Services.GetCompany(COMPANY_ID, False, CONN).Tables(0)
            If DTBLE_COMPANY.Rows.Count > 0 Then Return True
            MessageBox.Show("Company details not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetCompanyData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' DoEvents lets the bar and label repaint before long work carries on in the same thread.
    ''' </summary>
    Private Sub ShowProcess(ByVal pShow As Boolean, Optional ByVal pText As String = "")
        pbar.Visible = pShow
        lbl_pro_msg.Visible = pShow
        lbl_pro_msg.Text = pText
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The connection is disposed in Finally, so that happens even when disposing the table or the
    ''' form throws; the exception itself is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            If DTBLE_COMPANY IsNot Nothing Then DTBLE_COMPANY.Dispose()
            Me.Dispose(True)
        Catch ex As Exception
        Finally
            If CONN IsNot Nothing Then CONN.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only the trading grid gets its description widths fitted when the form loads.
    ''' </summary>
    Private Sub fnalizefrm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AdjColWidths(flx_TRD)
    End Sub

    Private Sub fnalizefrm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If CONN IsNot Nothing Then CONN.Dispose()
    End Sub

    ''' <summary>F9 closes, F5 loads, F6 finalizes, Ctrl+P prints, Ctrl+R removes the finalization.</summary>
    Private Sub fnalizefrm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Any modifier key ends handling here, so F5, F6 and F9 do nothing when combined with
        ' Ctrl, Alt or Shift. Ctrl+P needs a visible print button and Ctrl+R an enabled remove
        ' button.
        If e.Control Or e.Alt Or e.Shift Then
            If e.Control AndAlso e.KeyCode = Keys.P AndAlso btn_print.Visible Then btn_print.PerformClick()
            If e.Control AndAlso e.KeyCode = Keys.R AndAlso btn_remove.Enabled Then btn_remove.PerformClick()
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.F9 : btn_cancel.PerformClick()
            Case Keys.F5 : btn_load.PerformClick()
            ' F6 clicks only when finalizing is enabled, whereas F9 and F5 always click.
            Case Keys.F6 : If btn_final.Enabled Then btn_final.PerformClick()
        End Select
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The focused button is highlighted and its caption, without the access-key ampersand, is
    ''' shown as help.
    ''' </summary>
    Private Sub Button_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Enter, btn_final.Enter, btn_load.Enter, btn_print.Enter, btn_remove.Enter
        CType(sender, Button).BackColor = Color.LightSteelBlue
        lbl_hlp.Text = CType(sender, Button).Text.Replace("&", "")
    End Sub

    Private Sub Button_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Leave, btn_final.Leave, btn_load.Leave, btn_print.Leave, btn_remove.Leave
        CType(sender, Button).BackColor = SystemColors.Control
        lbl_hlp.Text = ""
    End Sub

    Private Sub tc_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles tc.Enter
        lbl_hlp.Text = "Ctrl+P prints the statement shown."
    End Sub

#End Region

#Region "Boxes"

    ''' <summary>
    ''' Selecting all lets typing replace the old value. Masked boxes are treated as the date boxes.
    ''' </summary>
    Private Sub Box_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TXT_FOM_DT.Enter, txt_to_date.Enter, txt_ac_cap.Enter, txt_ac_plac.Enter, txt_ac_stk.Enter, txt_ac_trmfg.Enter
        CType(sender, TextBoxBase).SelectAll()
        lbl_hlp.Text = If(TypeOf sender Is MaskedTextBox, "Date as dd/MM/yyyy.", "Type the first letter or press Space to choose an account.")
    End Sub

    Private Sub txt_stock_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt_stock.Enter
        lbl_hlp.Text = "Value of the closing stock."
    End Sub

    Private Sub EnterMovesOn_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXT_FOM_DT.KeyPress, txt_to_date.KeyPress, txt_stock.KeyPress
        ' Marking the key handled keeps the default Enter handling from running, and focus moves
        ' forward as with Tab.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' The final-account boxes: a letter or Space opens the account lister on balance-sheet
    ''' accounts, Backspace or Delete clears the choice, Enter moves on (asking first when none is
    ''' chosen).
    ''' </summary>
    Private Sub AccountBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_ac_cap.KeyPress, txt_ac_plac.KeyPress, txt_ac_stk.KeyPress, txt_ac_trmfg.KeyPress
        Dim box As TextBox = CType(sender, TextBox)
        ' Upper-casing maps a to z onto 65 to 90. Backspace is 8, Delete 127, Space 32 and Enter
        ' 13.
        Dim code As Integer = Asc(e.KeyChar.ToString.ToUpper)
        Select Case code
            Case 8, 127
                e.Handled = True
                box.Text = "" : box.Tag = 0
            Case 65 To 90, 32, 13
                e.Handled = True
                ' Enter on a box that already holds a chosen account (Tag above 0) just moves on;
                ' Enter on an empty choice opens the lister instead.
                If code = 13 AndAlso Val("" & box.Tag) > 0 Then
                    SelectNextControl(box, True, True, True, True)
                    Exit Sub
                End If
                Dim lister As New GARRETRA.Listers.acLister(CONN)
                Try
                    ' Space or Enter searches with the box's text, while a letter searches with
                    ' that letter. Only the first returned row is used, and when nothing comes
                    ' back the box keeps its text and Tag.
                    Dim dt As DataTable = lister.xShow(Me.MdiParent, If(code = 32 OrElse code = 13, box.Text, e.KeyChar.ToString), GARRETRA.Common.Enumerations.ACCOUNTTYPES.BALANCESHEET, 0, COMPANY_ID)
                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        box.Text = dt.Rows(0)("PARTY").ToString
                        box.Tag = dt.Rows(0)("P_ID")
                        SelectNextControl(box, True, True, True, True)
                    End If
                Finally
                    lister.Dispose()
                End Try
            Case Else
                ' Every other key is swallowed, so a box can be filled only through the lister.
                e.Handled = True
        End Select
    End Sub

#End Region

End Class
