' Sets up and runs a product stock report form. The constructor opens one MySQL connection, which
' every later query and every saved-settings call shares. xShow must then be called to store the
' company, menu tag, layout path and user before the filter controls are filled. The condition and
' group-on lists come from the columns of a trial report table. Preview (or F5) rebuilds that
' table, writes it to an XML file, applies either a saved .repx layout or generated bands, and
' shows the document in the print control; closing the form releases the helpers and closes the
' connection.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Common.Enumerations

Imports MySql.Data.MySqlClient
Imports MySql.Data

Imports RaldaDor.Services

Imports GARRETRA.Common
Imports GARRETRA.Validators

Partial Public Class xtraProStock
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Global Vadiables and Props"
    ''' <summary>
    ''' Company whose period dates, header data and company list drive the filters; it stays 0 until
    ''' xShow sets it.
    ''' </summary>
    Private _COMPANYID As Integer = 0

    ''' <summary>
    ''' Trial table built in SetCtrls only so its column names can fill the condition and group-on
    ''' combos; CloseMe disposes it.
    ''' </summary>
    Private _reportTble As New DataTable
#End Region
#Region "CUSTOM FUNCTION AND SUBROUTINES"
    Public Sub New(ByVal databasename As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        _COMN_CTRLS = New ControlBindings
        _COMN_FUNC = New comfunc
        _validator = New verify
        'create new instance of database
        _Services = New Fetch(databasename)
        ' The connection is opened here and stays open for the form's lifetime, and only CloseMe
        ' closes it.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub

    ''' <summary>
    ''' Must follow the constructor, because SetCtrls needs the values stored here. A blank format
    ''' file falls back to the default title: "  " trims to length 0 and gives "Product Stock". If
    ''' setup fails, the form is torn down instead of shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, _
                    ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal userid As Integer)
        Me.MdiParent = parant
        _COMPANYID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid

        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Product Stock - " & pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Product Stock"
            TXT_REP_TITLE.Text = "PRODUCT STOCK"
        End If

        If SetCtrls() Then
            ' Restores the user's saved control values for this menu tag and layout, and does so
            ' only after SetCtrls has filled the lists.
            _COMN_FUNC.GetWinRepCtrlData(Me.layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, _USERID)
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every step succeeds; any exception shows a message tagged [SetCtrls]
    ''' and returns False, so xShow closes the form.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False

        Try
            'Valuation Method
            Me.cmbValMethod.SelectedIndex = 0
            Me.cmbShowStk.SelectedIndex = 0
            'Date Tab
            Me.mskFromDt.EditValue = _
                _validator.GetCompanyPediodStart(Me._COMPANYID, _CONN)
            Me.mskToDate.EditValue = _
             _validator.GetCompanyPediodEnd(Me._COMPANYID, _CONN)

            _COMN_CTRLS.SetItemCheckedCmbList(cmbProduct, _CONN)
            _COMN_CTRLS.SetCompanyCheckedCmbList(cmbComapny, Me._COMPANYID, _CONN, _USERID)
            _COMN_CTRLS.SetMenuCheckedCmbList(cmbMenus, _CONN, MENUTYPES.SALESONLY, _USERID)
            _COMN_CTRLS.SetMenuCheckedCmbList(CMB_SORCE_MNU, _CONN, MENUTYPES.PURCHASEONLY, _USERID)
            _COMN_CTRLS.SetAccountCheckedCmbList(cmbBook, _CONN, ACCOUNTTYPES.BILL_BOOKS)
            _COMN_CTRLS.SetItemSubGroupCheckedCombo(Me.cmbItmGrp, _CONN)
            _COMN_CTRLS.SetItemDescriptionCheckedCmbList(CHK_DESC2, _CONN)
            'set layout combols
            _COMN_FUNC.LoadLayouts(Me.CMB_LAY_OUT, _REPX_PATH, _REPX_FILE)

            ' Reads CHK_CHALLAN, so the design list matches the checkbox state at this moment.
            SetDesignType()

            ' Passing True builds a table used here only for its columns; its rows are ignored.
            _reportTble = PropulateReport(True)

            With Me.CMB_COND_FLDS1
                CMB_COND_FLDS1.Properties.BeginUpdate()
                CMB_COND_FLDS1.Properties.Items.Clear()
            End With

            With Me.CMB_COND_FLDS2

                CMB_COND_FLDS2.Properties.BeginUpdate()
                CMB_COND_FLDS2.Properties.Items.Clear()
            End With

            With Me.CMB_GROUP_ON

                CMB_GROUP_ON.Properties.BeginUpdate()
                CMB_GROUP_ON.Properties.Items.Clear()
            End With

            ' NONE is always the first entry, so setting index 0 below selects no condition and no
            ' grouping.
            Me.CMB_COND_FLDS1.Properties.Items.Add("NONE")


            Me.CMB_COND_FLDS2.Properties.Items.Add("NONE")
            Me.CMB_GROUP_ON.Properties.Items.Add("NONE")

            For Each col As DataColumn In _reportTble.Columns
                ' Columns whose names contain an underscore are left out, e.g. OPENING is listed
                ' but ITEM_NAME is not; PRMKEY has no underscore, so it is listed.
                If Not col.ColumnName.Contains("_") Then
                    Me.CMB_COND_FLDS1.Properties.Items.Add(col.ColumnName)
                    Me.CMB_COND_FLDS2.Properties.Items.Add(col.ColumnName)
                    Me.CMB_GROUP_ON.Properties.Items.Add(col.ColumnName)
                End If
            Next
            CMB_COND_FLDS1.Properties.EndUpdate()
            CMB_COND_FLDS2.Properties.EndUpdate()
            CMB_GROUP_ON.Properties.EndUpdate()

            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0
            CMB_GROUP_ON.SelectedIndex = 0


            SetCtrls = True
        Catch ex As Exception
            SetCtrls = False
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    Private Sub SetDesignType()
        Dim sqlTxt As String = ""
        Dim dtblDesigns As New DataTable
        Try
            If CHK_CHALLAN.Checked = True Then
                ' lpad zero-pads each design type to 20 characters so numeric codes sort by value:
                ' 9 becomes 0...09 and sorts before 0...10. Challan mode reads ctrans; otherwise
                ' btrans is read.
                sqlTxt = "select ctrans.desg_type from ctrans group by ctrans.desg_type order by lpad(ctrans.desg_type,20,'0');"
            Else
                sqlTxt = "select btrans.desg_type from btrans group by btrans.desg_type order by lpad(btrans.desg_type,20,'0');"
            End If
            dtblDesigns = _COMN_FUNC.GetData(sqlTxt, _CONN, False)
            With CMB_DESG_TYPE
                .Properties.SeparatorChar = ","c
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each DR As DataRow In dtblDesigns.Rows
                    ' Each distinct type is added unchecked, with the same value as its value and
                    ' its description.
                    .Properties.Items.Add(DR("desg_type"), DR("desg_type"), CheckState.Unchecked, True)
                Next
                .Properties.EndUpdate()
                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                DirectCast(.Properties, RepositoryItemPopupContainerEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                DirectCast(.Properties, RepositoryItemPopupBase).ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
                ' Keeps EditValue equal to the checked items joined by the comma separator set
                ' above.
                .Properties.SynchronizeEditValueWithCheckedItems = True
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetDesignType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dtblDesigns) Then
                dtblDesigns.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs from FormClosing and when setup in xShow fails. The Catch swallows errors, and the
    ''' Finally block still closes the connection even if a disposal step throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _reportTble.Dispose()
            _COMN_FUNC = Nothing
            _validator = Nothing

            If Not IsNothing(_xtraStokrep) Then _xtraStokrep.Dispose()
            _COMN_CTRLS = Nothing
            _Services = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If

            If Not IsNothing(_xtraStokrep) Then _xtraStokrep.Dispose()
        End Try
    End Sub

