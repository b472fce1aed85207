' A modal dialog that searches `machine_master` beams by beam number and returns the chosen row as
' a one-row DataTable. xShow configures the form, then seeds the search box; its TextChanged runs
' SearchText, which queries and binds flxLister. ShowDialog blocks until SelectItem copies the
' highlighted row into _dTble and the form closes. A second tab page, whose header is hidden,
' holds an entry panel: adding, picking and cancelling switch between add mode and edit mode
' through the shared _EDITMODE flag, while LoadProductMaster fills flxProducts. btnSave hands the
' entry fields to DataSaver according to _ListerType, then goes back to the search tab and reruns
' the search.
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Public Class xtraMachineMasterLister
#Region "variable & constant Decleration"
    ''' <summary>
    ''' Runs every query on this form and is set to Nothing in FormClosing; SearchText checks for
    ''' that before querying.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Result handed back by xShow; SelectItem replaces it with a fresh one-row table on each
    ''' successful selection.
    ''' </summary>
    Private _dTble As DataTable
    ''' <summary>
    ''' Connection supplied by the caller and passed to every query and save; nothing in this form
    ''' opens or closes it.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Validator As GARRETRA.Validators.verify
    Private _comndataserver As DataSaver
    Private _COMNFUNC As GARRETRA.Common.comfunc
    ''' <summary>
    ''' _COMPANYID and _PARTY_GRP_ID are read only by the party-wise save; _PARTYID also feeds the
    ''' unit combo in btnaddNew_Click.
    ''' </summary>
    Private _COMPANYID As Integer
    Private _PARTYID As Integer
    Private _PARTY_GRP_ID As Integer
    ''' <summary>
    ''' Passed unchanged to both save paths in btnSave_Click.
    ''' </summary>
    Private _RateType As Enumerations.RateType
    ''' <summary>
    ''' True while the entry tab is editing a record found in flxProducts. It switches
    ''' txtProduct_TextChanged from code generation to a duplicate-name check, and CheckExisted does
    ''' no lookups while it is set.
    ''' </summary>
    Private _EDITMODE As Boolean

    ''' <summary>
    ''' Named column positions; InitializeGrd assigns them the values 0 through 8.
    ''' </summary>
    Private Structure flxLCols
        Public COM As Integer
        Public DT As Integer
        Public VHNO As Integer
        Public BIL As Integer
        Public REFAC As Integer
        Public DRAMT As Integer
        Public CRAMT As Integer
        Public BAL As Integer
        Public REMK As Integer
    End Structure
    Private flxLCol As flxLCols
    ''' <summary>
    ''' Chooses the search caption in xShow, the branch taken in IsItemExisted and CheckExisted, and
    ''' which DataSaver call btnSave_Click makes.
    ''' </summary>
    Private _ListerType As GARRETRA.Common.Enumerations.ProductManageMode

#End Region
#Region "Constructor"
    ''' <summary>
    ''' Only stores the caller's connection and creates the helper objects; the grid is set up
    ''' later, in xShow.
    ''' </summary>
    Public Sub New(pCONN As MySql.Data.MySqlClient.MySqlConnection)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.        
        _CONN = pCONN
        _Services = New RaldaDor.Services.Fetch("defaultsas")
        _EDITMODE = False
        _COMNFUNC = New GARRETRA.Common.comfunc
        _Validator = New GARRETRA.Validators.verify
        _comndataserver = New GARRETRA.Common.DataSaver
    End Sub
#End Region
#Region "ShowModal & Hide"
    ''' <summary>
    ''' Blocks until the dialog closes. It returns whatever _dTble holds at that point: the row
    ''' chosen through btnOK, or Nothing if this instance never had a successful selection.
    ''' pSearchText must not be Nothing, because it is trimmed.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, pSearchText As String) As DataTable
        With Me
            ' In short mode the group caption becomes "Search Beam No"; PartyWise keeps the
            ' designer caption.
            Select Case _ListerType

                Case Enumerations.ProductManageMode.[short]
                    grpCtrl.Text = "Search Beam No"
                Case Enumerations.ProductManageMode.PartyWise
            End Select
            btnOK.Enabled = False
            ' With headers and tab stop off, the user cannot switch pages directly; only
            ' btnaddNew, btnBack and the Escape handler change SelectedTabPageIndex.
            tabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            tabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            tabCtrl.TabStop = False
            btnaddNew.Visible = False
            btnSave.Enabled = False
            lblDuplMsg.Visible = False
            btnSelect.Text = "Select [F8]"
            ' Runs before the search text is set, so flxProducts is reset before anything is
            ' bound.
            InitializeGrd()
            .lblMessage.Text = ""
            ' Assigning a value that differs from the box's current text raises TextChanged, which
            ' runs SearchText and fills flxLister before the form appears. An equal value raises
            ' no event and leaves the grid empty until the user types.
            .txtSearch.Text = pSearchText.Trim
            .Size = New Size(900, 391)
            ' Modal: control comes back here only after Close is called by btnOK_Click,
            ' btnClose_Click or the Escape shortcut.
            .ShowDialog(parant)
        End With
        ' A cancelled dialog does not reset _dTble, so a previous selection on the same instance
        ' is returned again.
        Return _dTble
    End Function
#End Region
#Region "Initialize grid"
    ''' <summary>
    ''' Applies the shared grid appearance and cuts flxProducts down to its single fixed header row
    ''' with no fixed columns. Errors are shown in a message box rather than rethrown.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            With Me
                _Services.SetFlexGridAppearance(Me, Nothing)
                With Me.flxProducts
                    .Rows.Count = 1
                    .Rows.Fixed = 1
                    .Cols.Fixed = 0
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
                End With
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region "search text"
    ''' <summary>
    ''' Reruns the beam query for the current txtSearch text and rebinds flxLister, then sets btnOK
    ''' and the status label from the row count. The result is 0 on every path; callers ignore it.
    ''' </summary>
    Private Function SearchText() As Integer
        Dim rtnVal As Integer = 0
        Dim dSet As New DataSet
        Dim sqlSTR As String = ""
        Try
            ' After FormClosing clears _Services, the method returns quietly instead of querying.
            If IsNothing(_Services) Then Exit Try
            ' A beam is listed only when beam_no contains the search text, is not empty, and still
            ' has stock left, that is beam_qty − prod_qty − wastage > 0 with NULLs counted as 0.
            ' For example, 500 − 420 − 30 = 50 keeps the row, while 500 − 470 − 30 = 0 drops it.
            ' Quotes in the search text are escaped before they are concatenated.
            With Me

                ' ----- FIND NAME range
                sqlSTR = " select
                        `machine_master`.`trnasid`
                       ,`machine_master`.`beam_no`
                       ,`machine_master`.`machine_no`
                       ,`machine_master`.`design_no`
                       ,ifnull(`machine_master`.`beam_in_prod`, '') beam_in_prod
                       ,`machine_master`.`master_name`
                       ,ifnull(a.`AcName`,'') Operator_1
                       ,ifnull(b.`AcName`,'') Operator_2
                       ,ifnull(c.`AcName`,'') Operator_3
                       ,`machine_master`.`shift_prod`
                       ,ifnull(`machine_master`.`wastage`,0) wastage
                       ,ifnull(`machine_master`.`pick`,0) pick
                       ,`machine_master`.`weft_matching`
                       ,`machine_master`.`input_date`
                       ,`machine_master`.`output_date`
                       ,`machine_master`.`efficacy`
                       ,ifnull(`machine_master`.`total_shift_prod`,0) total_shift_prod
                       ,ifnull(`machine_master`.`beam_qty`,0) beam_qty
                       ,ifnull(`machine_master`.`prod_qty`,0) prod_qty
                       ,ifnull(`machine_master`.`balance_beam`,0) balance_beam
                       ,ifnull(`machine_master`.`weft_qty`,0) weft_qty
                       ,ifnull(`machine_master`.`balance_weft`, '') balance_weft
                       ,`machine_master`.`quality`
                       ,`machine_master`.`operator1`
                       ,`machine_master`.`operator2`
                       ,`machine_master`.`operator3`
                   from `machine_master`
                   left join `accountmaster` a on a.`TrnasID` = `machine_master`.operator1
                   left join `accountmaster` b on b.`TrnasID` = `machine_master`.operator2
                   left join `accountmaster` c on c.`TrnasID` = `machine_master`.operator3
              WHERE `machine_master`.`beam_no` like '%" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtSearch.Text) & "%' 
              AND IFNULL(`machine_master`.`beam_no`,'') <> ''
              AND IFNULL(`machine_master`.`beam_qty`,0) - IFNULL(`machine_master`.`prod_qty`,0) - IFNULL(`machine_master`.`wastage`,0) > 0
              order by `machine_master`.`beam_no`;"
                If (sqlSTR.Trim.Length > 0) Then
                    dSet = _Services.ExecuteQuery(sqlSTR, _CONN)
                    With Me.flxLister
                        ' The data source is detached and redraw is suspended before the row count
                        ' is reset and the new table is bound. The grid therefore rebuilds its
                        ' columns from the query without repainting at each step.
                        .DataSource = Nothing
                        .Redraw = False
                        .Rows.Count = 1
                        .Cols.Fixed = 0
                        .DataSource = dSet.Tables(0)

                        ' btnOK is enabled only when rows came back, so Enter or a double-click on
                        ' an empty list does nothing.
                        If dSet.Tables(0).Rows.Count > 0 Then
                            btnOK.Enabled = True
                            lblMessage.Text = "Total " + dSet.Tables(0).Rows.Count.ToString + " item(s) found."
                        Else
                            btnOK.Enabled = False
                            ' Clearing the selection leaves Row at -1, which SelectItem rejects
                            ' through its `_currentrow > 0` test.
                            .Row = -1
                            lblMessage.Text = "There is no item!"
                        End If
                        ' Column captions and visibility have to be reapplied after every bind,
                        ' because rebinding regenerates the columns.
                        SetGrdCols()
                        .Redraw = True
                    End With
                End If
            End With
        Catch ex As Exception
            rtnVal = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[SearchText]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dSet.Dispose()
        End Try
        Return rtnVal
    End Function
