' Marks a previously recorded cheque as returned, working on one MySQL connection that the
' constructor opens and CloseMe closes. xShow either looks up a cheque number passed by the caller
' at once or waits for the user to search. Saving runs in a fixed order. First, every bill the
' cheque's slip settled is rebuilt from all other slips. Next, a journal is posted for the cheque
' amount and, when set, another for the bank charge. The slip is then flagged as returned, and the
' charge account and amount are stored in user settings as the next defaults. xShow reports True
' only when a save succeeds in voucher mode.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Public Class xrtaChequeReturn
    ''' <summary>
    ''' Supplies the connection string and runs every SQL statement in this form against _CONN.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The single connection shared by all queries, listers, the validator and the data saver. It
    ''' is opened in the constructor and closed in CloseMe.
    ''' </summary>
    Private _CONN As MySqlConnection

    Private _COMPANYID As Integer
    Private _USERID As Integer
    Private _ACYEAR As String
    Private _MENUTYPE As Integer
    ''' <summary>
    ''' Nonzero means the caller opened the form for one specific voucher. This changes how xShow
    ''' starts and how a successful save ends.
    ''' </summary>
    Private _VOUCHER As Integer
    Private _COMNFNC As GARRETRA.Common.comfunc
    Private _VALIDATOR As GARRETRA.Validators.verify
    ''' <summary>
    ''' Value returned by xShow. It becomes True only after a successful save when _VOUCHER is
    ''' nonzero, so plain mode always returns False.
    ''' </summary>
    Private _RETURN As Boolean

    Public Sub New(ByVal databasename As String)
        MyBase.New()

        'This call is required by the designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _RETURN = False
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMNFNC = New GARRETRA.Common.comfunc
        _VALIDATOR = New GARRETRA.Validators.verify
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' If the open fails, CloseMe disposes the form here, so the IsDisposed check in xShow
        ' returns False without showing anything.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Public Function xShow(parant As Form, CompanyID As Integer, UserID As Integer, ACYEAR As String, Optional MenuType As Integer = 0, Optional VoucherNo As Integer = 0, Optional CHQNO As String = "") As Boolean
        ' Guards against a form already disposed by a failed connection open in the constructor.
        If Me.IsDisposed Then Return _RETURN
        Me.Text = "Cheque Return"
        BTN_SAVE.Enabled = False
        _COMPANYID = CompanyID
        _USERID = UserID
        _ACYEAR = ACYEAR
        _VOUCHER = VoucherNo
        _MENUTYPE = MenuType
        TXT_DATE.Value = Now.Date
        ' The charge account, its id and the charge amount come from the settings last written by
        ' SaveData, so the previous choices carry over.
        TXT_BNK_CHRG_AC.Text = My.Settings.BCAC_NAME
        TXT_BNK_CHRG_AC.Tag = Val(My.Settings.BCAC_ID)
        TXT_RET_CHRGE.Text = Val(My.Settings.BC_CHG)

        ' Voucher mode searches the supplied cheque number straight away. If nothing is found, the
        ' form is closed without being shown and _RETURN stays False.
        If _VOUCHER <> 0 Then
            TXT_CHQNO.Text = CHQNO
            If SearchCheque() Then
                ' The cheque was fixed by the caller, so tabbing skips the cheque number box.
                TXT_CHQNO.TabStop = False
                Me.ShowDialog(parant)
            Else
                Me.Close()
            End If
        Else
            Me.ShowDialog(parant)
        End If

        Return _RETURN
    End Function
    ''' <summary>
    ''' Disposes the form and, in Finally, closes the connection if it is not already closed. The
    ''' connection therefore closes even if disposal throws; any exception from disposal is
    ''' swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _VALIDATOR = Nothing
            _COMNFNC = Nothing
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    Private Sub xrtaChequeReturn_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub xrtaChequeReturn_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 with no modifier clicks Close; Ctrl+S clicks Save.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
    End Sub
    Private Sub TXT_DATE_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DATE.KeyPress
        ' Enter in the date box moves focus on as Tab would.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub TXT_CHQNO_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_CHQNO.KeyPress
        ' Enter in the cheque number box runs the lookup; the Boolean result is not used here.
        If Asc(e.KeyChar) = Keys.Enter Then SearchCheque()
    End Sub

