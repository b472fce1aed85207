' Sends the bills checked in the grid over WhatsApp. Each bill is rendered as a report, exported
' to a file in a working folder and passed to the shared WhatsApp sender, and the row status and
' the bill's message flag are updated. A second path fills the # placeholders of a message style
' from a stored-procedure row and writes the result, with the exported file name, into a per-bill
' key text file. SetMenuType must run before sending, because the send loop depends on the
' print_model it sets and the layout it loads into CMB_FORMAT. Every grid read goes through column
' indexes held in an fcol value.
Imports System.IO
Imports Core = GARRETRA.Messaging.Core
Imports Common = GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Printing
Imports GARRETRA.Printer
Imports System

Partial Public Class xtraSendEmailExportDoc
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Splits the menu text at "[" into a menu name and a branch. For example, "AGENCY PAYMENT
    ''' [Main]" gives menu "AGENCY PAYMENT" and branch "Main". From the menu it sets menu_type,
    ''' print_model and the allowed recipient options, then reloads the party list and the report
    ''' layouts for that model.
    ''' </summary>
    Private Sub SetMenuType()
        Dim menu As String = ""
        Dim branch As String = ""
        Dim temp() As String = CmbMenu.Text.Split("[")
        menu = temp(0).Trim
        If temp.Length > 1 Then branch = temp(1).Replace("]", "").Trim

        ' All three recipient options are re-enabled and the first is selected before any case
        ' runs, so options disabled for an earlier menu do not carry over to this one.
        RBGRP_MAILTO.Properties.Items(0).Enabled = True
        RBGRP_MAILTO.Properties.Items(1).Enabled = True
        RBGRP_MAILTO.Properties.Items(2).Enabled = True
        RBGRP_MAILTO.SelectedIndex = 0

        ' Text without "[" splits into a single element. Such a menu only raises the warning, and
        ' menu_type and print_model keep whatever values they held before.
        If temp.Length > 1 Then
            ' The names are compared in upper case, so letter case in the menu text does not
            ' matter. These two menus get fixed menu types and allow only the second recipient
            ' option.
            If (menu).ToUpper = "AGENCY PAYMENT" Then
                menu_type = 3002
                RBGRP_MAILTO.Properties.Items(0).Enabled = False
                RBGRP_MAILTO.Properties.Items(2).Enabled = False
                RBGRP_MAILTO.SelectedIndex = 1
                print_model = Enumerations.PRINTMODEL.SAGRETAIL
            ElseIf (menu).ToUpper = "AGENCY PURCHASE" Then
                menu_type = 10001
                RBGRP_MAILTO.Properties.Items(0).Enabled = False
                RBGRP_MAILTO.Properties.Items(2).Enabled = False
                RBGRP_MAILTO.SelectedIndex = 1
                print_model = Enumerations.PRINTMODEL.SUNDAYAGENCY
            Else
                ' Any other menu is resolved by name and branch through GetMenuType, and the
                ' numeric range picks the print model. For example, 745 falls in 701 To 799 and
                ' gives TM_TRANSACTION_SGST. 350 gives PURCHASE_INVOICE and leaves only the first
                ' recipient option enabled. A number outside every listed range falls to
                ' SUNDAYAGENCY.
                menu_type = _COMN.GetMenuType(menu, _CONN, branch)
                Select Case menu_type
                    Case 601 To 699, 801 To 899
                        print_model = Enumerations.PRINTMODEL.TM_TRANSACTION
                    Case 701 To 799, 901 To 999
                        print_model = Enumerations.PRINTMODEL.TM_TRANSACTION_SGST
                    Case 2201 To 2299
                        print_model = Enumerations.PRINTMODEL.SUNDAYJOB
                    Case 3201 To 3299
                        print_model = Enumerations.PRINTMODEL.KANPURAGENCY
                    Case 5201 To 5299
                        print_model = Enumerations.PRINTMODEL.AUTOMOBILES
                    Case 301 To 399
                        RBGRP_MAILTO.Properties.Items(1).Enabled = False
                        RBGRP_MAILTO.Properties.Items(2).Enabled = False
                        print_model = Enumerations.PRINTMODEL.PURCHASE_INVOICE
                    Case Else
                        print_model = Enumerations.PRINTMODEL.SUNDAYAGENCY
                End Select
            End If
            temp = Nothing

            ' Runs only after a menu type and print model have been resolved.
            SetPartyList()

            ' Purchase invoices and SAGRETAIL load layouts with the INDIVIDUAL print option and a
            ' final False argument. Every other model loads with All and True.
            If print_model = Enumerations.PRINTMODEL.PURCHASE_INVOICE Then
                _COMN.LoadRepxLayouts(CMB_FORMAT, Nothing, print_model, menu_type, _COID, _CONN, Enumerations.PRINTOPTION.INDIVIDUAL, "", True, False)
            ElseIf print_model = Enumerations.PRINTMODEL.SAGRETAIL Then
                _COMN.LoadRepxLayouts(CMB_FORMAT, Nothing, print_model, menu_type, _COID, _CONN, Enumerations.PRINTOPTION.INDIVIDUAL, "", True, False)
            Else
                _COMN.LoadRepxLayouts(CMB_FORMAT, Nothing, print_model, menu_type, _COID, _CONN, Enumerations.PRINTOPTION.All, "", True, True)
            End If
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Invalid menu type", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' After a Yes confirmation, a passing ValidateEntry and an internet check, processes each
    ''' checked grid row in turn: build a file name, generate the report, export it, send it, then
    ''' record the status in the row. The action buttons stay disabled for the whole run and are
    ''' restored in Finally.
    ''' </summary>
    Private Sub BTN_WAPP_Click(sender As Object, e As EventArgs) Handles BTN_WAPP.Click
        Dim notiapp As notificationDll.ClsNotificationApp
        Dim wappbody As String = ""
        Dim prev As GARRETRA.Printing.frmPreview = New Printing.frmPreview(_Services.GetDBPrefix)
        Dim billid As Integer = 0
        Dim partyid As Integer = 0
        Dim receipt As String = ""
        Dim exported_file As String = ""
        Dim amt As Double = 0
        Dim billno As String = ""
        Dim rpt As DevExpress.XtraReports.UI.XtraReport = Nothing
        Dim exportdocto As Enumerations.ExportDocTo = Enumerations.ExportDocTo.PDF
        Dim indx() As String
        Dim iskeepalive As Integer = 0
        Dim status As String = ""
        Dim phone As String = ""
        Dim party As String = ""
        Dim coname As String = ""
        Dim cophone As String = ""
        Dim msgstyle As Integer = 0

        Try
            If XtraMessageBox.Show("Are you sure you want to send WhatsApp message?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                If ValidateEntry() = True Then
                    If _COMN.IsInternetConnected() Then
                        ' With keep-alive at 0, the working folder is a fixed local path created
                        ' on demand. The same flag decides in Finally whether that folder is
                        ' deleted afterwards.
                        If iskeepalive = 1 Then
                        Else
                            WhatsAppDocDir = "c:\saswsapp\"
                            If Directory.Exists(WhatsAppDocDir) = False Then
                                Directory.CreateDirectory(WhatsAppDocDir)
                            End If
                        End If

                        Me.Cursor = Cursors.WaitCursor
                        PBAR_CTRL.EditValue = 0
                        BTN_LOAD.Enabled = False
                        BTN_EXPORT.Enabled = False
                        BTN_SEND.Enabled = False
                        BTN_WAPP.Enabled = False
                        ' The loop runs on the UI thread, so DoEvents is needed to repaint the
                        ' wait cursor and the disabled buttons before work starts. The later
                        ' DoEvents calls refresh each row's status text the same way.
                        Application.DoEvents()

                        With FLXGRD
                            PBAR_CTRL.Properties.Maximum = .Rows.Count
                            ' Starts at row 1, skipping the grid's first row. Only checked rows
                            ' are processed and advance the progress bar.
                            For row = 1 To .Rows.Count - 1
                                If .GetCellCheck(row, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                    ' Moving the grid's current row to the bill being processed
                                    ' lets the user see which row is in progress.
                                    .Row = row

                                    receipt = .GetDataDisplay(row, _fcol.receipt).Replace(" ", "_").Trim
                                    billid = .Item(row, _fcol.bid)
                                    amt = .Item(row, _fcol.amt)
                                    billno = .Item(row, _fcol.bno)
                                    partyid = .Item(row, _fcol.pid)
                                    ' The file name is receipt, bill number and two-digit company
                                    ' id, with slashes and backslashes turned into hyphens, quotes
                                    ' dropped and "&" turned into "_", all in upper case. For
                                    ' example, receipt "Tax Invoice", bill "A/12" and company 3
                                    ' give "TAX_INVOICE_A-12_03". A yyMMddhhmmss stamp (12-hour
                                    ' hours) is then appended.
                                    exported_file = (receipt & "_" & billno & "_" & _COID.ToString("00")).Replace("/", "-").Replace("\", "-").Replace("'", "").Replace("&", "_").ToUpper.Trim
                                    exported_file = exported_file & "_" & Now.ToString("yyMMddhhmmss")
                                    ' The combo index picks both the export type passed to
                                    ' ExportDocument and the extension appended to the file name.
                                    Select Case CMB_EXP_TO.SelectedIndex
                                        Case 1
                                            exportdocto = Enumerations.ExportDocTo.EXCEL
                                            exported_file = exported_file & ".pdf"
                                        Case 2
                                            exportdocto = Enumerations.ExportDocTo.IMAGE
                                            exported_file = exported_file & ".jpg"
                                        Case Else
                                            exportdocto = Enumerations.ExportDocTo.PDF
                                            exported_file = exported_file & ".pdf"
                                    End Select
                                    ' The same preview object is reused for every row, so each of
                                    ' these properties is set again per row before the report is
                                    ' generated for this bill and layout.
                                    prev.CompanyID = _COID
                                    prev.PrintPreview = False
                                    prev.TransactionID = billid
                                    prev.NetAmount = amt
                                    prev.ReportLayout = CMB_FORMAT.Text
                                    prev.Copies = 0
                                    prev.PrinterName = ""
                                    prev.ChallanNumbers = " "

                                    .Item(row, _fcol.status) = "Preparing..."
                                    Application.DoEvents()
                                    rpt = prev.GenerateExportableReportDocument(print_model, _CONN)
                                    .Item(row, _fcol.status) = "Exporting..."
                                    Application.DoEvents()
                                    ' ExportDocument's return value replaces exported_file, and
                                    ' that value is what SendWhatsApp receives.
                                    exported_file = _COMN.ExportDocument(rpt, exportdocto, exported_file, WhatsAppDocDir)

                                    status = _COMN.SendWhatsApp(parentform, Enumerations.MessageReportSendTo.CONSIGNEE, billid, partyid, "", exported_file, _CONN, iskeepalive, phone, party, coname, cophone, msgstyle, False, "", "", Enumerations.MessageOption.WHATSAPP)

                                    ' An empty status ends the whole run at this row, and rows
                                    ' after it are not attempted. Exit Sub still runs Finally, so
                                    ' the buttons come back and the folder is removed. "Skipped"
                                    ' leaves the bill unflagged. Any other text counts as OK and
                                    ' sets the bill's message flag.
                                    If status = "" Then
                                        .Item(row, _fcol.status) = "Failed"
                                        Exit Sub
                                    ElseIf status = "Skipped" Then
                                        .Item(row, _fcol.status) = "Skipped"
                                    Else
                                        .Item(row, _fcol.status) = "OK"
                                        UpdateLRMessageFlag(billid, Nothing)
                                    End If

                                    ' Each checked row adds a fixed three-second wait, so ten
                                    ' checked rows take at least thirty seconds.
                                    System.Threading.Thread.Sleep(3000)
                                    PBAR_CTRL.PerformStep()
                                    Application.DoEvents()
                                End If
                            Next row
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Send WhatsApp]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The working folder is deleted with its contents once any file name has been built,
            ' whether the run ended normally, at a failed row or in the Catch.
            If iskeepalive = 1 Then
            Else
                If exported_file <> "" AndAlso Directory.Exists(WhatsAppDocDir) Then Directory.Delete(WhatsAppDocDir, True)
            End If
            indx = Nothing
            notiapp = Nothing
            prev = Nothing
            rpt = Nothing
            exportdocto = Nothing
            BTN_LOAD.Enabled = True
            BTN_EXPORT.Enabled = True
            BTN_SEND.Enabled = True
            BTN_WAPP.Enabled = True
            PBAR_CTRL.EditValue = 0
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reads one grid row, builds its message from the given style and writes a single comma-joined
    ''' line to the key file: party cell, phone cell, message, exported file. Returns True when
    ''' written. On any exception it shows an error and returns False.
    ''' </summary>
    Private Function GenerateWhatsAppKeyFile(flexrow As Integer, exported_file As String, wappmsgstyle As String) As Boolean
        Dim RetVal As Boolean = False
        Dim co_name As String = ""
        Dim cl_name As String = ""
        Dim cl_contact As String = ""
        Dim invoiceno As String = ""
        Dim invoicedt As String = ""
        Dim lrnumber As String = ""
        Dim billid As Integer = 0
        Dim wKey As String = ""
        Dim wMsg As String = ""
        Dim wText As String = ""
        Dim sw As System.IO.StreamWriter = Nothing

        Try

            With FLXGRD
                co_name = .Item(flexrow, _fcol.party)
                cl_contact = .Item(flexrow, _fcol.phone)
                billid = .Item(flexrow, _fcol.bid)
                invoiceno = .Item(flexrow, _fcol.bno)
                lrnumber = .Item(flexrow, _fcol.lrno)
                ' A blank or unparseable date cell throws here, which sends control to Catch and
                ' returns False without writing a file.
                invoicedt = Date.Parse(.Item(flexrow, _fcol.lrdate)).ToString("dd/MM/yyyy")
                cl_name = .Item(flexrow, _fcol.transport)
            End With

            wMsg = GetMessage(billid, wappmsgstyle)
            ' For example, invoice "A/12" with bill id 57 gives "A-12_57.txt". The name is
            ' appended directly to WhatsAppKeyDir, so that value must already end with a path
            ' separator.
            wKey = WhatsAppKeyDir & invoiceno.Replace("\", "-").Replace("/", "-") & "_" & billid.ToString() & ".txt"
            wText = co_name & "," & cl_contact & "," & wMsg & "," & exported_file

            If File.Exists(wKey) = False Then
                File.Create(wKey).Dispose()
            End If

            ' StreamWriter on a path replaces any earlier content, so a rerun for the same bill
            ' leaves one line in its file.
            sw = New System.IO.StreamWriter(wKey)
            sw.WriteLine(wText)
            sw.Close()

            RetVal = True
        Catch ex As Exception
            RetVal = False
            XtraMessageBox.Show("[GenerateWhatsAppKeyFile]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposing here also releases the file when WriteLine threw before Close was reached.
            If sw IsNot Nothing Then
                sw.Dispose()
            End If
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Runs the stored procedure wapp_inv_msg for one bill, using the connection's timeout as the
    ''' command timeout. An empty result returns "". Otherwise the first row is turned into text by
    ''' GenerateMessage, and a database error shows a message and returns "".
    ''' </summary>
    Private Function GetMessage(billid As Integer, wappmsgstyle As String) As String
        Dim msg As String = ""
        Dim dt As DataTable = New DataTable

        Try
            Using da As MySqlDataAdapter = New MySqlDataAdapter("wapp_inv_msg", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("pbillid", billid)
                da.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                msg = GenerateMessage(dt, wappmsgstyle)
            End If
        Catch ex As Exception
            msg = ""
            XtraMessageBox.Show("[GetMessage]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If
        End Try

        Return msg
    End Function

    ''' <summary>
    ''' Fills the style template from the first data row only. Dates are re-rendered as dd/MM/yyyy,
    ''' and amounts, balance and quantity go through Val with two decimals, so "1234.5" becomes
    ''' "1234.50". A null column or unparseable date throws, and the method then returns "". The
    ''' result is trimmed.
    ''' </summary>
    Private Function GenerateMessage(d As DataTable, wappmsgstyle As String) As String
        Dim msg As String = ""
        Dim hmsg As String = ""
        Try
            msg = wappmsgstyle.Replace("#party", d.Rows(0)("party")) _
            .Replace("#invno", d.Rows(0)("invno")) _
            .Replace("#invdt", Date.Parse(d.Rows(0)("invdt")).ToString("dd/MM/yyyy")) _
            .Replace("#invamt", Val(d.Rows(0)("invamt")).ToString("0.00")) _
            .Replace("#invlr", d.Rows(0)("invlr")) _
            .Replace("#invlrdt", Date.Parse(d.Rows(0)("invlrdt")).ToString("dd/MM/yyyy")) _
            .Replace("#broker", d.Rows(0)("broker")) _
            .Replace("#transport", d.Rows(0)("transport")) _
            .Replace("#acbal", Val(d.Rows(0)("acbal")).ToString("0.00")) _
            .Replace("#item", d.Rows(0)("item")) _
            .Replace("#pcs", d.Rows(0)("pcs")) _
            .Replace("#qty", Val(d.Rows(0)("qty")).ToString("0.00"))
        Catch ex As Exception
            msg = ""
            XtraMessageBox.Show("[GenerateMessage]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return msg.Trim
    End Function

    ''' <summary>
    ''' Marks one bill as messaged by setting its sms column to '1'. It runs on the passed
    ''' connection when given, else on _CONN. Errors are shown but not rethrown, so the send loop
    ''' goes on to the next row.
    ''' </summary>
    Private Sub UpdateLRMessageFlag(billid As Integer, Optional mysqlconn As MySqlConnection = Nothing)
        Dim q As String = ""

        Try
            q = "update billmaster set sms='1' where (trnasid=" & billid & "); commit;"
            If IsNothing(mysqlconn) = False Then
                _COMN.ExecuteQry(q, mysqlconn)
            Else
                _COMN.ExecuteQry(q, _CONN)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateLRMessageFlag]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, reads the first WhatsApp settings row and deletes the files directly
    ''' inside wapp_dir and wapp_docdir. Subfolders are left in place. A missing folder only warns
    ''' and does not stop the other from being cleaned. "Folder cleaned." appears when at least one
    ''' folder existed.
    ''' </summary>
    Private Sub btnCleanWappFolder_Click(sender As Object, e As EventArgs) Handles btnCleanWappFolder.Click
        If XtraMessageBox.Show("Are you sure you want to clean the WhatsApp folder?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim dt As DataTable = New DataTable
            Dim processed As Boolean = False

            Try
                dt = _COMN.GetWhatAppSettings(_CONN)

                If dt.Rows.Count > 0 Then
                    Dim fromdir As String = dt.Rows(0)("wapp_dir")
                    Dim docdir As String = dt.Rows(0)("wapp_docdir")
                    Dim fileNames() As String

                    If Directory.Exists(fromdir) Then
                        fileNames = Directory.GetFiles(fromdir)
                        For Each x As String In fileNames
                            File.Delete(x)
                        Next x
                        processed = True
                    Else
                        XtraMessageBox.Show("Folder not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    If Directory.Exists(docdir) Then
                        fileNames = Directory.GetFiles(docdir)
                        For Each x As String In fileNames
                            File.Delete(x)
                        Next x
                        processed = True
                    Else
                        XtraMessageBox.Show("Folder not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    If processed Then
                        XtraMessageBox.Show("Folder cleaned.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Catch ex As Exception
                XtraMessageBox.Show("[Clean Folder]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If IsNothing(dt) = False Then
                    dt.Dispose()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each field holds the grid column index for one value. Every grid read and write in this form
    ''' goes through the _fcol instance of this structure.
    ''' </summary>
    Public Structure fcol
        Public sel As Integer
        Public dt As Integer
        Public bno As Integer
        Public receipt As Integer
        Public party As Integer
        Public city As Integer
        Public email As Integer
        Public phone As Integer
        Public pid As Integer
        Public bid As Integer
        Public amt As Integer
        Public cophone As Integer
        Public lrno As Integer
        Public status As Integer
        Public coname As Integer
        Public lrdate As Integer
        Public transport As Integer
        Public parentid As Integer
        Public vhno As Integer
        Public menutype As Integer
    End Structure

End Class
