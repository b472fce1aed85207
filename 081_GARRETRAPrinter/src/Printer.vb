' Builds printouts for the program's report layouts. An instance is created with a print model, or
' in the fuller form with a MySQL connection, transaction ID, menu type and company ID. Callers
' then push report settings into private fields through write-only properties, and ReportPrint
' hands control to PrintData with the chosen print method. The print model decides which subfolder
' of the application's Reports directory holds the layouts, and SetReportPath works this folder
' out and creates it on disk. Only the five-argument constructor builds the helper objects and
' resolves that folder.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports System.IO
Imports GARRETRA.Common

Imports System.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraReports.UI

Imports System.Data
Imports Shared1.Accesscontrol
Imports Shared1.Accesscontrol.ACCESS_RIGHT

Imports GARRETRA.Core


Partial Public Class Printer

    ''' <summary>
    ''' MySQL connection used by the helper lookups; only the five-argument constructor sets it, so
    ''' it stays Nothing after the single-argument one.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Config reader, created only by the five-argument constructor.
    ''' </summary>
    Private _READER As ConfigReader
    ''' <summary>
    ''' Selects the report family; SetReportPath switches on it to choose the layout folder.
    ''' </summary>
    Private _PRINTMODEL As GARRETRA.Common.Enumerations.PRINTMODEL
    ''' <summary>
    ''' Folder for the current print model's layouts. It is empty when the model has no folder
    ''' mapping in SetReportPath, or when the single-argument constructor was used and SetReportPath
    ''' was never called.
    ''' </summary>
    Private _REPX_FILE_PATH As String = ""
    ''' <summary>
    ''' Layout file name with its ".repx" text removed, as stored by ReportLayoutRepxFileName.
    ''' </summary>
    Private _REPX_FILE As String = ""
    ''' <summary>
    ''' Transaction to print; 0 until the five-argument constructor supplies one.
    ''' </summary>
    Private _TRANSACTION_ID As Integer = 0
    Private _COMPANYID As Integer
    Private _MENUTYPE As Integer
    ''' <summary>
    ''' Helper objects that the five-argument constructor builds; they stay Nothing after the
    ''' single-argument constructor.
    ''' </summary>
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Transaction ID lists kept as strings that default to "0" and are set verbatim by
    ''' ReportOldTrasactionIDs and ReportAllTrasactionIDs, with no trimming.
    ''' </summary>
    Private _OLD_TRANSACTION_ID As String = "0"
    Private _ALL_TRANSACTION_ID As String = "0"
    ''' <summary>
    ''' Optional layout-selection combo box supplied by the caller; it stays Nothing unless
    ''' ReportLayoutComboboxEdit is set.
    ''' </summary>
    Private _CMBOXEDIT As DevExpress.XtraEditors.ComboBoxEdit = Nothing

    ''' <summary>
    ''' E-mail settings default to a single space, and their setters trim whatever is assigned
    ''' before storing it.
    ''' </summary>
    Private _EmailBody As String = " "
    Private _EmailSubject As String = " "
    Private _EmailRecipientAddress As String = " "
    Private _EmailRecipientName As String = " "
    Private _EmailRecipientAddressPrefix As String = " "

    ''' <summary>
    ''' Report query fragments and captions also start as a single space, but unlike the e-mail
    ''' fields their setters store values untrimmed.
    ''' </summary>
    Private _ReportParamWhere As String = " "
    Private _ReportParamHaving As String = " "
    Private _ReportParamGroupby As String = " "
    Private _ReportParamOrderby As String = " "
    Private _ReportParamPeriod As String = " "
    Private _ReportParamTitle As String = " "
    Private _ReportParamConditionColumn As String = " "
    ''' <summary>
    ''' Date fields initialised to Nothing hold the Date type's default value (Date.MinValue) until
    ''' the date setters run.
    ''' </summary>
    Private _ReportParamFromDate As Date = Nothing
    Private _ReportParamToDate As Date = Nothing
    Private _ReportParamEntryDateWise As Boolean = False
    Private _ReportParamCompanyID As Integer = 0

    ''' <summary>
    ''' The group name and its ID are kept together. Assigning ReportParamAcGroupName recomputes
    ''' _ReportParamAcGroupID, which has no setter of its own.
    ''' </summary>
    Private _ReportParamAcGroupName As String = " "
    Private _ReportParamAcGroupID As Integer = 0
    Private _ReportParamSelectedCompanies As String = ""
    Private _ReportParamMenuTypes As String = ""

    Private _ReportParam_AG_RG_Direct_paid As Boolean = False
    Private _ReportParam_TDSREG_FirmAsCompany As Boolean = False
    Private _ReportParam_TDSREG_INCLUD_WITHOUT_TDS As Boolean = False
    Private _ReportParam_ReportType As Integer = 0


    Private _ReportParamJoins As String = ""
    Private _ReportParamIntValue As Integer = 0
    ''' <summary>
    ''' The data containers start as new empty objects, so they are never Nothing unless a caller
    ''' explicitly assigns Nothing through their setters.
    ''' </summary>
    Private _ReportParamDataSet As New DataSet
    Private _ReportParamDataTable As New DataTable
    Private _ReportParamDataTable2 As New DataTable
    Private _ReportParamParentTable As String = ""
    Private _ReportParamChildTable As String = ""
    Private _ReportParamAcYear As String = ""
    Private _ReportParamBasicAmount As Double = 0
    Private _FinalReportPrint As Boolean = False


    ''' <summary>
    ''' Progress bar the caller may pass in through ReportProgressBar; it stays Nothing otherwise.
    ''' </summary>
    Private _PROGRESSBAR As DevExpress.XtraEditors.ProgressBarControl
    Private _Validator As GARRETRA.Validators.verify
    Private _no_of_copies As Integer
    Private _ReportParamSearchDesignSubList As Boolean
    Private _ReportParamFileName As String

    ''' <summary>
    ''' Lightweight constructor that records only the print model. It does not call SetReportPath or
    ''' create the connection, helpers, services, validator or config reader, so those fields stay
    ''' Nothing and the layout folder stays empty. Members that rely on them, such as
    ''' ReportParamAcGroupName, need the five-argument constructor instead.
    ''' </summary>
    Public Sub New(ByVal pPrintModel As GARRETRA.Common.Enumerations.PRINTMODEL)
        _PRINTMODEL = pPrintModel
    End Sub

    ''' <summary>
    ''' Full constructor: it stores the transaction, company, menu type and print model, then builds
    ''' the helpers that depend on the connection. The connection must not be Nothing, because
    ''' _CONN.Database is read to create the services object.
    ''' </summary>
    Public Sub New(ByVal mysqlconn As MySqlConnection, ByVal pPrintModel As GARRETRA.Common.Enumerations.PRINTMODEL, ByVal TransactionID As Int32,
                   ByVal pMenuType As Int32, ByVal pCompanyID As Integer)

        _TRANSACTION_ID = TransactionID
        _COMPANYID = pCompanyID
        _MENUTYPE = pMenuType
        _REPX_FILE_PATH = ""
        _REPX_FILE = ""
        _PRINTMODEL = pPrintModel
        _CONN = mysqlconn
        _COMNFUNC = New GARRETRA.Common.comfunc
        ' The services object is built from the connection's database name, not from the
        ' connection object itself.
        _Services = New RaldaDor.Services.Fetch(_CONN.Database)
        _Validator = New GARRETRA.Validators.verify
        _READER = New ConfigReader
        ' This call must stay last. SetReportPath reads _PRINTMODEL, which is assigned above, so
        ' calling it earlier would resolve the folder for an unset print model.
        SetReportPath()
    End Sub

    ''' <summary>
    ''' Maps the print model to a subfolder of the application's Reports directory and makes sure it
    ''' exists. Several enum members are aliases that share one folder; for example, DAYBOOK and
    ''' DAY_BOOK both give Reports\DAYBOOK, and TDS_REGISTER and TDS_CALC both give Reports\TDS.
    ''' Being public, it can also be called after the single-argument constructor, which does not
    ''' call it itself.
    ''' </summary>
    Public Sub SetReportPath()
        ' The path is reset first so a model with no matching Case leaves it empty instead of
        ' keeping a folder from an earlier call. The empty path then skips directory creation
        ' below.
        _REPX_FILE_PATH = ""
        Try

            ' Each branch appends a fixed folder name to My.Application.Info.DirectoryPath, the
            ' directory of the running application. With Sale_Inv, for example, the result is that
            ' directory followed by \Reports\Invoices. Folder names are used exactly as written,
            ' so renaming a folder on disk requires changing the matching literal here.
            Select Case _PRINTMODEL
                Case PRINTMODEL.TDS_REGISTER
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\TDS"
                Case PRINTMODEL.Sale_Inv
                    ' MAKING THE INVOICES
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\Invoices"
                Case PRINTMODEL.Job_Chln
                    ' MAKING THE JOB CHALAN
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\JobChalan"
                Case PRINTMODEL.Sale_Chln
                    ' MAKING THE SALE CHALAN
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\Salechln"
                Case PRINTMODEL.Pur_Ord, PRINTMODEL.Sale_Ord
                    ' SALES ORDERS
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\Orders"
                Case PRINTMODEL.Cash_Pymt
                    ' PAYMENTS
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\Payment"
                Case PRINTMODEL.Cash_Rcpt
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\Receipts"
                Case PRINTMODEL.ACGROUPLEDGER
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\Ledger"
                Case PRINTMODEL.PAY_SLIP
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\PSlip"
                Case PRINTMODEL.Sale_Return
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\SRetrun"
                Case PRINTMODEL.Purchase_Return
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\PRetrun"
                Case PRINTMODEL.MILL_INWRD
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\MilInwrd"
                Case PRINTMODEL.MILL_Chalan
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\MilChlan"
                Case PRINTMODEL.BARCODE_CHST
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\Barcodes"
                Case PRINTMODEL.AGPAYVH
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGPAYVH"
                Case PRINTMODEL.AGPVHB2B
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGPVHB2B"
                ' A Case with several members makes those models share one folder, so their layout
                ' files must coexist there.
                Case PRINTMODEL.AGCOMLIST, PRINTMODEL.COMMISSION_LIST
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGCOMLIST"
                Case PRINTMODEL.AG_DISP, PRINTMODEL.AGENCYDISPATCH
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AG_DISP"
                Case PRINTMODEL.INWOUTPEND, PRINTMODEL.INWARD_OUTWARD_LIST
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\INWOUTPEND"
                Case PRINTMODEL.CHALNREP, PRINTMODEL.CHALAN_REPORT, PRINTMODEL.CHALLAN
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\CHALNREP"
                Case PRINTMODEL.DDR_REPO, PRINTMODEL.DDRETURN
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\DDRREPO"
                Case PRINTMODEL.AGPAYLIST, PRINTMODEL.AGPAYMENTLIST
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGPAYLIST"
                Case PRINTMODEL.NOTEPAD, PRINTMODEL.NOTEPADREGISTER
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\NOTEPAD"
                Case PRINTMODEL.AGFINAL, PRINTMODEL.GetAgencyBillReport
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGFINAL"
                Case PRINTMODEL.DAYBOOK, PRINTMODEL.DAY_BOOK
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\DAYBOOK"
                Case PRINTMODEL.ANLYSIS_YEAR, PRINTMODEL.YEARWISE_AC_ANALYSIS, PRINTMODEL.ACCOUNTS_ANALYSIS_YEARWISE
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\ANLYSIS_YEAR"
                Case PRINTMODEL.POSTREG, PRINTMODEL.POSTREGISTER
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\POSTREG"
                Case PRINTMODEL.TODAYSBAL, PRINTMODEL.TODAYSBALANCE, PRINTMODEL.AVAILABLE_TODAY
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\TODAYSBAL"
                Case PRINTMODEL.AGREGISTR, PRINTMODEL.AGENCYREGISTER, PRINTMODEL.AGENCY_REGISTER
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGREGISTR"
                Case PRINTMODEL.AGDEALING, PRINTMODEL.AGENCYDEALING
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGDEALING"
                Case PRINTMODEL.CARTON_MASTER, PRINTMODEL.CARTON_PENDING_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\CARTON"
                Case PRINTMODEL.DSHTCK, PRINTMODEL.DESIGN_LOT_STOCK, PRINTMODEL.DESIGN_LOTWISE_STOCK
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\DESGSTOK"
                Case PRINTMODEL.AG_RG_DISP, PRINTMODEL.AGRGDISPATCH
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGRGDISP"
                Case PRINTMODEL.AG_RG_PPEND, PRINTMODEL.AGRGPAIDPEND
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGRGPPEND"
                Case PRINTMODEL.AGRGDISPVH, PRINTMODEL.AGRDISP_VH_PRINT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGRGDISPVH"
                Case PRINTMODEL.PAY_BILL_DETAIL, PRINTMODEL.PAYMENTBILLDETAILS, PRINTMODEL.PaymentDetails, PRINTMODEL.Payment_BillDetails
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\PAYBILLDETAIL"
                Case PRINTMODEL.DSGSTCK, PRINTMODEL.DESIGN_MENU_TO_MENU_STOCK
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\DSGMENUSTK"
                Case PRINTMODEL.LABLS, PRINTMODEL.LABELPRINT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\LABELS"
                Case PRINTMODEL.TDS_CALC
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\TDS"
                Case PRINTMODEL.PRODYARN, PRINTMODEL.PROD_YARN_PRODUCTION
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\PRODYARN"
                Case PRINTMODEL.AGDDLRISS, PRINTMODEL.AGDDLRETURN
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGDDLRISSUE"
                Case PRINTMODEL.NOTEPADREPOTPRINT, PRINTMODEL.NOTEPADREGIREPO, PRINTMODEL.NOTEPAD_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\NOTEPADREPORT"
                Case PRINTMODEL.YRNPRODREPO, PRINTMODEL.YARN_PROD_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\YRNPRODREP"
                Case PRINTMODEL.DATA_ERROR_REPORT, PRINTMODEL.DATACHECKREPORT, PRINTMODEL.DATAERRORREP
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\DATAERRORREP"
                Case PRINTMODEL.VAT201, PRINTMODEL.VAT201FORM, PRINTMODEL.VATFORM201, PRINTMODEL.VAT_201_FORM_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\VAT201"
                Case PRINTMODEL.STOCKREPOT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\STOCKREPORT"
                Case PRINTMODEL.DESGMSTR, PRINTMODEL.DESIGNMASTER, PRINTMODEL.DESIGN_MASTER
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\DESIGNMASTER"
                Case PRINTMODEL.PARTY_ITEM_STOCK, PRINTMODEL.PARTYITMSTOC, PRINTMODEL.PARTY_ITEMWISE_STOCK
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\PARTYITMSTOCK"
                Case PRINTMODEL.GREYPUNCHIT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\GREYPBIL"
                Case PRINTMODEL.PURCHASERDER, PRINTMODEL.STOCK_PURCHAE_ORDER, PRINTMODEL.PURCHASEORDERSTOCK_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\PURCHASEORDERSTOCK"
                Case PRINTMODEL.SALESORDER, PRINTMODEL.STOCK_SALES_ORDER, PRINTMODEL.SALESORDERSTOCK_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\SALESORDERSTOCK"
                Case PRINTMODEL.AGCHKLST, PRINTMODEL.AGENCY_CHECK_LIST, PRINTMODEL.AGENCY_CHECKLIST
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGCHKLST"
                Case PRINTMODEL.ITEMMASTR, PRINTMODEL.ITEMMSTRPRINT, PRINTMODEL.ITEMMASTER_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\ITEMMASTER"
                Case PRINTMODEL.PARTYCARD, PRINTMODEL.PCARD_REGISTER, PRINTMODEL.PATIENT_CARDREGISTER_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\PCARDREG"
                Case PRINTMODEL.DIAGNOSISREG, PRINTMODEL.DIANOSIS_REPORT, PRINTMODEL.DIAGNOSIS_REGISTER
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\DIAGNOSISREG"
                Case PRINTMODEL.CONFRMAC, PRINTMODEL.CONF_LEDGER_REPT, PRINTMODEL.LEDGER_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\ConfrmAc"

                Case PRINTMODEL.JOBPENDING, PRINTMODEL.JOB_WORK_PENDING, PRINTMODEL.HANDWORK_PENDING
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\JOBPENDING"
                Case PRINTMODEL.ITMCDBARCD, PRINTMODEL.ITEM_MST_BARCODE
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\ItmCdBarCd"
                Case PRINTMODEL.JRNLREGISTR, PRINTMODEL.JOURNAL_REGISTER_REPORT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\JRNLREG"

                ' The final-account models use nested paths under Reports\FINALAC.
                ' Directory.CreateDirectory below also creates any missing intermediate folders,
                ' so FINALAC does not need to exist beforehand.
                Case PRINTMODEL.TRADING
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\FINALAC\TRADING"
                Case PRINTMODEL.PROLOSS
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\FINALAC\PROLOSS"
                Case PRINTMODEL.BSHEET
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\FINALAC\BSHEET"
                Case PRINTMODEL.MLTIJRNLVH
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\MLTIJRNLVH"
                Case PRINTMODEL.MONTHITEMSTOK
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\MONTHITEMSTOK"
                Case PRINTMODEL.STUDENTMASTER, PRINTMODEL.STUDENTMSTR
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\STUDENT_MST"
                Case PRINTMODEL.STUDENTRECEIPT, PRINTMODEL.STUDENTFEERECEIPT, PRINTMODEL.STUDENT_RECEIPT
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\STUD_RECPT"
                Case PRINTMODEL.STUDENTFEELIST, PRINTMODEL.STUDENT_FEE_LIST
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\STUD_FEE_LIST"
                Case PRINTMODEL.AGPOPEND, PRINTMODEL.AG_PO_PENDING
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AG_PO_PENDING"
                Case PRINTMODEL.GSTREG
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\GST_REG"
                Case PRINTMODEL.GSTR1
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\GSTR1"
                Case PRINTMODEL.GREYPRETURN
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\GREYPRETURN"
                Case PRINTMODEL.GSTR3B
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\GSTR3B"
                Case PRINTMODEL.GST2RCLVH
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\GSTR2RECON"
                Case PRINTMODEL.BROKENREP, PRINTMODEL.REP_BROKEN_ENTRY
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\BROKENTRY"
                Case PRINTMODEL.AGPEND, PRINTMODEL.AG_PEND_LIST, PRINTMODEL.AGENCY_PENDING_LIST
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\AGPendig"
                    'EWAYBILL
                Case PRINTMODEL.EWAYBILL
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\EWAYBILL"
                Case PRINTMODEL.GSTR1SUM, PRINTMODEL.GSTR1_SUMMARY
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\GSTR1SUM"
                Case PRINTMODEL.PrintGstInputOutput
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\GST_INOUT"
                Case PRINTMODEL.JOBINV
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\JOBINVOICE"
                Case PRINTMODEL.TDS_CHALLAN, PRINTMODEL.TDS_CHALAN
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\TDSCHALLAN"
                Case PRINTMODEL.USERLOG, PRINTMODEL.USER_LOG, PRINTMODEL.ActivityLogPrint
                    _REPX_FILE_PATH = My.Application.Info.DirectoryPath & "\Reports\USERLOG"
            End Select

            ' Only a matched model produces a non-blank path, and the folder is created only in
            ' that case.
            If _REPX_FILE_PATH.Trim.Length > 0 Then
                ' The folder is created only when missing; an existing folder and its contents are
                ' left as they are.
                If Directory.Exists(_REPX_FILE_PATH) = False Then
                    Directory.CreateDirectory(_REPX_FILE_PATH)
                End If
            End If

        Catch ex As Exception
            ' Any failure, such as a path that cannot be created, is shown in a message box and
            ' then swallowed. The method returns normally with _REPX_FILE_PATH still holding the
            ' computed path, even though the folder may not exist. The "[GetReportPath]" prefix
            ' marks where the message came from.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetReportPath]" & vbCrLf & ex.Message, My.Application.Info.Title + " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the layout name with every ".repx" substring removed, so "Invoice.repx" becomes
    ''' "Invoice". String.Replace is case-sensitive, so "Invoice.REPX" is kept whole. The value must
    ''' not be Nothing.
    ''' </summary>
    Public WriteOnly Property ReportLayoutRepxFileName As String
        Set(value As String)
            _REPX_FILE = value.Replace(".repx", "")
        End Set
    End Property

    ''' <summary>
    ''' The e-mail setters trim leading and trailing white space before storing, so each needs a
    ''' non-Nothing value for the Trim call.
    ''' </summary>
    Public WriteOnly Property ReportEmailBody As String
        Set(value As String)
            _EmailBody = value.Trim
        End Set
    End Property

    Public WriteOnly Property ReportEmailSubject As String
        Set(value As String)
            _EmailSubject = value.Trim
        End Set
    End Property

    Public WriteOnly Property ReportEmailRecipientAddress As String
        Set(value As String)
            _EmailRecipientAddress = value.Trim
        End Set
    End Property

    Public WriteOnly Property ReportEmailRecipientName As String
        Set(value As String)
            _EmailRecipientName = value.Trim
        End Set
    End Property

    Public WriteOnly Property ReportEmailRecipientAddressPrefix As String
        Set(value As String)
            _EmailRecipientAddressPrefix = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, without trimming; the format of the ID list is left to the caller.
    ''' </summary>
    Public WriteOnly Property ReportAllTrasactionIDs As String
        Set(value As String)
            _ALL_TRANSACTION_ID = value
        End Set
    End Property
    Public WriteOnly Property ReportOldTrasactionIDs As String
        Set(value As String)
            _OLD_TRANSACTION_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps a reference to the caller's control, so later changes to that control are visible
    ''' through this field.
    ''' </summary>
    Public WriteOnly Property ReportLayoutComboboxEdit As DevExpress.XtraEditors.ComboBoxEdit
        Set(value As DevExpress.XtraEditors.ComboBoxEdit)
            _CMBOXEDIT = value
        End Set
    End Property

    ' property for ACCOUNT WISE LEDGER 
    Public WriteOnly Property ReportParamWhere As String
        Set(value As String)
            ' The WHERE, HAVING, GROUP BY and ORDER BY fragments are stored verbatim, with no
            ' trimming.
            _ReportParamWhere = value
        End Set
    End Property

    Public WriteOnly Property ReportParamHaving As String
        Set(value As String)
            _ReportParamHaving = value
        End Set
    End Property

    Public WriteOnly Property ReportParamGroupby As String
        Set(value As String)
            _ReportParamGroupby = value
        End Set
    End Property

    Public WriteOnly Property ReportParamOrderby As String
        Set(value As String)
            _ReportParamOrderby = value
        End Set
    End Property

    Public WriteOnly Property ReportParamPeriod As String
        Set(value As String)
            _ReportParamPeriod = value
        End Set
    End Property

    Public WriteOnly Property ReportParamTitle As String
        Set(value As String)
            _ReportParamTitle = value
        End Set
    End Property
    Public WriteOnly Property ReportParamSelectedCompanies As String
        Set(value As String)
            _ReportParamSelectedCompanies = value
        End Set
    End Property
    Public WriteOnly Property ReportParamConditionColumn As String
        Set(value As String)
            _ReportParamConditionColumn = value
        End Set
    End Property

    Public WriteOnly Property ReportParamFromDate As Date
        Set(value As Date)
            ' The from and to dates are stored independently as given; no ordering between them is
            ' enforced here.
            _ReportParamFromDate = value
        End Set
    End Property

    Public WriteOnly Property ReportParamToDate As Date
        Set(value As Date)
            _ReportParamToDate = value
        End Set
    End Property

    Public WriteOnly Property ReportProgressBar As DevExpress.XtraEditors.ProgressBarControl
        Set(value As DevExpress.XtraEditors.ProgressBarControl)
            _PROGRESSBAR = value
        End Set
    End Property

    Public WriteOnly Property ReportParamEntryDateWise As Boolean
        Set(value As Boolean)
            _ReportParamEntryDateWise = value
        End Set
    End Property
    Public WriteOnly Property ReportParamCompanyID As Integer
        Set(value As Integer)
            _ReportParamCompanyID = value
        End Set
    End Property
    Public WriteOnly Property ReportParamMenuTypes As String
        Set(value As String)
            _ReportParamMenuTypes = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning a group name also resolves its ID through _COMNFUNC.GetAccountGroupID using the
    ''' stored connection. This setter therefore needs the five-argument constructor, and the lookup
    ''' runs again on every assignment.
    ''' </summary>
    Public WriteOnly Property ReportParamAcGroupName As String
        Set(value As String)
            _ReportParamAcGroupName = value
            ' A blank or all-white-space name skips the database lookup and resets the ID to 0, so
            ' clearing the name also clears any earlier ID. The value must not be Nothing, because
            ' Trim is called on it.
            If _ReportParamAcGroupName.Trim.Length > 0 Then
                ' The ID is whatever the helper's lookup returns; nothing here checks it further.
                _ReportParamAcGroupID = _COMNFUNC.GetAccountGroupID(_ReportParamAcGroupName, _CONN)
            Else
                _ReportParamAcGroupID = 0

            End If
        End Set
    End Property
    Public WriteOnly Property ReportParamAGRGDirectPaid As Boolean
        Set(value As Boolean)
            _ReportParam_AG_RG_Direct_paid = value
        End Set
    End Property

    Public WriteOnly Property ReportParamTDSREG_FIRMASCOMPANY As Boolean
        Set(value As Boolean)
            _ReportParam_TDSREG_FirmAsCompany = value
        End Set
    End Property

    Public WriteOnly Property ReportParamTDSREG_INCLUD_WITHOUT_TDS As Boolean
        Set(value As Boolean)
            _ReportParam_TDSREG_INCLUD_WITHOUT_TDS = value
        End Set
    End Property

    Public WriteOnly Property ReportParamJoins As String
        Set(value As String)
            _ReportParamJoins = value
        End Set
    End Property

    Public WriteOnly Property ReportParamReportType As Integer
        Set(value As Integer)
            _ReportParam_ReportType = value
        End Set
    End Property

    Public WriteOnly Property ReportParamIntValue As Integer
        Set(value As Integer)
            _ReportParamIntValue = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the default empty DataSet with the caller's object. Only the reference is stored,
    ''' so later changes the caller makes to it are seen by this instance; the two DataTable setters
    ''' below behave the same way.
    ''' </summary>
    Public WriteOnly Property ReportParamDataSet As DataSet
        Set(value As DataSet)
            _ReportParamDataSet = value
        End Set
    End Property

    Public WriteOnly Property ReportParamDataTable As DataTable
        Set(value As DataTable)
            _ReportParamDataTable = value
        End Set
    End Property

    Public WriteOnly Property ReportParamDataTable2 As DataTable
        Set(value As DataTable)
            _ReportParamDataTable2 = value
        End Set
    End Property
    Public WriteOnly Property FinalReportPrint As Boolean
        Set(value As Boolean)
            _FinalReportPrint = value
        End Set
    End Property


    Public WriteOnly Property ReportParamParentTable As String
        Set(value As String)
            _ReportParamParentTable = value
        End Set
    End Property
    Public WriteOnly Property ReportParamAcYear As String
        Set(value As String)
            _ReportParamAcYear = value
        End Set
    End Property
    Public WriteOnly Property ReportParamChildTable As String
        Set(value As String)
            _ReportParamChildTable = value
        End Set
    End Property

    Public WriteOnly Property ReportParamBasicAmount As Double
        Set(value As Double)
            _ReportParamBasicAmount = value
        End Set
    End Property

    Public WriteOnly Property ReportParamSearchDesignSubList As Boolean
        Set(value As Boolean)
            _ReportParamSearchDesignSubList = value
        End Set
    End Property
    Public WriteOnly Property ReportParamFileName As String
        Set(value As String)
            _ReportParamFileName = value
        End Set
    End Property
    ' print Function 

    Public Function ReportPrint(parant As System.Windows.Forms.Form, ByVal PrintMethods As GARRETRA.Common.Enumerations.PrintMethod, Optional ByVal GARRETRAPreview As GARRETRAPreviewCtrl = Nothing, Optional ShowPrintDialog As Boolean = True, Optional Copies As Integer = 1) As Boolean
        ' Forwards every argument unchanged to PrintData and returns its Boolean result. When the
        ' caller omits the optional arguments, PrintData receives the defaults declared here: no
        ' preview control, the print dialog shown, and one copy.
        Return PrintData(parant, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)

    End Function


End Class
