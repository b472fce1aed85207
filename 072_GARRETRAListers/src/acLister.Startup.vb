' Sets up a modal account search dialog. The constructor stores the given MySQL connection and
' creates the helper objects. xShow records the caller's filters in fields, resets the controls,
' and titles the search group by account type. It then shows the form modally and returns _dTble
' once the dialog closes. InitializeGrd runs inside xShow before the grid appearance is applied,
' and builds a nine-column ledger grid plus a totals grid whose columns mirror it.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class acLister
    Inherits XtraForm

    ''' <summary>
    ''' The connection is only stored here, not opened. Customer ID, skip ID and group name start at
    ''' zero or empty until xShow overwrites them.
    ''' </summary>
    Public Sub New(ByVal pCONN As MySqlConnection)

        InitializeComponent()
        _CONN = pCONN

        _COMNFUNC = New GARRETRA.Common.comfunc
        _Services = New RaldaDor.Services.Fetch("defaultsas")
        _Validator = New verify
        _comndataserver = New Common.DataSaver
        _CNFGREADER = New GARRETRA.Core.ConfigReader
        _CustomerID = 0
        _skipacid = 0
        _ACGRPNAME = ""
    End Sub

    ''' <summary>
    ''' Blocks until the dialog closes, because ShowDialog is modal. It returns whatever _dTble
    ''' holds at that point. pSearchText must not be Nothing, since Trim is called on it.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal pSearchText As String, ByVal AccountTypes As Common.Enumerations.ACCOUNTTYPES, ByVal pSkipAcID As Integer, ByVal pCOMPANYID As Integer, Optional ByVal ShowAddNew As Boolean = True, Optional ByVal pCustomerID As Integer = 0, Optional ByVal ACGRPNAME As String = "") As DataTable
        _AccountTypes = AccountTypes
        _skipacid = pSkipAcID
        _COMPANYID = pCOMPANYID
        _CustomerID = pCustomerID
        BTN_SELECT.Enabled = False
        tabCtrl.ShowTabHeader = DefaultBoolean.False
        tabCtrl.ShowHeaderFocus = DefaultBoolean.False
        tabCtrl.TabStop = False
        lblpGrpAdd.Text = ""
        ' The Tag properties are reset to 0 or an empty string, so nothing from an earlier showing
        ' of this form carries over.
        cmbState.Tag = 0
        txtAcGroups.Tag = 0
        lblAcCode.Tag = 0
        lblAcGrp.Tag = ""
        cmbAcGroupNew.Tag = 0
        lblAcGrpName.Tag = ""
        ' Index 2 selects the third entry of the group type list.
        cmbGrpType.SelectedIndex = 2
        ' The add-new button is hidden during setup and only made visible after the Select Case,
        ' according to ShowAddNew.
        BTN_ADD_NEW.Visible = False
        btnSave.Enabled = False
        lblTranpo.Enabled = False
        cmbTranpo.Enabled = False
        btnAcgrpSave.Enabled = False
        CHK_COMN_LEDGER.Checked = False
        _ACGRPNAME = ACGRPNAME
        InitializeGrd()
        _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
        ' Account types not listed here keep the designer's caption. Only Debtor enables the
        ' Tranpo label and combo. Haste also hides the filter label and radio group.
        Select Case _AccountTypes
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Customer
                grpCtrl.Text = "Search Accounts"
                lblTranpo.Enabled = False
                cmbTranpo.Enabled = False
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Debtor
                grpCtrl.Text = "Search Debtor"
                lblTranpo.Enabled = True
                cmbTranpo.Enabled = True
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Creditor
                grpCtrl.Text = "Search Creditor"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Broker
                grpCtrl.Text = "Search Broker"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Jobber
                grpCtrl.Text = "Search Jobber"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Haste
                grpCtrl.Text = "Search Haste"
                LBL_SRC_FILTER.Visible = False
                RB_FILTER.Visible = False
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.DecRecType
                grpCtrl.Text = "Search Creditors or Debtors"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.CashBank
                grpCtrl.Text = "Search Cash or Bank"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.BSGAc
                grpCtrl.Text = "Search P & L Group Accounts"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.TDGAc
                grpCtrl.Text = "Search Trading Group Accounts"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.PLGAc
                grpCtrl.Text = "Search Balance Sheet Group Accounts"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.Student
                grpCtrl.Text = "Search Students"
        End Select
        BTN_ADD_NEW.Visible = ShowAddNew
        BTN_ADD_NEW.Enabled = ShowAddNew
        lblMessage.Text = ""
        txtSearch.Text = pSearchText.Trim
        ' The size is fixed before ShowDialog, so each opening starts at 900 by 503.
        Me.Size = New Size(900, 503)
        Me.ShowDialog(parant)
        Return _dTble
    End Function

    ''' <summary>
    ''' Lays out flxLedger and flxTotal. The reference column absorbs whatever width the other
    ''' columns leave.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            ' flxLCol maps each ledger column name to its index, 0 to 8. The captions and widths
            ' below go through it.
            With flxLCol
                .COM = 0
                .DT = 1
                .VHNO = 2
                .BIL = 3
                .REFAC = 4
                .DRAMT = 5
                .CRAMT = 6
                .BAL = 7
                .REMK = 8
            End With
            With flxLedger
                .Styles.Normal.Border.Color = System.Drawing.Color.LightGray
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 9
                .Cols.Fixed = 0
                .Cols(flxLCol.COM).Caption = "COM"
                .Cols(flxLCol.DT).Caption = "DATE"
                .Cols(flxLCol.VHNO).Caption = "VHNO"
                .Cols(flxLCol.BIL).Caption = "BIL/CHQ."
                .Cols(flxLCol.REFAC).Caption = "REFERENCE"
                .Cols(flxLCol.DRAMT).Caption = "DEBIT"
                .Cols(flxLCol.CRAMT).Caption = "CREDIT"
                .Cols(flxLCol.BAL).Caption = "BALANCE"
                .Cols(flxLCol.REMK).Caption = "REMARK"

                .Cols(flxLCol.COM).Width = 45
                .Cols(flxLCol.DT).Width = 77
                .Cols(flxLCol.VHNO).Width = 60
                .Cols(flxLCol.BIL).Width = 70
                .Cols(flxLCol.REFAC).Width = 100
                .Cols(flxLCol.DRAMT).Width = 90
                .Cols(flxLCol.CRAMT).Width = 90
                .Cols(flxLCol.BAL).Width = 100
                .Cols(flxLCol.REMK).Width = 150



                .Cols(flxLCol.BIL).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(flxLCol.REMK).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End With
            With flxTotal
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' The totals grid takes the same column count and widths, so totals sit under
                ' their matching ledger columns.
                .Cols.Count = flxLedger.Cols.Count
                .Cols.Fixed = 0
                Dim cn As Integer = 0
                ' Adds up the widths of the visible columns other than REFAC. With all nine
                ' visible, cn = 45+77+60+70+90+90+100+150 = 682.
                For i As Integer = 0 To flxLedger.Cols.Count - 1
                    .Cols(i).Width = flxLedger.Cols(i).Width
                    If flxLedger.Cols(i).Visible = True Then
                        If i <> flxLCol.REFAC Then
                            cn = cn + flxLedger.Cols(i).Width
                        End If
                    End If
                Next
                ' REFAC fills the remaining width, minus 20. For a grid 900 pixels wide that is
                ' 900 - 682 - 20 = 198.
                flxLedger.Cols(flxLCol.REFAC).Width = flxLedger.Width - cn - 20
                ' The totals REFAC width is computed from flxTotal's own width, using the same cn.
                .Cols(flxLCol.REFAC).Width = flxTotal.Width - cn - 20
            End With
        Catch ex As Exception
            ' Errors are shown with the method name as a prefix and are not rethrown, so xShow
            ' still goes on to open the dialog.
            XtraMessageBox.Show("[InitializeGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
