' Lists one company's payment vouchers (menu types 301 to 399) in a grid so the user can move each
' one to another bank account, set its cheque number, date and print format, then save and print
' the cheques. ShowMe drives the setup: SetValues fixes the column indexes in _fcol, then
' LoadEntries, LoadBankAccounts and SetLayouts fill the grid and its editors, and a failure at any
' step closes the form. Editing events walk the cursor across the editable columns and propose
' cheque numbers and formats as banks change. BTN_SAVE_Click sends each checked row through
' UpdatePayments and then PrintCheque. Every query, update and print shares the one connection
' opened in the constructor.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Public Class xtraChqPrint
    ''' <summary>
    ''' Built from the database name; supplies the connection string, runs every query and update,
    ''' and gives the DB prefix used when printing.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and shared by all queries and the print call; CloseMe closes
    ''' it only when State is 1, the Open value.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _CompanyID, _UserID As Integer
    Private _COMNFNC As GARRETRA.Common.comfunc
    Private _CTRLBINDNG As GARRETRA.Common.ControlBindings
    Private _Validator As GARRETRA.Validators.verify
    Private _ids, _menutype, _coids As String

#Region "Flex Grid Column Structure"
    ''' <summary>
    ''' Maps each grid field to a column index. All members are 0 until SetValues assigns them, so
    ''' SetValues must run before any grid access.
    ''' </summary>
    Public Structure ColumnIndexes
        Dim Selected As Integer
        Dim Company As Integer
        Dim comid As Integer
        Dim VoucherNo As Integer
        Dim VoucherDate As Integer
        Dim VoucherId As Integer
        Dim cbank As Integer
        Dim cbankid As Integer
        Dim Amount As Integer
        Dim nbank As Integer
        Dim nbankid As Integer
        Dim ChequeDate As Integer
        Dim ChequeNo As Integer
        Dim layout As Integer
        Dim menutype As Integer
        Dim bnkbal As Integer
        Dim oldChdt As Integer
    End Structure
