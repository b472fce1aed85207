Imports GARRETRA.Common
Imports GARRETRA.Printer
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI

Imports C1.Win.C1FlexGrid
Imports GARRETRA.Services
Imports GARRETRA.Common.Enumerations
Imports MySql.Data.MySqlClient

Partial Public Class xtraTrialBal
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Populate Layout"

    Private Sub LoadLayouts()

        Dim cDir As System.IO.DirectoryInfo
        Dim cFiles As System.IO.FileInfo()
        Dim cItems As DevExpress.XtraEditors.Controls.ComboBoxItemCollection
        Dim cb As DevExpress.XtraEditors.ComboBoxEdit
        Dim iDir As String = ""
        Dim iLayout() As String

        cItems = cmbLayout.Properties.Items
        Try
            cb = cmbLayout
            With cItems
                .BeginUpdate()
                .Clear()
                .Add("")
                iDir = My.Application.Info.DirectoryPath & "\Reports\TrialBal"
                cDir = New IO.DirectoryInfo(iDir)

                If cDir.Exists Then
                    cFiles = cDir.GetFiles("*.repx", System.IO.SearchOption.TopDirectoryOnly)
                    If cFiles.Length > 0 Then
                        For i As Integer = 0 To cFiles.Length - 1
                            .Add(cFiles(i).Name.Replace(".repx", "").ToUpper)
                        Next
                    End If
                Else
                    cDir.Create()
                End If
                iLayout = _COMNFUNC.GetDefaultPrintFormat(-4100, _CompanyID, _CONN, "WIN", -1, True).Split(";")

                If iLayout(0).Trim.Length > 0 Then
                    If .Contains(iLayout(0)) Then
                        cb.Text = iLayout(0)
                    Else
                        cb.SelectedIndex = 0
                    End If
                Else
                    cb.SelectedIndex = 0
                End If
                cb = Nothing

            End With

        Catch ex As Exception
            MessageBox.Show("[LoadLayouts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            cItems.EndUpdate()
            cFiles = Nothing
            cDir = Nothing
            iLayout = Nothing
        End Try
    End Sub

#End Region

#Region "Printing"

    Private Sub PrintCall()
        Dim ds As New DataSet

        Try
            Cursor = Cursors.Default
            scManger.ShowWaitForm()

            _xtraTrialBalRepo = New xtraTrialBalRepo
            ds.Tables.Clear()
            ds.Tables.Add(PopulateData)
            ds.WriteXml(My.Application.Info.DirectoryPath & "\Reports\TrialBal\TrialBal.xml", XmlWriteMode.WriteSchema)
            If ds.Tables(0).Rows.Count > 0 Then
                _COMNFUNC.SetDefaultPrintFormat(-4100, _CompanyID, cmbLayout.Text, _CONN, "WIN", -1)
                If cmbLayout.Text.Trim.Length > 0 Then _xtraTrialBalRepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\TrialBal\" & cmbLayout.Text & ".repx")
                If cmbLayout.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraTrialBalRepo, ds.Tables(0), {"TRIAL BALANCE"}, {"ACCOUNT", "ACGROUP", "CITY", "OPENING", "DEBIT", "CREDIT", "DRBAL", "CRBAL"})
                _xtraTrialBalRepo.DataSource = ds
                pCtrl.PrintingSystem = _xtraTrialBalRepo.PrintingSystem
                _xtraTrialBalRepo.CreateDocument(True)
                ExpndCollapse(True)
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            scManger.CloseWaitForm()
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Data Population"

    Private Function PopulateData() As DataTable
        Dim DtData As New DataTable("TRIALBAL")
        Dim DtHeader As New DataTable
        Dim drNew As DataRow
        Dim mdt As New DataTable

        Try

            DtHeader = _Services.GetCompanyXReportHeader(cmbCompany.EditValue, _CONN, _CompanyID)
            mdt = GetTrialData(False)
            For Each col As DataColumn In DtHeader.Columns
                DtData.Columns.Add(New DataColumn(col.ColumnName, col.DataType))
            Next
            For Each col As DataColumn In mdt.Columns
                DtData.Columns.Add(New DataColumn(col.ColumnName, col.DataType))
            Next
            For Each row As DataRow In mdt.Rows
                drNew = DtData.NewRow()
                For Each col As DataColumn In DtHeader.Columns
                    drNew(col.ColumnName) = DtHeader.Rows(0)(col.ColumnName)
                Next

                For Each col As DataColumn In mdt.Columns
                    drNew(col.ColumnName) = row(col.ColumnName)
                Next

                DtData.Rows.Add(drNew)
            Next


        Catch ex As Exception
            XtraMessageBox.Show("[PopulateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If mdt IsNot Nothing Then mdt.Dispose()
            drNew = Nothing
            DtHeader.Dispose()

        End Try

        Return DtData
    End Function

    Private Sub SetPartyBalance(ByVal partyid As Integer, ByVal companyid As Integer, ByVal dRow As DataRow)
        Dim sQry As String = ""
        Dim mDt As New DataTable
        Try
            sQry = "select (case when (sum(garretra.`DrAmount`)-sum(garretra.`CrAmount`))>=0 then abs(sum(garretra.`DrAmount`)-sum(garretra.`CrAmount`)) else 0 end) as DRBAL," &
                        "(case when (sum(garretra.DrAmount)-sum(garretra.`CrAmount`))<0 then abs(sum(garretra.`DrAmount`)-sum(garretra.`CrAmount`)) else 0 end) as CRBAL from garretra" &
                        " where (garretra.AcTrnasID=" & partyid & ") and (garretra.CompanyID=" & companyid & ") and " &
                        "(garretra.AcDate between '" & DateTime.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(mskTodt.Text).ToString("yyyy/MM/dd") & "') group by garretra.AcTrnasID;"
            mDt = _Services.ExecuteQuery(sQry, _CONN).Tables(0)
            If mDt.Rows.Count > 0 Then
                dRow.Item("DRBAL") = mDt.Rows(0).Item("drbal")
                dRow.Item("CRBAL") = mDt.Rows(0).Item("crbal")
            Else
                dRow.Item("DRBAL") = 0
                dRow.Item("CRBAL") = 0
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SetPartyBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mDt.Dispose()
        End Try

    End Sub

    Private Function EscapeSqlText(ByVal pText As String) As String
        If pText Is Nothing Then Return ""
        Return pText.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Function CheckedColumn(ByVal pName As String) As String
        If pName Is Nothing OrElse _ReportTable Is Nothing OrElse Not _ReportTable.Columns.Contains(pName) Then
            Throw New ArgumentException("Unknown column: " & pName)
        End If
        Return pName
    End Function

    Private Function CheckedCompare(ByVal pOp As String) As String
        Select Case pOp
            Case "=", ">", ">=", "<", "<=", "<>"
                Return pOp
        End Select
        Throw New ArgumentException("Unknown comparison: " & pOp)
    End Function

    Private Function CheckedJoin(ByVal pOp As String) As String
        Dim sOp As String = If(pOp, "").Trim.ToUpper
        Select Case sOp
            Case "AND", "OR"
                Return sOp
        End Select
        Throw New ArgumentException("Unknown operator: " & pOp)
    End Function

    Private Function GetTrialData(ColPopulate As Boolean) As DataTable
        Dim mDt As New DataTable
        Dim sQry As String = ""
        Dim Whr As String = ""
        Dim Hav As String = " having (1=1) "
        Dim ord As String = ""
        Dim SDT As String = _Validator.GetCompanyPediodStart(_CompanyID, _CONN, 0, "").ToString("yyy/MM/dd")

        Try
            If ColPopulate Then
                Whr = " (1=-1) "
            Else

                Whr = "(companymaster.visible=1) "

                If cmbCompany.EditValue.ToString.Trim.Length > 0 Then Whr = Whr & " and (garretra.`companyid` in (" & cmbCompany.EditValue & ")) "
                If cmbAcGroups.EditValue.ToString.Trim.Length > 0 Then Whr = Whr & " and (accountmaster.`actypegrpid` in (" & cmbAcGroups.EditValue & ")) "
                If CMB_CITY.EditValue.ToString.Trim.Length > 0 Then Whr = Whr & " and (accountmaster.`citycode` in (" & CMB_CITY.EditValue & ")) "
                If CMB_ACCOUNT.EditValue.ToString.Trim.Length > 0 Then
                    If CHK_GROUPWISE.Checked = False Then
                        Whr = Whr & " and (garretra.AcTrnasID in (" & CMB_ACCOUNT.EditValue & ")) "
                    Else
                        Whr = Whr & " and (garretra.AcTrnasID in (" & _COMNFUNC.GetPartyGroupIDs(CMB_ACCOUNT.EditValue, _CONN) & ")) "
                    End If
                End If

                If cmbCondCols1.Text.ToUpper.Trim <> "NONE" Then
                    Dim sCol1 As String = CheckedColumn(cmbCondCols1.Text)
                    Select Case cmbCondType1.Text.ToUpper
                        Case "CONTAINS"
                            Hav = Hav & " AND (" + sCol1 + " like '%" + EscapeSqlText(txtCondText1.Text) + "%') "
                        Case "COMPARE"
                            Hav = Hav & " AND (" + sCol1 + " like '" + EscapeSqlText(txtCondText1.Text) + "') "
                        Case "DATE COMPARE"
                            Hav = Hav & " AND (" + sCol1 + "='" & DateTime.Parse(txtCondText1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            Hav = Hav & " AND (" + sCol1 + " like '" + EscapeSqlText(txtCondText1.Text) + "%') "
                        Case "END WITH"
                            Hav = Hav & " AND (" + sCol1 + " like '%" + EscapeSqlText(txtCondText1.Text) + "') "
                        Case Else
                            Hav = Hav & " AND (" + sCol1 + CheckedCompare(cmbCondType1.Text) & Val(txtCondText1.Text) & ") "
                    End Select
                End If

                If cmbCondCols2.Text.ToUpper.Trim <> "NONE" Then
                    Dim sCol2 As String = CheckedColumn(cmbCondCols2.Text)
                    Dim sJoin As String = CheckedJoin(cmbOperator.Text)
                    Select Case cmbCondType2.Text.ToUpper
                        Case "CONTAINS"
                            Hav = Hav & " " + sJoin + " (" + sCol2 + " like '%" + EscapeSqlText(txtCondText2.Text) + "%') "
                        Case "COMPARE"
                            Hav = Hav & " " + sJoin + " (" + sCol2 + " like '" + EscapeSqlText(txtCondText2.Text) + "') "
                        Case "DATE COMPARE"
                            Hav = Hav & " " + sJoin + " (" + sCol2 + "='" & DateTime.Parse(txtCondText2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            Hav = Hav & " " + sJoin + " (" + sCol2 + " like '" + EscapeSqlText(txtCondText2.Text) + "%') "
                        Case "END WITH"
                            Hav = Hav & " " + sJoin + " (" + sCol2 + " like '%" + EscapeSqlText(txtCondText2.Text) + "') "
                        Case Else
                            Hav = Hav & " " + sJoin + " (" + sCol2 + CheckedCompare(cmbCondType2.Text) & Val(txtCondText2.Text) & ") "
                    End Select
                End If
                If CHK_BALANCE.Checked = False Then
                    Hav = Hav & " and (BAL_TOTAL<>0) "

                End If
                If cmbSortCols.Text.ToUpper.Trim <> "NONE" Then
                    Dim sSortCol As String = CheckedColumn(cmbSortCols.Text)
                    If cmbSortType.SelectedIndex = 0 Then
                        ord = " order by " + sSortCol + ";"
                    Else
                        ord = " order by " + sSortCol + " DESC;"
                    End If
                Else
                    ord = " order by accountmaster.actype,acgroupmaster.schedule,accountmaster.acname;"
                End If



            End If


            Using da As New MySqlDataAdapter("TRIAL_BALANCE", _CONN)
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("pCO_FRM_DT", SDT)
                da.SelectCommand.Parameters.AddWithValue("pFRM_DT", DateTime.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("pTO_DT", DateTime.Parse(mskTodt.Text).ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("pWHERE", Whr)
                da.SelectCommand.Parameters.AddWithValue("pHAVING", Hav)
                da.SelectCommand.Parameters.AddWithValue("pORDERBY", ord)
                da.SelectCommand.Parameters.AddWithValue("pPERIOD", mskfrmDt.Text & " to " & mskTodt.Text)

                da.Fill(mDt)
            End Using

        Catch ex As Exception
            mDt = Nothing
            XtraMessageBox.Show("[GetTrialData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return mDt
    End Function


#End Region

#Region "EVENTS"
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        PrintCall()
    End Sub

    Private Sub xtraVATFrm201_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.F5 Then btnPreview.PerformClick()
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.Escape Then ExpndCollapse(layoutFilter.Expanded)
    End Sub

#End Region

#Region "FILTER CONDITION ROUTING"

    Private Function GetColDataType(ColName As String) As String
        Dim RetVal As String = ""
        Try
            If ColName.Trim.ToUpper <> "NONE" Then
                RetVal = _ReportTable.Columns.Item(ColName).DataType.Name.ToUpper
            End If
        Catch ex As Exception
            RetVal = ""
            XtraMessageBox.Show("[GetColDataType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return RetVal
    End Function

    Private Sub cmbCondCols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols1.SelectedIndexChanged
        cmbCondType1.Properties.BeginUpdate()
        cmbCondType1.Properties.Items.Clear()
        cmbOperator.Properties.BeginUpdate()
        cmbOperator.Properties.Items.Clear()

        cmbCondType1.Enabled = True
        txtCondText1.Enabled = True
        cmbOperator.Enabled = True

        Select Case Mid(GetColDataType(cmbCondCols1.SelectedItem), 1, 3)
            Case ""
                cmbCondType1.Text = ""
                txtCondText1.Text = ""
                cmbCondType1.Enabled = False
                txtCondText1.Enabled = False
                cmbOperator.Text = ""
                cmbOperator.Enabled = False
            Case "STR"
                cmbCondType1.Properties.Items.Add("Contains")
                cmbCondType1.Properties.Items.Add("Compare")
                cmbCondType1.Properties.Items.Add("Start With")
                cmbCondType1.Properties.Items.Add("End With")
                cmbCondType1.SelectedIndex = 0

                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0
            Case "DAT"
                cmbCondType1.Properties.Items.Add("Date Compare")
                cmbCondType1.SelectedIndex = 0
                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0
            Case Else
                cmbCondType1.Properties.Items.Add("=")
                cmbCondType1.Properties.Items.Add(">")
                cmbCondType1.Properties.Items.Add(">=")
                cmbCondType1.Properties.Items.Add("<")
                cmbCondType1.Properties.Items.Add("<=")
                cmbCondType1.Properties.Items.Add("<>")
                cmbCondType1.SelectedIndex = 0
                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0
        End Select

        cmbCondType1.Properties.EndUpdate()
        cmbOperator.Properties.EndUpdate()
    End Sub

    Private Sub cmbCondCols2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols2.SelectedIndexChanged
        cmbCondType2.Properties.BeginUpdate()
        cmbCondType2.Properties.Items.Clear()


        cmbCondType2.Enabled = True
        txtCondText2.Enabled = True

        Select Case Mid(GetColDataType(cmbCondCols2.SelectedItem), 1, 3)
            Case ""
                cmbCondType2.Text = ""
                txtCondText2.Text = ""
                cmbCondType2.Enabled = False
                txtCondText2.Enabled = False
            Case "STR"
                cmbCondType2.Properties.Items.Add("Contains")
                cmbCondType2.Properties.Items.Add("Compare")
                cmbCondType2.Properties.Items.Add("Start With")
                cmbCondType2.Properties.Items.Add("End With")
                cmbCondType2.SelectedIndex = 0
            Case "DAT"
                cmbCondType2.Properties.Items.Add("Date Compare")
                cmbCondType2.SelectedIndex = 0
            Case Else
                cmbCondType2.Properties.Items.Add("=")
                cmbCondType2.Properties.Items.Add(">")
                cmbCondType2.Properties.Items.Add(">=")
                cmbCondType2.Properties.Items.Add("<")
                cmbCondType2.Properties.Items.Add("<=")
                cmbCondType2.Properties.Items.Add("<>")
                cmbCondType2.SelectedIndex = 0
        End Select
        cmbCondType2.Properties.EndUpdate()
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        _xtraTrialBalRepo.ShowDesignerDialog()
        _xtraTrialBalRepo.CreateDocument(True)
        LoadLayouts()
    End Sub

    Private Sub ExpndCollapse(ByVal pExpand As Boolean)
        If pExpand Then
            layoutFilter.Text = "Filter [Press Esc to expand]"
            layoutFilter.Expanded = False
        Else
            layoutFilter.Text = "Filter [Press Esc to collapse]"
            layoutFilter.Expanded = True
        End If

    End Sub


    Private Sub cmbAcGroups_Leave(sender As Object, e As EventArgs) Handles cmbAcGroups.Leave
        If cmbAcGroups.Text.Trim.Length > 0 Then
            _COMNCTRL.SetAccountCheckedCmbList(CMB_ACCOUNT, _CONN, ACCOUNTTYPES.ALL, " where AcTypeGrpID in (" & cmbAcGroups.EditValue & ")")
        Else
            _COMNCTRL.SetAccountCheckedCmbList(CMB_ACCOUNT, _CONN, ACCOUNTTYPES.ALL, "")
        End If
    End Sub

#End Region


End Class

Public Class ItemData1
    Private sName As String = "", iID As Integer = 0, iDesc As String = ""
    Public Sub New()
        sName = ""
        iID = 0
        iDesc = ""
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")
        sName = Name
        iID = ID
        iDesc = Description
    End Sub

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property

    Public Property ItemDataDesc() As String
        Get
            Return iDesc
        End Get
        Set(ByVal Value As String)
            iDesc = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function

End Class

Public Class ItemData2
    Private s2Name As String = "", i2ID As Integer = 0
    Public Sub New()
        s2Name = ""
        i2ID = 0
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub

    Public Property Name() As String
        Get
            Return s2Name
        End Get
        Set(ByVal Value As String)
            s2Name = Value
        End Set
    End Property

    Public Property a() As Integer
        Get
            Return i2ID
        End Get
        Set(ByVal Value As Integer)
            i2ID = Value
        End Set
    End Property


    Public Overrides Function ToString() As String
        Return s2Name
    End Function


End Class
