' Builds DevExpress reports for ledgers, packing slips, sales and purchase returns, retailer
' barcodes and two voucher layouts, then either shows them in this preview form or sends them
' straight to a printer. Each Print method follows the same sequence. It fetches or receives a
' DataSet, then loads a saved layout from a folder under Reports when _LAYOUT names one, or else
' generates bands in code. It then applies _PrinterName, binds the data, attaches the report's
' PrintingSystem to pCtrl and creates the document. The report instances are kept in fields so the
' layout button can reopen the current one in the designer and rebuild it. PrintDocument and
' CloseMe share the shutdown path.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports GARRETRA.Printer.prnDevice
Partial Public Class frmPreview
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Report instances are kept on the form so bbiChangeLayout_ItemClick, chosen by _PRINT_MODEL,
    ''' can reopen the one built by the last Print call. Each Print method replaces its field with a
    ''' new instance, so a field is Nothing until its method has run.
    ''' </summary>
    Private _ledger As ledger
    Private _PackingSlip As PackingSlip
    Private _SReturn As SReturn
    Private _subSRetrn As subSRetrn
    Private _PReturn As PReturn
    Private _subPRetrn As subPRetrn
    Private _barCodes As barcode_xtra
    Private _ag_payvher As ag_payvher
    Private _AG_PAY_VH_SNGL_SIDE As AG_PAY_VH_SNGL_SIDE
    Private _repGREYPURCHASEBIL As repGREYPURCHASEBIL
    Private _xtraCUTTINGVHER As xtraCUTTINGVHER
    Private _JobInvoice As JobInvoice

#Region "Ledger print"
    ''' <summary>
    ''' Takes an already filled DataSet instead of querying, and Tables(0) must exist or the
    ''' exception lands in the Catch and False is returned. The first row's party_id becomes
    ''' _PARTY_ID, and the connection is stored in _MySqlConn only when rows exist. With an empty
    ''' table _PARTY_ID stays 0 and _MySqlConn keeps its prior value.
    ''' </summary>
    Private Function PrintLedger(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal Dtble As DataSet) As Boolean
        Dim l_Result As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor
            _PARTY_ID = 0
            _ledger = New ledger
            ' A non-blank _LAYOUT is a file name under Reports\Ledger beside the executable.
            ' Unlike the other methods, a blank one leaves the ledger's own design with no
            ' generated bands.
            If _LAYOUT.Trim.Length > 0 Then
                _ledger.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Ledger\" & _LAYOUT)
            End If
            If _PrinterName.Trim.Length > 0 Then
                _ledger.PrinterName = _PrinterName
            End If
            If Dtble.Tables(0).Rows.Count > 0 Then
                _PARTY_ID = Dtble.Tables(0).Rows(0)("party_id")
                _MySqlConn = pCONN
            End If
            _ledger.DataSource = Dtble
            ' The preview control is given this report's PrintingSystem before CreateDocument, so
            ' the generated pages appear in pCtrl when the form is shown.
            pCtrl.PrintingSystem = _ledger.PrintingSystem
            _ledger.CreateDocument(True)
            ' The ledger is exposed through _xtraReportMail, which CloseMe later sets to Nothing.
            _xtraReportMail = _ledger
            ' The result is set True before output, and PrintDocument catches its own exceptions,
            ' so a failed print still returns True from here.
            l_Result = True
            ' In preview mode the form becomes an MDI child of Parant and stays open. Otherwise
            ' PrintDocument prints and then closes and disposes this form; the other Print methods
            ' end the same way.
            If (_SHOWPREVIEW = True) Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_ledger)
            End If

        Catch ex As Exception
            ' Any failure in loading, binding or document creation ends here. False is returned
            ' and the method name prefixes the message so the failing report can be told apart.
            l_Result = False
            MessageBox.Show("[PrintLedger]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return l_Result
    End Function
#End Region

#Region "Print PackingSlip"
    ''' <summary>
    ''' Loads packing slip rows for _ID into a local DataSet that the main report and the subAddLess
    ''' subreport share. The DataSet and GetData are disposed in Finally whether or not the steps
    ''' succeed.
    ''' </summary>
    Private Function PrintPackingSlip(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim l_Result As Boolean = False
        Dim l_DtBle As New DataSet
        Dim l_GetData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _PackingSlip = New PackingSlip
            _SubReport = New subAddLess

            ' GetPackingSlipData fills l_DtBle in place using pCONN, and its Tables(0) is what
            ' BillBands reads below.
            l_GetData.GetPackingSlipData(l_DtBle, _ID, pCONN)

            If _LAYOUT.Trim.Length > 0 Then
                _PackingSlip.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\PSlip\" & _LAYOUT)
            Else
                ' With no saved layout, BillBands builds the bands from the Tables(0) columns. The
                ' empty string is the caption argument, where the return methods pass their
                ' titles.
                BillBands(_PackingSlip, l_DtBle.Tables(0), "")
            End If

            ' A blank _barCode hides the barcode control instead of printing an empty code.
            If _barCode.Trim.Length = 0 Then
                _PackingSlip.xBarCode.Visible = False
            Else
                _PackingSlip.xBarCode.Text = _barCode
            End If

            ' A zero _NetAmount leaves the amount-in-words label blank. For example, 0.0 gives "",
            ' while 1250.5 is passed to RupeesToWords.
            If _NetAmount = 0.0 Then
                _PackingSlip.xRupees.Text = ""
            Else
                _PackingSlip.xRupees.Text = _comon.RupeesToWords(_NetAmount)
            End If
            _PackingSlip.xInvType.Text = _InvoiceCaption
            If _PrinterName.Trim.Length > 0 Then
                _PackingSlip.PrinterName = _PrinterName
            End If
            _PackingSlip.DataSource = l_DtBle
            _SubReport.DataSource = l_DtBle
            ' The subreport is attached and its document created before the main report's.
            ' bbiChangeLayout_ItemClick uses the same order when it rebuilds reports that carry
            ' _SubReport.
            _PackingSlip.XrSubreport1.ReportSource = _SubReport
            pCtrl.PrintingSystem = _PackingSlip.PrintingSystem
            _SubReport.CreateDocument(True)
            _PackingSlip.CreateDocument(True)
            l_Result = True
            If (_SHOWPREVIEW = True) Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_PackingSlip)
            End If

        Catch ex As Exception
            l_Result = False
            MessageBox.Show("[PrintPackingSlip]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            l_DtBle.Dispose()
            l_GetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return l_Result
    End Function
#End Region

#Region "Print Sales Return"
    ''' <summary>
    ''' The amount in words is computed up front and handed to GetSalesRetrun, which fills the
    ''' DataSet for _ID. Unlike the packing slip, the conversion runs even when _NetAmount is 0.
    ''' </summary>
    Private Function PrintSalesRetrun(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim l_Result As Boolean = False
        Dim l_DtBle As New DataSet
        Dim l_GetData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _SReturn = New SReturn
            _subSRetrn = New subSRetrn


            ''get Sales Retrun Dataset
            l_GetData.GetSalesRetrun(l_DtBle, _ID, _comon.RupeesToWords(_NetAmount), pCONN)
            ''get Sales Retrun Dataset

            If _LAYOUT.Trim.Length > 0 Then
                _SReturn.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\SRetrun\" & _LAYOUT)
            Else
                ' When no layout file is named, BillBands receives "SALES RETURN" as its caption
                ' text.
                BillBands(_SReturn, l_DtBle.Tables(0), "SALES RETURN")
            End If

            If _PrinterName.Trim.Length > 0 Then
                _SReturn.PrinterName = _PrinterName
            End If

            _SReturn.DataSource = l_DtBle
            _subSRetrn.DataSource = l_DtBle


            ' The return subreport is bound to the same DataSet as the main report and generated
            ' first, mirroring the SalesRetrun case of the layout handler.
            _SReturn.XrSubreport1.ReportSource = _subSRetrn
            pCtrl.PrintingSystem = _SReturn.PrintingSystem
            _subSRetrn.CreateDocument(True)
            _SReturn.CreateDocument(True)
            l_Result = True
            If (_SHOWPREVIEW = True) Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_SReturn)
            End If

        Catch ex As Exception
            l_Result = False
            MessageBox.Show("[PrintSalesRetrun]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            l_DtBle.Dispose()
            l_GetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return l_Result
    End Function
#End Region

#Region "Print Purchase Return"
    ''' <summary>
    ''' Mirrors PrintSalesRetrun. GetPurchaseRetrun fills the DataSet for _ID along with the amount
    ''' in words, layouts come from Reports\PRetrun, and the fallback bands are captioned "PURCHASE
    ''' RETURN".
    ''' </summary>
    Private Function PrintPurchaseRetrun(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim l_Result As Boolean = False
        Dim l_DtBle As New DataSet
        Dim l_GetData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _PReturn = New PReturn
            _subPRetrn = New subPRetrn

            l_GetData.GetPurchaseRetrun(l_DtBle, _ID, _comon.RupeesToWords(_NetAmount), pCONN)

            If _LAYOUT.Trim.Length > 0 Then
                _PReturn.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\PRetrun\" & _LAYOUT)
            Else
                BillBands(_PReturn, l_DtBle.Tables(0), "PURCHASE RETURN")
            End If

            If _PrinterName.Trim.Length > 0 Then
                _PReturn.PrinterName = _PrinterName
            End If

            _PReturn.DataSource = l_DtBle
            _subPRetrn.DataSource = l_DtBle


            ' The subreport and main report are regenerated as a pair here, and the PurchaseRetrun
            ' case of bbiChangeLayout_ItemClick does the same after editing.
            _PReturn.XrSubreport1.ReportSource = _subPRetrn
            pCtrl.PrintingSystem = _PReturn.PrintingSystem
            _subPRetrn.CreateDocument(True)
            _PReturn.CreateDocument(True)
            l_Result = True
            If (_SHOWPREVIEW = True) Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_PReturn)
            End If

        Catch ex As Exception
            l_Result = False
            MessageBox.Show("[PrintPurchaseRetrun]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            l_DtBle.Dispose()
            l_GetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return l_Result
    End Function
#End Region
#Region "Print Bar Code For Retailer App"
    ''' <summary>
    ''' Prints barcode labels for bill pbillid using the NORMAL barcode mode of GetData. Unlike the
    ''' other methods, it does not read _ID, _barCode or _NetAmount.
    ''' </summary>
    Private Function PrintRetailerBarCode(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pbillid As Integer) As Boolean
        Dim l_Result As Boolean = False
        Dim l_DtBle As New DataSet
        Dim l_GetData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _barCodes = New barcode_xtra
            'get data 
            l_GetData.GetRetailerBarCodeData(l_DtBle, pCONN, pbillid, GetData.BARCODE.NORMAL)

            If _LAYOUT.Trim.Length > 0 Then
                _barCodes.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Barcodes\" & _LAYOUT)
            Else
                ' The fallback bands come from AddVoucherBands, with "company" in the first array
                ' and the label columns in the second. The entry "srate|0.00" carries the 0.00
                ' numeric pattern after the bar.
                GARRETRA.Printer.ReportBands.AddVoucherBands(_barCodes, l_DtBle.Tables(0), {"company"}, {"barcode", "bilno", "desc1", "desc2", "desg", "hsncode", "mrp", "srate|0.00"})
            End If
            If _PrinterName.Trim.Length > 0 Then
                _barCodes.PrinterName = _PrinterName
            End If
            _barCodes.DataSource = l_DtBle
            pCtrl.PrintingSystem = _barCodes.PrintingSystem
            _barCodes.CreateDocument(True)
            l_Result = True
            If (_SHOWPREVIEW = True) Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_barCodes)
            End If

        Catch ex As Exception
            l_Result = False
            MessageBox.Show("[PrintRetailerBarCode]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            l_DtBle.Dispose()
            l_GetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return l_Result
    End Function
#End Region
#Region "Close Form"
    ''' <summary>
    ''' Closing by any route runs CloseMe, which disposes the preview control and the form.
    ''' </summary>
    Private Sub frmPreview_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Shared by the FormClosing handler and PrintDocument. It drops _comon and _xtraReportMail,
    ''' disposes pCtrl and the form, and swallows any exception raised while doing so.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _comon = Nothing
            _xtraReportMail = Nothing
            Me.pCtrl.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Form Print Edit"

    ''' <summary>
    ''' Opens the DevExpress designer on the report matching _PRINT_MODEL, then regenerates its
    ''' document so the preview shows the edited layout. A model with no case does nothing, and
    ''' neither does a REVCEIPTS option other than BANKSLIP or RECVOUCHER.
    ''' </summary>
    Private Sub bbiChangeLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiChangeLayout.ItemClick
        Try
            Select Case _PRINT_MODEL
                ' Reports that carry a subreport regenerate _SubReport before the parent, matching
                ' the order used when they were first built.
                Case Common.Enumerations.PRINTMODEL.SALESINVOICE, Common.Enumerations.PRINTMODEL.PURCHASEINVOICE
                    XtraReportDesignerExtensions.ShowDesignerDialog(_Invoice)
                    _SubReport.CreateDocument(True)
                    _Invoice.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.PATIENTCARD
                    XtraReportDesignerExtensions.ShowDesignerDialog(_PatientCard)
                    _PatientCard.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.DIAGNOSISSLIP
                    XtraReportDesignerExtensions.ShowDesignerDialog(_DiagnosisSlip)
                    _DiagnosisSlip.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.SALECHALAN, Common.Enumerations.PRINTMODEL.PURCHASECHALAN, Common.Enumerations.PRINTMODEL.HOLDCHALAN
                    XtraReportDesignerExtensions.ShowDesignerDialog(_SaleChaln)
                    _SubReport.CreateDocument(True)
                    _SaleChaln.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.PAYMENT
                    ' PAYMENT chooses among three reports by _OptionIdx: PAYMENTCHEQUE,
                    ' PAYMENTVOUCHER, and any other option falls through to _RBIAdapter.
                    If _OptionIdx = Common.Enumerations.PRINTOPTION.PAYMENTCHEQUE Then
                        XtraReportDesignerExtensions.ShowDesignerDialog(_Payment)
                        _Payment.CreateDocument(True)
                    ElseIf (_OptionIdx = Common.Enumerations.PRINTOPTION.PAYMENTVOUCHER) Then
                        XtraReportDesignerExtensions.ShowDesignerDialog(_payvoucher)
                        _payvoucher.CreateDocument(True)

                    Else
                        XtraReportDesignerExtensions.ShowDesignerDialog(_RBIAdapter)
                        _RBIAdapter.CreateDocument(True)
                    End If
                Case Common.Enumerations.PRINTMODEL.REVCEIPTS  'in case of receipt bankslip and recvoucher also print by this model
                    If _OptionIdx = Common.Enumerations.PRINTOPTION.BANKSLIP Then
                        XtraReportDesignerExtensions.ShowDesignerDialog(_bankslip)
                        _bankslip.CreateDocument(True)
                    ElseIf (_OptionIdx = Common.Enumerations.PRINTOPTION.RECVOUCHER) Then
                        XtraReportDesignerExtensions.ShowDesignerDialog(_recvoucher)
                        _recvoucher.CreateDocument(True)
                    End If

                Case Common.Enumerations.PRINTMODEL.LEDGER
                    XtraReportDesignerExtensions.ShowDesignerDialog(_ledger)
                    _ledger.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.PACKINGSLIP
                    XtraReportDesignerExtensions.ShowDesignerDialog(_PackingSlip)
                    _PackingSlip.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.SalesRetrun
                    XtraReportDesignerExtensions.ShowDesignerDialog(_SReturn)
                    _subSRetrn.CreateDocument(True)
                    _SReturn.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.PurchaseRetrun
                    XtraReportDesignerExtensions.ShowDesignerDialog(_PReturn)
                    _subPRetrn.CreateDocument(True)
                    _PReturn.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.MILLINWARD
                    XtraReportDesignerExtensions.ShowDesignerDialog(_millinward)
                    _millinward.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.MILLCHALLAN
                    XtraReportDesignerExtensions.ShowDesignerDialog(_millchalan)
                    _millchalan.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.JOBCHALLAN
                    XtraReportDesignerExtensions.ShowDesignerDialog(_JobChallan)
                    _JobChallan.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.JOBINWARDCHALLAN
                    XtraReportDesignerExtensions.ShowDesignerDialog(_JobInwardChallan)
                    _JobInwardChallan.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.BARCODE
                    XtraReportDesignerExtensions.ShowDesignerDialog(_barCodes)
                    _barCodes.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.AGPAYVHER
                    XtraReportDesignerExtensions.ShowDesignerDialog(_ag_payvher)
                    _ag_payvher.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.SMChalan
                    XtraReportDesignerExtensions.ShowDesignerDialog(_salechalantaka)
                    _salechalantaka.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.PAYVHWITHPART
                    XtraReportDesignerExtensions.ShowDesignerDialog(_PAYVHWITHPART)
                    _PAYVHWITHPART.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.AG_SNGLSIDE
                    XtraReportDesignerExtensions.ShowDesignerDialog(_AG_PAY_VH_SNGL_SIDE)
                    _AG_PAY_VH_SNGL_SIDE.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.GREYPURCHASEBIL
                    XtraReportDesignerExtensions.ShowDesignerDialog(_repGREYPURCHASEBIL)
                    _repGREYPURCHASEBIL.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.CUTTINGEVOUCHER
                    XtraReportDesignerExtensions.ShowDesignerDialog(_xtraCUTTINGVHER)
                    _xtraCUTTINGVHER.CreateDocument(True)
                Case Common.Enumerations.PRINTMODEL.JOBINVOICE
                    XtraReportDesignerExtensions.ShowDesignerDialog(_JobInvoice)
                    _JobInvoice.CreateDocument(True)
            End Select
        Catch ex As Exception
            MessageBox.Show("[Change Report Layout]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Outputs a built report without preview. A _Copies value of -1 opens the print dialog so the
    ''' user picks the printer and copies. Any other value is converted to Short as the copy count;
    ''' for example, 2 prints two copies directly, and a value outside the Short range raises an
    ''' overflow that is caught below.
    ''' </summary>
    Private Sub PrintDocument(ByVal xtrarepClass As DevExpress.XtraReports.UI.XtraReport)
        Dim l_XtraReportPrintTool As New ReportPrintTool(xtrarepClass)
        Try
            If _Copies = -1 Then
                l_XtraReportPrintTool.PrintDialog()
            Else
                l_XtraReportPrintTool.PrinterSettings.Copies = CShort(_Copies)
                l_XtraReportPrintTool.Print()
            End If
            ' CloseMe runs only when printing returns without an exception. On failure the message
            ' is shown and the form stays open, while the print tool is disposed either way.
            CloseMe()
        Catch ex As Exception
            MessageBox.Show("[PrintDocument]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            l_XtraReportPrintTool.Dispose()
        End Try
    End Sub

#Region "Print AGPayVher"
    ''' <summary>
    ''' Fetches voucher rows for primerybillid and payvhid and takes party_id and VH_DATE from the
    ''' first row. It reshapes the rows through ArrangeAgPayVherData before binding, while the
    ''' single-side variant binds the fetched table directly.
    ''' </summary>
    Private Function PrintAGPayVher(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal primerybillid As Integer, ByVal payvhid As Integer) As Boolean
        Dim l_Result As Boolean = False
        Dim l_DtBle As New DataSet("AGPAYVHER")
        Dim l_invDtTble As New DataTable
        Dim l_GetData As New GetData(_dbPrefix)
        Dim l_dataTable As New DataTable
        Try
            Cursor.Current = Cursors.WaitCursor
            _PARTY_ID = 0
            _ag_payvher = New ag_payvher

            l_invDtTble = l_GetData.GetAgPayVher(pCONN, primerybillid, payvhid)
            ' With no rows, _PARTY_ID stays 0 and _AG_PAY_DATE and _MySqlConn keep their previous
            ' values, yet ArrangeAgPayVherData still runs on the empty table.
            If l_invDtTble.Rows.Count > 0 Then
                _PARTY_ID = l_invDtTble.Rows(0)("party_id")
                ' The payment date the bill days of ArrangeAgPayVherData count to.
                _AG_PAY_DATE = CDate(l_invDtTble.Rows(0)("VH_DATE"))
                _MySqlConn = pCONN
            End If
            l_dataTable = ArrangeAgPayVherData(l_invDtTble, payvhid, pCONN)
            ' The arranged table goes into a DataSet named AGPAYVHER, which is written to
            ' Reports\AGPAYVH\AGPAYVH.xml, overwriting that file on each call.
            ' PrintAGPayVherSingleSide writes the same path.
            l_DtBle.Tables.Add(l_dataTable)
            l_DtBle.WriteXml(My.Application.Info.DirectoryPath & "\Reports\AGPAYVH\AGPAYVH.xml", CType(-1, XmlWriteMode))

            If _LAYOUT.Trim.Length > 0 Then
                _ag_payvher.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\AGPAYVH\" & _LAYOUT)
            Else
                ' AgPayBands builds the bands from the arranged table when no layout file under
                ' Reports\AGPAYVH is named.
                AgPayBands(_ag_payvher, l_dataTable)
            End If
            If _PrinterName.Trim.Length > 0 Then
                _ag_payvher.PrinterName = _PrinterName
            End If

            _ag_payvher.DataSource = l_DtBle
            pCtrl.PrintingSystem = _ag_payvher.PrintingSystem
            _ag_payvher.CreateDocument(True)
            l_Result = True
            If (_SHOWPREVIEW = True) Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_ag_payvher)
            End If
        Catch ex As Exception
            l_Result = False
            MessageBox.Show("[PrintAGPayVher]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            l_invDtTble.Dispose()
            l_DtBle.Dispose()
            l_dataTable.Dispose()
            l_GetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return l_Result
    End Function
#End Region
#Region "Print AGPayVher single side"
    ''' <summary>
    ''' Same flow as PrintAGPayVher, but it calls GetAgPayVherSingleSide, leaves _AG_PAY_DATE
    ''' untouched, and adds the fetched table itself to the DataSet.
    ''' </summary>
    Private Function PrintAGPayVherSingleSide(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal primerybillid As Integer, ByVal payvhid As Integer) As Boolean
        Dim l_Result As Boolean = False
        Dim l_DtBle As New DataSet("AGPAYVHER")
        Dim l_invDtTble As New DataTable
        Dim l_GetData As New GetData(_dbPrefix)
        Dim l_dataTable As New DataTable
        Try
            Cursor.Current = Cursors.WaitCursor
            _PARTY_ID = 0
            _AG_PAY_VH_SNGL_SIDE = New AG_PAY_VH_SNGL_SIDE

            l_invDtTble = l_GetData.GetAgPayVherSingleSide(pCONN, primerybillid, payvhid)
            If l_invDtTble.Rows.Count > 0 Then
                _PARTY_ID = l_invDtTble.Rows(0)("party_id")
                _MySqlConn = pCONN
            End If
            l_DtBle.Tables.Add(l_invDtTble)
            l_DtBle.WriteXml(My.Application.Info.DirectoryPath & "\Reports\AGPAYVH\AGPAYVH.xml", CType(-1, XmlWriteMode))

            If _LAYOUT.Trim.Length > 0 Then
                _AG_PAY_VH_SNGL_SIDE.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\AGPAYVH\" & _LAYOUT)
            Else
                ' Four arrays go to AddVoucherBands. They hold the heading values including
                ' _InvoiceCaption prefixed with an apostrophe, the detail columns, the DrAmount
                ' and CrAmount pair, and VH_AMOUNT with VH_REMARKS. Text after a bar is a pattern
                ' such as dd/MM/yyyy or 0.00, or a caption with a {0} placeholder.
                GARRETRA.Printer.ReportBands.AddVoucherBands(_AG_PAY_VH_SNGL_SIDE, l_invDtTble, {"CO_NAME", "'" & _InvoiceCaption, "VH_NO|VOUCHER NO. {0}", "VH_DATE|DATE {0:dd/MM/yyyy}", "SUPPLIER_NAME|SUPPLIER {0}", "CUSTOMER_NAME|CUSTOMER {0}"},
                    {"BillOrChqDate|dd/MM/yyyy", "BillOrCheqNo", "TypeItem", "Remarks", "DrAmount|0.00", "CrAmount|0.00"}, {"DrAmount", "CrAmount"}, {"VH_AMOUNT|AMOUNT {0:0.00}", "VH_REMARKS"})
            End If
            If _PrinterName.Trim.Length > 0 Then
                _AG_PAY_VH_SNGL_SIDE.PrinterName = _PrinterName
            End If

            _AG_PAY_VH_SNGL_SIDE.DataSource = l_DtBle
            pCtrl.PrintingSystem = _AG_PAY_VH_SNGL_SIDE.PrintingSystem
            _AG_PAY_VH_SNGL_SIDE.CreateDocument(True)
            l_Result = True
            If (_SHOWPREVIEW = True) Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_AG_PAY_VH_SNGL_SIDE)
            End If
        Catch ex As Exception
            l_Result = False
            MessageBox.Show("[PrintAGPayVherSingleSide]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            l_invDtTble.Dispose()
            l_DtBle.Dispose()
            l_dataTable.Dispose()
            l_GetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return l_Result
    End Function
#End Region
End Class
