' Builds and previews a filtered register report for one or more companies, using one MySQL
' connection that the constructor opens and every later lookup shares. xShow stores the company,
' user and year, then InitializeCtrls fills the filter combos and fetches the report schema. A
' preview turns the filters into SQL text through GetWhere (which calls GetInOutMenus) and a
' caption through GetPeriod, then hands them to a new GARRETRA printer. Changing the year combo
' switches the shared connection's database, so later lookups read from it. CloseMe releases the
' helpers and closes the connection.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting

''' <summary>
''' An MDI child form whose hidden tab control switches between the filter page (index 0) and the
''' preview page (index 1) only through the preview and back buttons.
''' </summary>
Public Class xtraInterestCalulation

#Region "GLOBAL DECLARATIONS"

#Region "CLASS IMPLIMENTS"

    ''' <summary>
    ''' Supplies the connection string for the named database; it is not used again after the
    ''' constructor.
    ''' </summary>
    Private services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The one connection every lookup, binding call and printer uses, so a database switch on it
    ''' affects all of them.
    ''' </summary>
    Private mysqlConn As MySqlConnection
    ''' <summary>
    ''' Holds the printer built by the last preview; InitializeCtrls uses its own local printer and
    ''' leaves this field untouched.
    ''' </summary>
    Private garretraPrinter As GARRETRA.Printer.Printer
    Private comnFunction As GARRETRA.Common.comfunc
    Private ctrlBinding As Common.ControlBindings
    Private garretraValidate As GARRETRA.Validators.verify
#End Region

