' Rebuilds the add/less ledger postings of bills for the chosen menus and companies. xShow fills
' the menu and company check lists and opens the form. F5 or Check runs CheckData, which loads one
' row per bill with its ledger totals into _DATATBLE and enables Update only when rows came back.
' Update then walks that table: for each bill with a positive gross amount it deletes the bill's
' garretra rows with alcode above zero and saves them again through _Services. One connection is
' opened in the constructor and closed in CloseMe, and _UPDATING blocks closing while the loop
' runs.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.ControlBindings
Imports GARRETRA.Common.mSTANDARD.enumFIELDDATATYPE
Imports DevExpress.XtraEditors

Public Class UpdateLedger
    ''' <summary>
    ''' Built from the database name; supplies the connection string and the clearing data, and
    ''' saves each ledger transaction.
    ''' </summary>
    Dim _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Every query and command in the form runs on this connection; only CloseMe closes it.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _COMMON As GARRETRA.Common.comfunc
    Dim _validator As GARRETRA.Validators.verify
    Dim _CompanyID As Integer = 0
    Dim _CTRLBIND As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Filled by CheckData and read by UpdateData; Update is enabled only after a Check that found
    ''' rows.
    ''' </summary>
    Dim _DATATBLE As DataTable
    Dim _USERID As Integer
    ''' <summary>
    ''' True only while UpdateData runs, so FormClosing can cancel a close in that time.
    ''' </summary>
    Dim _UPDATING As Boolean = False

    ''' <summary>
    ''' If the connection fails to open, the error is shown and CloseMe disposes the form, so xShow
    ''' then exits on IsDisposed instead of showing it.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMMON = New GARRETRA.Common.comfunc
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Company and user are stored before SetCtrls because the check lists are filled with them;
    ''' the form is then shown modally over the parent.
    ''' </summary>
    Sub xShow(ByVal parant As Form, ByVal companyid As Integer, ByVal userid As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Update Ledger"
        _CompanyID = companyid
        _USERID = userid
        SetCtrls()
        ShowDialog(parant)
    End Sub

    ''' <summary>
    ''' Resets progress and labels and disables Update, so nothing can be posted until a Check has
    ''' loaded bills.
    ''' </summary>
    Private Sub SetCtrls()
        PBAR.EditValue = 0
        LBL_MSG.Text = ""
        LBL_COUNTER.Text = ""
        BTN_UPDATE.Enabled = False
        _CTRLBIND.SetMenuCheckedCmbList(CMB_MENUS, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.LEDGER, _USERID, False, False)
        _CTRLBIND.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, 0, "", False, True, "")
    End Sub

#Region "Closing Me"
    ''' <summary>
    ''' Connection closing sits in Finally, so it runs even if disposing throws; any other error
    ''' here is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            If Not IsNothing(_DATATBLE) Then
                _DATATBLE.Dispose()
            End If
            _validator = Nothing
            _COMMON = Nothing
            _CTRLBIND = Nothing
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Every way of closing the form goes through CloseMe, so the connection is released.
    ''' Closing is refused while an update is running.
    ''' </summary>
    Private Sub xtraDelTrans_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _UPDATING Then
            e.Cancel = True
            Exit Sub
        End If
        CloseMe()
    End Sub
#End Region

    Private Sub frmDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        SendKeys.Send("{HOME}")
    End Sub

    ''' <summary>
    ''' Enter (character code 13) is turned into Tab, moving focus to the next control.
    ''' </summary>
    Private Sub frmDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

