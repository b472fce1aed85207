' Implements a modal account lookup form backed by a MySQL connection. The constructor stores the
' connection and creates the helper objects. xShow must then be called: it resets every input,
' builds the ledger grids, enables controls according to the requested account type, and blocks in
' ShowDialog. Once the dialog closes it returns whatever table the form left in _dTble. The ledger
' grid and its totals grid share the column indexes held in flxLCol, so their columns line up.
Imports GARRETRA.Common
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient

Partial Public Class xtraLister
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents ssManager As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' The connection is stored before InitializeComponent runs. The customer and selected-account
    ''' ids start at 0 until xShow supplies real values.
    ''' </summary>
    Public Sub New(pCONN As MySqlConnection, ShowGSTUpdate As Boolean)
        _CONN = pCONN
        ' This call is required by the designer.
        InitializeComponent()
        _COMNFUNC = New GARRETRA.Common.comfunc
        _Services = New RaldaDor.Services.Fetch("defaultsas")
        _Validator = New Validators.verify
        _comndataserver = New DataSaver
        _CNFGREADER = New GARRETRA.Core.ConfigReader()
        _CustomerID = 0
        _selacid = 0
        _ShowGSTUpdate = ShowGSTUpdate
    End Sub

    ''' <summary>
    ''' Each call resets the form's fields and controls before the form is shown, so one instance
    ''' can be opened again with different arguments.
    ''' </summary>
    Public Function xShow(parant As Form, pSearchText As String, ByVal AccountTypes As Common.Enumerations.ACCOUNTTYPES, pSelAcID As Int32, pCOMPANYID As Integer, Optional ShowAddNew As Boolean = True, Optional pCustomerID As Int32 = 0) As DataTable
        _AccountTypes = AccountTypes
        _selacid = pSelAcID
        _COMPANYID = pCOMPANYID
        _CustomerID = pCustomerID
        ' The checkbox's Tag carries the customer id, so the id stays with that control.
        CHK_ALL_AC.Tag = pCustomerID
        ' Group-wise customer mode is on only when the config value parses to exactly 1. A missing
        ' tag falls back to the default 0, which leaves the mode off.
        _CustomerGroupWise = Val(_CNFGREADER.GetTagValue(Enumerations.ConfigTags.EnableGroupApplicableCustomer, _CONN, 0)) = 1
        CMB_FIELDS.SelectedIndex = 0
        btnOK.Enabled = False
        tabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        tabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
        tabCtrl.TabStop = False
        'clear
        lblpGrpAdd.Text = ""
        cmbState.Tag = 0
        cmbCompany.Tag = 0
        txtAcGroups.Tag = 0
        lblAcCode.Tag = 0
        lblAcGrp.Tag = ""
        cmbAcGroupNew.Tag = 0
        lblAcGrpName.Tag = ""
        cmbGrpType.SelectedIndex = 2
        ' The add-new button is hidden here as part of the reset, then set again from ShowAddNew
        ' after the account-type switch.
        btnaddNew.Visible = False
        btnSave.Enabled = False
        lblCompany.Enabled = False
        cmbCompany.Enabled = False
        CHK_COMM.Enabled = False
        lblTranpo.Enabled = False
        cmbTranpo.Enabled = False
        btnAcgrpSave.Enabled = False
        lblLedgerMsg.Visible = False
        CHK_COMN_LEDGER.Checked = True
        TXT_BROK_PERC.Text = "0.00"
        CHK_ALL_AC.Checked = False
        CHK_ALL_AC.Visible = False

        'new
        InitializeGrd()
        _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

        ' Customers keep the company and transport selectors disabled. Debtors/creditors and
        ' salesmen enable them. Suppliers show the all-accounts checkbox, enable commission, and
        ' prefill brokerage with 2.00. Bank keeps the reset defaults set above.
        Select Case _AccountTypes
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Customers
                grpCtrl.Text = "Search Accounts"
                lblCompany.Enabled = False
                cmbCompany.Enabled = False
                lblTranpo.Enabled = False
                cmbTranpo.Enabled = False
                CHK_COMM.Enabled = False
                TXT_BROK_PERC.Enabled = False
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.DebtorsAndCreditors
                grpCtrl.Text = "Search Cutomers"
                lblCompany.Enabled = True
                cmbCompany.Enabled = True
                lblTranpo.Enabled = True
                cmbTranpo.Enabled = True
                CHK_COMM.Enabled = False
                TXT_BROK_PERC.Enabled = False
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.SaleMen
                grpCtrl.Text = "Search Sale Man"
                lblCompany.Enabled = True
                cmbCompany.Enabled = True
                lblTranpo.Enabled = True
                cmbTranpo.Enabled = True
                CHK_COMM.Enabled = False
                TXT_BROK_PERC.Enabled = False
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Suppliers
                CHK_ALL_AC.Visible = True
                grpCtrl.Text = "Search Suppliers"
                CHK_COMM.Enabled = True
                TXT_BROK_PERC.Enabled = True
                TXT_BROK_PERC.Text = "2.00"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Bank
        End Select
        btnaddNew.Visible = ShowAddNew
        btnaddNew.Enabled = ShowAddNew
        lblMessage.Text = ""
        Me.Size = New Size(1000, 391)
        txtSearch.Text = pSearchText.Trim
        ' ShowDialog blocks until the form closes, so _dTble is read only after the user has
        ' finished with it.
        Me.ShowDialog(parant)
        Return _dTble
    End Function
    Private Sub InitializeGrd()
        Try
            ' These indexes fix each column's position. Both grids and every later Cols(...)
            ' lookup depend on them matching 0 to 8.
            With flxLCol
                .Company = 0
                .Date = 1
                .VoucherNo = 2
                .BillNo = 3
                .REFAC = 4
                .DRAMT = 5
                .CRAMT = 6
                .Balance = 7
                .REMK = 8
            End With

            With flxLedger
                .Styles.Normal.Border.Color = Color.LightGray
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 9
                .Cols.Fixed = 0

                .Cols(flxLCol.Company).Caption = "COM"
                .Cols(flxLCol.Date).Caption = "DATE"
                .Cols(flxLCol.VoucherNo).Caption = "VHNO"
                .Cols(flxLCol.BillNo).Caption = "BIL/CHQ."
                .Cols(flxLCol.REFAC).Caption = "REFERENCE"
                .Cols(flxLCol.DRAMT).Caption = "DEBIT"
                .Cols(flxLCol.CRAMT).Caption = "CREDIT"
                .Cols(flxLCol.Balance).Caption = "BALANCE"
                .Cols(flxLCol.REMK).Caption = "REMARK"

                .Cols(flxLCol.Company).Width = 45
                .Cols(flxLCol.Date).Width = 77
                .Cols(flxLCol.VoucherNo).Width = 60
                .Cols(flxLCol.BillNo).Width = 70
                .Cols(flxLCol.REFAC).Width = 100
                .Cols(flxLCol.DRAMT).Width = 90
                .Cols(flxLCol.CRAMT).Width = 90
                .Cols(flxLCol.Balance).Width = 100
                .Cols(flxLCol.REMK).Width = 150

                .Cols(flxLCol.BillNo).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

                ' The totals grid copies the ledger's column count and widths, so its totals sit
                ' under the matching ledger columns.
                flxTotal.Rows.Count = 1
                flxTotal.Rows.Fixed = 1
                flxTotal.Cols.Count = .Cols.Count
                flxTotal.Cols.Fixed = 0
                Dim totWd As Int32 = 0
                ' Adds the widths of the visible columns, skipping the reference column, which
                ' receives the leftover space. With all nine visible the sum is
                ' 45+77+60+70+90+90+100+150 = 682.
                For i As Int32 = 0 To .Cols.Count - 1
                    flxTotal.Cols(i).Width = .Cols(i).Width
                    If .Cols(i).Visible Then
                        If Not i = flxLCol.REFAC Then
                            totWd = totWd + .Cols(i).Width
                        End If
                    End If
                Next

                ' The reference column stretches to fill each grid's own width, less a 20-pixel
                ' margin. For a 1000-pixel grid this gives 1000-682-20 = 298. A grid narrower than
                ' 702 pixels would produce a negative width.
                .Cols(flxLCol.REFAC).Width = Me.flxLedger.Width - totWd - 20
                flxTotal.Cols(flxLCol.REFAC).Width = Me.flxTotal.Width - totWd - 20
            End With
        Catch ex As Exception
            ' Errors are reported with the method name and are not rethrown, so the form still
            ' opens with whatever grid layout was completed.
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeGrd]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
