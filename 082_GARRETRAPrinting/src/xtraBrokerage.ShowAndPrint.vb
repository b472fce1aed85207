' Shows a brokerage list report inside an MDI parent and previews it with DevExpress printing. The
' constructor opens a MySQL connection that the form keeps open for its whole life. XShow must run
' after construction, because it stores the company, user and year that SetCtrls needs to fill the
' filter controls from that connection. PrintCall rebuilds the report on each request, fills a
' dataset, then either loads a saved layout or builds default bands, and shows the result in the
' preview control. Closing the form releases the helpers and closes the shared connection.
Imports GARRETRA.Common.Enumerations
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting


Partial Public Class xtraBrokerage
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shows a wait form for the duration of PrintCall.
    ''' </summary>
    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        common = New GARRETRA.Common.ControlBindings
        _COMNFUNC = New GARRETRA.Common.comfunc

        validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        ' The connection is opened here and stays open until CloseMe, so every later query reuses
        ' it.
        _CONN.Open()


    End Sub


    Public Sub XShow(ByVal parant As Form, ByVal companyid As Integer, ByVal UserID As Integer, ByVal acyear As String)
        Me.Text = "Brokerage List"
        _COMPANYID = companyid
        _USERID = UserID
        _acyear = acyear

        MdiParent = parant
        SetCtrls()
        Show()
    End Sub
    Private Sub SetCtrls()
        Try
            loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            ' The date range defaults to the company's period start and end, read through the open
            ' connection.
            mtbFrom.Text = validator.GetCompanyPediodStart(_COMPANYID, _CONN)
            mtbTo.Text = validator.GetCompanyPediodEnd(_COMPANYID, _CONN)

            ' Both the account and party combos are filled with accounts of type PARTY.
            common.SetAccountCheckedComboList(cmbchkAccount, ACCOUNTTYPES.PARTY, _COMPANYID, _CONN, True)
            common.SetAccountCheckedComboList(cmbchkAgent, ACCOUNTTYPES.AGENT, _COMPANYID, _CONN, True)
            common.SetAccountCheckedComboList(cmbchkParty, ACCOUNTTYPES.PARTY, _COMPANYID, _CONN, True)
            common.SetCompanyCheckedCmbList(cmbCompany, _COMPANYID, _CONN, _USERID, "", False, True)
            common.SetAcYearCmbBox(CmbAcYear, _acyear, _CONN)
            common.SetSalesManCheckedComboList(cmbchkSalesMan, _CONN)
            ' The folder must exist before PrintCall writes its XML file and loads .repx layouts
            ' from it.
            If Directory.Exists(My.Application.Info.DirectoryPath + "\Reports\Brokerge") = False Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath + "\Reports\Brokerge")
            End If

            LoadLayouts()
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub CloseMe()
        Try
            common = Nothing
            _COMNFUNC = Nothing
            validator = Nothing

            _Services = Nothing

            ' Any exception from disposing is swallowed, but the Finally block still closes the
            ' connection.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub
    Private Sub ag_despletter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub ag_displetter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 closes and F5 shows only when no Ctrl, Shift or Alt modifier is held.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            btnShow.PerformClick()
        End If

        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.Escape Then


            ' Escape toggles the filter group, and the caption is updated so it names the action
            ' the next Escape will take.
            If loutGrpFilers.Expanded = False Then
                loutGrpFilers.Expanded = True
                loutGrpFilers.Text = "Filters [Press Esc to collapse]"


            Else
                loutGrpFilers.Expanded = False
                loutGrpFilers.Text = "Filters [Press Esc to expand]"

            End If


        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub conFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbFrom.Enter, mtbTo.Enter
        ' Moves the caret to the start of the date box on entry.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub conFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbFrom.KeyPress, mtbTo.KeyPress
        ' Enter acts like Tab and moves focus to the next control.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        PrintCall()

    End Sub

    Private Sub PrintCall()
        Dim ds As DataSet = New DataSet("BROKLIST")
        Try
            scrnMnger.ShowWaitForm()
            Me.Cursor = Cursors.Default

            If _xtra_Brokeragerepo IsNot Nothing Then
                ' The old report is detached from the preview before disposal, so the control
                ' never holds a disposed printing system.
                pCtrls.PrintingSystem = Nothing
                _xtra_Brokeragerepo.Dispose()
            End If
            _xtra_Brokeragerepo = New xtraBrokeragerepo
            ds.Tables.Clear()

            ds.Tables.Add(PropulatePendingReport())

            ' The data is written to XML on every run, even when it has no rows.
            ds.WriteXml(My.Application.Info.DirectoryPath + "\Reports\Brokerge\Brokerge.xml", True)
            If ds.Tables(0).Rows.Count > 0 Then
                ' Stores the chosen layout name as the default format for this company.
                _COMNFUNC.SetDefaultPrintFormat(-202, _COMPANYID, cmbLayout.Text, _CONN, "WIN", -1)
                If cmbLayout.Text.Trim.Length > 0 Then
                    _xtra_Brokeragerepo.LoadLayout(My.Application.Info.DirectoryPath + "\Reports\Brokerge\" & cmbLayout.Text & ".repx")
                End If
                ' With no layout chosen, bands are built for the eight listed columns, with totals
                ' on the bill amount, brokerage base and brokerage amount.
                If cmbLayout.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtra_Brokeragerepo, ds.Tables(0), {"BROKERAGE LIST"}, {"BILL_DATE", "VHNO", "BILL_NO", "PARTY_NAME", "BILL_AMT", "BRK_ON", "BRK_PERC", "BRK_AMT"}, {"BILL_AMT", "BRK_ON", "BRK_AMT"}, "BROKER")
                _xtra_Brokeragerepo.DataSource = ds
                pCtrls.PrintingSystem = _xtra_Brokeragerepo.PrintingSystem
                ' Binding and preview attachment must happen before CreateDocument so the
                ' generated pages use this dataset.
                _xtra_Brokeragerepo.CreateDocument(True)

                ' A successful run collapses the filters to free space, while an empty result
                ' reopens them.
                loutGrpFilers.Expanded = False
                loutGrpFilers.Text = "Filters [Press Esc to expand]"
            Else

                loutGrpFilers.Expanded = True
                loutGrpFilers.Text = "Filters [Press Esc to collapse]"
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
            ' The wait form is closed in Finally so an error cannot leave it on screen.
            scrnMnger.CloseWaitForm()

        End Try
    End Sub

End Class
