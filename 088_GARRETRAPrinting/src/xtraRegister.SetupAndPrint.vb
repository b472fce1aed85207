' Sets up and runs a register report window. xShow stores the caller's company, menu tag, layout
' path and file and user in form fields, fills the filter controls through SetCtrls, then shows
' the form as an MDI child. SetCtrls takes the column names of the table GetRegisterData returns
' for the argument True and uses them to fill the sum, condition and sort pickers. PrintCall
' builds a dataset from PopulateData, which copies the company header onto every register row and
' adds the amounts in words, then binds it to a fresh report and the preview control. Closing the
' form disposes the shared table and helpers and closes the connection.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports DevExpress.XtraPrinting.Control

Partial Public Class xtraRegister
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The fields are set before SetCtrls and GetWinRepCtrlData run, because both read them. A
    ''' format file name that is blank or only spaces gives the default caption and report title.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal userid As Integer)

        MdiParent = parant
        _CompanyID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid

        If (pFormatFile.Trim.Length > 0) Then
            Me.Text = "Register" & " - " & pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Register"
            TXT_REP_TITLE.Text = "REGISTER OF ACCOUNTS"
        End If
        SetCtrls()

        ' Runs after SetCtrls has set its default selections, so anything it writes into controls
        ' under layoutMainCtrl lands after those defaults.
        _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, _USERID)

        MyBase.Show()
    End Sub

    ''' <summary>
    ''' Any exception during disposal is swallowed. The Finally block still closes the connection:
    ''' State is a ConnectionState value, so any state other than Closed (zero) counts as true and
    ''' leads to Close.
    ''' </summary>
    Public Sub CloseMe()
        Try
            _reportTble.Dispose()
            _COMNFUNC = Nothing
            _COMMN = Nothing
            _Services = Nothing
            MyBase.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State Then _CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to this form's own FormClosing event, so every close
    ''' path, including btnClose, goes through CloseMe.
    ''' </summary>
    Private Sub xtraVATFrm201_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when every step completes. On an error it shows a warning and returns
    ''' False, leaving the remaining controls as they were.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Try
            loutGrpFilers.Text = "Filters [Press Esc to collapse]"

            cmbSortType.SelectedIndex = 0
            cmbRecord.SelectedIndex = 0
            CMB_PARTYTYPE.SelectedIndex = 0

            ' The date boxes start at the company's period start and end.
            mskfrmDt.Text = _Validator.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            mskTodt.Text = _Validator.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")

            _COMNFUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, False, False, 0, Nothing, False)

            _COMMN.SetCompanyCheckedCmbList(cmbCompany, _CompanyID, _CONN, _USERID, "", False, True, "")
            _COMMN.SetMenuCheckedCmbList(CMB_MENUS, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.ALL, _USERID, False, False)

            _COMMN.SetLedgerAccountCheckedComboList(CMB_BOOK, GARRETRA.Common.Enumerations.ACCOUNTHEAD.Account, _CONN)
            _COMMN.SetLedgerAccountCheckedComboList(CMB_PARTY, GARRETRA.Common.Enumerations.ACCOUNTHEAD.Account, _CONN)
            _COMMN.SetAccountCheckedCmbList(cmbBrokers, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKERS, "")
            _COMMN.SetAccountGroupCheckedCmbList(CMB_ACGROUP, _CONN)

            _reportTble = GetRegisterData(True)
            ' Each list is refilled between BeginUpdate and EndUpdate so it is not redrawn item by
            ' item.
            cmbSumOn.Properties.BeginUpdate()
            cmbSumOn.Properties.Items.Clear()
            CMB_COND_FLDS1.Properties.BeginUpdate()
            CMB_COND_FLDS1.Properties.Items.Clear()
            CMB_COND_FLDS2.Properties.BeginUpdate()
            CMB_COND_FLDS2.Properties.Items.Clear()

            cmbSortCols.Properties.BeginUpdate()
            cmbSortCols.Properties.Items.Clear()

            ' "NONE" is always item 0, so the SelectedIndex = 0 calls below select no field.
            cmbSumOn.Properties.Items.Add("NONE")
            CMB_COND_FLDS1.Properties.Items.Add("NONE")
            CMB_COND_FLDS2.Properties.Items.Add("NONE")
            cmbSortCols.Properties.Items.Add("NONE")


            ' Column names containing "_HEADER" go only to the sum-on list. All other columns go
            ' to both condition lists and the sort list, so a column VHNO appears in three lists
            ' and a column BOOK_HEADER in one.
            For Each dc As DataColumn In _reportTble.Columns
                If dc.ColumnName.Contains("_HEADER") Then
                    cmbSumOn.Properties.Items.Add(dc.ColumnName)
                Else
                    CMB_COND_FLDS1.Properties.Items.Add(dc.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(dc.ColumnName)
                    cmbSortCols.Properties.Items.Add(dc.ColumnName)
                End If

            Next

            cmbSumOn.Properties.EndUpdate()
            CMB_COND_FLDS1.Properties.EndUpdate()
            CMB_COND_FLDS2.Properties.EndUpdate()

            cmbSortCols.Properties.EndUpdate()
            cmbSumOn.SelectedIndex = 0
            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0
            cmbSortCols.SelectedIndex = 0

            SetCtrls = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function


    ''' <summary>
    ''' Handles both date boxes and puts the caret at the start when one is entered.
    ''' </summary>
    Private Sub mskfrmDt_Enter(sender As Object, e As System.EventArgs) Handles mskfrmDt.Enter, mskTodt.Enter
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub mskfrmDt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles mskfrmDt.KeyPress, mskTodt.KeyPress
        ' The Enter key (character code 13) is turned into Tab to move focus to the next control.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub PrintCall()
        Dim DSReportData As New DataSet
        Try
            scrnMnger.ShowWaitForm()
            Cursor = Cursors.Default
            ' A new report object on every run, so a layout or bands from an earlier run do not
            ' carry over.
            _xtraRegisterRepo = New xtraRegisterRepo()
            DSReportData.Tables.Clear()

            DSReportData.Tables.Add(PopulateData())
            ' Written on every run, even when there are no rows. The Reports\REGISTER folder must
            ' exist, or the exception is shown as a warning.
            DSReportData.WriteXml(My.Application.Info.DirectoryPath & "\Reports\REGISTER\Register.xml", True)
            ' The report is built only when PopulateData returned rows. An empty table, including
            ' the one PopulateData returns after an error, ends in the no-data message.
            If DSReportData.Tables(0).Rows.Count > 0 Then
                ' When a layout is chosen, its name is saved as the default print format before it
                ' is loaded.
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then _COMNFUNC.SetDefaultPrintFormat(-101, _CompanyID, CMB_LAY_OUT.Text, _CONN, "WIN", -1)

                ' The layout file is looked up by name in the same Reports\REGISTER folder. A
                ' blank choice keeps the report's own layout.
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then _xtraRegisterRepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\REGISTER\" & CMB_LAY_OUT.Text & ".repx")
                ' With no layout chosen, bands are generated from the table, with these eight
                ' register columns passed as the column list.
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraRegisterRepo, DSReportData.Tables(0), {}, {"TRN_DATE", "BOOK_NAME", "VHNO", "BNO", "PARTY", "REF_PARTY", "DRAMT", "CRAMT"})

                _xtraRegisterRepo.DataSource = DSReportData

                ' The preview control is pointed at this report's printing system before
                ' CreateDocument, so the new document shows there.
                pCtrl.PrintingSystem = _xtraRegisterRepo.PrintingSystem

                _xtraRegisterRepo.CreateDocument(True)

                ' Collapses the filter group after a successful build to give the preview room.
                _COMNFUNC.ShowHideLayoutGrpHeader(loutGrpFilers, False)

            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on success and on error, so the wait form never stays open.
            Cursor = Cursors.Default
            scrnMnger.CloseWaitForm()
        End Try

    End Sub


    ''' <summary>
    ''' Output columns are the company header columns first, then the register columns, then two
    ''' amount-in-words columns.
    ''' </summary>
    Private Function PopulateData() As DataTable
        Dim finalDT As New DataTable("REGISTER")
        Dim DTCompn As New DataTable
        Dim drow As DataRow
        Dim regTble As New DataTable

        Try
            DTCompn = _Services.GetCompanyXReportHeader(cmbCompany.EditValue, _CONN, _CompanyID)
            regTble = GetRegisterData(False)

            ' If the selected companies give no header row, the logged-in company's header is
            ' used.
            If DTCompn.Rows.Count = 0 Then DTCompn = _Services.GetCompanyXReportHeader(_CompanyID, _CONN, _CompanyID)

            For Each dc As DataColumn In DTCompn.Columns
                finalDT.Columns.Add(dc.ColumnName, dc.DataType)
            Next
            For Each dc As DataColumn In regTble.Columns
                ' A register column with the same name as a header column makes Columns.Add throw,
                ' and the Catch below then returns an empty table.
                finalDT.Columns.Add(dc.ColumnName, dc.DataType)
            Next

            finalDT.Columns.Add("DRAMT_IN_WORDS", GetType(System.String)).DefaultValue = ""
            finalDT.Columns.Add("CRAMT_IN_WORDS", GetType(System.String)).DefaultValue = ""

            For Each drr As DataRow In regTble.Rows
                drow = finalDT.NewRow
                ' Every output row gets the values of the first header row, so three register rows
                ' give three output rows that carry the same company fields.
                For Each dc As DataColumn In DTCompn.Columns
                    drow(dc.ColumnName) = DTCompn.Rows(0)(dc.ColumnName)
                Next
                For Each dc As DataColumn In regTble.Columns
                    drow(dc.ColumnName) = drr(dc.ColumnName)
                Next

                ' The register table must have DRAMT and CRAMT columns, or this throws and the
                ' result is cleared.
                drow("DRAMT_IN_WORDS") = _COMNFUNC.RupeesToWords(drr("DRAMT"))
                drow("CRAMT_IN_WORDS") = _COMNFUNC.RupeesToWords(drr("CRAMT"))
                finalDT.Rows.Add(drow)
            Next


        Catch ex As Exception
            ' On any error the columns are kept but all rows are dropped.
            finalDT.Rows.Clear()
            XtraMessageBox.Show("[PopulateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            regTble.Dispose()
            drow = Nothing
            DTCompn.Dispose()
        End Try
        Return finalDT
    End Function

End Class
