' Windows form for writing, saving, browsing, deleting and printing letters kept in the MySQL
' notepad table, each company having its own series of letter numbers. The constructor opens one
' UTF-8 connection that every query and the printer share, and xShow must be called next: it runs
' SetCtrls, which loads companies, layouts and input languages and then puts the form into
' new-letter state through ClearValues. A letter goes through party selection, ValidateEntries and
' SaveNotepad, and the saved id is passed to PrintCall, which shows a preview on the second tab
' page. Text box Tags carry database ids, with 0 meaning none, and the Close button's caption
' tells new mode from edit mode.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports DevExpress.XtraEditors
Imports GARRETRA.Printer
Public Class xtraNotePad
    ''' <summary>
    ''' Query helper built for the database named in the constructor; it supplies the connection
    ''' string, lookups and next-number queries.
    ''' </summary>
    Private _Services As Services.Fetch
    Private _CONN As MySqlConnection
    Private _COMNFNC As comfunc
    ''' <summary>
    ''' Current company id. It is set by xShow, then replaced by the company combo's selection
    ''' handler and by party selection, and it scopes numbering, duplicate checks and navigation.
    ''' </summary>
    Private _COMPNAYID As Integer
    Private _UserID As Integer
    Private _DataServer As DataSaver
    ''' <summary>
    ''' Fixed key under which this form's default print layout is read and stored and which is
    ''' passed to the printer; SetCtrls and PrintCall must use the same value so the remembered
    ''' layout is found again.
    ''' </summary>
    Private _MNUTYPE As Integer = -26051980
    ''' <summary>
    ''' Input language to restore when the form is activated again; the letter box's Enter and Leave
    ''' handlers keep it current.
    ''' </summary>
    Dim _LastLanguage As System.Windows.Forms.InputLanguage

#Region "New Form"
    ''' <summary>
    ''' The database name only selects the connection string; the form is usable only after xShow is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal database As String)
        InitializeComponent()
        _COMNFNC = New comfunc()
        _DataServer = New DataSaver
        _Services = New Services.Fetch(database)
        ' Appending the character set makes the connection exchange text as UTF-8, so letters
        ' typed in non-Latin input languages are stored as typed.
        Dim BString As String = _Services.GetConnectionString & ";character set=utf8"
        _CONN = New MySqlConnection(BString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure the form disposes itself here, and xShow checks IsDisposed so a caller's
            ' xShow becomes a no-op instead of showing a broken form.
            CloseMe()
        End Try
    End Sub
#End Region
#Region "Show Form"
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        If Me.IsDisposed Then Exit Sub
        MdiParent = parant
        Me.Text = My.Application.Info.Title & " - Notepad [New]"
        _COMPNAYID = CompanyID
        _UserID = UserID
        ' SetCtrls returns False after showing its own error, in which case the form is torn down
        ' rather than shown.
        If SetCtrls() = True Then
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Prepares every control and returns True only if all steps ran without an exception. The
    ''' order matters: LoadCompanies selects a company, which fires the combo handler that sets
    ''' _COMPNAYID, before ClearValues and ManageButtons use it for numbering and navigation.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Dim _FORMSPATH As String = My.Application.Info.DirectoryPath & "\Reports\NOTEPAD"
        Dim LAYOUT As String = _COMNFNC.GetDefaultPrintFormat(_MNUTYPE, 1, _CONN, "", -1, True)
        ' The stored format may hold several ';'-separated parts; only the first, the layout name,
        ' is used to preselect CMB_LAYOUT.
        LAYOUT = LAYOUT.Split(";")(0)
        Try

            ' The layout folder is created when missing so LoadLayouts has a directory to list
            ' even on a fresh install.
            If System.IO.Directory.Exists(_FORMSPATH) = False Then System.IO.Directory.CreateDirectory(_FORMSPATH)
            _LastLanguage = InputLanguage.DefaultInputLanguage
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' With tab headers hidden, the user cannot switch pages directly: PrintCall moves to
            ' page 1 and BTN_BACK (Escape) returns to page 0.
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            LoadCompanies()
            TXT_DATE.Value = Now.ToString("dd/MM/yyyy")
            _COMNFNC.LoadLayouts(CMB_LAYOUT, _FORMSPATH, LAYOUT, False, False, 0, Nothing, False)
            CMB_LANG.Properties.Items.AddRange(_COMNFNC.GetInstalledLanguages)
            ' The saved language is reused only when IsGoogleIMEInstalled reports True; otherwise,
            ' or when the saved text is blank or cannot be applied, the first installed language
            ' is chosen.
            If _COMNFNC.IsGoogleIMEInstalled = True Then
                Try
                    If My.Settings.LNG_NOTEPAD.Trim.Length = 0 Then
                        CMB_LANG.SelectedIndex = 0
                    Else
                        ' Setting the combo here also fires CMB_LANG_SelectedIndexChanged, which
                        ' writes the value back to settings.
                        CMB_LANG.Text = My.Settings.LNG_NOTEPAD
                    End If

                Catch ex As Exception
                    CMB_LANG.SelectedIndex = 0
                End Try
            Else
                CMB_LANG.SelectedIndex = 0
            End If
            ClearValues()
            ManageButtons()
            SetCtrls = True
        Catch ex As Exception
            SetCtrls = False
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#Region "Load Companies"
    ''' <summary>
    ''' Fills the company combo with one ItemData1 per row (name shown, TrnasID kept as the item
    ''' id), then selects the entry whose name matches the current company's name, ignoring case. If
    ''' no name matches, nothing is selected and _COMPNAYID keeps the value given to xShow.
    ''' </summary>
    Private Sub LoadCompanies()
        Dim dt As New DataTable
        Try
            dt = _Services.GetCompanies(_CONN, 0).Tables(0)
            With CMB_COMPANY
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each drw As DataRow In dt.Rows
                    .Properties.Items.Add(New ItemData1(drw("CoName"), CInt(drw("TrnasID")), ""))
                Next
                .Properties.EndUpdate()
                For j As Integer = 0 To .Properties.Items.Count - 1
                    If .Properties.Items(j).ToString.ToUpper = _Services.GetCompanyName(_COMPNAYID, _CONN, "").ToUpper Then

                        .SelectedIndex = j
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCompanies]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The company chosen in the combo becomes the active company, and the letter number is reset
    ''' to the next free number within that company's series.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        Dim id As ItemData1 = CMB_COMPANY.Properties.Items.Item(CMB_COMPANY.SelectedIndex)
        _COMPNAYID = id.ItemDataID
        TXT_VHNO.Text = _Services.GetMaxNo("notepad", "VHNO", "COID=" & _COMPNAYID, _CONN)
    End Sub
#End Region
#Region "Close Me"
    ''' <summary>
    ''' Teardown shared by the constructor's failure path and FormClosing. The connection close sits
    ''' in Finally so it runs even if disposal throws, and it checks the state so a connection that
    ''' never opened is skipped.
    ''' </summary>
    Private Sub CloseMe()
        Try
            System.Windows.Forms.InputLanguage.CurrentInputLanguage = Nothing
            _Services = Nothing
            _COMNFNC = Nothing
            _DataServer = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then If _CONN.State <> ConnectionState.Closed Then _CONN.Close()

        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Each time the form regains focus, the input language it last used is restored; Deactivate
    ''' switches back to the system default so other windows do not inherit the letter language.
    ''' </summary>
    Private Sub xtraDDR_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        System.Windows.Forms.InputLanguage.CurrentInputLanguage = _LastLanguage
    End Sub
    Private Sub xtraDDR_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        System.Windows.Forms.InputLanguage.CurrentInputLanguage = InputLanguage.DefaultInputLanguage
    End Sub
    Private Sub xtraDDR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        ' The caption doubles as the mode flag: "Close [F9]" (new letter) closes the form, while
        ' "Cancel [F9]" (set when a saved letter is loaded) only discards the edit. Changing
        ' either caption text breaks this check.
        If BTN_CLOSE.Text.ToUpper = "CLOSE [F9]" Then
            Me.Close()
        Else
            ClearValues()
        End If
    End Sub
    Private Sub xtraDDR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts only act with the exact modifier set shown: plain F9 and Escape, and Ctrl
        ' alone with S, D or P. Each one acts through PerformClick so the button's own handler and
        ' checks run.
        If (e.Control = False And e.Shift = False And e.Alt = False) AndAlso e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If (e.Control = False And e.Shift = False And e.Alt = False) AndAlso e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
        If (e.Control = True And e.Shift = False And e.Alt = False) AndAlso e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
        If (e.Control = True And e.Shift = False And e.Alt = False) AndAlso e.KeyCode = Keys.D Then BTN_DELETE.PerformClick()
        If (e.Control = True And e.Shift = False And e.Alt = False) AndAlso e.KeyCode = Keys.P Then BTN_PRINT.PerformClick()
    End Sub
