' Lets the user choose a date range, companies, and either account groups (optionally narrowed to
' checked parties) or one account, then loads ledger rows from a MySQL stored procedure and shows
' them in a DevExpress report preview. Control runs from btnShow through ValidateEntry, ReadData
' and LoadPreview. ReadData adds a per-party running balance and company header columns before
' binding. A second path, btnIndex, writes page numbers from an XML file into account rows through
' UpdateLpage, then SetFormat previews an index of those accounts. The shared _INDEX_PREVIEW flag
' records which report is on screen, so layout editing targets the right one.
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports System.Xml


Partial Public Class frmFinalLedger
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Index 0 is group mode, where groups and parties can be picked; index 1 is single-account
    ''' mode, where only lupAccount is active. ValidateEntry and ReadData branch on the same index,
    ''' so the three must stay in step.
    ''' </summary>
    Private Sub rbGrp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbGrp.SelectedIndexChanged
        cmbGroups.Enabled = (rbGrp.SelectedIndex = 0)
        cmbParties.Enabled = (rbGrp.SelectedIndex = 0)
        lupAccount.Enabled = (rbGrp.SelectedIndex = 1)
    End Sub
    ''' <summary>
    ''' Handles both date boxes: Enter (character code 13) becomes a simulated Tab, so the user can
    ''' move From to To and onward with the keyboard.
    ''' </summary>
    Private Sub txtFrom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFrom.KeyPress, txtTo.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The ledger loads only after validation passes. Clearing _INDEX_PREVIEW afterwards means a
    ''' later layout change edits the ledger report, not the index.
    ''' </summary>
    Private Sub btnShow_Click(sender As Object, e As EventArgs) Handles btnShow.Click
        If ValidateEntry() Then
            ReadData()
            _INDEX_PREVIEW = False
        End If
    End Sub
    ''' <summary>
    ''' Starts at False, and each failed check focuses its control and leaves through Exit Try
    ''' before the final True is set. An exception, such as ToString on an EditValue that is
    ''' Nothing, also yields False after a message.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        ValidateEntry = False
        Try
            If _Validator.ValidateTrasactionDate(txtFrom.Text, _CompanyID, _CONN, 0, True, False, True) = False Then
                txtFrom.Focus()
                Exit Try
            End If

            If _Validator.ValidateTrasactionDate(txtTo.Text, _CompanyID, _CONN, 0, True, False, True) = False Then
                txtTo.Focus()
                Exit Try
            End If
            ' The company value is a comma-separated ID string, and it must not be blank.
            If cmbCompany.EditValue.ToString.Trim.Length = 0 Then
                XtraMessageBox.Show("At least one Company should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                cmbCompany.Focus()
                Exit Try
            End If
            ' Group mode needs at least one group, but parties may stay empty, in which case
            ' ReadData reports the whole groups. Account mode needs the lookup value.
            Select Case rbGrp.SelectedIndex
                Case 0
                    If cmbGroups.EditValue.ToString.Trim.Length = 0 Then
                        XtraMessageBox.Show("At least one Group should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbGroups.Focus()
                        Exit Try
                    End If
                Case 1
                    If lupAccount.EditValue.ToString.Trim.Length = 0 Then
                        XtraMessageBox.Show("Party Account should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lupAccount.Focus()
                        Exit Try
                    End If
            End Select
            ValidateEntry = True
        Catch ex As Exception
            ValidateEntry = False
            XtraMessageBox.Show("[ValidateEntry]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    ''' <summary>
    ''' Fills DTBLE_LEDGER with one row per procedure row, plus header columns and BALANCE/DRCR.
    ''' With parties checked, or in account mode, it calls CONFIR_AC_LDGR with pACID; otherwise it
    ''' calls CONFIR_GROUP_LDGR with pGROUPIDS. Both receive dates as yyyy/MM/dd and a single-space
    ''' pHAVING.
    ''' </summary>
    Private Sub ReadData()
        Dim _STR_SQL As String = "CONFIR_GROUP_LDGR"
        Dim sumTable As DataTable = New DataTable
        Dim iACID As Integer = 0
        Dim drCR As Double = 0
        Dim dRow As DataRow
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable = New DataTable("COMPANY")
        Dim _sumBalance As Double = 0
        Dim DrCrType As String = ""
        Try
            ' Print stays off while loading, and the Finally block turns it back on whatever the
            ' outcome.
            btnPrint.Enabled = False
            ' Reset drops columns as well as rows. This is needed because the columns are re-added
            ' on every run, and adding a name that is already present would throw.
            DTBLE_LEDGER.Reset()
            SCMNGR.ShowWaitForm()
            If cmbLayouts.Text.Trim.Length > 0 Then _COMNFUNC.SetDefaultPrintFormat(-23, _CompanyID, cmbLayouts.Text, _CONN, "WIN", -1)
            Select Case rbGrp.SelectedIndex
                Case 0
                    If cmbParties.EditValue.ToString.Trim.Length > 0 Then
                        _STR_SQL = "CONFIR_AC_LDGR"

                        Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(_STR_SQL, _CONN)
                            da.SelectCommand.CommandType = CommandType.StoredProcedure
                            ' The command timeout reuses the connection's timeout value.
                            da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            da.SelectCommand.Parameters.AddWithValue("pFROMDT", Date.Parse(txtFrom.Text).ToString("yyyy/MM/dd"))
                            da.SelectCommand.Parameters.AddWithValue("pCOMPANIES", cmbCompany.EditValue)
                            da.SelectCommand.Parameters.AddWithValue("pACID", cmbParties.EditValue)
                            da.SelectCommand.Parameters.AddWithValue("pTODT", Date.Parse(txtTo.Text).ToString("yyyy/MM/dd"))
                            da.SelectCommand.Parameters.AddWithValue("pHAVING", " ")
                            da.Fill(sumTable)
                        End Using


                    Else
                        _STR_SQL = "CONFIR_GROUP_LDGR"
                        Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(_STR_SQL, _CONN)
                            da.SelectCommand.CommandType = CommandType.StoredProcedure
                            da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                            da.SelectCommand.Parameters.AddWithValue("pFROMDT", Date.Parse(txtFrom.Text).ToString("yyyy/MM/dd"))
                            da.SelectCommand.Parameters.AddWithValue("pCOMPANIES", cmbCompany.EditValue)
                            da.SelectCommand.Parameters.AddWithValue("pGROUPIDS", cmbGroups.EditValue)
                            da.SelectCommand.Parameters.AddWithValue("pTODT", Date.Parse(txtTo.Text).ToString("yyyy/MM/dd"))
                            da.SelectCommand.Parameters.AddWithValue("pHAVING", " ")
                            da.Fill(sumTable)
                        End Using

                    End If
                Case 1
                    _STR_SQL = "CONFIR_AC_LDGR"
                    Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(_STR_SQL, _CONN)
                        da.SelectCommand.CommandType = CommandType.StoredProcedure
                        da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                        da.SelectCommand.Parameters.AddWithValue("pFROMDT", Date.Parse(txtFrom.Text).ToString("yyyy/MM/dd"))
                        da.SelectCommand.Parameters.AddWithValue("pCOMPANIES", cmbCompany.EditValue)
                        da.SelectCommand.Parameters.AddWithValue("pACID", lupAccount.EditValue)
                        da.SelectCommand.Parameters.AddWithValue("pTODT", Date.Parse(txtTo.Text).ToString("yyyy/MM/dd"))
                        da.SelectCommand.Parameters.AddWithValue("pHAVING", " ")
                        da.Fill(sumTable)
                    End Using

            End Select
            ' Only row 0 of the header table is used, and its values are copied into every ledger
            ' row.
            dt = _Services.GetCompanyXReportHeader(cmbCompany.EditValue, _CONN, _CompanyID)
            ' An empty result shows a message and no preview, but the Finally cleanup still runs.
            If sumTable.Rows.Count > 0 Then
                For Each dc As DataColumn In dt.Columns
                    DTBLE_LEDGER.Columns.Add(dc.ColumnName, dc.DataType).DefaultValue = ""
                Next
                For Each dc As DataColumn In sumTable.Columns
                    DTBLE_LEDGER.Columns.Add(dc.ColumnName, dc.DataType)
                Next
                ' BALANCE and DRCR go after the procedure columns. TRNDT is retyped to DateTime
                ' while the table is still empty, so the procedure must return a TRNDT column or
                ' this line throws.
                DTBLE_LEDGER.Columns.Add("BALANCE", GetType(Double)).DefaultValue = 0
                DTBLE_LEDGER.Columns("TRNDT").DataType = GetType(DateTime)
                DTBLE_LEDGER.Columns.Add("DRCR", GetType(String)).DefaultValue = ""
                For Each dRowX As DataRow In sumTable.Rows
                    dRow = DTBLE_LEDGER.NewRow
                    For Each dc As DataColumn In dt.Columns
                        dRow(dc.ColumnName) = dt.Rows(0)(dc.ColumnName)
                    Next
                    ' The running balance restarts whenever PARTY_ID differs from the previous
                    ' row, so the rows are expected to come grouped by party. For example, parties
                    ' 5,5,7,5 produce three runs, and the last run for 5 starts again from 0.
                    If iACID <> Val(dRowX.Item("PARTY_ID")) Then
                        iACID = Val(dRowX.Item("PARTY_ID"))
                        drCR = 0

                        ' The totals cover every row of this party in sumTable. For example,
                        ' TOTAL_DR summing to 1500 and TOTAL_CR to 2000 gives -500, so the label
                        ' is "Cr" and the value becomes 500.
                        _sumBalance = sumTable.Compute("SUM(TOTAL_DR)-SUM(TOTAL_CR)", "PARTY_ID=" & iACID)
                        If _sumBalance < 0 Then
                            DrCrType = "Cr"
                        Else
                            DrCrType = "Dr"
                        End If
                        _sumBalance = Math.Abs(_sumBalance)
                    End If
                    ' Every row of a party carries the same label, taken from its totals and not
                    ' from the row's own running balance.
                    dRow("DRCR") = DrCrType
                    For Each dc As DataColumn In sumTable.Columns
                        Select Case dc.ColumnName.ToUpper
                            Case "TRNDT"
                                ' TRNDT is parsed again to match the DateTime column type set
                                ' above.
                                dRow(dc.ColumnName) = Date.Parse(dRowX.Item(dc.ColumnName))
                            Case "CRAMT"
                                ' CRAMT is stored as a positive amount; for example, -250 is shown
                                ' as 250.
                                dRow(dc.ColumnName) = Math.Abs(Val(dRowX.Item(dc.ColumnName)))
                            Case Else
                                dRow(dc.ColumnName) = dRowX.Item(dc.ColumnName)
                        End Select
                    Next
                    ' The running balance uses the source CRAMT through Val, not the absolute
                    ' value written above. For example, a balance of 1000 with DRAMT 0 and CRAMT
                    ' 300 becomes 700.
                    drCR = drCR + Val(dRowX.Item("DRAMT")) - Val(dRowX.Item("CRAMT"))
                    dRow("BALANCE") = drCR
                    DTBLE_LEDGER.Rows.Add(dRow)
                Next
                ' The filled table, with its schema, is written to FLedger.xml in the layout
                ' folder before the preview is built.
                ds.Tables.Add(DTBLE_LEDGER)
                ds.WriteXml(_LayOutPath & "\FLedger.xml", XmlWriteMode.WriteSchema)
                LoadPreview(ds)
            Else
                XtraMessageBox.Show("There is nothing to report.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ReadData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

            ' DTBLE_LEDGER is detached before ds is disposed, because a table can belong to only
            ' one DataSet and the next run adds it again. The preview survives the Clear below
            ' because LoadPreview bound a copy.
            ds.Tables.Clear()
            ds.Dispose()
            DTBLE_LEDGER.Clear()
            dRow = Nothing
            sumTable.Dispose()
            SCMNGR.CloseWaitForm()
            btnPrint.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Builds a fresh report each time and loads the chosen layout file from _LayOutPath if one is
    ''' named. It binds a copy of the data so ReadData's cleanup cannot empty the preview. It hands
    ''' the report's PrintingSystem to pCtrl and renders it, then enables the index button.
    ''' </summary>
    Private Sub LoadPreview(ByVal pdSet As DataSet)
        Try
            _finalLedger = New finalLedger
            If cmbLayouts.Text.Trim.Length > 0 Then _finalLedger.LoadLayout(_LayOutPath & "\" & cmbLayouts.Text)

            _finalLedger.DataSource = pdSet.Copy()
            pCtrl.PrintingSystem = _finalLedger.PrintingSystem
            _finalLedger.CreateDocument()
            btnIndex.Enabled = True
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPreview]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' _INDEX_PREVIEW chooses which report opens in the designer. When the dialog closes, the
    ''' document is regenerated and the matching layout list is refreshed.
    ''' </summary>
    Private Sub bbCngeLayout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbCngeLayout.ItemClick
        Try
            If _INDEX_PREVIEW = False Then
                DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowDesignerDialog(_finalLedger)
                _finalLedger.CreateDocument()
                AddLayouts()
            Else
                DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowDesignerDialog(_xr_LIndex)
                _xr_LIndex.CreateDocument()
                AddIndexLayouts()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ChangeLayout]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the ledger report object, whichever preview is currently shown.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try

            DevExpress.XtraReports.UI.XtraReportPreviewExtensions.Print(_finalLedger)

        Catch ex As Exception
            XtraMessageBox.Show("[ChangeLayout]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Any change to the checked groups rebuilds the party list, which drops earlier party checks.
    ''' </summary>
    Private Sub cmbGroups_EditValueChanged(sender As Object, e As EventArgs) Handles cmbGroups.EditValueChanged

        SetGroupParties()

    End Sub

    Private Sub cmbGroups_QueryCloseUp(sender As Object, e As CancelEventArgs) Handles cmbGroups.QueryCloseUp

    End Sub
    ''' <summary>
    ''' Rebuilds cmbParties from ACCOUNT_LIST for the chosen groups and companies. If EditValue is
    ''' Nothing, the existing list is kept; if the selection is blank, the list is emptied. When no
    ''' company text is present, the current _CompanyID is used instead.
    ''' </summary>
    Private Sub SetGroupParties()
        Dim dt As DataTable = New DataTable
        Dim pID As String = ""
        Dim pWhere As String = ""
        Dim sACG As String = ""
        Dim sHaving As String = ""

        Try
            If IsNothing(cmbGroups.EditValue) = True Then Exit Try
            If cmbGroups.EditValue.ToString.Trim.Length = 0 Then
                cmbParties.Properties.BeginUpdate()
                cmbParties.Properties.Items.Clear()
                cmbParties.Properties.EndUpdate()
                Exit Try
            End If
            If cmbCompany.Text.Trim.Length = 0 Then
                sACG = _CompanyID
            Else
                sACG = cmbCompany.EditValue.ToString
            End If
            ' Each ID passes through ToIdList before going into pWHERE, so only parsed integers
            ' reach the clause. A non-numeric part throws and ends in the Catch below.
            pWhere = " where (mainac.actypegrpid in (" & ToIdList(cmbGroups.EditValue) & ")) and (garretra.companyid in (" & ToIdList(sACG) & ")) "
            ' Index 1 keeps accounts whose OP_BALANCE is not zero, and index 2 keeps those whose
            ' BALANCE is not zero. Any other index sends an empty HAVING.
            Select Case CMB_PARTY_TYPE.SelectedIndex
                Case 1
                    sHaving = " having (OP_BALANCE<>0) "
                Case 2
                    sHaving = " having (BALANCE<>0) "
            End Select
            Using da As New MySqlDataAdapter("ACCOUNT_LIST", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("pWHERE", pWhere)
                da.SelectCommand.Parameters.AddWithValue("pHAVING", sHaving)
                da.Fill(dt)
            End Using

            With cmbParties
                .Properties.BeginUpdate()
                .Properties.Items.Clear()

                For Each dRow As DataRow In dt.Rows
                    ' Display text comes from AC_CODE_ADD1_CITY and the item value from ID. Every
                    ' item starts unchecked.
                    pID = dRow("AC_CODE_ADD1_CITY")
                    .Properties.Items.Add(dRow("ID"), pID, CheckState.Unchecked, True)
                Next


                .Properties.EndUpdate()
                .Properties.SeparatorChar = ","c
                .Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standalone
                .Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                .Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
                ' With sync on, EditValue becomes the checked IDs joined by the comma separator,
                ' and ReadData passes that string as pACID.
                .Properties.SynchronizeEditValueWithCheckedItems = True
                .Properties.DropDownRows = 15
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception

            XtraMessageBox.Show("[SetGroupParties]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Splits on commas, skips blank parts, parses each part as a Long with invariant culture, and
    ''' rejoins them. For example, "3, 7,,12" becomes "3,7,12" and an empty value gives "". A part
    ''' that is not numeric, or too large for a Long, throws.
    ''' </summary>
    Private Function ToIdList(ByVal value As Object) As String
        Dim ids As New System.Collections.Generic.List(Of String)
        For Each part As String In value.ToString.Split(","c)
            If part.Trim.Length = 0 Then Continue For
            ids.Add(Long.Parse(part.Trim, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", ids)
    End Function
    ''' <summary>
    ''' The index is rebuilt only when the page update succeeds. The flag then routes layout changes
    ''' to the index report.
    ''' </summary>
    Private Sub btnIndex_Click(sender As Object, e As EventArgs) Handles btnIndex.Click
        If UpdateLpage() Then
            _INDEX_PREVIEW = True
            SetFormat()
        End If


    End Sub
    ''' <summary>
    ''' Zeroes aclpage on every account first. Only if that succeeds does it read each XML text node
    ''' as "id;page"; for example, "42;7" sets aclpage=7 where trnasid=42. All updates run as one
    ''' batch. It returns True only when the batch succeeds, so a file with no text nodes returns
    ''' False even though the pages were zeroed.
    ''' </summary>
    Private Function UpdateLpage() As Boolean
        Dim fName As String = "c:\LIndex.xml"
        Dim _tr As XmlTextReader
        Dim UpdateSQL As String = ""
        Dim aTrnsID As String()
        Try
            UpdateLpage = False
            ' Resetting first leaves accounts missing from the file at page 0, which excludes them
            ' from SetFormat's AcLPage>0 filter.
            UpdateSQL = "update accountmaster set aclpage=0; commit;"
            If (_Services.ExecuteQuery(UpdateSQL, True, _CONN)) Then
                UpdateSQL = ""
                _tr = New XmlTextReader(fName)
                While (_tr.Read())
                    Select Case _tr.NodeType
                        Case XmlNodeType.Text
                            ' A text node without ";" makes index 1 out of range, which ends in
                            ' the Catch with False.
                            aTrnsID = _tr.Value.ToString.Split(";")
                            UpdateSQL = UpdateSQL & "update accountmaster set aclpage=" & Val(aTrnsID(1)) & " where trnasid=" & Val(aTrnsID(0)) & "; commit;"
                    End Select

                End While
                If UpdateSQL.Trim.Length > 0 Then UpdateLpage = _Services.ExecuteQuery(UpdateSQL, True, _CONN)
            End If

        Catch ex As Exception
            UpdateLpage = False
            XtraMessageBox.Show("[UpdateLpage]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If _tr IsNot Nothing Then _tr.Close()
            _tr = Nothing
            aTrnsID = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds the LINDEX table with PRMKEY counting from 1, then the header columns, then the
    ''' account columns. It writes the table to Reports\LIndex\LIndex.xml and previews it only when
    ''' the table has rows.
    ''' </summary>
    Private Sub SetFormat()
        Dim _ds As DataSet = New DataSet
        Dim sumTable As DataTable = New DataTable
        Dim partyTable As DataTable = New DataTable
        Dim LIndexTable As DataTable = New DataTable("LINDEX")
        Dim pSQL As String = ""
        Dim dRowData As DataRow
        Dim sPERIOD As String = txtFrom.Text & " to " & txtTo.Text
        Dim _idc As DataColumn
        Try
            _idc = LIndexTable.Columns.Add("PRMKEY", GetType(Integer))
            _idc.AutoIncrement = True
            _idc.AutoIncrementSeed = 1
            _idc.AutoIncrementStep = 1
            ' The bound @PERIOD puts the "from to" text on every row. ADDRESS joins flat, street,
            ' others and city, then trims the result. Only accounts with a positive page are read,
            ' sorted by name.
            pSQL = "select @PERIOD as PERIOD,ACCOUNTMASTER.*,TRIM(concat(ACCOUNTMASTER.AcFlatNo,' ',AcStreetRd,' ',AcOthers,' ',CityName)) " &
                                                                "As ADDRESS from ACCOUNTMASTER where (AcLPage>0) order by AcName;"
            Using da As New MySqlDataAdapter(pSQL, _CONN)
                da.SelectCommand.Parameters.AddWithValue("@PERIOD", sPERIOD)
                da.Fill(partyTable)
            End Using

            sumTable = _Services.GetCompanyXReportHeader(cmbCompany.EditValue, _CONN, _CompanyID)
            For Each dc As DataColumn In sumTable.Columns
                LIndexTable.Columns.Add(dc.ColumnName, dc.DataType).DefaultValue = ""
            Next
            For Each dc As DataColumn In partyTable.Columns
                LIndexTable.Columns.Add(dc.ColumnName, dc.DataType)
            Next
            For Each dRow As DataRow In partyTable.Rows
                dRowData = LIndexTable.NewRow
                For Each dc As DataColumn In sumTable.Columns
                    dRowData(dc.ColumnName) = sumTable.Rows(0)(dc.ColumnName)
                Next
                For Each dc As DataColumn In partyTable.Columns
                    dRowData(dc.ColumnName) = dRow(dc.ColumnName)
                Next
                LIndexTable.Rows.Add(dRowData)
            Next
            _ds.Tables.Clear()
            _ds.Tables.Add(LIndexTable)
            _ds.WriteXml(My.Application.Info.DirectoryPath & "\Reports\LIndex\LIndex.xml", CType(-1, XmlWriteMode))

            If _ds.Tables(0).Rows.Count > 0 Then

                _xr_LIndex = New xr_LIndex
                _COMNFUNC.SetDefaultPrintFormat(-22, _CompanyID, cmbIndexLayout.Text, _CONN, "WIN", -1)
                If cmbIndexLayout.Text.Trim.Length > 0 Then _xr_LIndex.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\LIndex\" & cmbIndexLayout.Text)
                ' The dataset is bound directly, not copied, and nothing here clears it
                ' afterwards.
                _xr_LIndex.DataSource = _ds
                pCtrl.PrintingSystem = _xr_LIndex.PrintingSystem
                _xr_LIndex.CreateDocument()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetFormat]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' A new party-type filter rebuilds the party list with the matching HAVING clause.
    ''' </summary>
    Private Sub CMB_PARTY_TYPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_PARTY_TYPE.SelectedIndexChanged
        SetGroupParties()
    End Sub
End Class