#End Region
#Region "Set Flex column width & Caption, visible"
    ''' <summary>
    ''' Shows only the recognised columns, matched case-insensitively by name, and gives them
    ''' captions and widths (190 for names and numbers, 100 for quantities and quality). Every other
    ''' bound column is hidden but stays in the grid, so SelectItem still copies it.
    ''' </summary>
    Private Sub SetGrdCols()
        Dim mColLname As Integer = 0
        Try
            ' If the first column has no name, nothing has been bound yet, and the layout is
            ' skipped.
            If Me.flxLister.Cols(mColLname).Name.Trim.Length = 0 Then Exit Try
            With Me.flxLister
                For i As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(i).Name.ToUpper
                        Case "BEAM_NO"
                            .Cols(i).Caption = "BEAM_NO"
                            .Cols(i).Width = 190
                        Case "MACHINE_NO"
                            .Cols(i).Caption = "MACHINE_NO"
                            .Cols(i).Width = 190
                        Case "DESIGN_NO"
                            .Cols(i).Caption = "DESIGN_NO"
                            .Cols(i).Width = 190
                        Case "OPERATOR_1"
                            .Cols(i).Caption = "OPERATOR_1"
                            .Cols(i).Width = 190
                        Case "OPERATOR_2"
                            .Cols(i).Caption = "OPERATOR_2"
                            .Cols(i).Width = 190
                        Case "OPERATOR_3"
                            .Cols(i).Caption = "OPERATOR_3"
                            .Cols(i).Width = 190
                        ' Matches the raw `operator1` id column from the query, so it stays
                        ' visible beside the joined name columns. `operator2` and `operator3` fall
                        ' to the Else branch and are hidden.
                        Case "OPERATOR1"
                            .Cols(i).Caption = "OPERATOR1"
                            .Cols(i).Width = 190
                        Case "TOTAL_BEAM_QTY"
                            .Cols(i).Caption = "TOTAL_BEAM_QTY"
                            .Cols(i).Width = 100
                        Case "BEAM_QTY"
                            .Cols(i).Caption = "BEAM_QTY"
                            .Cols(i).Width = 100
                        Case "PROD_QTY"
                            .Cols(i).Caption = "PROD_QTY"
                            .Cols(i).Width = 100
                        Case "QUALITY"
                            .Cols(i).Caption = "QUALITY"
                            .Cols(i).Width = 100
                        Case Else
                            .Cols(i).Visible = False
                    End Select
                Next
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGrdCols]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region "KeyActide on Textbox"
    ''' <summary>
    ''' Puts the caret at the end of the text, so typing on entry extends the search rather than
    ''' replacing it.
    ''' </summary>
    Private Sub txtSearch_Enter(sender As Object, e As EventArgs) Handles txtSearch.Enter
        SendKeys.Send("{END}")
    End Sub
    ''' <summary>
    ''' Up and Down move the highlighted row in flxLister, clamped to data rows 1 through Rows.Count
    ''' − 1, while focus stays in the search box. Marking them handled keeps the caret in place.
    ''' Enter acts like btnOK.
    ''' </summary>
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Up Then
            If (Me.flxLister.Row > 1) Then
                With Me.flxLister
                    .Row = .Row - 1
                End With
            End If
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            If (Me.flxLister.Row < (Me.flxLister.Rows.Count - 1)) Then
                With Me.flxLister
                    .Row = .Row + 1
                End With
            End If
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            btnOK.PerformClick()
        End If
    End Sub
