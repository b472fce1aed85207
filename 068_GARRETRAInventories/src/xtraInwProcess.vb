' Turns the still-unconverted balance of one inward challan's item lines into a new bill voucher
' of a chosen menu and company. XShow stores the caller's connection, grid and amounts in fields,
' then fills the company, party and menu pickers, copies the caller's grid layout into flx and
' loads the remaining pieces and quantity of each line; the dialog opens only when at least one
' line has a balance. Saving writes the bill header through a stored procedure (SaveData), then
' all checked lines in one multi-row INSERT into BTRANS (SavetransactionData). If the line insert
' fails, RemoveData deletes the header again. The combo Tag values, the flx grid and the schema
' and EPT tables are the state these steps share, and XShow returns the saved bill id or 0.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports System.Drawing
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports accountLister
Imports printdilog
Imports GARRETRA.Printing
Imports GARRETRA.Common
Imports GARRETRA.Options.Interface
''' <summary>
''' A modal dialog driven entirely by XShow; create it with the database name, then call XShow once,
''' because XShow disposes the form through CloseMe before returning.
''' </summary>
Public Class xtraInwProcess
    ''' <summary>
    ''' Id of the bill header written by SaveData and returned by XShow; btnClose_Click and a failed
    ''' line insert reset it to 0, while a successful save leaves the new id in place.
    ''' </summary>
    Dim _BILLID As Integer = 0
    Dim _COID As Integer = 0
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySqlConnection
    Dim _INWARDID As Integer = 0
    Dim _CHLNNO As String = ""
    Dim _CHLNDT As String = ""
    ''' <summary>
    ''' DevExpress default font captured in XShow before it is replaced, so CloseMe can put the
    ''' application-wide default back.
    ''' </summary>
    Dim defaltFont As Drawing.Font
    Dim _GROSSAMT As Double = 0
    Dim _NETAMT As Double = 0
    Dim _USERID As Integer = 0
    Dim _EPTID As Integer = 0
    ''' <summary>
    ''' The caller's item grid; SetGrid copies its columns and SetPartyAccount reads its first data
    ''' row, so it must have at least one data row.
    ''' </summary>
    Dim _FLX_ENTRY As C1FlexGrid
    ''' <summary>
    ''' BTRANS column schema; GetValue looks up each column's DataType here to decide how a grid
    ''' value is written into the INSERT.
    ''' </summary>
    Dim _SCHEMATBLE As New DataTable
    Dim _BROKERID As Integer = 0
    Dim _INWMENUTYPE As Integer
    ''' <summary>
    ''' Caller-supplied EPT table whose ColDBField values decide whether CONPCS and CONQTY are shown
    ''' and how PCS and QTY edits are capped.
    ''' </summary>
    Dim _EPTTABLE As DataTable
    ''' <summary>
    ''' Set by SetPartyAccount when the inward lines point back to an earlier bill; GetBalanceItems
    ''' then takes each line's amount from GetFinalCostAmount instead of the line's own AMOUNT.
    ''' </summary>
    Dim _MAIN_PARTY_CHLN_INWARD As Boolean = False
    Dim Sret As Object
    ''' <summary>
    ''' Re-entry guard for btnSave_Click, needed because the save path calls Application.DoEvents
    ''' and further clicks or Ctrl+S could otherwise start a second save.
    ''' </summary>
    Dim _SAVING As Boolean = False
    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The order of the setup calls matters: SetPartyAccount must run before GetBalanceItems
    ''' because it sets the flag that chooses the amount source, and SetGrid must create the columns
    ''' that GetBalanceItems fills by name. The challan number and date passed here may be replaced
    ''' by SetPartyAccount.
    ''' </summary>
    Public Function XShow(ByVal parant As Form, ByVal mysqlconn As MySqlConnection, ByVal inwardid As Integer, ByVal coid As Integer, ByVal vhDate As String, ByVal partyname As String, ByVal partyid As Integer, ByVal itemGrid As C1.Win.C1FlexGrid.C1FlexGrid, chlanno As String, chlandt As String, grossamt As Double, netamount As Double, UserID As Integer, brokerid As Integer, INWMENUTYPE As Integer, EPTTABLE As DataTable) As Integer
        defaltFont = DevExpress.Utils.AppearanceObject.DefaultFont
        ' Replaces the application-wide DevExpress default font with a 9-point font of this form's
        ' family while the dialog is open; CloseMe restores it.
        DevExpress.Utils.AppearanceObject.DefaultFont = New Font(Me.Font.FontFamily, 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Text = "Save As"
        _CONN = mysqlconn
        _COID = coid
        _INWARDID = inwardid
        _CHLNNO = chlanno
        _CHLNDT = chlandt
        _GROSSAMT = grossamt
        _NETAMT = netamount
        _USERID = UserID
        _FLX_ENTRY = itemGrid
        ' The BTRANS schema is loaded once per XShow call and kept until CloseMe disposes it.
        _SCHEMATBLE = _Services.GetSchema("BTRANS", _Services.GetConnectedDatabaseName, _CONN).Tables(0)
        _BROKERID = brokerid
        _INWMENUTYPE = INWMENUTYPE
        _EPTTABLE = EPTTABLE
        ' The date text is kept in dd/MM/yyyy form; SaveData and SavetransactionData parse it back
        ' with Date.Parse before writing it as yyyy/MM/dd.
        txtDate.Text = Now.Date.ToString("dd/MM/yyyy")
        LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never ' picProcess
        txtPartyAc.Text = partyname
        txtPartyAc.Tag = partyid

        ' Selecting option 0 may raise rbOptions_SelectedIndexChanged, which also runs SetMenus;
        ' SetMenus is called again below either way.
        rbOptions.SelectedIndex = 0
        ' Filling the company and menu combos selects an item in each, and their
        ' SelectedIndexChanged handlers call SetVoucherBill, so voucher and bill numbers are ready
        ' before the dialog appears.
        SetCompany()
        SetPartyAccount()
        SetMenus()
        SetGrid()
        ' The dialog is shown only when GetBalanceItems put at least one row into flx; in both
        ' branches CloseMe disposes the form afterwards.
        If GetBalanceItems() Then
            Me.ShowDialog(parant)
            CloseMe()
        Else
            XtraMessageBox.Show("There are no pending items found to further processes.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseMe()
        End If
        ' Returns the new bill id after a successful save, or 0 when the dialog was closed,
        ' nothing was pending or the save was rolled back.
        Return _BILLID
    End Function
    ''' <summary>
    ''' Rebuilds flx from the caller's grid: each column is copied with its name, caption, user
    ''' data, type and format, known columns get a fixed width and every other copied column is
    ''' hidden. A check-box column SEL is then inserted at position 1, and two hidden columns keep
    ''' the original balances. DESC1 takes the remaining width, so the sum of the other visible
    ''' widths must stay below flx.Width.
    ''' </summary>
    Private Sub SetGrid()
        Dim mCol As Integer = 0
        Dim i As Integer = 0
        Dim totWid As Integer = 0
        With flx
            Try
                .Redraw = False
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                'add grid columns.
                With _FLX_ENTRY
                    ' This row count is temporary; GetBalanceItems resets it to the number of
                    ' pending lines plus the header row.
                    flx.Rows.Count = .Rows.Count
                    For i = 0 To .Cols.Count - 1
                        mCol = flx.Cols.Add.Index
                        flx.Cols(mCol).Name = .Cols(i).Name
                        flx.Cols(mCol).Caption = .Cols(i).Caption
                        flx.Cols(mCol).UserData = .Cols(i).UserData
                        flx.Cols(mCol).DataType = .Cols(i).DataType
                        flx.Cols(mCol).Format = .Cols(i).Format
                        Select Case .Cols(i).Name.ToUpper
                            Case "SRNO"
                                flx.Cols(mCol).Width = 45
                                flx.Cols(mCol).Visible = True
                            Case "DESC1"
                                flx.Cols(mCol).Visible = True
                                flx.Cols(mCol).Width = 100
                            Case "PCS", "QTY"
                                flx.Cols(mCol).Width = 80
                                flx.Cols(mCol).Visible = True
                            Case "RATE"
                                flx.Cols(mCol).Width = 80
                                flx.Cols(mCol).Visible = True
                            Case "AMOUNT"
                                flx.Cols(mCol).Width = 80
                                flx.Cols(mCol).Visible = True
                            ' The converted pieces and quantity columns are shown only when the
                            ' EPT table lists them; flx_AfterEdit uses the same test to decide
                            ' which value caps an edit.
                            Case "CONPCS", "CONQTY"
                                If ColumnExistInEPT(_FLX_ENTRY.Cols(i).Name) Then
                                    flx.Cols(mCol).Visible = True
                                Else
                                    flx.Cols(mCol).Visible = False
                                End If
                                flx.Cols(mCol).Width = 80
                            Case Else
                                flx.Cols(mCol).Visible = False
                        End Select
                    Next
                    ' The first copied column becomes the fixed column, and SEL is inserted right
                    ' after it so the check box is the first scrollable column.
                    flx.Cols.Fixed = 1
                    mCol = flx.Cols.Insert(1).Index
                    flx.Cols(mCol).StyleFixedNew.ImageAlign = ImageAlignEnum.CenterCenter
                    flx.Cols(mCol).Caption = ""
                    flx.Cols(mCol).Width = 30
                    flx.Cols(mCol).Name = "SEL"
                    ' The header cell of SEL starts checked, matching GetBalanceItems, which
                    ' checks every loaded row; flx_AfterEdit and flx_KeyDown use this header check
                    ' to select or clear all rows.
                    flx.SetCellCheck(0, mCol, CheckEnum.Checked)
                    flx.Cols(mCol).DataType = GetType(Boolean)

                    ' XCPCS and XCQTY hold each row's balance as loaded and stay hidden;
                    ' flx_AfterEdit uses them as the upper limit for pieces and quantity edits.
                    mCol = flx.Cols.Add.Index
                    flx.Cols(mCol).Caption = "XCPCS"
                    flx.Cols(mCol).Width = 30
                    flx.Cols(mCol).Name = "XCPCS"
                    flx.Cols(mCol).DataType = GetType(Integer)
                    flx.Cols(mCol).Visible = False

                    mCol = flx.Cols.Add.Index
                    flx.Cols(mCol).Caption = "XCQTY"
                    flx.Cols(mCol).Width = 30
                    flx.Cols(mCol).Name = "XCQTY"
                    flx.Cols(mCol).DataType = GetType(Double)
                    flx.Cols(mCol).Visible = False

                    ' Sums the widths of visible columns other than DESC1. Example: with flx 800
                    ' wide and SEL 30, SRNO 45, PCS 80, QTY 80, RATE 80 and AMOUNT 80 visible, the
                    ' sum is 395 and DESC1 gets 800 - 395 - 20 = 385.
                    totWid = 0
                    For ic As Integer = 0 To flx.Cols.Count - 1
                        If flx.Cols(ic).Visible Then
                            If flx.Cols(ic).Name.ToUpper <> "DESC1" Then
                                totWid = totWid + flx.Cols(ic).Width
                            End If
                        End If
                    Next
                    flx.Cols("DESC1").Width = flx.Width - totWid - 20
                End With
            Catch ex As Exception
                XtraMessageBox.Show("[SetGrid]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                flx.Redraw = True
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Loads the lines of the inward bill that still have a balance into flx, one row per line,
    ''' with every row checked. It returns True only when at least one row was loaded; a query error
    ''' or a grid column missing from the result row shows a message and returns False.
    ''' </summary>
    Private Function GetBalanceItems() As Boolean
        Dim rtn As Boolean = False
        Dim str As String = ""
        Dim dTable As DataTable = New DataTable()
        Dim cnt As Integer = 0
        Dim AMOUNT As Double = 0
        Try
            ' For each line of the inward bill (PARENT_TRANS), the left join collects the lines of
            ' other bills that point back to it, through PUR_BILL_ID equal to the inward bill and
            ' the first 16 characters of UID equal to the line's TRNASID. Their CONPCS and CONQTY
            ' sums are subtracted from the line's PCS and QTY. Example: a line of 10 pieces and
            ' 50.5 quantity, of which 4 and 20 were converted earlier, yields CONPCS 6 and CONQTY
            ' 30.5. HAVING keeps only lines where the two balances add up to more than zero.
            str = "Select (PARENT_TRANS.`PCS` - IFNULL(SUM(btrans.`CONPCS`),0)) AS CONPCS, (PARENT_TRANS.`QTY` - IFNULL(SUM(btrans.`CONQTY`),0)) AS CONQTY, PARENT_TRANS.PCS AS DPCS,PARENT_TRANS.QTY AS DQTY,accountmaster.AcName AS PARTY,billmaster.`VoucherNo` AS VOUCHER, billmaster.Bill as JCHALLAN,PARENT_TRANS.TRNASID AS BTRANID,PARENT_TRANS.BILLTRANSID AS PUR_BILL_ID," _
                   & "PARENT_TRANS.* FROM btrans PARENT_TRANS LEFT OUTER JOIN btrans ON " _
                   & "(PARENT_TRANS.BILLTRANSID = btrans.PUR_BILL_ID AND btrans.BILLTRANSID<>" & 0 & ") AND " _
                   & "(PARENT_TRANS.TRNASID = substring(btrans.UID,1,16)) INNER JOIN billmaster ON " _
                   & "(PARENT_TRANS.BILLTRANSID = billmaster.TrnasID) INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " _
                   & "WHERE (PARENT_TRANS.BILLTRANSID =" & _INWARDID & ") GROUP BY PARENT_TRANS.TRNASID,btrans.ITEMCODE HAVING ((CONPCS+CONQTY)>0) ORDER BY PARENT_TRANS.SRNO;"
            Using da As New MySqlDataAdapter(str, _CONN)
                da.Fill(dTable)
            End Using

            With flx
                .Redraw = False
                ' Row 0 is the header, so data rows run from 1 to the number of pending lines.
                .Rows.Count = dTable.Rows.Count + 1
                If dTable.Rows.Count > 0 Then
                    For Each sdr As DataRow In dTable.Rows
                        cnt = cnt + 1

                        ' In the main-party case the amount is the sum GetFinalCostAmount finds
                        ' for the line's IN_ITM_UID; otherwise it is the line's own AMOUNT.
                        If _MAIN_PARTY_CHLN_INWARD Then
                            AMOUNT = GetFinalCostAmount(sdr("IN_ITM_UID"))
                        Else
                            AMOUNT = CType(sdr("AMOUNT"), Double)
                        End If
                        For ic As Integer = 0 To .Cols.Count - 1
                            Select Case .Cols(ic).Name.ToUpper
                                Case "SEL"
                                    .SetCellCheck(cnt, .Cols("sel").Index, CheckEnum.Checked)
                                Case "SRNO"
                                    ' Serial numbers are shown zero-padded to three digits, for
                                    ' example 7 becomes "007".
                                    .Item(cnt, .Cols(ic).Name) = Val(sdr(.Cols(ic).Name)).ToString("000")
                                Case "PCS"
                                    .Item(cnt, .Cols(ic).Name) = sdr("CONPCS")
                                Case "QTY"
                                    .Item(cnt, .Cols(ic).Name) = sdr("CONQTY")
                                ' The rate is the amount divided by the remaining pieces when PER
                                ' is "P" or any value other than "M", and by the remaining
                                ' quantity when PER is "M", rounded to 2 places. Example: amount
                                ' 1200 with 6 pieces gives 200.00; with PER "M" and quantity 30.5
                                ' it gives 39.34.
                                Case "RATE"
                                    If sdr("PER") = "P" Then
                                        .Item(cnt, .Cols(ic).Name) = Math.Round(AMOUNT / Val(sdr("CONPCS")), 2)
                                    ElseIf sdr("PER") = "M" Then
                                        .Item(cnt, .Cols(ic).Name) = Math.Round(AMOUNT / Val(sdr("CONQTY")), 2)
                                    Else
                                        .Item(cnt, .Cols(ic).Name) = Math.Round(AMOUNT / Val(sdr("CONPCS")), 2)
                                    End If
                                Case "AMOUNT"
                                    .Item(cnt, .Cols(ic).Name) = AMOUNT
                                Case "XCPCS"
                                    .Item(cnt, .Cols(ic).Name) = sdr("CONPCS")

                                Case "XCQTY"
                                    .Item(cnt, .Cols(ic).Name) = sdr("CONQTY")
                                ' Every other grid column is filled from the result field of the
                                ' same name, so each copied column name must exist in PARENT_TRANS
                                ' or among the query's aliases, such as BTRANID and PUR_BILL_ID.
                                Case Else
                                    .Item(cnt, .Cols(ic).Name) = sdr(.Cols(ic).Name)
                            End Select
                        Next
                    Next
                    rtn = True
                End If
                .Redraw = True
            End With
        Catch ex As Exception
            rtn = False
            XtraMessageBox.Show("[GetBalanceItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dTable.Dispose()
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Keyboard shortcuts: Ctrl+NumPad1/2/3 select options 0, 1 and 2, F9 acts as the Close button
    ''' and Ctrl+S acts as Save. PerformClick goes through the buttons, so Save still has no effect
    ''' while btnSave is disabled.
    ''' </summary>
    Private Sub xtraSales_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.NumPad1 Then
            rbOptions.SelectedIndex = 0
        End If
        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.NumPad2 Then
            rbOptions.SelectedIndex = 1
        End If
        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.NumPad3 Then
            rbOptions.SelectedIndex = 2
        End If
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.S Then
            btnSave.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Runs once after the dialog closes or when nothing was pending. It disposes the schema table,
    ''' restores the DevExpress default font saved in XShow and disposes the form; any error here is
    ''' ignored.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _SCHEMATBLE.Dispose()
            DevExpress.Utils.AppearanceObject.DefaultFont = defaltFont
            Me.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sends HOME so the caret starts at the beginning of the date text when the field gets focus.
    ''' </summary>
    Private Sub txtDate_Enter(sender As Object, e As EventArgs) Handles txtDate.Enter
        SendKeys.Send("{HOME}")
    End Sub
    ''' <summary>
    ''' Enter in the date field moves focus to the next control by sending TAB.
    ''' </summary>
    Private Sub txtDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Clears the bill id so XShow returns 0 when the dialog is closed without saving.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        _BILLID = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Options 0 and 1 allow saving and make the party account editable again, even when
    ''' SetPartyAccount had locked it. Option 2 disables Save and locks the party. Each option
    ''' reloads the menu list through SetMenus.
    ''' </summary>
    Private Sub rbOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbOptions.SelectedIndexChanged
        Select Case rbOptions.SelectedIndex
            Case 0
                Me.btnSave.Enabled = True
                Me.txtPartyAc.Properties.ReadOnly = False
                Me.txtPartyAc.TabStop = True
                SetMenus()
            Case 1
                Me.btnSave.Enabled = True
                Me.txtPartyAc.Properties.ReadOnly = False
                Me.txtPartyAc.TabStop = True
                SetMenus()
            Case 2
                Me.btnSave.Enabled = False
                Me.txtPartyAc.Properties.ReadOnly = True
                Me.txtPartyAc.TabStop = False
                SetMenus()
        End Select
    End Sub

    ''' <summary>
    ''' Fills the menu combo for the selected option: menu types 201 to 299 for option 0 and 8201 to
    ''' 8299 for option 1, each with its linked account name and TemplateID. Selecting the first
    ''' item raises cmbMenu_SelectedIndexChanged, which sets the menu tags and the voucher numbers.
    ''' When no menu is found, Save is disabled.
    ''' </summary>
    Private Sub SetMenus()
        Dim str As String = ""
        Dim dTable As DataTable = New DataTable()

        Try
            Select Case Me.rbOptions.SelectedIndex
                Case 0
                    str = "SELECT menumaster.MenuDesc,menumaster.MenuType,menumaster.AcTrnasID,accountmaster.AcName,TemplateID FROM menumaster INNER JOIN accountmaster ON (menumaster.AcTrnasID = accountmaster.TrnasID) WHERE (menumaster.MenuType BETWEEN 201 AND 299) order by MenuDesc;"
                Case 1
                    str = "SELECT menumaster.MenuDesc,menumaster.MenuType,menumaster.AcTrnasID,accountmaster.AcName,TemplateID FROM menumaster INNER JOIN accountmaster ON (menumaster.AcTrnasID = accountmaster.TrnasID) WHERE (menumaster.MenuType BETWEEN 8201 AND 8299) order by MenuDesc;"
                ' For option 2 the menu list and both menu tags are cleared, so any later read of
                ' those tags gets 0.
                Case Else
                    With cmbMenu.Properties
                        .BeginUpdate()
                        .Items.Clear()
                        .EndUpdate()
                    End With
                    cmbMenu.Text = ""
                    cmbMenu.Tag = 0
                    txtMenuAc.Text = ""
                    txtMenuAc.Tag = 0
                    Exit Sub
            End Select
            dTable = _Services.ExecuteQuery(str, _CONN).Tables(0)
            If dTable.Rows.Count > 0 Then
                With cmbMenu.Properties
                    .BeginUpdate()
                    .Items.Clear()
                    For Each dr As DataRow In dTable.Rows
                        .Items.Add(New ItemData5(dr("MenuDesc"), dr("MenuType"), dr("AcTrnasID"), dr("AcName"), dr("TemplateID")))
                    Next
                    .EndUpdate()
                    cmbMenu.SelectedIndex = 0
                End With
            Else
                XtraMessageBox.Show("There is no Menu created.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnSave.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetMenus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the visible companies and preselects the one whose TrnasID equals the company id given
    ''' to XShow. Example: with companies 3, 5 and 9 in name order and coid 5, index 1 is selected;
    ''' if nothing matches, the first company stays selected. An empty list disables Save.
    ''' </summary>
    Private Sub SetCompany()
        Dim str As String = ""
        Dim dTable As DataTable = New DataTable()
        Dim selectBtrans As Integer = 0
        Dim selectedBtrans As Integer = -1
        Try
            str = "SELECT TrnasID,CoName from companymaster where (visible=1) order by CoName;"
            dTable = _Services.ExecuteQuery(str, _CONN).Tables(0)
            If dTable.Rows.Count > 0 Then
                With cmbCompany.Properties
                    .BeginUpdate()
                    .Items.Clear()
                    For Each dr As DataRow In dTable.Rows
                        selectedBtrans = selectedBtrans + 1
                        .Items.Add(New ItemData2(dr("CoName"), dr("TrnasID")))
                        ' selectedBtrans counts item positions from 0, and selectBtrans remembers
                        ' the position of the match.
                        If Val(dr("TrnasID")) = _COID Then
                            selectBtrans = selectedBtrans
                        End If
                    Next
                    .EndUpdate()
                    cmbCompany.SelectedIndex = selectBtrans
                End With
            Else
                XtraMessageBox.Show("There is no Company created.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnSave.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetCompany]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dTable.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the chosen menu's values into cmbMenu.Tag (the menu type read by SetVoucherBill and
    ''' SaveData), the menu account's text and tag, and _EPTID, which SaveData sends as pEPTID. It
    ''' then refreshes the voucher numbers for the new menu type. Index -1, which occurs while the
    ''' list is cleared, is ignored.
    ''' </summary>
    Private Sub cmbMenu_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMenu.SelectedIndexChanged
        If cmbMenu.SelectedIndex < 0 Then Exit Sub
        With CType(cmbMenu.Properties.Items(cmbMenu.SelectedIndex), ItemData5)
            cmbMenu.Tag = .ItemDataID
            txtMenuAc.Text = .ItemDataExtra2
            txtMenuAc.Tag = .ItemDataExtra1
            _EPTID = .ItemDataExtra3
        End With
        SetVoucherBill()
    End Sub

    ''' <summary>
    ''' Stores the chosen company's value in cmbCompany.Tag, which the voucher lookups, SaveData and
    ''' the line INSERT use as the company id, then refreshes the voucher numbers.
    ''' </summary>
    Private Sub cmbCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCompany.SelectedIndexChanged
        If cmbCompany.SelectedIndex < 0 Then Exit Sub
        With CType(cmbCompany.Properties.Items(cmbCompany.SelectedIndex), ItemData2)
            cmbCompany.Tag = .b
        End With
        SetVoucherBill()
    End Sub
    ''' <summary>
    ''' Fills txtVhno and txtBill with what GetMaxNo returns for billmaster VoucherNo and billno,
    ''' filtered by the tagged company id and menu type. It runs on every company or menu change and
    ''' again inside SaveData, so the numbers written match the latest selection at save time.
    ''' </summary>
    Private Sub SetVoucherBill()
        Dim dTable As New DataTable
        Dim str As String = ""
        Dim MenuType As Integer = 0

        Try
            MenuType = Val(cmbMenu.Tag)
            ' Before a menu is chosen cmbMenu.Tag is empty, and Val turns it into menu type 0.
            txtVhno.Text = _Services.GetMaxNo("billmaster", "VoucherNo", "CoID=" & Val(cmbCompany.Tag) & " AND  MenuType=" & MenuType, _CONN)
            Select Case rbOptions.SelectedIndex
                Case 0
                    txtBill.Text = _Services.GetMaxNo("billmaster", "billno", "CoID=" & Val(cmbCompany.Tag) & " AND  MenuType=" & MenuType, _CONN)
                Case Else
                    txtBill.Text = _Services.GetMaxNo("billmaster", "billno", "CoID=" & Val(Me.cmbCompany.Tag) & " AND  MenuType=" & MenuType, _CONN)
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[SetVoucherBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dTable.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True as soon as one data row has SEL checked; header row 0 is not counted.
    ''' </summary>
    Private Function CheckItemsSelected() As Boolean
        Dim selected As Boolean = False
        Try
            With flx
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, .Cols("sel").Index) = CheckEnum.Checked Then
                        selected = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CheckItemsSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return selected
    End Function
    ''' <summary>
    ''' Saves only when at least one row is checked. The progress picture is shown and
    ''' Application.DoEvents lets it paint before the database work starts. On success a message
    ''' shows the menu path to the new voucher and the form closes, leaving _BILLID for XShow to
    ''' return. If the lines fail, the header is removed, the id is reset and the dialog stays open.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If _SAVING Then Exit Sub
        If Me.CheckItemsSelected() Then
            _SAVING = True
            Dim dTable As New DataTable
            Dim str As String = ""
            LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always   ' picProcess
            Application.DoEvents()
            ' Header and lines are written by separate calls; if SavetransactionData fails, the
            ' header row from SaveData is removed again and the dialog remains open.
            If SaveData() Then
                If SavetransactionData() Then
                    ' The parent menu name for the message comes from the first row of
                    ' GetMenuPointItems for the selected menu type.
                    dTable = _Services.GetMenuPointItems(Val(Me.cmbMenu.Tag)).Tables(0)
                    str = "Voucher has been saved successfully." & vbCr & vbCr
                    str = str & "IT WON’T BE POSTED AUTOMATICALLY. " & vbCrLf & "YOU HAVE TO UPDATE THIS VOUCHER TO POST IN ACCOUNTS." & vbCr & "Go " & Me.cmbCompany.Text & "-->" & dTable.Rows(0)("ParantMenu").ToString.ToUpper & "-->" & Me.cmbMenu.Text.ToString & "--> Voucher No." & Me.txtVhno.Text & "."
                    XtraMessageBox.Show(str, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    dTable.Dispose()
                    Me.Close()
                Else
                    RemoveData(_BILLID)
                    _BILLID = 0
                End If
            End If
            LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never  'picProcess
            Application.DoEvents()
            _SAVING = False
        Else
            XtraMessageBox.Show("There is no item selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Writes the bill header through the INSERT_BILL_TRANSFER stored procedure and returns True
    ''' when it ran without an error. When txtBill.Tag holds an id, that bill is deleted first and
    ''' its id reused; otherwise the new id is what GetMaxNo returns for billmaster TrnasID.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim rtn As Boolean = False
        Dim linetotal As Double = 0
        Try
            ' If the existing bill cannot be removed, the save stops here and returns False.
            If Val(txtBill.Tag) > 0 Then
                _BILLID = Val(txtBill.Tag)
                If RemoveData(_BILLID) = False Then
                    XtraMessageBox.Show("Could not perform saving process.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Try
                End If
            Else
                _BILLID = _Services.GetMaxNo("billmaster", "TrnasID", "", _CONN)
            End If
            'genrate bill no.
            SetVoucherBill()
            'save into table.
            Using cmd As New MySqlCommand("INSERT_BILL_TRANSFER", _CONN)
                cmd.CommandTimeout = _CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", _BILLID)
                cmd.Parameters.AddWithValue("pVoucherNo", txtVhno.Text)
                cmd.Parameters.AddWithValue("pCoID", Val(Me.cmbCompany.Tag))
                cmd.Parameters.AddWithValue("pMenuType", Val(Me.cmbMenu.Tag))
                cmd.Parameters.AddWithValue("pmnuAcTransID", Val(Me.txtMenuAc.Tag))
                cmd.Parameters.AddWithValue("pAcTrnasID", Val(Me.txtPartyAc.Tag))
                cmd.Parameters.AddWithValue("pBill", txtBill.Text)
                cmd.Parameters.AddWithValue("pChalln", _CHLNNO)
                ' The challan date text, which SetPartyAccount keeps in dd/MM/yyyy form, and the
                ' bill date text are parsed and sent as yyyy/MM/dd.
                cmd.Parameters.AddWithValue("pchdt", Date.Parse(_CHLNDT).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pBillDate", Date.Parse(txtDate.Text).ToString("yyyy/MM/dd"))
                ' An empty remark becomes "Made from Inward Challan " followed by the challan
                ' number; any other remark is trimmed and upper-cased.
                cmd.Parameters.AddWithValue("pRemarks", IIf(Me.txtRemarks.Text.Trim.Length = 0, "Made from Inward Challan " & _CHLNNO, Me.txtRemarks.Text.ToUpper.Trim))
                cmd.Parameters.AddWithValue("pNetAmount", _NETAMT)
                cmd.Parameters.AddWithValue("pActualNetAmount", _NETAMT)
                cmd.Parameters.AddWithValue("pUserID", _USERID)
                cmd.Parameters.AddWithValue("pCreatedOn", Date.Parse(Now.Date).ToString("yyyy/MM/dd"))
                ' The inward bill id goes into pSlipVoucher, and the inward menu type into
                ' pEXCNG_RATE.
                cmd.Parameters.AddWithValue("pSlipVoucher", Me._INWARDID)
                cmd.Parameters.AddWithValue("pEPTID", Me._EPTID)
                cmd.Parameters.AddWithValue("pGAmt", Me._GROSSAMT)
                cmd.Parameters.AddWithValue("pbillno", Me.txtBill.Text)
                cmd.Parameters.AddWithValue("pEXCNG_RATE", _INWMENUTYPE)
                cmd.ExecuteNonQuery()
                Application.DoEvents()
            End Using
            rtn = True
        Catch ex As Exception
            rtn = False
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
NoSave:
        Return rtn
    End Function
    ''' <summary>
    ''' Inserts every checked line with an ITEMCODE above 0 into BTRANS using one multi-row INSERT
    ''' statement and returns the result of that call. The column list and each row's value list are
    ''' built by walking flx.Cols in the same order with the same skip list, which keeps columns and
    ''' values aligned. If no row qualifies, the value text stays empty, Mid gets a negative length
    ''' and raises an error, and the Catch returns False.
    ''' </summary>
    Private Function SavetransactionData() As Boolean
        Dim rtn As Boolean = False
        Dim strcommand As String = ""
        Dim strfields As String = ""
        Dim strvalues As String = ""
        Dim UID As String = ""
        Dim cnt As Integer = 0
        Dim readOnlyRate As Boolean = False
        Dim PUR_RATE As Double = 0
        Dim PUR_PCS As Integer = 0
        Dim PUR_QTY As Double = 0

        Try
            With flx
                ' The five leading columns get fixed values per row: the new line id, the bill id,
                ' the bill date, the menu type and the company. After them come the grid columns
                ' except BTRANID, SEL, XCPCS and XCQTY, which exist only in the grid.
                strcommand = "INSERT INTO `BTRANS` (`TRNASID`,`BILLTRANSID`,`BILLDT`,`MENU_TYPE`,COMPANYID,"
                For ic As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(ic).Name.ToUpper
                        Case "BTRANID", "SEL", "XCPCS", "XCQTY"

                        Case Else
                            strcommand = strcommand & "`" & .Cols(ic).Name.ToUpper & "`,"
                    End Select
                Next

                'FOR AC EPT.
                readOnlyRate = .Cols.Contains("ACITEMRATE")
                ' The last comma is cut off and the extra columns appended: PPCS and PQTY for
                ' option 0, SPCS and SQTY otherwise. ACITEMRATE is added only when the grid does
                ' not already carry it, so the rate is never listed twice.
                If readOnlyRate Then
                    If Me.rbOptions.SelectedIndex = 0 Then
                        strcommand = Mid(strcommand, 1, strcommand.Length - 1) & ",`PPCS`,`PQTY`) VALUES "
                    Else
                        strcommand = Mid(strcommand, 1, strcommand.Length - 1) & ",`SPCS`,`SQTY`) VALUES "
                    End If
                Else
                    If Me.rbOptions.SelectedIndex = 0 Then
                        strcommand = Mid(strcommand, 1, strcommand.Length - 1) & ",`ACITEMRATE`,`PPCS`,`PQTY`) VALUES "
                    Else
                        strcommand = Mid(strcommand, 1, strcommand.Length - 1) & ",`ACITEMRATE`,`SPCS`,`SQTY`) VALUES "
                    End If
                End If
                For iR As Integer = 1 To .Rows.Count - 1
                    Application.DoEvents()
                    ' Rows without an item code above 0 are skipped even when checked, so a
                    ' checked row can still be left out.
                    If Val(.GetDataDisplay(iR, "ITEMCODE")) > 0 Then
                        If .GetCellCheck(iR, .Cols("sel").Index) = CheckEnum.Checked Then
                            cnt = cnt + 1
                            ' The line id is the bill id padded to 12 digits, a dot and the line
                            ' counter padded to 3 digits. Example: bill 57, third line gives
                            ' "000000000057.003", 16 characters, which is the length
                            ' GetBalanceItems compares against with substring(UID,1,16).
                            UID = Format(_BILLID, Replace(Space(12), " ", "0")) & "." & Format(cnt, Replace(Space(3), " ", "0"))
                            For ic As Integer = 0 To .Cols.Count - 1
                                If ic = 0 Then
                                    ' Each row starts with the same five fixed values as the
                                    ' column list.
                                    strvalues = strvalues & "('" & UID & "'," & _BILLID.ToString & ",'" & Date.Parse(Me.txtDate.Text).ToString("yyyy/MM/dd") & "'," & Val(Me.cmbMenu.Tag) & "," & Val(Me.cmbCompany.Tag) & ","
                                End If
                                Select Case .Cols(ic).Name.ToUpper
                                    Case "BTRANID", "SEL", "XCPCS", "XCQTY"
                                    ' PUR_BILL_ID is set to the inward bill and UID to the source
                                    ' line's BTRANID. These are the two links GetBalanceItems
                                    ' follows to subtract this line from the source line's
                                    ' remaining balance.
                                    Case "PUR_BILL_ID"
                                        strvalues = strvalues & _INWARDID.ToString & ","
                                    Case "PBILL_ID"
                                        strvalues = strvalues & "'',"
                                    ' PBILL_ID is always written as an empty string.
                                    Case "UID"
                                        strvalues = strvalues & "'" & .GetDataDisplay(iR, "BTRANID") & "',"
                                    Case Else
                                        strvalues = strvalues & GetValue(.Cols(ic).Name, .GetDataDisplay(iR, ic)) & ","
                                End Select
                            Next
                            'input data in btrans
                            PUR_RATE = Val(.GetDataDisplay(iR, "RATE"))
                            PUR_PCS = Val(.GetDataDisplay(iR, "PCS"))
                            PUR_QTY = Val(.GetDataDisplay(iR, "QTY"))
                            ' Drops the row's trailing comma, then adds the rate (only when
                            ' ACITEMRATE was appended), the pieces and the quantity read from the
                            ' grid, matching the extra columns chosen above.
                            strvalues = Mid(strvalues, 1, strvalues.Length - 1)
                            If readOnlyRate = False Then
                                strvalues = strvalues & "," & PUR_RATE & "," & PUR_PCS & "," & PUR_QTY & ")," & vbCr
                            Else
                                strvalues = strvalues & "," & PUR_PCS & "," & PUR_QTY & ")," & vbCr
                            End If
                        End If
                    End If
                Next
                ' Removes the last row's trailing comma and carriage return (2 characters) and
                ' ends the statement with a semicolon.
                strvalues = Mid(strvalues, 1, strvalues.Length - 2) & ";"
                strcommand = strcommand & vbCr & strvalues
            End With
            If strcommand.Trim.Length > 0 Then
                ' The whole statement goes in one ExecuteQuery call, and its result becomes the
                ' return value.
                rtn = _Services.ExecuteQuery(strcommand, True, _CONN)
            End If
            Application.DoEvents()
        Catch ex As Exception
            rtn = False
            XtraMessageBox.Show("[SavetransactionData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Turns one grid value into SQL text according to the BTRANS column type found in the schema
    ''' table by the first three letters of DataType. Numeric types (INT, DOU, DEC) become an
    ''' unquoted Val number, DAT becomes a quoted yyyy/MM/dd date, and anything else is escaped with
    ''' MySqlHelper.EscapeString and quoted. A column not found in the schema yields an empty
    ''' string.
    ''' </summary>
    Private Function GetValue(pColName As String, pColValue As Object) As String
        Dim valu As String = ""
        Dim foundRows() As DataRow
        Try
            foundRows = _SCHEMATBLE.Select("ColName='" & pColName & "'")
            If foundRows.Length > 0 Then
                ' Example: a DataType starting with "DOUBLE" matches "DOU", so "12.50" is written
                ' as 12.5; a type starting with "VARCHAR" falls to the quoted-string branch.
                Select Case Mid(foundRows(0)("DataType").ToString, 1, 3).ToUpper
                    Case "INT", "DOU", "DEC"
                        valu = Val(pColValue)
                    Case "DAT"
                        valu = "'" & Date.Parse(pColValue).ToString("yyyy/MM/dd") & "'"
                    Case Else
                        valu = "'" & MySqlHelper.EscapeString(CStr(pColValue & "")) & "'"
                End Select
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetValue]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            foundRows = Nothing
        End Try
        Return valu
    End Function
    ''' <summary>
    ''' Deletes an existing bill with its lines, add/less rows and garretra rows, all sent in one
    ''' ExecuteQuery call. A bill id not found counts as success.
    ''' </summary>
    Private Function RemoveData(ByVal pid As Integer) As Boolean
        ' RemoveData is called from SaveData before an existing id is reused, and from
        ' btnSave_Click to undo a header whose lines failed.
        Dim rtn As Boolean = False
        Dim str As String = ""
        Dim dTable As New DataTable
        Try
            ' MenuType and CoID are read from the bill itself so the garretra delete matches only
            ' that bill's menu and company.
            str = "select TrnasID,MenuType,CoID from billmaster where (TrnasID=" & pid & ");"
            dTable = _Services.ExecuteQuery(str, _CONN).Tables(0)
            If dTable.Rows.Count > 0 Then
                Dim BillTransID As Integer = CType(dTable.Rows(0)("TrnasID"), Integer)
                Dim MenuType As Integer = CType(dTable.Rows(0)("MenuType"), Integer)
                Dim CoID As Integer = CType(dTable.Rows(0)("CoID"), Integer)
                str = "delete from billmaster where (TrnasID=" & BillTransID & "); " _
                    & "delete from btrans where (BILLTRANSID=" & BillTransID & "); " _
                    & "delete from bill_add_less_trans where (BillTransID=" & BillTransID & "); " _
                    & "delete from garretra where (BillID=" & BillTransID & ") AND (MenuType=" & MenuType & ") AND (CompanyID=" & CoID & ");"
                rtn = _Services.ExecuteQuery(str, True, _CONN)
            Else
                rtn = True
            End If
        Catch ex As Exception
            rtn = False
            XtraMessageBox.Show("[RemoveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dTable.Dispose()
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' On header row 0, toggling SEL checks or clears every data row. On data rows, pieces and
    ''' quantity edits are capped. PCS and QTY are limited to the hidden original balance when the
    ''' converted column is not an EPT column, and then copied into CONPCS or CONQTY. When it is an
    ''' EPT column, they are limited to that row's current converted value instead. Edits to CONPCS
    ''' and CONQTY are limited to the original balance and copied into PCS and QTY.
    ''' </summary>
    Private Sub flx_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterEdit
        Try
            With flx
                If e.Row = 0 Then
                    If e.Col = .Cols("sel").Index Then
                        If .GetCellCheck(e.Row, e.Col) = CheckEnum.Checked Then
                            SelectAll(True)
                        Else
                            SelectAll(False)
                        End If
                    End If
                Else
                    Select Case .Cols(e.Col).Name.ToUpper
                        Case "PCS"
                            ' Example: with a balance of 6 pieces, entering 8 shows the message
                            ' and resets the cell to 6, while entering 4 also sets CONPCS to 4.
                            If ColumnExistInEPT("CONPCS") = False Then
                                If Val(.GetDataDisplay(e.Row, e.Col)) > Val(.GetDataDisplay(e.Row, "XCPCS")) Then
                                    XtraMessageBox.Show("Invalid Pieces. Pieces must be <=" & .GetDataDisplay(e.Row, "XCPCS") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .Item(e.Row, e.Col) = Val(.GetDataDisplay(e.Row, "XCPCS"))
                                Else
                                    .Item(e.Row, "CONPCS") = .Item(e.Row, "PCS")
                                End If
                            Else
                                If Val(.GetDataDisplay(e.Row, e.Col)) > Val(.GetDataDisplay(e.Row, "CONPCS")) Then
                                    XtraMessageBox.Show("Invalid Pieces. Pieces must be <=" & .GetDataDisplay(e.Row, "CONPCS") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .Item(e.Row, e.Col) = Val(.GetDataDisplay(e.Row, "CONPCS"))
                                End If
                            End If

                        Case "QTY"
                            If ColumnExistInEPT("CONQTY") = False Then
                                If Val(.GetDataDisplay(e.Row, e.Col)) > Val(.GetDataDisplay(e.Row, "XCQTY")) Then
                                    XtraMessageBox.Show("Invalid Quantity. Quantity must be <=" & .GetDataDisplay(e.Row, "XCQTY") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .Item(e.Row, e.Col) = Val(.GetDataDisplay(e.Row, "XCQTY"))
                                Else
                                    .Item(e.Row, "CONQTY") = .Item(e.Row, "QTY")
                                End If
                            Else
                                If Val(.GetDataDisplay(e.Row, e.Col)) > Val(.GetDataDisplay(e.Row, "CONQTY")) Then
                                    XtraMessageBox.Show("Invalid Quantity. Quantity must be <=" & .GetDataDisplay(e.Row, "CONQTY") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .Item(e.Row, e.Col) = Val(.GetDataDisplay(e.Row, "CONQTY"))
                                End If
                            End If
                        ' A value above the original balance is reset to that balance; the
                        ' mirrored PCS or QTY cell is updated only when the value is within the
                        ' limit.
                        Case "CONPCS"
                            If Val(.GetDataDisplay(e.Row, e.Col)) > Val(.GetDataDisplay(e.Row, "XCPCS")) Then
                                XtraMessageBox.Show("Invalid Consumed Pieces. Consumed Pieces must be <=" & .GetDataDisplay(e.Row, "XCPCS") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                .Item(e.Row, e.Col) = Val(.GetDataDisplay(e.Row, "XCPCS"))
                            Else
                                .Item(e.Row, "PCS") = .Item(e.Row, "CONPCS")
                            End If

                        Case "CONQTY"
                            If Val(.GetDataDisplay(e.Row, e.Col)) > Val(.GetDataDisplay(e.Row, "XCQTY")) Then
                                XtraMessageBox.Show("Invalid Consumed Quantity. Consumed Quantity must be <=" & .GetDataDisplay(e.Row, "XCQTY") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                .Item(e.Row, e.Col) = Val(.GetDataDisplay(e.Row, "XCQTY"))
                            Else
                                .Item(e.Row, "QTY") = .Item(e.Row, "CONQTY")
                            End If

                    End Select
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FAEdit]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' DESC1 can never be edited. Other columns can be edited only in rows whose SEL box is
    ''' checked, and SEL itself is always editable, so a row must be selected before its values
    ''' change.
    ''' </summary>
    Private Sub flx_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.BeforeEdit
        With flx
            Select Case e.Col
                Case .Cols("desc1").Index
                    e.Cancel = True
                Case Else
                    If e.Col <> .Cols("sel").Index Then
                        If Not .GetCellCheck(e.Row, .Cols("sel").Index) = CheckEnum.Checked Then
                            e.Cancel = True
                        End If
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Sets or clears SEL on every data row; the header check is left for the caller to set.
    ''' </summary>
    Private Sub SelectAll(ByVal pselect As Boolean)
        Try
            With flx
                For iR As Integer = 1 To .Rows.Count - 1
                    If pselect Then
                        .SetCellCheck(iR, .Cols("sel").Index, CheckEnum.Checked)
                    Else
                        .SetCellCheck(iR, .Cols("sel").Index, CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAll]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+A flips the selection based on the header check: if it is checked, all rows and the
    ''' header are cleared, otherwise all are checked.
    ''' </summary>
    Private Sub flx_KeyDown(sender As Object, e As KeyEventArgs) Handles flx.KeyDown
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.A Then
            If flx.GetCellCheck(0, flx.Cols("sel").Index) = CheckEnum.Checked Then
                SelectAll(False)
                flx.SetCellCheck(0, flx.Cols("sel").Index, CheckEnum.Unchecked)
            Else
                SelectAll(True)
                flx.SetCellCheck(0, flx.Cols("sel").Index, CheckEnum.Checked)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the EPT table has a row whose ColDBField equals the given column name; a
    ''' lookup error shows a message and returns False.
    ''' </summary>
    Private Function ColumnExistInEPT(pcolName As String) As Boolean
        Dim exist As Boolean = False
        Dim foundRows() As DataRow
        Try
            ' The column name is placed inside a DataTable.Select filter in quotes.
            foundRows = _EPTTABLE.Select("ColDBField='" & pcolName & "'")
            exist = foundRows.Length > 0
        Catch ex As Exception
            XtraMessageBox.Show("[ColumnExistInEPT]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return exist
    End Function

    ''' <summary>
    ''' Picks the party account through the account lister. Letters and space always open it; Enter
    ''' opens it only while no account is chosen. The lister gets the current text, the company id
    ''' given to XShow and the menu account's tag, and the first returned row sets the party's id
    ''' and name. When nothing is returned, the id becomes 0 and the text is kept.
    ''' </summary>
    Private Sub txtPartyAc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPartyAc.KeyPress
        ' A read-only party field, as set by option 2 or SetPartyAccount, sends focus to the
        ' company combo instead of accepting keys.
        If txtPartyAc.Properties.ReadOnly Then
            Me.cmbCompany.Focus()
            Exit Sub
        End If
        Dim fromSrList As Boolean = False
        Dim dTable As DataTable = New DataTable()
        ' The key is upper-cased first, so lowercase letters also fall in the 65 to 90 range.
        Dim keyAscii = Asc(e.KeyChar.ToString.ToUpper)
        Select Case keyAscii
            ' Character code 46 clears both the party id and its text.
            Case 46 '[DEL]
                Me.txtPartyAc.Tag = 0
                Me.txtPartyAc.Text = ""
            Case 65 To 90 'A - Z
                e.Handled = True
                Dim rolelister As New listerfrm
                dTable = rolelister.LoadLister(Me.MdiParent, 0, txtPartyAc.Text, "0", _COID, _CONN, 0, Val(txtMenuAc.Tag), 0, "", 0, False, , , False)
                If dTable.Rows.Count > 0 Then
                    Me.txtPartyAc.Tag = dTable.Rows(0)("TrnasID")
                    Me.txtPartyAc.Text = dTable.Rows(0)("Account")
                Else
                    Me.txtPartyAc.Tag = 0
                End If
                dTable.Dispose()
                txtDate.Focus()
            Case 32 '[SPACE]
                e.Handled = True
                Dim rolelister As New listerfrm
                dTable = rolelister.LoadLister(Me.MdiParent, 0, txtPartyAc.Text, "0", _COID, _CONN, 0, Val(txtMenuAc.Tag), 0, "", 0, False, , , False)
                If dTable.Rows.Count > 0 Then
                    Me.txtPartyAc.Tag = dTable.Rows(0)("TrnasID")
                    Me.txtPartyAc.Text = dTable.Rows(0)("Account")
                Else
                    Me.txtPartyAc.Tag = 0
                End If
                dTable.Dispose()
                txtDate.Focus()
            ' Enter focuses the date field even when an account was already chosen.
            Case 13 '[RETURN]
                If Val(txtPartyAc.Tag) = 0 Then
                    e.Handled = True
                    Dim rolelister As New listerfrm
                    dTable = rolelister.LoadLister(Me.MdiParent, 0, txtPartyAc.Text, "0", _COID, _CONN, 0, Val(txtMenuAc.Tag), 0, "", 0, False, , , False)
                    If dTable.Rows.Count > 0 Then
                        Me.txtPartyAc.Tag = dTable.Rows(0)("TrnasID")
                        Me.txtPartyAc.Text = dTable.Rows(0)("Account")
                    Else
                        Me.txtPartyAc.Tag = 0
                    End If
                    dTable.Dispose()
                End If
                txtDate.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checks whether the inward lines came from an earlier bill. It reads in_bill_id from the
    ''' caller grid's first data row, so that grid must have one. When the id is above 0 and the
    ''' earlier bill is found, that bill's party, challan number and challan date replace the ones
    ''' passed to XShow, the party field is locked and the main-party flag is set. In every other
    ''' case the flag is cleared.
    ''' </summary>
    Private Sub SetPartyAccount()
        Dim InwMenuID As Integer = Val(Me._FLX_ENTRY.Rows(1)("in_bill_id"))
        Dim dTable As DataTable = New DataTable()
        Dim str As String = ""
        Try
            If InwMenuID > 0 Then
                str = "SELECT billmaster.AcTrnasID,`accountmaster`.AcName,billmaster.Challn,billmaster.chdt FROM `btrans` INNER JOIN billmaster ON (`btrans`.in_bill_id = billmaster.TrnasID) INNER JOIN `accountmaster` ON (billmaster.AcTrnasID = `accountmaster`.TrnasID) WHERE (`btrans`.BILLTRANSID = " & _INWARDID & ") limit 1; "
                dTable = _Services.ExecuteQuery(str, _CONN).Tables(0)
                If dTable.Rows.Count > 0 Then
                    _CHLNNO = dTable.Rows(0)("Challn")
                    ' The challan date is stored as dd/MM/yyyy text, the same form XShow receives,
                    ' and SaveData parses it again.
                    _CHLNDT = (Date.Parse(dTable.Rows(0)("chdt"))).ToString("dd/MM/yyyy")
                    txtPartyAc.Text = dTable.Rows(0)("AcName")
                    txtPartyAc.Tag = dTable.Rows(0)("AcTrnasID")
                    txtPartyAc.Properties.ReadOnly = True
                    txtPartyAc.TabStop = False
                    Me._MAIN_PARTY_CHLN_INWARD = True
                Else
                    Me._MAIN_PARTY_CHLN_INWARD = False
                End If
            Else
                Me._MAIN_PARTY_CHLN_INWARD = False
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SetPartyAccount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Sums AMOUNT over the BTRANS lines that carry the given IN_ITM_UID, leaving out the line
    ''' whose own TRNASID equals that uid and keeping only menu types 7101 to 7199. Example: two
    ''' matching lines of 500 and 700 give 1200. GetBalanceItems uses the result as a line's amount
    ''' in the main-party case.
    ''' </summary>
    Private Function GetFinalCostAmount(MainPartyInwardUID As String) As Double
        Dim AMT As Double = 0
        Dim dTable As DataTable = New DataTable()
        Dim str As String = ""

        Try
            ' The uid is escaped with MySqlHelper.EscapeString before it is placed between quotes.
            str = "SELECT SUM(`btrans`.AMOUNT) AS AMT FROM `btrans` WHERE (`btrans`.IN_ITM_UID = '" & MySqlHelper.EscapeString(MainPartyInwardUID & "") & "' AND `btrans`.IN_ITM_UID<>`btrans`.`TRNASID`) AND (btrans.`MENU_TYPE` BETWEEN 7101 AND 7199);"
            dTable = _Services.ExecuteQuery(str, _CONN).Tables(0)
            If dTable.Rows.Count > 0 Then
                AMT = Val(dTable.Rows(0)("AMT"))
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetFinalCostAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dTable.Dispose()
        End Try
        Return AMT

    End Function
End Class
