' A modal product picker: the caller opens it with xShow, the first tab lists products whose names
' start with the search text, and the chosen grid row comes back as a one-row DataTable. In MASTER
' mode the list is read from itemmaster with a rate column picked from the rate type and rate
' level. In PARTY_GRP_WISE mode it is read from party_item_trans for one party group. A second tab
' adds or edits a product: typing a name reloads the matching itemmaster rows, and an exact name
' match turns the tab into an edit of that row through CheckExisted and SelectExistedProduct.
' _EDITMODE, txtProduct.Tag (the id being edited, 0 for a new product) and the captions of btnSave
' and btnSelect together carry the add or edit state. Saving goes through DataSaver and then
' reruns the search so the saved name shows in the first tab.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Public Class xtraProLister
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Result handed back by xShow; it stays Nothing until SelectItem runs.
    ''' </summary>
    Private _dTble As DataTable = Nothing
    Private _CONN As MySqlConnection = Nothing
    Private _Validator As Validators.verify = Nothing
    Private _comndataserver As DataSaver = Nothing
    Private _COMNFUNC As comfunc
    Private _COMPANYID As Integer
    Private _PARTYID As Integer
    Private _PARTY_GRP_ID As Integer
    ''' <summary>
    ''' _RateType, together with _RateLevel read through Val, picks the rate column SearchText
    ''' lists; a level of 0 or non-numeric text falls back to the rate type alone.
    ''' </summary>
    Private _RateType As Enumerations.RateType
    ''' <summary>
    ''' True while the second tab edits an existing product picked by SelectExistedProduct, False
    ''' while it adds a new one; it changes what txtProduct_TextChanged, CheckExisted,
    ''' LoadProductMaster and btnBack_Click do.
    ''' </summary>
    Private _EDITMODE As Boolean
    Private _RateLevel As String

    ''' <summary>
    ''' Column indexes, filled by InitializeGrd with 0 to 8 in declaration order.
    ''' </summary>
    Private flxLCol As flxLCols
    Private Structure flxLCols
        Dim COM As Integer
        Dim DT As Integer
        Dim VHNO As Integer
        Dim BIL As Integer
        Dim REFAC As Integer
        Dim DRAMT As Integer
        Dim CRAMT As Integer
        Dim BAL As Integer
        Dim REMK As Integer
    End Structure

    Private _ListerType As Enumerations.ProductManageMode
    ''' <summary>
    ''' The connection passed in is kept and used for every query and save the form runs. The lister
    ''' mode chosen here stays fixed for the life of the form, and xShow only sets the caption from
    ''' it.
    ''' </summary>
    Public Sub New(ByVal pCONN As MySqlConnection, ByVal pListerType As Enumerations.ProductManageMode)

        _Services = New RaldaDor.Services.Fetch(pCONN.Database)

        ' This call is required by the designer.
        InitializeComponent()

        _CONN = pCONN
        _ListerType = pListerType
        _EDITMODE = False

        _COMNFUNC = New comfunc
        _Validator = New Validators.verify
        _comndataserver = New DataSaver

        ' Add any initialization after the InitializeComponent() call.


    End Sub


    ''' <summary>
    ''' Stores the company, party, group and rate settings for the later queries, resets the tabs
    ''' and buttons, fills the list from pSearchText, and then blocks in ShowDialog until the form
    ''' closes, so the returned table is read only after the user has chosen or cancelled. The tab
    ''' headers are hidden, so tabs change only through code such as btnaddNew_Click and
    ''' btnBack_Click.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal pSearchText As String, ByVal pCOMPANYID As Integer, ByVal partyid As Integer, ByVal partygrdid As Integer, ByVal pRateType As Enumerations.RateType, ByVal RateLevel As String) As DataTable

        Select Case _ListerType
            Case Enumerations.ProductManageMode.MASTER
                grpCtrl.Text = "Search Product"
            Case Enumerations.ProductManageMode.PARTY_GRP_WISE
                grpCtrl.Text = "Search Product [Party Group-Wise]"
        End Select

        _RateType = pRateType
        _RateLevel = RateLevel
        _COMPANYID = pCOMPANYID
        _PARTYID = partyid
        _PARTY_GRP_ID = partygrdid
        ' OK stays disabled until SearchText finds at least one row.
        btnOK.Enabled = False
        tabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        tabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
        tabCtrl.TabStop = False
        btnaddNew.Visible = True
        btnSave.Enabled = False
        lblDuplMsg.Visible = False
        btnSelect.Text = "Select [F8]"
        InitializeGrd()
        lblMessage.Text = ""
        ' Assigning the text raises TextChanged, which runs SearchText; when the text is already
        ' the same, SearchText is called directly, so the list is filled when the dialog opens.
        If txtSearch.Text = pSearchText.Trim Then
            SearchText()
        Else
            txtSearch.Text = pSearchText.Trim
        End If

        Me.Size = New Size(900, 391)

        Me.ShowDialog(parant)

        ' Closing with Cancel or Escape does not touch this field, so it is Nothing unless
        ' SelectItem ran.
        Return _dTble
    End Function

    ''' <summary>
    ''' Leaves the add-tab grid with only its header row and no fixed columns, so data rows start at
    ''' index 1 and column 0 holds data; the arrow-key handlers rely on row 1 being the first data
    ''' row.
    ''' </summary>
    Private Sub InitializeGrd()

        Try


            With Me.flxProducts
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With

            With flxLCol
                .COM = 0
                .DT = 1
                .VHNO = 2
                .BIL = 3
                .REFAC = 4
                .DRAMT = 5
                .CRAMT = 6
                .BAL = 7
                .REMK = 8

            End With

            _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)


        Catch ex As Exception
            XtraMessageBox.Show("[InitializeGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the first tab's list for the current search text and enables OK only when rows came
    ''' back. It runs on every keystroke through txtSearch_TextChanged, when the form opens and
    ''' after a save, and returns 0 on every path.
    ''' </summary>
    Private Function SearchText() As Integer
        Dim rVal As Integer = Nothing

        Dim lMainDataSet As DataSet = New DataSet
        Dim lMainSql As String = ""
        Dim lrateCol As String = ""
        Try
            ' With level 0, SALE reads itemsalerate, RETAIL reads retail_rate and any other type
            ' reads itemrate; with a level, the column is rl_ plus the level as two digits, so
            ' level "3" gives rl_03 and "12" gives rl_12. Only the SALE query below uses this
            ' column.
            If Val(_RateLevel) = 0 Then
                Select Case _RateType
                    Case Enumerations.RateType.SALE
                        lrateCol = "itemsalerate"
                    Case Enumerations.RateType.RETAIL
                        lrateCol = "retail_rate"
                    Case Else
                        lrateCol = "itemrate"
                End Select
            Else
                lrateCol = "rl_" & Val(_RateLevel).ToString("00")
            End If


            ' Each MASTER query matches names that start with the search text, because a trailing
            ' % is added, so an empty box lists every product. pcs is the pack size with a pack of
            ' 0 turned into 1, qty is always 1, and the group columns fall back to a single space
            ' when a product has no subgroup.
            Select Case _ListerType
                Case Enumerations.ProductManageMode.MASTER
                    Select Case _RateType
                        Case Enumerations.RateType.PURCHASE
                            lMainSql = "select itemmaster.trnasid as itemcode,itemmaster.itemname as desc1,itemmaster.itemdesc as desc2,itemmaster.itemrate as rate,itemmaster.cut,itemmaster.per,itemmaster.itcode,itemmaster.pack,itemmaster.batchno,itemmaster.hsncode,itemmaster.addless_id as al_id,itemmaster.addless_ac_id as al_ac_id,itemmaster.addless_desc as al_desc,itemmaster.kind,itemmaster.cal_bill_amt,itemmaster.colour as color,itemmaster.brand,itemmaster.mtrdtail,itemmaster.itemvatper as vatpercentage,(case when itemmaster.pack=0 then 1 else itemmaster.pack end) as pcs,1 as qty, ifnull(subitemgrp.gcode,space(1)) as grpcode,ifnull(subitemgrp.gpname,space(1)) as grpname,itemmaster.subitm_id from itemmaster left join subitemgrp on (itemmaster.subgrpid = subitemgrp.trnasid) where (itemmaster.itemname like '" & MySqlHelper.EscapeString(Me.txtSearch.Text) & "%') order by itemname;"
                        Case Enumerations.RateType.RETAIL
                            lMainSql = "select itemmaster.trnasid as itemcode,itemmaster.itemname as desc1,itemmaster.itemdesc as desc2,itemmaster.retail_rate as rate,itemmaster.cut,itemmaster.per,itemmaster.itcode,itemmaster.pack,itemmaster.batchno,itemmaster.hsncode,itemmaster.addless_id as al_id,itemmaster.addless_ac_id as al_ac_id,itemmaster.addless_desc as al_desc,itemmaster.kind,itemmaster.cal_bill_amt,itemmaster.colour as color,itemmaster.brand,itemmaster.mtrdtail,itemmaster.itemvatper as vatpercentage,(case when itemmaster.pack=0 then 1 else itemmaster.pack end) as pcs,1 as qty, ifnull(subitemgrp.gcode,space(1)) as grpcode,ifnull(subitemgrp.gpname,space(1)) as grpname,itemmaster.subitm_id from itemmaster left join subitemgrp on (itemmaster.subgrpid = subitemgrp.trnasid) where (itemmaster.itemname like '" & MySqlHelper.EscapeString(Me.txtSearch.Text.Trim) & "%') order by itemname;"
                        Case Enumerations.RateType.SALE
                            lMainSql = "select itemmaster.trnasid as itemcode,itemmaster.itemname as desc1,itemmaster.itemdesc as desc2,itemmaster." & lrateCol & " as rate,itemmaster.cut,itemmaster.per,itemmaster.itcode,itemmaster.pack,itemmaster.batchno,itemmaster.hsncode,itemmaster.addless_id as al_id,itemmaster.addless_ac_id as al_ac_id,itemmaster.addless_desc as al_desc,itemmaster.kind,itemmaster.cal_bill_amt,itemmaster.colour as color,itemmaster.brand,itemmaster.mtrdtail,itemmaster.itemvatper as vatpercentage,(case when itemmaster.pack=0 then 1 else itemmaster.pack end) as pcs,1 as qty, ifnull(subitemgrp.gcode,space(1)) as grpcode,ifnull(subitemgrp.gpname,space(1)) as grpname,itemmaster.subitm_id from itemmaster left join subitemgrp on (itemmaster.subgrpid = subitemgrp.trnasid) where (itemmaster.itemname like '" & MySqlHelper.EscapeString(Me.txtSearch.Text.Trim) & "%') order by itemname;"
                        Case Enumerations.RateType.COST
                            lMainSql = "select itemmaster.trnasid as itemcode,itemmaster.itemname as desc1,itemmaster.itemdesc as desc2,itemmaster.itemrate as rate,itemmaster.cut,itemmaster.per,itemmaster.itcode,itemmaster.pack,itemmaster.batchno,itemmaster.hsncode,itemmaster.addless_id as al_id,itemmaster.addless_ac_id as al_ac_id,itemmaster.addless_desc as al_desc,itemmaster.kind,itemmaster.cal_bill_amt,itemmaster.colour as color,itemmaster.brand,itemmaster.mtrdtail,itemmaster.itemvatper as vatpercentage,(case when itemmaster.pack=0 then 1 else itemmaster.pack end) as pcs,1 as qty, ifnull(subitemgrp.gcode,space(1)) as grpcode,ifnull(subitemgrp.gpname,space(1)) as grpname,itemmaster.subitm_id from itemmaster left join subitemgrp on (itemmaster.subgrpid = subitemgrp.trnasid) where (itemmaster.itemname like '" & MySqlHelper.EscapeString(Me.txtSearch.Text.Trim) & "%') order by itemname;"
                    End Select

                ' Party-group mode reads the stored items of _PARTY_GRP_ID, one row per ITEMCODE,
                ' with the discount percentage as DISPER.
                Case Enumerations.ProductManageMode.PARTY_GRP_WISE
                    lMainSql = "SELECT ITCODE,ITEMCODE,ITEMNAME AS DESC1,CUT,PER,RATES AS RATE,DIS_PERC AS DISPER FROM `party_item_trans` WHERE (`party_item_trans`.ACGRPID=" & _PARTY_GRP_ID & ")  AND (party_item_trans.ITEMNAME LIKE '" & MySqlHelper.EscapeString(Me.txtSearch.Text) & "%') GROUP BY party_item_trans.`ITEMCODE` ORDER BY party_item_trans.`ITEMNAME`;"

            End Select

            ' A lister mode or rate type with no query leaves the SQL empty, and the grid then
            ' stays as it was.
            If lMainSql.Trim.Length > 0 Then
                lMainDataSet = _Services.ExecuteQuery(lMainSql, _CONN)


                With Me.flxLister
                    ' Redraw is off while the source is swapped, so the grid paints once, after
                    ' SetGrdCols has hidden and sized the columns.
                    .DataSource = Nothing
                    .Redraw = False
                    .Rows.Count = 1
                    .Cols.Fixed = 0
                    .DataSource = lMainDataSet.Tables(0)

                    If lMainDataSet.Tables(0).Rows.Count > 0 Then
                        btnOK.Enabled = True
                        lblMessage.Text = lMainDataSet.Tables(0).Rows.Count.ToString() & " item(s) found."
                    Else
                        btnOK.Enabled = False
                        ' Row -1 clears the selection, so SelectItem refuses to return a row from
                        ' an empty list.
                        .Row = -1
                        lblMessage.Text = "There are no items!"
                    End If
                    SetGrdCols()
                    .Redraw = True
                End With
            End If

        Catch ex As Exception
            rVal = 0
            XtraMessageBox.Show("[SearchText]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            lMainDataSet.Dispose()
        End Try

        Return rVal
    End Function


    ''' <summary>
    ''' Gives the known columns captions and widths, hides every other column, and then lets Product
    ''' take the width the others leave. Example: in MASTER mode the other visible columns are Rate
    ''' 100, Description 150, Cut 80, Group Name 120 and Code/Design 100, a total of 550, so on a
    ''' grid 880 wide DESC1 gets 880 - 550 - 20 = 310.
    ''' </summary>
    Private Sub SetGrdCols()
        Dim jj As Integer = Nothing, llen As Integer = Nothing

        Try
            ' Column names come from the bound table; when column 0 has none, the grid is left
            ' unchanged.
            If Me.flxLister.Cols(0).Name.Trim.Length = 0 Then Exit Sub


            With Me.flxLister
                For jj = 0 To .Cols.Count - 1
                    Select Case .Cols(jj).Name.ToUpper

                        Case "PARTY"

                            .Cols(jj).Caption = "Party"
                            .Cols(jj).Width = 190

                        Case "RATE"
                            .Cols(jj).Caption = "Rate"
                            .Cols(jj).Width = 100

                        Case "DESC1"
                            .Cols(jj).Caption = "Product"
                            .Cols(jj).Width = 100

                        Case "DESC2"
                            .Cols(jj).Caption = "Description"
                            .Cols(jj).Width = 150

                        Case "CUT"
                            .Cols(jj).Caption = "Cut"
                            .Cols(jj).Width = 80

                        Case "GRPNAME"
                            .Cols(jj).Caption = "Group Name"
                            .Cols(jj).Width = 120

                        Case "ITCODE"
                            .Cols(jj).Caption = "Code/Design"
                            .Cols(jj).Width = 100

                        Case Else
                            .Cols(jj).Visible = False

                    End Select
                Next

                For jj = 0 To .Cols.Count - 1
                    If .Cols(jj).Visible Then
                        If Not .Cols(jj).Name.ToUpper = "DESC1" Then
                            llen += .Cols(jj).Width
                        End If
                    End If
                Next

                ' Both queries in SearchText return a DESC1 column, which stays visible and takes
                ' up the leftover width.
                .Cols("DESC1").Width = .Width - llen - 20
            End With


        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Puts the caret after the text, so typing on entry appends to the search instead of replacing
    ''' it.
    ''' </summary>
    Private Sub txtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.Enter
        txtSearch.SelectionStart = txtSearch.Text.Length
    End Sub

    ''' <summary>
    ''' The arrow keys move the list's current row while focus stays in the search box, held between
    ''' row 1, the first data row, and the last row; e.Handled keeps the caret from moving. Enter
    ''' confirms the current row through btnOK.
    ''' </summary>
    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                With Me.flxLister
                    If .Row > 1 Then
                        .Row -= 1
                    End If
                End With
                e.Handled = True
            Case Keys.Down
                With Me.flxLister
                    If .Row < .Rows.Count - 1 Then
                        .Row += 1
                    End If
                End With
                e.Handled = True
            Case Keys.Enter
                btnOK.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' Copies the list's current row into a one-row table with one column per grid column, hidden
    ''' ones included, each named and typed as in the grid and filled from the grid's display text.
    ''' Row 0 is the header, so only rows above 0 count as a choice; on success btnOK_Click closes
    ''' the form and xShow returns this table.
    ''' </summary>
    Private Function SelectItem() As Boolean
        Dim rval As Boolean = False
        Dim ddt As DataRow = Nothing
        Dim mrow As Integer = Me.flxLister.Row
        Try

            ' A new table is made on each call, so after a click with no row chosen the table is
            ' empty but no longer Nothing, and xShow returns it that way if the user then cancels.
            _dTble = New DataTable
            With Me.flxLister
                If mrow > 0 Then
                    ddt = _dTble.NewRow
                    For ii As Integer = 0 To .Cols.Count - 1
                        _dTble.Columns.Add(.Cols(ii).Name, CType(.Cols(ii), C1.Win.C1FlexGrid.Column).DataType)
                        ddt(.Cols(ii).Name) = .GetDataDisplay(mrow, .Cols(ii).Name)
                    Next
                    _dTble.Rows.Add(ddt)
                    rval = True

                Else
                    XtraMessageBox.Show("There is data row item selected!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            End With

        Catch ex As Exception
            rval = False
            XtraMessageBox.Show("[SelectItem]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ddt = Nothing
        End Try

        Return rval
    End Function

    ''' <summary>
    ''' Every change to the search text reruns the query, including the changes made by xShow and
    ''' btnSave_Click.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        SearchText()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form closes only when a row was copied, so a click with no row chosen keeps the dialog
    ''' open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If SelectItem() Then
            Me.Close()
        End If
    End Sub

    Private Sub flx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxLister.DoubleClick
        btnOK.PerformClick()
    End Sub

    ''' <summary>
    ''' Enter arrives here as character 13, which equals the Keys.Enter value, and confirms the
    ''' current row the same way a double-click does.
    ''' </summary>
    Private Sub flx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flxLister.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            btnOK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Drops the helper references when the form closes; the connection passed in is left as it is.
    ''' </summary>
    Private Sub xtraLister_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _COMNFUNC = Nothing
        _Services = Nothing
        _Validator = Nothing
        _comndataserver = Nothing
    End Sub

    ''' <summary>
    ''' In edit mode btnSelect carries the Cancel caption, so clicking it first runs the cancel
    ''' branch of btnSelect_Click and clears the edit. The rest resets the captions for a new
    ''' product and returns focus to the search tab.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        If _EDITMODE Then
            btnSelect.PerformClick()
        End If
        lblNewType.Text = "Add New Product"
        btnSave.Text = "Save [Ctrl+S]"
        btnSelect.Text = "Select [F8]"
        btnSave.Visible = True
        btnSelect.Visible = True
        lblDuplMsg.Visible = False
        tabCtrl.SelectedTabPageIndex = 0
        txtSearch.Select()
    End Sub

    ''' <summary>
    ''' Keys act on the tab that is showing: Escape closes the form from the list tab and goes back
    ''' from the add tab, Ctrl+S saves and plain F8 selects or cancels on the add tab, and Ctrl+F2
    ''' opens the add tab from the list tab. Other modifier combinations are ignored.
    ''' </summary>
    Private Sub xtraLister_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                If tabCtrl.SelectedTabPageIndex = 0 Then
                    btnCancel.PerformClick()
                End If
                ' Going back sets tab 0, but the tab 0 test has already run by then, so one Escape
                ' never both goes back and closes the form.
                If tabCtrl.SelectedTabPageIndex = 1 Then
                    btnBack.PerformClick()
                End If
            End If
        End If

        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                If tabCtrl.SelectedTabPageIndex = 1 Then
                    btnSave.PerformClick()
                End If
            End If
        End If


        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F2 Then
                If tabCtrl.SelectedTabPageIndex = 0 Then
                    btnaddNew.PerformClick()
                End If
            End If
        End If

        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F8 Then
                If tabCtrl.SelectedTabPageIndex = 1 Then
                    btnSelect.PerformClick()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the digit characters of the trimmed code and returns them as a number in string
    ''' form: "AB-12C3" gives "123", "A007" gives "7" because Val drops the leading zeros, and a
    ''' code with no digits gives "0".
    ''' </summary>
    Private Function GetCodeNumericPart(ByVal paccode As String) As String

        Dim rVal As String = ""
        Dim lchar As Char = Nothing
        Try

            paccode = paccode.Trim
            For ii As Integer = 1 To paccode.Length
                lchar = CChar(Mid(paccode, ii, 1))
                If (IsNumeric(lchar)) Then
                    rVal = rVal & CStr(lchar)
                End If
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetCodeNumericPart]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Val(rVal)

    End Function

    ''' <summary>
    ''' Opens the add tab with the unit list for _PARTYID and the search text as the starting name;
    ''' copying the text runs txtProduct_TextChanged, which generates a code and lists the matching
    ''' products.
    ''' </summary>
    Private Sub btnaddNew_Click(sender As Object, e As EventArgs) Handles btnaddNew.Click
        tabCtrl.SelectedTabPageIndex = 1
        _COMNFUNC.SetUnitCombo(CMB_PER, _CONN, _PARTYID)

        txtProduct.Text = txtSearch.Text

        txtProduct.Focus()

    End Sub

    Private Sub txtProduct_Enter(sender As Object, e As EventArgs) Handles txtProduct.Enter
        txtProduct.SelectionStart = txtProduct.Text.Length
    End Sub

    ''' <summary>
    ''' Arrow keys move through the matching products while the user types; Enter without Ctrl
    ''' checks whether the typed name already exists.
    ''' </summary>
    Private Sub txtProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProduct.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                With Me.flxProducts
                    If .Row > 1 Then
                        .Row -= 1
                    End If
                End With
                e.Handled = True

            Case Keys.Down
                With Me.flxProducts
                    If .Row < .Rows.Count - 1 Then
                        .Row += 1
                    End If
                End With
                e.Handled = True
            Case Keys.Enter

                If e.Control = False Then
                    CheckExisted()

                End If

        End Select
    End Sub

    ''' <summary>
    ''' In add mode a non-empty name gets a generated code, and the pitemcode value after the call
    ''' is kept in txtCode.Tag, which btnSave_Click passes on; an empty name resets the id and the
    ''' buttons. In edit mode, Save is shown only while no other itemmaster row, one whose TRNASID
    ''' differs from the edited id, has the same name, and the duplicate message shows otherwise.
    ''' The matching list reloads on every change.
    ''' </summary>
    Private Sub txtProduct_TextChanged(sender As Object, e As EventArgs) Handles txtProduct.TextChanged
        If _EDITMODE = False Then
            Dim pitemcode As Integer = 0
            If txtProduct.Text.Trim.Length > 0 Then
                txtCode.Text = _COMNFUNC.GenerateItemCode(txtProduct.Text, pitemcode, _CONN)
                txtCode.Tag = pitemcode
                btnSave.Enabled = True
                lblDuplMsg.Visible = False
            Else
                txtProduct.Tag = 0
                btnSave.Text = "Save [Ctrl+S]"
                btnSelect.Text = "Select [F8]"
                btnSave.Visible = True
                btnSelect.Visible = True
                lblDuplMsg.Visible = False
            End If
        Else
            If Val(txtProduct.Tag) > 0 Then
                btnSave.Visible = _Services.EntryExist("ITEMMASTER", "ITEMNAME='" & MySqlHelper.EscapeString(txtProduct.Text) & "' AND TRNASID<>" & CStr(Val(txtProduct.Tag)), _CONN, False) = 0
                lblDuplMsg.Visible = Not btnSave.Visible
            End If
        End If
        LoadProductMaster()

    End Sub

    ''' <summary>
    ''' Both modes list from itemmaster. A rate type of COST lists the sale rate, as SALE does.
    ''' </summary>
    Private Sub LoadProductMaster()
        Dim lSql As String = ""
        Try

            Select Case _ListerType
                Case Enumerations.ProductManageMode.MASTER

                    Select Case _RateType
                        Case Enumerations.RateType.SALE, Enumerations.RateType.COST
                            lSql = "select TRNASID,ITEMNAME,ITEMSALERATE as RATE,CUT,PER,ITCODE from itemmaster where (ITEMNAME like '" & MySqlHelper.EscapeString(Me.txtProduct.Text) & "%') order by ITEMNAME;"
                        Case Enumerations.RateType.PURCHASE
                            lSql = "select TRNASID,ITEMNAME,ITEMRATE as RATE,CUT,PER,ITCODE from itemmaster where (ITEMNAME like '" & MySqlHelper.EscapeString(Me.txtProduct.Text) & "%') order by ITEMNAME;"
                        Case Enumerations.RateType.RETAIL
                            lSql = "select TRNASID,ITEMNAME,RETAIL_RATE as RATE,CUT,PER,ITCODE from itemmaster where (ITEMNAME like '" & MySqlHelper.EscapeString(Me.txtProduct.Text) & "%') order by ITEMNAME;"
                    End Select
                Case Enumerations.ProductManageMode.PARTY_GRP_WISE
                    Select Case _RateType
                        Case Enumerations.RateType.SALE, Enumerations.RateType.COST
                            lSql = "select TRNASID,ITEMNAME,ITEMSALERATE as RATE,CUT,PER,ITCODE from itemmaster where (ITEMNAME like '" & MySqlHelper.EscapeString(Me.txtProduct.Text) & "%') order by ITEMNAME;"
                        Case Enumerations.RateType.PURCHASE
                            lSql = "select TRNASID,ITEMNAME,ITEMRATE as RATE,CUT,PER,ITCODE from itemmaster where (ITEMNAME like '" & MySqlHelper.EscapeString(Me.txtProduct.Text) & "%') order by ITEMNAME;"
                        Case Enumerations.RateType.RETAIL
                            lSql = "select TRNASID,ITEMNAME,RETAIL_RATE as RATE,CUT,PER,ITCODE from itemmaster where (ITEMNAME like '" & MySqlHelper.EscapeString(Me.txtProduct.Text) & "%') order by ITEMNAME;"
                    End Select
            End Select

            Dim lds As DataSet

            lds = _Services.ExecuteQuery(lSql, _CONN)
            ' With no matches, Select is hidden in add mode because there is no row to pick; in
            ' edit mode it keeps its Cancel role.
            If lds.Tables(0).Rows.Count > 0 Then
                LabelControl8.Text = "Existed Products from Master [ " & lds.Tables(0).Rows.Count.ToString & " product(s) found ]"
                If Not _EDITMODE Then
                    btnSelect.Visible = True
                End If
            Else
                LabelControl8.Text = "Existed Products from Master [ There are no products! ]"
                If Not _EDITMODE Then
                    btnSelect.Visible = False
                End If
            End If
            ' Columns are configured by name, so the query must return TRNASID, ITEMNAME, RATE,
            ' CUT, PER and ITCODE; TRNASID stays hidden but is read by SelectExistedProduct and
            ' IsItemExisted.
            With flxProducts
                .DataSource = Nothing
                .BeginUpdate()
                .Rows.Count = 1
                .DataSource = lds.Tables(0)
                .EndUpdate()


                .Cols("TRNASID").Visible = False

                .Cols("ITEMNAME").Width = 140
                .Cols("ITEMNAME").Caption = "Product"

                .Cols("RATE").Width = 90
                .Cols("RATE").Caption = "Rate"

                .Cols("CUT").Width = 80
                .Cols("CUT").Caption = "Cut"

                .Cols("PER").Width = 80
                .Cols("PER").Caption = "PER"

                .Cols("ITCODE").Width = 80
                .Cols("ITCODE").Caption = "Code"


            End With


        Catch ex As Exception
            XtraMessageBox.Show("[LoadProductMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub SelectExistedProduct(ByVal mrow As Integer)
        ' The name and id come from mrow. Code, cut, rate and unit come from the row whose TRNASID
        ' matches the TRNASID of mrow, found by FindRow below.
        Dim crow As Integer = mrow
        Dim pActcode As Integer = Val(flxProducts.GetDataDisplay(mrow, "TRNASID"))

        Try
            ' Row 0 is the header, so only a data row switches the tab into edit mode. The Tag set
            ' next is the id that the duplicate checks exclude and that ManagePartyWiseItem
            ' receives.
            If crow >= 1 Then
                _EDITMODE = True
                lblNewType.Text = "Edit Product"

                With flxProducts
                    txtProduct.Tag = Val(.GetDataDisplay(crow, "TRNASID"))
                    ' Setting the name runs txtProduct_TextChanged in edit mode, which reloads the
                    ' list and rechecks duplicates, so the remaining fields are read from the row
                    ' FindRow locates in the reloaded list.
                    txtProduct.Text = .GetDataDisplay(crow, "ITEMNAME")

                    crow = .FindRow(pActcode, 1, .Cols("TRNASID").Index, False, True, False)


                    txtCode.Text = .GetDataDisplay(crow, "ITCODE")

                    ' An item with no stored code gets one generated from its name, with the same
                    ' Tag handling as in add mode.
                    If txtCode.Text.Trim.Length = 0 Then
                        Dim pitemcode As Integer = 0
                        txtCode.Text = _COMNFUNC.GenerateItemCode(txtProduct.Text, pitemcode, _CONN)
                        txtCode.Tag = pitemcode
                    End If

                    ' Val turns blank or non-numeric cut and rate text into 0.
                    txtCut.Text = Val(.GetDataDisplay(crow, "CUT"))
                    txtRate.Text = Val(.GetDataDisplay(crow, "RATE"))
                    _COMNFUNC.SetComboSelectedIndex(CMB_PER, .GetDataDisplay(crow, "PER"), False)


                End With

                btnSave.Text = "Update [Ctrl+S]"
                btnSelect.Text = "Cancel [F8]"
                flxProducts.Select()

            Else
                lblNewType.Text = "Add New Product"
                _EDITMODE = False
                btnSave.Text = "Save [Ctrl+S]"
                btnSelect.Text = "Select [F8]"
                XtraMessageBox.Show("Invalid product data row selection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SelectExistedProduct]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Only the name is copied here. Setting it reloads the list, and CheckExisted then looks the
    ''' name up again, so the edit uses a row from the reloaded list rather than the clicked index.
    ''' </summary>
    Private Sub flxProducts_DoubleClick(sender As Object, e As EventArgs) Handles flxProducts.DoubleClick
        If flxProducts.Row < 1 Then Return
        txtProduct.Text = flxProducts.GetDataDisplay(flxProducts.Row, "ITEMNAME")
        CheckExisted()


    End Sub

    ''' <summary>
    ''' The caption decides the role. "Select [F8]" picks the current product for editing, as a
    ''' double-click does; any other caption, which SelectExistedProduct sets to "Cancel [F8]",
    ''' leaves edit mode and clears the name for a new product.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        If btnSelect.Text = "Select [F8]" Then
            If flxProducts.Row < 1 Then Return
            txtProduct.Text = flxProducts.GetDataDisplay(flxProducts.Row, "ITEMNAME")
            CheckExisted()
        Else
            _EDITMODE = False
            lblNewType.Text = "Add New Product"
            txtProduct.Tag = 0
            ' Clearing the name while _EDITMODE is already False runs the empty-name branch of
            ' txtProduct_TextChanged.
            txtProduct.Text = ""
            btnSave.Text = "Save [Ctrl+S]"
            btnSelect.Text = "Select [F8]"
            txtProduct.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Case-insensitive full match of the product name from row 1, where foundRow is -1 when none
    ''' is found. It returns False when no row matches, the matched TRNASID is 0 or the lookup
    ''' fails, and True otherwise in both modes.
    ''' </summary>
    Private Function IsItemExisted(ByRef foundRow As Integer) As Boolean
        Dim rVal As Boolean = True
        Dim lSql As String = ""

        Dim lDt As DataTable = New DataTable
        Dim lTRANSID As Integer = 0
        Try

            With flxProducts
                foundRow = .FindRow(Me.txtProduct.Text.Trim, 1, .Cols("ITEMNAME").Index(), False, True, False)
                If foundRow > 0 Then
                    lTRANSID = CInt(Val(.GetDataDisplay(foundRow, "TRNASID")))
                End If
            End With

            If lTRANSID = 0 Then
                rVal = False
                Return rVal
            End If

            Select Case _ListerType
                Case Enumerations.ProductManageMode.MASTER
                    rVal = True
                Case Enumerations.ProductManageMode.PARTY_GRP_WISE
                    rVal = True
            End Select


        Catch ex As Exception
            rVal = False
            XtraMessageBox.Show("[IsItemExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            lDt.Dispose()
        End Try

        Return rVal
    End Function


    ''' <summary>
    ''' Rejects a blank name, then any other itemmaster row with the same name; rows whose TRNASID
    ''' equals txtProduct.Tag are excluded, so an edited product does not clash with itself. In
    ''' MASTER mode the rate goes as the fourth argument for SALE and COST and as the third for
    ''' PURCHASE, with 0 in the other slot. RETAIL has no branch, so nothing is saved for it.
    ''' Party-group mode passes the edited id, group, party, company, discount and rate type to
    ''' ManagePartyWiseItem.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim lAPPEND As Boolean = False
        If txtProduct.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("Invalid Product.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If _Services.EntryExist("ITEMMASTER", "ITEMNAME='" & MySqlHelper.EscapeString(txtProduct.Text) & "' AND TRNASID<>" & CStr(Val(txtProduct.Tag)), _CONN, False) > 0 Then
            XtraMessageBox.Show("Product already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Select Case _ListerType
            Case Enumerations.ProductManageMode.MASTER
                Select Case _RateType
                    Case Enumerations.RateType.SALE, Enumerations.RateType.COST
                        Dim lmrp As Integer : lmrp = 0
                        lAPPEND = _comndataserver.SaveProductMaster(txtProduct.Text.Trim, "", 0, Val(txtRate.Text), Val(txtCut.Text), CMB_PER.Text, txtCode.Text, Val(txtCode.Tag), lmrp, _CONN, "", "", 0, 0, 0, 0, 0, "", "", "", "default.png", "", "", 0, 0)
                    Case Enumerations.RateType.PURCHASE
                        Dim lmrp As Integer : lmrp = 0
                        lAPPEND = _comndataserver.SaveProductMaster(txtProduct.Text.Trim, "", Val(txtRate.Text), 0, Val(txtCut.Text), CMB_PER.Text, txtCode.Text, Val(txtCode.Tag), lmrp, _CONN, "", "", 0, 0, 0, 0, 0, "", "", "", "default.png", "", "", 0, 0)
                End Select
            Case Enumerations.ProductManageMode.PARTY_GRP_WISE
                lAPPEND = _comndataserver.ManagePartyWiseItem(Val(txtProduct.Tag), _PARTY_GRP_ID, _PARTYID, txtProduct.Text.Trim, Val(txtRate.Text), Val(txtCut.Text), CMB_PER.Text, txtCode.Text, Val(txtDisPerc.Text), _COMPANYID, _RateType, Val(txtCode.Tag), _CONN)
        End Select

        ' The search text is set before going back because btnBack_Click, in edit mode, clears
        ' txtProduct through the cancel path. SearchText is called again because TextChanged does
        ' not fire when the search text already equals the name, and the saved row must show in
        ' either case.
        If lAPPEND Then
            txtSearch.Text = txtProduct.Text
            btnBack.PerformClick()
            SearchText()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the name box runs the same existence check as Enter, so a typed existing name
    ''' switches to edit mode even without Enter.
    ''' </summary>
    Private Sub txtProduct_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtProduct.Validating
        CheckExisted()
    End Sub

    ''' <summary>
    ''' Works only in add mode. An exact name match turns the tab into an edit of that row;
    ''' otherwise the Tag goes back to 0 so that a save creates a new product. Both lister modes
    ''' take the same path, and the result tells whether a match was found.
    ''' </summary>
    Private Function CheckExisted() As Boolean
        Dim lExist As Boolean = False
        Dim mrow As Integer = 0
        Try
            If _EDITMODE = False Then
                lExist = IsItemExisted(mrow)
                If lExist Then
                    Select Case _ListerType
                        Case Enumerations.ProductManageMode.MASTER
                            SelectExistedProduct(mrow)
                        Case Enumerations.ProductManageMode.PARTY_GRP_WISE
                            SelectExistedProduct(mrow)
                    End Select

                    txtProduct.Focus()
                Else
                    txtProduct.Tag = 0
                    btnSave.Text = "Save [Ctrl+S]"
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[CheckExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return lExist
    End Function

    ''' <summary>
    ''' Selecting the whole value on entry lets a typed number replace it, for cut, discount
    ''' percentage and rate alike.
    ''' </summary>
    Private Sub txtCut_Enter(sender As Object, e As EventArgs) Handles txtCut.Enter, txtDisPerc.Enter, txtRate.Enter
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

End Class
