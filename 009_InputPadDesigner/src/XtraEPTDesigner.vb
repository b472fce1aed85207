' Lets a user design an entry pad template: one grid row per column of the btrans table, read from
' its schema, where the user sets a caption, widths, a formula and flags, while a second grid
' previews the chosen columns in order. Checking SHOW on a row appends its caption to the preview.
' The preview's column positions become each row's ColumnNo, and dragging or resizing preview
' columns writes the order and width back to the design grid. Header-level options come from
' commented inputdesign_master columns, are held in dTbleProperties and are edited in a separate
' properties dialog. The constructor opens the shared connection before XShow sets the grid
' layout, loads properties and schema rows, and optionally opens an existing template. Saving
' writes one master row through a stored procedure and rebuilds the child rows from the checked
' grid rows.
Imports DevExpress.Utils
Imports C1.Win
Imports RaldaDor.Services
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
''' <summary>
''' The button captions of BtnSave and BtnClose double as mode flags: BtnSave_Click and
''' BtnClose_Click branch on their exact texts, so any caption change must be made in every place
''' that sets or compares them.
''' </summary>
Public Class XtraEPTDesigner
#Region "Varible Declaration"
    ''' <summary>
    ''' Column indexes of the design grid _flex, one field per column. All are zero until
    ''' SetControls assigns 0 to 18, and the declaration order does not follow the indexes (Formula
    ''' is 6, colType is 7), so read the assignments rather than this list.
    ''' </summary>
    Public Structure FlxCol
        Public SrNo As Integer
        Public FiledName As Integer
        Public DBFiledName As Integer
        Public ColumnText As Integer
        Public ColWidth_800 As Integer
        Public ColWidth As Integer
        Public ShowCol As Integer
        Public ShowSum As Integer
        Public Editable As Integer
        Public Formula As Integer
        Public colcmbo As Integer
        Public Decimals As Integer
        Public DataType As Integer
        Public ColumnNo As Integer
        Public Fixed As Integer
        Public DBFormula As Integer
        Public ShowInBill As Integer
        Public colType As Integer
        Public skip As Integer
    End Structure
    ''' <summary>
    ''' Opened in the constructor and used by every query, stored procedure call and the manual
    ''' transaction in SaveChildData; CloseMe disposes it.
    ''' </summary>
    Dim Mysqlconn As MySqlConnection
    ''' <summary>
    ''' Built from the database name; supplies the connection string, schema reads, ID lookups and
    ''' plain queries used throughout.
    ''' </summary>
    Dim Service As Fetch
    ''' <summary>
    ''' Filled by SetFlexGridAppearance and painted onto the FiledName and DBFiledName columns.
    ''' _flex_BeforeEdit cancels edits in any column whose display back color equals it, so this
    ''' color is what makes those columns read-only.
    ''' </summary>
    Dim GrdBckColor As Color
    ''' <summary>
    ''' Shared index table. SetControls must run before any grid access; otherwise every FlxCols
    ''' member reads 0 and all code would address the SR.NO column.
    ''' </summary>
    Dim FlxCols As FlxCol
    ''' <summary>
    ''' Set by SetNaturCode from the company's nature row and sent as pnaturecode on insert and
    ''' update; stays 0 when no row is found.
    ''' </summary>
    Dim COMPANY_NATURE_CODE As Integer = 0
    ''' <summary>
    ''' Master-level options: one row per commented inputdesign_master column, with pField as the
    ''' column name, pValue as the current choice and drpItems as the choices text. On save each row
    ''' becomes a stored procedure parameter named p plus pField.
    ''' </summary>
    Dim dTbleProperties As New DataTable
    ''' <summary>
    ''' Company whose nature code is looked up and which is stored on a newly inserted master row.
    ''' </summary>
    Dim _companyid As Integer = 0
    ''' <summary>
    ''' True while an existing template is loaded; it stops GetAllExistedEPTs and LoadEpt from
    ''' running and enables Ctrl+Delete.
    ''' </summary>
    Dim _EditMode As Boolean = False
    Private FirstLoading As Boolean = False
#End Region

    ''' <summary>
    ''' Opens the connection at construction so XShow and every later step can use it. If opening
    ''' fails, the message is shown and CloseMe tears the form down.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        FirstLoading = True

        'creates the connection string and instantiates an object of fetch class
        Service = New Fetch(databasename)
        Try
            Mysqlconn = New MySqlConnection(Service.GetConnectionString)
            Mysqlconn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Entry point after construction, and the order matters. SetControls sets the FlxCols indexes
    ''' and grid layout that every later step uses, and a False from it closes the form instead of
    ''' showing it. LoadSchema creates the rows that LoadEPTMaster matches stored fields against. A
    ''' non-blank EPTName opens that template in edit mode.
    ''' </summary>
    Public Sub XShow(ByVal parent As Form, ByVal companyid As Integer, Optional ByVal EPTName As String = "")
        Me.MdiParent = parent
        Me.Text = "Entry Pad Designer"
        _companyid = companyid
        If SetControls() = True Then
            SetNaturCode()
            GetAllExistedEPTs()
            SetPropertyDataTable()
            LoadSchema()
            If EPTName.Trim.Length > 0 Then
                LoadEPTMaster(Service.GetEPTID(EPTName, Mysqlconn))
            End If
            Me.Show()
            ' Runs after Show so the Formula column is sized against the grid's displayed width.
            AdjustGridColumn()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Shared teardown for connection failure, SetControls failure and FormClosing. The Finally
    ''' block runs even when Dispose throws, so the connection is still disposed unless its state is
    ''' already Closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Service = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(Mysqlconn) Then
                If Not Mysqlconn.State = ConnectionState.Closed Then Mysqlconn.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds both grids and returns True only if every step ran; any exception is shown and
    ''' returns False, which makes XShow close the form.
    ''' </summary>
    Private Function SetControls() As Boolean
        SetControls = False
        Try
            Service.SetFlexGridAppearance(Me, GrdBckColor, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            HLinkSaveAs.Enabled = False
            ' Indexes must stay unique and within 0 to 18, matching Cols.Count = 19 below. Adding
            ' a grid column means a new field, a new index and a larger count.
            With FlxCols
                .SrNo = 0
                .FiledName = 1
                .DBFiledName = 2
                .ColumnText = 3
                .ColWidth_800 = 4
                .ColWidth = 5
                .Formula = 6
                .colType = 7
                .Decimals = 8
                .colcmbo = 9
                .ShowSum = 10
                .Editable = 11
                .skip = 12
                .ShowInBill = 13
                .ShowCol = 14
                .DataType = 15
                .ColumnNo = 16
                .Fixed = 17
                .DBFormula = 18
            End With
            With _flex
                .AllowEditing = True
                ' Forty rows are only a placeholder; LoadSchema resets the count to the header row
                ' and adds one row per schema field.
                .Rows.Count = 40
                .Rows.Fixed = 1
                .Cols.Count = 19
                .Cols.Fixed = 1
                .ShowCellLabels = True
                .Rows(0).StyleFixedNew.WordWrap = True
                .Rows(0).Height = 50
                .Cols(FlxCols.SrNo).Name = "SrNo"
                .Cols(FlxCols.FiledName).Name = "FiledName"
                .Cols(FlxCols.DBFiledName).Name = "DBFiledName"
                .Cols(FlxCols.ColumnText).Name = "ColumnText"
                .Cols(FlxCols.ColWidth_800).Name = "ColWidth_800"
                .Cols(FlxCols.ColWidth).Name = "ColWidth"
                .Cols(FlxCols.ShowSum).Name = "ShowSum"
                .Cols(FlxCols.Formula).Name = "Formula"
                .Cols(FlxCols.colcmbo).Name = "ColCombo"
                .Cols(FlxCols.Decimals).Name = "Decimals"
                .Cols(FlxCols.Editable).Name = "Editable"
                .Cols(FlxCols.skip).Name = "Skip"
                .Cols(FlxCols.ShowCol).Name = "ShowCol"
                .Cols(FlxCols.DataType).Name = "DataType"
                .Cols(FlxCols.ColumnNo).Name = "ColumnNo"
                .Cols(FlxCols.Fixed).Name = "Fixed"
                .Cols(FlxCols.DBFormula).Name = "DBFormula"
                .Cols(FlxCols.ShowInBill).Name = "ShowInBill"
                .Cols(FlxCols.colType).Name = "colType"
                .Item(0, FlxCols.SrNo) = "SR.NO"
                .Item(0, FlxCols.FiledName) = "FIELD DESCRIPTION"
                .Item(0, FlxCols.ColumnText) = "COLUMN TEXT"
                .Item(0, FlxCols.DBFiledName) = "DB FIELD"
                .Item(0, FlxCols.ColWidth_800) = "WIDTH 800X600"
                .Item(0, FlxCols.ColWidth) = "COLUMN WIDTH"
                .Item(0, FlxCols.Formula) = "FORMULA"
                .Item(0, FlxCols.colcmbo) = "LIST"
                .Item(0, FlxCols.Decimals) = "DECIMAL"
                .Item(0, FlxCols.ShowSum) = "SUM"
                .Item(0, FlxCols.Editable) = "EDIT"
                .Item(0, FlxCols.skip) = "SKIP"
                .Item(0, FlxCols.ShowCol) = "SHOW"
                .Item(0, FlxCols.DataType) = "DATATYPE"
                .Item(0, FlxCols.ColumnNo) = "COLNO"
                .Item(0, FlxCols.Fixed) = "FIXED"
                .Item(0, FlxCols.DBFormula) = "DB FORMULA"
                .Item(0, FlxCols.ShowInBill) = "SHOW IN SUB-LISTER"
                .Item(0, FlxCols.colType) = "COLUMN TYPE"
                .Cols(FlxCols.SrNo).Width = 50
                .Cols(FlxCols.FiledName).Width = 250
                .Cols(FlxCols.DBFiledName).Width = 110
                .Cols(FlxCols.ColumnText).Width = 130
                .Cols(FlxCols.ColWidth).Width = 80
                .Cols(FlxCols.ShowSum).Width = 60
                ' Width 0 here; AdjustGridColumn later gives Formula all remaining width.
                .Cols(FlxCols.Formula).Width = 0
                .Cols(FlxCols.colcmbo).Width = 50
                .Cols(FlxCols.Decimals).Width = 75
                .Cols(FlxCols.Editable).Width = 50
                .Cols(FlxCols.skip).Width = 50
                .Cols(FlxCols.ShowCol).Width = 60
                .Cols(FlxCols.ShowInBill).Width = 90
                ' Hidden columns still hold the values that SaveChildData writes and
                ' LoadEPTChildEntries reads back, so they must stay in the grid.
                .Cols(FlxCols.DBFiledName).Visible = False
                .Cols(FlxCols.DataType).Visible = False
                .Cols(FlxCols.ColumnNo).Visible = False
                .Cols(FlxCols.DBFormula).Visible = False
                .Cols(FlxCols.Fixed).Visible = False
                .Cols(FlxCols.ColWidth_800).Visible = False
                .Cols(FlxCols.ColWidth_800).DataType = GetType(Double)
                .Cols(FlxCols.ColWidth).DataType = GetType(Double)
                .Cols(FlxCols.ColWidth).Format = "0.00"
                .Cols(FlxCols.ColumnNo).DataType = GetType(Integer)
                .Cols(FlxCols.DBFormula).DataType = GetType(String)
                .Cols(FlxCols.Decimals).DataType = GetType(Integer)
                ' Boolean columns render as check boxes; the code reads and sets them through
                ' GetCellCheck and SetCellCheck rather than through cell values.
                .Cols(FlxCols.ShowCol).DataType = GetType(Boolean)
                .Cols(FlxCols.colcmbo).DataType = GetType(Boolean)
                .Cols(FlxCols.ShowInBill).DataType = GetType(Boolean)
                .Cols(FlxCols.ShowSum).DataType = GetType(Boolean)
                .Cols(FlxCols.Editable).DataType = GetType(Boolean)
                .Cols(FlxCols.skip).DataType = GetType(Boolean)
                ' This back color is what _flex_BeforeEdit tests to block editing these two
                ' columns.
                .Cols(FlxCols.FiledName).StyleNew.BackColor = GrdBckColor
                .Cols(FlxCols.DBFiledName).StyleNew.BackColor = GrdBckColor
                ' Offered for every row here, but LoadSchema clears the list on each row whose
                ' type is not double, and BeforeEdit also blocks the cell on those rows.
                .Cols(FlxCols.Decimals).ComboList = "0|1|2|3|4|5|6"
                ' The first entry is a single space meaning no type; SaveChildData trims the
                ' displayed text, so it is stored as an empty string.
                .Cols(FlxCols.colType).ComboList = " |Auto Fill|Party Auto Fill"
                ' An ellipsis ComboList gives each Formula cell a button that raises
                ' CellButtonClick, where the formula editor opens.
                .Cols(FlxCols.Formula).ComboList = "..."
            End With
            ' Read-only preview. Only header row 0 matters: it holds the caption of each shown
            ' field in display order, and the other rows are just visual space. Column 0 is the
            ' fixed SR.NO column, so the first shown field sits at index 1.
            With _flxPreview
                .AllowEditing = False
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Both
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .ShowCellLabels = True
                .Rows.Count = 15
                .Rows.Fixed = 1
                .Cols.Count = 1
                .Cols.Fixed = 1
                .Item(0, 0) = "SR.NO"
                .Cols(0).Width = 50
            End With
            ' Clears the placeholder rows and builds the property table before the schema is
            ' loaded.
            ClearData()
            SetControls = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetControls]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Gives the Formula column whatever width the other visible columns leave, minus a 130-pixel
    ''' margin. Example: a grid 1400 wide whose other visible columns total 1015 gets a Formula
    ''' width of 255. Hidden columns are not counted, which is why TSShowField_Toggled calls this
    ''' again after showing or hiding DB FIELD.
    ''' </summary>
    Private Sub AdjustGridColumn()
        Dim mWdth As Integer = 0
        Try
            With _flex
                For c As Integer = 0 To .Cols.Count - 1
                    If .Cols(c).Visible Then If c <> FlxCols.Formula Then mWdth += .Cols(c).Width
                Next
                .Cols(FlxCols.Formula).Width = .Width - mWdth - 130
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[AdjustGridColumn]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts are Ctrl+T for properties, Ctrl+S to save, Ctrl+W to show or hide the DB
    ''' field column, F9 to close or cancel, and Ctrl+Shift+S for save-as. Each test pins every
    ''' modifier, so Ctrl+Shift+S does not also fire Ctrl+S. Save and close go through PerformClick,
    ''' so the checks in the button handlers still apply.
    ''' </summary>
    Private Sub XtraEPTDesigner_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.T Then ShowPropertyWindow()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then BtnSave.PerformClick()
        ' Flipping the switch raises Toggled, which does the actual column change.
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.W Then TSShowField.IsOn = Not TSShowField.IsOn
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BtnClose.PerformClick()
        If e.Control = True And e.Shift = True And e.Alt = False And e.KeyCode = Keys.S Then SaveAs()
        ' Delete only applies to a loaded template, whose ID is held in Cmb_PadName.Tag. The
        ' master row is removed first, and the children only after that succeeds; the form closes
        ' only when both statements report success.
        If _EditMode = True Then
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then
                If XtraMessageBox.Show("Are you sure you want to remove this EPT?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If Service.ExecuteQuery("delete from inputdesign_master where trnasid=" & Val(Cmb_PadName.Tag) & ";", True, Mysqlconn) = True Then
                        If Service.ExecuteQuery("delete from inputdesign_child where mastertransid=" & Val(Cmb_PadName.Tag) & ";", True, Mysqlconn) = True Then
                            XtraMessageBox.Show("EPT has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub XtraEPTDesigner_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' The button text doubles as the mode. With 'Close [F9]', no template is loaded and the form
    ''' closes. 'Cancel [F9]' is set when a template is loaded, and clicking it abandons that
    ''' template and returns to a blank new design. The compared text must match the one set in
    ''' LoadEPTChildEntries exactly.
    ''' </summary>
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        If BtnClose.Text = "Close [F9]" Then
            Me.Close()
        Else
            _EditMode = False
            ' Keeps only the fixed SR.NO column, dropping every previewed field.
            _flxPreview.Cols.Count = 1
            BtnClose.Text = "Close [F9]"
            BtnSave.Text = "Save [Ctrl+S]"
            Cmb_PadName.Text = ""
            ' Tag 0 means a new design: the duplicate-name check in BtnSave_Click then excludes no
            ' existing row.
            Cmb_PadName.Tag = 0
            HLinkSaveAs.Enabled = False
            Cmb_PadName.Focus()
            ClearData()
        End If
    End Sub

    ''' <summary>
    ''' Resets the per-row design values while keeping the rows themselves, with their schema field,
    ''' data type and description, then rebuilds dTbleProperties with its defaults. Redraw is off
    ''' during the loop so the grid does not repaint on each cell change.
    ''' </summary>
    Private Sub ClearData()
        Try
            With _flex
                .Redraw = False
                For r As Integer = 1 To .Rows.Count - 1
                    .SetCellCheck(r, FlxCols.ShowCol, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .SetCellCheck(r, FlxCols.ShowInBill, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .SetCellCheck(r, FlxCols.ShowSum, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .SetCellCheck(r, FlxCols.Editable, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .SetCellCheck(r, FlxCols.colcmbo, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .SetCellCheck(r, FlxCols.skip, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .Item(r, FlxCols.Formula) = ""
                    .Item(r, FlxCols.DBFormula) = ""
                    .Item(r, FlxCols.Decimals) = ""
                    ' Fixed rows keep their caption, which LoadSchema took from the schema
                    ' description.
                    If Val(.Item(r, FlxCols.Fixed)) = 0 Then .Item(r, FlxCols.ColumnText) = ""
                    .Item(r, FlxCols.ColumnNo) = 0
                    .Item(r, FlxCols.ColWidth_800) = 50
                    .Item(r, FlxCols.ColWidth) = 60
                    .Item(r, FlxCols.colType) = ""
                Next
                .Redraw = True
                ' Property values return to the schema defaults as well, so a cancelled edit keeps
                ' none of the loaded template's options.
                SetPropertyDataTable()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ClearData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "EPTMaster"

    ''' <summary>
    ''' Rebuilds the property table from the inputdesign_master schema. Reset drops both rows and
    ''' columns, so each call starts clean. Only columns whose description contains a colon become
    ''' properties. The description splits as name:comment:items, so 'A:B:C' gives pName 'A',
    ''' pComment 'B' and drpItems 'C' uppercased; any part after the third is ignored.
    ''' </summary>
    Private Sub SetPropertyDataTable()
        Dim row As DataRow = Nothing
        Dim arrItems() As String
        Try
            With dTbleProperties
                .Reset()
                .Columns.Add("pName", GetType(String))
                .Columns.Add("pValue", GetType(String))
                .Columns.Add("pComment", GetType(String))
                .Columns.Add("pField", GetType(String))
                .Columns.Add("drpItems", GetType(String))
                For Each sRow As DataRow In Service.GetSchema("inputdesign_master", Mysqlconn.Database, Mysqlconn).Tables(0).Rows
                    If Not sRow("FieldDesc") = "" Then
                        If sRow("FieldDesc").ToString.Contains(":") Then
                            row = .NewRow
                            ' With a single colon there is no third part, so arrItems(2) throws
                            ' and the Catch reports it, keeping only the rows added before that
                            ' column.
                            arrItems = sRow("FieldDesc").ToString.Split(":")
                            row("pName") = arrItems(0).Trim
                            row("pComment") = arrItems(1).Trim
                            ' Uppercased column name; it is the key UpdatePropertyDataSource
                            ' matches on and, with a 'p' prefix, the stored procedure parameter
                            ' name on save.
                            row("pField") = sRow("ColName").ToString.ToUpper
                            row("drpItems") = arrItems(2).Trim.ToUpper
                            ' Defaults map as follows: empty or "0" becomes NO, "1" becomes YES,
                            ' and anything else is kept uppercased. MariaDB reports a text default
                            ' quoted ('0'), MySQL bare (0); the quotes are dropped.
                            Select Case sRow("ColDefault").ToString.Trim("'"c)
                                Case "", "0" : row("pValue") = "NO"
                                Case "1" : row("pValue") = "YES"
                                Case Else : row("pValue") = sRow("ColDefault").ToString.Trim("'"c).Trim.ToUpper
                            End Select
                            .Rows.Add(row)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetPropertyDataTable]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            row = Nothing
            arrItems = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Sets pValue, trimmed and uppercased, on the first row whose pField equals pfield ignoring
    ''' case. Names with no property row are ignored, which lets LoadEPTMaster pass every master
    ''' column, including ones that are not properties.
    ''' </summary>
    Private Sub UpdatePropertyDataSource(ByVal pfield As String, ByVal pValue As String)
        Try
            For Each irow As DataRow In dTbleProperties.Rows
                If irow("pField").ToString.ToUpper = pfield.ToUpper Then
                    irow("pValue") = pValue.Trim.ToUpper
                    ' Keeps each row's state Unchanged after the edit.
                    dTbleProperties.AcceptChanges()
                    Exit For
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[UpdatePropertyDataSource]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Hands dTbleProperties to the properties dialog through ProPageMeta. Only when LoadMe returns
    ''' True is each returned pValue copied back by field name, through UpdatePropertyDataSource,
    ''' which trims and uppercases it.
    ''' </summary>
    Private Sub LoadPropertyPage()
        Dim PROMETA As New ProPageMeta
        Try
            Cursor = Cursors.WaitCursor
            PROMETA.SetEPTDataSource = dTbleProperties
            With New XtraProperties
                If .LoadMe(Me.MdiParent, Cmb_PadName.Text, PROMETA) Then
                    For Each Irow As DataRow In PROMETA.GetEPTDataSource.Rows
                        UpdatePropertyDataSource(Irow("pField"), Irow("pValue"))
                    Next
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPropertyPage]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the DB FIELD column, then resizes Formula to fill the changed space.
    ''' </summary>
    Private Sub TSShowField_Toggled(sender As Object, e As EventArgs) Handles TSShowField.Toggled
        _flex.Cols(FlxCols.DBFiledName).Visible = TSShowField.IsOn
        AdjustGridColumn()
    End Sub

    Private Sub ShowPropertyWindow()
        LoadPropertyPage()
    End Sub

    Private Sub HLinkProperties_Click(sender As Object, e As EventArgs) Handles HLinkProperties.Click
        ShowPropertyWindow()
    End Sub

    Private Sub SaveAs()

    End Sub

    ''' <summary>
    ''' Looks up the company's nature code; with several rows the last TrnasID wins, and with none
    ''' the code stays 0.
    ''' </summary>
    Private Sub SetNaturCode()
        Try
            For Each irow As DataRow In Service.GetCompanyNatureCode(_companyid, Mysqlconn).Rows
                COMPANY_NATURE_CODE = irow("TrnasID")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SetNaturCode]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the name dropdown with every saved template name and does nothing while a template is
    ''' loaded. BeginUpdate and EndUpdate bracket the refill; with no templates the combo text is
    ''' cleared as well.
    ''' </summary>
    Private Sub GetAllExistedEPTs()
        If _EditMode = True Then Exit Sub
        Dim dt As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            dt = Service.GetEntryPadTemplates(Mysqlconn)
            With Cmb_PadName
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each irow As DataRow In dt.Rows
                    .Properties.Items.Add(irow("PadName"))
                Next
                If .Properties.Items.Count > 0 Then
                Else
                    .Text = ""
                End If
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetAllExistedEPTs]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Btrans"

    ''' <summary>
    ''' Adds one design row per btrans column, across every table the schema call returns, after
    ''' dropping all rows but the header. The last character of the column description is a marker:
    ''' '*' hides the field, 'F' makes a fixed field whose caption comes from the description, and
    ''' anything else gives a free field with an empty caption. The SUM, LIST and DECIMAL cells are
    ''' set up from the first three letters of the data type.
    ''' </summary>
    Private Sub LoadSchema()
        Dim sSchema As DataSet = Service.GetSchema("btrans", Mysqlconn.Database, Mysqlconn)
        Dim Scht As DataTable = Nothing
        Dim sRow As DataRow = Nothing
        Dim ind As C1.Win.C1FlexGrid.Row
        Dim selRange As C1.Win.C1FlexGrid.CellRange
        Try
            With _flex
                .Rows.Count = 1
                .Redraw = False
                For Each Scht In sSchema.Tables
                    For Each sRow In Scht.Rows
                        ' Mid needs a start of at least 1, so an empty description raises here and
                        ' the Catch stops loading at that field.
                        If Not Mid(sRow("FieldDesc"), sRow("FieldDesc").ToString.Length, 1) = "*" Then
                            ind = .Rows.Add
                            ' Rows 1 to 9 get two-digit serials, so 7 becomes '07'; 10 and above
                            ' are shown as they are.
                            .Item(ind.Index, FlxCols.SrNo) = IIf(ind.Index <= 9, "0" & ind.Index, ind.Index)
                            If Mid(sRow("FieldDesc"), sRow("FieldDesc").ToString.Length, 1) = "F" Then
                                ' Proper case is applied first, then the trailing marker is cut
                                ' off: 'item nameF' becomes 'Item Namef' and then 'Item Name',
                                ' with the caption 'ITEM NAME'.
                                .Item(ind.Index, FlxCols.FiledName) = Mid(StrConv(sRow("FieldDesc"), VbStrConv.ProperCase), 1, sRow("FieldDesc").ToString.Length - 1)
                                .Item(ind.Index, FlxCols.ColumnText) = .Item(ind.Index, FlxCols.FiledName).ToString.ToUpper
                                .Item(ind.Index, FlxCols.Fixed) = "1"
                            Else
                                .Item(ind.Index, FlxCols.FiledName) = StrConv(sRow("FieldDesc"), VbStrConv.ProperCase)
                                .Item(ind.Index, FlxCols.ColumnText) = ""
                                .Item(ind.Index, FlxCols.Fixed) = "0"
                            End If
                            .Item(ind.Index, FlxCols.ColWidth_800) = "50"
                            .Item(ind.Index, FlxCols.ColWidth) = "60"
                            .Item(ind.Index, FlxCols.DataType) = sRow("DataType")
                            .Item(ind.Index, FlxCols.DBFiledName) = sRow("ColName")
                            .Item(ind.Index, FlxCols.ColumnNo) = ""
                            .SetCellCheck(ind.Index, FlxCols.ShowCol, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            .SetCellCheck(ind.Index, FlxCols.Editable, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            .SetCellCheck(ind.Index, FlxCols.skip, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            .SetCellCheck(ind.Index, FlxCols.ShowInBill, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            ' Only int and double rows get SUM set to Unchecked here; rows of
                            ' other types are left untouched by this step.
                            If Mid(sRow("DataType").ToString.ToUpper, 1, 3) = "int".ToUpper Or _
                            Mid(sRow("DataType").ToString.ToUpper, 1, 3) = "dou".ToUpper Then
                                .SetCellCheck(ind.Index, FlxCols.ShowSum, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            End If
                            If Mid(sRow("DataType").ToString.ToUpper, 1, 3) = "int".ToUpper Or _
                            Mid(sRow("DataType").ToString.ToUpper, 1, 3) = "dou".ToUpper Or _
                            Mid(sRow("DataType").ToString.ToUpper, 1, 3) = "tin".ToUpper Then
                                .Cols(FlxCols.Formula).ComboList = "..."
                            End If
                            ' The DECIMAL list is removed from the cell, not the column, for every
                            ' non-double row, so only double rows keep the 0 to 6 list.
                            If Mid(sRow("DataType").ToString.ToUpper, 1, 3) <> "dou".ToUpper Then
                                selRange = .GetCellRange(ind.Index, FlxCols.Decimals)
                                selRange.StyleNew.ComboList = ""
                            End If
                            ' LIST applies to text types only: varchar and char rows get an
                            ' unchecked box, and all others get CheckEnum.None, which removes the
                            ' check box from the cell.
                            If Mid(sRow("DataType").ToString.ToUpper, 1, 3) = "var".ToUpper Or _
                            Mid(sRow("DataType").ToString.ToUpper, 1, 3) = "cha".ToUpper Then
                                .SetCellCheck(ind.Index, FlxCols.colcmbo, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            Else
                                .SetCellCheck(ind.Index, FlxCols.colcmbo, C1.Win.C1FlexGrid.CheckEnum.None)
                            End If
                        End If
                    Next
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadSchema]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restored in Finally so a failed load still repaints the grid.
            _flex.Redraw = True
            sSchema.Dispose()
            Scht = Nothing
            sRow = Nothing
            selRange = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Decides, cell by cell, whether editing may start. The first line blocks every column painted
    ''' with GrdBckColor, and the branches below adjust that result by column and by whether the row
    ''' is fixed. COLUMN TYPE is editable only on double, int and tinyint rows and DECIMAL only on
    ''' double rows. Clicks on FIELD DESCRIPTION move the cursor to COLUMN TEXT. Columns not named
    ''' in a branch keep the first line's result.
    ''' </summary>
    Private Sub _flex_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _flex.BeforeEdit
        e.Cancel = _flex.Cols(e.Col).StyleDisplay.BackColor = GrdBckColor
        If _flex.Rows.Count <= 1 Then Exit Sub
        ' On fixed rows the caption comes from the schema and cannot be edited, SHOW IN SUB-LISTER
        ' needs SHOW checked first, and SUM and SHOW are always allowed.
        If _flex.Item(e.Row, FlxCols.Fixed) = "1" Then
            If e.Col = FlxCols.Formula Then
            ElseIf e.Col = FlxCols.colType Then
                If Mid(_flex.Item(e.Row, FlxCols.DataType).ToString.ToUpper, 1, 3) = "DOU" Or _
                    Mid(_flex.Item(e.Row, FlxCols.DataType).ToString.ToUpper, 1, 3) = "INT" Or _
                    Mid(_flex.Item(e.Row, FlxCols.DataType).ToString.ToUpper, 1, 3) = "TIN" Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            ElseIf e.Col = FlxCols.ShowInBill Then
                If _flex.GetCellCheck(e.Row, FlxCols.ShowCol) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                Else
                    e.Cancel = True
                End If
            ElseIf e.Col = FlxCols.Decimals Then
                If Not Mid(_flex.Item(e.Row, FlxCols.DataType).ToString.ToUpper, 1, 3) = "DOU" Then
                    e.Cancel = True
                End If
            ElseIf e.Col = FlxCols.FiledName Then
                ' The color check above has already cancelled this edit; moving the current column
                ' sends the user to COLUMN TEXT.
                _flex.Col = FlxCols.ColumnText
            ElseIf e.Col = FlxCols.FiledName Then
                e.Cancel = True
            ElseIf e.Col = FlxCols.ColumnText Then
                e.Cancel = True
            ElseIf e.Col = FlxCols.ShowSum Then
                e.Cancel = False
            ElseIf e.Col = FlxCols.ShowCol Then
                e.Cancel = False
            End If
        Else
            ' On free rows COLUMN TEXT is not blocked, and SHOW IN SUB-LISTER is not tied to SHOW.
            If e.Col = FlxCols.Formula Then
            ElseIf e.Col = FlxCols.colType Then
                If Mid(_flex.Item(e.Row, FlxCols.DataType).ToString.ToUpper, 1, 3) = "DOU" Or _
                    Mid(_flex.Item(e.Row, FlxCols.DataType).ToString.ToUpper, 1, 3) = "INT" Or _
                    Mid(_flex.Item(e.Row, FlxCols.DataType).ToString.ToUpper, 1, 3) = "TIN" Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            ElseIf e.Col = FlxCols.Decimals Then
                If Not Mid(_flex.Item(e.Row, FlxCols.DataType).ToString.ToUpper, 1, 3) = "dou".ToUpper Then
                    e.Cancel = True
                End If
            ElseIf e.Col = FlxCols.FiledName Then
                _flex.Col = FlxCols.ColumnText
            ElseIf e.Col = FlxCols.FiledName Then
                e.Cancel = True
            ElseIf e.Col = FlxCols.ShowSum Then
                If _flex.GetCellCheck(e.Row, FlxCols.ShowCol) = C1.Win.C1FlexGrid.CheckEnum.Unchecked Then
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reacts to a finished edit. A COLUMN TEXT edit is checked for duplicates among all rows,
    ''' pushed to the matching preview header and uppercased. Width edits resize preview columns,
    ''' and toggling SHOW adds or removes the field in the preview.
    ''' </summary>
    Private Sub _flex_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _flex.AfterEdit
        With _flex
            If e.Col = FlxCols.ColumnText Then
                ' Captions of rows that are not shown are kept as typed: no duplicate check, no
                ' preview update and no uppercasing.
                If .GetCellCheck(e.Row, .Cols("ShowCol").Index) = C1.Win.C1FlexGrid.CheckEnum.Unchecked Then
                    Exit Sub
                End If
                For ir As Integer = 1 To .Rows.Count - 1
                    If Not ir = e.Row Then
                        If Not IsNothing(.Item(ir, e.Col)) Then
                            If Not .Item(e.Row, e.Col) = "" Then
                                ' The comparison ignores case and surrounding spaces, so 'Qty'
                                ' clashes with ' QTY'. The duplicate is blanked and the cursor
                                ' stays in the column.
                                If .Item(e.Row, e.Col).ToString.ToUpper.Trim = .Item(ir, e.Col).ToString.ToUpper.Trim Then
                                    XtraMessageBox.Show("Duplicate column text found. Refer another one.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(e.Row, e.Col) = ""
                                    .Col = e.Col
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                Next
                Try
                    ' The preview column renamed is the one at index ColumnNo minus 1, so ColumnNo
                    ' 3 renames the header at index 2. A row not in the preview matches no column,
                    ' so nothing changes.
                    For c As Integer = 0 To _flxPreview.Cols.Count - 1
                        If .Item(e.Row, FlxCols.ColumnNo) = c + 1 Then
                            _flxPreview.Item(0, c) = .Item(e.Row, FlxCols.ColumnText).ToString.ToUpper
                        End If
                    Next
                Catch ex As Exception
                    Exit Sub
                End Try
                ' Uppercasing comes last, after the duplicate test and the preview update; an
                ' exception in the preview loop exits before this step.
                .Item(e.Row, FlxCols.ColumnText) = .Item(e.Row, FlxCols.ColumnText).ToString.ToUpper
            Else
                If e.Col = FlxCols.ColWidth Then
                    Try
                        ' Re-applies widths for every shown row, not only the edited one, matching
                        ' rows to preview headers by exact caption text.
                        For ir As Integer = 1 To .Rows.Count - 1
                            For c As Integer = 0 To _flxPreview.Cols.Count - 1
                                If .Item(ir, FlxCols.ColumnText) = _flxPreview.Item(0, c) Then
                                    _flxPreview.Cols(c).Width = .Item(ir, FlxCols.ColWidth)
                                    Exit For
                                End If
                            Next
                        Next
                    Catch ex As Exception : Exit Sub : End Try
                ElseIf e.Col = FlxCols.ColWidth_800 Then
                    Try
                        For ir As Integer = 1 To .Rows.Count - 1
                            For c As Integer = 0 To _flxPreview.Cols.Count - 1
                                If .Item(ir, FlxCols.ColumnText) = _flxPreview.Item(0, c) Then
                                    ' The preview takes the 800x600 width when that column was
                                    ' edited, so it shows whichever width set was changed last.
                                    _flxPreview.Cols(c).Width = .Item(ir, FlxCols.ColWidth_800)
                                    Exit For
                                End If
                            Next
                        Next
                    Catch ex As Exception : Exit Sub : End Try
                Else
                    If e.Col = FlxCols.Formula Then
                    ElseIf e.Col = FlxCols.ShowCol Then
                        ' The row's caption and width are passed so the preview column can be
                        ' added or removed.
                        AddColumnToPreview(e.Row, FlxCols.ShowCol, .Item(e.Row, FlxCols.ColumnText), .Item(e.Row, FlxCols.ColWidth))
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds or removes a field in the preview when the SHOW column of mRow changed; calls for any
    ''' other column do nothing and return True. A row being shown needs a caption and a non-zero
    ''' width; otherwise SHOW is unchecked again, a message appears and False is returned. The
    ''' caption check means repeated calls for the same state add nothing twice, and a second
    ''' removal finds no header.
    ''' </summary>
    Private Function AddColumnToPreview(ByVal mRow As Integer, ByVal mCol As Integer, ByVal mCaption As String, ByVal mWidth As Double) As Boolean
        AddColumnToPreview = True
        Try
            With _flex
                If mCol = FlxCols.ShowCol Then
                    If .Item(mRow, FlxCols.ColumnText) = "" Then
                        .SetCellCheck(mRow, FlxCols.ShowCol, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        XtraMessageBox.Show("Invalid column text.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        AddColumnToPreview = False
                    ' A width of 0 is rejected; ClearData and LoadSchema start every row at 60.
                    ElseIf .Item(mRow, FlxCols.ColWidth) = 0 Then
                        .SetCellCheck(mRow, FlxCols.ShowCol, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        XtraMessageBox.Show("Invalid column width.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        AddColumnToPreview = False
                    End If
                    If AddColumnToPreview = True Then
                        If .GetCellCheck(mRow, mCol) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            If Not SearchColumnExisted(mCaption) Then
                                ' New fields are appended at the right, then every row is
                                ' renumbered from preview positions. Example: with SR.NO and QTY
                                ' shown, adding RATE puts it at index 2 with ColumnNo 3.
                                _flxPreview.Cols.Count += 1
                                _flxPreview.Cols(_flxPreview.Cols.Count - 1).Width = mWidth
                                _flxPreview.Item(0, _flxPreview.Cols.Count - 1) = mCaption.ToUpper
                                SetColumnNumber()
                            End If
                        Else
                            ' ColumnNo is cleared before renumbering because SetColumnNumber only
                            ' writes rows that match a header, and SUM is cleared along with it.
                            ' Example: removing QTY from SR.NO, QTY, RATE shifts RATE to index 1
                            ' and ColumnNo 2.
                            .Item(mRow, FlxCols.ColumnNo) = ""
                            .SetCellCheck(mRow, FlxCols.ShowSum, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            RemovePreviewHead(mCaption)
                            SetColumnNumber()
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[AddColumnToPreview]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' True when any preview header, SR.NO included, equals the caption ignoring case. An exception
    ''' during the scan leaves the answer False.
    ''' </summary>
    Private Function SearchColumnExisted(ByVal mCaption As String) As Boolean
        Dim bln As Boolean = False
        Try
            For c As Integer = 0 To _flxPreview.Cols.Count - 1
                If _flxPreview.Item(0, c).ToString.ToUpper = mCaption.ToUpper Then
                    bln = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return bln
    End Function

    ''' <summary>
    ''' Recomputes ColumnNo as preview index plus 1 for every row whose caption matches a header,
    ''' ignoring case. Because column 0 is SR.NO, shown fields are numbered from 2. Rows matching no
    ''' header keep their old value, and rows with no caption are skipped.
    ''' </summary>
    Private Sub SetColumnNumber()
        With _flex
            For c As Integer = 0 To _flxPreview.Cols.Count - 1
                For ir As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(ir, FlxCols.ColumnText)) Then
                        If _flxPreview.Item(0, c).ToString.ToUpper = .Item(ir, FlxCols.ColumnText).ToString.ToUpper Then
                            .Item(ir, FlxCols.ColumnNo) = c + 1
                        End If
                    End If
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Removes only the first preview column whose header matches the caption, ignoring case;
    ''' errors are swallowed, leaving the preview as it was.
    ''' </summary>
    Private Sub RemovePreviewHead(ByVal mCaption As String)
        Try
            With _flxPreview
                For ir As Integer = 0 To .Cols.Count - 1
                    If .Item(0, ir).ToString.ToUpper = mCaption.ToUpper Then
                        .Cols.Remove(ir)
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the formula editor for the row with its current display formula, or an empty string
    ''' when the cell is DBNull or Nothing. The editor returns 'stored|shown': the part before the
    ''' bar, with all spaces removed, goes to the hidden DB FORMULA column, and the part after it
    ''' goes to FORMULA. Example: 'A + B|Total' stores 'A+B' and shows 'Total'. An empty result
    ''' leaves both cells unchanged; a result without a bar makes index 1 throw, and the Catch
    ''' reports it.
    ''' </summary>
    Private Sub _flex_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _flex.CellButtonClick
        Try
            Cursor = Cursors.WaitCursor
            Dim formula As New XtraFormula
            Dim result As String
            Dim FormulaResult() As String = Nothing
            result = formula.ShowMeNow(_flex, e.Row, Mysqlconn.Database, IIf(IsDBNull(_flex.Item(e.Row, FlxCols.Formula)), "", IIf(IsNothing(_flex.Item(e.Row, FlxCols.Formula)), "", _flex.Item(e.Row, FlxCols.Formula))))
            If Not result = "" Then
                FormulaResult = result.Split("|")
                _flex.Item(e.Row, FlxCols.Formula) = FormulaResult(1)
                _flex.Item(e.Row, FlxCols.DBFormula) = FormulaResult(0).Replace(" ", "")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CellButtonClick]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs on any click, but AddColumnToPreview ignores every column except SHOW, so only clicks
    ''' on SHOW cells change the preview. Row is negative when no cell is current.
    ''' </summary>
    Private Sub _flex_Click(sender As Object, e As EventArgs) Handles _flex.Click
        If _flex.Row < 0 Then Exit Sub
        AddColumnToPreview(_flex.Row, _flex.Col, _flex.Item(_flex.Row, FlxCols.ColumnText), _flex.Item(_flex.Row, FlxCols.ColWidth))
    End Sub

    ''' <summary>
    ''' The preview's column order is the template's column order, so after a drag every row's
    ''' ColumnNo is recomputed from the new positions.
    ''' </summary>
    Private Sub _flxPreview_AfterDragColumn(sender As Object, e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles _flxPreview.AfterDragColumn
        Dim mTextKey As String = _flxPreview.Item(0, e.Col)
        SetColumnNumber()
    End Sub

    ''' <summary>
    ''' A resized preview column writes its new width back to the row with the same caption.
    ''' </summary>
    Private Sub _flxPreview_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _flxPreview.AfterResizeColumn
        SetColumnWidth(e.Col, _flxPreview.Item(0, e.Col))
    End Sub

    ''' <summary>
    ''' Copies the width of preview column mCol into COLUMN WIDTH, not the 800x600 width, of the
    ''' first row whose caption matches the header, ignoring case. Errors are swallowed, which ends
    ''' the search at that row.
    ''' </summary>
    Private Sub SetColumnWidth(ByVal mCol As Integer, ByVal mCaption As String)
        Try
            With _flex
                For ir As Integer = 1 To .Rows.Count - 1
                    If _flxPreview.Item(0, mCol).ToString.ToUpper = .Item(ir, FlxCols.ColumnText).ToString.ToUpper Then
                        .Item(ir, FlxCols.ColWidth) = _flxPreview.Cols(mCol).Width
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "EP_Master n Child entries"

    'Loads all the EP master entries with select trnasid
    Private Sub LoadEPTMaster(ByVal mTransID As Integer)
        ' Edit mode is set again below only if the master row exists.
        _EditMode = False
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim dc As DataColumn
        Try
            Cursor = Cursors.WaitCursor
            dt = Service.GetEPTMasterEntries(mTransID, Mysqlconn)
            'Master
            For Each dc In dt.Columns
                ' Pushes the first row's value of every column into the property table, with
                ' DBNull becoming an empty string. Stored flags arrive as '0' or '1' rather than
                ' NO or YES, and SaveMasterData and UpdateEDTMaster both accept either form.
                For Each dr In dt.Rows
                    UpdatePropertyDataSource(dc.ColumnName, IIf(IsDBNull(dr(dc)), "", dr(dc)))
                    Exit For
                Next
            Next
            'load master data
            For Each dr In dt.Rows
                ' If the ID matched a master, its name and ID fill the combo, the save-as link is
                ' enabled and edit mode begins; with several rows the last one wins.
                Cmb_PadName.Text = dr("padname")
                Cmb_PadName.Tag = dr("trnasid")
                HLinkSaveAs.Enabled = True
                _EditMode = True
                FirstLoading = False
                Me.Text = "Entry Pad Designer [Edit]"
            Next
            If _EditMode Then
                LoadEPTChildEntries(mTransID)
            Else
                ' With no such template, focus moves on as if Tab were pressed and the design
                ' stays new.
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadEPTMaster]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the design grid from the template's child rows, matching each one to a grid row by its
    ''' database field. Each loaded row is checked SHOW and appended to the preview in the order the
    ''' rows arrive. SetColumnNumber then renumbers from those positions, so the stored ColOrder is
    ''' replaced by the arrival order. On success the buttons switch to Update and Cancel.
    ''' </summary>
    Private Sub LoadEPTChildEntries(ByVal mMasterTransID As Integer)
        Dim ds As New DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        Dim flxRowfromdr As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            ds = Service.GetEPTemplateData(mMasterTransID, Mysqlconn)
            With _flex
                If Not IsDBNull(ds) Then
                    For Each dt In ds.Tables
                        For Each dr In dt.Rows
                            ' Zero means the stored field has no design row, as when its schema
                            ' description now ends with '*' or the column no longer exists. Saving
                            ' is then disabled and loading stops, keeping the rows already filled
                            ' and leaving the button texts unchanged.
                            flxRowfromdr = CompareDBFields(dr("ColDBField"))
                            If flxRowfromdr > 0 Then
                                .Item(flxRowfromdr, FlxCols.ColumnNo) = dr("ColOrder")
                                .Item(flxRowfromdr, FlxCols.ColumnText) = dr("ColText")
                                .Item(flxRowfromdr, FlxCols.ColWidth) = dr("ColWidth_Other")
                                .Item(flxRowfromdr, FlxCols.ColWidth_800) = dr("ColWidth_800")
                                .Item(flxRowfromdr, FlxCols.DBFiledName) = dr("ColDBField")
                                .Item(flxRowfromdr, FlxCols.DBFormula) = dr("ColFormula")
                                .Item(flxRowfromdr, FlxCols.Formula) = dr("ShowingFormula")
                                .Item(flxRowfromdr, FlxCols.colType) = dr("colType")
                                ' DECIMAL is read back only for double fields and LIST only for
                                ' varchar or char fields, the same types for which LoadSchema sets
                                ' up those cells.
                                If Mid(_flex.Item(flxRowfromdr, FlxCols.DataType).ToString.ToUpper, 1, 3) = "dou".ToUpper Then
                                    .Item(flxRowfromdr, FlxCols.Decimals) = dr("decimals")
                                ElseIf Mid(_flex.Item(flxRowfromdr, FlxCols.DataType).ToString.ToUpper, 1, 3) = "var".ToUpper Or _
                                Mid(_flex.Item(flxRowfromdr, FlxCols.DataType).ToString.ToUpper, 1, 3) = "cha".ToUpper Then
                                    If dr("colcombo") = "1" Then .SetCellCheck(flxRowfromdr, FlxCols.colcmbo, C1.Win.C1FlexGrid.CheckEnum.Checked) Else .SetCellCheck(flxRowfromdr, FlxCols.colcmbo, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                End If
                                If dr("Editable") = "1" Then .SetCellCheck(flxRowfromdr, FlxCols.Editable, C1.Win.C1FlexGrid.CheckEnum.Checked) Else .SetCellCheck(flxRowfromdr, FlxCols.Editable, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                If dr("skip") = "1" Then .SetCellCheck(flxRowfromdr, FlxCols.skip, C1.Win.C1FlexGrid.CheckEnum.Checked) Else .SetCellCheck(flxRowfromdr, FlxCols.skip, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                ' SUM is set only when the stored value is '1'; otherwise the
                                ' state left by LoadSchema or ClearData stands.
                                If dr("ShowSum") = "1" Then .SetCellCheck(flxRowfromdr, FlxCols.ShowSum, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                If dr("ShowInBill") = "1" Then .SetCellCheck(flxRowfromdr, FlxCols.ShowInBill, C1.Win.C1FlexGrid.CheckEnum.Checked) Else .SetCellCheck(flxRowfromdr, FlxCols.ShowInBill, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                .SetCellCheck(flxRowfromdr, FlxCols.ShowCol, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                AddColumnToPreview(flxRowfromdr, FlxCols.ShowCol, dr("ColText"), dr("ColWidth_Other"))
                                BtnSave.Enabled = True
                            Else
                                BtnSave.Enabled = False
                                XtraMessageBox.Show("[LoadEPTChildEntries]" & vbCrLf & vbCrLf & "EPT Field/Column Missing in EPT Configuration File [EPTCF]." & vbCrLf & "Field/Column : " & dr("ColText") & "  " & "Reference Field : " & dr("ColDBField") & "." & vbCrLf & "Re-generate EPTCF after include this field/column and Update this EPT." & vbCrLf & vbCrLf & "This EPT Updation has been blocked.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        Next
                    Next
                    BtnClose.Text = "Cancel [F9]"
                    BtnSave.Text = "Update [Ctrl+S]"
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadEPTChildEntries]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt = Nothing
            dr = Nothing
            ds.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first grid row, from 1 up, whose DB FIELD equals the name ignoring case, or 0
    ''' when none matches or the scan fails. Zero can mean not found because row 0 is the header.
    ''' </summary>
    Private Function CompareDBFields(ByVal DBfldName As String) As Integer
        CompareDBFields = 0
        Try
            With _flex
                For ir As Integer = 1 To .Rows.Count - 1
                    If .Item(ir, FlxCols.DBFiledName).ToString.ToUpper = DBfldName.ToUpper Then
                        CompareDBFields = ir
                        Exit Function
                    End If
                Next
            End With
        Catch ex As Exception
            CompareDBFields = 0
            XtraMessageBox.Show("[CompareDBFields]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Warns on every change while the text is longer than 25 characters; the name is only cut to
    ''' 25 at save time, by Mid in SaveMasterData and UpdateEDTMaster.
    ''' </summary>
    Private Sub CMB_PadName_TextChanged(sender As Object, e As EventArgs) Handles Cmb_PadName.TextChanged
        If Cmb_PadName.Text.Length > 25 Then
            XtraMessageBox.Show("The maximum length of an EPT name is 25 characters." & vbCrLf & "Balance characters will be omitted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Validates and saves, disabling the button at once against repeated clicks. A name is
    ''' required, and no other master may already use it: trnasid&lt;&gt; Tag excludes the loaded
    ''' template, and Tag 0 excludes none. At least one field besides SR.NO must be in the preview.
    ''' The button text then chooses insert or update, and after either path the form closes
    ''' whatever the outcome.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        BtnSave.Enabled = False
        If Not Cmb_PadName.Text.Trim.Length = 0 Then
            ' EscapeString keeps quotes in the name inside the literal; a count of zero means the
            ' name is free.
            If Service.EntryExist("inputdesign_master", "padname='" & MySqlHelper.EscapeString(Cmb_PadName.Text.Trim) & "' and trnasid<>" & Val(Cmb_PadName.Tag), Mysqlconn, False) = 0 Then
                If _flxPreview.Cols.Count > 1 Then
                    If BtnSave.Text = "Save [Ctrl+S]" Then
                        ' A new master ID of 0 is treated as a failed insert, and no children are
                        ' written.
                        Dim mTransID As Integer = SaveMasterData()
                        If Not mTransID = 0 Then
                            If SaveChildData(mTransID) = True Then
                                XtraMessageBox.Show("EPT has been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                XtraMessageBox.Show("Could not save the EPT Child Data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        Else
                            XtraMessageBox.Show("Could not save the EPT Master Data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    Else
                        ' Update reuses the loaded ID; 0 means the update failed, and the child
                        ' rows are then left as they were.
                        Dim mTransID As Integer = UpdateEDTMaster()
                        If mTransID > 0 Then
                            If SaveChildData(mTransID) = True Then XtraMessageBox.Show("EPT has been updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        _EditMode = False
                        BtnClose.Text = "Close [F9]"
                        BtnSave.Text = "Save [Ctrl+S]"
                    End If
                    Me.Close()
                Else
                    XtraMessageBox.Show("There is no Column referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                BtnSave.Enabled = True
            Else
                XtraMessageBox.Show("Duplicate EPT name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                BtnSave.Enabled = True
            End If
        Else
            XtraMessageBox.Show("EPT name should be provided.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            BtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Inserts the master row through the Insert_inputdesign_master procedure and returns its ID,
    ''' or 0 on any error. The ID is taken from Service.GetMaxNo and passed in explicitly.
    ''' </summary>
    Private Function SaveMasterData() As Integer
        Dim mTransID As Integer = 0
        Dim sv As String = ""
        Try
            Cursor = Cursors.WaitCursor
            Using sqlComd As New MySqlCommand("Insert_inputdesign_master", Mysqlconn)
                sqlComd.CommandType = CommandType.StoredProcedure
                mTransID = Service.GetMaxNo("inputdesign_master", "TrnasID", "", Mysqlconn)
                sqlComd.Parameters.AddWithValue("pTrnasID", mTransID)
                sqlComd.Parameters.AddWithValue("pCompanyID", _companyid)
                sqlComd.Parameters.AddWithValue("pPadName", Mid(Cmb_PadName.Text.Trim.ToUpper, 1, 25))
                sqlComd.Parameters.AddWithValue("pSourceTransMenuName", "")
                sqlComd.Parameters.AddWithValue("pnaturecode", COMPANY_NATURE_CODE)
                ' One parameter per property row, named p plus pField, so the procedure's
                ' parameters must match the commented master columns. NO or 0 is stored as '0' and
                ' YES or 1 as '1'; anything else is uppercased and trimmed. Example: 'yes' gives
                ' '1'.
                For Each irow As DataRow In dTbleProperties.Rows
                    Select Case irow("pValue").ToString.ToUpper
                        Case "0", "NO" : sv = "0"
                        Case "1", "YES" : sv = "1"
                        Case Else : sv = irow("pValue").ToString.ToUpper
                    End Select
                    sqlComd.Parameters.AddWithValue("p" & irow("pField").ToString, sv.Trim)
                Next
                sqlComd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            mTransID = 0
            XtraMessageBox.Show("[SaveMasterData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
        Return mTransID
    End Function

    ''' <summary>
    ''' Writes one child row for each design row with SHOW checked; unchecked rows are not stored at
    ''' all.
    ''' </summary>
    Private Function SaveChildData(ByVal mTransID As Integer) As Boolean
        SaveChildData = False
        Try
            Cursor = Cursors.WaitCursor
            ' All child rows of the master are deleted first and then rebuilt from the checked
            ' rows, in one transaction: a failed insert rolls the delete back.
            Service.ExecuteQuery("start transaction;", True, Mysqlconn)
            Service.ExecuteQuery("delete from inputdesign_child where mastertransid=" & mTransID, True, Mysqlconn)
            Using sqlComd As New MySqlCommand("Insert_inputdesign_child", Mysqlconn)
                sqlComd.CommandType = CommandType.StoredProcedure
                For ir As Integer = 1 To _flex.Rows.Count - 1
                    If _flex.GetCellCheck(ir, FlxCols.ShowCol) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        ' Each insert gets its own ID from GetMaxNo. The parameters are cleared
                        ' after each call so the same command can be refilled for the next row.
                        sqlComd.Parameters.AddWithValue("pTrnasID", Service.GetMaxNo("inputdesign_child", "TrnasID", "", Mysqlconn))
                        sqlComd.Parameters.AddWithValue("pMasterTransID", mTransID)
                        ' Captions are stored uppercased and cut to 18 characters.
                        sqlComd.Parameters.AddWithValue("pColText", Mid(_flex.Item(ir, FlxCols.ColumnText).ToString.ToUpper, 1, 18))
                        ' Widths go through Int32.Parse, so they must hold whole numbers; a value
                        ' such as 60.5 throws, and the Catch then rolls the save back.
                        sqlComd.Parameters.AddWithValue("pColWidth_800", Int32.Parse(IIf(IsNothing(_flex.Item(ir, FlxCols.ColWidth_800)), 0, _flex.Item(ir, FlxCols.ColWidth_800))).ToString)
                        sqlComd.Parameters.AddWithValue("pColWidth_Other", Int32.Parse(IIf(IsNothing(_flex.Item(ir, FlxCols.ColWidth)), 0, _flex.Item(ir, FlxCols.ColWidth))).ToString)
                        sqlComd.Parameters.AddWithValue("pShowSum", IIf(_flex.GetCellCheck(ir, FlxCols.ShowSum) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                        sqlComd.Parameters.AddWithValue("pColDBField", _flex.Item(ir, FlxCols.DBFiledName))
                        sqlComd.Parameters.AddWithValue("pColFormula", IIf(IsNothing(_flex.Item(ir, FlxCols.DBFormula)), "", _flex.Item(ir, FlxCols.DBFormula)))
                        sqlComd.Parameters.AddWithValue("pEditable", IIf(_flex.GetCellCheck(ir, FlxCols.Editable) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                        sqlComd.Parameters.AddWithValue("pskip", IIf(_flex.GetCellCheck(ir, FlxCols.skip) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                        sqlComd.Parameters.AddWithValue("pColDataType", _flex.Item(ir, FlxCols.DataType))
                        ' The stored order is ColumnNo, that is, the preview position plus 1.
                        sqlComd.Parameters.AddWithValue("pColOrder", _flex.Item(ir, FlxCols.ColumnNo))
                        sqlComd.Parameters.AddWithValue("pShowingFormula", IIf(IsDBNull(_flex.Item(ir, FlxCols.Formula)), "", _flex.Item(ir, FlxCols.Formula)))
                        sqlComd.Parameters.AddWithValue("pShowInBill", IIf(_flex.GetCellCheck(ir, FlxCols.ShowInBill) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                        sqlComd.Parameters.AddWithValue("pdecimals", IIf(_flex.Item(ir, FlxCols.Decimals) = 0, 0, _flex.Item(ir, FlxCols.Decimals)))
                        sqlComd.Parameters.AddWithValue("pcolcombo", IIf(_flex.GetCellCheck(ir, FlxCols.colcmbo) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                        sqlComd.Parameters.AddWithValue("pcolType", _flex.GetDataDisplay(ir, FlxCols.colType).Trim)
                        sqlComd.ExecuteNonQuery()
                        sqlComd.Parameters.Clear()
                        ' True only once at least one shown row has been inserted, and False again
                        ' when a later row fails.
                        SaveChildData = True
                    End If
                Next
            End Using
        Catch ex As Exception
            SaveChildData = False
            XtraMessageBox.Show("[SaveChildData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Service.ExecuteQuery(If(SaveChildData, "commit;", "rollback;"), True, Mysqlconn)
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Updates the loaded master through Update_inputdesign_master, using the ID held in
    ''' Cmb_PadName.Tag, and returns that ID, or 0 on error. The name and nature code are sent again
    ''' along with every property parameter.
    ''' </summary>
    Private Function UpdateEDTMaster() As Integer
        UpdateEDTMaster = Cmb_PadName.Tag
        Try
            Cursor = Cursors.WaitCursor
            Using sqlComd As New MySqlCommand("Update_inputdesign_master", Mysqlconn)
                sqlComd.CommandType = CommandType.StoredProcedure
                sqlComd.Parameters.AddWithValue("pTrnasID", UpdateEDTMaster)
                sqlComd.Parameters.AddWithValue("pPadName", Mid(Cmb_PadName.Text.Trim.ToUpper, 1, 25))
                sqlComd.Parameters.AddWithValue("pSourceTransMenuName", "")
                sqlComd.Parameters.AddWithValue("pnaturecode", COMPANY_NATURE_CODE)
                For Each irow As DataRow In dTbleProperties.Rows
                    ' Stored as SaveMasterData stores them: NO/YES as "0"/"1", which the entry
                    ' windows compare against.
                    Select Case irow("pValue").ToString.ToUpper
                        Case "0", "NO" : sqlComd.Parameters.AddWithValue("p" & irow("pField").ToString, "0")
                        Case "1", "YES" : sqlComd.Parameters.AddWithValue("p" & irow("pField").ToString, "1")
                        ' Other values are sent as they are, already trimmed and uppercased by
                        ' UpdatePropertyDataSource or SetPropertyDataTable.
                        Case Else : sqlComd.Parameters.AddWithValue("p" & irow("pField").ToString, irow("pValue").ToString)
                    End Select
                Next
                sqlComd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            UpdateEDTMaster = 0
            XtraMessageBox.Show("[UpdateEDTMaster]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Turns the loaded template into a new one: Tag 0 and the Save caption make the next save
    ''' insert a fresh master with the current design and properties. With Tag at 0 the duplicate
    ''' check compares against every existing name, so the name must be changed before saving.
    ''' </summary>
    Private Sub HLinkSaveAs_Click(sender As Object, e As EventArgs) Handles HLinkSaveAs.Click
        BtnSave.Text = "Save [Ctrl+S]"
        Cmb_PadName.Tag = 0
        _EditMode = False
        Cmb_PadName.Focus()
    End Sub

#End Region

    Private Sub Cmb_PadName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cmb_PadName.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Enter with no modifier loads the template named in the combo.
    ''' </summary>
    Private Sub Cmb_PadName_KeyDown(sender As Object, e As KeyEventArgs) Handles Cmb_PadName.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Return Then LoadEpt()
    End Sub

    ''' <summary>
    ''' Ignored while a template is loaded. The name is resolved to an ID held in Tag, and only a
    ''' positive ID opens the template.
    ''' </summary>
    Private Sub LoadEpt()
        If _EditMode Then Exit Sub
        Cmb_PadName.Tag = Service.GetEPTID(Cmb_PadName.Text, Mysqlconn)
        If Cmb_PadName.Tag > 0 Then LoadEPTMaster(Val(Cmb_PadName.Tag))
    End Sub

End Class
