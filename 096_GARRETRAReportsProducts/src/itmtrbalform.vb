' Produces an item-wise stock trial balance in a grid, with totals, printing, Excel export and a
' way to regroup items. Pressing Show runs GetBalances, which makes one MySQL query that rolls
' opening records, earlier bill movements and in-period bill movements into one row per item.
' UpdateTotals then copies those rows into DTBLE_TRIAL, and LoadTrialBal takes the distinct group
' names into DTBLE_GROUPS and renders each group through LoadTrToGrd and SetSubTotal. SetGrndTotal
' and SetComapnyHead then add the grand total strip and a five-row heading. Changing the report
' mode in cmb_types re-renders from these cached tables without querying again. The shared
' connection is opened in the constructor, and ShowMeNow must run before use because it builds the
' decimal format that InitializeGrd applies to the columns.
Option Explicit On
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Public Class itmtrbalform

    ''' <summary>
    ''' Column positions for flxtrbal, assigned in InitializeGrd; every grid read and write in the
    ''' form goes through these fields, so reordering columns only needs changes there.
    ''' </summary>
    Private bgrdCols As GrdCol
    ''' <summary>
    ''' Each field holds a column index, not a value. The header row written by SetComapnyHead
    ''' labels Debit as INWARD and Credit as OUTWARD.
    ''' </summary>
    Structure GrdCol
        Dim AccGrp As Integer
        Dim itemname As Integer
        Dim Opening As Integer
        Dim Debit As Integer
        Dim Credit As Integer
        Dim Balance As Integer
        Dim AcYear As Integer
        Dim UsId As Integer
        Dim CompId As Integer
        Dim ItemTrnID As Integer
        ''' <summary>
        ''' Row kind marker column. LoadTrToGrd writes "H" for a group header and "D" for an item
        ''' row, and SetSubTotal writes "ST"; totals, selection and regrouping only act on "D" rows.
        ''' </summary>
        Dim types As Integer
        ''' <summary>
        ''' Checkbox column; flxtrbal_BeforeEdit cancels editing in every other column.
        ''' </summary>
        Dim sel As Integer
        Dim rate As Integer
        Dim amt As Integer
    End Structure
    ''' <summary>
    ''' Supplies the connection string, the company decimal count, the database name passed to child
    ''' forms, and ExecuteQuery for the group update.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and shared by every query and validator call in the form;
    ''' CloseMe closes it.
    ''' </summary>
    Private conn As MySqlConnection
    ''' <summary>
    ''' Gives the accounting period bounds in SetDate and checks the date fields in the Validating
    ''' handlers.
    ''' </summary>
    Private validator As GARRETRA.Validators.verify

    Private iCompanyID As Integer
    Private iAcFromDateYear As Integer
    Private iAcToDateYear As Integer
    Private sAcYear As String
    ''' <summary>
    ''' Typed copy of the query result with fixed column types; its schema comes from
    ''' InitializeTable and its rows from UpdateTotals.
    ''' </summary>
    Private DTBLE_TRIAL As DataTable
    ''' <summary>
    ''' Distinct group names taken from DTBLE_TRIAL; cmb_types_SelectedIndexChanged re-renders only
    ''' once this has rows.
    ''' </summary>
    Private DTBLE_GROUPS As DataTable
    ''' <summary>
    ''' Raw output of the balance query; its schema is rebuilt by each Fill.
    ''' </summary>
    Private DTBLE_DATA As DataTable
    ''' <summary>
    ''' Numeric display format such as "0.00"; ShowMeNow rebuilds it from the company's decimal
    ''' count.
    ''' </summary>
    Private COMPANY_DESIMALS_FORMAT As String
    Private USER_ID As Integer
    Private nPageNo As Integer = 1
    Private nPrintPageCtr As Integer = 0
    Private COMPANY_IDS As String
    Private DTBLE_COMPANY As DataTable

#Region "EXCEPTIONS"
    ''' <summary>
    ''' Shows the error together with the name of the method that raised it; it does not rethrow, so
    ''' each caller goes on and returns its own failure value.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf _
         & "Please contact the Software Vendor to inform about this exception." & vbCrLf _
         & "Sorry for the inconvenience." & vbCrLf _
         & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