#End Region
#Region "Initialize grid selected item for mode row 0 only..."
    ''' <summary>
    ''' Builds _dTble afresh from the highlighted flxLister row, with one column per grid column
    ''' (hidden ones included) using the grid's name and data type. Returns True only when a data
    ''' row was copied; the fixed header row 0 or no selection gives a message and False.
    ''' </summary>
    Private Function SelectItem() As Boolean
        Dim rtnVal As Boolean = False
        Dim _currentrow As Integer = Me.flxLister.Row
        Dim DefaultRow As DataRow
        Try
            _dTble = New DataTable
            With Me.flxLister
                If _currentrow > 0 Then
                    DefaultRow = _dTble.NewRow
                    For i As Integer = 0 To .Cols.Count - 1
                        ' Columns are added in the same pass that fills the row. The result table
                        ' mirrors whatever the last query bound, including trnasid and the
                        ' operator ids.
                        _dTble.Columns.Add(.Cols(i).Name, .Cols(i).DataType)
                        Dim cellText As String = .GetDataDisplay(_currentrow, .Cols(i).Name)
                        ' Cells are read as display text. An empty cell in a non-string column
                        ' becomes DBNull, because the DataRow would reject "" for, say, a decimal
                        ' `wastage` column.
                        If String.IsNullOrEmpty(cellText) AndAlso .Cols(i).DataType IsNot GetType(String) Then
                            DefaultRow(.Cols(i).Name) = DBNull.Value
                        Else
                            ' Non-empty text is assigned as a string, and the DataRow converts it
                            ' to the column's type; a conversion failure lands in the Catch and
                            ' returns False.
                            DefaultRow(.Cols(i).Name) = cellText
                        End If
                    Next
                    _dTble.Rows.Add(DefaultRow)
                    rtnVal = True
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is data row item selected!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            rtnVal = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SelectItem]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DefaultRow = Nothing
        End Try
        Return rtnVal
    End Function
#End Region
    ''' <summary>
    ''' Every keystroke runs a full database query, because SearchText reruns the whole statement
    ''' with the new text.
    ''' </summary>
    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        SearchText()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form closes only after a row has been copied, so a failed selection leaves the dialog
    ''' open. Grid double-click and Enter in either flxLister or txtSearch all come through here.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If SelectItem() Then Me.Close()
    End Sub

    Private Sub flx_DoubleClick(sender As Object, e As EventArgs) Handles flxLister.DoubleClick
        btnOK.PerformClick()
    End Sub

    Private Sub flx_KeyPress(sender As Object, e As KeyPressEventArgs) Handles flxLister.KeyPress
        ' Character code 13 is Enter, which the grid reports through KeyPress.
        If (Asc(e.KeyChar) = 13) Then
            btnOK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Drops the helper references when the dialog closes; any later SearchText call stops at its
    ''' Nothing check.
    ''' </summary>
    Private Sub xtraLister_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _COMNFUNC = Nothing
        _Services = Nothing
        _Validator = Nothing
        _comndataserver = Nothing
    End Sub