#Region "Save Letter"
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        Dim LID As Integer = 0
        ' The progress bar is started and DoEvents lets it repaint before the blocking validation
        ' and save calls.
        PBAR.Properties.Stopped = False
        Application.DoEvents()
        If ValidateEntries() = True Then
            ' The LETTER column's type and collation are applied before every save so that UTF-8
            ' text is stored without loss.
            _COMNFNC.ModifyMysqlColumn("notepad", "LETTER", "TEXT", 0, _CONN, "utf8", "utf8_unicode_ci")
            ' TXT_VHNO.Tag holds the loaded letter's TrnasID, or 0 after ClearValues, and
            ' TXT_PARTY.Tag the chosen party's id.
            LID = _DataServer.SaveNotepad(Val(TXT_VHNO.Tag), TXT_VHNO.Text, DateTime.Parse(TXT_DATE.Text), Val(TXT_PARTY.Tag), TXT_LETTER.Text, _COMPNAYID, TXT_HEADER.Text, _CONN)
            ' Any nonzero returned id counts as success; that letter is printed at once, then the
            ' form resets for a new letter.
            If LID Then
                PrintCall(LID)
                ClearValues()
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Prints one letter through the shared printer class in export mode into the GARRETRA_PREVIEW
    ''' control. Parameters that must not filter are set to a single space, and the where clause
    ''' restricts the report to the given TrnasID. The chosen layout is then stored as the default
    ''' for _MNUTYPE, which is what SetCtrls preselects next time.
    ''' </summary>
    Private Sub PrintCall(ByVal letterid As Integer)
        Try
            Dim pRINTER As New GARRETRA.Printer.Printer(_CONN, Enumerations.PRINTMODEL.NOTEPAD, letterid, _MNUTYPE, _COMPNAYID)
            pRINTER.ReportParamGroupby = " "
            pRINTER.ReportParamHaving = " "
            pRINTER.ReportParamOrderby = " "
            pRINTER.ReportParamPeriod = " "
            pRINTER.ReportParamTitle = TXT_HEADER.Text
            pRINTER.ReportLayoutComboboxEdit = CMB_LAYOUT
            pRINTER.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            pRINTER.ReportParamWhere = " where notepad.trnasid=" & letterid & " "
            pRINTER.ReportParamSelectedCompanies = _COMPNAYID
            pRINTER.ReportPrint(Me.MdiParent, Enumerations.PrintMethod.Export, GARRETRA_PREVIEW, True, 1)
            _COMNFNC.SetDefaultPrintFormat(_MNUTYPE, 1, CMB_LAYOUT.Text, _CONN, "", -1)
            ' Moves to the preview page only from the entry page, so printing again while already
            ' on the preview does not change pages.
            If TAB_CTRL.SelectedTabPageIndex = 0 Then TAB_CTRL.SelectedTabPageIndex = 1
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to new-letter state: the title and caption mark new mode, the next free
    ''' number for the current company is fetched, both Tags are zeroed and Save, Print and Delete
    ''' are disabled until a party is chosen. TXT_HEADER is left as it is, so the previous title
    ''' carries over to the next letter.
    ''' </summary>
    Private Sub ClearValues()
        Try
            Me.Text = My.Application.Info.Title & " - Notepad [New]"
            BTN_CLOSE.Text = "Close [F9]"
            PBAR.Reset()
            PBAR.Properties.Stopped = True
            Application.DoEvents()
            TXT_VHNO.Text = _Services.GetMaxNo("notepad", "VHNO", "COID=" & _COMPNAYID, _CONN)
            BTN_SAVE.Enabled = False
            BTN_PRINT.Enabled = False
            BTN_DELETE.Enabled = False

            TXT_VHNO.Tag = 0
            TXT_PARTY.Tag = 0
            TXT_LETTER.Text = ""
            TXT_PARTY.Text = ""


            TXT_DATE.Focus()
            ManageButtons()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearValues]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#Region "Validate Entries"
    ''' <summary>
    ''' Checks run in order and stop at the first failure, which is reported and focused; the
    ''' function returns True only when all pass.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        ValidateEntries = False
        Try

            If Val(TXT_PARTY.Tag) = 0 Then
                XtraMessageBox.Show("Invalid Party.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_PARTY.Focus()
            ElseIf Val(TXT_VHNO.Text) <= 0 Then
                XtraMessageBox.Show("Invalid letter number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_VHNO.Focus()
            ElseIf IsDate(TXT_DATE.Text) = False Then
                XtraMessageBox.Show("Invalid letter date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_DATE.Focus()
            ElseIf TXT_LETTER.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Letter body is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_LETTER.Focus()
            ElseIf Val(TXT_VHNO.Text) > 0 Then
                ' The current record's own TrnasID is excluded so re-saving an edited letter does
                ' not clash with itself. Example: editing letter 5 stored as TrnasID 12 searches
                ' VHNO=5, this company, TrnasID<>12, and finds a row only if another letter
                ' already uses number 5.
                If _Services.EntryExist("notepad", "(VHNO=" & Val(TXT_VHNO.Text) & ") and (COID=" & _COMPNAYID & ") and (TrnasID<>" & Val(TXT_VHNO.Tag) & ")", Nothing, False) > 0 Then
                    XtraMessageBox.Show("Letter number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    TXT_VHNO.Focus()
                Else
                    ValidateEntries = True
                End If
            Else
                ValidateEntries = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "KeyPress Letter No"
    ''' <summary>
    ''' Pressing Enter on a positive number looks that number up within the current company. A match
    ''' loads the letter in edit mode, while an unknown number resets the form, which also replaces
    ''' the typed number with the next free one. A zero or blank number just moves on to the date.
    ''' </summary>
    Private Sub TXT_VHNO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_VHNO.KeyPress
        Dim vhid As Integer = 0
        If Asc(e.KeyChar) = Keys.Enter Then
            BTN_DELETE.Enabled = False
            BTN_PRINT.Enabled = False
            If Val(TXT_VHNO.Text) > 0 Then
                ' The positive result of EntryExist is used directly as the letter's TrnasID for
                ' loading.
                vhid = _Services.EntryExist("notepad", "VHNO=" & Val(TXT_VHNO.Text) & " and COID=" & _COMPNAYID, _CONN, False)
                If vhid > 0 Then
                    If LoadLetterVoucher(vhid) = True Then
                        BTN_DELETE.Enabled = True
                        BTN_PRINT.Enabled = True
                        BTN_SAVE.Enabled = True
                        BTN_CLOSE.Text = "Cancel [F9]"
                        Me.Text = My.Application.Info.Title & " - Notepad [Edit]"
                        TXT_DATE.Select()
                        TXT_DATE.Focus()
                    End If
                Else
                    ClearValues()
                End If
            Else
                TXT_DATE.Select()
                TXT_DATE.Focus()
            End If

        End If
    End Sub
