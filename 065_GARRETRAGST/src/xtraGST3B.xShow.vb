' Drives a GSTR-3B screen that runs on one MySQL connection, opened by the constructor for the
' named database and shared by every later query. xShow attaches the form to an MDI parent and
' stores the company, year and user. It then runs SetCtrls to fill the combos, set the default
' date range and lay out two C1FlexGrid grids, each with a disabled totals grid beneath it. The
' Load button validates both dates, loads ledger balances and their total, and sets the JV button
' caption from the JV state. Column widths are recomputed after showing and on every resize.
' CloseMe releases helpers, charts, the form and the connection.
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Structures
Imports RaldaDor
Imports GARRETRA.Validators
Imports DevExpress.Charts.Model
Imports DevExpress.Utils.Extensions

Partial Public Class xtraGST3B
    Inherits DevExpress.XtraEditors.XtraForm


    Private _MenuType As Integer = 505
    Private _OnAmtBal As Double = 0
    Private _IgstBal As Double = 0
    Private _CgstBal As Double = 0
    Private _SgstBal As Double = 0
    Private _CessBal As Double = 0
    Private _GstBal As Double = 0

    ''' <summary>
    ''' Report layouts are read from a GSTR3B folder under the application directory; SetCtrls loads
    ''' them only when that folder exists.
    ''' </summary>
    Private _ReportPath As String = My.Application.Info.DirectoryPath & "\Reports\GSTR3B"
    Private _ReportTag As Integer = -3694
    ''' <summary>
    ''' Company period bounds kept as dd/MM/yyyy text; both stay empty until SetCtrls fills them.
    ''' </summary>
    Private _COFromDate As String = ""
    Private _COToDate As String = ""


    ''' <summary>
    ''' Builds the helpers and opens the connection before any company is known; company, year and
    ''' user stay at zero and empty until xShow supplies them.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _JVGenerated = False

        _Companyid = 0
        _AcYear = ""
        _UserID = 0
        _Verify = New verify
        _ComFunc = New comfunc
        _CtrlBinding = New ControlBindings
        _Services = New Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' A failed open shows the error text and then runs CloseMe, which disposes the form and
        ' its helpers.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Company, year and user are stored before SetCtrls runs, because SetCtrls queries the period
    ''' and account lists by _Companyid.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer, ByVal acyear As String, ByVal userid As Integer)
        Me.MdiParent = parant
        Me.Text = "GSTR-3B"
        _Companyid = companyid
        _AcYear = acyear
        _UserID = userid
        If SetCtrls() = True Then
            Me.Show()
            ' Widths are computed after Show so that each grid's Width comes from the shown
            ' layout.
            SetGridColumWidth()
            TXT_DT_FROM.Select()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every setup step completes; any exception shows a tagged message and
    ''' returns False, which makes xShow close the form.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Try
            SimpleLabelItem2.Text = " "
            ' The same period bounds are read again further down as date values for the pickers;
            ' here they are kept as text.
            _COFromDate = _Verify.GetCompanyPediodStart(_Companyid, _CONN, 0, "").ToString("dd/MM/yyyy")
            _COToDate = _Verify.GetCompanyPediodEnd(_Companyid, _CONN, 0, "").ToString("dd/MM/yyyy")

            If System.IO.Directory.Exists(_ReportPath) Then
                Call _ComFunc.LoadLayouts(CMB_LAYOUT, _ReportPath, CMB_LAYOUT.Text, True, False, 0, Nothing, False)
            End If
            ' JV and 3B buttons stay disabled until BTN_LOAD_Click completes a successful load.
            BTN_GENJV.Enabled = False
            BTN_FORM3B.Enabled = False
            PBAR.EditValue = 0


            CMB_FILTER.SelectedIndex = 0
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
            TXT_DT_FROM.Value = _Verify.GetCompanyPediodStart(_Companyid, _CONN, 0, "")
            TXT_DT_TO.Value = _Verify.GetCompanyPediodEnd(_Companyid, _CONN, 0, "")

            _CtrlBinding.SetCompanyCmbList(CMB_COMP, _CONN, _Companyid, "")
            _CtrlBinding.SetAccountCheckedComboList(CMB_GSTPAYAC, ACCOUNTTYPES.None, _Companyid, _CONN, True)

            ' Column index map for the balance grid: account 0, debit 1, credit 2, balance 3 and a
            ' hidden id 4, matching the five columns set below.
            With _flxBal
                .ac = 0
                .dr = 1
                .cr = 2
                .bal = 3
                .id = 4
            End With
            With FLX_GSTBAL
                Call _ComFunc.SetGridApperance(FLX_GSTBAL, C1.Win.C1FlexGrid.SelectionModeEnum.Row, False, False, False, False)
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                ' One fixed header row and no data rows, so the grid starts empty.
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 5
                ' No fixed columns, so the account column scrolls and selects like the others.
                .Cols.Fixed = 0
                .Cols(_flxBal.ac).Caption = "ACCOUNT"
                .Cols(_flxBal.dr).Caption = "DEBIT"
                .Cols(_flxBal.cr).Caption = "CREDIT"
                .Cols(_flxBal.bal).Caption = "BALANCE"
                .Cols(_flxBal.id).Caption = "ID"

                .Cols(_flxBal.id).Visible = False

                .Cols(_flxBal.ac).Width = 120
                .Cols(_flxBal.dr).Width = 120
                .Cols(_flxBal.cr).Width = 120
                .Cols(_flxBal.bal).Width = 120


                .Cols(_flxBal.dr).DataType = GetType(Double)
                .Cols(_flxBal.cr).DataType = GetType(Double)
                .Cols(_flxBal.bal).DataType = GetType(Double)

                .Cols(_flxBal.dr).Format = "0.00"
                .Cols(_flxBal.cr).Format = "0.00"
                .Cols(_flxBal.bal).Format = "0.00"

            End With
            ' The totals grid is disabled so it cannot be selected or edited. Its column count
            ' matches the main grid because SetGridColumWidth copies settings index by index.
            With FLX_GSTBAL_TOT
                .Enabled = False
                Call _ComFunc.SetGridApperance(FLX_GSTBAL_TOT, C1.Win.C1FlexGrid.SelectionModeEnum.Row, False, False, False, False)
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = FLX_GSTBAL.Cols.Count
            End With

            ' Indexes 0 to 16 give seventeen positions, which matches the Cols.Count of 17 set on
            ' FLX_3B.
            With _flx3B
                .ac = 0
                .gstperc = 1
                .accvlue = 2
                .igst = 3
                .cgst = 4
                .sgst = 5
                .cess = 6
                .totgst = 7

                .headtype = 8
                .gstin = 9
                .lglname = 10

                .year = 11
                .period = 12

                .coname = 13
                .blockname = 14
                .id = 15
                .menutype = 16
            End With

            ' Account text plus six numeric money columns are shown; all other columns carry data
            ' but are hidden further down.
            With FLX_3B
                Call _ComFunc.SetGridApperance(FLX_3B, C1.Win.C1FlexGrid.SelectionModeEnum.Row, False, False, False, False)
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 17
                .Cols.Fixed = 0
                .Cols(_flx3B.ac).Caption = "ACCOUNT"
                .Cols(_flx3B.accvlue).Caption = "ASS.VALUE"
                .Cols(_flx3B.gstperc).Caption = "GST %"
                .Cols(_flx3B.igst).Caption = "IGST"
                .Cols(_flx3B.cgst).Caption = "CGST"
                .Cols(_flx3B.sgst).Caption = "SGST"
                .Cols(_flx3B.cess).Caption = "CESS"

                .Cols(_flx3B.totgst).Caption = "TOT. GST"

                .Cols(_flx3B.headtype).Caption = "HEADTYPE"
                .Cols(_flx3B.gstin).Caption = "GSTIN"
                .Cols(_flx3B.lglname).Caption = "LGLNAME"

                .Cols(_flx3B.year).Caption = "YEAR"
                .Cols(_flx3B.period).Caption = "MONTH"

                .Cols(_flx3B.coname).Caption = "CONAME"
                .Cols(_flx3B.blockname).Caption = "BLOCKNAME"
                .Cols(_flx3B.id).Caption = "ID"
                .Cols(_flx3B.menutype).Caption = "MENUTYPE"

                .Cols(_flx3B.accvlue).Width = 120
                .Cols(_flx3B.gstperc).Width = 55
                .Cols(_flx3B.igst).Width = 110
                .Cols(_flx3B.cgst).Width = 110
                .Cols(_flx3B.sgst).Width = 110
                .Cols(_flx3B.cess).Width = 90


                .Cols(_flx3B.totgst).Width = 110

                .Cols(_flx3B.accvlue).DataType = GetType(Double)
                .Cols(_flx3B.gstperc).DataType = GetType(Double)
                .Cols(_flx3B.igst).DataType = GetType(Double)
                .Cols(_flx3B.cgst).DataType = GetType(Double)
                .Cols(_flx3B.sgst).DataType = GetType(Double)
                .Cols(_flx3B.cess).DataType = GetType(Double)

                .Cols(_flx3B.totgst).DataType = GetType(Double)


                .Cols(_flx3B.accvlue).Format = "0.00"
                .Cols(_flx3B.gstperc).Format = "0.00"
                .Cols(_flx3B.igst).Format = "0.00"
                .Cols(_flx3B.cgst).Format = "0.00"
                .Cols(_flx3B.sgst).Format = "0.00"
                .Cols(_flx3B.cess).Format = "0.00"

                .Cols(_flx3B.totgst).Format = "0.00"

                ' Hides GST % and columns 8 to 16, so the visible columns are account, assessable
                ' value, IGST, CGST, SGST, CESS and total GST.
                .Cols(_flx3B.gstperc).Visible = False
                .Cols(_flx3B.headtype).Visible = False
                .Cols(_flx3B.gstin).Visible = False
                .Cols(_flx3B.lglname).Visible = False
                .Cols(_flx3B.year).Visible = False
                .Cols(_flx3B.period).Visible = False
                .Cols(_flx3B.coname).Visible = False
                .Cols(_flx3B.blockname).Visible = False
                .Cols(_flx3B.id).Visible = False
                .Cols(_flx3B.menutype).Visible = False

            End With
            With FLX_3B_TOT
                .Enabled = False
                Call _ComFunc.SetGridApperance(FLX_3B_TOT, C1.Win.C1FlexGrid.SelectionModeEnum.Row, False, False, False, False)
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = FLX_3B.Cols.Count
            End With

            ' Applied to the whole form once every grid has its columns, so the shared appearance
            ' reaches all four grids.
            _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            SetCtrls = True
        Catch ex As Exception
            SetCtrls = False
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Gives the account column whatever width the other visible columns leave. For the balance
    ''' grid, debit, credit and balance take 120 each, 360 in all; a grid 700 wide gives the account
    ''' column 700 - 360 - 20 = 320.
    ''' </summary>
    Private Sub SetGridColumWidth()
        Dim wd As Integer = 0
        Try
            With FLX_GSTBAL
                For n = 0 To .Cols.Count - 1
                    If (.Cols(n).Visible) Then
                        ' Hidden columns are skipped, so the hidden id width does not reduce the
                        ' account column.
                        If n <> _flxBal.ac Then
                            wd += .Cols(n).Width
                        End If
                    End If
                Next
                .Cols(_flxBal.ac).Width = .Width - wd - 20
            End With
            ' Copies visibility, type, format and width column by column, so totals line up under
            ' the main grid; this relies on the equal column counts set in SetCtrls.
            With FLX_GSTBAL_TOT
                For n = 0 To .Cols.Count - 1
                    .Cols(n).Visible = FLX_GSTBAL.Cols(n).Visible
                    .Cols(n).DataType = FLX_GSTBAL.Cols(n).DataType
                    .Cols(n).Format = FLX_GSTBAL.Cols(n).Format
                    .Cols(n).Width = FLX_GSTBAL.Cols(n).Width
                Next
            End With


            ' Reset so the 3B grid sum does not include the balance grid's widths.
            wd = 0
            ' Visible non-account widths are 120 + 110 + 110 + 110 + 90 + 110 = 650, and hidden
            ' GST % is left out; a grid 1000 wide gives the account column 1000 - 650 - 20 = 330.
            With FLX_3B
                For n = 0 To .Cols.Count - 1
                    If (.Cols(n).Visible) Then
                        If n <> _flx3B.ac Then
                            wd += .Cols(n).Width
                        End If
                    End If
                Next
                .Cols(_flx3B.ac).Width = .Width - wd - 20
            End With
            With FLX_3B_TOT
                For n = 0 To .Cols.Count - 1
                    .Cols(n).Visible = FLX_3B.Cols(n).Visible
                    .Cols(n).DataType = FLX_3B.Cols(n).DataType
                    .Cols(n).Format = FLX_3B.Cols(n).Format
                    .Cols(n).Width = FLX_3B.Cols(n).Width
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGridColumWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs from FormClosing and from setup failure. Helpers are released, charts are disposed and
    ''' the form is disposed; any exception is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _CtrlBinding = Nothing
            _ComFunc = Nothing
            _Verify = Nothing
            If IsNothing(CHART_IN) = False Then
                CHART_IN.Dispose()
            End If
            If IsNothing(CHART_OUT) = False Then
                CHART_OUT.Dispose()
            End If

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Sits in Finally so the connection is closed even if disposal throws; the open-state
            ' check means a repeated call does not close it again.
            If IsNothing(_CONN) = False Then If _CONN.State = ConnectionState.Open Then _CONN.Close()
        End Try
    End Sub
    Private Sub xtraGSTMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Plain F5 loads, Ctrl+S generates the JV, F6 runs Form 3B, F9 closes and Esc goes back. Each
    ''' key is routed through PerformClick so the button's own handler does the work.
    ''' </summary>
    Private Sub xtraGSTDash_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then
                BTN_LOAD.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                BTN_GENJV.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F6 Then
                BTN_FORM3B.PerformClick()
            End If
        End If

        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                BTN_BACK.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both dates are validated as text against the company. Because And is used rather than
    ''' AndAlso, the second validation runs even when the first fails.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        Dim FromDate As String
        Dim ToDate As String
        FromDate = TXT_DT_FROM.Text
        ToDate = TXT_DT_TO.Text
        If _Verify.ValidateTrasactionDate(FromDate, _Companyid, _CONN, 0, True, False, True) = True And _Verify.ValidateTrasactionDate(ToDate, _Companyid, _CONN, 0, True, False, True) = True Then
            ' When the load fails, the buttons and labels keep whatever state the previous load
            ' left.
            If LoadGSTLedgerBalance() = True Then
                SetGSTBalanceTotal()
                FLX_GSTBAL.Select()
                FLX_GSTBAL.Focus()
                BTN_FORM3B.Enabled = True
                BTN_GENJV.Enabled = True
                ' The JV state sets the status label, the button caption and the flag passed to
                ' GetTotalPayBalance; the payable total is shown with two decimals.
                If JVGenerated() = True Then
                    SimpleLabelItem2.Text = "JV generated"
                    BTN_GENJV.Text = "Remove JV [Ctrl+D]"
                    TXT_GST_PAY.Text = GetTotalPayBalance(False).ToString("0.00")
                Else
                    SimpleLabelItem2.Text = " "
                    BTN_GENJV.Text = "Generate JV [Ctrl+S]"
                    TXT_GST_PAY.Text = GetTotalPayBalance(True).ToString("0.00")
                End If
            End If
        Else
            ' An invalid date disables both action buttons and returns focus to the start date.
            BTN_FORM3B.Enabled = False
            BTN_GENJV.Enabled = False
            TXT_DT_FROM.Select()
            TXT_DT_FROM.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Widths are recomputed on every resize, so the account columns keep filling the spare width.
    ''' </summary>
    Private Sub xtraGSTDash_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetGridColumWidth()
    End Sub

    ''' <summary>
    ''' Changing the checked payable accounts recalculates the payable balance at once.
    ''' </summary>
    Private Sub CMB_GSTPAYAC_EditValueChanged(sender As Object, e As EventArgs) Handles CMB_GSTPAYAC.EditValueChanged

        SetGSTPayableBalance()
    End Sub
End Class
