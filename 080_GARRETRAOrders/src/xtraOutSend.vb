' Lets the user turn the pending lines of an outward challan into a new bill, with a chosen
' company, menu, date and party. XShow stores the caller's context in fields, loads the BTRANS
' schema and fills the company and menu lists. It then builds the grid from the caller's item
' grid, fills it with the remaining balances and shows the form modally. It returns _BILLID: the
' new bill's id after a successful save, otherwise 0. On save, SaveData writes the bill header
' through a stored procedure and SavetransactionData inserts one btrans row per checked line. If
' the line insert fails, RemoveData deletes the header again. The DevExpress default font is
' swapped for the whole application while the form is open, and only CloseMe restores it.
Imports GARRETRA.Options

Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Public Class xtraOutSend
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The id XShow returns. SaveData sets it, and it is reset to 0 when the user closes the form
    ''' or the line insert fails.
    ''' </summary>
    Private _BILLID As Integer = 0
    Private _COID As Integer = 0
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySqlConnection
    Private _OUTWARDID As Integer = 0
    Private _CHLNNO As String = ""
    Private _CHLNDT As String = ""
    Private defaltFont As Drawing.Font
    Private _GROSSAMT As Double = 0
    Private _NETAMT As Double = 0
    Private _USERID As Integer = 0
    Private _EPTID As Integer = 0
    ''' <summary>
    ''' The caller's item grid. It is read only in SetGrid, as the template for column names,
    ''' captions, types and formats.
    ''' </summary>
    Private _FLX_ENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' Column names and data types of BTRANS. GetValue uses them to choose quoting for each
    ''' inserted value, and CloseMe disposes the table.
    ''' </summary>
    Private _SCHEMATBLE As New DataTable
    Private _BROKERID As Integer = 0
    Private _OUTMENUTYPE As Integer
    ''' <summary>
    ''' Rows whose ColDBField values decide whether the CONPCS and CONQTY columns are shown, and so
    ''' how PCS and QTY edits are checked.
    ''' </summary>
    Private _EPTTABLE As DataTable
    ''' <summary>
    ''' Blocks a second save while one is running. The save path calls Application.DoEvents, which
    ''' lets a click or Ctrl+S be handled again before the first save ends.
    ''' </summary>
    Private _SAVING As Boolean = False


    ''' <summary>
    ''' Binds the data service to the named database before any query runs. XShow must be called
    ''' afterwards to give the form a connection and context.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
    End Sub

    ''' <summary>
    ''' Blocks until the dialog closes. The steps run in order: fields and schema first, then
    ''' company and menus, then the grid columns, then the balances. The form is disposed before
    ''' returning, so it cannot be shown twice.
    ''' </summary>
    Public Function XShow(ByVal parant As Form, ByVal mysqlconn As MySqlConnection, ByVal outwardid As Integer, ByVal coid As Integer, ByVal vhDate As String, ByVal partyname As String, ByVal partyid As Integer, ByVal itemGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal chlanno As String, ByVal chlandt As String, ByVal grossamt As Double, ByVal netamount As Double, ByVal UserID As Integer, ByVal brokerid As Integer, ByVal OUTMENUTYPE As Integer, ByVal EPTTABLE As DataTable) As Integer
        ' The previous application-wide default font is kept so CloseMe can put it back. Every
        ' DevExpress control created meanwhile uses the 9-point font.
        defaltFont = DevExpress.Utils.AppearanceObject.DefaultFont
        DevExpress.Utils.AppearanceObject.DefaultFont = New System.Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Text = "Save As"
        _CONN = mysqlconn
        _COID = coid
        _OUTWARDID = outwardid
        _CHLNNO = chlanno
        _CHLNDT = chlandt
        _GROSSAMT = grossamt
        _NETAMT = netamount
        _USERID = UserID
        _FLX_ENTRY = itemGrid
        ' The schema is loaded once here because GetValue looks up every inserted column in it
        ' during the save.
        _SCHEMATBLE = _Services.GetSchema("BTRANS", _Services.GetConnectedDatabaseName, _CONN).Tables(0)
        _BROKERID = brokerid
        _OUTMENUTYPE = OUTMENUTYPE
        _EPTTABLE = EPTTABLE

        txtDate.Text = Now.Date.ToString("dd/MM/yyyy")
        ' The layout item shown as a "saving" indicator stays hidden until btnSave_Click makes it
        ' visible.
        LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        txtPartyAc.Text = partyname
        ' The tag is set after the text, so any reset done by txtPartyAc_TextChanged when the text
        ' is assigned is overwritten with the caller's party id.
        txtPartyAc.Tag = partyid
        ' If this changes the selected index, rbOptions_SelectedIndexChanged loads the menus,
        ' which selects the first menu and computes numbers. SetCompany then sets the company tag,
        ' which triggers the numbers again with the real company id.
        rbOptions.SelectedIndex = 0
        SetCompany()

        txtPartyAc.Properties.ReadOnly = True
        txtPartyAc.TabStop = False

        ' SetGrid must run before GetBalanceItems, because the grid's column names decide which
        ' fields are read from each query row.
        SetGrid()
        If GetBalanceItems() Then
            Me.ShowDialog(parant)
            ' CloseMe disposes the form once the dialog returns. _BILLID is still read afterwards,
            ' because it is a plain field.
            CloseMe()
        Else
            ' The form is never shown here, so _BILLID keeps its initial 0 and XShow returns 0.
            DevExpress.XtraEditors.XtraMessageBox.Show("There are no pending items found to further processes.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseMe()
        End If

        Return _BILLID
    End Function
    ''' <summary>
    ''' Rebuilds the grid's columns as a copy of the caller's grid. Only SRNO, DESC1, PCS and QTY
    ''' are always visible, with CONPCS and CONQTY added when the EPT table lists them. A SEL
    ''' checkbox column goes first, two hidden limit columns go last, and DESC1 takes the width that
    ''' is left over.
    ''' </summary>
    Private Sub SetGrid()
        Dim newColIDX As Integer = 0
        Dim lngColWidth As Integer = 0
        Dim lngDesc1Left As Integer = 0
        Try
            flx.Redraw = False
            flx.Rows.Count = 1
            flx.Rows.Fixed = 1
            flx.Cols.Count = 0
            Dim itmFlx As C1.Win.C1FlexGrid.C1FlexGrid = _FLX_ENTRY
            ' This row count is temporary: GetBalanceItems resets it to the number of pending
            ' lines plus the header row.
            flx.Rows.Count = itmFlx.Rows.Count
            For nC As Integer = 0 To itmFlx.Cols.Count - 1
                newColIDX = flx.Cols.Add.Index
                flx.Cols.Item(newColIDX).Name = itmFlx.Cols.Item(nC).Name
                flx.Cols.Item(newColIDX).Caption = itmFlx.Cols.Item(nC).Caption
                flx.Cols.Item(newColIDX).UserData = itmFlx.Cols.Item(nC).UserData
                flx.Cols.Item(newColIDX).DataType = itmFlx.Cols.Item(nC).DataType
                flx.Cols.Item(newColIDX).Format = itmFlx.Cols.Item(nC).Format
                Select Case itmFlx.Cols.Item(nC).Name.ToUpper
                    Case "SRNO"
                        flx.Cols.Item(newColIDX).Width = 45
                        flx.Cols.Item(newColIDX).Visible = True
                    Case "DESC1"
                        flx.Cols.Item(newColIDX).Visible = True
                        flx.Cols.Item(newColIDX).Width = 100
                    Case "PCS", "QTY"
                        flx.Cols.Item(newColIDX).Width = 80
                        flx.Cols.Item(newColIDX).Visible = True
                    Case "CONPCS", "CONQTY"
                        ' A consumed column is visible only when the EPT table has a row whose
                        ' ColDBField equals its name. It stays in the grid either way, so its
                        ' value is still saved.
                        If ColumnExistInEPT(itmFlx.Cols.Item(nC).Name) Then
                            flx.Cols.Item(newColIDX).Visible = True
                        Else
                            flx.Cols.Item(newColIDX).Visible = False
                        End If
                        flx.Cols.Item(newColIDX).Width = 80
                    Case Else
                        flx.Cols.Item(newColIDX).Visible = False
                End Select
            Next
            ' Column 0 becomes the fixed row-header column. Inserting SEL at index 1 makes it the
            ' first data column and moves every copied column one place right.
            flx.Cols.Fixed = 1
            newColIDX = flx.Cols.Insert(1).Index
            flx.Cols.Item(newColIDX).StyleFixedNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
            flx.Cols.Item(newColIDX).Caption = ""
            flx.Cols.Item(newColIDX).Width = 30
            flx.Cols.Item(newColIDX).Name = "SEL"
            ' The header cell's checkbox is the select-all switch. It starts checked to match the
            ' rows, which GetBalanceItems also checks.
            flx.SetCellCheck(0, newColIDX, C1.Win.C1FlexGrid.CheckEnum.Checked)
            flx.Cols.Item(newColIDX).DataType = GetType(Boolean)

            ' Hidden columns, filled by GetBalanceItems with the balance at load.
            newColIDX = flx.Cols.Add.Index
            flx.Cols.Item(newColIDX).Caption = "XCPCS"
            flx.Cols.Item(newColIDX).Width = 30
            flx.Cols.Item(newColIDX).Name = "XCPCS"
            flx.Cols.Item(newColIDX).DataType = GetType(Integer)
            flx.Cols.Item(newColIDX).Visible = False

            newColIDX = flx.Cols.Add.Index
            flx.Cols.Item(newColIDX).Caption = "XCQTY"
            flx.Cols.Item(newColIDX).Width = 30
            flx.Cols.Item(newColIDX).Name = "XCQTY"
            flx.Cols.Item(newColIDX).DataType = GetType(Double)
            flx.Cols.Item(newColIDX).Visible = False

            ' Adds up the widths of every visible column except DESC1. For example, a 600-pixel
            ' grid whose other visible columns total 300 gives DESC1 600 - 300 - 20 = 280 pixels.
            lngDesc1Left = 0
            For cID As Integer = 0 To flx.Cols.Count - 1
                If flx.Cols.Item(cID).Visible Then
                    If Not flx.Cols.Item(cID).Name.ToUpper = "DESC1" Then
                        lngDesc1Left = lngDesc1Left + flx.Cols.Item(cID).Width
                    End If
                End If
            Next
            flx.Cols.Item("DESC1").Width = flx.Width - lngDesc1Left - 20
            itmFlx = Nothing
        Catch ex As Exception
            ' Any failure, such as a grid without a DESC1 column, only shows a message. The grid
            ' may then be left partly built.
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGrid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            flx.Redraw = True
        End Try
    End Sub
    ''' <summary>
    ''' Reads the outward bill's lines with their remaining balances. Each earlier line is joined to
    ''' the later btrans rows that consumed it: those whose PUR_BILL_ID is the outward bill and
    ''' whose UID starts with the line's TRNASID (16 characters). The SUM of their CONPCS and CONQTY
    ''' is subtracted from the line's PCS and QTY. For example, PCS 10 and QTY 50.5 with 4 pieces
    ''' and 20 quantity already consumed give CONPCS 6 and CONQTY 30.5. HAVING drops lines whose
    ''' remaining pieces plus quantity is 0 or less. Returns True only when at least one line
    ''' remains.
    ''' </summary>
    Private Function GetBalanceItems() As Boolean
        Dim blnToreturn As Boolean = False
        Dim strQry As String = ""
        Dim tblBillItems As New DataTable
        Dim lngRow As Integer = 0
        Try
            strQry = "Select " & _
                     "(PARENT_TRANS.`PCS` - IFNULL(SUM(btrans.`CONPCS`),0)) AS CONPCS, " & _
                     "(PARENT_TRANS.`QTY` - IFNULL(SUM(btrans.`CONQTY`),0)) AS CONQTY, " & _
                     "PARENT_TRANS.PCS AS DPCS," & _
                     "PARENT_TRANS.QTY AS DQTY," & _
                     "accountmaster.AcName AS PARTY," & _
                     "billmaster.`VoucherNo` AS VOUCHER, " & _
                     "billmaster.Bill as JCHALLAN," & _
                     "PARENT_TRANS.TRNASID AS BTRANID," & _
                     "PARENT_TRANS.BILLTRANSID AS PUR_BILL_ID," & _
                     "PARENT_TRANS.* " & _
                     "FROM btrans PARENT_TRANS " & _
                     "LEFT OUTER JOIN btrans ON " & _
                           "(PARENT_TRANS.BILLTRANSID = btrans.PUR_BILL_ID " & _
                           "AND btrans.BILLTRANSID<>" & 0 & ")" & _
                           " AND (PARENT_TRANS.TRNASID = substring(btrans.UID,1,16)) " & _
                     "INNER JOIN billmaster ON " & _
                           "(PARENT_TRANS.BILLTRANSID = billmaster.TrnasID) " & _
                     "INNER JOIN accountmaster ON " & _
                           "(billmaster.AcTrnasID = accountmaster.TrnasID) " & _
                     "WHERE (PARENT_TRANS.BILLTRANSID =" & _OUTWARDID & ") " & _
                     "GROUP BY PARENT_TRANS.TRNASID,btrans.ITEMCODE " & _
                     "HAVING ((CONPCS+CONQTY)>0) ORDER BY PARENT_TRANS.SRNO;"
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(strQry, _CONN)
                da.Fill(tblBillItems)
            End Using
            With flx
                .Redraw = False
                ' One grid row per result row, plus the header at row 0. With no results only the
                ' header is left, and the function returns False.
                .Rows.Count = tblBillItems.Rows.Count + 1
                If tblBillItems.Rows.Count > 0 Then
                    For Each rw As DataRow In tblBillItems.Rows
                        lngRow = lngRow + 1
                        For lngColIDX As Integer = 0 To .Cols.Count - 1
                            Select Case .Cols(lngColIDX).Name.ToUpper
                                Case "SEL"
                                    ' Every loaded line starts checked, so by default all pending
                                    ' lines are saved.
                                    .SetCellCheck(lngRow, .Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                Case "SRNO"
                                    ' SRNO is shown zero-padded to three digits, so 7 becomes
                                    ' "007".
                                    .Item(lngRow, .Cols(lngColIDX).Name) = Val(rw(.Cols(lngColIDX).Name)).ToString("000")
                                Case "PCS"
                                    ' PCS and QTY show the remaining balance, not the original
                                    ' amounts. The original amounts are in DPCS and DQTY.
                                    .Item(lngRow, .Cols(lngColIDX).Name) = rw("CONPCS")
                                Case "QTY"
                                    .Item(lngRow, .Cols(lngColIDX).Name) = rw("CONQTY")
                                Case "XCPCS"
                                    ' The same balance is copied into the hidden limit columns, so
                                    ' later edits can be checked against the amount as loaded.
                                    .Item(lngRow, .Cols(lngColIDX).Name) = rw("CONPCS")
                                Case "XCQTY"
                                    .Item(lngRow, .Cols(lngColIDX).Name) = rw("CONQTY")
                                Case Else
                                    ' Every other grid column must exist in the result set
                                    ' (PARENT_TRANS.* plus the aliases). A missing name throws,
                                    ' and the catch returns False.
                                    .Item(lngRow, .Cols(lngColIDX).Name) = rw(.Cols(lngColIDX).Name)
                            End Select
                        Next
                    Next
                    blnToreturn = True
                End If
                .Redraw = True
            End With
        Catch ex As Exception
            blnToreturn = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetBalanceItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tblBillItems.Dispose()
        End Try
        Return blnToreturn
    End Function
    ''' <summary>
    ''' Ctrl+NumPad1, Ctrl+NumPad2 and Ctrl+NumPad3 pick the three options, F9 closes and Ctrl+S
    ''' saves. The shortcuts go through PerformClick, so a disabled button ignores them.
    ''' </summary>
    Private Sub xtraSales_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And (Not e.Alt) And (Not e.Shift) And e.KeyCode = Keys.NumPad1 Then
            rbOptions.SelectedIndex = 0
        End If
        If e.Control And (Not e.Alt) And (Not e.Shift) And e.KeyCode = Keys.NumPad2 Then
            rbOptions.SelectedIndex = 1
        End If
        If e.Control And (Not e.Alt) And (Not e.Shift) And e.KeyCode = Keys.NumPad3 Then
            rbOptions.SelectedIndex = 2
        End If
        If (Not e.Control) And (Not e.Alt) And (Not e.Shift) And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control And (Not e.Alt) And (Not e.Shift) And e.KeyCode = Keys.S Then
            btnSave.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Restores the default font saved in XShow and disposes the form. Any exception is swallowed,
    ''' so the call never fails.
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
    Private Sub txtDate_Enter(sender As Object, e As EventArgs) Handles txtDate.Enter
        ' Puts the caret at the start of the date text each time the field gets focus.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub txtDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDate.KeyPress
        ' Enter (character 13) moves focus to the next control, the same as Tab.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Clears the id, so closing by the button always makes XShow return 0. A successful save
        ' closes the form without passing through here.
        _BILLID = 0
        Me.Close()
    End Sub
    ''' <summary>
    ''' Option 0 keeps the caller's party fixed and option 1 lets it be changed through the lister.
    ''' Option 2 disables saving. Each case reloads the menu list for the new option.
    ''' </summary>
    Private Sub rbOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbOptions.SelectedIndexChanged
        Select Case rbOptions.SelectedIndex
            Case 0
                btnSave.Enabled = True
                txtPartyAc.Properties.ReadOnly = True
                txtPartyAc.TabStop = False
                SetMenus()
            Case 1
                btnSave.Enabled = True
                txtPartyAc.Properties.ReadOnly = False
                txtPartyAc.TabStop = True
                SetMenus()
            Case 2
                btnSave.Enabled = False
                txtPartyAc.Properties.ReadOnly = True
                txtPartyAc.TabStop = False
                SetMenus()
        End Select
    End Sub
    ''' <summary>
    ''' Fills the menu combo with menus whose MenuType is in 201 to 299 (option 0) or 7101 to 7199
    ''' (option 1), each with its account. For any other option it clears the combo and the tags.
    ''' Selecting index 0 raises cmbMenu_SelectedIndexChanged, which sets the menu tags and numbers.
    ''' If there are no menus, saving is disabled.
    ''' </summary>
    Private Sub SetMenus()
        Dim strQRY As String = ""
        Dim tblMenus As New DataTable
        Dim rcbItemsM As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Try
            Select Case rbOptions.SelectedIndex
                Case 0
                    strQRY = "SELECT menumaster.MenuDesc,menumaster.MenuType,menumaster.AcTrnasID,accountmaster.AcName,TemplateID FROM " &
                             "menumaster INNER JOIN accountmaster ON (menumaster.AcTrnasID = accountmaster.TrnasID) " &
                             "WHERE (menumaster.MenuType BETWEEN 201 AND 299) order by MenuDesc;"
                Case 1
                    strQRY = "SELECT menumaster.MenuDesc,menumaster.MenuType,menumaster.AcTrnasID,accountmaster.AcName,TemplateID FROM " &
                             "menumaster INNER JOIN accountmaster ON (menumaster.AcTrnasID = accountmaster.TrnasID) " &
                             "WHERE (menumaster.MenuType BETWEEN 7101 AND 7199) order by MenuDesc;"
                Case Else
                    With cmbMenu.Properties
                        .BeginUpdate()
                        .Items.Clear()
                        .EndUpdate()
                    End With
                    ' With no menu, the tags go back to 0, so a later save or number lookup cannot
                    ' use a stale menu type or account.
                    cmbMenu.Text = ""
                    cmbMenu.Tag = 0
                    txtMenuAc.Text = ""
                    txtMenuAc.Tag = 0
                    Exit Sub
            End Select
            tblMenus = _Services.ExecuteQuery(strQRY, _CONN).Tables(0)
            If tblMenus.Rows.Count > 0 Then
                rcbItemsM = cmbMenu.Properties
                With rcbItemsM
                    .BeginUpdate()
                    .Items.Clear()
                    For Each row As DataRow In tblMenus.Rows
                        .Items.Add(New ItemData5(row("MenuDesc"), row("MenuType"), row("AcTrnasID"), row("AcName"), row("TemplateID")))
                    Next
                    .EndUpdate()
                    ' Selecting the first item is what sets cmbMenu.Tag, txtMenuAc.Tag and _EPTID.
                    ' Without it they keep the previous menu's values.
                    cmbMenu.SelectedIndex = 0
                End With
                rcbItemsM = Nothing
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no Menu created.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnSave.Enabled = False
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetMenus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tblMenus.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Lists the visible companies by name and selects the one whose TrnasID equals _COID.
    ''' lngSelectID counts positions from 0, and lngSeekID records the matching position. For
    ''' example, companies sorted as ids 5, 2 and 9 with _COID 9 give index 2. If no id matches, the
    ''' first company is chosen.
    ''' </summary>
    Private Sub SetCompany()
        Dim strCompanyQry As String = ""
        Dim tblCompany As New DataTable
        Dim rcbItems As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Dim lngSeekID As Integer = 0
        Dim lngSelectID As Integer = -1
        Try
            strCompanyQry = "SELECT TrnasID,CoName from companymaster where (visible=1) order by CoName;"
            tblCompany = _Services.ExecuteQuery(strCompanyQry, _CONN).Tables(0)
            If tblCompany.Rows.Count > 0 Then
                rcbItems = cmbCompany.Properties
                With rcbItems
                    .BeginUpdate()
                    .Items.Clear()
                    For Each row As DataRow In tblCompany.Rows
                        lngSelectID = lngSelectID + 1
                        .Items.Add(New ItemData2(row("CoName"), row("TrnasID")))
                        If Val(row("TrnasID")) = _COID Then
                            lngSeekID = lngSelectID
                        End If
                    Next
                    .EndUpdate()
                    cmbCompany.SelectedIndex = lngSeekID
                End With
                rcbItems = Nothing
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no Company created.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnSave.Enabled = False
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCompany]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tblCompany.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The values copied into the tags and _EPTID are read by SaveData (menu type, menu account,
    ''' EPT id) and by SetVoucherBill, which runs again straight away.
    ''' </summary>
    Private Sub cmbMenu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMenu.SelectedIndexChanged
        ' A negative index occurs while the list is cleared. Returning keeps the Items lookup from
        ' failing.
        If cmbMenu.SelectedIndex < 0 Then Return
        Dim strminfo As ItemData5 = cmbMenu.Properties.Items(cmbMenu.SelectedIndex)
        cmbMenu.Tag = strminfo.ItemDataID
        txtMenuAc.Text = strminfo.ItemDataExtra2
        txtMenuAc.Tag = strminfo.ItemDataExtra1
        _EPTID = strminfo.ItemDataExtra3
        SetVoucherBill()
    End Sub
    ''' <summary>
    ''' The company tag becomes the CoID used by SetVoucherBill, SaveData and the line rows, so a
    ''' change here recomputes the numbers at once.
    ''' </summary>
    Private Sub cmbCompany_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCompany.SelectedIndexChanged
        If cmbCompany.SelectedIndex < 0 Then Return
        Dim strminfo As ItemData2 = cmbCompany.Properties.Items(cmbCompany.SelectedIndex)
        cmbCompany.Tag = strminfo.b
        SetVoucherBill()
    End Sub
    ''' <summary>
    ''' Fills the voucher and bill numbers from GetMaxNo over billmaster rows of the selected
    ''' company and menu type. It runs after each company or menu change and again inside SaveData
    ''' just before the insert, so the numbers take account of bills saved since the form opened.
    ''' </summary>
    Private Sub SetVoucherBill()
        Dim tblinvmaxno As New DataTable
        Dim strQry As String = ""
        Dim lngMenuType As Integer = 0
        Try
            ' Val of an unset tag gives 0, so before a menu is chosen the lookup is filtered on
            ' MenuType=0.
            lngMenuType = Val(cmbMenu.Tag)
            txtVhno.Text = _Services.GetMaxNo("billmaster", "VoucherNo", "CoID=" & Val(cmbCompany.Tag) & " AND " &
                                                                     " MenuType=" & lngMenuType, _CONN)
            txtBill.Text = _Services.GetMaxNo("billmaster", "billno", "CoID=" & Val(cmbCompany.Tag) & " AND " &
                                                                     " MenuType=" & lngMenuType, _CONN)

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetVoucherBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tblinvmaxno.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when at least one data row (from row 1, skipping the header) has SEL checked.
    ''' It stops at the first checked row.
    ''' </summary>
    Private Function CheckItemsSelected() As Boolean
        Dim blnToreturn As Boolean = False
        Try
            With flx
                For lngRow As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(lngRow, .Cols("sel").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        blnToreturn = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckItemsSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return blnToreturn
    End Function
    ''' <summary>
    ''' Saves only when a row is checked. SaveData writes the header first and SavetransactionData
    ''' writes the lines. If the lines fail, the header is removed so no bill is left without lines.
    ''' If SaveData itself fails, nothing is removed and the form stays open.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If _SAVING Then Exit Sub
        If CheckItemsSelected() Then
            _SAVING = True
            Dim tblOP As New DataTable
            Dim strMsg As String = ""
            ' DoEvents lets the indicator paint before the save, which runs on the UI thread.
            LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Application.DoEvents()
            If SaveData() Then
                If SavetransactionData() Then
                    ' Row 0's ParantMenu names the parent menu in the message. The message tells
                    ' the user where to open the new voucher, because it is not posted to accounts
                    ' automatically.
                    tblOP = _Services.GetMenuPointItems(Val(cmbMenu.Tag)).Tables(0)
                    strMsg = "Voucher has been saved successfully." & vbCr & vbCr
                    strMsg = strMsg & "IT WON’T BE POSTED AUTOMATICALLY. YOU HAVE TO UPDATE THIS VOUCHER TO POST IN ACCOUNTS." & vbCr &
                             "Go " & cmbCompany.Text & "-->" & tblOP.Rows(0)("ParantMenu").ToString.ToUpper & "-->" & cmbMenu.Text & "--> Voucher No." & txtVhno.Text & "."
                    XtraMessageBox.Show(strMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tblOP.Dispose()
                    ' Closes the form with _BILLID still set, so XShow returns the new bill id.
                    Me.Close()
                Else
                    ' Deletes the header and any lines written under this id, then clears the id
                    ' so XShow reports no bill.
                    RemoveData(_BILLID)
                    _BILLID = 0
                End If
            End If
            LayoutControlItem11.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Application.DoEvents()
            _SAVING = False
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("There is no item selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Chooses the bill id, refreshes the numbers and calls the INSERT_BILL_TRANSFER stored
    ''' procedure with the header values. If txtBill.Tag holds an id, that bill is deleted first and
    ''' its id reused. Otherwise the id comes from GetMaxNo over all billmaster TrnasIDs. Any
    ''' exception shows a message and returns False.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim blToreturn As Boolean = False
        Try
            If Val(txtBill.Tag) > 0 Then
                _BILLID = Val(txtBill.Tag)
                If Not RemoveData(_BILLID) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Could not perform saving process.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' If the old bill cannot be removed, the procedure is not called and the
                    ' function returns False.
                    Exit Try
                End If
            Else
                _BILLID = _Services.GetMaxNo("billmaster", "TrnasID", "", _CONN)
            End If
            SetVoucherBill()
            Using cmd As New MySqlCommand("INSERT_BILL_TRANSFER", _CONN)
                With cmd
                    ' The command uses the connection's own timeout value as its limit.
                    .CommandTimeout = _CONN.ConnectionTimeout
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("pTrnasID", _BILLID)
                    .Parameters.AddWithValue("pVoucherNo", txtVhno.Text)
                    .Parameters.AddWithValue("pCoID", Val(cmbCompany.Tag))
                    .Parameters.AddWithValue("pMenuType", Val(cmbMenu.Tag))
                    .Parameters.AddWithValue("pmnuAcTransID", Val(txtMenuAc.Tag))
                    .Parameters.AddWithValue("pAcTrnasID", Val(txtPartyAc.Tag))
                    .Parameters.AddWithValue("pBill", txtBill.Text)
                    .Parameters.AddWithValue("pChalln", _CHLNNO)

                    ' Both dates are parsed with the current culture and sent as yyyy/MM/dd text.
                    ' A date that cannot be parsed throws, so the save fails before anything is
                    ' written.
                    .Parameters.AddWithValue("pchdt", Date.Parse(_CHLNDT).ToString("yyyy/MM/dd"))


                    .Parameters.AddWithValue("pBillDate", Date.Parse(txtDate.Text).ToString("yyyy/MM/dd"))
                    ' Empty remarks default to the challan number, so challan "OC12" gives "Made
                    ' from Outward Challan OC12". Typed remarks are trimmed and uppercased.
                    .Parameters.AddWithValue("pRemarks", IIf(txtRemarks.Text.Trim.Length = 0, "Made from Outward Challan " & _CHLNNO, txtRemarks.Text.ToUpper.Trim))
                    .Parameters.AddWithValue("pNetAmount", _NETAMT)
                    ' The procedure receives the caller's net amount for both the net and the
                    ' actual net amount.
                    .Parameters.AddWithValue("pActualNetAmount", _NETAMT)
                    .Parameters.AddWithValue("pUserID", _USERID)
                    .Parameters.AddWithValue("pCreatedOn", Date.Parse(Now.Date).ToString("yyyy/MM/dd"))
                    ' The outward bill id is stored as the slip voucher of the new bill.
                    .Parameters.AddWithValue("pSlipVoucher", _OUTWARDID)
                    .Parameters.AddWithValue("pEPTID", _EPTID)
                    .Parameters.AddWithValue("pGAmt", _GROSSAMT)
                    .Parameters.AddWithValue("pbillno", txtBill.Text)
                    ' The caller's menu type is sent in the pEXCNG_RATE parameter.
                    .Parameters.AddWithValue("pEXCNG_RATE", _OUTMENUTYPE)
                    .ExecuteNonQuery()
                    Application.DoEvents()
                End With
            End Using
            blToreturn = True
        Catch ex As Exception
            blToreturn = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return blToreturn
    End Function
    ''' <summary>
    ''' Builds and runs one multi-row INSERT into BTRANS for the checked lines. The column list has
    ''' five fixed columns, then every grid column except BTRANID, SEL, XCPCS and XCQTY, then SPCS
    ''' and SQTY for option 0 or PPCS and PQTY otherwise. ACITEMRATE is added in front of that pair
    ''' when the grid has no such column. The values loop walks the grid columns in the same order
    ''' with the same skip list, so each value lines up with its column. Returns the result of
    ''' ExecuteQuery, or False after an exception.
    ''' </summary>
    Private Function SavetransactionData() As Boolean
        Dim blnToreturn As Boolean = False
        Dim strQry As String = ""
        Dim strBillInsert As String = ""
        Dim strValues As String = ""
        Dim strUNKID As String = ""
        Dim lngSlNo As Integer = 0
        Dim blnFields As Boolean = False
        Dim dblRate As Double = 0
        Dim lngPcs As Integer = 0
        Dim dblQty As Double = 0
        Try
            With flx
                strBillInsert = "INSERT INTO `BTRANS` (`TRNASID`,`BILLTRANSID`,`BILLDT`,`MENU_TYPE`,COMPANYID,"

                For muRColidx As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(muRColidx).Name.ToUpper
                        Case "BTRANID", "SEL", "XCPCS", "XCQTY"
                    Case Else
                        strBillInsert = strBillInsert & "`" & .Cols(muRColidx).Name.ToUpper & "`,"
                    End Select
                Next
                blnFields = .Cols.Contains("ACITEMRATE")
                If blnFields Then
                    If rbOptions.SelectedIndex = 0 Then
                        ' Mid removes the trailing comma left by the column loop before the
                        ' closing column names are added.
                        strBillInsert = Mid(strBillInsert, 1, strBillInsert.Length - 1) & ",`SPCS`,`SQTY`) VALUES "
                    Else
                        strBillInsert = Mid(strBillInsert, 1, strBillInsert.Length - 1) & ",`PPCS`,`PQTY`) VALUES "
                    End If
                Else
                    If rbOptions.SelectedIndex = 0 Then
                        strBillInsert = Mid(strBillInsert, 1, strBillInsert.Length - 1) & ",`ACITEMRATE`,`SPCS`,`SQTY`) VALUES "
                    Else
                        strBillInsert = Mid(strBillInsert, 1, strBillInsert.Length - 1) & ",`ACITEMRATE`,`PPCS`,`PQTY`) VALUES "
                    End If
                End If

                For lngrowIDX As Integer = 1 To .Rows.Count - 1
                    Application.DoEvents()
                    ' Rows whose ITEMCODE is 0, blank or not numeric are skipped even when
                    ' checked.
                    If Val(.GetDataDisplay(lngrowIDX, "ITEMCODE")) > 0 Then
                        If .GetCellCheck(lngrowIDX, .Cols("sel").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            lngSlNo = lngSlNo + 1
                            strUNKID = Format(_BILLID, Replace(Space(12), " ", "0")) & "." & Format(lngSlNo, Replace(Space(3), " ", "0"))
                            For muCColidx As Integer = 0 To .Cols.Count - 1
                                If muCColidx = 0 Then
                                    ' Each row's tuple opens with the five fixed values: line id,
                                    ' bill id, bill date, menu type and company id.
                                    strValues = strValues & "('" & strUNKID & "'," & _BILLID.ToString & ",'" & Date.Parse(txtDate.Text).ToString("yyyy/MM/dd") & "'," & Val(cmbMenu.Tag) & "," & Val(cmbCompany.Tag) & ","
                                End If
                                Select Case .Cols(muCColidx).Name.ToUpper
                                    Case "BTRANID", "SEL", "XCPCS", "XCQTY"
                                    Case "PUR_BILL_ID"
                                        ' The outward bill id and the parent line id (BTRANID)
                                        ' written into UID are the link that GetBalanceItems later
                                        ' follows. It subtracts this row's CONPCS and CONQTY from
                                        ' the parent line's balance.
                                        strValues = strValues & _OUTWARDID.ToString & ","
                                    Case "UID"
                                        strValues = strValues & "'" & MySqlHelper.EscapeString(Convert.ToString(.GetDataDisplay(lngrowIDX, "BTRANID"))) & "',"
                                    Case Else
                                        ' The displayed cell text is formatted for SQL according
                                        ' to the column's type in the BTRANS schema.
                                        strValues = strValues & GetValue(.Cols(muCColidx).Name, .GetDataDisplay(lngrowIDX, muCColidx)) & ","
                                End Select
                            Next
                            ' RATE, PCS and QTY are added at the end of the tuple, matching
                            ' ACITEMRATE (when added) and the pieces and quantity pair. PCS and
                            ' QTY are the balances as edited in the grid.
                            dblRate = Val(.GetDataDisplay(lngrowIDX, "RATE"))
                            lngPcs = Val(.GetDataDisplay(lngrowIDX, "PCS"))
                            dblQty = Val(.GetDataDisplay(lngrowIDX, "QTY"))

                            ' Removes the comma left after the last grid column, so the tail
                            ' values follow directly.
                            strValues = Mid(strValues, 1, strValues.Length - 1)
                            If Not blnFields Then
                                strValues = strValues & "," & dblRate & "," & lngPcs & "," & dblQty & ")," & vbCr
                            Else
                                strValues = strValues & "," & lngPcs & "," & dblQty & ")," & vbCr
                            End If
                        End If
                    End If
                Next
                ' Removes the final "," and vbCr (two characters) from the last tuple and ends the
                ' statement with a semicolon.
                strValues = Mid(strValues, 1, strValues.Length - 2) & ";"
                strQry = strBillInsert & vbCr & strValues
            End With
            If strQry.Trim.Length > 0 Then
                ' The overload called with True returns a Boolean, which btnSave_Click uses to
                ' decide whether to remove the header.
                blnToreturn = _Services.ExecuteQuery(strQry, True, _CONN)
            End If
            Application.DoEvents()
        Catch ex As Exception
            blnToreturn = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SavetransactionData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return blnToreturn
    End Function
    ''' <summary>
    ''' Turns one cell value into SQL text using the first three letters of the column's DataType in
    ''' the schema. INT, DOU and DEC give an unquoted number through Val, so "12.50" gives 12.5 and
    ''' blank text gives 0. DAT gives a quoted yyyy/MM/dd date, and anything else gives a quoted,
    ''' escaped string. A column missing from the schema returns an empty string.
    ''' </summary>
    Private Function GetValue(ByVal pColName As String, ByVal pColValue As Object) As String
        Dim strReturn As String = ""
        Dim rwSchemaInfo() As DataRow
        Try
            rwSchemaInfo = _SCHEMATBLE.Select("ColName='" & pColName & "'")
            If rwSchemaInfo.Length > 0 Then
                Select Case Mid(rwSchemaInfo(0)("DataType").ToString, 1, 3).ToUpper
                    Case "INT", "DOU", "DEC"
                        strReturn = Val(pColValue)
                    Case "DAT"
                        strReturn = "'" & Date.Parse(pColValue).ToString("yyyy/MM/dd") & "'"
                    Case Else
                        strReturn = "'" & MySqlHelper.EscapeString(Convert.ToString(pColValue)) & "'"
                End Select
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            rwSchemaInfo = Nothing
        End Try
        Return strReturn
    End Function
    ''' <summary>
    ''' Deletes a bill with its lines, add/less rows and garretra rows in one batch. First it reads
    ''' the bill's MenuType and CoID, which narrow the garretra delete. When no billmaster row has
    ''' the id (for example id 0), nothing is deleted and the result is True.
    ''' </summary>
    Private Function RemoveData(ByVal pid As Integer) As Boolean
        Dim blToreturn As Boolean = False
        Dim strQry As String = ""
        Dim tblBill As New DataTable
        Try
            strQry = "select TrnasID,MenuType,CoID from billmaster where (TrnasID=" & pid & ");"
            tblBill = _Services.ExecuteQuery(strQry, _CONN).Tables(0)
            If tblBill.Rows.Count > 0 Then
                Dim lngBillID As Integer = tblBill.Rows(0)("TrnasID")
                Dim lngMenuTYpe As Integer = tblBill.Rows(0)("MenuType")
                Dim lngCoID As Integer = tblBill.Rows(0)("CoID")
                ' Deletes the master, lines, add/less rows and garretra rows in one batch. The garretra
                ' delete is narrowed to the bill's own menu type and company, read above.
                strQry = "delete from billmaster where (TrnasID=" & lngBillID & "); " & _
                         "delete from btrans where (BILLTRANSID=" & lngBillID & "); " & _
                         "delete from bill_add_less_trans where (BillTransID=" & lngBillID & "); " & _
                         "delete from garretra where (BillID=" & lngBillID & ")" & " AND " & _
                         "(MenuType=" & lngMenuTYpe & ")" & " AND " & _
                         "(CompanyID=" & lngCoID & ");"
                blToreturn = _Services.ExecuteQuery(strQry, True, _CONN)
            Else
                blToreturn = True
            End If

        Catch ex As Exception
            blToreturn = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[RemoveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tblBill.Dispose()
        End Try
        Return blToreturn
    End Function
    ''' <summary>
    ''' Resets the party tag when the text is cleared. On the first character typed it opens the
    ''' account lister seeded with that character, for the company and menu account. Assigning the
    ''' chosen account's name raises this handler again with longer text, which does nothing, so the
    ''' lister opens only once. The text can be typed only under option 1, but the XShow assignment
    ''' also raises this handler.
    ''' </summary>
    Private Sub txtPartyAc_TextChanged(sender As Object, e As EventArgs) Handles txtPartyAc.TextChanged
        Dim tblAcLister As New DataTable
        Try
            If txtPartyAc.Text.Length = 0 Then
                txtPartyAc.Tag = 0
            ElseIf txtPartyAc.Text.Length = 1 Then
                Dim lst As New accountLister.listerfrm
                tblAcLister = lst.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.oneColoum,
                                                      txtPartyAc.Text, "0", _COID, _CONN,
                                                      0, Val(txtMenuAc.Tag), accountLister.listerfrm.BillEnum.billNo,
                                                      "", accountLister.listerfrm.BillStatEnum.billStatBoth, False)
                If tblAcLister.Rows.Count > 0 Then
                    txtPartyAc.Tag = tblAcLister.Rows(0)("TrnasID")
                    txtPartyAc.Text = tblAcLister.Rows(0)("Account")
                Else
                    txtPartyAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Set Lister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tblAcLister.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' A change to the header checkbox checks or clears every row. On data rows, a PCS, QTY, CONPCS
    ''' or CONQTY edit above its limit shows a message and sets the cell back to that limit. For
    ''' example, with XCPCS 6, entering 8 pieces resets the cell to 6.
    ''' </summary>
    Private Sub flx_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterEdit
        Try
            If e.Row = 0 Then
                If e.Col = flx.Cols("sel").Index Then
                    If flx.GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        SelectAll(True)
                    Else
                        SelectAll(False)
                    End If
                End If
            Else
                Select Case flx.Cols(e.Col).Name.ToUpper
                    Case "PCS"
                        ' When CONPCS is hidden, PCS is limited by the loaded balance and copied
                        ' into CONPCS, because CONPCS is the value later bills subtract. When
                        ' CONPCS is shown, PCS is limited only by the current CONPCS and is not
                        ' copied.
                        If Not ColumnExistInEPT("CONPCS") Then
                            If Val(flx.GetDataDisplay(e.Row, e.Col)) > Val(flx.GetDataDisplay(e.Row, "XCPCS")) Then
                                XtraMessageBox.Show("Invalid Pieces. Pieces must be <=" & flx.GetDataDisplay(e.Row, "XCPCS") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                flx.Item(e.Row, e.Col) = Val(flx.GetDataDisplay(e.Row, "XCPCS"))
                            Else
                                flx.Item(e.Row, "CONPCS") = flx.Item(e.Row, "PCS")
                            End If
                        Else
                            If Val(flx.GetDataDisplay(e.Row, e.Col)) > Val(flx.GetDataDisplay(e.Row, "CONPCS")) Then
                                XtraMessageBox.Show("Invalid Pieces. Pieces must be <=" & flx.GetDataDisplay(e.Row, "CONPCS") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                flx.Item(e.Row, e.Col) = Val(flx.GetDataDisplay(e.Row, "CONPCS"))
                            End If
                        End If
                    Case "QTY"
                        ' The same rule as for pieces: a hidden CONQTY follows QTY within XCQTY,
                        ' and a shown CONQTY is the upper limit for QTY.
                        If Not ColumnExistInEPT("CONQTY") Then
                            If Val(flx.GetDataDisplay(e.Row, e.Col)) > Val(flx.GetDataDisplay(e.Row, "XCQTY")) Then
                                XtraMessageBox.Show("Invalid Quantity. Quantity must be <=" & flx.GetDataDisplay(e.Row, "XCQTY") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                flx.Item(e.Row, e.Col) = Val(flx.GetDataDisplay(e.Row, "XCQTY"))
                            Else
                                flx.Item(e.Row, "CONQTY") = flx.Item(e.Row, "QTY")
                            End If
                        Else
                            If Val(flx.GetDataDisplay(e.Row, e.Col)) > Val(flx.GetDataDisplay(e.Row, "CONQTY")) Then
                                XtraMessageBox.Show("Invalid Quantity. Quantity must be <=" & flx.GetDataDisplay(e.Row, "CONQTY") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                flx.Item(e.Row, e.Col) = Val(flx.GetDataDisplay(e.Row, "CONQTY"))
                            End If
                        End If

                    ' A consumed-pieces edit is limited by the loaded balance and copied into PCS,
                    ' so the pieces saved equal the pieces consumed.
                    Case "CONPCS"
                        If Val(flx.GetDataDisplay(e.Row, e.Col)) > Val(flx.GetDataDisplay(e.Row, "XCPCS")) Then
                            XtraMessageBox.Show("Invalid Consumed Pieces. Consumed Pieces must be <=" & flx.GetDataDisplay(e.Row, "XCPCS") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            flx.Item(e.Row, e.Col) = Val(flx.GetDataDisplay(e.Row, "XCPCS"))
                        Else
                            flx.Item(e.Row, "PCS") = flx.Item(e.Row, "CONPCS")
                        End If

                    ' A consumed-quantity edit is limited by the loaded balance and copied into
                    ' QTY.
                    Case "CONQTY"
                        If Val(flx.GetDataDisplay(e.Row, e.Col)) > Val(flx.GetDataDisplay(e.Row, "XCQTY")) Then
                            XtraMessageBox.Show("Invalid Consumed Quantity. Consumed Quantity must be <=" & flx.GetDataDisplay(e.Row, "XCQTY") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            flx.Item(e.Row, e.Col) = Val(flx.GetDataDisplay(e.Row, "XCQTY"))
                        Else
                            flx.Item(e.Row, "QTY") = flx.Item(e.Row, "CONQTY")
                        End If
                End Select

            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[FAEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' DESC1 is never editable and SEL always is. Every other cell can be edited only while its row
    ''' is checked, so values are changed only on lines that will be saved.
    ''' </summary>
    Private Sub flx_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.BeforeEdit
        Select Case e.Col
            Case flx.Cols("desc1").Index
                e.Cancel = True
                Exit Sub
        End Select
        If e.Col = flx.Cols("sel").Index Then
            Exit Sub
        End If
        If flx.GetCellCheck(e.Row, flx.Cols("sel").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
            Exit Sub
        ElseIf Not e.Col = flx.Cols("sel").Index Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Sets the SEL check on every data row from row 1. The header checkbox is left to the caller.
    ''' </summary>
    Private Sub SelectAll(ByVal pselect As Boolean)
        Try
            With flx
                For lgR As Integer = 1 To .Rows.Count - 1
                    If pselect Then
                        .SetCellCheck(lgR, .Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(lgR, .Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SelectAll]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+A toggles the rows based on the header checkbox's current state, then sets the header
    ''' to match, because SelectAll does not touch row 0.
    ''' </summary>
    Private Sub flx_KeyDown(sender As Object, e As KeyEventArgs) Handles flx.KeyDown
        If e.Control And (Not e.Shift) And e.KeyCode = Keys.A Then
            If flx.GetCellCheck(0, flx.Cols("sel").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked _
            Then
                SelectAll(False)
                flx.SetCellCheck(0, flx.Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
            Else
                SelectAll(True)
                flx.SetCellCheck(0, flx.Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Checked)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when any EPT row has ColDBField equal to the given name. Any failure, such as
    ''' no EPT table, shows a message and returns False.
    ''' </summary>
    Private Function ColumnExistInEPT(ByVal pcolName As String) As Boolean
        Dim blnToreturn As Boolean = False
        Try
            blnToreturn = _EPTTABLE.Select("ColDBField='" & pcolName & "'").Length > 0
        Catch ex As Exception
            XtraMessageBox.Show("[ColumnExistInEPT]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return blnToreturn
    End Function
End Class
