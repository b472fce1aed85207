' Lets a user assign printer names and a DOS or WINDOWS print type to each menu entry under
' Transaction and Inventory for one company, and keeps them in the MySQL settings table. The
' constructor opens a connection, loads this company's settings rows and the CompanyId 0 rows into
' dtSettings, and builds a two-level tree from menu_run and menumaster. Selecting a child node
' rebuilds the grid and label through ControlFlow, then InsertData fills the grid from dtSettings.
' The grid's Validating handler writes its rows back into dtSettings as comma lists. Save deletes
' the company's rows and the CompanyId 0 rows from the table and inserts every row of dtSettings.
Option Compare Text

Public Class frmPrefSettings
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in New and used by every query on the form; it is released when the form closes or is
    ''' disposed.
    ''' </summary>
    Dim conn As MySql.Data.MySqlClient.MySqlConnection
    Dim dtForms As New DataTable
    Dim dtChild As New DataTable
    Dim dtSubChild As New DataTable
    ''' <summary>
    ''' Reused for each grid: it is cleared and refilled with printmaster names every time
    ''' ControlFlow runs.
    ''' </summary>
    Dim dtPrint As New DataTable
    ''' <summary>
    ''' In-memory copy of the settings rows, edited by the grid's Validating handler and written
    ''' back in full by Save. Save maps column 0 to Trnasid, 2 to menu_descr, 3 to Print, 4 to
    ''' CompanyId and 5 to Type.
    ''' </summary>
    Dim dtSettings As New DataTable

    ''' <summary>
    ''' Created by ControlFlow. Its Tag holds the selected menu name that InsertData matches against
    ''' menu_descr, and its Text is that name plus " PRINT".
    ''' </summary>
    Dim lblPrint As Label
    ''' <summary>
    ''' SettingId's state: iCtr marks whether the starting id has been read from the table, and nId
    ''' is the last id handed out.
    ''' </summary>
    Dim iCtr As Integer
    Dim nId As Integer
    Dim _CompanyId As Integer = 0

    Private Sub DataSetLoading()

        dtSettings.Clear()
        Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("select * from settings where companyId  in ( " + _CompanyId.ToString + ", 0 ) ", conn)
            da.Fill(dtSettings)
        End Using
        ' The key on column 0 lets Validating find a row by its id with Rows.Find. Setting it
        ' throws if two loaded rows share the same column 0 value.
        dtSettings.PrimaryKey = New DataColumn() {dtSettings.Columns(0)}
    End Sub

    ''' <summary>
    ''' Adds one root node per top-level menu row and then fills in its children. dtForms is not
    ''' cleared first, so each call appends to the rows already loaded.
    ''' </summary>
    Public Sub TreeviewItem()
        Dim n As Integer
        Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(" select * from menu_run where menu_descr <> 'SEP' and menu_descr  in ('&Transaction','&Inventory') and menu_parent = 0 ", conn)
            da.Fill(dtForms)
        End Using

        tvForms.Nodes.Clear()

        For n = 0 To dtForms.Rows.Count - 1
            Dim nodeX As New TreeNode

            nodeX.Text = dtForms.Rows(n).Item(2).ToString.Replace("&", "")
            nodeX.NodeFont = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)
            nodeX.ForeColor = Color.DarkSlateGray
            nodeX.Tag = 0

            tvForms.Nodes.Add(nodeX)
            GetTransSubMenuList(nodeX, dtForms.Rows(n).Item(0))
        Next
    End Sub

    ''' <summary>
    ''' Children are matched by the first letter of the parent node's text, not by the menu id
    ''' passed in. For example, "Transaction" queries menu_for = "T" and "Inventory" queries
    ''' menu_for = "I".
    ''' </summary>
    Public Sub GetTransSubMenuList(ByVal oTreeNode As TreeNode, ByVal nMenuParent As Integer)
        Dim n As Integer

        ' Cleared on every call, so each parent node gets only the rows for its own letter.
        dtChild.Rows.Clear()
        Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(" select * from menumaster where menu_for = @menuFor", conn)
            da.SelectCommand.Parameters.AddWithValue("@menuFor", oTreeNode.Text.ToString.Substring(0, 1))
            da.Fill(dtChild)
        End Using

        If dtChild.Rows.Count > 0 Then
            For n = 0 To dtChild.Rows.Count - 1
                Dim nodeX As New TreeNode

                nodeX.Text = dtChild.Rows(n).Item(1).ToString.Replace("&", "")
                ' The uppercased name without "&" becomes the key passed to ControlFlow, and from
                ' there it is stored as menu_descr. For example, "&Sales" gives "SALES".
                nodeX.Name = UCase(dtChild.Rows(n).Item(1).ToString.Replace("&", ""))
                nodeX.NodeFont = New Font("Verdana", 9, FontStyle.Bold, GraphicsUnit.Point)
                nodeX.ForeColor = Color.DarkSalmon
                nodeX.Tag = 0
                oTreeNode.Nodes.Add(nodeX)
            Next
        End If
    End Sub
    Private Sub tvForms_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvForms.AfterSelect

        ' Each child selection adds a new grid and label to Controls; ControlFlow disposes the
        ' previous pair, and other controls are only hidden here.
        clearData()
        ' A root node only gets the hiding done by clearData; no new grid is built for it.
        If e.Node.Parent Is Nothing Then
        Else
            ControlFlow("", e.Node.Name)
        End If
        InsertData()
    End Sub

    ''' <summary>
    ''' Fills the current grid from dtSettings for the menu in lblPrint.Tag. If there is no label,
    ''' the label text is empty, no settings are loaded or no row matches, the freshly built grid is
    ''' left empty.
    ''' </summary>
    Private Sub InsertData()

        Dim dt As New DataTable
        Dim dv As New DataView()


        If Not lblPrint Is Nothing Then
            If lblPrint.Text <> "" Then
                If dtSettings.Rows.Count > 0 Then
                    If dtSettings.Select("menu_descr = '" + lblPrint.Tag + "'").Length > 0 Then
                        ' Print (column 3) and Type (column 5) hold comma lists in matching order,
                        ' e.g. "A,B" with "DOS,WINDOWS" gives two grid rows, (A, DOS) and (B,
                        ' WINDOWS). This company's own row, once it has one, holds the whole list,
                        ' so the CompanyId 0 default is shown only until then.
                        Dim cFilter As String = "menu_descr = '" + lblPrint.Tag + "'"
                        If dtSettings.Select(cFilter + " and CompanyId = " + _CompanyId.ToString).Length > 0 Then cFilter += " and CompanyId = " + _CompanyId.ToString
                        ' Matching rows come out in Trnasid order, so the grid lists them in the
                        ' order they were created.
                        dv = New DataView(dtSettings, cFilter, "TrnasId", DataViewRowState.CurrentRows)
                        dt = dv.ToTable
                        dgvPrintData.Rows.Clear()
                        If dt.Rows.Count > 0 Then

                            For ctr As Integer = 0 To dt.Rows.Count - 1
                                ' A Print value with no comma gives a single grid row, and a
                                ' DBNull Print value is shown as an empty cell.
                                If dt.Rows(ctr)(3).ToString.Split(",").Length = 1 Then
                                    Dim nSingle As Integer = dgvPrintData.Rows.Add()
                                    dgvPrintData.Item(0, nSingle).Value = IIf(dt.Rows(ctr)(3) Is System.DBNull.Value, "", dt.Rows(ctr)(3))
                                    dgvPrintData.Item(1, nSingle).Value = dt.Rows(ctr)(5)
                                Else
                                    ' Each Print entry is paired with the Type entry at the same
                                    ' position. Type must therefore have at least as many comma
                                    ' entries as Print, or the indexing throws.
                                    For as1 As Integer = 0 To dt.Rows(ctr)(3).ToString.Split(",").Length - 1
                                        Dim nMulti As Integer = dgvPrintData.Rows.Add()
                                        dgvPrintData.Item(0, nMulti).Value = dt.Rows(ctr)(3).ToString.Split(",")(as1)
                                        dgvPrintData.Item(1, nMulti).Value = dt.Rows(ctr)(5).ToString.Split(",")(as1)
                                    Next
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Replaces the previous grid and label with new ones for the menu in name.
    ''' </summary>
    Private Sub ControlFlow(ByVal Code As String, ByVal name As String)

        Dim dts As New DataTable
        If dgvPrintData IsNot Nothing Then
            dgvPrintData.Dispose()
        End If
        If lblPrint IsNot Nothing Then
            lblPrint.Dispose()
        End If
        dgvPrintData = New DataGridView
        ' New column objects are created each time because the old ones belonged to the grid that
        ' was just disposed.
        colPrintType = New DataGridViewComboBoxColumn
        colType = New DataGridViewComboBoxColumn

        dgvPrintData.BackgroundColor = System.Drawing.SystemColors.ActiveCaptionText
        dgvPrintData.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvPrintData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPrintType, Me.colType})
        dgvPrintData.Location = New System.Drawing.Point(271, 81)
        dgvPrintData.Name = "dgvPrintData"
        dgvPrintData.Size = New System.Drawing.Size(348, 270)
        dgvPrintData.TabIndex = 3

        colPrintType.HeaderText = name + " Print"
        colPrintType.Name = "colPrintType"
        colPrintType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        colPrintType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        colPrintType.Width = 200

        colType.HeaderText = "Type"
        colType.Items.AddRange(New Object() {"DOS", "WINDOWS"})
        colType.Name = "colType"
        colType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]


        Me.Controls.Add(dgvPrintData)

        lblPrint = New Label
        lblPrint.Location = New System.Drawing.Point(225, 21)
        ' Validating gets the menu name back by removing " PRINT" from this text. For example,
        ' "SALES" gives the text "SALES PRINT" and the Tag "SALES".
        lblPrint.Text = name + " PRINT"
        lblPrint.Tag = name
        lblPrint.Size = New System.Drawing.Size(175, 13)
        Me.Controls.Add(lblPrint)

        'Printer Name----------------

        dtPrint.Rows.Clear()

        ' Each printer name returned becomes an item in the Print combo column.
        Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(" select printname from  printmaster ", conn)
            da.Fill(dtPrint)
        End Using

        If dtPrint.Rows.Count > 0 Then

            For ctr As Integer = 0 To dtPrint.Rows.Count - 1
                colPrintType.Items.Add(dtPrint.Rows(ctr).Item(0))
            Next
        End If


        ' The handlers are attached to this new grid only. The grid that was disposed takes its
        ' own handlers with it.
        AddHandler dgvPrintData.Validating, AddressOf dgvPrintData_Validating
        AddHandler dgvPrintData.KeyDown, AddressOf dgvPrintData_Keydown
        AddHandler dgvPrintData.DataError, AddressOf dgvPrintData_DataError

    End Sub
    ''' <summary>
    ''' Hides every ComboBox, Label and DataGridView placed directly on the form, including the
    ''' designer's own labels. Controls inside containers and other control types stay visible.
    ''' </summary>
    Private Sub clearData()

        For n As Integer = 0 To Me.Controls.Count - 1
            If TypeOf Me.Controls(n) Is ComboBox OrElse TypeOf Me.Controls(n) Is Label OrElse TypeOf Me.Controls(n) Is DataGridView Then
                Me.Controls(n).Hide()
            End If
        Next

    End Sub

    Private Sub dgvPrintData_Keydown(sender As Object, e As KeyEventArgs)
        If e.Shift Then

            'all shift+del
            If e.KeyCode = Keys.Delete Then
                ' In VB, a Nothing cell value compares equal to "", so Shift+Delete leaves empty
                ' rows and the new-row placeholder in place.
                If dgvPrintData.CurrentRow.Cells(0).Value <> "" Then
                    dgvPrintData.Rows.Remove(dgvPrintData.CurrentRow)
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the grid. It rewrites this company's settings row for the current
    ''' menu from the grid, and creates the row if the company has none yet.
    ''' </summary>
    Private Sub dgvPrintData_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)


        Dim nRow As Integer = 0
        Dim dv As New DataView
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim Print As String = ""

        If dtSettings.Rows.Count > 0 Then
            dv = New DataView(dtSettings, "menu_descr = '" + lblPrint.Text.Replace(" PRINT", "") + "' and CompanyId = " + _CompanyId.ToString, "Trnasid", DataViewRowState.CurrentRows)
            dt = dv.ToTable
            If dt.Rows.Count > 0 Then
                ' Converts the matched row's id into its index in dtSettings through the primary
                ' key.
                nRow = dtSettings.Rows.IndexOf(dtSettings.Rows.Find(dt.Rows(0).Item(0)))
            Else
                dr = dtSettings.NewRow
                ' The new row's index equals the row count taken before the row is added.
                nRow = dtSettings.Rows.Count
                dr.Item(0) = SettingId()
                dtSettings.Rows.Add(dr)
            End If

        Else
            dr = dtSettings.NewRow
            nRow = dtSettings.Rows.Count
            dr.Item(0) = SettingId()
            dtSettings.Rows.Add(dr)
        End If


        If Not dgvPrintData.RowCount = 0 Then
            dtSettings.Rows(nRow).Item(3) = ""
            dtSettings.Rows(nRow).Item(5) = ""
            For n As Integer = 0 To dgvPrintData.RowCount - 1
                If dgvPrintData.Item(0, n).Value <> "" Then
                    ' Rows whose Print cell is empty or Nothing are skipped, so the new-row
                    ' placeholder adds nothing to the lists.
                    dtSettings.Rows(nRow).Item(3) += dgvPrintData.Item(0, n).Value + ","
                    dtSettings.Rows(nRow).Item(5) += dgvPrintData.Item(1, n).Value + ","
                End If
            Next
            ' Strips the trailing comma: "A,B," splits into 3 parts and becomes "A,B". If every
            ' row was skipped, the value stays "" because it splits into only 1 part.
            If dtSettings.Rows(nRow).Item(3).ToString.Split(",").Length > 1 Then
                dtSettings.Rows(nRow).Item(3) = dtSettings.Rows(nRow).Item(3).ToString.Substring(0, dtSettings.Rows(nRow).Item(3).ToString.Length - 1)
                dtSettings.Rows(nRow).Item(5) = dtSettings.Rows(nRow).Item(5).ToString.Substring(0, dtSettings.Rows(nRow).Item(5).ToString.Length - 1)
            End If
        Else
            dtSettings.Rows(nRow).Item(3) = dgvPrintData.Item(0, 0).Value
            dtSettings.Rows(nRow).Item(5) = dgvPrintData.Item(1, 0).Value


        End If

        ' The row is stamped with this company; rows loaded under CompanyId 0 are not picked
        ' above, so they keep CompanyId 0.
        dtSettings.Rows(nRow).Item(2) = lblPrint.Tag
        dtSettings.Rows(nRow).Item(4) = _CompanyId

    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clicking Save takes focus from the grid, so the grid's Validating handler has already copied
    ''' its rows into dtSettings. The loaded CompanyId 0 rows are deleted and reinserted along with
    ''' the company's own rows.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

        Dim sq As String = ""
        Dim r As Integer

        Try

            ' The delete runs before any insert. If an insert throws, the delete and the earlier
            ' inserts have already been executed; the error is shown and the form stays open.
            Services.ExecuteQuery("delete from settings where CompanyId in ( " + _CompanyId.ToString + ", 0 )", conn)


            For R = 0 To dtSettings.Rows.Count - 1
                sq = " insert into settings ( Trnasid, menu_descr, Print, Type, CompanyId ) values   ( '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(dtSettings.Rows(R)(0).ToString) + "','" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(dtSettings.Rows(R)(2).ToString) + "','" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(dtSettings.Rows(R)(3).ToString) + "','" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(dtSettings.Rows(R)(5).ToString) + "','" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(dtSettings.Rows(R)(4).ToString) + "')"
                Services.ExecuteQuery(sq, conn)
            Next

            MessageBox.Show("Data is save.", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            dtSettings.Dispose()
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "GARRETRA Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Only the first call reads the table. For example, a table maximum of 41 gives 42, and later
    ''' calls return 43, 44 and so on from memory, so rows added before Save do not share an id.
    ''' </summary>
    Private Function SettingId() As Integer

        If iCtr = 0 Then
            nId = Integer.Parse(Services.ExecuteQuery(" select ifnull(max(Trnasid),0) + 1 from settings ", conn).Tables(0).Rows(0).Item(0).ToString)
            iCtr += 1
        Else
            nId += 1
        End If
        Return nId

    End Function

    Sub New(ByVal DatabaseName As String, ByVal CompanyId As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' The company id must be set before DataSetLoading, whose query filters on it.
        _CompanyId = CompanyId
        DataSetLoading()
        TreeviewItem()

    End Sub

    ''' <summary>
    ''' Having a handler, even an empty one, stops the grid from showing its default error dialog
    ''' for data errors, such as a cell value that is not in a combo column's items.
    ''' </summary>
    Private Sub dgvPrintData_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)

    End Sub

    ''' <summary>
    ''' Handles both FormClosed and Disposed so that the connection opened in New is released on
    ''' either path.
    ''' </summary>
    Private Sub frmPrefSettings_Disposed(sender As Object, e As System.EventArgs) Handles Me.FormClosed, Me.Disposed
        If conn IsNot Nothing Then
            conn.Dispose()
        End If
    End Sub
End Class
