' Prints a batch of stored vouchers or bills for one company, one report per matching record. The
' user picks a menu entry, a search mode (voucher-number range, date range or bill-number range)
' and a report layout. The constructor opens one MySQL connection that every query, layout load
' and print call reuses. xShow must run next: it sets the company and options and fills the combos
' before the form appears. Choosing a menu puts its id in CMB_MENU.Tag, which then drives the
' print options, the print model and the layout list; printing runs StartPrint, then GetData, then
' frmPreview.Print for each row.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Linq.Expressions
Imports DevExpress.Utils
Imports GARRETRA.Common
Imports GARRETRA.Core

Public Class xtrav2vPrint

    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Opened in the constructor and closed by CloseMe; every query, layout load and Print call in
    ''' the form borrows this one connection.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Kept in step with RB_PRINT_OPTN and passed to both LoadRepxLayouts and Print.
    ''' </summary>
    Private _PRINTOPTION As GARRETRA.Common.Enumerations.PRINTOPTION
    ''' <summary>
    ''' Derived from the menu id in LoadLayouts and left at 0 when the id falls in no range.
    ''' </summary>
    Private _PRINTMODEL As GARRETRA.Common.Enumerations.PRINTMODEL
    Private _COMPANYID As Integer
    ''' <summary>
    ''' Only its first three letters are checked, in SetCtrls, to pick the agency menu list.
    ''' </summary>
    Private _CONNATURE As String
    Private _COMNFNC As comfunc
    Private _appOption As Options.GetOption

    Public Sub New(databasename As String)
        InitializeComponent()
        ' The Tag holds the selected menu id; starting at 0 means StartPrint reports "Invalid
        ' Menu." until a menu has been chosen.
        CMB_MENU.Tag = 0
        _CONNATURE = ""
        _PRINTOPTION = -1
        _PRINTMODEL = 0
        _COMNFNC = New comfunc
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            ' After a failed open the error is shown and CloseMe disposes the form immediately.
            DevExpress.XtraEditors.XtraMessageBox.Show("[Create Connection]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Public Sub xShow(parant As Form, companyid As Integer, coNature As String, acYear As String)
        _COMPANYID = companyid
        _CONNATURE = coNature
        Me.Text = "Voucher to Voucher Print"
        ' The options object must exist before SetCtrls, which reads CO_SHOW_PRINT_DLG from it.
        _appOption = New Options.GetOption(companyid, acYear, _CONN, "defaultsas")
        ' The form is shown only when SetCtrls filled the menu list; otherwise it is disposed
        ' without appearing.
        If SetCtrls() Then
            Me.Show(parant)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the menu combo was filled, and False on an empty non-agency menu table or
    ''' any exception.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim _TF As Boolean = False
        Dim _DT2 As New DataTable
        ' Each label has the form "MenuDesc [ParantMenu]" and is upper-cased when added; the
        ' item's id is MenuType.
        Dim _SQL0 = "select MenuType,concat(MenuDesc,' [',ParantMenu,']') as MENU from menumaster order by MenuType,MenuDesc;"
        Try
            CMB_NO_COPIES.SelectedIndex = 0
            ' Setting index 0 raises cmbSearch_SelectedIndexChanged, which enables only the
            ' voucher-number boxes.
            cmbSearch.SelectedIndex = 0
            ' When the option is 1, LayoutControlItem8 is hidden; StartPrint matches this by
            ' passing Copies = -1 instead of the combo's count.
            If Val(_appOption.CO_SHOW_PRINT_DLG) = 1 Then
                LayoutControlItem8.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Else
                LayoutControlItem8.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
            DateFrom.EditValue = Now.Date
            DateTo.EditValue = Now.Date
            _DT2 = _Services.ExecuteQuery(_SQL0, _CONN).Tables(0)
            ' Any nature whose first three letters are "AGE", such as "AGENCY", gets the two fixed
            ' agency entries, 10001 and 3002, ahead of the table menus, so this branch succeeds
            ' even when the query returns no rows.
            If Mid(_CONNATURE.ToUpper, 1, 3) = "AGE" Then
                With CMB_MENU
                    .Properties.BeginUpdate()
                    .Properties.Items.Clear()
                    .Properties.Items.Add(New ItemData2("PURCHASE [AGENCY]", 10001))
                    .Properties.Items.Add(New ItemData2("PAYMENT [AGENCY]", 3002))
                    If _DT2.Rows.Count > 0 Then
                        For Each dr As DataRow In _DT2.Rows
                            .Properties.Items.Add(New ItemData2(dr("MENU").ToString.ToUpper, CInt(dr("MenuType"))))
                        Next
                    End If
                    .Properties.EndUpdate()
                    ' Selecting the first item raises CMB_MENU_SelectedIndexChanged, so the Tag,
                    ' print options and layouts are set before the form is shown.
                    .SelectedIndex = 0
                End With
                _TF = True
            Else
                If _DT2.Rows.Count > 0 Then
                    With CMB_MENU
                        .Properties.BeginUpdate()
                        .Properties.Items.Clear()
                        For Each dr2 As DataRow In _DT2.Rows
                            .Properties.Items.Add(New ItemData2(dr2("MENU").ToString.ToUpper, CInt(dr2("MenuType"))))
                        Next
                        .Properties.EndUpdate()
                        .SelectedIndex = 0
                    End With
                    _TF = True
                Else
                    ' With no menus, SetCtrls returns False and xShow disposes the form.
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            _TF = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _DT2.Dispose()
        End Try
        Return _TF
    End Function

    ''' <summary>
    ''' Runs both after a failed setup and on FormClosing. Any error during disposal is swallowed,
    ''' and the Finally block still closes the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            'CLOSE FORM
            _appOption = Nothing
            _COMNFNC = Nothing
            _Services = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                ' ConnectionState.Closed is 0, so the connection is closed from any other state.
                If _CONN.State <> 0 Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtrav2vPrint_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F9 with no modifiers closes the form and Ctrl+P prints, both by clicking the buttons so
        ' the same handlers run.
        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
        End If
        If e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.P Then
                BTN_PRINT.PerformClick()
            End If
        End If
    End Sub


    Private Sub xtrav2vPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub

    Private Sub TXT_VH_FROM_Enter(sender As Object, e As EventArgs) Handles TXT_VH_FROM.Enter, TXT_VH_TO.Enter
        ' Selecting all text on entry lets typing replace the old voucher number.
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub CMB_MENU_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_MENU.SelectedIndexChanged
        Dim _ID1 As ItemData2 = CMB_MENU.Properties.Items(CMB_MENU.SelectedIndex)
        ' The item's a value becomes the Tag, which later code reads through Val as the menu id.
        CMB_MENU.Tag = _ID1.a
        ' Menu ids 301 to 399 allow only the Voucher and Cheque options and default to Voucher;
        ' 401 to 499 allow Bank Slip and Voucher and default to Bank Slip; every other id allows
        ' only Default. Example: id 350 selects index 2, so _PRINTOPTION becomes VOUCHER.
        Select Case Val(CMB_MENU.Tag)
            Case 301 To 399
                RB_PRINT_OPTN.Properties.Items(0).Enabled = False
                RB_PRINT_OPTN.Properties.Items(1).Enabled = False
                RB_PRINT_OPTN.Properties.Items(2).Enabled = True
                RB_PRINT_OPTN.Properties.Items(3).Enabled = True
                ' Changing SelectedIndex raises RB_PRINT_OPTN_SelectedIndexChanged, which updates
                ' _PRINTOPTION before LoadLayouts reads it below.
                RB_PRINT_OPTN.SelectedIndex = 2
            Case 401 To 499
                RB_PRINT_OPTN.Properties.Items(0).Enabled = False
                RB_PRINT_OPTN.Properties.Items(1).Enabled = True
                RB_PRINT_OPTN.Properties.Items(2).Enabled = True
                RB_PRINT_OPTN.Properties.Items(3).Enabled = False
                RB_PRINT_OPTN.SelectedIndex = 1
            Case Else
                RB_PRINT_OPTN.Properties.Items(0).Enabled = True
                RB_PRINT_OPTN.Properties.Items(1).Enabled = False
                RB_PRINT_OPTN.Properties.Items(2).Enabled = False
                RB_PRINT_OPTN.Properties.Items(3).Enabled = False
                RB_PRINT_OPTN.SelectedIndex = 0
        End Select
        ' This must come after the option is set, because the layout list is filtered by both the
        ' model and _PRINTOPTION.
        LoadLayouts()
    End Sub

    ''' <summary>
    ''' Index 0 is Default and maps to -1, meaning no specific print option. Indexes 1 to 3 map to
    ''' BANKSLIP, VOUCHER and CHEQUE in that order (the Bank Slip, Voucher and Cheque Print
    ''' choices).
    ''' </summary>
    Private Sub RB_PRINT_OPTN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RB_PRINT_OPTN.SelectedIndexChanged
        Select Case RB_PRINT_OPTN.SelectedIndex
            Case 0
                _PRINTOPTION = -1
            Case 1
                _PRINTOPTION = Enumerations.PRINTOPTION.BANKSLIP
            Case 2
                _PRINTOPTION = Enumerations.PRINTOPTION.VOUCHER
            Case 3
                _PRINTOPTION = Enumerations.PRINTOPTION.CHEQUE
        End Select
    End Sub

    ''' <summary>
    ''' Maps the menu id to a print model by range. Ids outside every range, such as the agency
    ''' purchase entry 10001, get model 0. Example: a receipt menu 415 gives RECEIPTPRNT and 3002
    ''' gives AG_PAY_VHER.
    ''' </summary>
    Private Sub LoadLayouts()
        Dim _PRINTTYPE As Integer = Val(CMB_MENU.Tag)
        Select Case _PRINTTYPE
            Case 301 To 399
                _PRINTMODEL = Enumerations.PRINTMODEL.PAYMENTPRNT
            Case 401 To 499
                _PRINTMODEL = Enumerations.PRINTMODEL.RECEIPTPRNT
            Case 501 To 599
                _PRINTMODEL = Enumerations.PRINTMODEL.MULTI_JRNL_VH
            Case 601 To 699, 801 To 899
                _PRINTMODEL = Enumerations.PRINTMODEL.PURCHASERETURN
            Case 701 To 799, 901 To 999
                _PRINTMODEL = Enumerations.PRINTMODEL.SALESRETURN
            Case 2201 To 2299
                _PRINTMODEL = Enumerations.PRINTMODEL.PURCHASEINVOICE
            Case 3201 To 3299
                _PRINTMODEL = Enumerations.PRINTMODEL.INVOICE
            Case 4101 To 4199
                _PRINTMODEL = Enumerations.PRINTMODEL.MULTI_JRNL_VH
            Case 5201 To 5299
                _PRINTMODEL = Enumerations.PRINTMODEL.SALESRETURN
            Case 6101 To 6199
                _PRINTMODEL = Enumerations.PRINTMODEL.PURCHASERETURN
            Case 200001 To 200099
                _PRINTMODEL = Enumerations.PRINTMODEL.SALEORDER
            Case 3002
                _PRINTMODEL = Enumerations.PRINTMODEL.AG_PAY_VHER
            Case Else
                _PRINTMODEL = 0
        End Select
        ' The combo filled here supplies CMB_LAYOUTS.Text, which StartPrint and AgencyPaymentCall
        ' pass as the report layout.
        _COMNFNC.LoadRepxLayouts(CMB_LAYOUTS, RB_PRINT_OPTN, _PRINTMODEL, _PRINTTYPE, _COMPANYID, _CONN, _PRINTOPTION, "", True, False)
    End Sub

    ''' <summary>
    ''' Hides the form while printing and returns True only after every row has printed, or when the
    ''' agency path returns True. If any Print call returns False, Exit Try skips setting _TF, so
    ''' printing stops at that row and returns False with no message.
    ''' </summary>
    Private Function StartPrint() As Boolean
        Dim _TF As Boolean = False
        Dim Preview As frmPreview = Nothing
        Dim PrivewPrint As Boolean = False
        Dim _PRINTMENU As Integer = Val(CMB_MENU.Tag)
        Dim _DT As DataTable
        Dim _WHERE As String = ""
        Try
            BTN_PRINT.Visible = False
            Me.Visible = False
            ' DoEvents lets the hide repaint before the queries and printing run.
            Application.DoEvents()
            Select Case _PRINTMENU
                Case 3002
                    _TF = AgencyPaymentCall()
                    ' Menu 3002 prints through the agency path; the jump skips the generic loop,
                    ' so that path's result is what gets returned.
                    GoTo Last1
                Case Else
            End Select
            ' A Tag of 0, which also happens when no menu was selected, ends at the "Invalid
            ' Menu." message.
            If _PRINTMENU > 0 Then
                _DT = GetData(_PRINTMENU)
                If _DT.Rows.Count > 0 Then
                    For Each dr As DataRow In _DT.Rows
                        Application.DoEvents()
                        ' A new preview object is built for each row, so every report gets its own
                        ' settings.
                        Preview = New frmPreview(_Services.GetDBPrefix)
                        Preview.PrintPreview = PrivewPrint
                        If Val(_appOption.CO_SHOW_PRINT_DLG) = 1 Then
                            ' Copies = -1 goes with the option that hides the copies field in
                            ' SetCtrls.
                            Preview.Copies = -1
                        Else
                            Preview.Copies = Val(CMB_NO_COPIES.Text)
                        End If
                        Preview.CompanyID = _COMPANYID
                        Preview.PrinterName = ""
                        Preview.ReportLayout = CMB_LAYOUTS.Text
                        ' The AMT and ID columns come from the "amt" and "id" aliases in GetData;
                        ' DataTable column lookup ignores case, so the names match.
                        Preview.NetAmount = Val(dr("AMT"))
                        Preview.TransactionID = Val(dr("ID"))
                        Preview.ChallanNumbers = " "
                        If Not Preview.Print(Me.MdiParent, _PRINTMODEL, _PRINTOPTION, _CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then Exit Try
                        Preview = Nothing
                    Next
                    _TF = True
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There are no entries found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
Last1:
        Catch ex As Exception
            _TF = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[StartPrint]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restored in every outcome, including errors and the agency jump, so the form never
            ' stays hidden.
            BTN_PRINT.Visible = True
            Me.Visible = True
            Application.DoEvents()
            If Not IsNothing(_DT) Then _DT = Nothing
            If Not IsNothing(Preview) Then Preview.Dispose()
        End Try
        Return _TF
    End Function

    ''' <summary>
    ''' Prints a payment voucher for each agency row with a nonzero VHID and skips rows whose VHID
    ''' is 0. It returns True once any such row has been handled, and the result of each Print call
    ''' does not change that.
    ''' </summary>
    Private Function AgencyPaymentCall() As Boolean
        Dim _TF As Boolean = False
        Dim _DT As New DataTable
        Dim BILLID As Integer = 0
        Dim VHID As Integer = 0
        Dim Config As New ConfigReader
        Try
            _DT = GetData(3002)
            For Each dr As DataRow In _DT.Rows
                BILLID = Val(dr("BILLID"))
                VHID = Val(dr("VHID"))
                If VHID <> 0 Then
                    ' Configuration tag 35 is read once per row. A value of 0 selects the Print
                    ' call with model argument 18, and any other value selects the call with 60;
                    ' both pass BILLID and VHID.
                    If Val(Config.GetTagValue(35, _CONN, 0)) = 0 Then
                        Dim Preview As New frmPreview(_Services.GetDBPrefix)
                        Preview.BarCodeValue = ""
                        Preview.CompanyID = 0
                        Preview.PrintPreview = False
                        Preview.TransactionID = BILLID
                        Preview.NetAmount = 0
                        Preview.ReportLayout = CMB_LAYOUTS.Text
                        Preview.Copies = Val(CMB_NO_COPIES.Text)
                        Preview.InvoiceCaption = "PAYMENT VOUCHER"
                        Preview.PrinterName = ""
                        If Preview.Print(Me.MdiParent, 18, 1, _CONN, Nothing, "", 0, BILLID, VHID, False, "btrans", False) Then
                        End If
                    Else
                        Dim Preview As New frmPreview(_Services.GetDBPrefix)
                        Preview.BarCodeValue = ""
                        Preview.CompanyID = 0
                        Preview.PrintPreview = False
                        Preview.TransactionID = BILLID
                        Preview.NetAmount = 0
                        Preview.ReportLayout = CMB_LAYOUTS.Text
                        Preview.Copies = Val(CMB_NO_COPIES.Text)
                        Preview.InvoiceCaption = "PAYMENT VOUCHER"
                        Preview.PrinterName = ""
                        If Preview.Print(Me.MdiParent, 60, 1, _CONN, Nothing, "", 0, BILLID, VHID, False, "btrans", False) Then
                        End If
                    End If
                    _TF = True
                End If
            Next
        Catch ex As Exception
            _TF = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[AgencyPaymentCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Config = Nothing
            If Not IsNothing(_DT) Then _DT.Dispose()
        End Try
        Return _TF
    End Function

    ''' <summary>
    ''' Builds one query from the menu id: ids 301 to 499 read recdtrn, 3002 reads the agency
    ''' tables, and every other id reads billmaster. On any error it shows the message and returns
    ''' an empty table, which callers treat as no entries.
    ''' </summary>
    Private Function GetData(menuType As Integer) As DataTable
        Dim _GETDT As New DataTable
        Dim _WHERE As String = ""
        ' Val gives 0 for blank or non-numeric text, so an empty From box sends the recdtrn and
        ' agency queries to the date filter.
        Dim _DTEFROM As Integer = Val(TXT_VH_FROM.Text)
        Dim _DTETO As Integer = Val(TXT_VH_TO.Text)
        ' These lines run before the Try, so unparsable date text raises its error in the caller's
        ' handler. The dates are rewritten as yyyy/MM/dd for the SQL text.
        Dim _DTDFROM As String = Date.Parse(DateFrom.Text).ToString("yyyy/MM/dd")
        Dim _DTDTO As String = Date.Parse(DateTo.Text).ToString("yyyy/MM/dd")
        Try
            Select Case menuType
                ' For these ids the filter depends only on whether the voucher From value is above
                ' 0, not on cmbSearch. Example: From 12 and To 20 gives "voucherno between 12 and
                ' 20".
                Case 301 To 499
                    If _DTEFROM > 0 Then
                        _WHERE = "select distinct `recdtrn`.trnasid as id, `recdtrn`.amount as amt" & _
                                 " from `recdtrn`" & _
                                 " where (`recdtrn`.voucherno between " & _DTEFROM & " and " & _DTETO & ")" & _
                                 " and (`recdtrn`.mnutype = " & menuType & ")" & _
                                 " and (`recdtrn`.companyid = " & _COMPANYID & ")" & _
                                 " order by recdtrn.`voucherno`;"
                    Else
                        _WHERE = "select distinct `recdtrn`.trnasid as id, `recdtrn`.amount as amt" & _
                                 " from `recdtrn`" & _
                                 " where (`recdtrn`.TransDate between '" & _DTDFROM & "' and '" & _DTDTO & "')" & _
                                 " and (`recdtrn`.mnutype = " & menuType & ")" & _
                                 " and (`recdtrn`.companyid = " & _COMPANYID & ")" & _
                                 " order by recdtrn.`voucherno`;"
                    End If
                Case 3002
                    If _DTEFROM > 0 Then
                        ' billid is the broker column cast to an unsigned integer, and vhid is the
                        ' agency voucher's id; AgencyPaymentCall reads both.
                        _WHERE = "select distinct cast(recdtrn_trans_ag.broker as unsigned) as billid,recdtrn_ag.trnasid as vhid,recdtrn_ag.`amount` as amt" & _
                                 " from recdtrn_trans_ag inner join recdtrn_ag on (recdtrn_trans_ag.slipid = recdtrn_ag.trnasid)" & _
                                 " where (recdtrn_ag.voucherno between " & _DTEFROM & " and " & _DTETO & ")" & _
                                 " and (recdtrn_ag.mnutype = " & menuType & ")" & _
                                 " and (recdtrn_ag.companyid = " & _COMPANYID & ")" & _
                                 " order by recdtrn_ag.voucherno;"
                    Else
                        _WHERE = "select distinct cast(recdtrn_trans_ag.broker as unsigned) as billid,recdtrn_ag.trnasid as vhid,recdtrn_ag.`amount` as amt" & _
                                 " from recdtrn_trans_ag inner join recdtrn_ag on (recdtrn_trans_ag.slipid = recdtrn_ag.trnasid)" & _
                                 " where (recdtrn_ag.transdate between '" & _DTDFROM & "' and '" & _DTDTO & "')" & _
                                 " and (recdtrn_ag.mnutype = " & menuType & ")" & _
                                 " and (recdtrn_ag.companyid = " & _COMPANYID & ")" & _
                                 " order by recdtrn_ag.voucherno;"
                    End If
                Case Else
                    ' Only the billmaster menus follow the search mode: index 0 filters by voucher
                    ' number, index 1 by bill date, and any other index by bill number.
                    Select Case cmbSearch.SelectedIndex
                        Case 0
                            _WHERE = "select distinct `billmaster`.trnasid as id,`billmaster`.netamount as amt" & _
                                     " from `billmaster`" & _
                                     " where (`billmaster`.voucherno between " & _DTEFROM & " and " & _DTETO & ")" & _
                                     " and (`billmaster`.coid = " & _COMPANYID & ")" & _
                                     " and (`billmaster`.menutype = " & menuType & ")" & _
                                     " order by `billmaster`.voucherno;"
                        Case 1
                            _WHERE = "select distinct `billmaster`.trnasid as id,`billmaster`.netamount as amt" & _
                                     " from `billmaster`" & _
                                     " where (`billmaster`.billdate between '" & _DTDFROM & "' and '" & _DTDTO & "')" & _
                                     " and (`billmaster`.coid = " & _COMPANYID & ")" & _
                                     " and (`billmaster`.menutype = " & menuType & ")" & _
                                     " order by `billmaster`.voucherno;"
                        Case Else
                            ' Bill numbers are escaped before they are placed in the SQL. Ordering
                            ' by lpad to 20 zeros sorts numeric bill numbers by value: "9" becomes
                            ' 00000000000000000009 and sorts before 00000000000000000010 for "10".
                            _WHERE = "select distinct `billmaster`.trnasid as id,`billmaster`.netamount as amt" & _
                                     " from `billmaster`" & _
                                     " where (`billmaster`.Bill between '" & MySqlHelper.EscapeString(txtBillFrom.Text) & "' and '" & MySqlHelper.EscapeString(txtBillTo.Text) & "')" & _
                                     " and (`billmaster`.coid = " & _COMPANYID & ")" & _
                                     " and (`billmaster`.menutype = " & menuType & ")" & _
                                     " order by lpad(`billmaster`.Bill,20,'0');"
                    End Select
            End Select
            If _WHERE.Trim.Length > 0 Then
                ' Only the first table of the result set is used.
                _GETDT = _Services.ExecuteQuery(_WHERE, _CONN).Tables(0)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _GETDT
    End Function

    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click
        ' The finished message appears only when StartPrint returns True; failures have already
        ' shown their own message or stopped silently.
        If StartPrint() Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Voucher to Voucher Print finished.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Enables only the inputs for the chosen search mode and moves focus to the first one. For
    ''' menus 301 to 499 and 3002, GetData still chooses its filter from the voucher From value.
    ''' </summary>
    Private Sub cmbSearch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSearch.SelectedIndexChanged
        TXT_VH_FROM.Enabled = False
        TXT_VH_TO.Enabled = False
        DateFrom.Enabled = False
        DateTo.Enabled = False
        txtBillFrom.Enabled = False
        txtBillTo.Enabled = False
        Select Case cmbSearch.SelectedIndex
            Case 0
                TXT_VH_FROM.Enabled = True
                TXT_VH_TO.Enabled = True
                TXT_VH_FROM.Select()
            Case 1
                DateFrom.Enabled = True
                DateTo.Enabled = True
                DateFrom.Select()
            Case Else
                txtBillFrom.Enabled = True
                txtBillTo.Enabled = True
                txtBillFrom.Select()
        End Select
    End Sub
End Class