#Region "GLOBAL VARIABLES"

    Private companysId As Integer
    Private usersId As Integer
    Private reportPath As String
    Private reportFile As String
    ''' <summary>
    ''' Receives the printer's initial report schema in InitializeCtrls and is disposed in CloseMe.
    ''' </summary>
    Private dataTbleSchema As DataTable
    Private accountYear As String
#End Region

#End Region

#Region "CLOSE FORM"

#End Region

#Region "ENABLE FORM PAINTING"

#End Region

#Region "CALLING INITIALIZING FORM"
    ''' <summary>
    ''' Opens the connection at construction time; a failure is only shown in a message box, so the
    ''' form still exists and the later InitializeCtrls call meets the closed connection.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        mysqlConn = New MySqlConnection(services.GetConnectionString)
        comnFunction = New GARRETRA.Common.comfunc
        ctrlBinding = New GARRETRA.Common.ControlBindings
        garretraValidate = New GARRETRA.Validators.verify
        dataTbleSchema = New DataTable
        Try
            mysqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & ControlChars.NewLine &
                                      ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The fields must be set before InitializeCtrls runs, because it reads companysId, usersId and
    ''' accountYear; if it returns False the form is torn down without ever being shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer, ByVal userid As Integer, ByVal acyear As String)
        Me.MdiParent = parant
        companysId = companyid
        usersId = userid
        reportPath = ""
        reportFile = ""
        accountYear = acyear
        If InitializeCtrls() Then
            Me.Text = "Interest Calculation"
            ' Loads the saved layouts into CMB_LAYOUT with empty path and file, so the layout
            ' chosen here is what the preview later passes as the repx file name.
            comnFunction.LoadLayouts(CMB_LAYOUT, reportPath, reportFile, False, False, 0, Nothing, False)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every control binding and the schema fetch finish without an
    ''' exception; any failure shows a message and returns False, which makes xShow close the form.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim retStatus As Boolean = False
        Dim garretraPrinter As GARRETRA.Printer.Printer = Nothing
        Try
            TABCTRL.TabStop = False
            PBAR_CTRL.EditValue = 0
            CMB_FILTER.SelectedIndex = 0
            CMB_INOUT.SelectedIndex = 0
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' The tab headers are hidden, so the user cannot switch pages by clicking.
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            ' Both date boxes start at the company's own period start and end, as read from the
            ' database.
            TXT_DT_FROM.Value = garretraValidate.GetCompanyPediodStart(companysId, mysqlConn, 0, "")
            TXT_DT_TO.Value = garretraValidate.GetCompanyPediodEnd(companysId, mysqlConn, 0, "")
            ctrlBinding.SetCompanyCheckedCmbList(CMB_COMPANY, companysId, mysqlConn, usersId, "", False, True, "")
            ctrlBinding.SetAccountCheckedCmbList(CMB_GSTAC, mysqlConn, GARRETRA.Common.Enumerations.ACCOUNTTYPES.GSTAccounts, "")
            ctrlBinding.SetAccountCheckedCmbList(CMB_PARTY, mysqlConn, GARRETRA.Common.Enumerations.ACCOUNTTYPES.Parties, "")
            ctrlBinding.SetAccountCheckedCmbList(CMB_BOOK, mysqlConn, GARRETRA.Common.Enumerations.ACCOUNTTYPES.AllAccounts, "")
            ctrlBinding.SetStateCheckedComboList(CMB_STATE, mysqlConn, True)
            ctrlBinding.SetMonthNameCheckedCombo(CMB_MONTHS, False, False)
            ctrlBinding.SetMenuCheckedCmbList(CMB_MENU, mysqlConn, GARRETRA.Common.Enumerations.MENUTYPES.ALL, usersId, False, False)
            ctrlBinding.SetAcYearCmbBox(CMB_YEAR, accountYear, mysqlConn, True)
            garretraPrinter = New GARRETRA.Printer.Printer(mysqlConn, Common.Enumerations.PRINTMODEL.PrintGstInputOutput, 0, 0, companysId)
            garretraPrinter.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            garretraPrinter.ReportParamTitle = TXT_REP_TITLE.Text
            garretraPrinter.ReportParamPeriod = GetPeriod()
            ' The condition 1=-1 is false for every row, so this request can return no data rows.
            garretraPrinter.ReportParamWhere = " where (1=-1) "
            garretraPrinter.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            dataTbleSchema = garretraPrinter.GetReportInitialSchema
            retStatus = True
        Catch ex As Exception
            retStatus = False
            XtraMessageBox.Show("[InitializeCtrls]" & ControlChars.NewLine &
                                      ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Clears only the local printer declared above, not the field.
            garretraPrinter = Nothing
        End Try
        Return retStatus
    End Function

    ''' <summary>
    ''' Runs both when xShow fails and on FormClosing; exceptions during cleanup are swallowed, and
    ''' the Finally block still closes the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            dataTbleSchema.Dispose()
            garretraValidate = Nothing
            services = Nothing
            garretraPrinter = Nothing
            comnFunction = Nothing
            ctrlBinding = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysqlConn) Then
                ' ConnectionState.Closed is 0, so any other state counts as True here and the
                ' connection is closed.
                If mysqlConn.State Then mysqlConn.Close()
            End If
        End Try
    End Sub
    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

#End Region

#Region "BANK TRANSACTIONS REPORTS"
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Back acts only on the preview page and returns focus to the party filter; on the filter
        ' page it does nothing.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_PARTY.Select()
            CMB_PARTY.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each preview builds a fresh printer with the current filters; the page switches to the
    ''' preview only when ReportPrint returns True.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        If TABCTRL.SelectedTabPageIndex = 0 Then
            garretraPrinter = New GARRETRA.Printer.Printer(mysqlConn, Common.Enumerations.PRINTMODEL.PrintGstInputOutput, 0, 0, companysId)
            garretraPrinter.ReportEmailBody = "We are sending GST Register for your verification"
            garretraPrinter.ReportEmailSubject = "GST Register"
            garretraPrinter.ReportLayoutComboboxEdit = CMB_LAYOUT
            garretraPrinter.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            garretraPrinter.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            garretraPrinter.ReportParamTitle = TXT_REP_TITLE.Text
            garretraPrinter.ReportParamPeriod = GetPeriod()
            ' The printer's bill list (GSTR1_BILL) takes a whole where clause, GetWhere's fragments
            ' follow it; its having sees the bill's taxable value as TAMT.
            garretraPrinter.ReportParamWhere = "where (1=1) " & GetWhere()
            ' Keeps only grouped rows whose TAMT is above zero.
            garretraPrinter.ReportParamHaving = " having (TAMT>0) "
            garretraPrinter.ReportProgressBar = PBAR_CTRL
            garretraPrinter.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            garretraPrinter.ReportParamEntryDateWise = False
            garretraPrinter.ReportParamAcYear = accountYear
            If garretraPrinter.ReportPrint(MdiParent, Common.Enumerations.PrintMethod.DirectPrintingWithoutDesign, SASPREVIEW, True, 1) Then
                ' After a successful print, records the current layout name for this user through
                ' SetWinRepCtrlData before the page changes.
                comnFunction.SetWinRepCtrlData(layoutMainCtrl, 0, CMB_LAYOUT.Text, usersId, mysqlConn, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns a string of " and (...)" fragments meant to follow an existing where clause; on any
    ''' exception it returns an empty string after showing the error.
    ''' </summary>
    Private Function GetWhere() As String
        Dim retWhere As String
        retWhere = ""
        ' The company period is read before the Try, so a failing lookup here is not caught by
        ' this function's handler.
        Dim fromDate As Date = garretraValidate.GetCompanyPediodStart(companysId, mysqlConn, 0, "")
        Dim toDate As Date = garretraValidate.GetCompanyPediodEnd(companysId, mysqlConn, 0, "")
        Try
            ' Fixed exclusions by menumaster.menutype: a list of single values plus several
            ' ranges, applied to every preview whatever the filters.
            retWhere = retWhere & " and (menumaster.menutype not in (100,200,600,700,1100,4100,6100)) "
            retWhere = retWhere & " and (menumaster.menutype not between 3200 and 3299) "
            retWhere = retWhere & " and (menumaster.menutype not between 5200 and 5299) "
            retWhere = retWhere & " and (menumaster.menutype not between 2200 and 2299) "
            retWhere = retWhere & " and (menumaster.menutype not between 10000 and 10099) "
            ' A between with equal bounds excludes the single value 100001.
            retWhere = retWhere & " and (menumaster.menutype not between 100001 and 100001) "
            retWhere = retWhere & " and (menumaster.menutype not between 200002 and 200099) "
            retWhere = retWhere & " and (menumaster.menutype not between 2000001 and 2000099) "
            retWhere = retWhere & " and (menumaster.menutype not between 2000201 and 2000299) "
            ' With months chosen, the month list limits billdate, but the date range comes from
            ' the company period, not the typed From and To dates. Without months, the typed dates
            ' are parsed and used instead.
            If CMB_MONTHS.Text.Trim.Length > 0 Then
                retWhere = retWhere & " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
                ' Dates are written as yyyy/MM/dd text inside quotes for MySQL to compare with
                ' billdate.
                retWhere = retWhere & " and (billmaster.billdate between '" & fromDate.ToString("yyyy/MM/dd") & "' and '" & toDate.ToString("yyyy/MM/dd") & "') "
            Else
                retWhere = retWhere & " and (billmaster.billdate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            End If
            ' Index 0 adds no condition. For example, index 1 keeps parties whose trimmed
            ' acexiseno is exactly 15 characters long and index 2 keeps all the rest. Indexes 3 to
            ' 8 test single flag or checksum columns.
            With CMB_FILTER
                Select Case .SelectedIndex
                    Case 1
                        retWhere = retWhere & " and (length(trim(accountmaster.acexiseno))=15) "
                    Case 2
                        retWhere = retWhere & " and (length(trim(accountmaster.acexiseno))<>15) "
                    Case 3
                        retWhere = retWhere & " and (billmaster.rcm='1') "
                    Case 4
                        retWhere = retWhere & " and (accountmaster.gst_compo='1') "
                    Case 5
                        retWhere = retWhere & " and (length(trim(billmaster.chksum))>0) "
                    Case 6
                        retWhere = retWhere & " and (length(trim(billmaster.chksum))=0) "
                    Case 7
                        retWhere = retWhere & " and (billmaster.g2b_flg=1) "
                    Case 8
                        retWhere = retWhere & " and (billmaster.g2b_flg=0) "
                End Select
            End With
            ' Adds the inward or outward menu-type ranges; index 0 of CMB_INOUT adds nothing.
            retWhere = retWhere & GetInOutMenus()
            ' Each checked combo adds a condition only when its text is non-empty, and its
            ' EditValue is placed inside the IN parentheses as it stands.
            If CMB_MENU.Text.Trim.Length > 0 Then
                retWhere = retWhere & " and (billmaster.MenuType in (" & CMB_MENU.EditValue & ")) "
            End If
            If CMB_COMPANY.Text.Trim.Length > 0 Then
                retWhere = retWhere & " and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) "
            End If
            If CMB_PARTY.Text.Trim.Length > 0 Then
                retWhere = retWhere & " and (billmaster.actrnasid in (" & CMB_PARTY.EditValue & ")) "
            End If
            If CMB_BOOK.Text.Trim.Length > 0 Then
                retWhere = retWhere & " and (billmaster.mnuactransid in (" & CMB_BOOK.EditValue & ")) "
            End If
            If CMB_GSTAC.Text.Trim.Length > 0 Then
                retWhere = retWhere & " and (addless_master.actrnasid in (" & CMB_GSTAC.EditValue & ")) "
            End If
            If CMB_STATE.Text.Trim.Length > 0 Then
                ' A bill whose state_id is 0 is matched by the party account's acstate; any other
                ' bill is matched by its own state_id.
                retWhere = retWhere & " and (case when billmaster.state_id=0 then accountmaster.acstate in(" & CMB_STATE.EditValue & ") else billmaster.state_id in(" & CMB_STATE.EditValue & ") end) "
            End If
        Catch ex As Exception
            retWhere = ""
            XtraMessageBox.Show("[GetWhere]" & ControlChars.NewLine &
                                      ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retWhere
    End Function

    ''' <summary>
    ''' Builds a having clause by testing whether the filter's EditValue text contains the digits 1
    ''' to 4; retStr starts empty, so the first matching digit always opens the clause with
    ''' "having".
    ''' </summary>
    Private Function GetHaving() As String
        Dim retStr As String = ""
        Try
            If CMB_FILTER.Text.Trim.Length > 0 Then
                If CMB_FILTER.EditValue.ToString.Contains("1") Then
                    If Not retStr.Contains("having") Then
                        retStr = retStr & " having length(trim(party_gstin))>0 "
                    Else
                        retStr = retStr & " length(trim(party_gstin))>0 "
                    End If
                End If

                If CMB_FILTER.EditValue.ToString.Contains("2") Then
                    If Not retStr.Contains("having") Then
                        retStr = retStr & " having length(trim(party_gstin))=0 "
                    Else
                        retStr = retStr & " or length(trim(party_gstin))=0 "
                    End If
                End If

                If CMB_FILTER.EditValue.ToString.Contains("3") Then
                    If Not retStr.Contains("having") Then
                        retStr = retStr & " having rcm='1' "
                    Else
                        retStr = retStr & " and rcm='0' "
                    End If
                End If

                If CMB_FILTER.EditValue.ToString.Contains("4") Then
                    If Not retStr.Contains("having") Then
                        retStr = retStr & " having gst_compo='1' "
                    Else
                        retStr = retStr & " and gst_compo='0' "
                    End If
                End If
            End If
        Catch ex As Exception
            retStr = ""
            XtraMessageBox.Show("[GetHaving]" & ControlChars.NewLine &
                                      ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Gives the caption passed to the printer: the typed From and To dates joined by " to ", or
    ''' the checked month names when any month is chosen.
    ''' </summary>
    Private Function GetPeriod() As String
        Dim retStr As String = ""
        Try
            If CMB_MONTHS.Text.Trim.Length = 0 Then
                retStr = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
            Else
                retStr = CMB_MONTHS.Text
            End If
        Catch ex As Exception
            retStr = ""
            XtraMessageBox.Show("[GetPeriod]" & ControlChars.NewLine &
                                      ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retStr
    End Function

#End Region

#Region "FORM KEY DOWN & ENTER"

    Private Sub agBrokerPnding_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only unmodified keys act: F9 closes, F5 previews and Escape goes back, each by clicking
        ' the matching button.
        If (Not e.Control And Not e.Shift And Not e.Alt) Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            ElseIf e.KeyCode = Keys.F5 Then
                BTN_PREVIEW.PerformClick()
            ElseIf e.KeyCode = Keys.Escape Then
                BTN_BACK.PerformClick()
            End If
        End If
    End Sub

    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        DirectCast(sender, TextEdit).SelectAll()
    End Sub
#End Region

    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Keys.Enter is 13, the same code as the carriage-return character, so pressing Enter
        ' moves focus on.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            CMB_COMPANY.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Index 1 and index 2 select two disjoint sets of menutype ranges. Ranges 801-899 and 901-999
    ''' are divided by sw_gstr1, so a menutype of 850 with sw_gstr1 '1' falls only under index 2.
    ''' Any other index returns an empty string.
    ''' </summary>
    Private Function GetInOutMenus() As String
        Dim retWhere As String = ""
        Try
            With CMB_INOUT
                Select Case .SelectedIndex
                    Case 1
                        retWhere = " and ((menumaster.menutype between 101 and 199)  or (menumaster.menutype between 1101 and 1199) " &
                                " or (menumaster.menutype between 4101 and 4199)  or (menumaster.menutype between 6101 and 6199) " &
                                " or (menumaster.menutype between 601 and 699)  or ((menumaster.menutype between 801 and 899) and (menumaster.sw_gstr1='0')) " &
                                " or ((menumaster.menutype between 901 and 999) and (menumaster.sw_gstr1='0'))) "
                    Case 2
                        retWhere = " and ((menumaster.menutype between 201 and 299)  or (menumaster.menutype between 701 and 799) " &
                                " or ((menumaster.menutype between 801 and 899) and (menumaster.sw_gstr1='1')) " &
                                " or ((menumaster.menutype between 901 and 999) and (menumaster.sw_gstr1='1'))) "
                End Select
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetInOutMenus]" & ControlChars.NewLine &
                            ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retWhere
    End Function

    Private Sub CMB_YEAR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_YEAR.SelectedIndexChanged
        Try
            ' The database name is "garretra" plus the year text without dashes, so a year shown
            ' as "2023-24" selects "garretra202324". ChangeDatabase acts on the one shared
            ' connection, so every later lookup and the preview read from the new database.
            Dim strDbname = "garretra" + CMB_YEAR.Text.Replace("-", "")
            mysqlConn.ChangeDatabase(strDbname)
            ' After the switch, both date boxes are reset to the company period as read from the
            ' new database.
            TXT_DT_FROM.Value = garretraValidate.GetCompanyPediodStart(companysId, mysqlConn, 0, "").ToString("dd/MM/yyyy")
            TXT_DT_TO.Value = garretraValidate.GetCompanyPediodEnd(companysId, mysqlConn, 0, "").ToString("dd/MM/yyyy")
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message & ControlChars.NewLine &
             "Couldn't change the year.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
