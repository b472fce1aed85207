' Lists queued bill emails from the smssend queue table in a grid, lets the user tick, edit or
' reject them, and mails each ticked bill with its invoice attached as a PDF. ShowMeNow stores the
' company and year, builds the grid through InitializeGrd and loads rows through GetUnsentItems;
' the form is shown only when rows come back. StartSending walks the ticked rows: it renders each
' bill to a PDF, has SetEmailBody rename that file and fill the shared subject, body and
' attachment fields, sends through Mailer, then marks the queue row with ChangeStatus. One MySQL
' connection, opened in the constructor, serves every query until CloseMe closes it. Grid column
' positions live in grdcol, which InitializeGrd must fill before any other grid access.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Net.Mail

Public Class sndbillform
    Private Services As RaldaDor.Services.Fetch
    Private validation As GARRETRA.Validators.verify
    ''' <summary>
    ''' Opened once in the constructor and passed to every adapter, Mailer and ExecuteQuery call, so
    ''' it must stay open until CloseMe runs.
    ''' </summary>
    Private CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Holds the grid column index for each field, so the rest of the form reads cells by name, not
    ''' by position. Every member is zero until InitializeGrd assigns the indexes.
    ''' </summary>
    Private Structure grdcols
        Dim srno As Integer
        Dim sel As Integer
        Dim billno As Integer
        Dim bdate As Integer
        Dim party As Integer
        Dim email As Integer
        Dim mnuname As Integer
        Dim printformt As Integer
        Dim ptype As Integer
        Dim billid As Integer
        Dim trid As Integer
        Dim status As Integer
        Dim acid As Integer
        Dim reject As Integer
        Dim lrno As Integer
        Dim caseno As Integer
    End Structure
    ''' <summary>
    ''' Set by ShowMeNow; it picks the sender row in GetSenderEmail and is passed to each Mailer.
    ''' </summary>
    Private COMPANY_ID As Integer
    Private AC_YEAR As String
    ''' <summary>
    ''' Filled by GetSenderEmail and read again by SetEmailBody for the signature, so the sender
    ''' must be fetched before any body is built.
    ''' </summary>
    Private DTBLE_SENDER As DataTable
    ''' <summary>
    ''' Subject, body and attachment list are written by SetEmailBody for the current row and then
    ''' read by StartSending for the send.
    ''' </summary>
    Private MAIL_SUBJECT As String
    Private MAIL_BODY As String
    Private FILE_NAME As ArrayList
    Private _Printer As GARRETRA.Printer.Printer
    Private SysMng As sysmanage.APIImplements
    Private grdcol As grdcols

    ''' <summary>
    ''' Opens the database connection immediately, so a bad connection string or an unreachable
    ''' server raises here, before the form is shown.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        COMPANY_ID = 0
        AC_YEAR = ""
        MAIL_SUBJECT = ""
        MAIL_BODY = ""
        FILE_NAME = New ArrayList
        DTBLE_SENDER = New DataTable
        SysMng = New sysmanage.APIImplements
        validation = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(databasename)

        CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    ''' <summary>
    ''' InitializeGrd must run before GetUnsentItems, because the load writes cells by grdcol index.
    ''' With no queued rows the form is never shown and is torn down through CloseMe.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal pCompanyID As Integer, ByVal pACYear As String)
        Me.Text = "Bill Mailing"
        MdiParent = parent
        COMPANY_ID = pCompanyID
        AC_YEAR = pACYear
        InitializeGrd()
        lbl_pro_text.Text = "Progress"
        If GetUnsentItems() Then
            Me.Show()
        Else
            MessageBox.Show("There is no unsend EMails.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Reachable twice, once from ShowMeNow when nothing is queued and again from FormClosing. The
    ''' Catch swallows any error so that the Finally block still closes the connection, and the
    ''' state check there keeps a second call from closing it again.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Printer = Nothing
            FILE_NAME = Nothing
            DTBLE_SENDER.Dispose()
            SysMng = Nothing
            validation = Nothing
            Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Every close path goes through CloseMe, so the shared connection is released however the form
    ''' is closed.
    ''' </summary>
    Private Sub sndbillform_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub InitializeGrd()
        Try
            ' The indexes run 0 to 15 and must stay unique and below Cols.Count (16). Reject sits
            ' at 2, beside Send, although it is declared near the end of the structure.
            With grdcol
                .srno = 0
                .sel = 1
                .reject = 2
                .billno = 3
                .bdate = 4
                .party = 5
                .email = 6
                .mnuname = 7
                .printformt = 8
                .ptype = 9
                .billid = 10
                .trid = 11
                .status = 12
                .acid = 13
                .lrno = 14
                .caseno = 15
            End With
            With flx
                .AllowEditing = True
                ' ListBox selection lets several rows be selected at once, which btn_reject_Click
                ' relies on when it turns the Reject ticks into a row selection.
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                ' One fixed header row and no data rows; GetUnsentItems sets the final row count.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1
                .Cols(grdcol.srno).Caption = "SrNo"
                .Cols(grdcol.sel).Caption = "Send"
                .Cols(grdcol.billno).Caption = "Bill No"
                .Cols(grdcol.bdate).Caption = "Date"
                .Cols(grdcol.party).Caption = "Party"
                .Cols(grdcol.email).Caption = "Party Email"
                .Cols(grdcol.mnuname).Caption = "mnuname"
                .Cols(grdcol.printformt).Caption = "printformt"
                .Cols(grdcol.ptype).Caption = "ptype"
                .Cols(grdcol.billid).Caption = "billid"
                .Cols(grdcol.trid).Caption = "trid"
                .Cols(grdcol.status).Caption = "Status"
                .Cols(grdcol.acid).Caption = "Account"
                .Cols(grdcol.reject).Caption = "Reject"
                .Cols(grdcol.lrno).Caption = "LR"
                .Cols(grdcol.caseno).Caption = "caseno"

                .Cols(grdcol.srno).Width = 42
                .Cols(grdcol.sel).Width = 50
                .Cols(grdcol.reject).Width = 50
                .Cols(grdcol.billno).Width = 70
                .Cols(grdcol.bdate).Width = 75
                .Cols(grdcol.party).Width = 100
                .Cols(grdcol.email).Width = 200
                .Cols(grdcol.mnuname).Width = 50
                .Cols(grdcol.printformt).Width = 50
                .Cols(grdcol.ptype).Width = 50
                .Cols(grdcol.billid).Width = 50
                .Cols(grdcol.trid).Width = 50
                .Cols(grdcol.status).Width = 200

                ' Hidden columns carry the keys and report settings that StartSending,
                ' ChangeStatus and flx_AfterEdit read back with GetDataDisplay.
                .Cols(grdcol.mnuname).Visible = False
                .Cols(grdcol.printformt).Visible = False
                .Cols(grdcol.ptype).Visible = False
                .Cols(grdcol.billid).Visible = False
                .Cols(grdcol.trid).Visible = False
                .Cols(grdcol.acid).Visible = False
                .Cols(grdcol.lrno).Visible = False
                .Cols(grdcol.caseno).Visible = False

                .Cols(grdcol.status).StyleNew.ForeColor = Color.Red
                .Cols(grdcol.status).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)

                ' Boolean data type makes Send and Reject show as check boxes, which GetCellCheck
                ' and SetCellCheck read and write.
                .Cols(grdcol.sel).DataType = GetType(Boolean)
                .Cols(grdcol.reject).DataType = GetType(Boolean)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [InitializeGrd]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the form from the bottom right. Close sits in the corner, with Refresh, Send and
    ''' Reject to its left, 3 pixels apart; the group box and grid then take the height above the
    ''' buttons. Runs on every Resize.
    ''' </summary>
    Private Sub AlignCtrls()
        Dim iCtrlWidth As Integer = 0
        Try
            With gp_1
                .Top = 2
                .Left = 1
                .Width = Me.Width - .Left - 1
            End With
            With flx
                .Left = 3
                .Top = 21
                .Width = gp_1.Width - .Left - 3
            End With

            btn_close.Left = gp_1.Width - btn_close.Width - 2
            btn_close.Top = Me.Height - btn_close.Height - 2

            btn_refresh.Left = btn_close.Left - btn_refresh.Width - 3
            btn_refresh.Top = btn_close.Top

            btn_startsnd.Left = btn_refresh.Left - btn_startsnd.Width - 3
            btn_startsnd.Top = btn_refresh.Top

            btn_reject.Left = btn_startsnd.Left - btn_reject.Width - 3
            btn_reject.Top = btn_close.Top

            gp_1.Height = btn_close.Top - gp_1.Top - 1
            flx.Height = gp_1.Height - flx.Top - 5


            probar.Top = btn_close.Top + 4

            chkAll.Left = gp_1.Left + chkAll.Width + 5
            chkRejAll.Left = chkAll.Left + chkAll.Width + 5

            lbl_pro_text.Left = chkRejAll.Left + 5
            lbl_pro_text.Top = btn_close.Top + 7
            probar.Left = lbl_pro_text.Left + lbl_pro_text.Width + 125
            chkAll.Top = lbl_pro_text.Top
            chkRejAll.Top = chkAll.Top
            With flx
                If .Rows.Count < 1 Then
                    Exit Sub
                End If
                ' Adds up the widths of all visible columns except Party, so that Party can take
                ' whatever width remains.
                For c As Integer = 0 To .Cols.Count - 1
                    If .Cols(c).Visible = True Then
                        If c <> grdcol.party Then
                            iCtrlWidth = iCtrlWidth + .Cols(c).Width
                        End If
                    End If
                Next
                ' With a grid 800 wide, the visible widths 42+50+50+70+75+200+200 add up to 687,
                ' so Party gets 800-687-20 = 93. A narrow grid can make this negative.
                .Cols(grdcol.party).Width = .Width - iCtrlWidth - 20
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [AlignCtrls]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the query returns at least one row and nothing throws. It reloads the
    ''' grid from the database each time, for the first load, Refresh and the reload after sending.
    ''' </summary>
    Private Function GetUnsentItems() As Boolean
        GetUnsentItems = False
        Dim ssql As String = ""
        Dim dTBLE As New DataTable
        Dim irow As Integer = 0
        Dim DBPREFIX As String = Services.GetDBPrefix
        With flx
            Try
                Cursor = Cursors.WaitCursor
                btn_startsnd.Enabled = False
                ' Picks queue rows whose mstat is 'US' and whose trtype is 'EMAIL', joined to the
                ' bill, its menu, the party account and the print settings for that menu and
                ' company. Rows are ordered by bill date and then bill number. A queue row that
                ' misses any inner join does not appear.
                ssql = "SELECT " & DBPREFIX & "defaultsas.smssend.TrnasID as TR_ID" & _
                        ",menumaster.MenuDesc as MENU" & _
                        "," & DBPREFIX & "defaultsas.smssend.acname AS PARTY" & _
                        ", " & DBPREFIX & "defaultsas.smssend.id AS BILL_ID" & _
                        ", accountmaster.AcEMAIL AS EMAIL" & _
                        ",billmaster.Bill AS BILL,billmaster.AcTrnasID  AS AC_ID" & _
                        ",billmaster.LRNumber as LRNO,billmaster.CaseNo" & _
                        ",billmaster.BillDate AS B_DAT," & DBPREFIX & "defaultsas.smssend.fstamp AS T_STAMP" & _
                        ",settings.Print as PFORMAT" & _
                        ",settings.Type AS PTYPE FROM " & _
                        DBPREFIX & "defaultsas.smssend INNER JOIN billmaster ON (" & DBPREFIX & "defaultsas.smssend.id = billmaster.TrnasID) " & _
                        "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " & _
                        "INNER JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) " & _
                        "INNER JOIN settings ON (menumaster.MenuDesc = settings.menu_descr) " & _
                        "AND (" & DBPREFIX & "defaultsas.smssend.coid = settings.CompanyId) " & _
                        "WHERE (" & DBPREFIX & "defaultsas.smssend.mstat LIKE 'US') AND (" & DBPREFIX & "defaultsas.smssend.trtype LIKE 'EMAIL') order by billmaster.BillDate,billmaster.Bill;"
                Using dap As New MySql.Data.MySqlClient.MySqlDataAdapter(ssql, CONN)
                    dap.Fill(dTBLE)
                End Using
                ' On an empty result the grid is emptied, and False is returned.
                If dTBLE.Rows.Count > 0 Then
                    .Redraw = False
                    ' One extra row for the fixed header, so data rows run from 1 to the result
                    ' count.
                    .Rows.Count = dTBLE.Rows.Count + 1
                    For Each ROW As DataRow In dTBLE.Rows
                        irow = irow + 1
                        ' Serial numbers are zero-padded to three digits, e.g. row 7 shows "007".
                        .SetData(irow, grdcol.srno, irow.ToString("000"))
                        .SetData(irow, grdcol.billno, ROW("BILL").ToString)
                        ' Keeps only the first ten characters of the date's text form, dropping
                        ' any time part.
                        .SetData(irow, grdcol.bdate, Mid(ROW("B_DAT").ToString, 1, 10))
                        .SetData(irow, grdcol.party, ROW("PARTY").ToString)
                        .SetData(irow, grdcol.email, ROW("EMAIL").ToString.ToLower)
                        .SetData(irow, grdcol.mnuname, ROW("MENU").ToString)
                        .SetData(irow, grdcol.printformt, ROW("PFORMAT").ToString)
                        .SetData(irow, grdcol.ptype, ROW("PTYPE").ToString)
                        .SetData(irow, grdcol.billid, ROW("BILL_ID").ToString)
                        .SetData(irow, grdcol.trid, ROW("TR_ID").ToString)
                        .SetData(irow, grdcol.status, "Unsent")
                        .SetData(irow, grdcol.acid, ROW("AC_ID").ToString)
                        .SetData(irow, grdcol.lrno, ROW("LRNO").ToString)
                        .SetData(irow, grdcol.caseno, ROW("CaseNo").ToString)
                        ' A row is pre-ticked for sending only when its address is non-blank and
                        ' passes IsValidEmail; blank or invalid addresses start unticked.
                        If ROW("EMAIL").ToString.Trim.Length = 0 Then
                            .SetCellCheck(irow, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        Else
                            If validation.IsValidEmail(ROW("EMAIL").ToString) Then
                                .SetCellCheck(irow, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            Else
                                .SetCellCheck(irow, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            End If
                        End If
                    Next
                    .Redraw = True
                    GetUnsentItems = True
                Else
                    .Rows.Count = 1
                End If


            Catch ex As Exception
                GetUnsentItems = False
                MessageBox.Show(ex.Message, My.Application.Info.Title + " [GetUnsentItems]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                ' Re-enabled even after a failed load; btn_startsnd_Click turns it off again while
                ' sending runs.
                btn_startsnd.Enabled = True
                dTBLE.Dispose()
                Cursor = Cursors.Default
            End Try
        End With
    End Function

    Private Sub sndbillform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 closes, Ctrl+F8 starts sending and F5 reloads the list, each by clicking the matching
        ' button.
        If (e.Control = False And e.KeyCode = Keys.F9) Then btn_close.PerformClick()
        If (e.Control = True And e.KeyCode = Keys.F8) Then btn_startsnd.PerformClick()
        If (e.Control = False And e.KeyCode = Keys.F5) Then btn_refresh.PerformClick()
    End Sub

    Private Sub sndbillform_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub sndbillform_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub

    Private Sub btn_startsnd_Click(sender As Object, e As EventArgs) Handles btn_startsnd.Click
        ' The default button is No, so pressing Enter on the prompt does not start sending.
        If MessageBox.Show("This process will take some time to end.  Are you sure you want to send Email?", My.Application.Info.Title + " - Confirm Sending", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        ' Both buttons stay off while sending runs, because StartSending calls
        ' Application.DoEvents, which would otherwise let a second Send or a Refresh start during
        ' the loop.
        btn_startsnd.Enabled = False
        btn_refresh.Enabled = False
        ' Sending runs only when this template file does not exist.
        If IO.File.Exists(My.Application.Info.DirectoryPath + "\Reports\Invoices\_email.repx") = False Then
            StartSending()
        End If
        btn_startsnd.Enabled = True
        btn_refresh.Enabled = True
    End Sub
    Private Sub StartEmailSending()
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [StartEmailSending]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Does nothing beyond a warning when no sender row exists for the company. Otherwise it
    ''' processes each ticked row in turn, writing progress into the Status column, and reloads the
    ''' list at the end.
    ''' </summary>
    Private Sub StartSending()
        Dim SEND_STATUS As Boolean = False
        Dim SENDER As String = GetSenderEmail()
        Try
            probar.Value = 0
            If SENDER.Trim.Length > 0 Then
                Cursor = Cursors.WaitCursor
                lbl_pro_text.Text = "Preparing..."
                With flx
                    .Col = grdcol.sel
                    ' The total is counted here and raised inside the loop when more rows are
                    ' ticked while sending, since the ticks are read again row by row.
                    probar.Maximum = GetCheckedItems()
                    For rw As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(rw, grdcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            ' Moves the grid cursor to the current row, because the report setup
                            ' below reads its bill id, type and format through flx.Row.
                            .Row = rw
                            ' With three rows ticked, the label reads "Sending Email(s)  2/3"
                            ' while the second is in progress.
                            lbl_pro_text.Text = "Sending Email(s)  " & (probar.Value + 1).ToString & "/" & probar.Maximum.ToString
                            .SetData(rw, grdcol.status, "Attaching PDF Document...")
                            ' DoEvents repaints the grid so the new status shows before the long
                            ' report step blocks the thread.
                            Application.DoEvents()
                            Using PRN_REPORT As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                                PRN_REPORT.nTransid = Val(flx.GetDataDisplay(flx.Row, grdcol.billid))
                                ' Only the first comma-separated item of the stored type and
                                ' format is passed to the report.
                                PRN_REPORT.ShowMe(flx.GetDataDisplay(flx.Row, grdcol.ptype).Split(",")(0) _
                                                  , flx.GetDataDisplay(flx.Row, grdcol.printformt).Split(",")(0), "", 0, 1, False)
                                ' Runs DOSPRN.EXE on C:\REPORT.PRN and waits for it to exit (the
                                ' last argument is True). SetEmailBody then expects the output at
                                ' C:\Report.PRN.PDF.
                                Shell(SysMng.GetShortPathName(My.Application.Info.DirectoryPath + "\DOSPRN.EXE") _
                                      + " /PDF C:\REPORT.PRN", AppWinStyle.MinimizedNoFocus, True)
                            End Using
                            ' Ends every process with this name on this machine after each bill is
                            ' rendered.
                            Dim aProcess() As Process = Process.GetProcessesByName("acrord32", My.Computer.Name)
                            Dim aaProcess As Process
                            For Each aaProcess In aProcess
                                aaProcess.Kill()
                            Next
                            .SetData(rw, grdcol.status, "Sending...")
                            Application.DoEvents()
                            ' Fills the shared subject, body and attachment list for this row
                            ' before the Mailer reads them.
                            SetEmailBody(flx.GetDataDisplay(rw, grdcol.billno), flx.GetDataDisplay(rw, grdcol.bdate),
                                         flx.GetDataDisplay(rw, grdcol.lrno), flx.GetDataDisplay(rw, grdcol.caseno))
                            Using MLR As New Mailer(Services.GetConnectedDatabaseName, COMPANY_ID, CONN)
                                ' SetEmailBody adds the attachment only after the rename succeeds.
                                ' If the rename throws, the list stays empty, AndAlso skips Send
                                ' and the row shows "Failed" with the queue row still 'US'.
                                SEND_STATUS = FILE_NAME.Count > 0 AndAlso MLR.Send(SENDER, flx.GetDataDisplay(rw, grdcol.email), MAIL_SUBJECT, MAIL_BODY, Nothing, Nothing, FILE_NAME)
                                If SEND_STATUS = True Then
                                    ' Only a successful send marks the queue row, so failed rows
                                    ' appear again on the next load.
                                    ChangeStatus(Val(flx.GetDataDisplay(rw, grdcol.trid)))
                                    .SetData(rw, grdcol.status, "OK")
                                Else
                                    .SetData(rw, grdcol.status, "Failed")
                                End If
                            End Using
                            ' Removes the renamed invoice PDF after each attempt, whether the send
                            ' worked or not.
                            IO.File.Delete("C:\" & flx.GetDataDisplay(rw, grdcol.billno) + ".PDF")
                            ' A ProgressBar rejects a Value above its Maximum, so Maximum is
                            ' raised before the increment.
                            probar.Maximum = Math.Max(probar.Maximum, probar.Value + 1)
                            probar.Value += 1
                            Application.DoEvents()
                        End If
                    Next
                End With
                MessageBox.Show("Messaging finished.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Reloads the queue; if nothing unsent remains, the form closes itself.
                If GetUnsentItems() = False Then
                    Me.Close()
                End If
            Else
                MessageBox.Show("Invalid sender information. Check the Company master entries and Application Options [F7]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [StartSending]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Counts rows whose Send box is ticked; on an empty grid the loop does not run and the result
    ''' is 0.
    ''' </summary>
    Private Function GetCheckedItems() As Integer
        GetCheckedItems = 0
        Try
            With flx
                For rw As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rw, grdcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then GetCheckedItems = GetCheckedItems + 1
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [GetCheckedItems]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Returns "name [address]" from the company's messaging row, or "" when there is none or the
    ''' query fails. StartSending treats "" as missing sender setup.
    ''' </summary>
    Private Function GetSenderEmail() As String
        GetSenderEmail = ""
        Dim ssql As String = ""
        Try
            ' Reset clears both rows and columns, so each fill starts with a fresh schema and no
            ' rows left from an earlier call.
            DTBLE_SENDER.Reset()
            ' IFNULL turns each missing part into a single space, because a NULL argument would
            ' make the whole MySQL CONCAT result NULL. LEFT OUTER joins keep the messaging row
            ' even when company, city or state rows are missing.
            ssql = "SELECT " & _
"TRIM(IFNULL(companymaster.CoName,SPACE(1))) AS CO_NAME, " & _
"TRIM(CONCAT(IFNULL(companymaster.CoShopNo, SPACE(1)), ' ', IFNULL(companymaster.CoStreetRd, SPACE(1)), ' ', IFNULL(companymaster.CoOthers, SPACE(1)), ' ', IFNULL(citymaster.CityName, SPACE(1)), ' ', IFNULL(statemaster.StName, SPACE(1)), ' Ph.: ', IFNULL(companymaster.CoPhone, SPACE(1)), ' ', IFNULL(companymaster.CoMobile, SPACE(1)))) AS CO_ADD, " & _
"messaging.`yrname` AS SNDR_NAME,messaging.`email` AS SNDR_EMAIL " & _
"FROM Messaging LEFT OUTER JOIN companymaster ON (messaging.coid = companymaster.TrnasID) " & _
"LEFT OUTER JOIN citymaster ON (companymaster.CoCityCode = citymaster.TrnasID) " & _
"LEFT OUTER JOIN statemaster ON (companymaster.CoState = statemaster.TrnasID) " & _
"WHERE (messaging.coid = " & COMPANY_ID & ");"

            Using dap As New MySqlDataAdapter(ssql, CONN)
                dap.Fill(DTBLE_SENDER)
            End Using
            If DTBLE_SENDER.Rows.Count > 0 Then
                For Each ROW As DataRow In DTBLE_SENDER.Rows
                    ' If several messaging rows match, the last one wins.
                    GetSenderEmail = ROW("SNDR_NAME").ToString + " [" + ROW("SNDR_EMAIL").ToString + "]"
                Next
            Else
                GetSenderEmail = ""
            End If
        Catch ex As Exception
            GetSenderEmail = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [GetSenderEmail]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Expects the converted report at C:\Report.PRN.PDF. It renames it to C:\&lt;billno&gt;.PDF,
    ''' first deleting any file already there, since RenameFile fails when the target exists.
    ''' </summary>
    Private Sub SetEmailBody(pbillno As String, pbilldate As String, pLRNO As String, pCaseNo As String)
        Dim INVOICE_REPORT As String = "C:\" + pbillno + ".PDF"
        Try
            FILE_NAME.Clear()
            If IO.File.Exists(INVOICE_REPORT) = True Then
                IO.File.Delete(INVOICE_REPORT)
            End If
            My.Computer.FileSystem.RenameFile("C:\Report.PRN.PDF", pbillno + ".PDF")
            FILE_NAME.Add(INVOICE_REPORT)
            ' For bill 125, LR 77 and case 9 the subject is "BILL:125 | LR:77| Case No.:9".
            MAIL_SUBJECT = "BILL:" + pbillno + " | LR:" + pLRNO + "| Case No.:" + pCaseNo
            MAIL_BODY = "Sir/Madam," + vbCrLf + vbCrLf + _
                "We are sending an Invoice No." + pbillno + ", dated " + pbilldate + _
                " having LR No." + pLRNO + " and Case No." + pCaseNo + "." + vbCrLf + _
                "Please download the attached Invoice and verify the same." + vbCrLf + vbCrLf + vbCrLf

            ' Appends a signature block for each sender row, so more than one matching messaging
            ' row repeats the block.
            For Each ROW As DataRow In DTBLE_SENDER.Rows
                MAIL_BODY = MAIL_BODY + ROW("SNDR_NAME").ToString + "," + vbCrLf
                MAIL_BODY = MAIL_BODY + "on behalf of " + ROW("CO_NAME").ToString + "." + vbCrLf + vbCrLf
                MAIL_BODY = MAIL_BODY + "Contact : " + ROW("CO_ADD").ToString + "."
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [SetEmailBody]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Marks one queue row as 'SD' and stamps it. Both a successful send and a rejection end here,
    ''' and either way the row no longer matches the 'US' filter in GetUnsentItems.
    ''' </summary>
    Private Sub ChangeStatus(ByVal ptrid As Integer)
        Dim DBPREFIX As String = Services.GetDBPrefix
        Dim ssql As String = ""
        Try
            ' The stamp uses "hh", a 12-hour clock, so 14:05:09 is stored as 02:05:09 with no
            ' AM/PM marker.
            ssql = "UPDATE " & DBPREFIX & "defaultsas.smssend SET " & DBPREFIX & "defaultsas.smssend.mstat='SD'" & _
                ", " & DBPREFIX & "defaultsas.smssend.tstamp='" + Now.ToString("dd/MM/yyyy hh:mm:ss") + "'" & _
                " WHERE " & DBPREFIX & "defaultsas.smssend.TrnasID=" + ptrid.ToString + ";"
            Services.ExecuteQuery(ssql, True, CONN)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [ChangeStatus]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Ticking Send is undone when the row's address fails validation. Editing an address either
    ''' clears an invalid one or saves a valid one to the database and to every grid row of the same
    ''' account. Changing Reject refreshes whether the Reject button is enabled.
    ''' </summary>
    Private Sub flx_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterEdit
        If e.Col = grdcol.sel Then
            If flx.GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                If validation.IsValidEmail(flx.GetDataDisplay(e.Row, grdcol.email).Trim) = False Then
                    MessageBox.Show("EMail address not valid.", My.Application.Info.Title + " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    flx.SetCellCheck(e.Row, e.Col, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                End If
            End If
        ElseIf e.Col = grdcol.email Then
            ' A blank address unticks Send, so a row with no address cannot stay selected for
            ' sending.
            If flx.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                If validation.IsValidEmail(flx.GetDataDisplay(e.Row, e.Col).Trim) = False Then
                    flx.SetCellCheck(e.Row, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    MessageBox.Show("'" + flx.GetDataDisplay(e.Row, e.Col).ToLower + "' is not a valid EMail Address.", My.Application.Info.Title + " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' The invalid address is cleared only in the grid; the database keeps its old
                    ' value.
                    flx.SetData(e.Row, e.Col, "")
                Else
                    ' The valid address, lowercased and escaped, is written both to the account
                    ' master and to every queue row for that account.
                    Dim accID As Integer = Val(flx.GetDataDisplay(e.Row, grdcol.acid))
                    Services.ExecuteQuery("UPDATE accountmaster SET AcEMAIL='" & _
                                       MySqlHelper.EscapeString(flx.GetDataDisplay(e.Row, e.Col).ToLower) & "'" & _
                                       " WHERE (TrnasID=" & flx.GetDataDisplay(e.Row, grdcol.acid) & ");", True, CONN)
                    Services.ExecuteQuery("UPDATE " & Services.GetDBPrefix & "defaultsas.smssend set email='" & _
                       MySqlHelper.EscapeString(flx.GetDataDisplay(e.Row, e.Col).ToLower) & "'" & _
                       " where (" & Services.GetDBPrefix & "defaultsas.smssend.acid=" & accID & ");", True, CONN)
                    ' Rows of the same account get the same address and are ticked for sending.
                    For Rw As Integer = 1 To flx.Rows.Count - 1
                        If Val(flx.GetDataDisplay(Rw, grdcol.acid)) = accID Then
                            flx.SetData(Rw, grdcol.email, flx.GetDataDisplay(e.Row, e.Col))
                            flx.SetCellCheck(Rw, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        End If
                    Next
                End If
            Else
                flx.SetCellCheck(e.Row, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
            End If
        ElseIf e.Col = grdcol.reject Then
            ' The Reject button is enabled only while at least one Reject box is ticked.
            btn_reject.Enabled = AnyItemSelected()
        End If
    End Sub
    ''' <summary>
    ''' Only the Party Email, Send and Reject columns can be edited; every other column is
    ''' read-only.
    ''' </summary>
    Private Sub flx_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.BeforeEdit
        If e.Col = grdcol.email Then
            e.Cancel = False
        ElseIf e.Col = grdcol.sel Then
            e.Cancel = False
        ElseIf e.Col = grdcol.reject Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by the Send, Refresh and Close buttons: red text while a button has focus, black
    ''' again when it leaves.
    ''' </summary>
    Private Sub btn_startsnd_Enter(sender As Object, e As EventArgs) Handles btn_startsnd.Enter, btn_refresh.Enter, btn_close.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_startsnd_Leave(sender As Object, e As EventArgs) Handles btn_startsnd.Leave, btn_refresh.Leave, btn_close.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_refresh_Click(sender As Object, e As EventArgs) Handles btn_refresh.Click
        GetUnsentItems()
    End Sub

    Private Sub btn_reject_Click(sender As Object, e As EventArgs) Handles btn_reject.Click
        Try
            ' The default button is No. Rejected rows are marked 'SD' like sent ones and removed
            ' from the grid without being mailed.
            If MessageBox.Show("All selected Messages will permanently remove from the EMail Queue. If you want to recall these entries to EMail Queue, update their entries." & vbCrLf & _
                               "Are you sure you want to reject.", My.Application.Info.Title + " - Confirm rejection", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            With flx
                For rn As Integer = 1 To .Rows.Count - 1
                    ' Selection is overwritten from the Reject ticks, so a row the user merely
                    ' highlighted is not rejected.
                    .Rows(rn).Selected = (.GetCellCheck(rn, grdcol.reject) = C1.Win.C1FlexGrid.CheckEnum.Checked)
                Next
                ' Every selected row is processed here. The loop above makes the selection match
                ' the rows marked Reject.
                For Each rw As C1.Win.C1FlexGrid.Row In .Rows.Selected
                    ChangeStatus(Val(flx.GetDataDisplay(rw.Index, grdcol.trid)))
                    .Rows.Remove(rw)
                Next
                ' Removing rows leaves gaps in the serial numbers, so they are renumbered from
                ' 001.
                ResetSrNo()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [Reject Fire]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Looks only at the Reject column and stops at the first ticked row.
    ''' </summary>
    Private Function AnyItemSelected() As Boolean
        AnyItemSelected = False
        Try
            With flx
                For Rw As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(Rw, grdcol.reject) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        AnyItemSelected = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            AnyItemSelected = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [AnyItemSelected]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites each serial number to match its current row position, zero-padded to three digits.
    ''' </summary>
    Private Sub ResetSrNo()
        Try
            With flx
                For Rw As Integer = 1 To .Rows.Count - 1
                    .SetData(Rw, grdcol.srno, Rw.ToString("000"))
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [ResetSrNo]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        SelectAll()
    End Sub
    ''' <summary>
    ''' Sets every row's Send box to match chkAll; this method itself does no address check.
    ''' </summary>
    Private Sub SelectAll()
        Try
            With flx
                For cu_r As Integer = 1 To .Rows.Count - 1
                    If chkAll.Checked = True Then
                        .SetCellCheck(cu_r, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(cu_r, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [SelectAll]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Sets every row's Reject box to match chkRejAll, then refreshes whether the Reject button is
    ''' enabled.
    ''' </summary>
    Private Sub Rejectall()
        Try
            With flx
                For cu_r As Integer = 1 To .Rows.Count - 1
                    If chkRejAll.Checked = True Then
                        .SetCellCheck(cu_r, grdcol.reject, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(cu_r, grdcol.reject, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
            btn_reject.Enabled = AnyItemSelected()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [Rejectall]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub chkRejAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkRejAll.CheckedChanged
        Rejectall()
    End Sub
End Class
