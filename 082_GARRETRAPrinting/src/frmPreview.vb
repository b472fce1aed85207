' Builds, previews and prints business documents such as invoices, challans, vouchers and cards.
' The parameterised Print property picks a routine by print model. Each routine fills a DataSet
' through GetData and makes its report. It then either loads a layout file from a per-document
' Reports subfolder, when ReportLayout is set, or builds default bands through
' GARRETRA.Printer.ReportBands. Next it binds the data, builds the document into pCtrl's printing
' system, and either shows this form as an MDI child or hands the report to PrintDocument. The
' write-only properties only fill fields that these routines read, so callers must set them before
' reading Print.
Imports System.Drawing.Printing
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing.PrintOption
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Control
Imports DevExpress.XtraReports.UI
Partial Public Class frmPreview
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' The preview control; each routine points its PrintingSystem at the report it has just made,
    ''' so the form shows whichever document was built last.
    ''' </summary>
    Friend WithEvents pCtrl As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents PrintPreviewBarCheckItem16 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem17 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents bbiChangeLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButton_Email As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnWhatsApp As DevExpress.XtraBars.BarButtonItem


    ''' <summary>
    ''' Starts as -1 cast to the enum in the constructor and holds that value until Print stores the
    ''' caller's option.
    ''' </summary>
    Dim _OptionIdx As Enumerations.PRINTOPTION
    Dim _PRINT_MODEL As Enumerations.PRINTMODEL
    Dim _SHOWPREVIEW As Boolean
    Dim _ID As Integer
    Dim _parentBillId As Integer
    ''' <summary>
    ''' Empty or blank means the default bands are built in code; otherwise it is a file name
    ''' appended to the application folder and a Reports subfolder that differs per document type.
    ''' </summary>
    Dim _LAYOUT As String
    Dim _COMPANYID As Integer
    Dim _dbPrefix As String
    Dim _barCode As String
    Dim _InvoiceCaption As String
    Dim _CHALLAN_NOS As String
    Dim _NetAmount As Double
    Dim _Copies As Integer
    Dim _PrinterName As String
    ''' <summary>
    ''' Report instances held per document type; each routine replaces the one it uses with a new
    ''' instance on every call.
    ''' </summary>
    Dim _Invoice As Invoice
    Dim _PatientCard As PatientCard
    Dim _DiagnosisSlip As DiagnosisSlip
    Dim _SubReport As subAddLess
    'jobchallan.
    Dim _millinward As millinward
    Dim _millchalan As milloutward
    Dim _salechalantaka As salechalantaka
    Dim _comon As comfunc
    ''' <summary>
    ''' Set only by PrintInvoice, which first resets it to 0 and then takes party_id from the first
    ''' data row when there is one.
    ''' </summary>
    Dim _PARTY_ID As Integer
    ''' <summary>
    ''' Assigned together with _PARTY_ID, and only when the invoice data has at least one row.
    ''' </summary>
    Dim _MySqlConn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Only PrintInvoice assigns this, so it keeps the last invoice report built by this form.
    ''' </summary>
    Dim _xtraReportMail As DevExpress.XtraReports.UI.XtraReport


    ''' <summary>
    ''' Sets the same defaults that the property attributes advertise, plus a single copy and the
    ''' "INVOICE" caption; _COMPANYID, _parentBillId and _CHALLAN_NOS keep their type defaults until
    ''' set.
    ''' </summary>
    Public Sub New(ByVal dbPrefix As String)
        InitializeComponent()
        _SHOWPREVIEW = True
        ' The numeric -1 is forced into the enum type, so the field holds a value that is not one
        ' of the named options until Print runs.
        _OptionIdx = CType(-1, Enumerations.PRINTOPTION)
        _ID = 0
        _PARTY_ID = 0
        _barCode = ""
        _LAYOUT = ""
        _Copies = 1
        _dbPrefix = dbPrefix
        _InvoiceCaption = "INVOICE"
        _NetAmount = CDbl(0.0F)
        _PrinterName = ""
        _comon = New comfunc
    End Sub
    ''' <summary>
    ''' DefaultValue attributes are only designer metadata and assign nothing; the real starting
    ''' values come from the constructor, and each setter below just stores into its field.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    Public WriteOnly Property PrinterName() As String
        Set(ByVal value As String)
            _PrinterName = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(0)> _
    Public WriteOnly Property NetAmount() As Double
        Set(ByVal value As Double)
            _NetAmount = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(0)> _
    Public WriteOnly Property CompanyID() As Integer
        Set(ByVal value As Integer)
            _COMPANYID = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("")> _
    Public WriteOnly Property ReportLayout() As String
        Set(ByVal value As String)
            _LAYOUT = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(0)> _
    Public WriteOnly Property TransactionID() As Integer
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(0)> _
    Public WriteOnly Property ParentBillID() As Integer
        Set(ByVal value As Integer)
            _parentBillId = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(True)> _
    Public WriteOnly Property PrintPreview() As Boolean
        Set(ByVal value As Boolean)
            _SHOWPREVIEW = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("")> _
    Public WriteOnly Property BarCodeValue() As String
        Set(ByVal value As String)
            _barCode = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("INVOICE")> _
    Public WriteOnly Property InvoiceCaption() As String
        Set(ByVal value As String)
            _InvoiceCaption = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(1)> _
    Public WriteOnly Property Copies() As Integer
        Set(ByVal value As Integer)
            _Copies = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("")> _
    Public WriteOnly Property ChallanNumbers() As String
        Set(ByVal value As String)
            _CHALLAN_NOS = value
        End Set
    End Property
    ''' <summary>
    ''' All the work happens in the getter, so every read of Print builds and prints again. The
    ''' result stays False for the three models with no routine and for any model not listed. Most
    ''' optional arguments matter to only some branches: DSets to the ledger, pSlipno and pMenuType
    ''' to cash payments and receipts, pBillID and pVhTrnsID to barcodes and agency payments,
    ''' ItemTable to job challans, and millvoucherprint to mill inward.
    ''' </summary>
    Public ReadOnly Property [Print](ByVal Parant As System.Windows.Forms.Form,
    ByVal pPRINTTYPE As Enumerations.PRINTMODEL, ByVal pOptionIndex As Enumerations.PRINTOPTION,
    ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection,
    Optional ByVal DSets As DataSet = Nothing,
    Optional ByVal pSlipno As String = "",
    Optional ByVal pMenuType As Integer = 0,
    Optional ByVal pBillID As Integer = 0,
    Optional ByVal pVhTrnsID As Integer = 0, Optional ByVal OnlyReceived As Boolean = False, Optional ByVal ItemTable As String = "btrans", Optional millvoucherprint As Boolean = False) As Boolean
        Get
            _OptionIdx = pOptionIndex
            _PRINT_MODEL = pPRINTTYPE
            ' Lets pending window messages run before the data load and again after it, so the
            ' calling form can repaint around a slow print.
            Application.DoEvents()
            Select Case pPRINTTYPE
                Case Enumerations.PRINTMODEL.SALE_INVOICE, Enumerations.PRINTMODEL.PURCHASEINVOICE : [Print] = PrintInvoice(Parant, pCONN)
                Case Enumerations.PRINTMODEL.PATIENT_CARD : [Print] = PrintPatientCard(Parant, pCONN)
                Case Enumerations.PRINTMODEL.Diagnosis : [Print] = PrintDiagnosis(Parant, pCONN)
                Case Enumerations.PRINTMODEL.JOBWORKCHLN_INWD : [Print] = PrintJobChallan(Parant, ItemTable, pCONN)
                Case Enumerations.PRINTMODEL.JOBWORKCHLN_OUTWD : [Print] = PrintJobInwardChallan(Parant, ItemTable, pCONN)

                Case Enumerations.PRINTMODEL.REGULAR_CHALLAN, Enumerations.PRINTMODEL.REGULAR_SERVICE_CHALLAN, Enumerations.PRINTMODEL.REGULAR_ROUTE_CHALLAN : [Print] = PrintSaleChallan(Parant, pCONN)
                Case Enumerations.PRINTMODEL.CashPayment : [Print] = PrintPayment(Parant, pSlipno, pMenuType, pCONN, pOptionIndex)
                Case Enumerations.PRINTMODEL.CASH_RECEIPT : [Print] = PrintReceipts(Parant, pSlipno, pMenuType, pCONN, pOptionIndex)

                Case Enumerations.PRINTMODEL.LEDGER_STATEMENT : [Print] = PrintLedger(Parant, pCONN, DSets)
                Case Enumerations.PRINTMODEL.PACKING_SLIP : [Print] = PrintPackingSlip(Parant, pCONN)
                ' The returns go by either name of their model: the voucher prints (091) pass SALESRETURN/PURCHASERETURN.
                Case Enumerations.PRINTMODEL.SALE_RETURN, Enumerations.PRINTMODEL.SALESRETURN : [Print] = PrintSalesRetrun(Parant, pCONN)
                Case Enumerations.PRINTMODEL.PURCHASE_RETURN, Enumerations.PRINTMODEL.PURCHASERETURN : [Print] = PrintPurchaseRetrun(Parant, pCONN)
                Case Enumerations.PRINTMODEL.Miil_Inward_Challan : [Print] = PrintMillInwardChallan(Parant, pCONN, millvoucherprint)
                Case Enumerations.PRINTMODEL.Sales_Challan_Taka : [Print] = PrintSaleChallanTaka(Parant, pCONN)
                Case Enumerations.PRINTMODEL.Miil_Outward_Challan : [Print] = PrintMillOutwardChallan(Parant, pCONN)
                Case Enumerations.PRINTMODEL.RETAILER_BARCODE : [Print] = PrintRetailerBarCode(Parant, pCONN, pBillID)
                Case Enumerations.PRINTMODEL.AgainstPaymentVher, Enumerations.PRINTMODEL.PAY_TAG : [Print] = PrintAGPayVher(Parant, pCONN, pBillID, pVhTrnsID)
                Case Enumerations.PRINTMODEL.CashPaymentWithPart : [Print] = PrintPaymentWithPart(Parant, pCONN)
                Case Enumerations.PRINTMODEL.CashReceiptWithPart : [Print] = PrintReceiptWithPart(Parant, pCONN)
                ' These models match but run nothing, so Print returns False for them.
                Case Enumerations.PRINTMODEL.PURCHASE_ORDER : 'Not implemeted
                Case Enumerations.PRINTMODEL.SALES_ORDER : 'Not implemeted
                Case Enumerations.PRINTMODEL.PROFORMA_INVOICE : 'Not implemeted
                Case Enumerations.PRINTMODEL.AgainstPaymentVher_SINGLESIDE, Enumerations.PRINTMODEL.AGPAY_VIEW : [Print] = PrintAGPayVherSingleSide(Parant, pCONN, pBillID, pVhTrnsID)
                Case Enumerations.PRINTMODEL.PURCHASE_GREY_INVOICE : [Print] = PrintGreyPurchaseBill(Parant, pCONN)
                Case Enumerations.PRINTMODEL.CUTTING_VOUCHER : [Print] = PrintCuttingVoucher(Parant, pCONN)
                Case Enumerations.PRINTMODEL.MULTIJOURNAL : [Print] = PrintMultiJournalVoucher(Parant, pCONN)
                Case Enumerations.PRINTMODEL.PURCHASE_GREY_RETURN : [Print] = PrintGreyPurchaseReturn(Parant, pCONN)
                Case Enumerations.PRINTMODEL.JOBWORKINVOICE : [Print] = Me.PrintJobInvoice(Parant, pCONN)
            End Select
            Application.DoEvents()
        End Get
    End Property

    ''' <summary>
    ''' Mill inward challan: voucherprint is passed straight to the data query, and the default
    ''' bands are built from the raw rows without the taka pivot.
    ''' </summary>
    Private Function PrintMillInwardChallan(ByVal Parant As System.Windows.Forms.Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional voucherprint As Boolean = False) As Boolean
        Dim lResult As Boolean = False
        Dim DS As New DataSet
        Dim objGetData As New GetData(_dbPrefix)

        Try
            Cursor.Current = Cursors.WaitCursor
            _millinward = New millinward
            objGetData.GetMillInwardData(DS, _ID, pCONN, voucherprint)
            ' The single-line If/Else picks exactly one source of layout, a file from
            ' Reports\MilInwrd or MillBands with the first table's columns.
            If _LAYOUT.Trim.Length > 0 Then _millinward.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\MilInwrd\" & _LAYOUT) Else MillBands(_millinward, DS.Tables(0), "MILL INWARD CHALLAN")
            If _PrinterName.Trim.Length > 0 Then _millinward.PrinterName = _PrinterName

            _millinward.DataSource = DS
            ' The printing system is attached before CreateDocument, so the pages are built into
            ' the one the preview control shows.
            pCtrl.PrintingSystem = _millinward.PrintingSystem
            _millinward.CreateDocument(True)
            ' Success is set before showing or printing; an exception in either still reaches
            ' Catch and turns the result back to False.
            lResult = True

            If _SHOWPREVIEW = True Then
                ' With preview on, the form becomes an MDI child of the caller and stays open;
                ' with preview off, it is never shown and the report goes to PrintDocument.
                Me.MdiParent = Parant
                Me.Show()
            Else
                Me.PrintDocument(_millinward)
            End If

        Catch ex As Exception
            lResult = False
            ' Errors are not rethrown; the routine name heads the message, and the caller only
            ' sees False.
            MessageBox.Show("[PrintMillInwardChallan]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on every path, after the document has already been built from the data on
            ' success.
            DS.Dispose()
            objGetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Sale challan with taka detail. With no layout file, its default bands come from an inline
    ''' column list instead of a helper.
    ''' </summary>
    Private Function PrintSaleChallanTaka(ByVal Parant As System.Windows.Forms.Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim lResult As Boolean = False
        Dim DS As New DataSet
        Dim objGetData As New GetData(_dbPrefix)

        Try
            Cursor.Current = Cursors.WaitCursor
            _salechalantaka = New salechalantaka
            objGetData.GetSaleChallanTakawise(DS, _ID, pCONN)
            ' The three arrays are header fields, row columns and columns to total. Within an
            ' entry, "|" separates a column from its format, which is either a plain pattern such
            ' as 0.00 or a composite pattern with {0}. An apostrophe marks fixed text, as in
            ' 'CHALLAN.
            If _LAYOUT.Trim.Length > 0 Then _salechalantaka.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\SalechlnTaka\" & _LAYOUT) Else GARRETRA.Printer.ReportBands.AddVoucherBands(_salechalantaka, DS.Tables(0), {"CO_NAME", "CO_ADD1", "'CHALLAN", "BIL_NO|CHALLAN NO. {0}", "BIL_DATE|DATE {0:dd/MM/yyyy}", "PARTY_NAME|M/S. {0}", "PARTY_CITY"}, {"SRNO", "DESC1", "LOTNO", "TAKA_NO", "PCS|0.00", "QTY|0.00", "RATE|0.00"}, {"PCS", "QTY"})
            If _PrinterName.Trim.Length > 0 Then _salechalantaka.PrinterName = _PrinterName

            _salechalantaka.DataSource = DS
            pCtrl.PrintingSystem = _salechalantaka.PrintingSystem
            _salechalantaka.CreateDocument(True)
            lResult = True

            If _SHOWPREVIEW = True Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                Me.PrintDocument(_salechalantaka)
            End If

        Catch ex As Exception
            lResult = False
            MessageBox.Show("[PrintSaleChallanTaka]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DS.Dispose()
            objGetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Mill outward challan: the only routine whose data is reshaped by SetMillChallanTaka before
    ''' binding.
    ''' </summary>
    Private Function PrintMillOutwardChallan(ByVal Parant As System.Windows.Forms.Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim lResult As Boolean = False
        Dim DS As New DataSet
        Dim objGetData As New GetData(_dbPrefix)

        Try
            Cursor.Current = Cursors.WaitCursor
            _millchalan = New milloutward

            objGetData.GetMillOutwardData(DS, _ID, pCONN)

            ' Unlike the inward challan, the layout file is loaded before the data is bound, and
            ' the default bands are decided only after the reshaped DataSet is in place.
            If _LAYOUT.Trim.Length > 0 Then _millchalan.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\MilChlan\" & _LAYOUT)
            If _PrinterName.Trim.Length > 0 Then _millchalan.PrinterName = _PrinterName
            ' Returns DS itself when MILCHALAN_COLUMNS is unset or zero. Otherwise it returns a
            ' new DataSet whose first table holds several takas per row.
            _millchalan.DataSource = SetMillChallanTaka(DS)
            ' The bands are built from the bound table, so they see the TAKANO_nn columns the
            ' pivot added. If the pivot failed and returned an empty DataSet, Tables(0) throws
            ' here and the Catch reports it.
            If _LAYOUT.Trim.Length = 0 Then MillBands(_millchalan, CType(_millchalan.DataSource, DataSet).Tables(0), "MILL OUTWARD CHALLAN")
            pCtrl.PrintingSystem = _millchalan.PrintingSystem
            _millchalan.CreateDocument(True)
            lResult = True

            If _SHOWPREVIEW = True Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                Me.PrintDocument(_millchalan)
            End If

        Catch ex As Exception
            lResult = False
            MessageBox.Show("[PrintMillOutwardChallan]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DS.Dispose()
            objGetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Pivots taka rows into lines of N takas side by side, where N is MILCHALAN_COLUMNS. Output
    ''' rows number ceil(R/N) for R source rows, and each copies every source column from the source
    ''' row of the same index. Takas are laid out column by column: group 01 takes the first
    ''' ceil(R/N) takas, group 02 the next, and so on. With R=7 and N=3, that gives 3 rows; group 01
    ''' holds takas 1-3, group 02 takas 4-6, and group 03 only taka 7 in row 0.
    ''' </summary>
    Private Function SetMillChallanTaka(pMChData As DataSet) As DataSet
        Dim lResult As New DataSet
        Dim ORT As New DataTable("OUTDATA")
        Dim TakaPerLineInRpt As Integer = 0
        Dim TotalTaka As Integer = 0
        Dim TotalRows As Integer = 0
        Dim row As DataRow
        Dim TakaCount As Integer = 0
        Dim LoopCount As Integer = 0
        Dim ItemCount As Double = 0
        Try
            ' Both an unset setting and any text Val reads as 0 leave the data unpivoted, the same
            ' test MillBands uses to choose its columns.
            If IsNothing(My.Settings.MILCHALAN_COLUMNS) = True Then
                lResult = pMChData : Return lResult
            End If
            If Val(My.Settings.MILCHALAN_COLUMNS) = 0 Then
                lResult = pMChData : Return lResult
            End If

            TakaPerLineInRpt = Val(My.Settings.MILCHALAN_COLUMNS)
            TotalRows = pMChData.Tables(0).Rows.Count

            For Each pCol As DataColumn In pMChData.Tables(0).Columns
                ORT.Columns.Add(pCol.ColumnName, pCol.DataType)
            Next
            ' Ceiling division by hand: 7/3 = 2.33 has a fraction, so TotalTaka becomes 3, while
            ' 6/3 = 2 stays 2. With no source rows, this gives 0 output rows.
            ItemCount = TotalRows / TakaPerLineInRpt
            If ItemCount - Int(ItemCount) = 0 Then
                TotalTaka = ItemCount
            Else
                TotalTaka = Int(ItemCount) + 1
            End If

            For i As Integer = 1 To TakaPerLineInRpt
                ' Six columns per position, named with a two-digit index such as TAKANO_01_PCS.
                ' Their defaults of 0 or "" leave the unused slots in the last group blank or
                ' zero.
                ORT.Columns.Add("TAKANO_" & i.ToString("00"), GetType(Integer)).DefaultValue = 0
                ORT.Columns.Add("TAKANO_" & i.ToString("00") & "_PCS", GetType(Integer)).DefaultValue = 0
                ORT.Columns.Add("TAKANO_" & i.ToString("00") & "_MTR", GetType(Double)).DefaultValue = 0.0
                ORT.Columns.Add("TAKANO_" & i.ToString("00") & "_WEHT", GetType(Double)).DefaultValue = 0.0
                ORT.Columns.Add("TAKANO_" & i.ToString("00") & "_AVGWEHT", GetType(Double)).DefaultValue = 0.0
                ORT.Columns.Add("TAKANO_" & i.ToString("00") & "_TAKA_NO", GetType(String)).DefaultValue = ""
            Next

            ' For N of 1 or more, ceil(R/N) never exceeds R, so the source row index stays in
            ' range when the header columns are copied.
            For rowCnt As Integer = 0 To TotalTaka - 1
                row = ORT.NewRow
                For Each pCol As DataColumn In pMChData.Tables(0).Columns
                    row(pCol.ColumnName) = pMChData.Tables(0).Rows(rowCnt)(pCol.ColumnName)
                Next
                ORT.Rows.Add(row)
            Next

            TakaCount = 0
            LoopCount = 0

            For i As Integer = 1 To TakaPerLineInRpt
                For j As Integer = 1 To TotalTaka
                    ' Once every source row is placed, Exit For leaves only the inner loop; the
                    ' later groups enter and leave at once, keeping their defaults.
                    If TakaCount < pMChData.Tables(0).Rows.Count Then
                        ORT.Rows(LoopCount)("TAKANO_" & i.ToString("00")) = pMChData.Tables(0).Rows(TakaCount)("TAKANO")
                        ORT.Rows(LoopCount)("TAKANO_" & i.ToString("00") & "_PCS") = pMChData.Tables(0).Rows(TakaCount)("OUT_PCS")
                        ORT.Rows(LoopCount)("TAKANO_" & i.ToString("00") & "_MTR") = pMChData.Tables(0).Rows(TakaCount)("OUT_MTRS")
                        ORT.Rows(LoopCount)("TAKANO_" & i.ToString("00") & "_WEHT") = pMChData.Tables(0).Rows(TakaCount)("WEIGHT")
                        ORT.Rows(LoopCount)("TAKANO_" & i.ToString("00") & "_AVGWEHT") = pMChData.Tables(0).Rows(TakaCount)("AVG_WEIGHT")
                        ORT.Rows(LoopCount)("TAKANO_" & i.ToString("00") & "_TAKA_NO") = pMChData.Tables(0).Rows(TakaCount)("TAKA_NO")
                        ORT.AcceptChanges()
                        LoopCount = LoopCount + 1
                        TakaCount = TakaCount + 1
                    Else
                        Exit For
                    End If
                Next
                ' Each group restarts at output row 0, which gives the column-by-column fill.
                LoopCount = 0
            Next
            lResult.Tables.Add(ORT)
        Catch ex As Exception
            ' On failure, the message is shown and the new, table-less DataSet is returned instead
            ' of the original data.
            MessageBox.Show("[SetMillChallanTaka]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            row = Nothing
            ORT.Dispose()
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Sale and purchase invoice with an add/less subreport. The amount in words is computed before
    ''' the Try, so a failure there reaches the caller instead of this routine's message box.
    ''' </summary>
    Private Function PrintInvoice(ByVal Parant As System.Windows.Forms.Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim lResult As Boolean = False
        Dim DS As New DataSet
        Dim objGetData As New GetData(_dbPrefix)
        Dim lRupeesWord As String = _comon.RupeesToWords(_NetAmount)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Reset first so that empty invoice data leaves no party from an earlier print.
            _PARTY_ID = 0
            _Invoice = New Invoice
            _SubReport = New subAddLess

            objGetData.GetInvoiceData(DS, _ID, lRupeesWord, _CHALLAN_NOS, pCONN)
            If _LAYOUT.Trim.Length > 0 Then _Invoice.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Invoices\" & _LAYOUT) Else BillBands(_Invoice, DS.Tables(0), _InvoiceCaption)
            If _PrinterName.Trim.Length > 0 Then _Invoice.PrinterName = _PrinterName
            ' Both statements after the colon belong to the single-line If, so the connection is
            ' kept only when a party id was read.
            If DS.Tables(0).Rows.Count > 0 Then _PARTY_ID = DS.Tables(0).Rows(0).Item("party_id") : _MySqlConn = pCONN
            _Invoice.DataSource = DS
            ' The subreport shares the invoice's DataSet but reads its ALDATA table, and it is
            ' plugged into the invoice's XrSubreport1.
            _SubReport.DataSource = DS
            _SubReport.DataMember = "ALDATA"
            _Invoice.XrSubreport1.ReportSource = _SubReport
            pCtrl.PrintingSystem = _Invoice.PrintingSystem
            _Invoice.CreateDocument(True)
            ' The subreport's own document is built after the main report's.
            _SubReport.CreateDocument(True)
            _xtraReportMail = _Invoice
            lResult = True

            If _SHOWPREVIEW = True Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                Me.PrintDocument(_Invoice)
            End If

        Catch ex As Exception
            lResult = False
            MessageBox.Show("[PrintInvoice]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DS.Dispose()
            objGetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Patient card: no default bands exist for it, so without a file from Reports\PCARD, the
    ''' report prints with its own designed layout.
    ''' </summary>
    Private Function PrintPatientCard(ByVal Parant As System.Windows.Forms.Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim lResult As Boolean = False
        Dim DS As New DataSet
        Dim objGetData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _PatientCard = New PatientCard
            ' The net amount in words goes into the query, so NetAmount must be set before Print.
            objGetData.GetPatientCardData(DS, _ID, _comon.RupeesToWords(_NetAmount), pCONN)
            If _LAYOUT.Trim.Length > 0 Then _PatientCard.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\PCARD\" & _LAYOUT)
            If _PrinterName.Trim.Length > 0 Then _PatientCard.PrinterName = _PrinterName
            _PatientCard.DataSource = DS
            pCtrl.PrintingSystem = _PatientCard.PrintingSystem
            _PatientCard.CreateDocument(True)
            lResult = True

            If _SHOWPREVIEW = True Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                Me.PrintDocument(_PatientCard)
            End If

        Catch ex As Exception
            lResult = False
            MessageBox.Show("[PrintPatientCard]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DS.Dispose()
            objGetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Diagnosis slip: it follows the patient card's steps, with layouts taken from
    ''' Reports\DIAGNOSIS and no built-in bands.
    ''' </summary>
    Private Function PrintDiagnosis(ByVal Parant As System.Windows.Forms.Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim lResult As Boolean = False
        Dim DS As New DataSet
        Dim objGetData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _DiagnosisSlip = New DiagnosisSlip
            objGetData.GetDiagnosisData(DS, _ID, _comon.RupeesToWords(_NetAmount), pCONN)
            If _LAYOUT.Trim.Length > 0 Then _DiagnosisSlip.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\DIAGNOSIS\" & _LAYOUT)
            If _PrinterName.Trim.Length > 0 Then _DiagnosisSlip.PrinterName = _PrinterName
            _DiagnosisSlip.DataSource = DS
            pCtrl.PrintingSystem = _DiagnosisSlip.PrintingSystem
            _DiagnosisSlip.CreateDocument(True)
            lResult = True

            If _SHOWPREVIEW = True Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                Me.PrintDocument(_DiagnosisSlip)
            End If

        Catch ex As Exception
            lResult = False
            MessageBox.Show("[PrintDiagnosis]" & vbNewLine & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DS.Dispose()
            objGetData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' The bills' layout when no layout file is chosen (GARRETRA.Printer.ReportBands): the company,
    ''' the caption, the bill's number, date and party, a row per item line with the totals, the
    ''' add/less lines of the report's subreport, the net amount and the amount in words (the data's
    ''' own line where the report has no xRupees of its own).
    ''' </summary>
    Private Sub BillBands(ByVal pReport As XtraReport, ByVal pData As DataTable, ByVal pCaption As String)
        ' Any stops at the first band holding a control named xRupees. Finding one swaps the words
        ' column for an empty fixed-text entry.
        Dim words As String = If(pReport.Bands.Any(Function(b) b.Controls("xRupees") IsNot Nothing), "'", "BIL_AMTWORDS")
        ' The fourth array lists the footer lines, after the header, row columns and totals
        ' arrays.
        GARRETRA.Printer.ReportBands.AddVoucherBands(pReport, pData, {"CO_NAME", "CO_ADD1", "CO_ADD2", "'" & pCaption, "BIL_NO|BILL NO. {0}", "BIL_DATE|DATE {0:dd/MM/yyyy}", "PARTY_NAME|M/S. {0}", "PARTY_CITY"},
                                                     {"SRNO", "DESC1", "HSNCODE", "PCS|0.00", "QTY|0.00", "RATE|0.00", "AMOUNT|0.00"}, {"PCS", "QTY", "AMOUNT"}, {"BIL_NETAMT|NET AMOUNT {0:0.00}", words})
    End Sub

    ''' <summary>
    ''' The payment and receipt vouchers' layout when no layout file is chosen: the company, the book,
    ''' the voucher's number, date and party, a row per bill it settles with its add/less columns
    ''' ("_" and the add/less name), the total paid, the voucher's amount and the amount in words.
    ''' </summary>
    Private Sub VoucherBands(ByVal pReport As XtraReport, ByVal pData As DataTable)
        ' The amount in words comes from the NetAmount property, not from the voucher data, so a
        ' caller that leaves it unset gets the words for zero.
        GARRETRA.Printer.ReportBands.AddVoucherBands(pReport, pData, {"CO_NAME", "CO_ADD1", "BOOK_NAME", "VH_NO|VOUCHER NO. {0}", "VH_DATE|DATE {0:dd/MM/yyyy}", "PARTY_NAME|M/S. {0}"},
                                                     {"BILL_NO", "BILL_DATE|dd/MM/yyyy", "BILL_AMT|0.00", "PREV_PAID|0.00", "PAID_AMT|0.00", "_*|0.00", "BILL_BALANCE|0.00"}, {"PAID_AMT", "_*"},
                                                     {"VH_AMOUNT|AMOUNT {0:0.00}", "'" & _comon.RupeesToWords(_NetAmount), "VH_REMARKS"})
    End Sub

    ''' <summary>
    ''' The mill challans' layout when no layout file is chosen: the company, the caption, the
    ''' challan's number, date, party and quality, a row per taka (or, with MILCHALAN_COLUMNS, a row
    ''' of that many takas side by side) with the pieces and metres and their totals.
    ''' </summary>
    Private Sub MillBands(ByVal pReport As XtraReport, ByVal pData As DataTable, ByVal pCaption As String)
        ' Chooses one taka per row when the setting reads as 0. Otherwise it uses the pivoted
        ' TAKANO_## groups, keyed on the same test as SetMillChallanTaka, so those columns exist
        ' whenever the outward pivot ran.
        Dim takas As String() = If(Val(My.Settings.MILCHALAN_COLUMNS) = 0, {"OUT_DATE|dd/MM/yyyy", "OUT_CHALLAN", "QUALITY", "LOTNO", "TAKANO", "TAKA_NO|0", "DQTY|0.00", "OUT_PCS|0", "OUT_MTRS|0.00", "WEIGHT|0.00", "IN_CHALLAN", "IN_DATE", "INW_PCS|0.00", "INW_MTRS|0.00", "INW_SHRTQTY|0.00", "BALQTY|0.00"},
                                   {"TAKANO_##", "TAKANO_##_PCS|0", "TAKANO_##_MTR|0.00"})
        ' The totals list names columns from both row shapes, so one list serves whichever shape
        ' was chosen above.
        GARRETRA.Printer.ReportBands.AddVoucherBands(pReport, pData, {"CO_NAME", "CO_ADD1", "'" & pCaption, "OUT_CHALLAN|CHALLAN NO. {0}", "OUT_DATE|DATE {0:dd/MM/yyyy}", "IN_CHALLAN|CHALLAN NO. {0}", "PARTY_NAME|M/S. {0}", "QUALITY|QUALITY {0}"},
                                                     takas, {"DQTY", "OUT_PCS", "OUT_MTRS", "WEIGHT", "INW_PCS", "INW_MTRS", "INW_SHRTQTY", "BALQTY", "TAKANO_##_PCS", "TAKANO_##_MTR"})
    End Sub

    ''' <summary>
    ''' The agency payment voucher's layout when no layout file is chosen: the company, the caption,
    ''' the voucher's number and date, the supplier and customer, its debit lines (bills) and credit
    ''' lines (cheques, add/less) side by side with their totals, and the voucher's amount.
    ''' </summary>
    Private Sub AgPayBands(ByVal pReport As XtraReport, ByVal pData As DataTable)
        ' The caption comes from InvoiceCaption, so it defaults to "INVOICE" unless the caller
        ' sets it; each row carries a debit entry and a credit entry side by side.
        GARRETRA.Printer.ReportBands.AddVoucherBands(pReport, pData, {"CO_NAME", "'" & _InvoiceCaption, "VH_NO|VOUCHER NO. {0}", "VH_DATE|DATE {0:dd/MM/yyyy}", "SUPPLIER_NAME|SUPPLIER {0}", "CUSTOMER_NAME|CUSTOMER {0}"},
                                                     {"DRBILDT", "DRBILL", "DRTYPE", "DRBDAYS", "DRAMT|0.00", "CRBILDT", "CRBILL", "CRTYPE", "CRAMT|0.00"}, {"DRAMT", "CRAMT"}, {"VH_AMOUNT|AMOUNT {0:0.00}", "VH_REMARKS"})
    End Sub

End Class