#Region "Key"
    ''' <summary>
    ''' Function keys pressed without Ctrl, Shift or Alt act as the buttons: F5 Check, F8 Update, F9
    ''' Close.
    ''' </summary>
    Private Sub xtraDelTrans_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.Control = False And
        e.Shift = False And e.Alt = False) And e.KeyCode = Keys.F5 Then
            BTN_CHECK.PerformClick()
        End If
        If (e.Control = False And
        e.Shift = False And e.Alt = False) And e.KeyCode = Keys.F8 Then
            BTN_UPDATE.PerformClick()
        End If
        If (e.Control = False And
        e.Shift = False And e.Alt = False) And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Both a menu and a company must be ticked; otherwise a warning is shown and focus goes to the
    ''' empty list, and Update keeps its state.
    ''' </summary>
    Private Sub BTN_CHECK_Click(sender As Object, e As EventArgs) Handles BTN_CHECK.Click
        If CMB_MENUS.Text.Trim.Length > 0 Then
            If CMB_COMPANY.Text.Trim.Length > 0 Then
                BTN_UPDATE.Enabled = CheckData()
            Else
                XtraMessageBox.Show("Select Company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                CMB_COMPANY.Select()
            End If
        Else
            XtraMessageBox.Show("Select Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            CMB_MENUS.Select()
        End If
    End Sub

    ''' <summary>
    ''' Loads one row per bill, grouped on billmaster.trnasid, with its garretra rows left-joined on
    ''' bill, menu type and company. party_amt nets debit minus credit only over the bill party's
    ''' own rows with alcode 0, so add/less rows do not change it. sngl_post becomes '0' when the
    ''' menu has no input design.
    ''' </summary>
    Private Function CheckData() As Boolean
        Dim _RET As Boolean = False
        Dim _SQL As String = ""
        Try
            _DATATBLE = New DataTable
            ' Bills are ordered by company, then by bill number left-padded to 15 with zeros, so
            ' "9" sorts before "10" instead of after it.
            _SQL = "select billmaster.trnasid as id,billmaster.bill as bno,billmaster.netamount as bamt,billmaster.voucherno as vno,billmaster.actrnasid as party,billmaster.coid,billmaster.menutype as mnutype,billmaster.billdate,billmaster.paydays,billmaster.brokercode as broker,billmaster.eptid,sum(if(garretra.actrnasid=billmaster.actrnasid and garretra.alcode=0,garretra.dramount-garretra.cramount,0)) as party_amt,sum(garretra.dramount) as ac_dr,sum(garretra.cramount) as ac_cr,sum(garretra.dramount)-sum(garretra.cramount) as ac_amt,ifnull(inputdesign_master.singlepost,'0') as sngl_post,companymaster.coname from billmaster left join garretra on (garretra.billid=billmaster.trnasid and garretra.menutype=billmaster.menutype and garretra.companyid=billmaster.coid) left join menumaster on (menumaster.menutype=billmaster.menutype) left join inputdesign_master on (inputdesign_master.trnasid=menumaster.templateid) left join companymaster on (companymaster.trnasid=billmaster.coid) where billmaster.menutype in (" & CMB_MENUS.EditValue & ") and billmaster.coid in (" & CMB_COMPANY.EditValue & ") " & "group by billmaster.trnasid order by billmaster.coid,lpad(billmaster.bill,15,'0');"
            _DATATBLE = _COMMON.GetData(_SQL, _CONN, False)
            If _DATATBLE.Rows.Count > 0 Then
                LBL_MSG.Text = "Total " & _DATATBLE.Rows.Count.ToString & " entrie(s) found."
                _RET = True
            Else
                LBL_MSG.Text = "There is no data."
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CheckData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_DATATBLE) Then _DATATBLE.Dispose()
        End Try
        Return _RET
    End Function

    ''' <summary>
    ''' The confirmation defaults to No, and the success message appears only when UpdateData
    ''' returned true.
    ''' </summary>
    Private Sub BTN_UPDATE_Click(sender As Object, e As EventArgs) Handles BTN_UPDATE.Click
        If XtraMessageBox.Show("Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If UpdateData() Then
                XtraMessageBox.Show("Update process successfully finished.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Check and Update are disabled for the whole run and the progress bar's maximum is the bill
    ''' count. Any exception stops the loop, shows the error and returns false. Bills handled before
    ''' the failure keep their changes, because each command runs on its own.
    ''' </summary>
    Private Function UpdateData() As Boolean
        Dim _RET As Boolean = False
        Dim _SQL As String = ""
        Dim _DATA As New DataTable
        Dim _counter As Integer = 0
        Dim _billid As Integer = 0
        Dim _GrossAmount As Double = 0.0
        Dim _NetAmount As Double = 0.0
        Dim _SinglePost As Boolean = False
        Dim _BILLEXTRACTS As New DataTable
        Try
            _UPDATING = True
            BTN_UPDATE.Enabled = False
            BTN_CHECK.Enabled = False
            Me.Refresh()
            CMB_MENUS.Select()
            PBAR.EditValue = 0
            PBAR.Properties.Maximum = _DATATBLE.Rows.Count
            For Each row As DataRow In _DATATBLE.Rows
                _counter += 1
                LBL_MSG.Text = "Processing Invoice " & row("bno") & " of " & row("coname")
                LBL_COUNTER.Text = _counter.ToString & "/" & _DATATBLE.Rows.Count.ToString
                _billid = CInt(Val(row("id")))
                ' Any non-zero sngl_post turns single posting on for this bill.
                If Val(row("sngl_post")) = 0 Then
                    _SinglePost = False
                Else
                    _SinglePost = True
                End If
                ' Bills whose btrans lines sum to zero or less, or that have none, get a warning
                ' and keep their ledger untouched; the loop goes on to the next bill.
                _GrossAmount = GetGrossAmount(_billid)
                If _GrossAmount > 0 Then
                    _BILLEXTRACTS = GetAddLess(_billid)
                    ' The bill's add/less postings are made again, as the entry pads post them on save.
                    Using _CMD As New MySqlCommand("delete from garretra where (billid=@billid) and (menutype=@menutype) and (companyid=@coid) and (alcode>0);", _CONN)
                        _CMD.Parameters.AddWithValue("@billid", _billid)
                        _CMD.Parameters.AddWithValue("@menutype", row("mnutype"))
                        _CMD.Parameters.AddWithValue("@coid", row("coid"))
                        _CMD.ExecuteNonQuery()
                    End Using
                    ' The clearing string is split on ";": part 0 is parsed as a date and parts 1
                    ' and 2 are passed on, so fewer than three parts throws and ends the run.
                    Dim _Clearing() As String = _Services.GetGARRETRAClearingData(_billid, CInt(row("coid")), _CONN, CInt(row("mnutype"))).Split(";")
                    For Each brow As DataRow In _BILLEXTRACTS.Rows
                        ' A line ticked "post in account" goes between the party and its add/less
                        ' account (brokerage to the bill's broker): an add kind on the party's side
                        ' of the bill (debit on a sale, credit on a purchase), any other on the
                        ' other side; with single posting a line calculated with the bill is one row.
                        If Val(brow("altransid")) > 0 And Val(brow("postinaccount")) = 1 Then
                            Dim _ACCOUNT As Integer = CInt(Val(brow("actransid")))
                            ' A party_amt of zero counts as the debit side. Example: party_amt 500
                            ' keeps debit for an "ADD" line, while a behaviour outside both lists,
                            ' such as "DISC", falls to Case Else and posts with the party on
                            ' credit.
                            Dim _PARTYDEBIT As Boolean = Val(row("party_amt")) >= 0
                            Select Case brow("behavior").ToString.ToUpper
                                Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "GCESS", "TCS"
                                Case "BROK"
                                    ' Brokerage is posted to the bill's broker account instead of
                                    ' the line's own account.
                                    _ACCOUNT = CInt(Val(row("broker")))
                                    _PARTYDEBIT = Not _PARTYDEBIT
                                Case Else
                                    _PARTYDEBIT = Not _PARTYDEBIT
                            End Select
                            ' VB concatenation turns a null calwithbill into "", which is not "0",
                            ' so such a line also counts as one row when single posting is on.
                            Dim _ONEROW As Boolean = _SinglePost And ("" & brow("calwithbill")) <> "0"
                            ' Lines with no account, or brokerage on a bill with no broker, are
                            ' skipped.
                            If _ACCOUNT > 0 Then
                                ' The year label takes the last eight characters of the database
                                ' name and puts a hyphen after the fourth, so a name ending
                                ' "ABCDEFGH" gives "ABCD-EFGH". The one-row choice is passed both
                                ' as a flag and as 1 or 0.
                                _Services.SaveGARRETRATransaction(CInt(row("vno")), _billid, row("bno").ToString, CInt(row("party")), _ACCOUNT, CInt(row("coid")), CInt(row("mnutype")), CDate(row("billdate")), Val(brow("amount")), CInt(Val(row("paydays"))), "", New Date(1979, 5, 26), 0, 0, 0, "Add/Less Entry of Bill " & row("bno").ToString, _Clearing(2), _USERID, _Clearing(1), Date.Parse(_Clearing(0)), "0",
                                                                  CInt(brow("altransid")), Val(brow("rateamount")), Val(brow("onamount")), CInt(Val(row("broker"))), CInt(Val(row("eptid"))), Strings.Right(_CONN.Database, 8).Insert(4, "-"), _PARTYDEBIT, _CONN, 0, _ONEROW, IIf(_ONEROW, 1, 0), False, 0, "", "BILL")
                            End If
                        End If
                    Next
                Else
                    XtraMessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' The bar steps for every bill, skipped ones included, and DoEvents lets the
                ' labels repaint during the loop.
                PBAR.PerformStep()
                Application.DoEvents()
            Next
            _RET = True
        Catch ex As Exception
            _RET = False
            XtraMessageBox.Show("[UpdateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_DATA) Then _DATA.Dispose()
            If Not IsNothing(_BILLEXTRACTS) Then _BILLEXTRACTS.Dispose()
            ' Whatever the outcome, Update is left disabled, so another Check is needed before a
            ' second run.
            BTN_UPDATE.Enabled = False
            BTN_CHECK.Enabled = True
            _UPDATING = False
            PBAR.EditValue = 0
            LBL_MSG.Text = ""
            LBL_COUNTER.Text = ""
            Me.Refresh()
            CMB_MENUS.Select()
        End Try
        Return _RET
    End Function

    ''' <summary>
    ''' Sums the bill's btrans amounts. A bill with no lines, or a failed query, returns 0, which
    ''' UpdateData reports as an invalid gross amount.
    ''' </summary>
    Private Function GetGrossAmount(ByVal billid As Integer) As Double
        Dim _RET As Double = 0.0
        Dim _SQL As String = ""
        Dim _DATA As New DataTable
        Try
            _SQL = "select sum(btrans.amount) as amt from btrans where (btrans.billtransid=" & billid & ") group by btrans.billtransid;"
            _DATA = _COMMON.GetData(_SQL, _CONN, False)
            If _DATA.Rows.Count > 0 Then
                _RET = Val(_DATA.Rows(0)("amt"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetGrossAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_DATA) Then _DATA.Dispose()
        End Try
        Return _RET
    End Function
    ''' <summary>
    ''' Returns the bill's add/less lines in trnasid order, so postings are saved in entry order. On
    ''' error it returns the table made at the start, which has no rows, so the bill gets no new
    ''' postings after the delete.
    ''' </summary>
    Private Function GetAddLess(ByVal billid As Integer) As DataTable
        Dim _SQL As String = ""
        Dim _DATA As New DataTable
        Try
            _SQL = "select * from bill_add_less_trans where (bill_add_less_trans.billtransid=" & billid & ") order by bill_add_less_trans.trnasid;"
            _DATA = _COMMON.GetData(_SQL, _CONN, False)
        Catch ex As Exception
            XtraMessageBox.Show("[GetGrossAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_DATA) Then _DATA.Dispose()
        End Try
        Return _DATA
    End Function

End Class
