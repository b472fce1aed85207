' Builds DevExpress reports for the print model the form holds, shows them in the preview control,
' and sends the held report by e-mail or WhatsApp. GenerateExportableReportDocument fills a
' DataSet through GetData, then either loads a saved layout file or generates bands. It binds the
' data, points pCtrl at the report's printing system and creates the document. The e-mail path
' runs from the button click through SetAccountMailData, which fills the recipient fields, into
' SendEMail, which copies those fields onto _xtraReportMail and hands it to Mailer. The WhatsApp
' path reads its settings, exports the report field matching _PRINT_MODEL to a PDF and passes it
' to _comon.SendWhatsApp, so that field must already hold a built report.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printer

Partial Public Class frmPreview
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#Region "Variables for print"

#End Region

#Region "Variables for mail"
    ''' <summary>
    ''' SetAccountMailData fills these and SendEMail reads them into the report's e-mail export
    ''' options; SetAccountMailData resets _RecipientAddressPrefix to an empty string on every
    ''' lookup.
    ''' </summary>
    Private _RecipientName, _RecipientAddress, _RecipientAddressPrefix, _Subject, _Body As String
#End Region
#End Region


#Region "Printing"

#Region "Generate printing Document"
    ''' <summary>
    ''' Returns the built report, or Nothing when printModel matches none of the cases below or when
    ''' a step throws before the assignment to report. Each case also stores the report in a form
    ''' field, which the WhatsApp path later reads.
    ''' </summary>
    Public Function GenerateExportableReportDocument(ByVal printModel As PRINTMODEL, ByVal mysqlConn As MySqlConnection) As DevExpress.XtraReports.UI.XtraReport
        Dim report As DevExpress.XtraReports.UI.XtraReport = Nothing

        Dim ds As New DataSet
        Dim mygData As New GetData(_dbPrefix)
        ' Amount in words is worked out once from _NetAmount and reused by the challan and invoice
        ' cases; the other cases call RupeesToWords again.
        Dim RS As String = _comon.RupeesToWords(_NetAmount)

        Try
            Cursor.Current = Cursors.WaitCursor
            Select Case printModel
                Case PRINTMODEL.pReturn
                    _PReturn = New PReturn
                    _subPRetrn = New subPRetrn

                    mygData.GetPurchaseRetrun(ds, _ID, _comon.RupeesToWords(_NetAmount), mysqlConn)
                    ' A non-blank _LAYOUT is a file name under the model's own Reports subfolder
                    ' in the application directory. Without one, bands are generated from the
                    ' columns of the first table, using the given caption.
                    If _LAYOUT.Trim.Length > 0 Then
                        _PReturn.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\PRetrun\" & _LAYOUT)
                    Else
                        BillBands(_PReturn, ds.Tables(0), "PURCHASE RETURN")
                    End If

                    ' The report's printer is overridden only when a non-blank printer name was
                    ' set; otherwise the report keeps its own.
                    If _PrinterName.Trim.Length > 0 Then _PReturn.PrinterName = _PrinterName

                    _PReturn.DataSource = ds
                    _subPRetrn.DataSource = ds

                    ' The subreport is attached and bound before CreateDocument so the main report
                    ' renders it with the same DataSet.
                    _PReturn.XrSubreport1.ReportSource = _subPRetrn

                    ' Binding the preview control to this printing system is what makes the
                    ' preview show the document created next.
                    pCtrl.PrintingSystem = _PReturn.PrintingSystem
                    _subPRetrn.CreateDocument(True)
                    _PReturn.CreateDocument(True)

                    report = _PReturn

                Case PRINTMODEL.sReturn
                    _SReturn = New SReturn
                    _subSRetrn = New subSRetrn

                    mygData.GetSalesRetrun(ds, _ID, _comon.RupeesToWords(_NetAmount), mysqlConn)
                    If _LAYOUT.Trim.Length > 0 Then
                        _SReturn.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\SRetrun\" & _LAYOUT)
                    Else
                        BillBands(_SReturn, ds.Tables(0), "SALES RETURN")
                    End If

                    If _PrinterName.Trim.Length > 0 Then
                        _SReturn.PrinterName = _PrinterName
                    End If
                    _SReturn.DataSource = ds
                    _subSRetrn.DataSource = ds

                    _SReturn.XrSubreport1.ReportSource = _subSRetrn

                    pCtrl.PrintingSystem = _SReturn.PrintingSystem
                    _subSRetrn.CreateDocument(True)
                    _SReturn.CreateDocument(True)

                    report = _SReturn

                Case PRINTMODEL.Sales_Challan
                    _SaleChaln = New Salechaln
                    _SubReport = New subAddLess

                    ' _PRINT_MODEL is passed to the data fetch, unlike the other models' fetch
                    ' calls.
                    mygData.GetSaleChallanData(ds, _ID, RS, mysqlConn, _PRINT_MODEL)
                    _SaleChaln.xInvType.Text = "CHALLAN"

                    If _LAYOUT.Trim.Length > 0 Then
                        _SaleChaln.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Salechln\" & _LAYOUT)
                    Else
                        BillBands(_SaleChaln, ds.Tables(0), "")
                    End If

                    ' A blank barcode hides the barcode control instead of printing an empty one.
                    If _barCode.Trim.Length = 0 Then
                        _SaleChaln.xBarCode.Visible = False
                    Else
                        _SaleChaln.xBarCode.Text = _barCode
                    End If


                    ' A net amount of zero leaves the amount-in-words label empty rather than
                    ' printing words for zero.
                    If _NetAmount = 0 Then
                        _SaleChaln.xRupees.Text = ""
                    Else
                        _SaleChaln.xRupees.Text = RS
                    End If

                    If _PrinterName.Trim.Length > 0 Then
                        _SaleChaln.PrinterName = _PrinterName
                    End If
                    _SaleChaln.DataSource = ds
                    _SubReport.DataSource = ds

                    _SaleChaln.XrSubreport1.ReportSource = _SubReport

                    pCtrl.PrintingSystem = _SaleChaln.PrintingSystem
                    _SubReport.CreateDocument(True)
                    _SaleChaln.CreateDocument(True)

                    report = _SaleChaln

                Case PRINTMODEL.MillOutward
                    _millchalan = New milloutward
                    mygData.GetMillOutwardData(ds, _ID, mysqlConn)

                    If _LAYOUT.Trim.Length > 0 Then
                        _millchalan.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\MilChlan\" & _LAYOUT)
                    End If
                    ' SetMillChallanTaka reshapes the fetched DataSet before binding. Bands are
                    ' therefore generated after binding, from the reshaped first table read back
                    ' through DataSource, and only when no layout was loaded.
                    _millchalan.DataSource = Me.SetMillChallanTaka(ds)
                    If _LAYOUT.Trim.Length = 0 Then MillBands(_millchalan, CType(_millchalan.DataSource, DataSet).Tables(0), "MILL OUTWARD CHALLAN")

                    pCtrl.PrintingSystem = _millchalan.PrintingSystem
                    _millchalan.CreateDocument(True)

                    report = _millchalan

                Case PRINTMODEL.JOBChallan
                    _JobChallan = New JobChallan
                    mygData.GetJobChallanData(ds, _ID, _comon.RupeesToWords(_NetAmount), "btrans", mysqlConn)

                    If _LAYOUT.Trim.Length > 0 Then
                        _JobChallan.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\JobChalan\" & _LAYOUT)
                    Else
                        BillBands(_JobChallan, ds.Tables(0), "")
                    End If

                    If _NetAmount = 0 Then
                        _JobChallan.xRupees.Text = ""
                    Else
                        _JobChallan.xRupees.Text = _comon.RupeesToWords(_NetAmount)
                    End If

                    ' The invoice-type label takes _InvoiceCaption here, where the sales challan
                    ' case uses the fixed text "CHALLAN".
                    _JobChallan.xInvType.Text = _InvoiceCaption

                    If _PrinterName.Trim.Length > 0 Then
                        _JobChallan.PrinterName = _PrinterName
                    End If
                    _JobChallan.DataSource = ds

                    pCtrl.PrintingSystem = _JobChallan.PrintingSystem
                    _JobChallan.CreateDocument(True)

                    report = _JobChallan

                Case PRINTMODEL.Invoice
                    _Invoice = New Invoice
                    _SubReport = New subAddLess

                    mygData.GetInvoiceData(ds, _ID, RS, _CHALLAN_NOS, mysqlConn)

                    If _LAYOUT.Trim.Length > 0 Then
                        _Invoice.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Invoices\" & _LAYOUT)
                    Else
                        BillBands(_Invoice, ds.Tables(0), _InvoiceCaption)
                    End If
                    _Invoice.DataSource = ds
                    _SubReport.DataSource = ds

                    _Invoice.XrSubreport1.ReportSource = _SubReport

                    pCtrl.PrintingSystem = _Invoice.PrintingSystem
                    _Invoice.CreateDocument(True)
                    _SubReport.CreateDocument(True)

                    report = _Invoice

                Case PRINTMODEL.Payment
                    _Payment = New Payment
                    mygData.GetReceiptPaymentVoucherData(ds, _ID, mysqlConn)

                    ' This named DataSet is replaced by the result assigned from
                    ' FinalizeRecPayVoucher below.
                    Dim dstemp As DataSet = New DataSet("RECPAYVOHER")
                    If _LAYOUT.Trim.Length > 0 Then
                        _Payment.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Payment\" & _LAYOUT)
                    End If

                    ' The first fetched table goes through SetHorizVoucher, then
                    ' FinalizeRecPayVoucher, and the result is bound. Voucher.xml, with its
                    ' schema, is rewritten in Reports\Payment on every build.
                    dstemp = Me.FinalizeRecPayVoucher(_comon.SetHorizVoucher(ds.Tables(0), mysqlConn), mysqlConn)
                    dstemp.WriteXml(My.Application.Info.DirectoryPath & "\Reports\Payment\Voucher.xml", XmlWriteMode.WriteSchema)
                    _Payment.DataSource = dstemp

                    pCtrl.PrintingSystem = _Payment.PrintingSystem
                    _Payment.CreateDocument(True)

                    report = _Payment

                Case PRINTMODEL.ag_payvher
                    Dim dtagPayVher As DataTable = New DataTable
                    _ag_payvher = New ag_payvher
                    ' Rows fetched for _parentBillId and _ID are rearranged by
                    ' ArrangeAgPayVherData, and the table is added to ds so the report binds to a
                    ' DataSet like the other cases.
                    dtagPayVher = ArrangeAgPayVherData(mygData.GetAgPayVher(mysqlConn, _parentBillId, _ID), _ID, mysqlConn)
                    ds.Tables.Add(dtagPayVher)
                    If _LAYOUT.Trim.Length > 0 Then
                        _ag_payvher.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\AGPAYVH\" & _LAYOUT)
                    Else
                        AgPayBands(_ag_payvher, dtagPayVher)
                    End If

                    _ag_payvher.DataSource = ds

                    pCtrl.PrintingSystem = _ag_payvher.PrintingSystem
                    _ag_payvher.CreateDocument(True)

                    report = _ag_payvher
                    If Not IsNothing(dtagPayVher) Then dtagPayVher.Dispose()

            End Select
        Catch ex As Exception
            ' Errors are shown and not rethrown, so a caller must check the result for Nothing.
            MessageBox.Show("[GetExportableInvoiceDoc]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The data helper is disposed whether or not the report was built.
            mygData.Dispose()
        End Try
        Return report
    End Function
#End Region

#Region "Ewey Bill generate printing document"

    ''' <summary>
    ''' Wraps the given table in a new DataSet and binds an e-way bill report to it. Here _LAYOUT is
    ''' used as a full path, not as a file name under Reports. ADO.NET throws if d already belongs
    ''' to another DataSet; the catch shows that and Nothing is returned.
    ''' </summary>
    Public Function GetExportableEWayDoc(ByVal d As DataTable) As DevExpress.XtraReports.UI.XtraReport
        Dim report As DevExpress.XtraReports.UI.XtraReport = Nothing

        Dim ds As New DataSet
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim repEWAY As New repEWAYBILL
            ds.Tables.Add(d)

            If _LAYOUT.Trim.Length > 0 Then
                repEWAY.LoadLayout(_LAYOUT)
            End If

            repEWAY.DataSource = ds

            pCtrl.PrintingSystem = repEWAY.PrintingSystem
            repEWAY.CreateDocument(True)

            report = repEWAY

        Catch ex As Exception
            MessageBox.Show("[GetExportableEWayDoc]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return report
    End Function

#End Region

#End Region

#Region "Mail"

    Private Sub BarButton_Email_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButton_Email.ItemClick
        ' Only a positive party id is looked up; zero or a negative id shows an error at once.
        If _PARTY_ID > 0 Then

            SetAccountMailData(_PARTY_ID)
            ' A party with no stored e-mail address is reported instead of being sent to.
            If _RecipientAddress.Trim.Length > 0 Then
                Me.SendEMail()
            Else
                XtraMessageBox.Show("Party E-Mail ID is empty.", My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            XtraMessageBox.Show("Invalid party code.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub SetAccountMailData(ByVal accid As Integer)
        Dim datatable As DataTable = New DataTable
        ' Grouping by trnasid gives at most one row for the id. The loop keeps the values of the
        ' last row, and no row leaves the fields empty.
        Dim strSelQuery As String = "select acname,acemail from accountmaster where (trnasid=" & accid & ") " & "group by trnasid;"
        Try
            ' Cleared before the query so that a failed or empty lookup cannot reuse the previous
            ' party's address.
            _RecipientAddress = ""
            _RecipientAddressPrefix = ""
            _RecipientName = ""

            datatable = _comon.GetData(strSelQuery, _MySqlConn)
            For Each dr As DataRow In datatable.Rows
                ' The address is lower-cased and the name upper-cased before being copied into the
                ' mail options.
                _RecipientAddress = dr.Item("acemail").ToString.ToLower.Trim
                _RecipientName = dr.Item("acname").ToString.ToUpper.Trim
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SetAccountMailData]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(datatable) Then datatable.Dispose()
        End Try
    End Sub

    Private Sub SendEMail()
        Dim mailer As GARRETRA.Printer.Mailer = Nothing
        Dim CanceledByUser As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            ' No is the default button, so pressing Enter does not start sending.
            If XtraMessageBox.Show("Are you sure you want to start sending E-Mail?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Application.DoEvents()

                ' Specify the user information with which an E-Mail message will be created.
                With _xtraReportMail.ExportOptions
                    .Email.Subject = _Subject
                    .Email.Body = _Body
                    .Pdf.DocumentOptions.Author = My.Application.Info.Title
                    .Email.RecipientName = _RecipientName
                    .Email.RecipientAddress = _RecipientAddress
                    .Email.RecipientAddressPrefix = _RecipientAddressPrefix
                End With

                ' Mailer.SendEmail gets the prepared report with the company and party ids. The
                ' success message shows only when it returns True, and CanceledByUser is read back
                ' after the call.
                mailer = New Mailer

                If mailer.SendEmail(MdiParent, _xtraReportMail, _MySqlConn, _COMPANYID, _PARTY_ID, CanceledByUser) Then
                    XtraMessageBox.Show("Message has been send successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' A cancel leaves at once; the Finally block still restores the default cursor.
                If CanceledByUser = True Then Exit Sub
                Application.DoEvents()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SendEMail]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            mailer = Nothing
            ' Runs on every exit, including a declined confirmation, a cancel or an exception.
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Whats app"

    Private Sub BtnWhatsApp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnWhatsApp.ItemClick
        If _PARTY_ID > 0 Then
            ' The answer is kept as an Integer and compared with DialogResult.Yes.
            Dim result As Integer = XtraMessageBox.Show("Are you sure you want to send WhatsApp?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If result = System.Windows.Forms.DialogResult.Yes Then
                Dim res As Boolean = Me.SendWhatsApp
                If res Then
                    XtraMessageBox.Show("WhatsApp message has been send successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Else
            XtraMessageBox.Show("Invalid party code.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when _comon.SendWhatsApp gives back non-empty text other than "Skipped";
    ''' every other outcome, including an exception, returns False.
    ''' </summary>
    Private Function SendWhatsApp() As Boolean
        Dim res As Boolean = False
        Dim WhatsAppType As Integer = 0, WhatsAppToken As String = "", WhatsAppKeyDir As String = "", WhatsAppDocDir As String = "", DocFilePath_PartyWise As String = ""
        Dim pdfFlag As ExportDocTo = Nothing, rep As DevExpress.XtraReports.UI.XtraReport = Nothing, wappResult As String = "", DocFullPath As String = ""
        Dim WaInstanceID As Integer = 0

        Try
            'Get whatapp settings
            GetWhatsAppSettings(WhatsAppType, WhatsAppToken, WhatsAppKeyDir, WhatsAppDocDir)
            ' An empty document directory means no settings were read, so nothing is exported and
            ' False is returned without a message.
            If WhatsAppDocDir = "" Then Return False

            ' Only these three models have a report to send. Any other model leaves rep as
            ' Nothing, and the function returns False.
            Select Case _PRINT_MODEL
                Case PRINTMODEL.Ledger
                    rep = _ledger

                Case PRINTMODEL.ag_payvher
                    rep = _ag_payvher

                Case PRINTMODEL.ag_payvher_sngl_side
                    rep = _AG_PAY_VH_SNGL_SIDE
            End Select


            If Not IsNothing(rep) Then
                ' The file name is the party-derived name plus "_", the id and ".pdf"; for party
                ' 42 it ends in "_42.pdf". An existing file of that name is deleted first so the
                ' export writes a fresh copy.
                DocFilePath_PartyWise = _comon.GenerateFileNameWithPartyName(_PARTY_ID, _MySqlConn) & "_" & _PARTY_ID.ToString & ".pdf"

                If System.IO.File.Exists(WhatsAppDocDir & "\" & DocFilePath_PartyWise) = True Then
                    System.IO.File.Delete(WhatsAppDocDir & "\" & DocFilePath_PartyWise)
                End If

                ' ExportDocument returns the file path that is then passed on to be sent.
                DocFilePath_PartyWise = _comon.ExportDocument(rep, pdfFlag, DocFilePath_PartyWise, WhatsAppDocDir)

                wappResult = _comon.SendWhatsApp(Me.ParentForm, 0, 0, _PARTY_ID, "", DocFilePath_PartyWise, _MySqlConn,
                                                WhatsAppType, WhatsAppToken, DocFullPath, WhatsAppKeyDir, WhatsAppDocDir, WaInstanceID, False)
                ' "Skipped" counts as not sent, so the button handler shows no success message.
                If wappResult <> "" Then
                    If wappResult = "Skipped" Then
                        'pass
                    Else
                        res = True
                    End If
                End If

            End If


        Catch ex As Exception
            res = False
            XtraMessageBox.Show("[SendWhatsApp]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rep = Nothing
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Reads the first settings row into the ByRef arguments and appends a backslash to both
    ''' directory values. If no table is returned, the arguments keep the caller's initial values.
    ''' </summary>
    Private Sub GetWhatsAppSettings(ByRef WhatsAppType As Integer, ByRef WhatsAppToken As String, ByRef WhatsAppKeyDir As String, ByRef WhatsAppDocDir As String)
        Dim datatable As DataTable = New DataTable
        Try

            datatable = _comon.GetWhatAppSettings(_MySqlConn)
            If Not IsNothing(datatable) Then
                ' Rows(0) needs at least one settings row. An empty table throws here, and the
                ' catch shows the error and leaves the caller's values as they were.
                WhatsAppType = datatable.Rows(0).Item("wapp")
                WhatsAppToken = datatable.Rows(0).Item("wapp_token")
                WhatsAppKeyDir = datatable.Rows(0).Item("wapp_dir") & "\"
                WhatsAppDocDir = datatable.Rows(0).Item("wapp_docdir") & "\"
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetWhatsAppSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(datatable) Then datatable.Dispose()
        End Try
    End Sub
#End Region

End Class
