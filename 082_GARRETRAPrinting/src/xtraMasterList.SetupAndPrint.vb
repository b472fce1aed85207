' Fills the master-list form's filter controls and then builds and previews the account master
' list report. SetCtrls loads the filter combos from the database and fills both condition-column
' combos from the columns of GetMasterData(True), kept in _ReportTable. LoadLayouts lists the
' saved .repx layouts and preselects the stored default. PrintCall gets a flat table from
' PopulateData, writes it to XML and applies the chosen layout, or generated bands when none is
' chosen. It then binds the report to the preview control, so _xtraMasterListrepo and cmbLayout's
' text are shared between these steps.
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraReports.Parameters

Partial Public Class xtraMasterList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when every step finishes; the first exception skips the remaining steps,
    ''' shows a message tagged with the method name and returns False.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim ret As Boolean = False
        Try
            ' Only the "AGE" nature widens the label to include sales men; every other value,
            ' including an empty one, gets the shorter label.
            If _NATURE = "AGE" Then
                LayoutControlItem2.Text = "Broker/Sales Man:"
            Else
                LayoutControlItem2.Text = "Broker:"
            End If
            TXT_FROMDT.EditValue = DateTime.Parse("01/01/2000")
            CMB_COMM_MODE.SelectedIndex = 5
            CMB_COMM_PAYMENT.SelectedIndex = 0
            CMB_FILTERS.SelectedIndex = 0
            ' The same account loader fills the broker list with ACCOUNTTYPES.AP and the party
            ' list with ACCOUNTTYPES.ALL.
            _COMMN.SetAccountCheckedCmbList(cmbBroker, _CONN, ACCOUNTTYPES.AP, "")
            _COMMN.SetAccountGroupCheckedCmbList(cmbACGrp, _CONN)
            _COMMN.SetAccountCheckedCmbList(CHK_CMB_PARTY, _CONN, ACCOUNTTYPES.ALL, "")
            _COMMN.SetAreaCheckedComboList(CMB_AREA, _CONN)
            _COMMN.SetCityCheckedComboList(CMB_CITY, _CONN)
            _COMMN.SetStateCheckedComboList(CMB_STATE, _CONN, False)
            _COMMN.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, 0, "", False, False, "")
            _COMMN.SetItemCheckedCombobox(CMB_ITEM)
            AddDocumentBy()
            ' Here the table matters only for its column names, which become the choices in both
            ' condition-column combos.
            _ReportTable = GetMasterData(True)
            cmbCondCols1.Properties.BeginUpdate()
            cmbCondCols1.Properties.Items.Clear()
            cmbCondCols2.Properties.BeginUpdate()
            cmbCondCols2.Properties.Items.Clear()
            ' "NONE" sits at index 0 in both combos, and SelectedIndex = 0 below makes it the
            ' starting choice.
            cmbCondCols1.Properties.Items.Add("NONE")
            cmbCondCols2.Properties.Items.Add("NONE")
            For Each Col As DataColumn In _ReportTable.Columns
                ' Any column whose name contains "_HEADER" is left out of the condition choices.
                If Not Col.ColumnName.Contains("_HEADER") Then
                    cmbCondCols1.Properties.Items.Add(Col.ColumnName)
                    cmbCondCols2.Properties.Items.Add(Col.ColumnName)
                End If
            Next
            cmbCondCols1.Properties.EndUpdate()
            cmbCondCols2.Properties.EndUpdate()
            cmbCondCols1.SelectedIndex = 0
            cmbCondCols2.SelectedIndex = 0
            ret = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return ret
    End Function
    Private Sub AddDocumentBy()
        Dim SQLstring As String = ""
        Dim DocByTable As New DataTable
        Try
            ' HAVING filters the distinct values, and a NULL doc_by fails the <> '' test, so both
            ' blank and NULL values are dropped.
            SQLstring = "select DISTINCT accountmaster.`doc_by` from accountmaster HAVING (doc_by<>'') order by accountmaster.`doc_by` ;"
            DocByTable = _Services.ExecuteQuery(SQLstring, _CONN).Tables(0)
            CMB_DOC_BY.Properties.Items.Clear()
            CMB_DOC_BY.Properties.BeginUpdate()
            CMB_DOC_BY.Properties.Items.Add("NONE")
            If DocByTable.Rows.Count > 0 Then
                For Each DtRow As DataRow In DocByTable.Rows
                    ' Values are shown upper-cased, so the combo text can differ in case from what
                    ' is stored.
                    CMB_DOC_BY.Properties.Items.Add(DtRow.Item("doc_by").ToString.ToUpper)
                Next
            End If
            CMB_DOC_BY.Properties.EndUpdate()
            CMB_DOC_BY.SelectedIndex = 0
        Catch ex As Exception
            XtraMessageBox.Show("[AddDocumentBy]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The Finally block disposes the lookup table whether or not the query succeeded.
            DocByTable.Dispose()
        End Try
    End Sub
    Private Sub mskfrmDt_Enter(sender As Object, e As EventArgs)
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub mskfrmDt_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Character code 13 is Enter, which is turned into a Tab to move focus to the next
        ' control.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub LoadLayouts()
        Dim FileDir As String = ""
        Dim FDirInfo As DirectoryInfo
        Dim FReportsFi As FileInfo()
        Dim ProjectNames As String()
        Try
            With cmbLayout.Properties.Items
                .BeginUpdate()
                .Clear()
                ' The empty first entry means no saved layout, and PrintCall then generates the
                ' report bands itself.
                .Add("")
                ' If the folder is missing it is created, so PrintCall can later write
                ' acmstlst.xml into it.
                FileDir = My.Application.Info.DirectoryPath & "\Reports\acmstlst"
                FDirInfo = New DirectoryInfo(FileDir)
                If FDirInfo.Exists Then
                    FReportsFi = FDirInfo.GetFiles("*.repx", SearchOption.TopDirectoryOnly)
                    If FReportsFi.Length > 0 Then
                        For fl As Integer = 0 To FReportsFi.Length - 1
                            ' Each entry is the file name upper-cased with ".repx" removed, and
                            ' PrintCall appends ".repx" to it again to rebuild the path.
                            .Add(FReportsFi(fl).Name.Replace(".repx", "").ToUpper)
                        Next
                    End If
                Else
                    FDirInfo.Create()
                End If
                ' The stored default is split on ';' and only its first part is used; the key and
                ' arguments match those PrintCall uses when saving.
                ProjectNames = _COMNFUNC.GetDefaultPrintFormat(-1158, _CompanyID, _CONN, "WIN", -1, True).Split(";"c)
                If ProjectNames(0).Trim.Length > 0 Then
                    ' A stored name not found in the list falls back to the blank entry.
                    If .Contains(ProjectNames(0)) Then
                        cmbLayout.Text = ProjectNames(0)
                    Else
                        cmbLayout.SelectedIndex = 0
                    End If
                Else
                    cmbLayout.SelectedIndex = 0
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("[LoadLayouts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' EndUpdate sits in Finally so it pairs with BeginUpdate even when listing or lookup
            ' fails.
            cmbLayout.Properties.Items.EndUpdate()
            FReportsFi = Nothing
            FDirInfo = Nothing
            ProjectNames = Nothing
        End Try
    End Sub
    Private Sub PrintCall()
        Dim RepDs As New DataSet
        Try
            scrnMnger.ShowWaitForm()
            Me.Cursor = Cursors.Default
            ' The preview is detached before the previous report is disposed, so it never holds a
            ' disposed printing system.
            If _xtraMasterListrepo IsNot Nothing Then
                pCtrl.PrintingSystem = Nothing
                _xtraMasterListrepo.Dispose()
            End If
            _xtraMasterListrepo = New xtraMasterListrepo
            RepDs.Tables.Clear()
            RepDs.Tables.Add(PopulateData)
            ' The XML file is written on every call, even when the table has no rows.
            RepDs.WriteXml(My.Application.Info.DirectoryPath & "\Reports\acmstlst\acmstlst.xml", CType(-1, XmlWriteMode))
            If RepDs.Tables(0).Rows.Count > 0 Then
                ' The current layout name is saved as the default only when there is data, and
                ' LoadLayouts reads it back on the next load.
                _COMNFUNC.SetDefaultPrintFormat(-1158, _CompanyID, cmbLayout.Text, _CONN, "WIN", -1)
                If cmbLayout.Text.Trim.Length > 0 Then
                    _xtraMasterListrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\acmstlst\" & cmbLayout.Text & ".repx")
                End If
                ' With no layout, bands are generated with the given title and those seven
                ' columns.
                If cmbLayout.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraMasterListrepo, RepDs.Tables(0), {"ACCOUNT MASTER LIST"}, {"PARTY", "AC_GROUP", "PARTY_CITY", "PARTY_PHONE", "PARTY_GST", "DR_AMT", "CR_AMT"})
                _xtraMasterListrepo.DataSource = RepDs
                pCtrl.PrintingSystem = _xtraMasterListrepo.PrintingSystem
                ' Passing True asks the report to build its pages in the background while the
                ' preview shows them.
                _xtraMasterListrepo.CreateDocument(True)
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
            scrnMnger.CloseWaitForm()
        End Try
    End Sub
    ''' <summary>
    ''' Each master row is widened with the company header columns, and header row 0 is copied into
    ''' every row. For example, 3 header columns plus 7 data columns give 10 columns, and each of
    ''' the N rows repeats the same 3 header values.
    ''' </summary>
    Private Function PopulateData() As DataTable
        Dim ret As New DataTable("MSTLIST")
        Dim CmpnyRHeader As New DataTable
        Dim CustNewRow As DataRow
        Dim CustReportData As DataTable = New DataTable
        Try
            CmpnyRHeader = _Services.GetCompanyXReportHeader(_CompanyID, _CONN, _CompanyID)
            CustReportData = GetMasterData(False)
            ' The header is fetched once more if empty; if it is still empty while master rows
            ' exist, reading Rows(0) raises, the catch reports it, and the rows built so far are
            ' returned.
            If CmpnyRHeader.Rows.Count = 0 Then CmpnyRHeader = _Services.GetCompanyXReportHeader(_CompanyID, _CONN, _CompanyID)
            For Each drH As DataColumn In CmpnyRHeader.Columns
                ret.Columns.Add(drH.ColumnName, drH.DataType)
            Next
            For Each drT As DataColumn In CustReportData.Columns
                ' A column name present in both the header and the master data raises on Add, so
                ' the result has no data columns.
                ret.Columns.Add(drT.ColumnName, drT.DataType)
            Next
            For Each DRow As DataRow In CustReportData.Rows
                CustNewRow = ret.NewRow
                For Each drH As DataColumn In CmpnyRHeader.Columns
                    CustNewRow.Item(drH.ColumnName) = CmpnyRHeader.Rows(0).Item(drH.ColumnName)
                Next
                For Each drT As DataColumn In CustReportData.Columns
                    CustNewRow.Item(drT.ColumnName) = DRow.Item(drT.ColumnName)
                Next
                ret.Rows.Add(CustNewRow)
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[PopulateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            CustReportData.Dispose()
            CustNewRow = Nothing
            CmpnyRHeader.Dispose()
        End Try
        ' After an error this returns whatever was built, often zero rows, which PrintCall then
        ' reports as no data to print.
        Return ret
    End Function
End Class
