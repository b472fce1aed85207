' Runs batch document actions over the checked rows of FLXGRD. For each checked row, one reused
' frmPreview instance renders the row's transaction into a report, and _COMN exports it. SendEMail
' then emails each file, while ExportDocument saves the files to a folder and can queue them for
' PDF merging. Both batch routines disable the load, export and send buttons, write a per-row
' status into the grid while calling Application.DoEvents so it repaints, and restore the buttons
' and progress bar in Finally. IsItemSelected keeps the button states in step with the check
' column, SetPartyList and LoadMenus fill the party lookup and menu combo, and the form's key
' handler routes shortcuts to the buttons.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid

Partial Public Class xtraSendEmailExportDoc
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True as soon as one data row is checked, and also sets the export and send buttons'
    ''' Enabled state from that result. The WhatsApp button depends only on WhatsAppType, not on the
    ''' selection. If an exception occurs, the error is shown and the function returns False,
    ''' leaving the buttons as they were before the failing line.
    ''' </summary>
    Private Function IsItemSelected() As Boolean
        Dim isok As Boolean = False
        Try
            With FLXGRD
                ' Row 0 is never examined. The scan covers rows 1 through Rows.Count - 1 and stops
                ' at the first checked cell.
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        isok = True
                        Exit For
                    End If
                Next
            End With
            BTN_EXPORT.Enabled = isok
            BTN_SEND.Enabled = isok
            BTN_WAPP.Enabled = Not WhatsAppType = 0
        Catch ex As Exception
            isok = False
            XtraMessageBox.Show("[IsItemSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return isok
    End Function
    ''' <summary>
    ''' Sets the check column on every row from 1 to Rows.Count - 1: all checked when the argument
    ''' is True, all unchecked otherwise.
    ''' </summary>
    Private Sub SelectAllItems(ByVal s As Boolean)
        Try
            With FLXGRD
                For i As Integer = 1 To .Rows.Count - 1
                    If s = True Then
                        .SetCellCheck(i, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(i, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
            ' Called only to refresh the button states after the bulk change; its return value is
            ' not used here.
            IsItemSelected()
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAllItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True whenever no exception is raised inside the Try block. Both button handlers
    ''' shown call it before doing any work.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        Dim IsOk As Boolean = False
        Try

            IsOk = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntry]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return IsOk
    End Function
    ''' <summary>
    ''' Emails one PDF per checked row and returns True only if the loop reaches its end without a
    ''' failed send or an exception. A failed export marks that row "Error" but lets the loop
    ''' continue.
    ''' </summary>
    Private Function SendEMail() As Boolean
        Dim IsOk As Boolean = False
        Dim prp As New GARRETRA.Printing.frmPreview(_Services.GetDBPrefix)
        Dim bid As Integer = 0
        Dim amt As Double = 0
        Dim fl As String = ""
        Dim rpt As DevExpress.XtraReports.UI.XtraReport
        Dim expfl As String = ""
        Dim emedt As New DataTable()
        Dim compemail As String = ""
        Dim subject As String = ""
        Dim body As String = ""
        Dim coname As String = ""
        Dim cophone As String = ""
        Dim partyid As Integer = 0
        Try
            ' The buttons are disabled before the long loop, so clicks processed by the DoEvents
            ' calls cannot start a second run on the same grid.
            Me.Cursor = Cursors.WaitCursor
            PBAR_CTRL.EditValue = 0
            BTN_LOAD.Enabled = False
            BTN_EXPORT.Enabled = False
            BTN_SEND.Enabled = False
            Application.DoEvents()

            ' The credentials table is fetched once and passed to every SendEmail call in the
            ' loop. The Finally block disposes it.
            emedt = _COMN.GetEmailCredentials(_COID, _CONN)

            With FLXGRD
                ' PerformStep runs once per data row, checked or not, so the bar advances
                ' Rows.Count - 1 times against a maximum of Rows.Count.
                PBAR_CTRL.Properties.Maximum = .Rows.Count
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        ' Moving the grid's current row to i keeps the row being processed in view
                        ' while its status changes.
                        .Row() = i
                        bid = CInt(.Item(i, _fcol.bid))
                        amt = CDbl(.Item(i, _fcol.amt))
                        compemail = CStr(.Item(i, _fcol.email))
                        coname = CStr(.Item(i, _fcol.coname))
                        cophone = CStr(.Item(i, _fcol.cophone))
                        partyid = CInt(.Item(i, _fcol.pid))
                        ' Slashes and backslashes are removed from the displayed number, not
                        ' replaced. For example, "S/15" becomes "S15", and the file name is "S15_"
                        ' plus the party-name text plus ".pdf".
                        fl = .GetDataDisplay(i, _fcol.bno).Replace("\", "").Replace("/", "") & "_" & _COMN.GenerateFileNameWithPartyName(partyid, _CONN) & ".pdf"
                        ' The same prp object serves every row, so each property the report
                        ' depends on is reassigned on each iteration. ParentBillID is not set in
                        ' this routine.
                        prp.CompanyID = _COID
                        prp.PrintPreview = False
                        prp.TransactionID = bid
                        prp.NetAmount = amt
                        prp.ReportLayout = CMB_FORMAT.Text
                        prp.Copies = 0
                        prp.PrinterName = ""
                        prp.ChallanNumbers = " "

                        .Item(i, _fcol.status) = "Preparing..."
                        Application.DoEvents()
                        rpt = prp.GenerateExportableReportDocument(print_model, _CONN)

                        .Item(i, _fcol.status) = "Exporting..."
                        Application.DoEvents()
                        expfl = _COMN.ExportDocument(rpt, GARRETRA.Common.Enumerations.ExportDocTo.PDF, fl, "")
                        ' An empty or blank path from ExportDocument means the export failed, so
                        ' no mail is attempted for that row.
                        If expfl.Trim.Length() > 0 Then
                            .Item(i, _fcol.status) = "Sending..."
                            Application.DoEvents()

                            If _COMN.SendEmail(emedt, expfl, compemail, GetSubject(CStr(.Item(i, _fcol.bno)), CStr(.Item(i, _fcol.dt))), GetBody(coname, cophone, CStr(.Item(i, _fcol.bno)), CStr(.Item(i, _fcol.dt))), "") = False Then
                                .Item(i, _fcol.status) = "Error"
                                If System.IO.File.Exists(expfl) = True Then
                                    System.IO.File.Delete(expfl)
                                End If
                                ' The first failed send stops the whole run. Later rows keep their
                                ' previous status, and this row's file is deleted before the jump.
                                GoTo reterror
                            Else
                                .Item(i, _fcol.status) = "OK"
                            End If
                        Else
                            .Item(i, _fcol.status) = "Error"
                        End If
                        ' The exported file is only an attachment, so it is deleted after each row
                        ' whether the send succeeded or the export produced a path that exists.
                        If System.IO.File.Exists(expfl) = True Then
                            System.IO.File.Delete(expfl)
                        End If
                    Else
                        ' Clearing the status of unchecked rows removes leftovers from an earlier
                        ' run.
                        .Item(i, _fcol.status) = ""
                    End If
                    PBAR_CTRL.PerformStep()
                    Application.DoEvents()
                Next
            End With
            IsOk = True
            GoTo retend
' Reached only through the GoTo on a failed send; the success path skips this label by jumping to
' retend.
reterror:
            IsOk = False
retend:
        Catch ex As Exception
            XtraMessageBox.Show("[SendEMail]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(emedt) Then emedt.Dispose()
            prp = Nothing
            rpt = Nothing

            ' The buttons are re-enabled directly here, not through IsItemSelected, so they end up
            ' enabled even when no row is checked.
            BTN_LOAD.Enabled = True
            BTN_EXPORT.Enabled = True
            BTN_SEND.Enabled = True
            PBAR_CTRL.EditValue = 0
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return IsOk
    End Function
    ''' <summary>
    ''' Exports each checked row into expfolder in the format chosen in CMB_EXP_TO. When the EMail
    ''' target (index 1) is chosen, each successful file is queued and the queue is merged after the
    ''' loop. It returns True unless an exception occurs, so per-row "Error" statuses do not make it
    ''' return False.
    ''' </summary>
    Private Function ExportDocument(ByVal expfolder As String) As Boolean
        Dim isok As Boolean = False
        Dim prp As New GARRETRA.Printing.frmPreview(_Services.GetDBPrefix)
        Dim bid As Integer = 0
        Dim parentid As Integer = 0
        Dim amt As Double = 0
        Dim fl As String = ""
        Dim rpt As DevExpress.XtraReports.UI.XtraReport
        Dim expto As GARRETRA.Common.Enumerations.ExportDocTo
        Dim expfl As String = ""
        Dim menutype As Integer = 0

        Dim itemcnt As Integer = 0
        Dim queued As Boolean = False
        Try

            Me.Cursor = Cursors.WaitCursor
            PBAR_CTRL.EditValue = 0
            BTN_LOAD.Enabled = False
            BTN_EXPORT.Enabled = False
            BTN_SEND.Enabled = False
            Application.DoEvents()
            With FLXGRD
                PBAR_CTRL.Properties.Maximum = .Rows.Count
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        itemcnt += 1
                        .Row() = i
                        bid = CInt(.Item(i, _fcol.bid))
                        parentid = CInt(.Item(i, _fcol.parentid))
                        amt = CDbl(.Item(i, _fcol.amt))
                        menutype = CInt(.Item(i, _fcol.menutype))
                        ' Rows whose menutype is 10001 use the vhno column in the file name; every
                        ' other row uses bno.
                        If menutype = 10001 Then
                            fl = .GetDataDisplay(i, _fcol.receipt).Replace("'", "") & "_" & .GetDataDisplay(i, _fcol.vhno) & "_" & Date.Parse(CStr(.Item(i, _fcol.dt))).ToString("dd-MM-yy") & "_" & _COID.ToString("00")
                        Else
                            fl = .GetDataDisplay(i, _fcol.receipt).Replace("'", "") & "_" & .GetDataDisplay(i, _fcol.bno) & "_" & Date.Parse(CStr(.Item(i, _fcol.dt))).ToString("dd-MM-yy") & "_" & _COID.ToString("00")
                        End If
                        ' All dots are removed before the extension is appended, so the
                        ' extension's dot is the only one in the name. For example, receipt
                        ' "Rcpt." with bno "S/15" and _COID 3 gives "Rcpt_S-15_" plus the date as
                        ' dd-MM-yy plus "_03". The date format uses hyphens, so it adds no
                        ' slashes.
                        fl = fl.Replace("/", "-").Replace("\", "-").Replace(".", "").Trim

                        ' Index 1 still produces a PDF file. It differs from index 0 only in the
                        ' export target passed on and in the merge queuing below.
                        Select Case CMB_EXP_TO.SelectedIndex
                            Case 0
                                expto = GARRETRA.Common.Enumerations.ExportDocTo.PDF
                                fl = fl & ".pdf"
                            Case 1
                                expto = GARRETRA.Common.Enumerations.ExportDocTo.EMail
                                fl = fl & ".pdf"
                            Case 2
                                expto = GARRETRA.Common.Enumerations.ExportDocTo.JPG
                                fl = fl & ".jpg"
                            Case Else
                        End Select
                        prp.CompanyID = _COID
                        prp.PrintPreview = False
                        prp.TransactionID = bid
                        prp.ParentBillID = parentid
                        prp.NetAmount = amt
                        prp.ReportLayout = CMB_FORMAT.Text
                        prp.Copies = 0
                        prp.PrinterName = ""
                        prp.ChallanNumbers = " "

                        .Item(i, _fcol.status) = "Preparing..."
                        Application.DoEvents()
                        ' frmPreview builds the report from print_model and the properties set
                        ' above, without showing a preview.
                        rpt = prp.GenerateExportableReportDocument(print_model, _CONN)

                        .Item(i, _fcol.status) = "Exporting..."
                        Application.DoEvents()
                        expfl = _COMN.ExportDocument(rpt, expto, fl, expfolder)
                        If expfl.Trim.Length() > 0 Then
                            If expto = GARRETRA.Common.Enumerations.ExportDocTo.EMail Then
                                ' The first argument is True only for the first checked row
                                ' (itemcnt = 1) and False for every later one.
                                _DATASAVER.SavePDFFilesToMerge(itemcnt = 1, expfl, _CONN)
                                queued = True
                            End If
                            .Item(i, _fcol.status) = "OK"
                        Else
                            .Item(i, _fcol.status) = "Error"
                        End If
                    Else
                        .Item(i, _fcol.status) = ""
                    End If
                    PBAR_CTRL.PerformStep()
                    Application.DoEvents()
                Next
            End With
            ' Merging runs only when the EMail target was chosen and at least one checked row
            ' queued a file.
            If expto = GARRETRA.Common.Enumerations.ExportDocTo.EMail Then
                If queued Then
                    _COMN.MergePDFFiles(_CONN)
                End If
            End If
            isok = True
        Catch ex As Exception
            XtraMessageBox.Show("[ExportDocument]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            prp = Nothing
            rpt = Nothing

            BTN_LOAD.Enabled = True
            BTN_EXPORT.Enabled = True
            BTN_SEND.Enabled = True
            PBAR_CTRL.EditValue = 0
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return isok
    End Function
    ''' <summary>
    ''' Chooses the destination folder before calling ExportDocument. The EMail target always uses
    ''' the ExportDoc folder beside the executable and opens it when the export succeeds. The other
    ''' targets ask the user for a parent folder.
    ''' </summary>
    Private Sub BTN_EXPORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_EXPORT.Click
        Dim pname As String = ""
        If ValidateEntry() = False Then Exit Sub
        Dim expfolder As String = ""
        expfolder = My.Application.Info.DirectoryPath() & "\ExportDoc\"
        ' Creating the folder here ensures it exists both for the EMail target and as the dialog's
        ' starting path.
        If Not System.IO.Directory.Exists(expfolder) Then
            System.IO.Directory.CreateDirectory(expfolder)
        End If

        Select Case CMB_EXP_TO.SelectedIndex
            Case 1
                If ExportDocument(expfolder) Then
                    _COMN.StartProcess(expfolder, "", ProcessWindowStyle.Maximized)
                End If
            Case Else
                Using f As New FolderBrowserDialog
                    f.Description = "Select parent folder to export " & pname
                    f.ShowNewFolderButton = True
                    f.SelectedPath = expfolder

                    If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        If f.SelectedPath.Trim.Length > 0 Then
                            ' The files go into a subfolder named after the selected menu entry
                            ' with its brackets stripped. For example, "SALES BILL [SB]" becomes
                            ' "SALES BILL SB" under the chosen folder.
                            expfolder = f.SelectedPath & "\" & CmbMenu.Text.Trim.Replace("[", "").Replace("]", "")

                            If ExportDocument(expfolder) Then
                                XtraMessageBox.Show("Document(s) exported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End Using
        End Select
    End Sub
    ''' <summary>
    ''' Date.Parse uses the current culture. If bdate cannot be parsed, the error is shown and an
    ''' empty subject is returned.
    ''' </summary>
    Private Function GetSubject(ByVal bno As String, ByVal bdate As String) As String
        Dim s As String = ""
        Try
            s = "Invoice/Voucher No." & bno & " dated, " & Date.Parse(bdate).ToString("dd/MM/yyyy")
        Catch ex As Exception
            XtraMessageBox.Show("[GetSubject]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return s
    End Function
    ''' <summary>
    ''' The company name is upper-cased and the phone number is inserted as given. As with
    ''' GetSubject, a date that cannot be parsed shows an error and yields an empty body.
    ''' </summary>
    Private Function GetBody(ByVal coname As String, ByVal cophone As String, ByVal bno As String, ByVal bdate As String) As String
        Dim s As String = ""
        Try
            s = "Dear Sir/Madam," & vbCrLf & _
            "We are attaching herewith the Invoice/Voucher No." & bno & " dated, " & Date.Parse(bdate).ToString("dd/MM/yyyy") & "." & vbCrLf & _
            "Please ensure that, the Invoice/Voucher is true and correct." & vbCrLf & _
            "If you have any further clarifications, please contact to " & vbCrLf & vbCrLf & _
            coname.ToUpper & vbCrLf & _
            cophone & vbCrLf & vbCrLf & vbCrLf & _
            "Thank you for your business." & vbCrLf & _
            "-----------------------------------------------------" & vbCrLf & _
            "|| E-mail generated from " & My.Application.Info.Title & " | Mobile: +910000000000 ||"

        Catch ex As Exception
            XtraMessageBox.Show("[GetBody]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return s
    End Function
    ''' <summary>
    ''' Returns the chosen path, or an empty string when the dialog is cancelled or raises an error.
    ''' </summary>
    Private Function GetPDFExportFolder() As String
        Dim s As String = ""
        Try
            Using f As New FolderBrowserDialog
                f.Description = "Select folder to export"
                f.ShowNewFolderButton = True
                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    s = f.SelectedPath
                Else
                    s = ""
                End If
            End Using
        Catch ex As Exception
            s = ""
            XtraMessageBox.Show("[GetPDFExportFolder]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return s
    End Function
    ''' <summary>
    ''' Each change of the recipient option reloads the party lookup's data source.
    ''' </summary>
    Private Sub RBGRP_MAILTO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBGRP_MAILTO.SelectedIndexChanged
        SetPartyList()
    End Sub
    ''' <summary>
    ''' Rebinds the party lookup according to RBGRP_MAILTO. Index 0 loads BROKER accounts when
    ''' menu_type is 0 and CREDITORS accounts otherwise. Index 1 always loads BROKER accounts, and
    ''' any other index loads NONE. The last argument is True for index 0, True for index 1 unless
    ''' comNature starts with "age", and False otherwise.
    ''' </summary>
    Private Sub SetPartyList()
        tvcol_party_acname.FieldName = "acname"
        tvcol_party_address.FieldName = "address"
        tvcol_party_city.FieldName = "city"
        tvcol_party_phone.FieldName = "phone"
        tvcol_party_balance.FieldName = "balance"
        ' Clearing the data source first ensures the lookup never keeps the previous list while
        ' the column field names are reassigned.
        SLOOKUP_PARTY.Properties.DataSource = Nothing
        Select Case RBGRP_MAILTO.SelectedIndex
            Case 0
                Select Case menu_type
                    Case 0
                        SLOOKUP_PARTY.Properties.DataSource = _COMN.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.BROKER, _COID, _CONN, True)
                    Case Else
                        SLOOKUP_PARTY.Properties.DataSource = _COMN.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.CREDITORS, _COID, _CONN, True)
                End Select

            Case 1
                ' Mid takes the first three characters before Trim runs, so a leading space in
                ' comNature prevents a match. "Agency" matches because ToLower turns "Age" into
                ' "age".
                If Mid(comNature, 1, 3).ToLower.Trim = "age" Then
                    SLOOKUP_PARTY.Properties.DataSource = _COMN.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.BROKER, _COID, _CONN, False)
                Else
                    SLOOKUP_PARTY.Properties.DataSource = _COMN.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.BROKER, _COID, _CONN, True)
                End If
            Case Else
                SLOOKUP_PARTY.Properties.DataSource = _COMN.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.NONE, _COID, _CONN, False)
        End Select
        SLOOKUP_PARTY.Properties.DisplayMember = "acname"
        ' The member names must match the column names returned by GetSearchLookUpAccountData,
        ' including "trnasid" as written.
        SLOOKUP_PARTY.Properties.ValueMember = "trnasid"
    End Sub
    ''' <summary>
    ''' Each shortcut fires only when no other modifier is held: F5 loads, Ctrl+E exports, Ctrl+M
    ''' sends, Ctrl+W triggers WhatsApp and F9 closes. PerformClick does nothing on a disabled
    ''' button, so a shortcut cannot bypass the button states set elsewhere.
    ''' </summary>
    Private Sub xtraSendEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F5 Then BTN_LOAD.PerformClick()
        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.E Then BTN_EXPORT.PerformClick()
        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.M Then BTN_SEND.PerformClick()
        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.W Then BTN_WAPP.PerformClick()
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
    End Sub

#Region "menus"

    ''' <summary>
    ''' Fills CmbMenu with upper-cased "DESCRIPTION [PARENT]" entries for menu types in the listed
    ''' ranges, ordered by type and then description. It returns False and shows a warning when the
    ''' query returns no rows.
    ''' </summary>
    Private Function LoadMenus() As Boolean
        Dim FLAG As Boolean = False
        Dim CHK As String = ""
        Dim dt As New DataTable
        Try
            CHK = "select upper(concat(menudesc,' [',ParantMenu,']')) as menudesc from menumaster where ((menumaster.menutype between 201 and 299) or (menumaster.menutype between 601 and 699) or (menumaster.menutype between 701 and 799) or (menumaster.menutype between 801 and 899) or (menumaster.menutype between 901 and 999) or (menumaster.menutype between 2201 and 2299) or (menumaster.menutype between 10001 and 10099) or (menumaster.menutype between 3201 and 3299) or (menumaster.menutype between 5201 and 5299) or (menumaster.menutype between 301 and 399) ) order by menumaster.menutype,menumaster.menudesc;"
            dt = _COMN.GetData(CHK, _CONN, False)
            If dt.Rows.Count > 0 Then
                With CmbMenu
                    .Properties.Items.Clear()
                    .Properties.BeginUpdate()
                    For Each drw As DataRow In dt.Rows
                        .Properties.Items.Add(drw("menudesc"))
                    Next
                    ' The two agency entries are added only in addition to database rows. With an
                    ' empty result this branch is never reached, so the combo is not filled at
                    ' all.
                    If Mid(comNature, 1, 3).ToLower.Trim = "age" Then
                        .Properties.Items.Add("AGENCY PURCHASE [AG]")
                        .Properties.Items.Add("AGENCY PAYMENT [AG]")
                    End If
                    .Properties.EndUpdate()

                    ' Selecting the first entry raises SelectedIndexChanged, which calls
                    ' SetMenuType for that entry.
                    .SelectedIndex = 0
                End With
                FLAG = True
            Else
                XtraMessageBox.Show("There is no menu to load data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            FLAG = False
            XtraMessageBox.Show("[LoadMenus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return FLAG
    End Function


    ''' <summary>
    ''' SetMenuType runs on every change of the selected menu, including the initial selection made
    ''' in LoadMenus.
    ''' </summary>
    Private Sub CmbMenu_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbMenu.SelectedIndexChanged
        SetMenuType()
    End Sub

#End Region


End Class
