' A DevExpress MDI child form that collects filter choices (date range, accounts, agents, parties,
' companies and a sort column) and renders a product monthly analysis report into a print preview
' control. The constructor opens one MySQL connection, and every later data call on the form
' reuses it. XShow must then run to store the company and user IDs and fill the controls. The Show
' button or F5 runs PrintCall, which rebuilds the report from fresh data and then either loads a
' saved layout or generates bands. Closing the form releases the helpers and closes the shared
' connection.
Partial Public Class xtraItmAnlysis
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        common = New GARRETRA.Common.ControlBindings
        _COMNFUNC = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        ' The connection stays open for the form's lifetime; SetCtrls and PrintCall reuse it, and
        ' CloseMe is where it gets closed.
        _CONN.Open()
    End Sub

    ''' <summary>
    ''' Must be called before the form is used, because SetCtrls reads the _COMPANYID and _USERID
    ''' values assigned just above it.
    ''' </summary>
    Public Sub XShow(parant As Form, companyid As Integer, UserID As Integer)
        Me.Text = "Product Monthly Analysis"
        _COMPANYID = companyid
        _USERID = UserID
        Me.MdiParent = parant
        SetCtrls()
        Me.Show()
    End Sub

    Private Sub SetCtrls()
        Dim dtTab As New DataTable
        Dim gD As New GetData(_Services.GetDBPrefix)
        Try
            loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            ' The default range runs from the company's period start to today, with today written
            ' as dd/MM/yyyy to match the masked date box.
            mtbFrom.Text = validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            mtbTo.Text = Now.Date.ToString("dd/MM/yyyy")
            common.SetAccountCheckedComboList(cmbchkAccount, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PARTY, _COMPANYID, _CONN, True)
            common.SetAccountCheckedComboList(cmbchkAgent, GARRETRA.Common.Enumerations.ACCOUNTTYPES.AGENT, _COMPANYID, _CONN, True)
            common.SetAccountCheckedComboList(cmbchkParty, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PARTY, _COMPANYID, _CONN, True)
            common.SetCompanyCheckedCmbList(cmbCompany, _COMPANYID, _CONN, _USERID, "", False, True, "")
            ' The condition 1=-1 is never true, so the query returns an empty table whose column
            ' names alone fill the sort-column list.
            dtTab = gD.GetItemMonlyAnlysis(_CONN, " AND 1=-1", "", "NONE", True)
            With cmbSortCols
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                ' "NONE" sits at index 0 and is the default selection made below.
                .Properties.Items.Add("NONE")
                For Each col As DataColumn In dtTab.Columns
                    .Properties.Items.Add(col.ColumnName)
                Next
                .Properties.EndUpdate()
                .SelectedIndex = 0
            End With
            cmbSortType.SelectedIndex = 0
            ' PrintCall writes its XML data and reads .repx layouts under this folder, so it is
            ' created up front if it is missing.
            If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Reports\ITMALYSIS") Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Reports\ITMALYSIS")
            End If
            LoadLayouts(-1)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtTab.Dispose()
            gD.Dispose()
        End Try
    End Sub

    Private Sub CloseMe()
        Try
            common = Nothing
            validator = Nothing
            _Services = Nothing
            _COMNFUNC = Nothing
            ' Disposing happens inside the Try so the Finally still closes the connection if
            ' Dispose throws; the empty Catch keeps an error from interrupting the form closing.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub ag_despletter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub ag_displetter_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Each shortcut fires only with no Ctrl, Shift or Alt held: F9 closes, F5 shows the
        ' report, and Esc toggles the filter group and sets its caption to the next action.
        If (Not e.Control) And (Not e.Shift) And (Not e.Alt) And e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        If (Not e.Control) And (Not e.Shift) And (Not e.Alt) And e.KeyCode = Keys.F5 Then btnShow.PerformClick()
        If (Not e.Alt) And (Not e.Control) And (Not e.Shift) And e.KeyCode = Keys.Escape Then
            If loutGrpFilers.Expanded = False Then
                loutGrpFilers.Expanded = True
                loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            Else
                loutGrpFilers.Expanded = False
                loutGrpFilers.Text = "Filters [Press Esc to expand]"
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub conFrom_Enter(sender As Object, e As System.EventArgs) Handles mtbFrom.Enter, mtbTo.Enter
        ' Puts the caret at the start of the masked date box when it gains focus.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub conFrom_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles mtbFrom.KeyPress, mtbTo.KeyPress
        ' Pressing Enter in a date box moves focus on as Tab would.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btnShow_Click(sender As Object, e As System.EventArgs) Handles btnShow.Click
        PrintCall()
    End Sub

    Private Sub PrintCall()
        Dim dsEmp As New DataSet("PENDLIST")
        Try
            scrnMnger.ShowWaitForm()
            Me.Cursor = Cursors.Default
            ' The preview is detached before the old report is disposed, so the viewer never
            ' points at a disposed printing system.
            If _xtraItmAnlysisrepo IsNot Nothing Then
                pCtrls.PrintingSystem = Nothing
                _xtraItmAnlysisrepo.Dispose()
            End If
            _xtraItmAnlysisrepo = New xtraItmAnlysisrepo
            dsEmp.Tables.Clear()
            dsEmp.Tables.Add(PropulatePendingReport())
            ' The XML file is written before the row check, so it is overwritten even when the
            ' result is empty.
            dsEmp.WriteXml(My.Application.Info.DirectoryPath & "\Reports\ITMALYSIS\ITMALYSIS.xml", CType(-1, XmlWriteMode))
            If dsEmp.Tables(0).Rows.Count > 0 Then
                _COMNFUNC.SetDefaultPrintFormat(-205, _COMPANYID, cmbLayout.Text, _CONN, "WIN", -1)
                ' A named layout loads its saved .repx file; a blank name falls to the next line,
                ' which builds bands from the table's columns.
                If cmbLayout.Text.Trim.Length > 0 Then _xtraItmAnlysisrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\ITMALYSIS\" & cmbLayout.Text & ".repx")
                If cmbLayout.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraItmAnlysisrepo, dsEmp.Tables(0), {"PRODUCT MONTHLY ANALYSIS"}, {"ITEM_NAME", "QTY_*", "TOT_PCS", "TOT_QTY"})
                _xtraItmAnlysisrepo.DataSource = dsEmp
                pCtrls.PrintingSystem = _xtraItmAnlysisrepo.PrintingSystem
                _xtraItmAnlysisrepo.CreateDocument(True)
                ' After a successful render the filters collapse to give the preview room; an
                ' empty result instead re-expands them and shows a message.
                loutGrpFilers.Expanded = False
                loutGrpFilers.Text = "Filters [Press Esc to expand]"
            Else
                loutGrpFilers.Expanded = True
                loutGrpFilers.Text = "Filters [Press Esc to collapse]"
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
            ' Runs on success and on error alike, so the wait form never stays open.
            scrnMnger.CloseWaitForm()
        End Try
    End Sub
End Class