#Region "search cheque"
    ''' <summary>
    ''' Passes the typed cheque number to the cheque lister, which returns a table, and fills the
    ''' form from its first row. The ids go into Tags: the party id, the slip id in TXT_CHQNO.Tag
    ''' (used by every save step), the party bank id and the menu type. A Nothing table returns
    ''' False with no message; an empty table shows "doesn't exist" and returns False. Save is
    ''' enabled only after a row is loaded.
    ''' </summary>
    Private Function SearchCheque() As Boolean
        Dim RtnBln As Boolean = False
        Dim CHQN As String = TXT_CHQNO.Text
        Dim SqlStr As String = ""
        Dim _dt As New DataTable

        Try
            Dim chqLister As New GARRETRA.Listers.xtraChequeLister(_CONN)
            _dt = chqLister.xShow(Me.MdiParent, _COMPANYID, CHQN, 0, 0)
            If Not IsNothing(_dt) Then
                If _dt.Rows.Count > 0 Then
                    TXT_CHQNO.Text = _dt.Rows(0)("CHQNO")
                    TXT_CHQ_PARTY.Text = _dt.Rows(0)("PARTY")
                    TXT_CHQ_PARTY.Tag = Val(_dt.Rows(0)("PARTY_ID"))
                    TXT_CHQ_BANK.Text = _dt.Rows(0)("BANK")
                    ' The stored cheque date is reformatted as dd/MM/yyyy for display only.
                    TXT_CHQ_DT.Text = Date.Parse(_dt.Rows(0)("CHQDT")).ToString("dd/MM/yyyy")
                    TXT_CHQ_AMT.Text = Val(_dt.Rows(0)("CHQAMT")).ToString("0.00")
                    RBOPTION.Tag = Val(_dt.Rows(0)("MNUTYPE"))
                    TXT_CHQNO.Tag = Val(_dt.Rows(0)("VHID"))
                    TXT_PARTY_BNK.Text = _dt.Rows(0)("BOOK")
                    TXT_PARTY_BNK.Tag = Val(_dt.Rows(0)("BOOK_ID"))
                    ' Menu types 401 to 499 select option 0; any other value selects option 1,
                    ' which SaveData treats as a payment. For example, MNUTYPE 405 selects index
                    ' 0, so IsThisPayment is False; 520 selects index 1, so it is True.
                    Select Case RBOPTION.Tag
                        Case 401 To 499
                            RBOPTION.SelectedIndex = 0
                        Case Else
                            RBOPTION.SelectedIndex = 1
                    End Select
                    TXT_RET_CHRGE.SelectAll()
                    TXT_RET_CHRGE.Focus()
                    BTN_SAVE.Enabled = True
                    RtnBln = True
                Else
                    XtraMessageBox.Show("Cheque doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SearchCheque]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table can be disposed here because every value has already been copied into the
            ' controls.
            If Not IsNothing(_dt) Then _dt.Dispose()
        End Try
        Return RtnBln
    End Function
#End Region

    ''' <summary>
    ''' Picks the bank charge account from the cash/bank account lister. A letter opens the lister
    ''' seeded with that letter, and Space opens it seeded with the current text. Enter opens it
    ''' only when no account id is set yet. Each branch then tabs on. A Nothing result leaves the
    ''' previous account in place.
    ''' </summary>
    Private Sub TXT_BOOK_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_BNK_CHRG_AC.KeyPress
        ' Upper-casing lets lower-case letters fall in the Keys.A to Keys.Z range (65 to 90). For
        ' example, "b" becomes "B", which is 66, and opens the lister.
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case Keys.A To Keys.Z
                e.Handled = True
                Dim bnkLister As New GARRETRA.Listers.acLister(_CONN)
                Dim _dt As DataTable = bnkLister.xShow(Me.MdiParent, e.KeyChar, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CASHBANK, 0, _COMPANYID, False, 0, "")
                If Not IsNothing(_dt) Then
                    TXT_BNK_CHRG_AC.Text = _dt.Rows(0)("PARTY")
                    TXT_BNK_CHRG_AC.Tag = _dt.Rows(0)("P_ID")
                End If
                bnkLister.Dispose()
                SendKeys.Send("{TAB}")
            Case Keys.Space
                e.Handled = True
                Dim bnkLister As New GARRETRA.Listers.acLister(_CONN)
                Dim _dt As DataTable = bnkLister.xShow(Me.MdiParent, TXT_BNK_CHRG_AC.Text, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CASHBANK, 0, _COMPANYID, False, 0, "")
                If Not IsNothing(_dt) Then
                    TXT_BNK_CHRG_AC.Text = _dt.Rows(0)("PARTY")
                    TXT_BNK_CHRG_AC.Tag = _dt.Rows(0)("P_ID")
                End If
                bnkLister.Dispose()
                SendKeys.Send("{TAB}")
            Case Keys.Enter
                ' Enter with an account id already set just moves on without reopening the lister.
                If Val(TXT_BNK_CHRG_AC.Tag) = 0 Then
                    e.Handled = True
                    Dim bnkLister As New GARRETRA.Listers.acLister(_CONN)
                    Dim _dt As DataTable = bnkLister.xShow(Me.MdiParent, TXT_BNK_CHRG_AC.Text, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CASHBANK, 0, _COMPANYID, False, 0, "")
                    If Not IsNothing(_dt) Then
                        TXT_BNK_CHRG_AC.Text = _dt.Rows(0)("PARTY")
                        TXT_BNK_CHRG_AC.Tag = _dt.Rows(0)("P_ID")
                    End If
                    bnkLister.Dispose()
                End If
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    Private Sub TXT_BNK_CHRG_AC_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_BNK_CHRG_AC.KeyDown
        ' Delete clears both the name and the id. With an id of 0, Enter reopens the lister and
        ' SaveData skips the bank charge journal.
        If e.KeyCode = Keys.Delete Then
            TXT_BNK_CHRG_AC.Text = ""
            TXT_BNK_CHRG_AC.Tag = 0I
        End If
    End Sub
    ''' <summary>
    ''' Requires a loaded slip id, then repeats the transaction date check, then saves. In voucher
    ''' mode a success sets _RETURN and closes the form. Otherwise the user may clear the form for
    ''' another cheque.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SAVE.Click
        If Val(TXT_CHQNO.Tag) = 0 Then
            XtraMessageBox.Show("Cheque reference not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            TXT_CHQNO.SelectAll()
            TXT_CHQNO.Focus()
        Else
            ' This is the check that actually blocks saving; the Validating handler runs the same
            ' check but ignores the result.
            If Not _VALIDATOR.ValidateTrasactionDate(TXT_DATE.Text, _COMPANYID, _CONN, 0, True, False, True) Then Exit Sub
            If SaveData() Then
                If _VOUCHER <> 0 Then
                    _RETURN = True
                    Me.Close()
                Else
                    If XtraMessageBox.Show("This cheque has been returned successfully." & vbCrLf & "Do you have more cheques to return?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        ' Clears every looked-up value and id so the next save cannot reuse the
                        ' previous slip. The cheque number text is kept and selected for the next
                        ' search.
                        TXT_CHQ_PARTY.Text = ""
                        TXT_CHQ_PARTY.Tag = 0I
                        TXT_CHQ_BANK.Text = ""
                        TXT_CHQ_DT.Text = ""
                        TXT_CHQ_AMT.Text = "0.00"
                        TXT_PARTY_BNK.Text = ""
                        TXT_PARTY_BNK.Tag = 0I
                        RBOPTION.Tag = 0I
                        TXT_CHQNO.Tag = 0I
                        TXT_BNK_CHRG_AC.Text = ""
                        TXT_BNK_CHRG_AC.Tag = 0I
                        RBOPTION.SelectedIndex = 0
                        ' After a reset, the charge amount and account start empty rather than at
                        ' the saved defaults that xShow loads.
                        TXT_RET_CHRGE.Text = "0.00"
                        TXT_BNK_CHRG_AC.Text = ""
                        TXT_BNK_CHRG_AC.Tag = 0I
                        TXT_CHQNO.SelectAll()
                        TXT_CHQNO.Focus()
                        BTN_SAVE.Enabled = False
                    Else
                        Me.Close()
                    End If

                End If
            End If
        End If
    End Sub

#Region "Save data"
    ''' <summary>
    ''' Runs the return in order and stops at the first step that fails, returning False. The steps
    ''' are: reset the bills, post the return journal, optionally post the bank charge journal, flag
    ''' the slip and save the settings. Option index 1 means a payment cheque; index 0 means a
    ''' received one.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim rtnbln As Boolean = False
        Dim IsThisPayment As Boolean = False
        Dim SqlStr As String = ""

        Try
            IsThisPayment = (RBOPTION.SelectedIndex = 1)
            If ResetBillData(IsThisPayment) Then
                If SaveReturnJournalVoucher(Val(TXT_CHQNO.Tag), IsThisPayment) Then
                    ' The charge journal is posted only when the amount is above 0 and a charge
                    ' account id is set. Otherwise it is skipped without failing the save.
                    If Val(TXT_RET_CHRGE.Text) > 0 Then
                        If Val(TXT_BNK_CHRG_AC.Tag) <> 0 Then
                            If Not SaveJournalBankCharges(Val(TXT_CHQNO.Tag), IsThisPayment) Then
                                Exit Function
                            End If
                        End If
                    End If
                Else
                    Exit Function
                End If
                ' Flags the cheque's slip as returned once the journals are posted.
                SqlStr = "update recdtrn set CHQ_RET='1' where (TrnasID=" & Val(TXT_CHQNO.Tag) & "); commit;"
                _Services.ExecuteQuery(SqlStr, True, _CONN)

                ' Stored only after a successful return, so these become the defaults for the next
                ' xShow.
                My.Settings.BCAC_NAME = TXT_BNK_CHRG_AC.Text
                My.Settings.BCAC_ID = Val(TXT_BNK_CHRG_AC.Tag)
                My.Settings.BC_CHG = Val(TXT_RET_CHRGE.Text)
                My.Settings.Save()

                rtnbln = True
            End If

        Catch ex As Exception
            rtnbln = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return rtnbln
    End Function
    ''' <summary>
    ''' Reads this slip's lines that point at a bill (BillID not 0, TypeID 0) and rebuilds each bill
    ''' through UpdateBillData. It returns False at the first bill that fails. A slip with no such
    ''' lines returns True.
    ''' </summary>
    Private Function ResetBillData(ByVal IsThisPayment As Boolean) As Boolean
        Dim rtnbln As Boolean = False
        Dim _dt As New DataTable
        Dim SqlStr As String = ""
        Dim VoucherID As Integer = Val(TXT_CHQNO.Tag)
        Dim BillID As Integer = 0
        Dim _RECD_DT As Date = CDate("1979/05/26")
        Dim _RECD_VH As Integer = 0
        Dim _RECD_CHQ As String = ""
        Dim _BREMARK As String = ""
        Dim _RECD_AMT As Double = 0
        Dim _RG_AMT As Double = 0

        Try
            SqlStr = "select * from recdtrn_trans where (BillID<>0) and (TypeID=0) and (SlipID=" & VoucherID & ");"
            _dt = _Services.ExecuteQuery(SqlStr, _CONN).Tables(0)
            For Each dr As DataRow In _dt.Rows
                BillID = Val(dr("BILLID"))
                If Not UpdateBillData(VoucherID, BillID, IsThisPayment) Then
                    Exit Function
                End If
            Next
            rtnbln = True
        Catch ex As Exception
            rtnbln = False
            XtraMessageBox.Show("[ResetBillData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _dt.Dispose()
        End Try
        Return rtnbln
    End Function
    ''' <summary>
    ''' Rewrites one bill as if the returned slip had never been applied. Totals, last date,
    ''' voucher, cheque and remark are all taken from other slips only. It returns True only if both
    ''' the billmaster update and the garretra update succeed.
    ''' </summary>
    Private Function UpdateBillData(ByVal VHID As Integer, ByVal BILLID As Integer, ByVal IsThisPayment As Boolean) As Boolean
        Dim rtnbln As Boolean = False
        Dim _dt As New DataTable
        Dim SqlStr As String = ""
        Dim ITYPE As Integer = -1
        Dim RECD_DT As String = "1979/05/26"
        Dim RECD_VH As Integer = 0
        Dim RECD_CHQ As String = ""
        Dim BREMARK As String = ""
        Dim _RECD_AMT As Double = 0
        Dim _RG_AMT As Double = 0
        Dim _SITYPE As Integer = 0
        Try
            ' Line type -1 is used for a receipt and -2 for a payment; the totals and the
            ' latest-slip lookup are filtered on it.
            If IsThisPayment Then ITYPE = -2
            ' This received or paid total excludes VHID, so the returned cheque's amount drops out
            ' of the bill.
            _RECD_AMT = GetSavedTotalPayment(VHID, BILLID, ITYPE)
            _RG_AMT = GetSavedTotalRG(VHID, BILLID)
            SqlStr = "SELECT `recdtrn`.VoucherNo as RECD_VH,`recdtrn`.CHQ_NO AS RECD_CHQ,recdtrn_trans.BillOrChqDate AS RECD_DT, recdtrn_trans.bremark as BREMARK,billmaster.MenuType FROM recdtrn_trans INNER JOIN `recdtrn` ON (recdtrn_trans.SlipID = recdtrn.TrnasID) INNER JOIN billmaster ON (billmaster.TrnasID = recdtrn_trans.BillID) WHERE (recdtrn_trans.SlipID<>" & _
                    VHID & ") and (recdtrn_trans.BillID =" & _
                    BILLID & ") AND (recdtrn_trans.TypeID=" & _
                    ITYPE & ") ORDER BY recdtrn_trans.BillOrChqDate DESC LIMIT 1;"
            _dt = _Services.ExecuteQuery(SqlStr, _CONN).Tables(0)
            ' With no other slip, the date stays 1979/05/26, the voucher stays 0 and the cheque
            ' and remark stay empty. _SITYPE is then read from the bill itself.
            If _dt.Rows.Count > 0 Then
                ' The date is rewritten as yyyy/MM/dd to suit the SQL literal built below.
                RECD_DT = Date.Parse(_dt.Rows(0)("RECD_DT")).ToString("yyyy/MM/dd")
                RECD_VH = _dt.Rows(0)("RECD_VH")
                RECD_CHQ = _dt.Rows(0)("RECD_CHQ")
                BREMARK = _dt.Rows(0)("BREMARK")
                _SITYPE = _dt.Rows(0)("MenuType")
            Else
                _dt = _Services.ExecuteQuery("select MenuType from billmaster where (TrnasID=" & BILLID & ");", _CONN).Tables(0)
                If _dt.Rows.Count > 0 Then _SITYPE = _dt.Rows(0)("MenuType")
            End If
            ' Text values are escaped with MySqlHelper; numeric values are concatenated as they
            ' are. UPD is reset to 0 and CHQ_RET set to 1 on the bill.
            SqlStr = "UPDATE BILLMASTER SET RECPAYAMOUNT=" & _
                _RECD_AMT & ",RECD_DT='" & _
                RECD_DT & "',RECD_VH=" & _
                RECD_VH & ",RECD_CHQ='" & _
                MySqlHelper.EscapeString(RECD_CHQ) & "',BREMARK='" & _
                MySqlHelper.EscapeString(BREMARK) & "',RG_AMT=" & _
                _RG_AMT & ",UPD='0',CHQ_RET='1' WHERE (TRNASID=" & _
                BILLID & "); COMMIT;"
            ' The garretra rows for this bill, menu type and company are marked untallied only
            ' after the bill update succeeds.
            If _Services.ExecuteQuery(SqlStr, True, _CONN) Then
                SqlStr = "update garretra set Tallied='0' where (BillID=" & _
                    BILLID & ") and (MenuType=" & _
                    _SITYPE & ") and (CompanyID=" & _
                    _COMPANYID & "); commit;"
                rtnbln = _Services.ExecuteQuery(SqlStr, True, _CONN)
            End If

        Catch ex As Exception
            rtnbln = False
            XtraMessageBox.Show("[UpdateBillData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _dt.Dispose()
        End Try
        Return rtnbln
    End Function
    ''' <summary>
    ''' Returns the absolute difference between debit and credit totals for the bill's lines of type
    ''' ITYPE on every slip except VHID. For example, other slips with debits of 1000 and credits of
    ''' 250 give 750. Because of the GROUP BY, no matching lines means no row, and 0 is returned. On
    ''' error a message is shown and 0 is returned.
    ''' </summary>
    Private Function GetSavedTotalPayment(ByVal VHID As Integer, ByVal BILLID As Integer, ITYPE As Integer) As Double
        Dim _Amt As Double = 0
        Dim SqlStr As String = ""
        Dim _dt As New DataTable
        Try
            SqlStr = "SELECT ifnull(abs(sum(recdtrn_trans.dramount)-sum(recdtrn_trans.cramount)),0) as RECDAMT FROM recdtrn_trans WHERE (recdtrn_trans.SlipID<>" & _
                    VHID & ") and (recdtrn_trans.BillID =" & _
                    BILLID & ") AND (recdtrn_trans.TypeID=" & _
                    ITYPE & ") group by recdtrn_trans.BillID;"
            _dt = _Services.ExecuteQuery(SqlStr, _CONN).Tables(0)
            If _dt.Rows.Count > 0 Then _Amt = Val(_dt.Rows(0)("RECDAMT"))
        Catch ex As Exception
            XtraMessageBox.Show("[GetSavedTotalPayment]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _dt.Dispose()
        End Try
        Return _Amt
    End Function
    ''' <summary>
    ''' Sums IntPerOrOnAmt over the bill's type 0 lines on every slip except VHID. For example,
    ''' lines of 50 and 25 give 75. No lines, or an error, returns 0.
    ''' </summary>
    Private Function GetSavedTotalRG(ByVal VHID As Integer, ByVal BILLID As Integer) As Double
        Dim _Amt As Double = 0
        Dim SqlStr As String = ""
        Dim _dt As New DataTable
        Try
            SqlStr = "SELECT ifnull(sum(recdtrn_trans.IntPerOrOnAmt),0) as RGAMT FROM recdtrn_trans WHERE (recdtrn_trans.SlipID<>" & _
                    VHID & ") and (recdtrn_trans.BillID =" & _
                    BILLID & ") AND (recdtrn_trans.TypeID=0) group by recdtrn_trans.BillID;"
            _dt = _Services.ExecuteQuery(SqlStr, _CONN).Tables(0)
            If _dt.Rows.Count > 0 Then _Amt = Val(_dt.Rows(0)("RGAMT"))
        Catch ex As Exception
            XtraMessageBox.Show("[GetSavedTotalRG]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _dt.Dispose()
        End Try
        Return _Amt
    End Function
    ''' <summary>
    ''' Posts the full cheque amount between the party bank account and the party. The reference is
    ''' the cheque number plus "(R)". TRCD is 1 for an issued cheque and 0 for a deposited one, and
    ''' the negative flag follows the payment flag. The local _VOUCHER hides the field, so 0 is
    ''' passed as the voucher number. Lines and the GARRETRA row are written only when the master id
    ''' is above 0.
    ''' </summary>
    Private Function SaveReturnJournalVoucher(ByVal VHID As Integer, ByVal IsThisPayment As Boolean) As Boolean
        Dim rtnbln As Boolean = False
        Dim _dsvr As New GARRETRA.Common.DataSaver
        Dim SMID As Long = 0
        ' This starting value is always replaced by the branch below.
        Dim TRCD As Integer = 1
        Dim _INEGATIVE As Boolean = False
        Dim _VOUCHER As Integer = 0

        Try
            If IsThisPayment Then
                TRCD = 1
            Else
                TRCD = 0
            End If
            _INEGATIVE = IsThisPayment
            ' The journal master is saved first; its returned id links both the transaction lines
            ' and the GARRETRA row.
            SMID = _dsvr.SaveJournalMaster(0, _VOUCHER, "", GARRETRA.Common.Enumerations._Menus.Journal, _COMPANYID, Date.Parse(TXT_DATE.Text), _USERID, 0, TXT_CHQNO.Text & "(R)", _CONN, 0, 0, "")
            If SMID > 0 Then
                If _dsvr.SaveJournaltransactions(SMID, TXT_REASON.Text.Trim.ToUpper, Val(TXT_PARTY_BNK.Tag), Val(TXT_CHQ_PARTY.Tag), TRCD, Val(TXT_CHQ_AMT.Text), 0, 0, 0, 0, 0, TXT_REASON.Text.Trim.ToUpper, _CONN, 0, 0, 1, "", 0, True, "") Then
                    rtnbln = _dsvr.SaveGARRETRA(SMID, _INEGATIVE, GARRETRA.Common.Enumerations._Menus.Journal, _VOUCHER, "", TXT_CHQNO.Text & "(R)", Val(TXT_PARTY_BNK.Tag), Val(TXT_CHQ_PARTY.Tag), 0, 0, 0, Val(TXT_CHQ_AMT.Text), _COMPANYID, Date.Parse(TXT_DATE.Text), 0, 0, TXT_REASON.Text.Trim.ToUpper, TXT_REASON.Text.Trim.ToUpper, _USERID, _ACYEAR, "", "1", _CONN, True, True, "", 2, "", 0, False)
                End If
            End If
        Catch ex As Exception
            rtnbln = False
            XtraMessageBox.Show("[SaveReturnJournalVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _dsvr = Nothing
        End Try
        Return rtnbln
    End Function
    ''' <summary>
    ''' Posts the return charge between the charge account and the party bank account, using the
    ''' same reference as the return journal. TRCD and the negative flag are the reverse of
    ''' SaveReturnJournalVoucher. For a payment, TRCD is 0 and the flag is False; for a deposit,
    ''' TRCD is 1 and the flag is True. The local _VOUCHER hides the field, so the voucher number
    ''' passed is 0.
    ''' </summary>
    Private Function SaveJournalBankCharges(ByVal VHID As Integer, ByVal IsThisPayment As Boolean) As Boolean
        Dim rtnbln As Boolean = False
        Dim _dsvr As New GARRETRA.Common.DataSaver
        Dim SMID As Long = 0
        Dim TRCD As Integer = 1
        Dim _INEGATIVE As Boolean = False
        Dim _VOUCHER As Integer = 0

        Try
            If IsThisPayment Then
                TRCD = 0
            Else
                TRCD = 1
            End If
            _INEGATIVE = Not (IsThisPayment)
            SMID = _dsvr.SaveJournalMaster(0, _VOUCHER, "", GARRETRA.Common.Enumerations._Menus.Journal, _COMPANYID, Date.Parse(TXT_DATE.Text), _USERID, 0, TXT_CHQNO.Text & "(R)", _CONN, 0, 0, "")
            ' As with the return journal, lines and the GARRETRA row are written only when the
            ' master id is above 0; otherwise False is returned.
            If SMID > 0 Then
                If _dsvr.SaveJournaltransactions(SMID, TXT_REASON.Text.Trim.ToUpper, Val(TXT_BNK_CHRG_AC.Tag), Val(TXT_PARTY_BNK.Tag), TRCD, Val(TXT_RET_CHRGE.Text), 0, 0, 0, 0, 0, TXT_REASON.Text.Trim.ToUpper, _CONN, 0, 0, 1, "", 0, True, "") Then
                    rtnbln = _dsvr.SaveGARRETRA(SMID, _INEGATIVE, GARRETRA.Common.Enumerations._Menus.Journal, _VOUCHER, "", TXT_CHQNO.Text & "(R)", Val(TXT_BNK_CHRG_AC.Tag), Val(TXT_PARTY_BNK.Tag), 0, 0, 0, Val(TXT_RET_CHRGE.Text), _COMPANYID, Date.Parse(TXT_DATE.Text), 0, 0, TXT_REASON.Text.Trim.ToUpper, TXT_REASON.Text.Trim.ToUpper, _USERID, _ACYEAR, "", "1", _CONN, True, True, "", 2, "", 0, False)
                End If
            End If
        Catch ex As Exception
            rtnbln = False
            XtraMessageBox.Show("[SaveJournalBankCharges]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _dsvr = Nothing
        End Try
        Return rtnbln
    End Function

#End Region

    ''' <summary>
    ''' Selects the whole charge amount on both entry and click, so typing replaces it.
    ''' </summary>
    Private Sub TXT_RET_CHRGE_Enter(sender As Object, e As EventArgs) Handles TXT_RET_CHRGE.Enter, TXT_RET_CHRGE.Click
        _COMNFNC.TextSelectAll(sender)
    End Sub

    ''' <summary>
    ''' The validator's result is not used and e.Cancel is never set, so focus can still leave the
    ''' date box. BTN_SAVE_Click repeats the check before saving.
    ''' </summary>
    Private Sub TXT_DATE_Validating(sender As Object, e As CancelEventArgs) Handles TXT_DATE.Validating
        _VALIDATOR.ValidateTrasactionDate(TXT_DATE.Text, _COMPANYID, _CONN, 0, True, False, True)
    End Sub
End Class