#End Region
    Private _fcol As ColumnIndexes
    ''' <summary>
    ''' Creates the helper objects before opening the connection; if the open fails, the error is
    ''' shown and CloseMe disposes the form.
    ''' </summary>
    Public Sub New(ByVal database As String)
        ' This call is required by the designer.
        InitializeComponent()
        _Validator = New GARRETRA.Validators.verify
        _COMNFNC = New GARRETRA.Common.comfunc
        _CTRLBINDNG = New GARRETRA.Common.ControlBindings
        _Services = New RaldaDor.Services.Fetch(database)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Can run more than once, from ShowMe's failure paths and again from FormClosing, so the
    ''' connection check sits in Finally and any exception from disposal is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Validator = Nothing
            _COMNFNC = Nothing
            _CTRLBINDNG = Nothing
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State = 1 Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Each setup step runs only if the previous one returned True, so the form is shown only when
    ''' the grid, the entries and the bank list all loaded. SetColWidth runs after Show so it reads
    ''' the grid's displayed width.
    ''' </summary>
    Public Sub ShowMe(ByVal parant As System.Windows.Forms.Form, ByVal CompanyID As Integer, ByVal UserID As Integer, Optional ByVal comids As String = "", Optional ByVal mnutypes As String = "", Optional ByVal ids As String = "")
        Me.MdiParent = parant
        Me.Text = "Payment Transfer to Bank"
        _CompanyID = CompanyID
        _UserID = UserID
        _ids = ids
        _menutype = mnutypes
        ' _coids receives the numeric company ID converted to a string.
        _coids = CompanyID
        If SetValues() = True Then
            If LoadEntries() = True Then
                If LoadBankAccounts() Then
                    SetLayouts()
                    Me.Show()
                    SetColWidth()
                    FLX.Col = _fcol.nbank
                Else
                    CloseMe()
                End If
            Else
                CloseMe()
            End If
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Assigns indices 0 to 16, matching the 17 columns, with one fixed header row and no fixed
    ''' columns. The grid order follows these values, not the structure's declaration order, so CHQ.
    ''' NO (12) comes before CHQ. DT (13).
    ''' </summary>
    Private Function SetValues() As Boolean
        SetValues = False
        Try
            With _fcol
                .Selected = 0 : .Company = 1 : .comid = 2 : .VoucherNo = 3 : .VoucherDate = 4 : .VoucherId = 5
                .cbank = 6 : .cbankid = 7 : .Amount = 8 : .nbank = 9 : .nbankid = 10 : .bnkbal = 11
                .ChequeNo = 12 : .ChequeDate = 13 : .layout = 14 : .menutype = 15 : .oldChdt = 16
            End With
            With FLX
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Count = 17 : .Cols.Fixed = 0
                .Cols(_fcol.Selected).Caption = "SEL" : .Cols(_fcol.Company).Caption = "COM" : .Cols(_fcol.comid).Caption = "comid" : .Cols(_fcol.VoucherNo).Caption = "VH NO" : .Cols(_fcol.VoucherDate).Caption = "VH DT"
                .Cols(_fcol.VoucherId).Caption = "vhid" : .Cols(_fcol.cbank).Caption = "OLD BANK" : .Cols(_fcol.cbankid).Caption = "cbankid" : .Cols(_fcol.Amount).Caption = "AMOUNT" : .Cols(_fcol.nbank).Caption = "NEW BANK"
                .Cols(_fcol.nbankid).Caption = "nbankid" : .Cols(_fcol.ChequeDate).Caption = "CHQ. DT" : .Cols(_fcol.ChequeNo).Caption = "CHQ. NO"
                .Cols(_fcol.layout).Caption = "PRINT FORMAT" : .Cols(_fcol.menutype).Caption = "menutype" : .Cols(_fcol.bnkbal).Caption = "BALANCE" : .Cols(_fcol.oldChdt).Caption = "OLDCHDT"

                .Cols(_fcol.Selected).Width = 40 : .Cols(_fcol.Selected).DataType = GetType(Boolean)
                .Cols(_fcol.Company).Width = 50
                ' The hidden columns carry the ids, menu type and original cheque date that save
                ' and date validation read back.
                .Cols(_fcol.comid).Visible = False
                .Cols(_fcol.VoucherNo).Width = 70
                .Cols(_fcol.VoucherDate).Width = 75
                .Cols(_fcol.VoucherId).Visible = False
                .Cols(_fcol.cbank).Width = 200
                .Cols(_fcol.cbankid).Visible = False
                .Cols(_fcol.Amount).Width = 100
                .Cols(_fcol.nbank).Width = 200
                .Cols(_fcol.nbankid).Visible = False
                .Cols(_fcol.ChequeDate).Width = 80
                .Cols(_fcol.ChequeNo).Width = 80
                .Cols(_fcol.layout).Width = 100
                .Cols(_fcol.menutype).Visible = False
                .Cols(_fcol.bnkbal).Width = 110
                .Cols(_fcol.oldChdt).Visible = False

                ' NEW BANK is edited through the CMB_BANK combo and CHQ. DT through TXT_CHDT,
                ' whose events fill the hidden id column and check the date.
                .Cols(_fcol.nbank).Editor = CMB_BANK
                .Cols(_fcol.ChequeDate).Editor = TXT_CHDT
            End With
            SetValues = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetValues]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetValues = False
        End Try
    End Function
    ''' <summary>
    ''' Stretches PRINT FORMAT to fill the grid. The other visible columns total 1005, so a
    ''' 1200-wide grid gives PRINT FORMAT 1200 - 1005 - 20 = 175.
    ''' </summary>
    Private Sub SetColWidth()
        Dim iTotWidth As Integer = 0
        With FLX
            For iCols As Integer = 0 To .Cols.Count - 1
                If .Cols(iCols).Visible = True Then
                    If iCols <> _fcol.layout Then
                        iTotWidth += .Cols(iCols).Width
                    End If
                End If
            Next
            .Cols(_fcol.layout).Width = FLX.Width - iTotWidth - 20
        End With
    End Sub
    Private Sub xtraChqPrint_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True even when no vouchers are found, leaving only the header row.
    ''' </summary>
    Private Function LoadEntries() As Boolean
        LoadEntries = False
        Dim sSQL As String = ""
        Dim dt As New DataTable
        Dim lRowNo As Integer = 0
        Try
            ' BAL is the sum of debits minus credits over the ledger rows for the voucher's
            ' company and bank account. Rows are grouped per voucher and ordered by voucher date.
            ' Only _CompanyID is placed in the IN list.
            sSQL = "SELECT `companymaster`.CoShtName AS COMSHRT,`recdtrn`.CompanyID AS COMID,`recdtrn`.VoucherNo AS VHNO, `recdtrn`.TransDate AS VHDT,`recdtrn`.TrnasID AS VHID,concat(accountmaster.`AcName`,' [',accountmaster.`accode`,']') AS OLD_BANK, `recdtrn`.mnuAcTransID AS OLD_BNK_ID,`recdtrn`.Amount AS AMOUNT,recdtrn.`CHQ_NO` AS CHQNO, recdtrn.`CHQ_DT` AS CHQDT,`recdtrn`.mnuType AS MNUTYPE, (ifnull(sum(garretra.DrAmount),0)-ifnull(sum(garretra.CrAmount),0)) as BAL FROM `recdtrn` LEFT JOIN `recdtrn_trans` ON (recdtrn_trans.SlipID=recdtrn.TrnasID and `recdtrn_trans`.`TypeID`=-2) INNER JOIN `accountmaster` ON (`recdtrn`.mnuAcTransID = `accountmaster`.TrnasID) INNER JOIN `companymaster` ON (`recdtrn`.CompanyID = `companymaster`.TrnasID) INNER JOIN garretra ON (garretra.CompanyID=`recdtrn`.CompanyID and garretra.AcTrnasID=`recdtrn`.mnuAcTransID) WHERE (`recdtrn`.CompanyID in (" & _CompanyID & ")) and (`recdtrn`.mnuType between 301 and 399) group by recdtrn.TrnasID order by VHDT;"
            dt = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)
            With FLX
                .BeginUpdate()
                If dt.Rows.Count > 0 Then
                    ' Row 0 is the header, so data rows run from 1 to the row count, which is set
                    ' to the number of records plus one.
                    .Rows.Count = dt.Rows.Count + 1
                    For Each dRow As DataRow In dt.Rows
                        lRowNo += 1
                        .SetCellCheck(lRowNo, _fcol.Selected, CheckEnum.Unchecked)
                        .Item(lRowNo, _fcol.Company) = dRow("COMSHRT")
                        .Item(lRowNo, _fcol.comid) = dRow("COMID")
                        .Item(lRowNo, _fcol.VoucherNo) = dRow("VHNO")
                        .Item(lRowNo, _fcol.VoucherDate) = Date.Parse(dRow("VHDT")).ToString("dd/MM/yyyy")
                        .Item(lRowNo, _fcol.VoucherId) = dRow("VHID")
                        .Item(lRowNo, _fcol.cbank) = dRow("OLD_BANK")
                        .Item(lRowNo, _fcol.cbankid) = dRow("OLD_BNK_ID")
                        ' Val then "0.00" shows, for example, 1234.5 as 1234.50.
                        .Item(lRowNo, _fcol.Amount) = Val(dRow("AMOUNT")).ToString("0.00")
                        ' NEW BANK starts as the current bank, so a checked row the user does not
                        ' change keeps its bank id when saved.
                        .Item(lRowNo, _fcol.nbank) = dRow("OLD_BANK")
                        .Item(lRowNo, _fcol.nbankid) = dRow("OLD_BNK_ID")
                        .Item(lRowNo, _fcol.ChequeDate) = Date.Parse(dRow("CHQDT")).ToString("dd/MM/yyyy")
                        ' Keeps the loaded cheque date so TXT_CHDT_Leave can restore it when a
                        ' typed date fails validation.
                        .Item(lRowNo, _fcol.oldChdt) = Date.Parse(dRow("CHQDT")).ToString("dd/MM/yyyy")
                        .Item(lRowNo, _fcol.ChequeNo) = dRow("CHQNO")
                        .Item(lRowNo, _fcol.menutype) = dRow("MNUTYPE")
                        .Item(lRowNo, _fcol.bnkbal) = Val(dRow("BAL")).ToString("0.00")
                        ' Runs one extra query per row to pick the print format linked to the
                        ' current bank.
                        .Item(lRowNo, _fcol.layout) = GetPrintFormat(dRow("OLD_BNK_ID"))
                    Next
                End If
                .EndUpdate()
            End With
            LoadEntries = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            LoadEntries = False
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Moves the cursor through the editable columns in order, SEL, NEW BANK, CHQ. NO, CHQ. DT,
    ''' PRINT FORMAT. After the last column it goes to the next row's NEW BANK, or to Save on the
    ''' last row.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit
        Dim keycol As Integer = e.Col
        Select Case keycol
            Case _fcol.Selected
                FLX.Col = _fcol.nbank
            Case _fcol.nbank
                FLX.Col = _fcol.ChequeNo
            Case _fcol.ChequeNo
                FLX.Col = _fcol.ChequeDate
            Case _fcol.ChequeDate
                FLX.Col = _fcol.layout
            Case _fcol.layout
                If e.Row = FLX.Rows.Count - 1 Then
                    BTN_SAVE.Focus()
                Else
                    FLX.Row = e.Row + 1
                    FLX.Col = _fcol.nbank
                End If
        End Select
    End Sub

    Private Sub FLX_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX.BeforeEdit
        Dim keycol As Integer = e.Col
        ' The Not(...) part is true only when the column is one of NEW BANK, CHQ. DT, CHQ. NO or
        ' SEL; PRINT FORMAT is added with OrElse. Every other column is made read-only by
        ' cancelling the edit.
        If Not (keycol <> _fcol.nbank AndAlso keycol <> _fcol.ChequeDate AndAlso keycol <> _fcol.ChequeNo AndAlso keycol <> _fcol.Selected) OrElse keycol = _fcol.layout Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Returns the first WIN-type format name for the payment menu linked to the bank account, with
    ''' ".repx" removed, so "bankchq.repx" becomes "bankchq". Returns "" when nothing matches or the
    ''' query fails; BTN_SAVE_Click appends ".repx" again.
    ''' </summary>
    Private Function GetPrintFormat(ByVal BankID As Integer) As String
        GetPrintFormat = ""
        Dim sSQL As String = ""
        Dim dt As New DataTable
        Try
            ' The prn_type filter in WHERE drops menu rows with no matching format, so an account
            ' with no WIN format yields no rows.
            sSQL = "Select pntformat.prn_name as layout from menumaster left join defaultsas.prn_default pntformat on (pntformat.menutype=menumaster.`MenuType`) where (menumaster.`AcTrnasID`=" & BankID & ") and (menumaster.`MenuType` between 301 and 399) and pntformat.prn_type='WIN' limit 1 ;"
            dt = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                GetPrintFormat = dt.Rows(0).Item("layout").ToString.Replace(".repx", "")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPrintFormat]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetPrintFormat = ""
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Builds the PRINT FORMAT drop-down from every WIN format for menu types 301 to 399 as a
    ''' pipe-separated list.
    ''' </summary>
    Private Sub SetLayouts()
        Dim sSQL As String = ""
        Dim dt As New DataTable
        ' The list starts with one space. Formats A and B give " A|B|", and then the trailing pipe
        ' is cut to " A|B". With no rows the trimmed length is 0, so the list stays " ".
        Dim strLayout As String = " "
        Try
            sSQL = "select replace(prn.prn_name,'.repx','') AS lauout from defaultsas.prn_default prn where (menutype between 301 and 399) and (prn_type='WIN');"
            dt = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)
            For Each dr As DataRow In dt.Rows
                strLayout = strLayout & dr("lauout") & "|"
            Next
            If strLayout.Trim.Length > 0 Then strLayout = Mid(strLayout, 1, strLayout.Length - 1)
            FLX.Cols(_fcol.layout).StyleNew.ComboList = strLayout
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetLayouts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the NEW BANK combo with every account linked to a 301 to 399 menu. The text uses the
    ''' same "Name [code]" shape as OLD BANK, which lets the save split the name at "[". Returns
    ''' False when no account exists, and ShowMe then closes the form.
    ''' </summary>
    Private Function LoadBankAccounts() As Boolean
        LoadBankAccounts = False
        Dim sSQL As String = ""
        Dim dt As New DataTable
        Try
            CMB_BANK.Properties.Items.Clear()
            'Restrict redraw of the control while adding the bank accounts
            CMB_BANK.Properties.BeginUpdate()
            sSQL = "SELECT concat(accountmaster.`AcName`,' [',accountmaster.`accode`,']') as ACNAME,accountmaster.TrnasID as ID FROM  `menumaster` INNER JOIN `accountmaster` ON (`menumaster`.AcTrnasID = `accountmaster`.TrnasID) WHERE (`menumaster`.MenuType BETWEEN 301 AND 399) order by accountmaster.`AcName`;"
            dt = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                For Each dror As DataRow In dt.Rows
                    CMB_BANK.Properties.Items.Add(New ItemData2(dror.Item("ACNAME"), dror.Item("ID")))
                Next
                LoadBankAccounts = True
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no Bank Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            CMB_BANK.Properties.EndUpdate()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadBankAccounts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            LoadBankAccounts = False
        End Try
    End Function
    ''' <summary>
    ''' The nbankid cell is written first because IncrementCheque reads it back from the grid. The
    ''' value from the selected item's b member also drives the new print format.
    ''' </summary>
    Private Sub CMB_BANK_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_BANK.SelectedIndexChanged
        Dim oSelectedItem As ItemData2 = CType(CMB_BANK.Properties.Items(CMB_BANK.SelectedIndex), ItemData2)
        FLX.Item(FLX.Row, _fcol.nbankid) = oSelectedItem.b
        Call IncrementCheque(FLX.Item(FLX.Row, _fcol.nbankid), FLX.Row, FLX.Item(FLX.Row, _fcol.comid))
        FLX.Item(FLX.Row, _fcol.layout) = GetPrintFormat(oSelectedItem.b)
    End Sub


    ''' <summary>
    ''' Takes the cheque number of the latest voucher (highest TrnasID) for this bank and company
    ''' and returns it plus one. The padded "   123" parses to 123 and gives "124". A null, zero or
    ''' non-numeric number gives "".
    ''' </summary>
    Private Function GetLastChequeNo(ByVal bankid As Integer, ByVal coid As Integer) As String
        GetLastChequeNo = ""
        Dim sSQL As String = ""
        Dim dt As New DataTable
        Try
            sSQL = "SELECT IFNULL(LPAD(`recdtrn`.CHQ_NO,15,' '),SPACE(1)) as CHQE_NO" _
            & " FROM `recdtrn` WHERE (`recdtrn`.mnuAcTransID = " & bankid & ") AND (CompanyID=" & coid & ") AND (recdtrn.mnuType BETWEEN 301 AND 399) ORDER BY TrnasID DESC LIMIT 1;"
            ' Fills through its own MySqlDataAdapter on the shared connection instead of
            ' _Services.
            Using da As New MySqlDataAdapter(sSQL, _CONN)
                da.Fill(dt)
            End Using
            For Each dr As DataRow In dt.Rows
                If Val(dr.Item("CHQE_NO")) > 0 Then GetLastChequeNo = (Val(dr.Item("CHQE_NO")) + 1).ToString
            Next
        Catch ex As Exception
            GetLastChequeNo = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetLastChequeNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Function
    Private Sub TXT_CHDT_Enter(sender As Object, e As EventArgs) Handles TXT_CHDT.Enter
        ' Puts the caret at the start of the date text when the editor opens.
        SendKeys.Send("{HOME}")
    End Sub
    ''' <summary>
    ''' Checks the typed date against the row's company. On failure the loaded date from the hidden
    ''' OLDCHDT column goes back into both the cell and the editor; on success the cell is rewritten
    ''' as dd/MM/yyyy.
    ''' </summary>
    Private Sub TXT_CHDT_Leave(sender As Object, e As EventArgs) Handles TXT_CHDT.Leave
        If _Validator.ValidateTrasactionDate(TXT_CHDT.Text, FLX.GetDataDisplay(FLX.Row, _fcol.comid), _CONN, 0, True, False, True) = False Then
            FLX.Item(FLX.Row, _fcol.ChequeDate) = FLX.Item(FLX.Row, _fcol.oldChdt)
            TXT_CHDT.Text = FLX.Item(FLX.Row, _fcol.oldChdt)
        Else
            FLX.Item(FLX.Row, _fcol.ChequeDate) = Date.Parse(TXT_CHDT.Text).ToString("dd/MM/yyyy")
        End If
    End Sub
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        ' The confirmation defaults to No (Button2).
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to update the payment vouchers?", My.Application.Info.Title & " - Confirm Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim COMPANYID As Integer = 0
            Dim VHNO As Integer = 0
            Dim MENUTYPE As Integer = 0
            Dim NewBankID As Integer = 0
            Dim OldBankID As Integer = 0
            Dim VHID As Integer = 0
            Dim CHQNO As String = ""
            Dim CHQDT As String = ""
            Dim AMOUNT As Double = 0
            Dim LAYOUT As String = ""
            Dim BANKNAME As String = ""
            With FLX
                ' Each checked row with a non-zero new bank id and company id is updated and
                ' printed on its own, so a failed row does not stop the rows after it. The grid is
                ' not reloaded afterwards.
                For iRow As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(iRow, _fcol.Selected) = CheckEnum.Checked Then
                        If Val(.GetDataDisplay(iRow, _fcol.nbankid)) > 0 Then
                            If Val(.GetDataDisplay(iRow, _fcol.comid)) > 0 Then
                                COMPANYID = Val(.GetDataDisplay(iRow, _fcol.comid))
                                VHNO = Val(.GetDataDisplay(iRow, _fcol.VoucherNo))
                                MENUTYPE = Val(.GetDataDisplay(iRow, _fcol.menutype))
                                NewBankID = Val(.GetDataDisplay(iRow, _fcol.nbankid))
                                OldBankID = Val(.GetDataDisplay(iRow, _fcol.cbankid))
                                VHID = Val(.GetDataDisplay(iRow, _fcol.VoucherId))
                                CHQNO = .GetDataDisplay(iRow, _fcol.ChequeNo)
                                ' Turns the dd/MM/yyyy display date into yyyy/MM/dd for the SQL
                                ' updates.
                                CHQDT = Date.Parse(.GetDataDisplay(iRow, _fcol.ChequeDate)).ToString("yyyy/MM/dd")
                                AMOUNT = Val(.GetDataDisplay(iRow, _fcol.Amount))
                                LAYOUT = .GetDataDisplay(iRow, _fcol.layout) & ".repx"
                                ' Keeps the text before "[", so "City Bank [B01]" gives "City Bank
                                ' ", which UpdatePayments trims.
                                BANKNAME = .GetDataDisplay(iRow, _fcol.nbank).Split("[")(0)
                                If UpdatePayments(COMPANYID, VHNO, MENUTYPE, NewBankID, OldBankID, VHID, CHQNO, CHQDT, BANKNAME) Then
                                    Call PrintCheque(AMOUNT, VHID, COMPANYID, LAYOUT)
                                End If
                            End If
                        End If
                    End If
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Proposes a cheque number for the row whose bank changed. Row 1 asks the database for the
    ''' next number. Other rows scan upward for the nearest row with the same new bank id and add
    ''' one to its cheque number: if row 2 has bank 12 and cheque 500, choosing bank 12 on row 4
    ''' gives 501. With no earlier match, the cheque number is left as it was.
    ''' </summary>
    Private Sub IncrementCheque(ByVal newbankid As Integer, ByVal iRow As Integer, ByVal iCoid As Integer)
        Try
            With FLX
                If iRow = 1 Then
                    .Item(iRow, _fcol.ChequeNo) = GetLastChequeNo(newbankid, iCoid)
                Else
                    For i As Integer = iRow To 1 Step -1
                        If i <> iRow Then
                            If Val(.GetDataDisplay(i, _fcol.nbankid)) = newbankid Then
                                .Item(iRow, _fcol.ChequeNo) = Val(.GetDataDisplay(i, _fcol.ChequeNo)) + 1
                                Exit For
                            End If
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IncrementCheque]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function UpdatePayments(ByVal coid As Integer, ByVal vhno As Integer, ByVal mnuType As Integer, ByVal bankacid As Integer, ByVal oldbankid As Integer, ByVal vhid As Integer, ByVal chqno As String, ByVal chqDt As String, ByVal bankname As String) As Boolean
        Dim sSQL As String = ""
        UpdatePayments = False
        Try
            ' A Nothing cheque number becomes "" before escaping; the same escaped value goes into
            ' all four updates.
            chqno = MySqlHelper.EscapeString(If(chqno, ""))
            ' Four updates run in order: ledger rows where the old bank is the account, then where
            ' it is the reference account, then the voucher header, then its cheque detail row.
            ' Each runs only if the one before returned True, and all four run in one transaction,
            ' committed when the last succeeds and rolled back otherwise.
            sSQL = "start transaction; update garretra set garretra.`AcTrnasID`=" & bankacid & ",garretra.`AcDate`='" & chqDt & "',garretra.`ChequeNo`='" & chqno & "',garretra.`ChequeDate`='" & chqDt & "' where (garretra.`AcTrnasID`=" & oldbankid & ") and (garretra.`VoucherNo`=" & vhno & ") and (garretra.`CompanyID`=" & coid & ") and (garretra.`MenuType`=" & mnuType & ");"
            If _Services.ExecuteQuery(sSQL, True, _CONN) Then
                ' AcDate and ChequeDate both get the new cheque date, as in the first update.
                sSQL = "update garretra set garretra.`RefAcTrnasID`=" & bankacid & ",garretra.`AcDate`='" & chqDt & "',garretra.`ChequeNo`='" & chqno & "',garretra.`ChequeDate`='" & chqDt & "' where (garretra.`RefAcTrnasID`=" & oldbankid & ") and (garretra.`VoucherNo`=" & vhno & ") and (garretra.`CompanyID`=" & coid & ") and (garretra.`MenuType`=" & mnuType & ");"
                If _Services.ExecuteQuery(sSQL, True, _CONN) Then
                    ' Every update matches on the old bank id, so rows already moved to another
                    ' account are not touched. BANK gets the trimmed name with "/" removed.
                    sSQL = "update recdtrn set recdtrn.`mnuAcTransID`=" & bankacid & ",recdtrn.BANK='" & MySqlHelper.EscapeString(bankname.Trim.Replace("/", "")) & "',recdtrn.`CHQ_NO`='" & chqno & "',recdtrn.`CHQ_DT`='" & chqDt & "' where (recdtrn.`mnuAcTransID`=" & oldbankid & ") and (recdtrn.`TrnasID`=" & vhid & ") and (recdtrn.`CompanyID`=" & coid & ") and (recdtrn.`mnuType`=" & mnuType & ");"
                    If _Services.ExecuteQuery(sSQL, True, _CONN) Then
                        sSQL = "update recdtrn_trans set recdtrn_trans.`BillOrCheqNo`='" & chqno & "',recdtrn_trans.`BillOrChqDate`='" & chqDt & "' where (recdtrn_trans.`SlipID`=" & vhid & ") and (recdtrn_trans.`TypeID`=-2);"
                        UpdatePayments = _Services.ExecuteQuery(sSQL, True, _CONN)
                    End If
                End If
            End If
        Catch ex As Exception
            UpdatePayments = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdatePayments]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after the Try block, so the transaction is closed even when an update throws.
        _Services.ExecuteQuery(If(UpdatePayments, "commit;", "rollback;"), True, _CONN)
    End Function
    ''' <summary>
    ''' Prints one copy of the voucher's cheque straight to the printer with no preview, using the
    ''' chosen layout. An amount of -1 is treated as an invalid row and only shows a warning; the
    ''' result of Print is not checked.
    ''' </summary>
    Private Sub PrintCheque(ByVal amount As Double, ByVal vhid As Integer, ByVal comid As Integer, ByVal layout As String)
        Dim netAmount As Double = 0
        Try
            Dim objPrint As New Printing.frmPreview(_Services.GetDBPrefix)
            netAmount = amount
            If netAmount = -1 Then
                MessageBox.Show("Could not print the data. Invalid voucher row selection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                With objPrint
                    .BarCodeValue = ""
                    .CompanyID = comid
                    .PrintPreview = False
                    .TransactionID = vhid
                    .ReportLayout = layout
                    .Copies = 1
                    .PrinterName = ""
                    .NetAmount = netAmount
                    If .Print(Me.MdiParent, Common.Enumerations.PRINTMODEL.PAYMENTPRNT, Common.Enumerations.PRINTOPTION.CHEQUE, _CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then
                    End If
                End With
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCheque]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