#End Region

    ''' <summary>
    ''' Refills DTBLE_DATA with one row per item for the chosen period and returns True only if the
    ''' query yields at least one row, which lets btn_show_Click stop early.
    ''' </summary>
    Private Function GetBalances() As Boolean
        Dim bReturn As Boolean = False
        Dim sSQLCmd As String = ""
        ' Comma-separated MenuType IDs chosen in the menu picker; an empty Tag drops the MenuType
        ' IN filter, so bills of every menu type except 3200 are counted.
        Dim mnus As String = txt_menu.Tag.ToString

        ' The inner UNION ALL has three branches. The first gives per-item opening meters from
        ' itemopeningmst as OPN_QTY. The second folds PQTY minus SQTY of bills dated before the
        ' from date into OPN_QTY, keeping only items where that is non-zero. The third puts PQTY
        ' and SQTY of bills between the two dates into INW_QTY and OUT_QTY. The outer query sums
        ' these per ITEM_ID and keeps items with a non-zero closing quantity. Example: opening 10,
        ' earlier bills +5 and -3, period inward 4 and outward 6 gives OPN 12, INW 4, OUT 6,
        ' closing 10.
        Try
            ' Reset drops the columns as well as the rows, so each Fill rebuilds the schema from
            ' the query aliases. A date text that Date.Parse rejects throws inside this Try and
            ' makes the method return False.
            DTBLE_DATA.Reset()
            DTBLE_DATA.Clear()

            '-----------------------
            'GET BALANCES
            '-----------------------

            '==============================================
            sSQLCmd = "SELECT (CASE WHEN LENGTH(TRIM(TR_TBLE.GRPNAME))=0 THEN 'GROUP NOT SPECIFIED' ELSE TR_TBLE.GRPNAME END) AS GRPNAME," & _
            "TR_TBLE.ITEM_NAME,TR_TBLE.ITEM_ID,SUM(TR_TBLE.OPN_QTY) AS OPN_QTY,SUM(TR_TBLE.INW_QTY) AS INW_QTY," & _
            " SUM(TR_TBLE.OUT_QTY) AS OUT_QTY,TR_TBLE.ITEMRATE FROM ( " & _
            " SELECT IFNULL(itemmaster.GPNAME, 'GROUP NOT FOUND') AS GRPNAME, itemmaster.`ITEMNAME` AS ITEM_NAME,itemopeningmst.`ItemId` AS ITEM_ID," & _
            " ifnull(sum(itemopeningmst.`OpMeters`),0) " & _
            "AS OPN_QTY,0 AS INW_QTY,0 AS OUT_QTY,itemmaster.ITEMRATE from `itemopeningmst`" & _
            " LEFT JOIN itemmaster ON (itemopeningmst.`ItemId` = itemmaster.TRNASID)" & _
            " WHERE itemopeningmst.`CompanyId`=" & iCompanyID.ToString & _
            " GROUP BY ITEM_ID UNION ALL " & _
            "SELECT IFNULL(itemmaster.GPNAME, 'GROUP NOT FOUND') AS GRPNAME, " & _
            "itemmaster.`ITEMNAME` AS ITEM_NAME,btrans.ITEMCODE AS ITEM_ID, " & _
            "(ifnull(sum(btrans.PQTY), 0)-IFNULL(SUM(btrans.SQTY), 0)) AS OPN_QTY, " & _
            "0 AS INW_QTY,0 AS OUT_QTY,itemmaster.ITEMRATE FROM `billmaster` INNER JOIN BTRANS ON (btrans.`BILLTRANSID` = billmaster.TRNASID) " & _
            "LEFT OUTER JOIN itemmaster ON (btrans.ITEMCODE = itemmaster.TRNASID) and (itemmaster.STOCK='1') " & _
            "WHERE (`billmaster`.`CoID`=" & iCompanyID.ToString & _
            ") AND " & IIf(mnus.Trim.Length = 0, "", " (billmaster.`MenuType` in (" & mnus & ")) AND ") & _
            " (billmaster.`MenuType`<>3200) AND " & _
            "(`billmaster`.`BillDate` <'" & Date.Parse(txtmak_FromDate.Text).ToString("yyyy/MM/dd") & "') GROUP BY ITEM_ID " & _
            "HAVING (OPN_QTY<>0) " & _
            "UNION ALL " & _
            "SELECT IFNULL(itemmaster.GPNAME, 'GROUP NOT FOUND') AS GRPNAME, " & _
            "itemmaster.`ITEMNAME` AS ITEM_NAME,btrans.ITEMCODE AS ITEM_ID, " & _
            "0 AS OPN_QTY,ifnull(sum(btrans.PQTY), 0) AS INW_QTY,IFNULL(SUM(btrans.SQTY), 0) AS OUT_QTY,itemmaster.ITEMRATE " & _
            "FROM `billmaster` INNER JOIN BTRANS ON (btrans.`BILLTRANSID` = billmaster.TRNASID) " & _
            "LEFT OUTER JOIN itemmaster ON (btrans.ITEMCODE = itemmaster.TRNASID) and (itemmaster.STOCK='1') " & _
            "WHERE (`billmaster`.`CoID`=" & iCompanyID.ToString & ") AND " & _
            IIf(mnus.Trim.Length = 0, "", " (billmaster.`MenuType` in (" & mnus & ")) AND ") & _
            " (billmaster.`MenuType`<>3200) AND " & _
            "(`billmaster`.`BillDate` BETWEEN '" & Date.Parse(txtmak_FromDate.Text).ToString("yyyy/MM/dd") & _
            "' AND '" & Date.Parse(txtmak_toDate.Text).ToString("yyyy/MM/dd") & "') " & _
            "GROUP BY ITEM_ID " & _
            ") TR_TBLE GROUP BY ITEM_ID HAVING (((OPN_QTY+INW_QTY)-OUT_QTY)<>0) ORDER BY GRPNAME,ITEM_NAME;"
            '==============================================

            '----------------------------------------------------------------------------------
            Using da As New MySqlDataAdapter(sSQLCmd, conn)
                ' Group names follow from the joins: an empty or blank GPNAME becomes 'GROUP NOT
                ' SPECIFIED', and an item with no matching itemmaster row becomes 'GROUP NOT
                ' FOUND'. In the bill branches the join also requires STOCK='1'.
                da.Fill(DTBLE_DATA)
            End Using
            '----------------------------------------------------------------------------------
            If DTBLE_DATA.Rows.Count = 0 Then
                ' An empty result leaves bReturn False, so UpdateTotals and the render do not run
                ' and the previous grid stays on screen.
                MessageBox.Show("There are no Item transactions.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                bReturn = True
            End If

        Catch ex As Exception
            bReturn = False
            Exceptions(ex.Message, "GetBalances")
        Finally
        End Try

        Return bReturn
    End Function

#Region "MENU"
    ''' <summary>
    ''' Lays out the three-column menu picker and fills it from menumaster with the MenuType ranges
    ''' listed in the query, one unchecked row per menu. The hidden third column carries the
    ''' MenuType that flx_menus_AfterEdit copies into txt_menu.Tag.
    ''' </summary>
    Private Function GetMenus() As Boolean
        Dim bReturn As Boolean = False
        Dim dtble_menu As New DataTable
        Dim sSQLCmd As String = ""
        sSQLCmd = "SELECT MenuDesc,MenuType FROM menumaster WHERE ((MenuType BETWEEN 101 AND 199) " & _
       "OR (MenuType BETWEEN 201 AND 299) OR (MenuType BETWEEN 601 AND 699)" & _
       " OR (MenuType BETWEEN 701 AND 799) OR (MenuType BETWEEN 1101 AND 1199)" & _
       " OR (MenuType BETWEEN 2201 AND 2299) OR (MenuType BETWEEN 3201 AND 3299)" & _
       " OR (MenuType BETWEEN 4101 AND 4199) OR (MenuType BETWEEN 5201 AND 5299)" & _
       " OR (MenuType BETWEEN 6101 AND 6199) OR (MenuType BETWEEN 100001 AND 100099)" & _
       " OR (MenuType BETWEEN 2000001 AND 2000099) OR (MenuType BETWEEN 200001 AND 200099));" & _
       " "

        ' Used twice: first to total the widths of the visible columns other than the menu column,
        ' then as the running grid row index while rows are filled.
        Dim ntotwidth As Integer
        Try
            ''------------------------------------------------------
            With flx_menus
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 3 : .Cols.Fixed = 0
                .Cols(0).Caption = "SEL" : .Cols(1).Caption = "MENU" : .Cols(2).Caption = "MENU TYPE"
                .Cols(0).Width = 40 : .Cols(0).DataType = GetType(System.Boolean)
                .Cols(2).Visible = False
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not i = 1 Then ntotwidth = ntotwidth + .Cols(i).Width
                    End If
                Next i
                ' The menu name column takes the remaining width. With the 40-pixel SEL column and
                ' the hidden type column, it gets the panel width minus 60.
                .Cols(1).Width = flx_menus.Width - ntotwidth - 20
            End With
            ''------------------------------------------------------

            Using da As New MySqlDataAdapter(sSQLCmd, conn)
                da.Fill(dtble_menu)
            End Using
            '----------------------------------------------------------------------------------
            ntotwidth = 0
            If dtble_menu.Rows.Count > 0 Then
                ' Row 0 is the fixed caption row, so the data rows are 1 to n and the counter
                ' starts from 0 and is incremented before each write.
                flx_menus.Rows.Count = dtble_menu.Rows.Count + 1
                For Each drow As DataRow In dtble_menu.Rows
                    ntotwidth = ntotwidth + 1
                    flx_menus.SetCellCheck(ntotwidth, 0, CheckEnum.Unchecked)
                    flx_menus.Item(ntotwidth, 1) = drow("MenuDesc")
                    flx_menus.Item(ntotwidth, 2) = drow("MenuType")
                Next
                bReturn = True
            Else
                bReturn = False
            End If
            '----------------------------------------------------------------------------------
        Catch ex As Exception
            bReturn = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetMenus]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The grid already holds its own copies of the cell values, so the table can be
            ' disposed even when filling succeeded.
            dtble_menu.Dispose()
        End Try

        Return bReturn
    End Function


#End Region
    ''' <summary>
    ''' Connects as soon as the form is constructed, so a connection failure surfaces in the
    ''' caller's New rather than later. txt_menu.Tag is set to an empty string so GetBalances can
    ''' read it before any menu has been picked.
    ''' </summary>
    Sub New(ByVal piCompanyID As Integer, ByVal psAcYear As String, ByVal DatabaseName As String, ByVal userid As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        iCompanyID = piCompanyID
        sAcYear = psAcYear
        DTBLE_TRIAL = New DataTable
        DTBLE_GROUPS = New DataTable
        DTBLE_DATA = New DataTable
        DTBLE_COMPANY = New DataTable
        ' Placeholder format until ShowMeNow replaces it with the company-specific one.
        COMPANY_DESIMALS_FORMAT = "0.00"
        COMPANY_IDS = ""
        USER_ID = userid
        txt_menu.Tag = ""
        validator = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
    End Sub
    ''' <summary>
    ''' Order matters here. The decimal format must exist before InitializeGrd copies it into the
    ''' column formats, and the grid must be configured before any render. The combo change made
    ''' here finds DTBLE_GROUPS empty, so nothing is drawn until Show is pressed.
    ''' </summary>
    Public Sub ShowMeNow(ByVal poParant As Form)
        Me.MdiParent = poParant
        ' Builds one zero per decimal place. For example, 3 decimals gives Space(3), replaced to
        ' "000", so the format is "0.000".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(iCompanyID, conn)), " ", "0")
        ShowMenuList(False)
        SetDate()
        GetMenus()
        InitializeTable()
        InitializeGrd()
        ' Setting the index raises SelectedIndexChanged, but its handler returns at once while no
        ' groups have been loaded.
        cmb_types.SelectedIndex = 2
        LoadCompaines()
        Me.Show()
    End Sub
    ''' <summary>
    ''' Starts the date range at the company's accounting period start and end as returned by the
    ''' validator.
    ''' </summary>
    Private Sub SetDate()
        txtmak_FromDate.Text = validator.GetCompanyPediodStart(iCompanyID, conn, 0)
        txtmak_toDate.Text = validator.GetCompanyPediodEnd(iCompanyID, conn, 0)
    End Sub
    ''' <summary>
    ''' Gives DTBLE_TRIAL column names that match the query aliases, so UpdateTotals can copy values
    ''' by name. Reset first clears any earlier schema, so adding the columns again does not fail on
    ''' duplicate names.
    ''' </summary>
    Private Sub InitializeTable()
        Try
            Me.Cursor = Cursors.WaitCursor
            DTBLE_TRIAL.Reset()
            DTBLE_TRIAL.Columns.Add("GRPNAME", GetType(String)).DefaultValue = ""
            DTBLE_TRIAL.Columns.Add("ITEM_NAME", GetType(String)).DefaultValue = ""
            DTBLE_TRIAL.Columns.Add("ITEM_ID", GetType(String)).DefaultValue = 0
            DTBLE_TRIAL.Columns.Add("OPN_QTY", GetType(Double)).DefaultValue = 0
            DTBLE_TRIAL.Columns.Add("INW_QTY", GetType(Double)).DefaultValue = 0
            DTBLE_TRIAL.Columns.Add("OUT_QTY", GetType(Double)).DefaultValue = 0
            DTBLE_TRIAL.Columns.Add("ITEMRATE", GetType(Double)).DefaultValue = 0

        Catch ex As Exception
            Exceptions(ex.Message, "InitializeTable")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sizes the form from the screen bounds, fixes the fourteen column positions and sets their
    ''' widths, types and formats. The columns for group, year, user, company, item ID and row type
    ''' are hidden; they carry the values that selection, regrouping and the ledger drill-down read
    ''' back.
    ''' </summary>
    Private Sub InitializeGrd()
        ''------------------------------------------------------
        Me.Top = My.Computer.Screen.Bounds.Top + 78
        Me.Width = My.Computer.Screen.Bounds.Width - 5
        Me.Height = My.Computer.Screen.Bounds.Height - 133
        probar.Style = ProgressBarStyle.Blocks
        probar.Minimum = 0 : probar.Step = 1

        ''------------------------------------------------------
        bgrdCols.AccGrp = 0
        ' Positions 0 to 13 must stay unique and below Cols.Count, which is set to 14 just after.
        bgrdCols.sel = 1
        bgrdCols.itemname = 2
        bgrdCols.Opening = 3
        bgrdCols.Debit = 4
        bgrdCols.Credit = 5
        bgrdCols.Balance = 6
        bgrdCols.rate = 7
        bgrdCols.amt = 8
        bgrdCols.AcYear = 9
        bgrdCols.UsId = 10
        bgrdCols.CompId = 11
        bgrdCols.ItemTrnID = 12
        bgrdCols.types = 13
        ''------------------------------------------------------
        With flxtrbal
            .Rows.Count = 0 : .Rows.Fixed = 1
            .Cols.Count = 14 : .Cols.Fixed = 0
            .Rows.MinSize = 20
            ' Free merging, together with AllowMerging on single rows, lets the group header and
            ' the report heading rows show as one cell across columns with equal text.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .SelectionMode = SelectionModeEnum.Row
            .Cols(bgrdCols.sel).Width = 25
            .Cols(bgrdCols.Opening).Width = 120
            .Cols(bgrdCols.Debit).Width = 125
            .Cols(bgrdCols.Credit).Width = 125
            ' Zero width together with Visible False keeps these data-only columns out of view and
            ' out of the width calculation in SetColWidth.
            .Cols(bgrdCols.AcYear).Width = 0
            .Cols(bgrdCols.UsId).Width = 0
            .Cols(bgrdCols.CompId).Width = 0
            .Cols(bgrdCols.ItemTrnID).Width = 0
            .Cols(bgrdCols.Balance).Width = 125
            .Cols(bgrdCols.rate).Width = 100
            .Cols(bgrdCols.amt).Width = 125

            .Cols(bgrdCols.Opening).DataType = GetType(System.Double) : .Cols(bgrdCols.Debit).DataType = GetType(System.Double)
            .Cols(bgrdCols.Credit).DataType = GetType(System.Double) : .Cols(bgrdCols.Balance).DataType = GetType(System.Double)
            .Cols(bgrdCols.rate).DataType = GetType(System.Double) : .Cols(bgrdCols.amt).DataType = GetType(System.Double)
            .Cols(bgrdCols.sel).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
            ' The formats only affect display; the totals later parse the displayed text back with
            ' Val.
            .Cols(bgrdCols.Opening).Format = COMPANY_DESIMALS_FORMAT : .Cols(bgrdCols.Debit).Format = COMPANY_DESIMALS_FORMAT
            .Cols(bgrdCols.Credit).Format = COMPANY_DESIMALS_FORMAT : .Cols(bgrdCols.Balance).Format = COMPANY_DESIMALS_FORMAT
            .Cols(bgrdCols.rate).Format = COMPANY_DESIMALS_FORMAT : .Cols(bgrdCols.amt).Format = COMPANY_DESIMALS_FORMAT
            .Cols(bgrdCols.AccGrp).Visible = False : .Cols(bgrdCols.AcYear).Visible = False
            .Cols(bgrdCols.UsId).Visible = False : .Cols(bgrdCols.CompId).Visible = False
            .Cols(bgrdCols.ItemTrnID).Visible = False : .Cols(bgrdCols.types).Visible = False

        End With
        ''------------------------------------------------------
        With flxtot
            ' One-row totals strip with the same column count, kept disabled and without
            ' scrollbars; SetColWidth copies the main grid's widths and visibility into it so the
            ' totals line up under their columns.
            .Rows.Count = 1 : .Rows.Fixed = 0 : .Cols.Count = flxtrbal.Cols.Count : .Cols.Fixed = 0
            .Rows.MinSize = 20 : .ScrollBars = ScrollBars.None : .Enabled = False
        End With
        ''------------------------------------------------------
        SetColWidth()
        ''------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Gives the item name column whatever width the other visible columns leave, then mirrors
    ''' every column onto flxtot. Example: in Standard mode the visible widths other than the item
    ''' column are 25+125+125+100+125 = 500, so a 1000-pixel grid gives the item column 480. Any
    ''' exception here is ignored.
    ''' </summary>
    Private Sub SetColWidth()
        Try
            Dim nFixedWidths As Integer
            For j As Integer = 0 To flxtrbal.Cols.Count - 1
                If flxtrbal.Cols(j).Visible Then
                    If Not flxtrbal.Cols(j).Index = bgrdCols.itemname Then
                        nFixedWidths = nFixedWidths + flxtrbal.Cols(j).Width
                    End If
                End If
            Next
            flxtrbal.Cols(bgrdCols.itemname).Width = flxtrbal.Width - nFixedWidths - 20

            For i As Integer = 0 To flxtot.Cols.Count - 1
                flxtot.Cols(i).Width = flxtrbal.Cols(i).Width
                flxtot.Cols(i).Visible = flxtrbal.Cols(i).Visible
            Next
            flxtot.Cols(bgrdCols.itemname).Width = flxtrbal.Cols(bgrdCols.itemname).Width
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the data tables and the form. The connection is closed in Finally, so it is closed
    ''' even if one of the disposals throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            DTBLE_COMPANY.Dispose()
            DTBLE_GROUPS.Dispose()
            DTBLE_TRIAL.Dispose()
            DTBLE_DATA.Dispose()
            validator = Nothing
            Services = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not conn.State = ConnectionState.Closed Then
                conn.Close()
            End If
        End Try
    End Sub
    Private Sub trbalfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts: F9 closes, F5 shows, and Ctrl+P and Ctrl+E print and export. Ctrl+S,
    ''' Ctrl+O and Ctrl+D set the report mode index to 0, 1 or 2, which re-renders once data is
    ''' loaded.
    ''' </summary>
    Private Sub itmtrbalform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.KeyCode = Keys.F9 Then btn_Close.PerformClick()
        If e.Control = False And e.KeyCode = Keys.F5 Then btn_show.PerformClick()
        If e.Control = True And e.KeyCode = Keys.P Then btn_Print.PerformClick()
        If e.Control = True And e.KeyCode = Keys.E Then btn_export.PerformClick()
        If e.Control = True And e.KeyCode = Keys.S Then cmb_types.SelectedIndex = 0
        If e.Control = True And e.KeyCode = Keys.O Then cmb_types.SelectedIndex = 1
        If e.Control = True And e.KeyCode = Keys.D Then cmb_types.SelectedIndex = 2

        ' With the menu picker open, Shift+Esc clears every menu choice while plain Esc only hides
        ' the picker.
        If (e.Shift = True And e.KeyCode = Keys.Escape) Then
            If gp_menus.Visible Then ClarMenuSelectedItem()
        End If

        If (e.Shift = False And e.KeyCode = Keys.Escape) Then
            If gp_menus.Visible Then ShowMenuList(False)
        End If
    End Sub
    ''' <summary>
    ''' Runs when Me.Show is called at the end of ShowMeNow, so the grid is already set up when the
    ''' progress panel is hidden here.
    ''' </summary>
    Private Sub TrbalExF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Item/Quality Trial Balance"
        TTMNGR.ToolTipTitle = My.Application.Info.Title
        ShowProcess(False)
    End Sub

    Private Sub LoadCompaines()
        Dim sSQLCmd As String = ""
        Dim dtble_Company As DataTable = New DataTable
        Dim nCount As Integer = 0
        Try
            sSQLCmd = "SELECT * FROM `companymaster`;"

            Using da As New MySqlDataAdapter(sSQLCmd, conn)
                da.Fill(dtble_Company)
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "LoadCompaines")
        Finally
            dtble_Company.Dispose()
        End Try
    End Sub

#Region "PROCESS MESSAGE"
    ''' <summary>
    ''' Shows or hides the progress panel and clears the name label. DoEvents lets the panel paint
    ''' before the caller starts a long loop on the UI thread.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        pnl_proce.BringToFront()
        pnl_proce.Visible = Shows : lbl_promsg.Visible = Shows : probar.Visible = Shows
        lbl_promsg.Text = ProText
        lbl_names.Text = ""
        System.Windows.Forms.Application.DoEvents()
    End Sub
#End Region

    ''' <summary>
    ''' Lays out the form from its current size. The filter box runs across the top, Close sits
    ''' bottom-right with Print and Export chained to its left, the grid fills the space between,
    ''' the 20-pixel totals strip sits under it and the progress panel is centred over the grid.
    ''' Column widths are then recomputed.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        Dim bResult As Boolean = False
        Try
            gpbx_Filter.Left = 4
            gpbx_Filter.Top = 4
            gpbx_Filter.Width = Me.Width - 10

            btn_show.Left = gpbx_Filter.Width - btn_show.Width - 5
            btn_Close.Top = Me.Width - btn_Close.Height - 5
            btn_Close.Top = Me.Height - btn_Close.Height - 5
            btn_Close.Left = gpbx_Filter.Width - btn_Close.Width + 4
            btn_Print.Left = btn_Close.Left - btn_Print.Width - 2
            btn_Print.Top = btn_Close.Top
            btn_export.Left = btn_Print.Left - btn_export.Width - 2
            btn_export.Top = btn_Close.Top

            flxtot.Height = 20
            flxtrbal.Top = gpbx_Filter.Top + gpbx_Filter.Height + 2
            flxtrbal.Left = gpbx_Filter.Left
            flxtrbal.Width = gpbx_Filter.Width
            ' The grid height leaves room for the totals strip and a 2-pixel gap above the
            ' buttons.
            flxtrbal.Height = btn_Close.Top - flxtrbal.Top - flxtot.Height - 2
            flxtot.Top = flxtrbal.Top + flxtrbal.Height + 1
            flxtot.Width = flxtrbal.Width
            flxtot.Left = flxtrbal.Left

            pnl_proce.Left = (flxtrbal.Width - pnl_proce.Width) / 2
            pnl_proce.Top = (flxtrbal.Height - pnl_proce.Height) / 2

            SetColWidth()

            bResult = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls()")
        Finally
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Fires on every form resize, including the one caused when InitializeGrd sizes the form to
    ''' the screen.
    ''' </summary>
    Private Sub TrbalExF_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Puts the caret at the start of the masked date on entry, so typing begins at the first
    ''' character.
    ''' </summary>
    Private Sub txtmak_FromDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmak_FromDate.Enter
        SendKeys.SendWait("{HOME}")
    End Sub
    ''' <summary>
    ''' Enter moves to the next control, like Tab.
    ''' </summary>
    Private Sub txtmak_FromDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmak_FromDate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.SendWait("{TAB}")
    End Sub
    Private Sub txtmak_toDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmak_toDate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.SendWait("{TAB}")
    End Sub


    ''' <summary>
    ''' Only sets or clears the error text and never cancels the event. btn_show_Click calls this
    ''' handler directly with Nothing as e, which works because e is never read.
    ''' </summary>
    Private Sub txtmak_toDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmak_toDate.Validating
        If validator.ValidateTrasactionDate(txtmak_toDate.Text, iCompanyID, conn, 0, True, False, True) = False Then
            ErrProvdr.SetError(txtmak_toDate, "Invalid date as per Accounting period.")
        Else
            ErrProvdr.SetError(txtmak_toDate, "")
        End If
    End Sub

    Private Sub txtmak_FromDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmak_FromDate.Validating
        If validator.ValidateTrasactionDate(txtmak_FromDate.Text, iCompanyID, conn, 0, True, False, True) = False Then
            ErrProvdr.SetError(txtmak_FromDate, "Invalid date as per Accounting period.")
        Else
            ErrProvdr.SetError(txtmak_FromDate, "")
        End If
    End Sub


    Private Sub cmb_colFilter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_types.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.SendWait("{TAB}")
    End Sub
    ''' <summary>
    ''' Locks the filter and the action buttons while a load runs, because the loops call DoEvents
    ''' and would otherwise accept new clicks mid-render.
    ''' </summary>
    Private Sub EnableCtrl(ByVal mEnable As Boolean)
        txtmak_FromDate.Enabled = mEnable
        txtmak_toDate.Enabled = mEnable
        btn_show.Enabled = mEnable
        btn_export.Enabled = mEnable
        btn_Print.Enabled = mEnable

        cmb_types.Enabled = mEnable
    End Sub
    Private Sub flxtrbal_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxtrbal.AfterEdit
        If e.Col = bgrdCols.sel Then

        End If
    End Sub
    ''' <summary>
    ''' Opens the item ledger for the row under the cursor.
    ''' </summary>
    Private Sub flxTrBalance_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxtrbal.DoubleClick
        LoadLedger()
    End Sub

    ''' <summary>
    ''' Re-renders the loaded data in the newly chosen mode without querying again; before the first
    ''' Show there are no groups and nothing happens.
    ''' </summary>
    Private Sub cmb_types_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_types.SelectedIndexChanged
        If Not DTBLE_GROUPS.Rows.Count > 0 Then
            Exit Sub
        End If
        InitializeTrialBalance()
    End Sub
#Region "TRIAL BALANCE"
    ''' <summary>
    ''' Copies each DTBLE_DATA row into DTBLE_TRIAL, where quantity and rate columns are typed
    ''' Double, updating the progress bar once per row. It also trims the grid to one row and turns
    ''' redraw off; redraw is turned back on in InitializeTrialBalance.
    ''' </summary>
    Private Function UpdateTotals() As Boolean
        Dim bResult As Boolean = False
        Dim dRow As DataRow
        Dim sSQLCmd As String = ""
        Dim nOPN_QTY As Double = 0
        Dim nINW_QTY As Double = 0
        Dim nOUT_QTY As Double = 0
        Dim nClos_QTY As Double = 0
        Dim nOpYear As Double = 0
        Try
            flxtrbal.Rows.Count = 1
            flxtrbal.Redraw = False
            DTBLE_TRIAL.Clear()

            probar.Value = 0 : probar.Maximum = DTBLE_DATA.Rows.Count
            For Each dr As DataRow In DTBLE_DATA.Rows
                lbl_names.Text = "Reading Group  " & dr("GRPNAME").ToString
                dRow = DTBLE_TRIAL.NewRow
                dRow("GRPNAME") = dr("GRPNAME")
                dRow("ITEM_NAME") = dr("ITEM_NAME")
                dRow("ITEM_ID") = dr("ITEM_ID")
                dRow("OPN_QTY") = (dr("OPN_QTY"))
                dRow("INW_QTY") = (dr("INW_QTY"))
                dRow("OUT_QTY") = (dr("OUT_QTY"))
                dRow("ITEMRATE") = dr("ITEMRATE")
                DTBLE_TRIAL.Rows.Add(dRow)

                probar.Value += 1 : Application.DoEvents()
            Next
            bResult = True
        Catch ex As Exception
            bResult = False
            Exceptions(ex.Message, "UpdateTotals")
        Finally
        End Try

        Return bResult
    End Function
    ''' <summary>
    ''' Builds the distinct group list from the freshly copied rows and renders it. Whatever
    ''' happens, the controls are unlocked and the progress panel is hidden in Finally.
    ''' </summary>
    Private Sub LoadTrialBal()
        Try
            EnableCtrl(False) : Me.Cursor = Cursors.WaitCursor
            probar.Value = 0
            ShowProcess(True, "Loading Trial Balance. Please wait...")
            ''---------------------------------------------
            DTBLE_GROUPS.Clear()
            ' ToTable with distinct set keeps the first occurrence of each name in view order. The
            ' query orders by GRPNAME, so groups come out alphabetically.
            DTBLE_GROUPS = DTBLE_TRIAL.DefaultView.ToTable(True, "GRPNAME")
            InitializeTrialBalance()
            ''---------------------------------------------
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTrialBal")
        Finally
            EnableCtrl(True)
            ShowProcess(False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid, renders the mode named in cmb_types, then adds the company heading and the
    ''' Total row. The mode text is compared in upper case, so text that matches no mode renders no
    ''' groups but still gets the heading. The render must come first, because SetComapnyHead copies
    ''' the totals that SetGrndTotal put into flxtot.
    ''' </summary>
    Private Sub InitializeTrialBalance()
        Try
            EnableCtrl(False)
            ' Setting the row count to zero also drops the heading rows of the previous render,
            ' which SetComapnyHead inserts again.
            flxtrbal.Rows.Count = 0
            flxtrbal.Redraw = False
            ShowProcess(True, "Loading " & cmb_types.Text & " type. Please wait..") : Me.Cursor = Cursors.WaitCursor
            Dim cmbType As String = cmb_types.Text.ToUpper.Trim
            If cmbType = "Standard".ToUpper Then
                LoadTrialBala(0)
            ElseIf cmbType = "Opening Stock".ToUpper Then
                LoadTrialBala(1)
            ElseIf cmbType = "Detail".ToUpper Then
                LoadTrialBala(2)
            End If
            GetCompanyData()
            SetComapnyHead()
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeTrialBalance")
        Finally
            ' Redraw goes back on here, after rows were added with painting suspended.
            EnableCtrl(True) : flxtrbal.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Mode 0 (Standard) and mode 1 (Opening Stock) hide the Opening and Balance columns, and mode
    ''' 1 also skips groups whose opening quantities sum to zero. Mode 2 (Detail) shows both
    ''' columns. Each group's rows are drawn by LoadTrToGrd, and a subtotal follows only when at
    ''' least one item row was added.
    ''' </summary>
    Private Sub LoadTrialBala(ByVal type As Integer)
        Dim nWidth As Integer = 0
        Dim StartRow As Integer, EndRow As Integer, AcGrpHeadRow As Integer
        ' The Summary checkbox only hides item rows inside LoadTrToGrd. SetSubTotal always
        ' receives False below, so every group gets its own subtotal row.
        Dim bSummery As Boolean = chk_sum.Checked
        Try
            Select Case type
                Case 0  'Standard
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = False : .Cols(bgrdCols.Balance).Visible = False
                        For Each dr As DataRow In DTBLE_GROUPS.Rows
                            If LoadTrToGrd(DTBLE_TRIAL.Select("GRPNAME='" & dr("GRPNAME") & "'"), dr("GRPNAME"), 0, StartRow, EndRow, bSummery, AcGrpHeadRow) Then
                                SetSubTotal(StartRow, EndRow, dr("GRPNAME"), False, AcGrpHeadRow)
                            End If
                        Next
                    End With
                Case 1  'Opening Stock
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = False : .Cols(bgrdCols.Balance).Visible = False
                        For Each dr As DataRow In DTBLE_GROUPS.Rows
                            ' Compute returns the group's summed opening quantity. Example: items
                            ' with 5 and -5 sum to 0, so the whole group is left out even though
                            ' each item has a non-zero opening.
                            If DTBLE_TRIAL.Compute("SUM(OPN_QTY)", "GRPNAME='" & dr("GRPNAME") & "'") <> 0 Then
                                If LoadTrToGrd(DTBLE_TRIAL.Select("GRPNAME='" & dr("GRPNAME") & "'"), dr("GRPNAME"), 1, StartRow, EndRow, bSummery, AcGrpHeadRow) Then
                                    SetSubTotal(StartRow, EndRow, dr("GRPNAME"), False, AcGrpHeadRow)
                                End If
                            End If
                        Next
                    End With
                Case 2  'Details
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = True : .Cols(bgrdCols.Balance).Visible = True
                        For Each dr As DataRow In DTBLE_GROUPS.Rows
                            If LoadTrToGrd(DTBLE_TRIAL.Select("GRPNAME='" & dr("GRPNAME") & "'"), dr("GRPNAME"), 2, StartRow, EndRow, bSummery, AcGrpHeadRow) Then
                                SetSubTotal(StartRow, EndRow, dr("GRPNAME"), False, AcGrpHeadRow)
                            End If
                        Next
                    End With
            End Select

            ' Column visibility may have just changed with the mode, so the item column width and
            ' the flxtot mirror are recomputed, as in SetColWidth.
            Dim w As Integer = 0
            For j As Integer = 0 To flxtrbal.Cols.Count - 1
                If flxtrbal.Cols(j).Visible Then
                    If Not flxtrbal.Cols(j).Index = bgrdCols.itemname Then
                        w = w + flxtrbal.Cols(j).Width
                    End If
                End If
            Next
            flxtrbal.Cols(bgrdCols.itemname).Width = flxtrbal.Width - w - 20

            For i As Integer = 0 To flxtot.Cols.Count - 1
                flxtot.Cols(i).Width = flxtrbal.Cols(i).Width
                flxtot.Cols(i).Visible = flxtrbal.Cols(i).Visible
            Next
            ' Grand totals are taken after every group is on the grid, because they are summed
            ' from the grid cells.
            SetGrndTotal()
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTrialBala")
        Finally
            ShowProcess(False)
        End Try
    End Sub


    ''' <summary>
    ''' Adds one group header row, then one row per item allowed by the mode, and returns True if
    ''' any item row was added. The ByRef outputs give SetSubTotal its row range and the header row
    ''' index. Mode 0 skips items with zero closing quantity, mode 1 skips items with zero opening,
    ''' and mode 2 adds every item.
    ''' </summary>
    Private Function LoadTrToGrd(ByVal dRow As DataRow(), ByVal gTitle As String, ByVal type As Integer, ByRef StartRow As Integer, ByRef EndRow As Integer, ByVal SUMMERY As Boolean, ByRef grpHeadRow As Integer) As Boolean
        Dim bSuccess As Boolean = False
        Dim bVisible As Boolean = True
        Dim nRow As Integer = flxtrbal.Rows.Add().Index : Dim crng As CellRange = flxtrbal.GetCellRange(nRow, 0, nRow, flxtrbal.Cols.Count - 1)
        StartRow = 0 : EndRow = 0
        Try
            probar.Value = 0 : probar.Maximum = dRow.Length : lbl_names.Text = ""
            With flxtrbal

                ' The title goes into each column from 0 through the item column, so free merging
                ' shows it as one cell.
                For i As Integer = 0 To bgrdCols.itemname
                    .Item(nRow, i) = gTitle.ToUpper
                Next
                crng.StyleNew.BackColor = Color.Silver
                crng.StyleNew.ForeColor = Color.Black
                crng.StyleNew.Font = New Font(Font.FontFamily, 9, FontStyle.Bold)
                crng.StyleNew.TextAlign = TextAlignEnum.LeftCenter
                ' The "H" marker keeps header rows out of the item-only loops.
                .Rows(nRow).AllowMerging = True : .Item(nRow, bgrdCols.types) = "H" : grpHeadRow = nRow

                ' When no item is visible, EndRow stays on the header row and the method returns
                ' False, so no subtotal is drawn.
                For i As Integer = 0 To dRow.Length - 1
                    bVisible = True
                    Select Case type
                        Case 0
                            If Val(dRow(i)("OPN_QTY")) + Val(dRow(i)("INW_QTY")) - Val(dRow(i)("OUT_QTY")) = 0 Then
                                bVisible = False
                            End If
                        Case 1
                            If Val(dRow(i)("OPN_QTY")) = 0 Then
                                bVisible = False
                            End If
                    End Select
                    If bVisible Then
                        bSuccess = True
                        nRow = .Rows.Add().Index
                        If i = 0 Then
                            StartRow = nRow
                        End If
                        .SetCellCheck(nRow, bgrdCols.sel, CheckEnum.Unchecked)
                        .Item(nRow, bgrdCols.AccGrp) = dRow(i)("GRPNAME")
                        .Item(nRow, bgrdCols.itemname) = dRow(i)("ITEM_NAME").ToString.Trim.ToUpper
                        .Item(nRow, bgrdCols.ItemTrnID) = dRow(i)("ITEM_ID")
                        .Item(nRow, bgrdCols.AcYear) = sAcYear
                        ' Opening is written in every mode, even while its column is hidden; the
                        ' totals only read visible columns.
                        .Item(nRow, bgrdCols.Opening) = Format((Val(dRow(i)("OPN_QTY"))), COMPANY_DESIMALS_FORMAT)
                        .Item(nRow, bgrdCols.UsId) = USER_ID : .Item(nRow, bgrdCols.CompId) = iCompanyID
                        .Item(nRow, bgrdCols.types) = "D"


                        Select Case type
                            Case 0
                                ' Standard mode splits the closing quantity by sign. Example:
                                ' opening 10, inward 4, outward 20 gives -6, so Debit 0, Credit 6
                                ' and Balance 6, because the balance is stored as an absolute
                                ' value.
                                If Val(dRow(i)("OPN_QTY")) + Val(dRow(i)("INW_QTY")) - Val(dRow(i)("OUT_QTY")) < 0 Then
                                    .Item(nRow, bgrdCols.Debit) = Format(0, COMPANY_DESIMALS_FORMAT)
                                    .Item(nRow, bgrdCols.Credit) = Format(Math.Abs(Val(dRow(i)("OPN_QTY")) + Val(dRow(i)("INW_QTY")) - Val(dRow(i)("OUT_QTY"))), COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(nRow, bgrdCols.Debit) = Format(Math.Abs(Val(dRow(i)("OPN_QTY")) + Val(dRow(i)("INW_QTY")) - Val(dRow(i)("OUT_QTY"))), COMPANY_DESIMALS_FORMAT)
                                    .Item(nRow, bgrdCols.Credit) = Format(0, COMPANY_DESIMALS_FORMAT)
                                End If
                                .Item(nRow, bgrdCols.Balance) = Format(Math.Abs(Val(dRow(i)("OPN_QTY")) + Val(dRow(i)("INW_QTY")) - Val(dRow(i)("OUT_QTY"))), COMPANY_DESIMALS_FORMAT)

                            Case 1
                                ' Opening Stock mode splits the opening itself by sign. Example:
                                ' -5 gives Debit 0 and Credit 5. Balance is still the absolute
                                ' closing quantity.
                                If Val(dRow(i)("OPN_QTY")) > 0 Then
                                    .Item(nRow, bgrdCols.Debit) = Format(Val(dRow(i)("OPN_QTY")), COMPANY_DESIMALS_FORMAT)
                                    .Item(nRow, bgrdCols.Credit) = Format(0, COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(nRow, bgrdCols.Debit) = Format(0, COMPANY_DESIMALS_FORMAT)
                                    .Item(nRow, bgrdCols.Credit) = Format(Math.Abs(Val(dRow(i)("OPN_QTY"))), COMPANY_DESIMALS_FORMAT)
                                End If
                                .Item(nRow, bgrdCols.Balance) = Format(Math.Abs(Val(dRow(i)("OPN_QTY")) + Val(dRow(i)("INW_QTY")) - Val(dRow(i)("OUT_QTY"))), COMPANY_DESIMALS_FORMAT)

                            Case 2
                                ' Detail mode shows raw inward and outward and a signed closing
                                ' balance. Example: 10 + 4 - 20 gives Balance -6.
                                .Item(nRow, bgrdCols.Debit) = Format(Math.Abs(Val(dRow(i)("INW_QTY"))), COMPANY_DESIMALS_FORMAT)
                                .Item(nRow, bgrdCols.Credit) = Format(Math.Abs(Val(dRow(i)("OUT_QTY"))), COMPANY_DESIMALS_FORMAT)
                                .Item(nRow, bgrdCols.Balance) = Format((Val(dRow(i)("OPN_QTY"))) + (Val(dRow(i)("INW_QTY"))) - Val(dRow(i)("OUT_QTY")), COMPANY_DESIMALS_FORMAT)
                        End Select
                        .Item(nRow, bgrdCols.rate) = Format(dRow(i)("ITEMRATE"), COMPANY_DESIMALS_FORMAT)
                        ' The value is the displayed balance times the displayed rate, both
                        ' formatted text converted back to numbers. Example: 6.00 × 12.50 gives
                        ' 75.00. In Detail mode a negative balance gives a negative value.
                        .Item(nRow, bgrdCols.amt) = Format(Val(.Item(nRow, bgrdCols.Balance) * Val(.Item(nRow, bgrdCols.rate))), COMPANY_DESIMALS_FORMAT)
                        ' Summary mode hides item rows but keeps them in the grid, so subtotals
                        ' and grand totals still include them.
                        .Rows(nRow).Visible = Not SUMMERY
                        .GetCellRange(nRow, bgrdCols.itemname).StyleNew.TextAlign = TextAlignEnum.LeftCenter


                    Else
                        ' When the first item is skipped, StartRow points at the group header. Its
                        ' numeric cells are empty, and Val of empty text is 0, so the subtotal
                        ' range still gives correct sums.
                        If i = 0 Then
                            StartRow = nRow
                        End If
                    End If
                    ' Progress as a percentage of the group's items. Example: 3 of 4 shows "75 %".
                    probar.Value += 1 : lbl_promsg.Text = "Loading Group Items  " & (probar.Value / probar.Maximum * 100).ToString("0") & " %"
                    lbl_names.Text = gTitle.ToUpper
                    System.Windows.Forms.Application.DoEvents()
                Next
                ' The last row added for this group, whether an item or the header itself.
                EndRow = nRow
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTrToGrd")
        Finally
            crng = Nothing
        End Try
        Return bSuccess
    End Function
    ''' <summary>
    ''' Appends a subtotal row, or reuses the header row when SUMMERY is True. For every visible
    ''' column from Opening to amt, except rate, it sums the displayed values over pStartRow to
    ''' pEndRow; hidden columns get 0. The rate cell is then the value total divided by the balance
    ''' total.
    ''' </summary>
    Private Sub SetSubTotal(ByVal pStartRow As Integer, ByVal pEndRow As Integer, ByVal grpName As String, ByVal SUMMERY As Boolean, ByVal acGropHeadRow As Integer)
        Dim nSubTotalRow As Integer = 0 : Dim sum As Double = 0
        Try
            With flxtrbal

                If SUMMERY = False Then
                    nSubTotalRow = .Rows.Add().Index
                Else
                    nSubTotalRow = acGropHeadRow
                End If

                For j As Integer = bgrdCols.Opening To bgrdCols.amt
                    If Not j = bgrdCols.rate Then
                        sum = 0
                        If .Cols(j).Visible Then
                            For i As Integer = pStartRow To pEndRow
                                sum = sum + Val(.GetDataDisplay(i, j))
                            Next
                        End If
                        .Item(nSubTotalRow, j) = Format(Val(sum), COMPANY_DESIMALS_FORMAT)
                        ' The "ST" marker keeps subtotal rows out of the grand totals and stops
                        ' select-all from acting on them.
                        .Item(nSubTotalRow, bgrdCols.types) = "ST"

                        If SUMMERY = False Then
                            .Item(nSubTotalRow, bgrdCols.itemname) = "Sub Total"
                        End If

                    End If
                Next

                If SUMMERY = False Then
                    With .GetCellRange(nSubTotalRow, 0, nSubTotalRow, .Cols.Count - 1)
                        .StyleNew.BackColor = Color.White
                        .StyleNew.ForeColor = Color.Black
                        .StyleNew.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
                    End With
                    ' Draws a border along the numeric cells of the last item row, separating it
                    ' from the subtotal below.
                    .GetCellRange(nSubTotalRow - 1, bgrdCols.itemname + 1, nSubTotalRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                    ' A weighted average rate. Example: balances 6 and 4 with values 75 and 40
                    ' total 10 and 115, giving a rate of 11.50.
                    .Item(nSubTotalRow, bgrdCols.rate) = (Val(.GetDataDisplay(nSubTotalRow, bgrdCols.amt)) / Val(.GetDataDisplay(nSubTotalRow, bgrdCols.Balance))).ToString(COMPANY_DESIMALS_FORMAT)
                Else
                    With .GetCellRange(nSubTotalRow, 0, nSubTotalRow, .Cols.Count - 1)
                        .StyleNew.BackColor = Color.White
                        .StyleNew.ForeColor = Color.Black
                        .StyleNew.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
                    End With
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetSubTotal")
        End Try
    End Sub

    ''' <summary>
    ''' Sums the displayed values of "D" rows only, so headers and subtotals are never counted
    ''' twice, for each visible numeric column, and writes each total into flxtot. Opening, Debit
    ''' and Credit totals are kept separately for the tally check; a hidden column adds 0.
    ''' </summary>
    Private Sub SetGrndTotal()
        Dim nSum As Double = 0, tOPENNG As Double = 0, tDEBIT As Double = 0, tCREDIT As Double = 0
        Try
            With flxtrbal
                If .Cols(bgrdCols.Opening).Visible Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(i, bgrdCols.types).Trim.ToUpper = "D" Then
                            nSum = nSum + Val(.GetDataDisplay(i, bgrdCols.Opening))
                        End If
                    Next
                    flxtot.Item(0, bgrdCols.Opening) = Format(nSum, COMPANY_DESIMALS_FORMAT)
                End If
                tOPENNG = nSum : nSum = 0
                If .Cols(bgrdCols.Debit).Visible Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(i, bgrdCols.types).Trim.ToUpper = "D" Then
                            nSum = nSum + Val(.GetDataDisplay(i, bgrdCols.Debit))
                        End If
                    Next
                    flxtot.Item(0, bgrdCols.Debit) = Format(nSum, COMPANY_DESIMALS_FORMAT)
                End If
                tDEBIT = nSum : nSum = 0

                If .Cols(bgrdCols.Credit).Visible Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(i, bgrdCols.types).Trim.ToUpper = "D" Then
                            nSum = nSum + Val(.GetDataDisplay(i, bgrdCols.Credit))
                        End If
                    Next
                    flxtot.Item(0, bgrdCols.Credit) = Format(nSum, COMPANY_DESIMALS_FORMAT)
                End If
                tCREDIT = nSum : nSum = 0

                If .Cols(bgrdCols.Balance).Visible Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(i, bgrdCols.types).Trim.ToUpper = "D" Then
                            nSum = nSum + Val(.GetDataDisplay(i, bgrdCols.Balance))
                        End If
                    Next
                    flxtot.Item(0, bgrdCols.Balance) = Format(nSum, COMPANY_DESIMALS_FORMAT)
                End If

                nSum = 0


                If .Cols(bgrdCols.amt).Visible Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(i, bgrdCols.types).Trim.ToUpper = "D" Then
                            nSum = nSum + Val(.GetDataDisplay(i, bgrdCols.amt))
                        End If
                    Next
                    flxtot.Item(0, bgrdCols.amt) = Format(nSum, COMPANY_DESIMALS_FORMAT)
                End If

                ' Overall rate is total value divided by total balance, taken from the cells just
                ' written to flxtot.
                flxtot.Item(0, bgrdCols.rate) = (Val(flxtot.GetDataDisplay(0, bgrdCols.amt)) / Val(flxtot.GetDataDisplay(0, bgrdCols.Balance))).ToString(COMPANY_DESIMALS_FORMAT)

                ' Tally check is opening plus inward minus outward. Example in Detail mode: 100 +
                ' 40 - 140 = 0 shows "Trial Balance Tallied". In Standard mode Opening is hidden,
                ' so only debit against credit is compared.
                If Not (tOPENNG + tDEBIT - tCREDIT) = 0 Then
                    flxtot.Item(0, bgrdCols.itemname) = "Trial Balance Difference of " & Format((tOPENNG + tDEBIT - tCREDIT), COMPANY_DESIMALS_FORMAT)
                Else
                    flxtot.Item(0, bgrdCols.itemname) = "Trial Balance Tallied"
                End If

            End With

        Catch ex As Exception
            Exceptions(ex.Message, "SetGrndTotal")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as one item row is found checked; header and subtotal rows are ignored.
    ''' </summary>
    Private Function CheckMultiSelection() As Boolean
        Dim bsucess As Boolean = False
        Try
            With flxtrbal
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, bgrdCols.types).ToUpper = "D" Then
                        If .GetCellCheck(i, bgrdCols.sel) = CheckEnum.Checked Then
                            bsucess = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckMultiSelection")
        End Try
        Return bsucess
    End Function
    ''' <summary>
    ''' Collects the hidden item IDs of checked item rows as a comma list and unchecks each row as
    ''' it goes, so a second call returns an empty string. Example: IDs 12 and 15 build "12,15," and
    ''' the trailing comma is cut to "12,15".
    ''' </summary>
    Private Function GetCheckedItemIDs() As String
        Dim retunstr As String = ""
        Try
            With flxtrbal
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, bgrdCols.types).ToUpper = "D" Then
                        If .GetCellCheck(i, bgrdCols.sel) = CheckEnum.Checked Then
                            retunstr = retunstr & .GetDataDisplay(i, bgrdCols.ItemTrnID) & ","
                            .SetCellCheck(i, bgrdCols.sel, CheckEnum.Unchecked)
                        End If
                    End If
                Next
                If retunstr.Contains(",") Then
                    retunstr = Mid(retunstr, 1, retunstr.Length - 1)
                End If
            End With
        Catch ex As Exception
            retunstr = ""
            Exceptions(ex.Message, "GetCheckedItemIDs")
        End Try
        Return retunstr
    End Function
    ''' <summary>
    ''' Sets GPNAME for every item in the ID list. The group name passes through
    ''' MySqlHelper.EscapeString, and the grid is disabled for the duration of the call.
    ''' </summary>
    Private Function UpdateItemGrp(ByVal pitemids As String, ByVal pGroupName As String) As Boolean
        Dim bsucess As Boolean = False
        Dim sSQLCmd As String = ""
        Try
            flxtrbal.Enabled = False
            sSQLCmd = "UPDATE itemmaster SET GPNAME='" & MySqlHelper.EscapeString(pGroupName) & "' WHERE (TrnasID IN (" & pitemids & "));"
            bsucess = Services.ExecuteQuery(sSQLCmd, True, conn)
        Catch ex As Exception
            bsucess = False
            Exceptions(ex.Message, "UpdateItemGrp")
        Finally
            flxtrbal.Enabled = True
        End Try
        Return bsucess
    End Function