#End Region
    ''' <summary>
    ''' Loads one letter by TrnasID into the controls and switches to edit mode. The left joins add
    ''' the party's name and city and the company's name alongside the letter's own columns. The
    ''' company combo is selected by name, and ManageButtons then refreshes Previous and Next for
    ''' the loaded number.
    ''' </summary>
    Private Function LoadLetterVoucher(ByVal iVhid As Integer) As Boolean
        LoadLetterVoucher = False
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            sql = "SELECT PARTY.AcName AS PARTY,PARTY.CityName AS PARTY_CITY,`companymaster`.CoName AS COMP,notepad.* FROM `notepad` LEFT JOIN `accountmaster` PARTY ON (`notepad`.PARTYID = PARTY.TrnasID) LEFT JOIN `companymaster` ON (`notepad`.COID = `companymaster`.TrnasID) WHERE (notepad.`TrnasID`=" & iVhid & ");"
            dt = _Services.ExecuteQuery(sql, _CONN).Tables(0)
            For Each drw As DataRow In dt.Rows
                TXT_VHNO.Text = drw("VHNO")
                TXT_VHNO.Tag = drw("TrnasID")
                TXT_DATE.Value = Date.Parse(drw("TDATE")).ToShortDateString
                _COMNFNC.SetComboSelectedIndex(CMB_COMPANY, drw("COMP"), False)
                CMB_COMPANY.Tag = drw("COID")
                TXT_PARTY.Text = drw("PARTY")
                TXT_CUST_CITY.Text = drw("PARTY_CITY")
                TXT_PARTY.Tag = drw("PARTYID")
                TXT_LETTER.Text = drw("LETTER")
                TXT_HEADER.Text = drw("HEADER")
                TXT_LETTER.Select()
                TXT_LETTER.Focus()
            Next
            BTN_CLOSE.Text = "Cancel [F9]"
            BTN_DELETE.Enabled = True
            BTN_PRINT.Enabled = True
            BTN_SAVE.Enabled = True
            ManageButtons()
            LoadLetterVoucher = True
        Catch ex As Exception
            LoadLetterVoucher = False
            XtraMessageBox.Show("[LoadLetterVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try

    End Function
    Private Sub BTN_PRINT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PRINT.Click
        PrintCall(Val(TXT_VHNO.Tag))
    End Sub
    Private Sub BTN_DELETE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DELETE.Click
        ' Delete only acts on a loaded letter (Tag above 0), and the confirmation's default button
        ' is No.
        If Val(TXT_VHNO.Tag) > 0 Then
            If XtraMessageBox.Show("Are you sure you want to delete this letter?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                ' The statement deletes by TrnasID, not by letter number, so only the loaded
                ' record is removed.
                Dim sql As String = "delete from notepad where (TrnasID=" & Val(TXT_VHNO.Tag) & "); commit;"
                If _Services.ExecuteQuery(sql, True, _CONN) Then
                    XtraMessageBox.Show("Letter has been deleted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ClearValues()
                End If
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    Private Sub CMB_LANG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_LANG.SelectedIndexChanged
        ' Every language change, including the ones SetCtrls makes while loading, is saved at once
        ' so it carries over to the next session.
        My.Settings.LNG_NOTEPAD = CMB_LANG.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The selected language is active only while the letter body has focus; leaving it restores
    ''' the system default, and both handlers record the result for the Activated handler.
    ''' </summary>
    Private Sub TXT_LETTER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_LETTER.Enter
        _LastLanguage = _COMNFNC.GetInputLanguage(CMB_LANG.Text)
        System.Windows.Forms.InputLanguage.CurrentInputLanguage = _LastLanguage
    End Sub
    Private Sub TXT_LETTER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_LETTER.Leave
        _LastLanguage = InputLanguage.DefaultInputLanguage
        System.Windows.Forms.InputLanguage.CurrentInputLanguage = _LastLanguage
    End Sub
    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        If TAB_CTRL.SelectedTabPageIndex = 1 Then
            TAB_CTRL.SelectedTabPageIndex = 0
        End If
    End Sub
    Private Sub TXT_DATE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DATE.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_PARTY.Focus()
        End If
    End Sub
#Region "Party KeyPress"
    ''' <summary>
    ''' Letters, space or Enter (with no party chosen yet) open the account lister seeded with the
    ''' typed character, and e.Handled stops that character from entering the box. A pick fills the
    ''' party, its id and city, switches to the party's company with that company's next letter
    ''' number, enables Save and tabs to the next control.
    ''' </summary>
    Private Sub TXT_PARTY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_PARTY.KeyPress
        Dim LISTX As New GARRETRA.Agency.xtraLister(_CONN, False)
        ' The character is uppercased before Asc so that the Keys.A to Keys.Z range, whose values
        ' equal the uppercase character codes (A is 65), matches both cases.
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case Keys.Delete
                ' Clears the party and its id, zeroes the letter number and disables Save, Print
                ' and Delete until another party is picked.
                TXT_PARTY.Text = ""
                TXT_PARTY.Tag = 0
                TXT_VHNO.Text = 0
                TXT_CUST_CITY.Text = ""
                BTN_DELETE.Enabled = False
                BTN_PRINT.Enabled = False
                BTN_SAVE.Enabled = False
            Case Keys.A To Keys.Z
                e.Handled = True
                Dim dt1 As DataTable = LISTX.xShow(Me.MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPNAYID, False, 0)
                If Not IsNothing(dt1) Then
                    TXT_PARTY.Text = dt1.Rows(0)("PARTY")
                    TXT_PARTY.Tag = dt1.Rows(0)("P_ID")
                    TXT_CUST_CITY.Text = dt1.Rows(0)("P_CITY")
                    ' The letter takes the picked party's company, which may differ from the one
                    ' currently selected.
                    _COMPNAYID = Val(dt1.Rows(0)("P_CO_ID"))
                    TXT_VHNO.Text = _Services.GetMaxNo("notepad", "VHNO", "COID=" & _COMPNAYID, Nothing)
                    _COMNFNC.SetComboSelectedIndex(CMB_COMPANY, dt1.Rows(0)("P_COM"), False)
                    BTN_SAVE.Enabled = True
                End If
                LISTX.Dispose()
                If Val(TXT_PARTY.Tag) > 0 Then SendKeys.Send("{TAB}")
            Case Keys.Space
                e.Handled = True
                Dim dt1 As DataTable = LISTX.xShow(Me.MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPNAYID, False, 0)
                If Not IsNothing(dt1) Then
                    TXT_PARTY.Text = dt1.Rows(0)("PARTY")
                    TXT_PARTY.Tag = dt1.Rows(0)("P_ID")
                    TXT_CUST_CITY.Text = dt1.Rows(0)("P_CITY")
                    _COMPNAYID = Val(dt1.Rows(0)("P_CO_ID"))
                    TXT_VHNO.Text = _Services.GetMaxNo("notepad", "VHNO", "COID=" & _COMPNAYID, Nothing)
                    _COMNFNC.SetComboSelectedIndex(CMB_COMPANY, dt1.Rows(0)("P_COM"), False)
                    BTN_SAVE.Enabled = True
                End If
                LISTX.Dispose()
                If Val(TXT_PARTY.Tag) > 0 Then SendKeys.Send("{TAB}")
            Case Keys.Enter
                ' Enter opens the lister only when no party is set; with a party already chosen it
                ' just moves focus on.
                If Val(TXT_PARTY.Tag) = 0 Then
                    e.Handled = True
                    Dim dt1 As DataTable = LISTX.xShow(Me.MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPNAYID, False, 0)
                    If Not IsNothing(dt1) Then
                        TXT_PARTY.Text = dt1.Rows(0)("PARTY")
                        TXT_PARTY.Tag = dt1.Rows(0)("P_ID")
                        TXT_CUST_CITY.Text = dt1.Rows(0)("P_CITY")
                        _COMPNAYID = Val(dt1.Rows(0)("P_CO_ID"))
                        TXT_VHNO.Text = _Services.GetMaxNo("notepad", "VHNO", "COID=" & _COMPNAYID, Nothing)
                        _COMNFNC.SetComboSelectedIndex(CMB_COMPANY, dt1.Rows(0)("P_COM"), False)
                        BTN_SAVE.Enabled = True
                    End If
                    LISTX.Dispose()
                End If
                If Val(TXT_PARTY.Tag) > 0 Then SendKeys.Send("{TAB}")
        End Select
        ' A lister is created on every key press, so it is disposed here for the keys that never
        ' showed it.
        If Not LISTX.IsDisposed Then LISTX.Dispose()
    End Sub
#End Region
    ''' <summary>
    ''' With no arguments, enables Previous and Next by checking whether any letter of the company
    ''' has a lower or higher number than the one shown. With SetVhID True, loads the nearest letter
    ''' in the chosen direction and then calls itself without arguments to refresh both buttons.
    ''' Example: with letters 3, 5 and 9 and 5 shown, Previous loads 3 and Next loads 9, after which
    ''' Next is disabled.
    ''' </summary>
    Private Sub ManageButtons(Optional ByVal SetVhID As Boolean = False, Optional ByVal NextButton As Boolean = False)
        Dim sql As String = ""
        Dim dt As New DataTable
        ' The number in the text box, not the record id, is the position for navigation; a blank
        ' box gives 0, so only Next can be enabled.
        Dim CurrentID As Integer = Val(TXT_VHNO.Text)
        Try
            If SetVhID = False Then
                'previous
                sql = "select TrnasID from notepad where (VHNO<" & CurrentID & ") and (COID=" & _COMPNAYID & ") order by VHNO limit 1;"
                dt = _Services.ExecuteQuery(sql, _CONN).Tables(0)
                BTN_PREVIOUS.Enabled = dt.Rows.Count > 0
                dt.Reset()
                'Next
                sql = "select TrnasID from notepad where (VHNO>" & CurrentID & ") and (COID=" & _COMPNAYID & ") order by VHNO limit 1;"
                dt = _Services.ExecuteQuery(sql, _CONN).Tables(0)
                BTN_NEXT.Enabled = dt.Rows.Count > 0
            Else
                If NextButton = False Then
                    'previous
                    sql = "select TrnasID from notepad where (VHNO<" & CurrentID & ") and (COID=" & _COMPNAYID & ")  order by VHNO desc limit 1;"
                Else
                    'next
                    sql = "select TrnasID from notepad where (VHNO>" & CurrentID & ") and (COID=" & _COMPNAYID & ")  order by VHNO limit 1;"
                End If
                dt = _Services.ExecuteQuery(sql, _CONN).Tables(0)
                ' Only reached from the navigation buttons, which the argument-free pass enables
                ' only when such a row exists.
                LoadLetterVoucher(Val(dt.Rows(0)("TrnasID")))
                ManageButtons()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ManageButtons]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub BTN_PREVIOUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIOUS.Click
        ManageButtons(True)
    End Sub
    Private Sub BTN_NEXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_NEXT.Click
        ManageButtons(True, True)
    End Sub
End Class