#Region "New Item Entry region"
    ''' <summary>
    ''' Leaves the entry tab and goes back to the search tab. In edit mode, btnSelect carries the
    ''' "Cancel [F8]" text, so clicking it first runs the cancel branch of btnSelect_Click and
    ''' clears the edit state. The captions are then reset and focus returns to txtSearch.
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
    ''' The shortcuts depend on the active tab. With no modifiers, Escape cancels on tab 0 and goes
    ''' back on tab 1, and F8 runs btnSelect on tab 1. Ctrl+S saves on tab 1, and Ctrl+F2 opens the
    ''' entry tab from tab 0.
    ''' </summary>
    Private Sub xtraLister_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If ((Not e.Control) And (Not e.Shift) And (Not e.Alt)) Then
            If (e.KeyCode = Keys.Escape) Then
                If tabCtrl.SelectedTabPageIndex = 0 Then
                    btnCancel.PerformClick()
                End If
                If tabCtrl.SelectedTabPageIndex = 1 Then
                    btnBack.PerformClick()
                End If
            End If
        End If
        If (e.Control) And (Not e.Shift) And (Not e.Alt) Then
            If (e.KeyCode = Keys.S) Then
                If tabCtrl.SelectedTabPageIndex = 1 Then
                    btnSave.PerformClick()
                End If
            End If
        End If
        If (e.Control) And (Not e.Shift) And (Not e.Alt) Then
            If (e.KeyCode = Keys.F2) Then
                If tabCtrl.SelectedTabPageIndex = 0 Then
                    btnaddNew.PerformClick()
                End If
            End If
        End If
        If ((Not e.Control) And (Not e.Shift) And (Not e.Alt)) Then
            If (e.KeyCode = Keys.F8) Then
                If tabCtrl.SelectedTabPageIndex = 1 Then
                    btnSelect.PerformClick()
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Collects the digits of the trimmed code in order and returns their numeric value as text.
    ''' For example, "AB12C3" gives "123", "A007" gives "7" because leading zeros are lost, and a
    ''' code without digits gives "0".
    ''' </summary>
    Private Function GetCodeNumericPart(paccode As String) As String
        Dim rtnVal As String = ""
        Dim ch As Char = vbNullChar
        Try
            paccode = paccode.Trim
            Dim runner As Integer = paccode.Length
            For i As Integer = 1 To runner
                ch = Mid(paccode, i, 1)
                If IsNumeric(ch) Then
                    rtnVal += ch
                End If
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetCodeNumericPart]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Val(rtnVal)
    End Function
    ''' <summary>
    ''' Switches to the entry tab and fills the unit combo for _PARTYID. Copying the search text
    ''' into txtProduct raises its TextChanged, which generates a code and loads flxProducts.
    ''' </summary>
    Private Sub btnaddNew_Click(sender As Object, e As EventArgs) Handles btnaddNew.Click
        tabCtrl.SelectedTabPageIndex = 1
        _COMNFUNC.SetUnitCombo(CMB_PER, _CONN, _PARTYID)
        txtProduct.Text = txtSearch.Text
        txtProduct.Focus()
    End Sub


    Private Sub txtProduct_Enter(sender As Object, e As EventArgs) Handles txtProduct.Enter
        SendKeys.Send("{END}")
    End Sub
    ''' <summary>
    ''' Mirrors txtSearch_KeyDown for flxProducts; Enter without Ctrl runs CheckExisted on the typed
    ''' name instead of selecting.
    ''' </summary>
    Private Sub txtProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProduct.KeyDown
        If e.KeyCode = Keys.Up Then
            If (Me.flxProducts.Row > 1) Then
                With Me.flxProducts
                    .Row = .Row - 1
                End With
            End If
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            If (Me.flxProducts.Row < (Me.flxProducts.Rows.Count - 1)) Then
                With Me.flxProducts
                    .Row = .Row + 1
                End With
            End If
            e.Handled = True
        ElseIf (Not e.Control) And (e.KeyCode = Keys.Return) Then
            CheckExisted()
        End If
    End Sub
    ''' <summary>
    ''' Outside edit mode, non-empty text gets a freshly generated code and enables Save, while
    ''' empty text resets the Tag and the button captions. In edit mode, the text is checked against
    ''' other ITEMMASTER names instead. Either way flxProducts is reloaded afterwards.
    ''' </summary>
    Private Sub txtProduct_TextChanged(sender As Object, e As EventArgs) Handles txtProduct.TextChanged
        If Not _EDITMODE Then
            Dim NEWCODE As Integer = 0
            If txtProduct.Text.Trim.Length > 0 Then
                ' The number left in NEWCODE is kept in txtCode.Tag; both save calls read it back
                ' with Val(txtCode.Tag).
                txtCode.Text = _COMNFUNC.GenerateItemCode(txtProduct.Text, NEWCODE, _CONN)
                txtCode.Tag = NEWCODE
                btnSave.Enabled = True

                lblDuplMsg.Visible = False
            Else
                ' Tag 0 marks "no existing record", which the party-wise save receives through
                ' Val(txtProduct.Tag).
                txtProduct.Tag = 0
                btnSave.Text = "Save [Ctrl+S]"
                btnSelect.Text = "Select [F8]"
                btnSave.Visible = True
                btnSelect.Visible = True
                lblDuplMsg.Visible = False
            End If
        Else
            ' The duplicate check runs only when a record id has been loaded into the Tag, so a
            ' fresh entry is never compared.
            If Val(txtProduct.Tag) > 0 Then
                ' Save is hidden whenever another ITEMMASTER row, with a different TRNASID,
                ' already has this exact name; the duplicate label shows in exactly that case.
                btnSave.Visible = _Services.EntryExist("ITEMMASTER", "ITEMNAME='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtProduct.Text) + "' AND TRNASID<>" + Val(txtProduct.Tag).ToString, _CONN, False) = 0
                lblDuplMsg.Visible = Not btnSave.Visible
            End If
        End If
        ' Runs on every text change in both modes. Its query ignores the typed text, so the list
        ' is not narrowed by it.
        LoadProductMaster()
    End Sub
    ''' <summary>
    ''' Binds every beam with a non-empty beam_no into flxProducts, without the remaining-stock
    ''' filter SearchText applies and without the operator id columns. The header label shows the
    ''' count, and btnSelect's visibility follows it outside edit mode. TRNASID is hidden, and the
    ''' main columns get captions and a width of 100.
    ''' </summary>
    Private Sub LoadProductMaster()
        Dim sqlSTR As String = ""

        Try
            sqlSTR = " select
                        `machine_master`.`trnasid`
                       ,`machine_master`.`beam_no`
                       ,`machine_master`.`machine_no`
                       ,`machine_master`.`design_no`
                       ,ifnull(`machine_master`.`beam_in_prod`, '') beam_in_prod
                       ,`machine_master`.`master_name`
                       ,ifnull(a.`AcName`,'') Operator_1
                       ,ifnull(b.`AcName`,'') Operator_2
                       ,ifnull(c.`AcName`,'') Operator_3
                       ,`machine_master`.`shift_prod`
                       ,ifnull(`machine_master`.`wastage`,0) wastage
                       ,ifnull(`machine_master`.`pick`,0) pick
                       ,`machine_master`.`weft_matching`
                       ,`machine_master`.`input_date`
                       ,`machine_master`.`output_date`
                       ,`machine_master`.`efficacy`
                       ,ifnull(`machine_master`.`total_shift_prod`,0) total_shift_prod
                       ,ifnull(`machine_master`.`beam_qty`,0) beam_qty
                       ,ifnull(`machine_master`.`prod_qty`,0) prod_qty
                       ,ifnull(`machine_master`.`balance_beam`,0) balance_beam
                       ,ifnull(`machine_master`.`weft_qty`,0) weft_qty
                       ,ifnull(`machine_master`.`balance_weft`, '') balance_weft
                       ,`machine_master`.`quality`
                   from `machine_master`
                   left join `accountmaster` a on a.`TrnasID` = `machine_master`.operator1
                   left join `accountmaster` b on b.`TrnasID` = `machine_master`.operator2
                   left join `accountmaster` c on c.`TrnasID` = `machine_master`.operator3
                   WHERE IFNULL(`machine_master`.`beam_no`,'') <> ''
                   order by `machine_master`.`beam_no`;"
            Dim dSet As DataSet = _Services.ExecuteQuery(sqlSTR, _CONN)
            If dSet.Tables(0).Rows.Count > 0 Then
                LabelControl8.Text = "Existed Products from Master [ " + dSet.Tables(0).Rows.Count.ToString + " product(s) found ]"
                If Not _EDITMODE Then btnSelect.Visible = True
            Else
                LabelControl8.Text = "Existed Products from Master [ There are no products! ]"
                If Not _EDITMODE Then btnSelect.Visible = False
            End If
            ' Detaching the data source and resetting the rows inside BeginUpdate/EndUpdate
            ' rebuilds the grid once from the new table.
            With flxProducts
                .DataSource = Nothing
                .BeginUpdate()
                .Rows.Count = 1
                .DataSource = dSet.Tables(0)
                .EndUpdate()
                .Cols("TRNASID").Visible = False
                .Cols("beam_no").Width = 100
                .Cols("beam_no").Caption = "Beam No"
                .Cols("design_no").Width = 100
                .Cols("design_no").Caption = "Design No"
                .Cols("machine_no").Width = 100
                .Cols("machine_no").Caption = "Machine No"

                .Cols("quality").Width = 100
                .Cols("quality").Caption = "Quality"
                .Cols("total_shift_prod").Width = 100
                .Cols("total_shift_prod").Caption = "Total Shift Prod"
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadProductMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Loads a record into the entry fields and switches to edit mode; mrow must be a data row (≥
    ''' 1), otherwise add mode is restored with a warning. The Tag and name come from mrow. The
    ''' remaining fields come from the row that FindRow locates by the TRNASID of the grid's
    ''' currently highlighted row.
    ''' </summary>
    Private Sub SelectExistedProduct(mrow As Integer)
        Dim rno As Integer = mrow
        ' Read before the Try, from flxProducts.Row rather than mrow.
        Dim CurrentCode As Integer = Val(flxProducts.GetDataDisplay(flxProducts.Row, "TRNASID"))
        Try
            If rno >= 1 Then
                ' The flag must be set before txtProduct.Text changes. That way TextChanged takes
                ' the duplicate-check branch instead of generating a new code over the loaded one.
                _EDITMODE = True
                lblNewType.Text = "Add New Product - Edit"
                With flxProducts
                    ' The Tag is set before the Text, so the duplicate check triggered by the text
                    ' change can exclude this record's own id.
                    txtProduct.Tag = Val(.GetDataDisplay(rno, "TRNASID"))
                    txtProduct.Text = .GetDataDisplay(rno, "ITEMNAME")
                    ' rno is replaced here: it becomes the first row, searching from 1, whose
                    ' TRNASID text equals CurrentCode. So ITCODE, CUT, RATE and PER follow the
                    ' highlighted row, not necessarily mrow.
                    rno = flxProducts.FindRow(CurrentCode.ToString, 1, flxProducts.Cols("TRNASID").Index, False, True, False)
                    txtCode.Text = .GetDataDisplay(rno, "ITCODE")
                    ''---------------can not be blank on edit mode
                    If (txtCode.Text.Trim.Length = 0) Then
                        ' An empty stored code is replaced with a generated one, with its number
                        ' kept in txtCode.Tag as in add mode.
                        Dim NewCode As Integer = 0
                        txtCode.Text = _COMNFUNC.GenerateItemCode(txtProduct.Text, NewCode, _CONN)
                        txtCode.Tag = NewCode
                    End If
                    txtCut.Text = Val(flxProducts.GetDataDisplay(rno, "CUT"))
                    txtRate.Text = Val(.GetDataDisplay(rno, "RATE"))
                    ' Selects the combo entry matching the stored PER text.
                    _COMNFUNC.SetComboSelectedIndex(CMB_PER, .GetDataDisplay(rno, "PER"), False)
                    btnSave.Text = "Update [Ctrl+S]"
                    btnSelect.Text = "Cancel [F8]"
                    flxProducts.Select()
                End With
            Else
                lblNewType.Text = "Add New Product"
                _EDITMODE = False
                btnSave.Text = "Save [Ctrl+S]"
                btnSelect.Text = "Select [F8]"
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid product data row selection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SelectExistedProduct]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking a data row copies its ITEMNAME into txtProduct, which runs TextChanged, and
    ''' then runs CheckExisted on that name. Clicks on the header row are ignored.
    ''' </summary>
    Private Sub flxProducts_DoubleClick(sender As Object, e As EventArgs) Handles flxProducts.DoubleClick
        If Me.flxProducts.Row < 1 Then Exit Sub
        txtProduct.Text = flxProducts.GetDataDisplay(flxProducts.Row, "ITEMNAME")
        CheckExisted()
    End Sub

    ''' <summary>
    ''' The button's caption decides the action. "Select [F8]" picks the highlighted product like a
    ''' double-click; any other caption (the "Cancel [F8]" set by SelectExistedProduct) leaves edit
    ''' mode and clears the entry.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        If btnSelect.Text = "Select [F8]" Then
            If Me.flxProducts.Row < 1 Then Exit Sub
            txtProduct.Text = flxProducts.GetDataDisplay(flxProducts.Row, "ITEMNAME")
            CheckExisted()
        Else
            ' Edit mode is switched off before the text is cleared, so TextChanged takes its
            ' add-mode empty-text branch and resets the Save/Select buttons.
            _EDITMODE = False
            lblNewType.Text = "Add New Product"
            txtProduct.Tag = 0
            txtProduct.Text = ""
            btnSave.Text = "Save [Ctrl+S]"
            btnSelect.Text = "Select [F8]"
            txtProduct.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Looks up the trimmed txtProduct text in the ITEMNAME column of flxProducts and passes the
    ''' matching row back through foundRow. Returns True only when that row has a non-zero TRNASID.
    ''' Without an ITEMNAME column, foundRow keeps the caller's value (0 from CheckExisted), so the
    ''' result is False.
    ''' </summary>
    Private Function IsItemExisted(ByRef foundRow As Integer) As Boolean
        Dim rtnVal As Boolean = True
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim itemID As Integer = 0
        Try
            With Me.flxProducts
                ' The beams that LoadProductMaster binds have no ITEMNAME column, so no product is
                ' found among them.
                If .Cols.Contains("ITEMNAME") Then foundRow = .FindRow(txtProduct.Text.Trim, 1, .Cols("ITEMNAME").Index, False, True, False)
                ' A row number of 0 or less means no match, and itemID stays 0.
                If (foundRow > 0) Then
                    itemID = Val(.GetDataDisplay(foundRow, "TRNASID"))
                End If
            End With
            If (itemID = 0) Then
                rtnVal = False
            Else
                ' Both listed modes count as existing; any other _ListerType keeps the initial
                ' True.
                Select Case _ListerType
                    Case Enumerations.ProductManageMode.[short]
                        rtnVal = True
                    Case Enumerations.ProductManageMode.PartyWise
                        rtnVal = True
                End Select
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsItemExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try

        Return rtnVal
    End Function
    ''' <summary>
    ''' Saves the entry through the DataSaver call for the current _ListerType; Val turns the
    ''' numeric boxes into numbers, so "12.5x" gives 12.5 and "" gives 0. On success, the saved name
    ''' becomes the search text, the form returns to the search tab, and the search runs once more.
    ''' The explicit call refreshes the list even when the text is unchanged.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Select Case _ListerType
            Case Enumerations.ProductManageMode.[short]
                ' The short-mode save counts as successful only when it returns a value greater
                ' than 0; the party-wise path below tests its result as a Boolean.
                If _comndataserver.SaveShortProductMaster(txtProduct.Text, Val(txtRate.Text), Val(txtCut.Text), CMB_PER.Text, txtCode.Text, _RateType, Val(txtCode.Tag), _CONN) > 0 Then
                    txtSearch.Text = txtProduct.Text
                    btnBack.PerformClick()
                    SearchText()
                End If

            Case Enumerations.ProductManageMode.PartyWise
                If _comndataserver.ManagePartyWiseItem(Val(txtProduct.Tag), _PARTY_GRP_ID, _PARTYID, txtProduct.Text.Trim, Val(txtRate.Text), Val(txtCut.Text), CMB_PER.Text, txtCode.Text, Val(txtDisPerc.Text), _COMPANYID, _RateType, Val(txtCode.Tag), _CONN) Then
                    txtSearch.Text = txtProduct.Text
                    btnBack.PerformClick()
                    SearchText()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Runs the existence check each time focus leaves txtProduct; the event is never cancelled, so
    ''' focus always moves on.
    ''' </summary>
    Private Sub txtProduct_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtProduct.Validating
        CheckExisted()
    End Sub
    ''' <summary>
    ''' Outside edit mode, a name found in flxProducts is loaded for editing, and focus returns to
    ''' txtProduct. If it is not found, the Tag is reset to 0 and Save keeps its add caption. In
    ''' edit mode nothing happens and False is returned; callers ignore the result.
    ''' </summary>
    Private Function CheckExisted() As Boolean
        Dim rtnVal As Boolean = False
        Dim foundRow As Integer = 0
        Try
            If Not _EDITMODE Then
                rtnVal = IsItemExisted(foundRow)
                If rtnVal Then
                    Select Case _ListerType
                        Case Enumerations.ProductManageMode.[short]
                            SelectExistedProduct(foundRow)
                        Case Enumerations.ProductManageMode.PartyWise
                            SelectExistedProduct(foundRow)
                    End Select
                    txtProduct.Focus()
                Else
                    txtProduct.Tag = 0
                    btnSave.Text = "Save [Ctrl+S]"
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return rtnVal
    End Function

    ''' <summary>
    ''' One handler for the cut, rate and discount boxes: selecting all the text on entry lets
    ''' typing replace the old value.
    ''' </summary>
    Private Sub txtCut_Enter(sender As Object, e As EventArgs) Handles txtCut.Enter, txtRate.Enter, txtDisPerc.Enter
        With DirectCast(sender, TextEdit)
            .SelectAll()
        End With
    End Sub
#End Region
End Class
