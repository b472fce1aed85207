' Turns a prepared report object into output, either printed (with or without a print dialog),
' handed to the preview control, or emailed through Mailer; a separate function picks the report's
' data table from the current print model. PrintReport reads layout file names, email settings,
' company, connection and preview settings from class fields, so these must be set before it is
' called. It stores the copy count in _no_of_copies, which the StartPrint handler
' ReportOnStartPrint reads later during a silent print. Errors in either function are shown in a
' message box rather than thrown to the caller.
Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class Printer

    ''' <summary>
    ''' Returns True after printing, loading a design layout or generating a preview, and returns
    ''' the Mailer result for email. DirectPrint, any unlisted method, a missing preview control, a
    ''' missing email layout or any exception leave the result False.
    ''' </summary>
    Private Function PrintReport(parant As Form, xtraReportClass As XtraReport, PrintMethods As Enumerations.PrintMethod, GARRETRAPreview As GARRETRAPreviewCtrl, ShowPrintDialog As Boolean,
                                 Optional Copies As Integer = 1, Optional xtraReportClass2 As XtraReport = Nothing) As Boolean
        Dim ret As Boolean = False
        Try
            ' Kept in a field because the copy count is applied later by ReportOnStartPrint, not
            ' passed to the print tool here.
            _no_of_copies = Copies

            xtraReportClass.ShowPrintMarginsWarning = False
            ' A report class without a designed layout is laid out over its data when no layout
            ' file is named (ReportBands).
            Dim data As DataSet = TryCast(xtraReportClass.DataSource, DataSet)
            If _REPX_FILE.Trim.Length = 0 AndAlso xtraReportClass.Bands.Count = 0 AndAlso data IsNot Nothing AndAlso data.Tables.Count > 0 Then
                ' Uses the table named by DataMember when the DataSet has it, otherwise the first
                ' table. The period text is sent as an empty string when the first table already
                ' has a REP_PERIOD column, so the period is not shown twice.
                ReportBands.AddBands(xtraReportClass, If(data.Tables.Contains(xtraReportClass.DataMember), data.Tables(xtraReportClass.DataMember), data.Tables(0)),
                                     {_ReportParamTitle, If(data.Tables(0).Columns.Contains("REP_PERIOD"), "", _ReportParamPeriod)})
            End If
            Select Case PrintMethods
                Case Enumerations.PrintMethod.PrintDialog
                    ' The layout path is folder, backslash, name and ".repx"; for example folder
                    ' C:\Rep and name Ledger give C:\Rep\Ledger.repx. Bands are only generated
                    ' above when this name is blank, so the two never both apply.
                    If (_REPX_FILE.Trim.Length > 0) Then xtraReportClass.LoadLayout(_REPX_FILE_PATH & "\" & _REPX_FILE & ".repx")

                    Using reportPrintTool As New ReportPrintTool(xtraReportClass)
                        If ShowPrintDialog Then
                            reportPrintTool.PrintDialog()
                        Else
                            ' The copy count is only forced on the silent path; with the dialog
                            ' the user's own choice stands.
                            AddHandler xtraReportClass.PrintingSystem.StartPrint, AddressOf ReportOnStartPrint
                            reportPrintTool.Print()
                        End If
                    End Using
                    ret = True
                Case Enumerations.PrintMethod.DesignPage
                    ' Design mode only loads the named layout onto the report and reports success;
                    ' nothing is shown or printed here.
                    If (_REPX_FILE.Trim.Length > 0) Then xtraReportClass.LoadLayout(_REPX_FILE_PATH & "\" & _REPX_FILE & ".repx")

                    ret = True
                Case Enumerations.PrintMethod.PrintPreview
                    If (_REPX_FILE.Trim.Length > 0) Then xtraReportClass.LoadLayout(_REPX_FILE_PATH & "\" & _REPX_FILE & ".repx")

                    ' Every setting must reach the preview control before GeneratePreview, which
                    ' receives the parent form and the shared connection.
                    If (Not IsNothing(GARRETRAPreview)) Then
                        GARRETRAPreview.SetCompanyID = _COMPANYID
                        GARRETRAPreview.SetLayoutComboboxEdit = _CMBOXEDIT
                        GARRETRAPreview.SetRepxFileFolder = _REPX_FILE_PATH
                        GARRETRAPreview.SetXtraReportClass = xtraReportClass
                        GARRETRAPreview.SetXtraReportClass2 = xtraReportClass2

                        GARRETRAPreview.SetBody = _EmailBody
                        GARRETRAPreview.SetSubject = _EmailSubject
                        GARRETRAPreview.FinalReportPrint = _FinalReportPrint

                        GARRETRAPreview.GeneratePreview(parant, _CONN)
                        ret = True
                    Else
                        XtraMessageBox.Show("GARRETRA Preview Control not referred.",
                                            My.Application.Info.Title & " - GARRETRA Printer [PrintReport]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Case Enumerations.PrintMethod.Email
                    ' Email always uses the fixed layout email.repx in the layout folder, whatever
                    ' _REPX_FILE names.
                    If (File.Exists(_REPX_FILE_PATH & "\email.repx")) Then
                        xtraReportClass.LoadLayout(_REPX_FILE_PATH & "\email.repx")
                        ' ExportOptions is the report's own options object, so these settings
                        ' travel with the report handed to SendEmail.
                        Dim objExportoption As ExportOptions = xtraReportClass.ExportOptions
                        objExportoption.Email.RecipientAddress = _EmailRecipientAddress
                        objExportoption.Email.RecipientName = _EmailRecipientName
                        objExportoption.Email.RecipientAddressPrefix = _EmailRecipientAddressPrefix
                        objExportoption.Email.Subject = _EmailSubject
                        objExportoption.Email.Body = _EmailBody
                        objExportoption.Pdf.DocumentOptions.Author = My.Application.Info.Title

                        Dim objMailer As New Mailer
                        ' The send result becomes this function's return value.
                        ret = objMailer.SendEmail(parant, xtraReportClass, _CONN, _COMPANYID, "", False)
                        objMailer = Nothing
                    Else
                        XtraMessageBox.Show("Couldn't found static report layout 'email.repx' file in " & _REPX_FILE_PATH & "." & vbNewLine & "Create a layout file from existed one named 'email.repx' in this folder and try again.",
                                            My.Application.Info.Title & " - Static layout missing", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                ' No action is taken for DirectPrint, so the function returns False.
                Case Enumerations.PrintMethod.DirectPrint
            End Select
        Catch ex As Exception
            ret = False
            XtraMessageBox.Show("[PrintReport]" & vbNewLine & ex.Message,
                                My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function

    Private Sub ReportOnStartPrint(ByVal sender As Object, ByVal e As PrintDocumentEventArgs)
        ' CShort narrows the stored count to the Short that PrinterSettings.Copies takes; a count
        ' above 32767 raises an overflow.
        e.PrintDocument.PrinterSettings.Copies = CShort(_no_of_copies)
    End Sub

    ''' <summary>
    ''' Chooses the data source from _PRINTMODEL and returns its table. A model with no case returns
    ''' a new empty table; on an exception the message is shown and the table as it stood is
    ''' returned.
    ''' </summary>
    Public Function GetReportInitialSchema() As DataTable
        Dim xtbl As New DataTable
        Try
            Select Case _PRINTMODEL
                Case Enumerations.PRINTMODEL.DAY_BOOK
                    ' Each model pairs its data function with a fixed name passed as the second
                    ' argument to GetFinalReportData.
                    xtbl = GetFinalReportData(GetDayBook, "DAYBOOK")
                Case Enumerations.PRINTMODEL.ACCOUNTS_ANALYSIS_YEARWISE
                    xtbl = GetFinalReportData(GetAccountAnalysisYearWise, "ANLYSIS_YEAR")
                Case Enumerations.PRINTMODEL.AVAILABLE_TODAY
                    xtbl = GetFinalReportData(GetTodaysBalance, "TODAYSBAL")
                Case Enumerations.PRINTMODEL.DESIGN_LOTWISE_STOCK
                    xtbl = GetFinalReportData(GetDesignLotStock, "DESGSTOK")
                ' Both payment models share one data source and name.
                Case Enumerations.PRINTMODEL.Payment_BillDetails, Enumerations.PRINTMODEL.PaymentDetails
                    xtbl = GetFinalReportData(GetPaymentBillDetails, "PAYBILLDETAIL")
                Case Enumerations.PRINTMODEL.TDS_REGISTER
                    xtbl = GetFinalReportData(GetTDSRegister, "TDSREG")
                Case Enumerations.PRINTMODEL.AGENCY_REGISTER
                    ' The agency register alone is returned straight from its data function, not
                    ' through GetFinalReportData.
                    xtbl = GetAgencyRegiter()
                Case Enumerations.PRINTMODEL.VAT_201_FORM_REPORT, Enumerations.PRINTMODEL.VATFORM201
                    xtbl = GetFinalReportData(GetVAT201FormData, "VAT201")
                Case Enumerations.PRINTMODEL.DESIGN_MASTER
                    xtbl = GetFinalReportData(GetDesignMaster, "DESIGNMST")
                Case Enumerations.PRINTMODEL.PARTY_ITEMWISE_STOCK
                    xtbl = GetFinalReportData(GetPartyItemStock, "PARTYITMSTOCK")
                Case Enumerations.PRINTMODEL.PURCHASEORDERSTOCK_REPORT
                    xtbl = GetFinalReportData(GetPurchaseOrderStock, "PURCHASEORDERSTOCK")
                Case Enumerations.PRINTMODEL.SALESORDERSTOCK_REPORT
                    xtbl = GetFinalReportData(GetSalesOrderStock, "SALESORDERSTOCK")
                Case Enumerations.PRINTMODEL.AGENCY_CHECKLIST
                    xtbl = GetFinalReportData(GetAgencyCheckList, "AGCHKLST")
                Case Enumerations.PRINTMODEL.ITEMMASTER_REPORT
                    xtbl = GetFinalReportData(GetItemMaster, "ITEMMST")
                Case Enumerations.PRINTMODEL.PATIENT_CARDREGISTER_REPORT
                    xtbl = GetFinalReportData(GetPateintCardRegister, "PCARDREG")
                Case Enumerations.PRINTMODEL.DIAGNOSIS_REGISTER
                    xtbl = GetFinalReportData(GetDiagnosisRegister, "DIAGNOSISREG")
                Case Enumerations.PRINTMODEL.LEDGER_REPORT
                    xtbl = GetFinalReportData(GetConfmLedger, "LEDGER")
                ' Two model values select the same pending list.
                Case Enumerations.PRINTMODEL.AGENCY_PENDING_LIST, Enumerations.PRINTMODEL.AG_PEND_LIST
                    xtbl = GetFinalReportData(GetAgencyPendingList, "AGPENDING")
                Case Enumerations.PRINTMODEL.HANDWORK_PENDING
                    xtbl = GetFinalReportData(GetHandworkPending, "JOBPNDLIST")
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GetReportInitialSchema]" & vbNewLine & ex.Message,
                                My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Callers always get a table object, never Nothing, because xtbl starts as a new table.
        Return xtbl
    End Function
End Class