#End Region

    Private Sub xtraStokrep_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub xtraStokrep_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only unmodified keys act: F9 closes, F5 previews and Escape toggles the filter group.
        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If

        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.F5 Then
            btnPreview.PerformClick()
        End If

        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            _COMN_FUNC.ShowHideLayoutGrpHeader(Me.loutGrpFilers, Not loutGrpFilers.Expanded)
        End If
    End Sub

#Region "BUTTON EVENTS"
    ''' <summary>
    ''' Returns True when the preview pass finishes, even if no data was found; any exception shows
    ''' a message tagged [GeneratePreview] and returns False. The wait cursor is always reset.
    ''' </summary>
    Private Function GeneratePreview() As Boolean
        GeneratePreview = False
        Dim ds As New DataSet("PROSTOK")

        Try

            Cursor.Current = Cursors.WaitCursor
            If Not IsNothing(_xtraStokrep) Then
                ' Detach the print control before disposing the old report so that it no longer
                ' points to a disposed printing system.
                pntCtrl.PrintingSystem = Nothing
                _xtraStokrep.Dispose()
            End If
            _xtraStokrep = New xtraProStockRepo
            ' False asks for the full data rows, unlike the column-only call in SetCtrls.
            ds.Tables.Add(PropulateReport(False))
            ' Writes the data together with its schema to Reports\PROSTOK\ProStok.xml on every
            ' preview, even when the table is empty.
            ds.WriteXml(My.Application.Info.DirectoryPath & "\Reports\PROSTOK\ProStok.xml", XmlWriteMode.WriteSchema)
            If Me.CMB_LAY_OUT.Text.Trim.Length > 0 Then
                ' A chosen layout name maps to a .repx file in the same Reports\PROSTOK folder.
                _xtraStokrep.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\PROSTOK\" & Me.CMB_LAY_OUT.Text & ".repx")
            End If
            ' With no layout named, AddBands builds bands from the table and fixed column lists
            ' instead.
            If Me.CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraStokrep, ds.Tables(0), {}, {"ITEM_NAME", "ITEM_GRP", "OPENING", "INWARD", "OUTWARD", "BALANCE", "RATE", "VALUES"}, {"OPENING", "INWARD", "OUTWARD", "BALANCE", "VALUES"})

            ' An empty table still counts as success: the user gets a message, the filter group
            ' stays open and the settings are still saved below.
            If ds.Tables(0).Rows.Count > 0 Then
                _xtraStokrep.DataSource = ds
                pntCtrl.PrintingSystem = _xtraStokrep.PrintingSystem
                _xtraStokrep.CreateDocument(True)
                _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, False)
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Saves the current control values and layout name for this menu tag and user, so the
            ' next xShow can restore them.
            _COMN_FUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REP_TAG, Me.CMB_LAY_OUT.Text, _USERID, _CONN, False)
            GeneratePreview = True
        Catch ex As Exception
            GeneratePreview = False
            XtraMessageBox.Show("[GeneratePreview]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

            Cursor.Current = Cursors.Default
        End Try
    End Function

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        GeneratePreview()
    End Sub

#End Region

    ''' <summary>
    ''' Merges the company header with the stock rows: each item row gets its own copy of the first
    ''' header row. For example, 3 item rows give PRMKEY 1, 2 and 3, each with the same header
    ''' values.
    ''' </summary>
    Private Function PropulateReport(ByVal ColPopulate As Boolean) As DataTable
        Dim dtbl As New DataTable("PROSTOK")
        Dim dtblItems As New DataTable
        Dim tblCompInfo As New DataTable
        Dim dRow As DataRow = Nothing
        Dim pcol As DataColumn
        Try
            ' PRMKEY numbers the rows in insertion order, starting at 1 and stepping by 1.
            Dim col As DataColumn = dtbl.Columns.Add("PRMKEY", GetType(Integer))
            col.AutoIncrement = True
            col.AutoIncrementSeed = 1
            col.AutoIncrementStep = 1

            tblCompInfo = _Services.GetCompanyXReportHeader(Me._COMPANYID, _CONN, Me._COMPANYID)

            dtblItems = WriteStockTable(ColPopulate)
            For Each col0 As DataColumn In tblCompInfo.Columns
                Dim dcol As DataColumn = dtbl.Columns.Add(col0.ColumnName, col0.DataType)
                ' Header columns default to an empty string so that a row never leaves them unset.
                dcol.DefaultValue = ""
            Next

            For Each col1 As DataColumn In dtblItems.Columns
                ' A column name that already exists in the header or is PRMKEY makes Columns.Add
                ' throw, and control goes to the Catch.
                pcol = dtbl.Columns.Add(col1.ColumnName, col1.DataType)
            Next

            For Each R As DataRow In dtblItems.Rows
                dRow = dtbl.NewRow()
                For Each col2 As DataColumn In tblCompInfo.Columns
                    ' Only header row 0 is used; with no header rows and at least one item row,
                    ' this line throws.
                    dRow(col2.ColumnName) = tblCompInfo.Rows(0)(col2.ColumnName)
                Next
                For Each col3 As DataColumn In dtblItems.Columns
                    dRow(col3.ColumnName) = R(col3.ColumnName)
                Next
                dtbl.Rows.Add(dRow)
            Next
        Catch ex As Exception
            ' On any error the message is shown and the table built so far is still returned,
            ' possibly with only some of its columns or rows.
            XtraMessageBox.Show("[PropulateReport]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dRow = Nothing
            tblCompInfo.Dispose()
            dtblItems.Dispose()
        End Try
        Return dtbl
    End Function

End Class
