Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core.ConfigReader
Imports DevExpress.XtraPrinting.Native.ExportOptionsPropertiesNames
Imports C1.Win.C1FlexGrid
Imports System.Linq
Imports GARRETRA.Common.enums
Imports GARRETRA.Common.SASdecimalsetting
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Drawing
Imports DevExpress.XtraEditors
Imports GARRETRA.GARRETRA
Imports GARRETRA.Core


Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm
    Dim TERMS_YES As String
    Dim AC_STATUS As String     'IF SUNDRY BALAANCE OR NORMAL OR PREV_VOUCHER LOADED
    Dim MENU_TYPE As Integer    ' INPUT PARAMETER(MENU NAME)
    Dim COMPANY_ID As Integer   'SET USING MDI PARANT
    Dim USER_ID As Integer      'INPUT PARAMETER
    Dim _SERVICES As RaldaDor.Services.Fetch     'ACCESSING DATA FROM DATABASE
    Dim _COMNFUNC As GARRETRA.Common.comfunc 'COMMON FUNCTION USED BY APP
    'Access properties of specified control
    Dim _CTRLBINDNG As GARRETRA.Common.ControlBindings
    'Loading configuration
    Dim _CNFGREADER As GARRETRA.Core.ConfigReader
    Dim _CONN As MySqlConnection 'COMMON CONNECTION 
    Dim LEDGER_TALLIED As String
    'Applicable accounting year
    Dim AC_YEAR As String
    'From date(used for validation)
    Dim AC_DT_FROM As String
    'To date(used for validation)
    Dim _accountToDate As String
    Dim DTBLE_ADDLESS As New DataTable
    Dim EvaluatEv As New ExpressionEv.ComputeExpressions
    Dim _READER As GARRETRA.Core.ConfigReader
    'If previous vouchers loaded
    Dim PREV_VHRS_LOADED As Boolean
    'Current db name
    Dim _DatabaseName As String
    'Initializing validator
    Dim validator As New GARRETRA.Validators.verify
    Dim _COMMISSIONPOST As Boolean
    Dim _EDITMODE As Boolean
    Dim _LOAD_FRM_LEDGER As Boolean
    Dim _OLD_RGPAID_REMARK As String
    Dim _OLD_PRIMERY_BILL As Integer = 0 'THIS IS THE PRIMERY KEY WEATHER ITS A NEW BILL FROM PVH RG OR OLD RGPAID AMEND
    Dim _NEW_PRIMERY_BILL As Integer = 0 'the new primery bill IF A BILL EDITED AND CUSTOMER HAVE CHANGED THE BILL GATHERS NEW PRIMERY KEY FROM TRANSACTOIN_AG
    Dim _DELETED_BILL_IDS As ArrayList
    Dim _DELETED_RGPAID_BILL_IDS As ArrayList
    Dim _RGPVH_TO_RGPAID As Boolean = False
    Dim _RGDISP_ID As Integer = 0
    Dim _RG_DISP_AMT As Double = 0.0
    ''' <summary>
    ''' These default to a single space, not empty, until a dispatch is loaded.
    ''' </summary>
    Dim _RG_DISP_RMK As String = " "
    Dim _RG_DISP_LRNO As String = " "
    ''' <summary>
    ''' Defaults to today's date in dd/MM/yyyy, the same format used when a dispatch sets it.
    ''' </summary>
    Dim _RG_DISP_LRDT As String = Now.Date.ToString("dd/MM/yyyy")
    Dim _RG_DISP_TRNSPRT As String = " "
    Dim _LOAD_FROM_RGDISP As Boolean = False
    Dim _COMM_COMPANY As String = " "
    Dim _COMM_DATE As String = " "
    Dim _slipNo As Integer = 0
    Dim _CUSTMR_GRPWISE_PAY As Boolean = False
    Dim _autoUpdateStarted As Boolean = False
    Dim customerType As Integer
    Dim fcolent As stflxe

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'SET the databasename whitch is global decleared at top
        _DatabaseName = databasename
        'passing database name
        _SERVICES = New RaldaDor.Services.Fetch(databasename)
        _CNFGREADER = New GARRETRA.Core.ConfigReader()
        _COMNFUNC = New GARRETRA.Common.comfunc()
        _CTRLBINDNG = New GARRETRA.Common.ControlBindings()
        _READER = New GARRETRA.Core.ConfigReader()
        _DELETED_BILL_IDS = New ArrayList
        _DELETED_RGPAID_BILL_IDS = New ArrayList
        customerType = 0
        Try
            ' If the open fails, the form is closed and the constructor returns early, leaving
            ' _CONN unopened.
            _CONN = New MySqlConnection(_SERVICES.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & Microsoft.VisualBasic.vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            CloseMe()
            Exit Sub
        End Try
    End Sub


    Public Sub LoadMe(ByVal parant As Form, ByVal menutype As Integer, ByVal acyear As String, ByVal userid As Integer, ByVal voucherid As Integer, ByVal coid As Integer, ByVal LOAD_FROM_LEDGER As Boolean)
        'set forms mdi name by parameter
        Me.MdiParent = parant
        Me.Text = "Agency - Payment [Edit]"
        MENU_TYPE = menutype
        COMPANY_ID = coid
        ' Tags start at 0 so that Val(Tag) reads as no selection until a customer or supplier
        ' is chosen.
        TXT_CUSTOMER.Tag = 0 'set customr id @0 prevent erroring
        TXT_SUPPLIER.Tag = 0 'set ledger id @0 prevent erroring
        _LOAD_FRM_LEDGER = LOAD_FROM_LEDGER
        ' _EDITMODE is set to True only here. The RG dispatch path never sets it, so it stays
        ' False there.
        _EDITMODE = True
        USER_ID = userid
        LEDGER_TALLIED = "0"
        TERMS_YES = ""
        AC_STATUS = "NORMAL"
        _COMMISSIONPOST = False
        PREV_VHRS_LOADED = False
        txt_grp_name.Text = ""
        txt_sgp.Text = ""
        lbl_COMM_PERC.Text = "0.00"
        txt_grp_name.Text = ""
        TXT_DATE.Tag = 0
        txt_slip.Tag = 0
        flx_entry.Tag = 0
        gpbx_main.Tag = "" 'DB RESERVATION FOR ROUND OFF AG
        CcoItem.Tag = 0
        _slipNo = 0
        'Reading data
        AC_YEAR = acyear
        ' The period start and end are read on the connection opened in the constructor. This
        ' needs that open to have succeeded.
        AC_DT_FROM = validator.GetCompanyPediodStart(COMPANY_ID, _CONN, 0, "")
        _accountToDate = validator.GetCompanyPediodEnd(COMPANY_ID, _CONN, 0, "")
        ' Controls, then lists, then the voucher must load in this order. Each step closes the
        ' form if it returns False.
        If InitializeCtrls() Then
            If RefreshALLists() Then
                If LoadVoucher(voucherid, True) Then
                    flx_entry.Select()
                    ' Puts the cursor on the first unsaved row, or on row 0 if every row has a
                    ' trid.
                    flx_entry.Row = GetLoadedVhRow()
                    flx_entry.Col = fcolent.type
                    InsertRowAtLast(False) 'insert new blank row if last row dnt macth the criteria for new blank row
                    Me.Show()
                    ' Grid columns are set up after Show, as in the RG dispatch path.
                    SetGrdCols()
                Else
                    CloseMe()
                    Me.Close()
                End If
            Else
                CloseMe()
                Me.Close()
            End If
        Else
            CloseMe()
            Me.Close()
        End If
    End Sub
    Public Sub LoadFromRGDispatch(ByVal pDispid As Integer, ByVal pParant As Form, ByVal pacYear As String, ByVal pCustName As String, ByVal pSuppName As String, ByVal pCoName As String, ByVal pLRNo As String, ByVal pTransport As String, ByVal billno As String)
        Dim custmrid As Integer = pDispid
        Dim sqlstr As String = ""
        Dim dt As New DataTable
        Dim pCustmerid As Integer = 0
        Dim pSuppID As Integer = 0
        Dim pBillID As Integer = 0
        Dim pCoID As Integer = 0
        Dim pDisDate As DateTime
        Dim pUser As Integer = 0
        Dim pTransptr As String = ""
        Dim pPcs As Integer = 0
        Try
            _LOAD_FROM_RGDISP = True
            ' custmrid holds the dispatch id. A zero id closes the form without a message.
            If custmrid <> 0 Then
                _RGDISP_ID = pDispid
                ' The left join keeps dispatches that have no transporter; TRANSPORT is then a
                ' single space.
                sqlstr = "select rg_dispatch.*,ifnull(transportermaster.TrnsName, space(1)) as TRANSPORT from rg_dispatch left join transportermaster on (transportermaster.TrnasID=rg_dispatch.DLR_TRNSP_ID) where (rg_dispatch.TRNASID=" & pDispid & ");"
                dt = _SERVICES.ExecuteQuery(sqlstr, _CONN).Tables(0)
                If dt.Rows.Count > 0 Then
                    pCustmerid = Val(dt.Rows(0)("CUSTID"))
                    pSuppID = Val(dt.Rows(0)("SUPPID"))
                    pCoID = Val(dt.Rows(0)("COID"))
                    pBillID = Val(dt.Rows(0)("DLR_BILID"))
                    ' A NULL VHDT or DLR_LRDT makes CDate throw here. The catch below then
                    ' reports it and closes the form.
                    pDisDate = CDate(dt.Rows(0)("VHDT"))
                    pUser = Val(dt.Rows(0)("USERID"))
                    ' The LR number from the dispatch row replaces the one passed in. A blank
                    ' one becomes "OFF.DEL.", and that value then fills the LR
                    ' number and the remark.
                    pLRNo = CStr(dt.Rows(0)("DLR_LRNO"))
                    pTransptr = CStr(dt.Rows(0)("TRANSPORT"))
                    pPcs = Val(dt.Rows(0)("PCS"))
                    Dim pDlrLrDT As DateTime = CDate(dt.Rows(0)("DLR_LRDT"))
                    _RG_DISP_AMT = Val(dt.Rows(0)("RGAMT"))
                    pTransptr = pTransptr.Trim
                    If pLRNo.Trim.Length = 0 Then pLRNo = "OFF.DEL."
                    _RG_DISP_TRNSPRT = pTransptr
                    _RG_DISP_LRNO = pLRNo
                    _RG_DISP_LRDT = DateTime.Parse(pDlrLrDT).ToString("dd/MM/yyyy")
                    ' The remark is the LR number, " DT:" and the LR date with a two-digit
                    ' year. When pieces are nonzero, " PCS:n" is added, so 12 pieces end the
                    ' remark with " PCS:12". With 0 pieces that part is left out.
                    If pPcs = 0 Then
                        _RG_DISP_RMK = pLRNo + " DT:" + DateTime.Parse(pDlrLrDT).ToString("dd/MM/yy")
                    Else
                        _RG_DISP_RMK = pLRNo + " DT:" + DateTime.Parse(pDlrLrDT).ToString("dd/MM/yy") & " PCS:" & pPcs.ToString
                    End If

                    ' Keeps the remark built above in _OLD_RGPAID_REMARK.
                    _OLD_RGPAID_REMARK = _RG_DISP_RMK 'lets set the old rg remark if user amend the payment bill his tough good enough
                    ' The form is shown only after the payment header and bill row are filled.
                    ' On failure it is closed instead.
                    If SetPaymentForRGPaid(pParant, pCustmerid, pSuppID, pBillID, pCoID, pDisDate, pUser, pacYear, pCustName, pSuppName, pCoName, billno) Then
                        Me.Show()
                        ' This sets the voucher date to the LR date, replacing the dispatch
                        ' date set while loading.
                        TXT_DATE.Value = DateTime.Parse(pDlrLrDT).ToString("dd/MM/yyyy")
                        SetGrdCols()
                        InsertRowAtLast(True) 'insert new blank row with clear option of last row if match the criteria
                        flx_entry.Select()
                        flx_entry.Focus()
                    Else
                        CloseMe()
                        Me.Close()
                    End If
                Else
                    XtraMessageBox.Show("There is no RG Dispatch data. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    CloseMe()
                    Me.Close()

                End If
            Else
                CloseMe()
                Me.Close()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadFromRGDispatch]" & vbNewLine _
                                & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' A form already shown stays open; one that never came up is closed with its connection.
            If Not Me.Visible Then
                CloseMe()
                Me.Close()
            End If
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Function SetPaymentForRGPaid(ByVal parant As Form, ByVal pCustmerid As Integer, ByVal pSuppID As Integer, ByVal pBillID As Integer, ByVal pCoID As Integer, ByVal pDisDate As DateTime, ByVal pUser As Integer, ByVal pacyear As String, ByVal pCustName As String, ByVal pSuppName As String, ByVal pCoName As String, ByVal billno As String) As Boolean

        Dim loaded As Boolean = False
        Try
            Me.MdiParent = parant
            Me.Text = "Agency - Payment for RG Paid"
            ' Fixed menu type for RG paid payments. The voucher number lookup below filters on
            ' it.
            MENU_TYPE = 3002
            COMPANY_ID = pCoID
            TXT_CUSTOMER.Tag = 0 'set customr id @0 prevent erroring
            TXT_SUPPLIER.Tag = 0 'set ledger id @0 prevent erroring
            _LOAD_FRM_LEDGER = True
            USER_ID = pUser
            LEDGER_TALLIED = "0"    'DEFAULT NOT TALLIED
            TERMS_YES = ""
            AC_STATUS = "NORMAL"
            _COMMISSIONPOST = False 'Marked yes if commissionpost
            PREV_VHRS_LOADED = False
            txt_grp_name.Text = ""
            txt_sgp.Text = ""
            lbl_COMM_PERC.Text = "0.00"
            txt_grp_name.Text = ""
            TXT_DATE.Tag = 0
            txt_slip.Tag = 0
            flx_entry.Tag = 0
            gpbx_main.Tag = ""
            CcoItem.Tag = 0
            'Reading data
            AC_YEAR = pacyear
            AC_DT_FROM = validator.GetCompanyPediodStart(COMPANY_ID, _CONN, 0, "")
            _accountToDate = validator.GetCompanyPediodEnd(COMPANY_ID, _CONN, 0, "")
            ' Same order as LoadMe: the controls and lists are loaded before the combos and
            ' text boxes are filled from the dispatch.
            If InitializeCtrls() Then
                If RefreshALLists() Then
                    TXT_CUSTOMER.Text = pCustName
                    TXT_CUSTOMER.Tag = CInt(pCustmerid)
                    TXT_SUPPLIER.Text = pSuppName
                    TXT_SUPPLIER.Tag = CInt(pSuppID)
                    ' The company combo is matched by name. Its Tag keeps the id used by later
                    ' queries.
                    _COMNFUNC.SetComboSelectedIndex(CMB_CUST_COMPANY, pCoName, False)
                    CMB_CUST_COMPANY.Tag = CInt(pCoID)
                    TXT_DATE.Value = CDate(pDisDate).ToString("dd/MM/yyyy")
                    ' The voucher number comes from recdtrn_ag, limited to positive numbers of
                    ' this menu type and company. MENU_TYPE and COMPANY_ID must therefore be
                    ' set before this line.
                    VoucherNumberEdit.Text = _SERVICES.GetMaxNo("recdtrn_ag", "voucherno", "voucherno>0 and mnutype=" & MENU_TYPE & " and companyid=" & COMPANY_ID, Nothing)
                    ' The slip number and group details are loaded after the voucher number,
                    ' once the company and supplier are known.
                    GenerateSlip() '===slip no generate
                    SetSupplierGrp(pSuppID) '== grp name and address
                    ' Runs only after the customer and supplier Tags are set above, because
                    ' the bill search filters on those ids and on COMPANY_ID.
                    SetBillData(pBillID, billno) '== sales bill no
                    loaded = True
                Else
                    CloseMe()
                    Me.Close()
                End If
            Else
                CloseMe()
                Me.Close()
            End If
        Catch ex As Exception
            loaded = False
            XtraMessageBox.Show("[SetPaymentForRGPaid]" & vbNewLine _
                                & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return loaded
    End Function
    Private Sub SetSupplierGrp(ByVal Suppid As Integer)
        Dim sTable As New DataTable
        Dim sqlstr As String = ""
        Try
            ' The supplier's group is found by joining accountmaster to itself on AcGrpID. In
            ' MySQL, CONCAT returns NULL if any part is NULL, so one missing field turns the
            ' whole address or phone into a single space.
            sqlstr = "SELECT  ifnull(acgrp.AcName,space(1)) as grpname," _
                     & "ifnull(concat(acgrp.`AcFlatNo`,' ',acgrp.AcStreetRd,' ',acgrp.`AcOthers`,' ',acgrp.CityName),space(1)) as grpadd," _
                     & " ifnull(concat(acgrp.`AcPhone`,' ',acgrp.`mobile`),space(1)) as grpphone" _
                     & " FROM  `accountmaster` left join `accountmaster` acgrp ON (`accountmaster`.AcGrpID = acgrp.TrnasID)" _
                     & " WHERE  (`accountmaster`.TrnasID = " & Suppid & ");"
            sTable = _SERVICES.ExecuteQuery(sqlstr, _CONN).Tables(0)
            ' If no supplier row is found, both group labels are cleared.
            If sTable.Rows.Count > 0 Then
                txt_grp_name.Text = sTable.Rows(0)("grpname")
                ' Shown as "address | phone".
                txt_sgp.Text = sTable.Rows(0)("grpadd") & " | " & sTable.Rows(0)("grpphone")
            Else
                txt_grp_name.Text = ""
                txt_sgp.Text = ""
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetPaymentForRGPaid]" & vbNewLine _
                                & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            sTable.Dispose()
        End Try

    End Sub
    Private Sub SetBillData(ByVal pBillid As Integer, ByVal pbillno As String)
        Dim tableS As New DataTable
        Try
            '1. check if the bill billid if not 0 thn load the bill data
            If pBillid <> 0 Then
                ' The row is added before the search. It stays in the grid even when no single
                ' bill matches or the user declines.
                Dim newrowindex As Integer = InsertRowAtLast(False)   'BREAKED AND PLEASE DONT SET CELL FOCUS TO BILL NO THAT MUST BE ON QTY.  CELL 
                tableS = SearchBillAG(pbillno, Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), COMPANY_ID, _CONN)
                ' Only an exact single match is loaded. Zero or several matches leave the new
                ' row unfilled.
                If tableS.Rows.Count = 1 Then
                    If Val(tableS.Rows(0)("UPD")) = 1 Then
                        ' No is the default button, so pressing Enter does not continue with a
                        ' bill marked UPD = 1.
                        If XtraMessageBox.Show("Referred bill already cleared." + vbNewLine + "Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                    If Not LoadBillInf(tableS, newrowindex) Then
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SetBillData]" & vbNewLine _
                                & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            tableS.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first grid row whose trid is 0, that is, a row not yet saved. Row 0 is the
    ''' header, so 0 also means no such row was found or an error occurred.
    ''' </summary>
    Private Function GetLoadedVhRow() As Integer
        Dim loadedvhrowindex As Integer = 0
        Try
            With flx_entry
                If .Rows.Count > 1 Then
                    For i = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                            loadedvhrowindex = i
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
        End Try
        Return loadedvhrowindex
    End Function

End Class