#Region "ButtonFocusEnterLeaveColor"
    ''' <summary>
    ''' Focused button text turns red, and ChangeBtnColorOnLeave turns it back to black.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try
    End Sub
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub
    Private Sub btn_export_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_export.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub
    Private Sub btn_export_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_export.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub
#End Region
    ''' <summary>
    ''' Hides the checkbox column so it does not print, and shows it again after the print and
    ''' preview dialogs close. The printout includes the heading rows that SetComapnyHead put at the
    ''' top of the grid.
    ''' </summary>
    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        flxtrbal.Cols(bgrdCols.sel).Visible = False
        flxtrbal.PrintGrid("GARRETRA_ITMTRBAL", C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.FitToPageWidth)
        flxtrbal.Cols(bgrdCols.sel).Visible = True
    End Sub
    Private Sub btn_export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_export.Click
        ExportToExcel()
    End Sub
    ''' <summary>
    ''' Saves the grid as displayed, so the formatted numbers and heading rows go into the workbook.
    ''' It then offers to open the file by starting a process on the saved file name; an error while
    ''' starting is reported and the process object is disposed.
    ''' </summary>
    Private Sub ExportToExcel()
        Using savef As New SaveFileDialog()
            With savef
                .Filter = "Excel files (*.xls)|*.xls"
                .FilterIndex = 1
                .RestoreDirectory = True
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Not .FileName = "" Then
                        flxtrbal.SaveExcel(.FileName, "ITM_TB", FileFlags.AsDisplayed)

                        If MessageBox.Show("Exporting completed. Do you want to view the exported file?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            Dim ps As Process = New Process()
                            Dim psi As ProcessStartInfo = New ProcessStartInfo(.FileName)
                            Try
                                psi.WindowStyle = ProcessWindowStyle.Maximized
                                ps.StartInfo = psi
                                ps.Start()
                            Catch ex As Exception
                                Exceptions(ex.Message, "ExportToExcel")
                            Finally
                                psi = Nothing
                                ps.Dispose()
                            End Try
                        Else
                            Me.btn_Close.Focus()
                        End If
                    End If
                End If
            End With
        End Using

    End Sub
    '----------------------------------------------------------------------------------
#End Region

    ''' <summary>
    ''' Ctrl+Enter in the grid opens the ledger, like a double-click.
    ''' </summary>
    Private Sub flxtrbal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flxtrbal.KeyDown
        If e.Control = True And e.KeyCode = Keys.Enter Then LoadLedger()
    End Sub
    Private Sub btn_Close_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Enter

    End Sub
    ''' <summary>
    ''' Cancels editing everywhere except the checkbox column.
    ''' </summary>
    Private Sub flxtrbal_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxtrbal.BeforeEdit
        e.Cancel = Not e.Col = bgrdCols.sel
    End Sub
    ''' <summary>
    ''' First looks up the parent company through SUB_CO.MasterCoID and returns its name, address
    ''' and tax numbers. If that join finds no row, it reads the company's own record instead. A
    ''' missing city or state comes back as one space. Reset before each Fill rebuilds the schema.
    ''' </summary>
    Private Function GetCompanyData() As Boolean
        Dim bsuccss As Boolean = False
        Dim sSQLCmd As String = ""

        Try
            DTBLE_COMPANY.Reset()
            'CO_NAME,ADD1,ADD2,ADD3,CITY,STATE,CO_PAN,CO_TAN,CO_ITPAN
            sSQLCmd = "SELECT MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1, " & _
            "MAIN_CO.CoStreetRd AS ADD2, MAIN_CO.CoOthers AS ADD3," & _
            "IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE, MAIN_CO.CoPAN AS PAN_NO," & _
            "MAIN_CO.CoTAN AS TAN_NO,MAIN_CO.CoStateTIN AS GST, MAIN_CO.CoCentralTIN AS CST," & _
            "MAIN_CO.CoExciseNo AS EXCISE " & _
            "FROM companymaster SUB_CO " & _
            "INNER JOIN `companymaster` MAIN_CO ON (SUB_CO.MasterCoID = MAIN_CO.TrnasID) " & _
            "LEFT OUTER JOIN `citymaster` ON (MAIN_CO.CoCityCode = `citymaster`.TrnasID) " & _
            "LEFT OUTER JOIN `statemaster` ON (MAIN_CO.CoState = `statemaster`.TrnasID) " & _
            "WHERE(SUB_CO.TrnasID =" & iCompanyID.ToString & ");"
            '----------------------------------------------------------------------------------
            Using da As New MySqlDataAdapter(sSQLCmd, conn)
                da.Fill(DTBLE_COMPANY)
            End Using
            If DTBLE_COMPANY.Rows.Count = 0 Then
                DTBLE_COMPANY.Reset()
                sSQLCmd = "SELECT MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1," & _
                    "MAIN_CO.CoStreetRd AS ADD2, MAIN_CO.CoOthers AS ADD3," & _
                    "IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE, MAIN_CO.CoPAN AS PAN_NO," & _
                    "MAIN_CO.CoTAN AS TAN_NO,MAIN_CO.CoStateTIN AS GST, MAIN_CO.CoCentralTIN AS CST," & _
                    "MAIN_CO.CoExciseNo AS EXCISE FROM companymaster MAIN_CO " & _
                    "LEFT OUTER JOIN citymaster ON (MAIN_CO.CoCityCode = citymaster.TrnasID)" & _
                    " LEFT OUTER JOIN statemaster ON (MAIN_CO.CoState = statemaster.TrnasID)" & _
                    " WHERE (MAIN_CO.TrnasID =" & iCompanyID.ToString & ")"
                Using da As New MySqlDataAdapter(sSQLCmd, conn)
                    da.Fill(DTBLE_COMPANY)
                End Using
            End If
            bsuccss = (DTBLE_COMPANY.Rows.Count > 0)
        Catch ex As Exception
            bsuccss = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadComapnyHead", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return bsuccss
    End Function
    ''' <summary>
    ''' Inserts five rows at the top: company name, address, report title, "As on" date and column
    ''' captions. These become the fixed rows, and a Total row copied from flxtot is appended at the
    ''' bottom. If DTBLE_COMPANY has no row, the first Rows(0) read throws and the error is shown in
    ''' a message box.
    ''' </summary>
    Private Sub SetComapnyHead()
        Dim nRow As Integer = 0
        Try
            With flxtrbal
                ' Every rendered row moves down by five, so group rows start at index 5.
                .Rows.InsertRange(0, 5)
                For j As Integer = 0 To .Cols.Count - 1
                    ' Each cell is set to String type so the title text is not forced into the
                    ' Double type of the numeric columns.
                    .GetCellRange(nRow, j).StyleNew.DataType = GetType(String)
                    .Item(nRow, j) = DTBLE_COMPANY.Rows(0).Item("CO_NAME").ToString.Trim.ToUpper
                Next
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 16, FontStyle.Bold)
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(nRow).AllowMerging = True
                .Rows(nRow).Height = 30
                nRow += 1


                For j As Integer = 0 To .Cols.Count - 1
                    .GetCellRange(nRow, j).StyleNew.DataType = GetType(String)
                    ' The address parts are joined with spaces and trimmed, so blank parts leave
                    ' no padding at the ends.
                    .Item(nRow, j) = (DTBLE_COMPANY.Rows(0).Item("ADD1").ToString.Trim.ToUpper & " " & _
                                     DTBLE_COMPANY.Rows(0).Item("ADD2").ToString.Trim.ToUpper & " " & _
                                     DTBLE_COMPANY.Rows(0).Item("ADD3").ToString.Trim.ToUpper & " " & _
                                     DTBLE_COMPANY.Rows(0).Item("CITY").ToString.Trim.ToUpper & " " & _
                                     DTBLE_COMPANY.Rows(0).Item("STATE").ToString.Trim.ToUpper).Trim

                Next
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 10)
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(nRow).AllowMerging = True
                nRow += 1

                For j As Integer = 0 To .Cols.Count - 1
                    .GetCellRange(nRow, j).StyleNew.DataType = GetType(String)
                    .Item(nRow, j) = "ITEM TRIAL BALANCE"
                Next
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 11, FontStyle.Bold)
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(nRow).AllowMerging = True
                nRow += 1


                For j As Integer = 0 To .Cols.Count - 1
                    .GetCellRange(nRow, j).StyleNew.DataType = GetType(String)
                    .Item(nRow, j) = "As on " & txtmak_toDate.Text
                Next
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(nRow).AllowMerging = True
                nRow += 1


                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.DataType = GetType(String)
                .Item(nRow, bgrdCols.AccGrp) = "GROUPS"

                .Item(nRow, bgrdCols.itemname) = "ITEM"
                .Item(nRow, bgrdCols.sel) = " "
                .Item(nRow, bgrdCols.Opening) = "OPENING"
                .Item(nRow, bgrdCols.Debit) = "INWARD"
                .Item(nRow, bgrdCols.Credit) = "OUTWARD"
                .Item(nRow, bgrdCols.Balance) = "BALANCE"
                .Item(nRow, bgrdCols.rate) = "RATE"
                .Item(nRow, bgrdCols.amt) = "VALUE"
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                ' Five fixed rows stay in view while scrolling, and select-all starts its loop at
                ' Rows.Fixed, so the heading rows are never treated as items.
                .Rows.Fixed = 5

                ' The Total row has no type marker, so the "D"-only loops ignore it.
                nRow = .Rows.Add().Index
                .Item(nRow, bgrdCols.itemname) = "Total"
                For j As Integer = bgrdCols.Opening To bgrdCols.amt
                    If Not j = bgrdCols.rate Then
                        .Item(nRow, j) = flxtot.GetDataDisplay(0, j)
                    End If
                Next
                .Item(nRow, bgrdCols.rate) = flxtot.GetDataDisplay(0, bgrdCols.rate)
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetComapnyHead", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
#Region "SHOW BALANCE"
    ''' <summary>
    ''' Runs both date validators directly, so their error text is current even if focus never left
    ''' the fields, and stops at the first invalid field. Otherwise it chains query, copy and
    ''' render, each step running only if the previous one succeeded.
    ''' </summary>
    Private Sub btn_show_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_show.Click
        txtmak_FromDate_Validating(txtmak_FromDate, Nothing)
        txtmak_toDate_Validating(txtmak_toDate, Nothing)

        If ErrProvdr.GetError(txtmak_FromDate).Length > 0 Then
            txtmak_FromDate.Focus() : Exit Sub
        ElseIf ErrProvdr.GetError(txtmak_toDate).Length > 0 Then
            txtmak_toDate.Focus() : Exit Sub
        End If

        EnableCtrl(False) : Me.Cursor = Cursors.WaitCursor
        ShowMenuList(False)

        If GetBalances() Then
            If UpdateTotals() Then
                LoadTrialBal()
                flxtrbal.Focus()
            End If

        End If

        EnableCtrl(True) : Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "LOAD LEDGER"
    ''' <summary>
    ''' Opens the item ledger for the current grid row, passing the hidden item ID, the item name
    ''' and the date range. On a header, subtotal or Total row the ID cell is empty, so Val gives 0.
    ''' </summary>
    Private Sub LoadLedger()
        Dim nRow As Integer = flxtrbal.Row
        Dim ItemId As Integer = 0
        Dim itemName As String = ""
        Try
            If nRow > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ItemId = Val(flxtrbal.GetDataDisplay(nRow, bgrdCols.ItemTrnID))
                itemName = flxtrbal.GetDataDisplay(nRow, bgrdCols.itemname)

                Dim frmLedger As New GARRETRA.Reports.Products.itemledgrform(Services.GetConnectedDatabaseName)
                frmLedger.ShowMeNow(Me.MdiParent, iCompanyID, sAcYear, USER_ID, itemName, ItemId, txtmak_FromDate.Text, txtmak_toDate.Text)
                Me.Cursor = Cursors.Default

            Else
                MessageBox.Show("Invalid data row selection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadLedger")
        End Try
    End Sub
#End Region

#Region "MENUS"

    ''' <summary>
    ''' Places the menu picker just below txt_menu. While the picker is shown, the filter box and
    ''' Print are disabled; hiding it enables them again.
    ''' </summary>
    Private Sub ShowMenuList(ByVal mShow As Boolean)
        gp_menus.Left = txt_menu.Left + 5
        gp_menus.Top = gpbx_Filter.Top + txt_menu.Top + txt_menu.Height + 2
        If mShow Then
            gpbx_Filter.Enabled = False
            btn_Print.Enabled = False
            gp_menus.BringToFront()
            gp_menus.Visible = True
            flx_menus.Focus()
        Else
            gp_menus.Visible = False
            gpbx_Filter.Enabled = True
            btn_Print.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Entering the menu text box opens the picker instead of allowing typing.
    ''' </summary>
    Private Sub txt_menu_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_menu.Enter
        ShowMenuList(True)
    End Sub

    ''' <summary>
    ''' Rebuilds the menu text and ID list from every checked row each time a box changes, then
    ''' trims the trailing comma. Example: two checked rows with types 101 and 205 set Tag to
    ''' "101,205", which GetBalances puts into its MenuType IN filter.
    ''' </summary>
    Private Sub flx_menus_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_menus.AfterEdit
        If e.Col = 0 Then
            Dim ChkText As String = ""
            Dim ChkIDs As String = ""
            For i As Integer = 1 To flx_menus.Rows.Count - 1
                If flx_menus.GetCellCheck(i, 0) = CheckEnum.Checked Then
                    ChkText = ChkText & flx_menus.GetDataDisplay(i, 1) & ","
                    ChkIDs = ChkIDs & flx_menus.GetDataDisplay(i, 2) & ","
                End If
            Next
            If ChkText.Trim.Length > 0 Then
                ChkText = Mid(ChkText, 1, ChkText.Length - 1)
            End If
            If ChkIDs.Trim.Length > 0 Then
                ChkIDs = Mid(ChkIDs, 1, ChkIDs.Length - 1)
            End If
            txt_menu.Text = ChkText
            txt_menu.Tag = ChkIDs
        End If
    End Sub

    ''' <summary>
    ''' Only the checkbox column of the picker can be edited.
    ''' </summary>
    Private Sub flx_menus_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_menus.BeforeEdit
        If e.Col = 0 Then

        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub ll_dharalst_clear_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_dharalst_clear.LinkClicked
        ClarMenuSelectedItem()
    End Sub
    Private Sub ll_dhara_sel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_dhara_sel.LinkClicked
        ShowMenuList(False)
    End Sub

    ''' <summary>
    ''' Unchecks every menu row. The text and Tag are cleared in Finally, so the bill filter is
    ''' removed even if the loop fails.
    ''' </summary>
    Private Sub ClarMenuSelectedItem()
        Try
            For i As Integer = 1 To flx_menus.Rows.Count - 1
                flx_menus.SetCellCheck(i, 0, CheckEnum.Unchecked)
            Next
        Catch ex As Exception

        Finally
            txt_menu.Text = ""
            txt_menu.Tag = ""
        End Try
    End Sub
#End Region

#Region "TSM_CNGACGRP"
    Private Sub tsm_cngacgrp_Click(sender As Object, e As EventArgs) Handles tsm_cngacgrp.Click
        PrepareChangeAcGroup()
    End Sub
    ''' <summary>
    ''' Needs the menu item enabled and at least one item checked. The current row supplies an item
    ''' ID check and the group preselected in frmGroups, but the new group is written to every
    ''' checked item. After a successful update it offers to reload by clicking Show.
    ''' </summary>
    Private Sub PrepareChangeAcGroup()
        If Not tsm_cngacgrp.Enabled Then
            MessageBox.Show("There is no Item selected for Group change.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        ElseIf Not CheckMultiSelection() Then
            MessageBox.Show("There is no Item selected for Group change.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        End If
        ' A zero ID means the cursor is on a header, subtotal or heading row, so nothing is
        ' changed.
        Dim nItemID As Integer = Val(flxtrbal.GetDataDisplay(flxtrbal.Row, bgrdCols.ItemTrnID))
        If nItemID = 0 Then
            Exit Sub
        End If
        Dim frmGrps As New frmGroups(Services.GetConnectedDatabaseName)
        frmGrps.LoadMe(Me.MdiParent, flxtrbal.GetDataDisplay(flxtrbal.Row, bgrdCols.AccGrp))
        Dim GroupName As String = frmGrps.GetAccountGrupName
        If GroupName.Trim.Length > 0 Then
            ' Collecting the IDs also clears their checkboxes, so the checks are gone whether or
            ' not the update succeeds.
            Dim strIds As String = GetCheckedItemIDs()
            If strIds.Trim.Length > 0 Then
                If UpdateItemGrp(strIds, GroupName) Then
                    Dim nResult As System.Windows.Forms.DialogResult = MessageBox.Show("Item group has been changed. Do you want to reload the Trial Balance?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If nResult = Windows.Forms.DialogResult.Yes Then btn_show.PerformClick()
                Else
                    MessageBox.Show("Item group could not be changed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            flxtrbal.Focus()
        End If
    End Sub
#End Region

#Region "CONTEXT MENU"
    ''' <summary>
    ''' Runs on every mouse-down over the grid. Select-all is disabled on subtotal rows, and Change
    ''' Group is enabled only when some item is checked; row 0 disables the whole context menu.
    ''' </summary>
    Private Sub PrepareContextMenu()
        Try

            With flxtrbal
                If .Row > 0 Then
                    ttsm_selectall.Enabled = Not .GetDataDisplay(.Row, bgrdCols.types) = "ST"
                    tsm_cngacgrp.Enabled = CheckMultiSelection()
                Else
                    cms_options.Enabled = False
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareContextMenu")
        End Try
    End Sub


    ''' <summary>
    ''' Toggles each item row whose group matches the current row's group, one by one. Example: with
    ''' three items and one checked, a click leaves two checked and one unchecked.
    ''' </summary>
    Private Sub ttsm_selectall_Click(sender As Object, e As EventArgs) Handles ttsm_selectall.Click
        Dim AcGrp As String = ""
        Try
            With flxtrbal
                If .Row > 0 Then
                    AcGrp = .GetDataDisplay(.Row, bgrdCols.AccGrp).Trim.ToUpper
                    If AcGrp.Length > 0 Then
                        For i As Integer = .Rows.Fixed To .Rows.Count - 1
                            If .GetDataDisplay(i, bgrdCols.types).ToUpper = "D" Then
                                If .GetDataDisplay(i, bgrdCols.AccGrp).Trim.ToUpper = AcGrp Then
                                    If .GetCellCheck(i, bgrdCols.sel) = CheckEnum.Unchecked Then
                                        .SetCellCheck(i, bgrdCols.sel, CheckEnum.Checked)
                                    Else
                                        .SetCellCheck(i, bgrdCols.sel, CheckEnum.Unchecked)
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "Select all items of Group")
        Finally
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Sets the context menu's enabled items before it can open.
    ''' </summary>
    Private Sub flxtrbal_MouseDown(sender As Object, e As MouseEventArgs) Handles flxtrbal.MouseDown
        PrepareContextMenu()
    End Sub
End Class
