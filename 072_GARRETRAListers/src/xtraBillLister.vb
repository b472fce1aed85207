' Shows a modal picker over a company's pending bills or part-payment vouchers and returns the
' rows the user picks as a DataTable. The caller creates the form with an open MySQL connection
' and then calls xShow once. xShow stores its arguments in fields, lays out the grid through
' InitializeGrd and fills it through LoadPendingBills, which queries billmaster, or recdtrn for
' part vouchers. With more than one row the dialog opens, and the OK, select and key handlers call
' GenerateData to copy the chosen grid rows into _DATATABLE before closing; with zero or one row
' the result is built without showing the dialog. Every method finds grid columns through the
' shared _fcol indices, so InitializeGrd must run before any cell is read or written.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Public Class xtraBillLister
    ''' <summary>
    ''' Connection supplied by the caller; both data adapters in LoadPendingBills run their queries
    ''' on it, and its ConnectionTimeout is reused as the command timeout.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Result handed back by xShow. GenerateData adds columns and rows to it, and the cancel paths
    ''' in the OK button handler replace it with Nothing.
    ''' </summary>
    Private _DATATABLE As DataTable
    Private _COMPANYID As Integer
    ''' <summary>
    ''' Chooses which MenuType range LoadPendingBills filters on, whether the part-voucher query
    ''' runs instead, and which columns InitializeGrd hides.
    ''' </summary>
    Private _BILLTYPE As BILLTYPE
    ''' <summary>
    ''' True lets the user tick several rows in the SEL column. xShow forces it to False when
    ''' choosing a party or when the dialog is skipped, which makes GenerateData take only the
    ''' current row.
    ''' </summary>
    Private _MULTISELECT As Boolean
    ''' <summary>
    ''' Comma-separated transaction ids that the queries leave out through a NOT IN filter, after
    ''' CleanIdList reduces the list to whole numbers.
    ''' </summary>
    Private _SELECTEDIDS As String
    ''' <summary>
    ''' True means the bill number alone finds the rows and the account id is not used; it also
    ''' forces single selection.
    ''' </summary>
    Private _TOPARTYSELECT As Boolean
    Private _BILLNO As String
    Private _ACID As Integer
    ''' <summary>
    ''' Cheque amount that SetMachingBills compares with each row's balance to shade matching rows;
    ''' zero or less turns the shading off.
    ''' </summary>
    Private _CHEQUEAMT As Double
    ''' <summary>
    ''' For part vouchers, picks the MenuType range 400 to 499 with item type DR when True, or 300
    ''' to 399 with DP when False.
    ''' </summary>
    Private _IsthisReceipt As Boolean
    ''' <summary>
    ''' SALES, PURCHASE, SALES_RETURN and PURCHASE_RETURN map to billmaster MenuType ranges in
    ''' LoadPendingBills; PART reads recdtrn vouchers instead.
    ''' </summary>
    Public Enum BILLTYPE
        SALES = 0
        PURCHASE = 1
        SALES_RETURN = 2
        PURCHASE_RETURN = 3
        PART = 4
    End Enum
    ''' <summary>
    ''' Holds grid column positions so cells are addressed by name rather than by number. All values
    ''' stay zero until InitializeGrd sets them.
    ''' </summary>
    Private Structure fcol
        Dim SEL As Integer
        Dim VHNO As Integer
        Dim BNO As Integer
        Dim BDT As Integer
        Dim BAMT As Integer
        Dim RECDAMT As Integer
        Dim RGAMT As Integer
        Dim RGPAID As Integer
        Dim BAL As Integer
        Dim PARTY As Integer
        Dim PARTY_ID As Integer
        Dim BID As Integer
        Dim PCS As Integer
        Dim QTY As Integer
        Dim TOTAL As Integer
        Dim TDS As Integer
        Dim RMK As Integer

    End Structure
    Private _fcol As fcol

    ''' <summary>
    ''' The DataTable is created here without columns. GenerateData adds the columns later, so a
    ''' caller that gets the table back with no rows may also find no columns on it.
    ''' </summary>
    Public Sub New(ByVal mysqlconn As MySqlConnection)
        ' This call is required by the designer.
        InitializeComponent()
        _CONN = mysqlconn
        ' Add any initialization after the InitializeComponent() call.
        _DATATABLE = New DataTable
    End Sub

    ''' <summary>
    ''' Returns Nothing when the user cancels, a table with the chosen rows when the user confirms,
    ''' and a table built without showing the dialog when zero or one row is found. The form
    ''' disposes itself on close, so each instance is used for a single call.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal pBillType As BILLTYPE, ByVal IsthisReceipt As Boolean, Optional ByVal MultiSelect As Boolean = False, Optional ByVal ToPartySelect As Boolean = False, Optional ByVal SelectedbillIds As String = "", Optional ByVal BillNo As String = "", Optional ByVal ACID As Integer = 0, Optional ByVal CHEQUEAMT As Double = 0.0) As DataTable
        'Save values to the class variables
        _BILLTYPE = pBillType
        _MULTISELECT = MultiSelect
        _COMPANYID = CompanyID
        _SELECTEDIDS = SelectedbillIds
        _TOPARTYSELECT = ToPartySelect
        _BILLNO = BillNo
        _ACID = ACID
        _CHEQUEAMT = CHEQUEAMT
        _IsthisReceipt = IsthisReceipt
        'SET forms title
        If _TOPARTYSELECT Then
            _MULTISELECT = False
            Me.Text = "Select a bill to choose the party"
        ElseIf _MULTISELECT Then
            Select Case pBillType
                Case BILLTYPE.PURCHASE : Me.Text = "Select purchase bills"
                Case BILLTYPE.SALES : Me.Text = "Select sale bills"
                Case BILLTYPE.PURCHASE_RETURN : Me.Text = "Select purchase return vouchers"
                Case BILLTYPE.SALES_RETURN : Me.Text = "Select sale return vouchers"
                Case BILLTYPE.PART : Me.Text = "Select part payment vouchers"
            End Select
        Else
            Select Case pBillType
                Case BILLTYPE.PURCHASE : Me.Text = "Select purchase bill"
                Case BILLTYPE.SALES : Me.Text = "Select sale bill"
                Case BILLTYPE.PURCHASE_RETURN : Me.Text = "Select purchase return voucher"
                Case BILLTYPE.SALES_RETURN : Me.Text = "Select sale return voucher"
                Case BILLTYPE.PART : Me.Text = "Select part payment voucher"
            End Select
        End If
        ' The running total is only meaningful when rows can be ticked, while single selection
        ' confirms through BTN_SELECT or Enter instead.
        LBL_SUM.Visible = _MULTISELECT
        TXT_SUM.Visible = _MULTISELECT
        BTN_SELECT.Visible = Not (_MULTISELECT)
        ' Must run after _MULTISELECT and _BILLTYPE are final, because column visibility and the
        ' PARTY width depend on both.
        InitializeGrd()
        ' LoadPendingBills returns True only when more than one row was found, so only then does
        ' the user have a choice to make.
        If LoadPendingBills() Then
            FLX.Select()
            FLX.Focus()
            Me.ShowDialog(parant)
        Else
            'no bills is available then ,just close after passing empty datatable
            _MULTISELECT = False
            GenerateData()
            CloseMe()
        End If
        ' ShowDialog blocks until the form closes, so by this point the handlers have already
        ' filled _DATATABLE or set it to Nothing.
        Return _DATATABLE
    End Function
    ''' <summary>
    ''' Builds a 17-column grid with one fixed header row and no fixed columns. Every visible column
    ''' except PARTY has a set width, and PARTY takes the rest of the grid width.
    ''' </summary>
    Private Sub InitializeGrd()
        Dim TW As Integer = 0
        Try
            ' Positions of the columns in the grid. PARTY sits at 1 so that it appears right after
            ' SEL, whatever order the fields are declared in.
            With _fcol
                .SEL = 0
                .PARTY = 1
                .VHNO = 2
                .BNO = 3
                .BDT = 4       'bill/chq date
                .BAMT = 5
                .RECDAMT = 6
                .RGAMT = 7
                .RGPAID = 8
                .BAL = 9
                .PARTY_ID = 10
                .BID = 11
                .PCS = 12
                .QTY = 13
                .TOTAL = 14
                .TDS = 15
                .RMK = 16
            End With
            ' Setting Rows.Count to 1 clears any earlier data rows and keeps only the header,
            ' which LoadPendingBills relies on when it sizes the grid again.
            With FLX
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 17
                .Cols.Fixed = 0
                .Cols(_fcol.SEL).Caption = "SEL"
                .Cols(_fcol.VHNO).Caption = "VHNO"
                .Cols(_fcol.BNO).Caption = "BILL/CHQ"
                .Cols(_fcol.BDT).Caption = "DATE"
                .Cols(_fcol.BAMT).Caption = "AMOUNT"
                .Cols(_fcol.RECDAMT).Caption = "RECEIVED"
                .Cols(_fcol.RGAMT).Caption = "RG AMT"
                .Cols(_fcol.RGPAID).Caption = "RG PAID"
                .Cols(_fcol.BAL).Caption = "BALANCE"
                .Cols(_fcol.PARTY).Caption = "PARTY"
                .Cols(_fcol.PARTY_ID).Caption = "PARTY_ID"
                .Cols(_fcol.BID).Caption = "BID"
                .Cols(_fcol.PCS).Caption = "PCS"
                .Cols(_fcol.QTY).Caption = "QTY"
                .Cols(_fcol.TOTAL).Caption = "TOTAL"
                .Cols(_fcol.TDS).Caption = "TDS"
                .Cols(_fcol.RMK).Caption = "REMARK"
                .Cols(_fcol.SEL).Width = 40
                .Cols(_fcol.VHNO).Width = 60
                .Cols(_fcol.BNO).Width = 70
                .Cols(_fcol.BDT).Width = 80
                .Cols(_fcol.BAMT).Width = 90
                .Cols(_fcol.RECDAMT).Width = 90
                .Cols(_fcol.RGAMT).Width = 90
                .Cols(_fcol.RGPAID).Width = 90
                .Cols(_fcol.BAL).Width = 90
                .Cols(_fcol.PARTY).Width = 10
                .Cols(_fcol.PARTY_ID).Width = 10
                .Cols(_fcol.BID).Width = 10
                .Cols(_fcol.PARTY_ID).Visible = False
                .Cols(_fcol.BID).Visible = False
                .Cols(_fcol.VHNO).Visible = False
                .Cols(_fcol.PCS).Visible = False
                .Cols(_fcol.QTY).Visible = False
                .Cols(_fcol.TOTAL).Visible = False
                .Cols(_fcol.TDS).Visible = False
                .Cols(_fcol.RMK).Visible = False
                ' The tick-box column appears only in multi-select mode. FLX_BeforeEdit also
                ' checks this visibility to decide whether any edit is allowed.
                .Cols(_fcol.SEL).Visible = _MULTISELECT
                ' Part vouchers carry only a number, date and amount, so the balance and receipt
                ' columns are hidden.
                If _BILLTYPE = BILLTYPE.PART Then
                    .Cols(_fcol.RECDAMT).Visible = False
                    .Cols(_fcol.RGAMT).Visible = False
                    .Cols(_fcol.RGPAID).Visible = False
                    .Cols(_fcol.BAL).Visible = False
                    .Cols(_fcol.PCS).Visible = False
                    .Cols(_fcol.QTY).Visible = False
                    .Cols(_fcol.TOTAL).Visible = False
                    .Cols(_fcol.TDS).Visible = False
                End If
                ' Sums the widths of visible columns other than PARTY. For a non-part multi-select
                ' grid that is SEL 40 + BNO 70 + BDT 80 + five columns of 90 = 590.
                For l As Integer = 0 To .Cols.Count - 1
                    If .Cols(l).Visible Then
                        If l <> _fcol.PARTY Then TW += .Cols(l).Width
                    End If
                Next
                ' PARTY fills what remains, less 20 for borders and the scrollbar. Example: a grid
                ' 900 wide with TW 590 gives PARTY 290; in single-select mode SEL is hidden, TW is
                ' 550 and PARTY gets 330.
                .Cols(_fcol.PARTY).Width = .Width - TW - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[InitializeGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps only the items that parse as Long and rebuilds them without spaces or leading zeros.
    ''' Example: " 12, abc,007 " gives "12,7". Nothing or an empty string gives "", which removes
    ''' the NOT IN filter.
    ''' </summary>
    Private Function CleanIdList(ByVal ids As String) As String
        Dim xList As New List(Of String)
        If ids Is Nothing Then Return ""
        For Each xId As String In ids.Split(","c)
            Dim xNum As Long
            If Long.TryParse(xId.Trim, xNum) Then xList.Add(xNum.ToString)
        Next
        Return String.Join(",", xList)
    End Function
    ''' <summary>
    ''' Fills FLX with either bill rows or part-payment voucher rows, leaving row 0 as the header.
    ''' It returns True only for two or more rows. The empty-bill-number party path leaves the
    ''' function at the end label, so the result stays False and the grid keeps only its header.
    ''' </summary>
    Private Function LoadPendingBills() As Boolean
        LoadPendingBills = False
        Dim _SQL As String = ""
        Dim dttable As New DataTable
        Dim r As Integer = 0
        Dim xCondition As String = ""
        Dim xSubCondition As String = ""
        Dim xIds As String = ""

        Try
            ' The list is cleaned before anything else, because both the bill query and the part
            ' query place it straight into a NOT IN clause.
            xIds = CleanIdList(_SELECTEDIDS)
            ' Part vouchers skip the billmaster query completely; r and dttable are still 0 and
            ' empty when the voucher query runs.
            If _BILLTYPE = BILLTYPE.PART Then GoTo LoadPartPayReceipts
            Select Case _BILLTYPE
                ' Each condition ends with "and " so that it can be placed directly in front of
                ' the rest of the WHERE clause. If the type matches no case, the condition stays
                ' empty and no MenuType filter is applied.
                Case BILLTYPE.SALES : xCondition = "(billmaster.`MenuType` between 200 and 299) and "
                Case BILLTYPE.PURCHASE : xCondition = "(billmaster.`MenuType` between 100 and 199 or billmaster.`MenuType` between 1100 and 1199 or billmaster.`MenuType` between 4100 and 4199 or billmaster.`MenuType` between 6100 and 6199) and "
                Case BILLTYPE.SALES_RETURN : xCondition = "(billmaster.`MenuType` between 700 and 799) and "
                Case BILLTYPE.PURCHASE_RETURN : xCondition = "(billmaster.`MenuType` between 600 and 699) and "
            End Select
            ' Party lookup finds bills by bill number across all accounts, sorted by party name.
            ' In this query BAMT comes from gamt and RECDAMT adds PY_RECD_AMT, while BAL is worked
            ' out the same way as in the other two queries.
            If _TOPARTYSELECT Then  'WANT TO CHOOSE PARTY BILL BASED BILL?
                If _BILLNO.Trim.Length > 0 Then
                    _SQL = "SELECT " &
                                            "billmaster.TrnasID as BID," &
                                            "billmaster.Remarks AS RMK," &
                                            "billmaster.`VoucherNo` AS VHNO," &
                                            "billmaster.`Bill` as BNO," &
                                            "billmaster.`BillDate` AS BDT," &
                                            "billmaster.`gamt` AS BAMT," &
                                            "(billmaster.`RecPayAmount`+billmaster.PY_RECD_AMT) AS RECDAMT," &
                                            "billmaster.`RG_AMT` AS RGAMT," &
                                            "billmaster.`RG_PAID` AS RGPAID," &
                                            "((billmaster.`NetAmount`+billmaster.`TOT_AL`)-billmaster.`RecPayAmount`-billmaster.`RG_PAID`) AS BAL," &
                                            "IFNULL(concat(accountmaster.AcName,' [',accountmaster.accode,']'),'[ACCOUNT NOT FOUND]') as PARTY," &
                                            "IFNULL(accountmaster.TrnasID,0) AS PARTY_ID, " &
                                            "billmaster.tot_pcs as PCS," &
                                            "billmaster.tot_qty AS QTY,billmaster.TOT_AL, " &
                                            "IFNULL(bill_add_less_trans.`Amount`,0) AS TDS " &
                                            "FROM billmaster " &
                                            "LEFT JOIN `accountmaster` ON (`billmaster`.AcTrnasID = `accountmaster`.TrnasID) " &
                                            "LEFT JOIN bill_add_less_trans ON (`billmaster`.TrnasID=bill_add_less_trans.BillTransID and bill_add_less_trans.Behavior='TDS') " &
                                            "WHERE " & xCondition & " (`billmaster`.Bill=@BILLNO) and (billmaster.upd='0') and (billmaster.CoID=" & _COMPANYID & ") " &
                                            "ORDER BY accountmaster.AcName;"
                Else
                    ' With no bill number there is nothing to look up, so the function leaves with
                    ' False; the Finally block still runs on the way out and disposes dttable.
                    GoTo LoadPendingBillsEnds
                End If
                'WANST TO CHOOSE BILL USING PARTY ACCOUNT ID
            Else
                ' This query and the general query below both compute BAL as NetAmount + TOT_AL -
                ' RecPayAmount - RG_PAID. Example: 1000 + 50 - 300 - 20 = 730.
                If _BILLNO.Trim.Length > 0 Then    'AC selection based bill query
                    _SQL = "SELECT " &
                                            "billmaster.TrnasID as BID," &
                                            "billmaster.Remarks AS RMK," &
                                            "billmaster.`VoucherNo` AS VHNO," &
                                            "billmaster.`Bill` as BNO," &
                                            "billmaster.`BillDate` AS BDT," &
                                            "billmaster.`NetAmount` AS BAMT," &
                                            "billmaster.`RecPayAmount` AS RECDAMT," &
                                            "billmaster.`RG_AMT` AS RGAMT," &
                                            "billmaster.`RG_PAID` AS RGPAID," &
                                            "((billmaster.`NetAmount`+billmaster.`TOT_AL`)-billmaster.`RecPayAmount`-billmaster.`RG_PAID`) AS BAL," &
                                            "IFNULL(concat(accountmaster.AcName,' [',accountmaster.accode,']'),'[ACCOUNT NOT FOUND]') as PARTY," &
                                            "IFNULL(accountmaster.TrnasID,0) AS PARTY_ID, " &
                                            "billmaster.tot_pcs as PCS," &
                                            "billmaster.tot_qty AS QTY,billmaster.TOT_AL, " &
                                            "IFNULL(bill_add_less_trans.`Amount`,0) AS TDS " &
                                            "FROM billmaster " &
                                            "LEFT JOIN `accountmaster` ON (`billmaster`.AcTrnasID = `accountmaster`.TrnasID) " &
                                            "LEFT JOIN bill_add_less_trans ON (`billmaster`.TrnasID=bill_add_less_trans.BillTransID and bill_add_less_trans.Behavior='TDS') " &
                                            "WHERE " & xCondition & " (`billmaster`.Bill = @BILLNO) and (billmaster.upd='0') and (`billmaster`.AcTrnasID=" & _ACID & ") and " & IIf(xIds.Length = 0, "", "(billmaster.TrnasID not in (" & xIds & ")) and ") & _
                                            "(billmaster.CoID=" & _COMPANYID & ") " &
                                            "ORDER BY lpad(billmaster.`Bill`,10,'0'),BDT;"
                Else   'GENERAL QUERY
                    ' Lists every pending bill of the account. The ORDER BY pads bill numbers to
                    ' 10 characters with zeros, so "7" (0000000007) sorts before "12"
                    ' (0000000012), and bills with the same number are ordered by date.
                    _SQL = "SELECT " &
                                            "billmaster.TrnasID as BID," &
                                            "billmaster.Remarks AS RMK," &
                                            "billmaster.`VoucherNo` AS VHNO," &
                                            "billmaster.`Bill` as BNO," &
                                            "billmaster.`BillDate` AS BDT," &
                                            "billmaster.`NetAmount` AS BAMT," &
                                            "billmaster.`RecPayAmount` AS RECDAMT," &
                                            "billmaster.`RG_AMT` AS RGAMT," &
                                            "billmaster.`RG_PAID` AS RGPAID," &
                                            "((billmaster.`NetAmount`+billmaster.`TOT_AL`)-billmaster.`RecPayAmount`-billmaster.`RG_PAID`) AS BAL," &
                                            "IFNULL(concat(accountmaster.AcName,' [',accountmaster.accode,']'),'[ACCOUNT NOT FOUND]') as PARTY," &
                                            "IFNULL(accountmaster.TrnasID,0) AS PARTY_ID, " &
                                            "billmaster.tot_pcs as PCS," &
                                            "billmaster.tot_qty AS QTY,billmaster.TOT_AL, " &
                                            "IFNULL(bill_add_less_trans.`Amount`,0) AS TDS " &
                                            "FROM billmaster " &
                                            "LEFT JOIN `accountmaster` ON (`billmaster`.AcTrnasID = `accountmaster`.TrnasID) " &
                                            "LEFT JOIN bill_add_less_trans ON (`billmaster`.TrnasID=bill_add_less_trans.BillTransID and bill_add_less_trans.Behavior='TDS') " &
                                            "WHERE " & xCondition & " (`billmaster`.AcTrnasID=" & _ACID & ") and (billmaster.upd='0') and " & IIf(xIds.Length = 0, "", "(billmaster.TrnasID not in (" & xIds & ")) and ") & _
                                            "(billmaster.CoID=" & _COMPANYID & ") " &
                                            "ORDER BY lpad(billmaster.`Bill`,10,'0'),BDT;"
                End If
            End If
            ' The bill number is bound as the @BILLNO parameter, while the company id, account id
            ' and the cleaned id list are placed in the SQL text as numbers.
            Using DA As New MySqlDataAdapter(_SQL, _CONN)
                DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                DA.SelectCommand.Parameters.AddWithValue("@BILLNO", _BILLNO)
                DA.Fill(dttable)
            End Using
            With FLX
                .BeginUpdate()
                ' One grid row per result row plus the fixed header, so the data rows are numbered
                ' 1 to n and r starts counting from 0.
                .Rows.Count = dttable.Rows.Count + 1 '(1 fixed)
                For Each xRow As DataRow In dttable.Rows
                    r = r + 1
                    ' Every row starts unticked, even when the SEL column is hidden, so that the
                    ' GetCellCheck calls in CalculateTotal and GenerateData always find a check
                    ' state.
                    .SetCellCheck(r, _fcol.SEL, CheckEnum.Unchecked)
                    .Item(r, _fcol.VHNO) = xRow("VHNO")
                    .Item(r, _fcol.BNO) = xRow("BNO")
                    ' GenerateData parses this text back with the same dd/MM/yyyy pattern and
                    ' the current culture.
                    .Item(r, _fcol.BDT) = DateTime.Parse(CType(xRow("BDT"), String)).ToString("dd/MM/yyyy")
                    ' Val reads a NULL or empty amount as 0, and the "0.00" format is the text
                    ' that CalculateTotal, SetMachingBills and GenerateData parse again later.
                    .Item(r, _fcol.BAMT) = Val(xRow("BAMT")).ToString("0.00")
                    .Item(r, _fcol.RECDAMT) = Val(xRow("RECDAMT")).ToString("0.00")
                    .Item(r, _fcol.RGAMT) = Val(xRow("RGAMT")).ToString("0.00")
                    .Item(r, _fcol.RGPAID) = Val(xRow("RGPAID")).ToString("0.00")
                    .Item(r, _fcol.BAL) = Val(xRow("BAL")).ToString("0.00")
                    .Item(r, _fcol.PARTY) = xRow("PARTY")
                    .Item(r, _fcol.PARTY_ID) = Val(xRow("PARTY_ID"))
                    .Item(r, _fcol.BID) = Val(xRow("BID"))
                    .Item(r, _fcol.PCS) = Val(xRow("PCS"))
                    .Item(r, _fcol.QTY) = Val(xRow("QTY"))
                    .Item(r, _fcol.TOTAL) = Val(xRow("TOT_AL"))
                    .Item(r, _fcol.TDS) = Val(xRow("TDS"))
                    .Item(r, _fcol.RMK) = xRow("RMK")
                Next
                .EndUpdate()
            End With
' The bill path also passes through this label, but the If below is False for it, so its grid rows
' are left as they are.
LoadPartPayReceipts:
            If _BILLTYPE = BILLTYPE.PART Then
                ' Receipts and payments use separate MenuType ranges and separate item types in
                ' recdtrn_trans, and only row_id 0 vouchers of the given account are listed.
                If _IsthisReceipt Then
                    xCondition = "(recdtrn.`mnuType` between 400 and 499) and "
                    xSubCondition = "DR"
                Else
                    xCondition = "(recdtrn.`mnuType` between 300 and 399) and "
                    xSubCondition = "DP"
                End If
                _SQL = "SELECT " &
                                            "recdtrn.TrnasID AS BID," &
                                            "recdtrn.VoucherNo AS VHNO," &
                                            "recdtrn.Remarks AS RMK," &
                                            "recdtrn.CHQ_DT AS CHQDT," &
                                            "recdtrn.CHQ_NO AS CHQNO," &
                                            "recdtrn.BANK," &
                                            "recdtrn.Amount AS AMOUNT," &
                                            "recdtrn.AUTO_POST AS AUTOPOST," &
                                            "recdtrn.mnuType AS MENUTYPE," &
                                            "recdtrn.Remarks AS REMARK," &
                                            "recdtrn.TransDate AS RECDT," &
                                            "IFNULL(concat(accountmaster.AcName,' [',accountmaster.accode,']'),'[ACCOUNT NOT FOUND]') as PARTY," &
                                            "IFNULL(accountmaster.TrnasID,0) AS PARTY_ID," &
                                            "recdtrn_trans.* " &
                                            "FROM recdtrn " &
                                            "LEFT JOIN recdtrn_trans ON (recdtrn.TrnasID = recdtrn_trans.SlipID) " &
                                            "LEFT JOIN accountmaster ON (recdtrn.AcTransID = accountmaster.TrnasID) where " & IIf(xIds.Length = 0, "", "(recdtrn.TrnasID not in (" & xIds & ")) and ") & xCondition & "(recdtrn.actransid = " & _ACID & ") And " & _
                                             "(recdtrn.CompanyID=" & _COMPANYID & ") and (recdtrn_trans.typeitem='" & xSubCondition & "') and (recdtrn.row_id=0);"
                Using DA As New MySqlDataAdapter(_SQL, _CONN)
                    DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    DA.Fill(dttable)
                End Using
                With FLX
                    .BeginUpdate()
                    ' The cheque number and cheque date take the bill number and date columns, and
                    ' the voucher amount becomes BAMT. The balance and quantity columns are set to
                    ' 0, so SetMachingBills shades nothing for these rows.
                    .Rows.Count = dttable.Rows.Count + 1 '(1 fixed)
                    For Each xRow As DataRow In dttable.Rows
                        r = r + 1
                        .SetCellCheck(r, _fcol.SEL, CheckEnum.Unchecked)
                        .Item(r, _fcol.VHNO) = xRow("VHNO")
                        .Item(r, _fcol.BNO) = xRow("CHQNO")
                        ' The cheque date is formatted in the same dd/MM/yyyy pattern as bill
                        ' dates, because GenerateData parses BDT with ParseExact whatever the
                        ' source of the row.
                        .Item(r, _fcol.BDT) = DateTime.Parse(CType(xRow("CHQDT"), String)).ToString("dd/MM/yyyy")
                        .Item(r, _fcol.BAMT) = Val(xRow("AMOUNT")).ToString("0.00")
                        .Item(r, _fcol.RECDAMT) = 0
                        .Item(r, _fcol.RGAMT) = 0
                        .Item(r, _fcol.RGPAID) = 0
                        .Item(r, _fcol.BAL) = 0
                        .Item(r, _fcol.PARTY) = xRow("PARTY")
                        .Item(r, _fcol.PARTY_ID) = Val(xRow("PARTY_ID"))
                        .Item(r, _fcol.BID) = Val(xRow("BID"))
                        .Item(r, _fcol.PCS) = 0
                        .Item(r, _fcol.QTY) = 0
                        .Item(r, _fcol.TOTAL) = 0
                        .Item(r, _fcol.TDS) = 0
                        .Item(r, _fcol.RMK) = xRow("RMK")
                    Next
                    .EndUpdate()

                End With
            End If

            ' Zero rows returns False with the grid empty. Exactly one row selects it and still
            ' returns False, so xShow takes it without showing the dialog. Two or more rows shade
            ' the matching bills and return True.
            If dttable.Rows.Count > 0 Then
                FLX.Row = 1 'CHOOSING 1 AS 0 IS FIXED
                If dttable.Rows.Count > 1 Then
                    SetMachingBills()
                    LoadPendingBills = True
                End If
            End If
            ' The count is set on every path that gets this far, but it is only seen when the
            ' dialog opens.
            LBL_MSG.Text = dttable.Rows.Count.ToString & " item(s) found "
        Catch ex As Exception
            LoadPendingBills = False
            XtraMessageBox.Show("[LoadPendingBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dttable.Dispose()
        End Try
LoadPendingBillsEnds:
    End Function
    ''' <summary>
    ''' Shades rows whose balance suits the cheque. If a row's balance equals the cheque amount
    ''' exactly, only the first such row is shaded; if none does, every row whose balance is above 0
    ''' and below the cheque is shaded. Example: cheque 5000 with balances 1200, 5000 and 7000
    ''' shades only 5000; with 1200, 4000 and 7000 it shades 1200 and 4000.
    ''' </summary>
    Private Sub SetMachingBills()
        Dim SINGLEBILLROW As Integer = 0
        Try
            If _CHEQUEAMT > 0 Then
                With FLX
                    ' Row 0 is the header, so a result of 0 means no exact match.
                    SINGLEBILLROW = IsSingleBillExisted()
                    If SINGLEBILLROW = 0 Then
                        ' The loop starts at the header, but Val of the caption "BALANCE" is 0, so
                        ' the > 0 test skips that row.
                        For t As Integer = 0 To .Rows.Count - 1
                            If Val(.GetDataDisplay(t, _fcol.BAL)) > 0 Then
                                If IsBillRefereble(Val(.GetDataDisplay(t, _fcol.BAL))) Then
                                    ' The shading starts at column 1, which leaves the SEL tick
                                    ' box unshaded.
                                    .GetCellRange(t, 1, t, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                                End If
                            End If
                        Next
                    Else
                        .GetCellRange(SINGLEBILLROW, 1, SINGLEBILLROW, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                    End If
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetMachingBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' True only when the cheque is strictly larger than the balance. Example: cheque 5000 and
    ''' balance 4000 leaves 1000, so the result is True; equal amounts give False, because
    ''' IsSingleBillExisted handles that case.
    ''' </summary>
    Private Function IsBillRefereble(ByVal balbillamt As Double) As Boolean
        Dim SUBAMT As Double = 0.0
        IsBillRefereble = False
        Try
            SUBAMT = _CHEQUEAMT - balbillamt
            'Cheque amount is larger than bill balance then return true
            If SUBAMT > 0 Then
                IsBillRefereble = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[IsBillRefereble]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the first grid row whose displayed balance equals _CHEQUEAMT exactly, or 0 when none
    ''' does. The compared text was rounded to two decimals by the "0.00" format when the grid was
    ''' filled.
    ''' </summary>
    Private Function IsSingleBillExisted() As Integer
        IsSingleBillExisted = 0
        Try
            With FLX
                For t As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(t, _fcol.BAL)) = _CHEQUEAMT Then
                        IsSingleBillExisted = t
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsSingleBillExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Every close, whether from a button, Esc or the window frame, goes through here, so the form
    ''' is disposed after a single use.
    ''' </summary>
    Private Sub xtraBillLister_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' Also called directly from xShow when the dialog was never shown, so the form is disposed on
    ''' that path as well.
    ''' </summary>
    Private Sub CloseMe()
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Esc with no Ctrl, Shift or Alt held goes to BTN_OK, so Esc means cancel or confirm depending
    ''' on that button's current text.
    ''' </summary>
    Private Sub xtraBillLister_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not (e.Control Or e.Shift Or e.Alt) AndAlso e.KeyCode = Keys.Escape Then
            BTN_OK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' In single-select mode this button always cancels and a bill is confirmed through BTN_SELECT
    ''' or Enter. In multi-select mode CalculateTotal switches its text between cancel and OK.
    ''' </summary>
    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        If _MULTISELECT Then
            ' The text reads "Cancel [Esc]" whenever the ticked total is 0 or less, so confirming
            ' needs at least one ticked row with a positive amount.
            If BTN_OK.Text = "Cancel [Esc]" Then
                _DATATABLE = Nothing : Me.Close()
            ElseIf GenerateData() Then
                Me.Close()
            End If
        Else
            _DATATABLE = Nothing : Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the total after each tick and moves the cursor down one row, unless the edited
    ''' row is the last, so the user can tick rows one after another.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = _fcol.SEL Then
            CalculateTotal()
            ' Rows.Count - 1 is the last data row, because row 0 is the header.
            If e.Row <> FLX.Rows.Count - 1 Then
                FLX.Row = e.Row + 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the tick box is editable. An edit on any other cell is cancelled and the cursor jumps
    ''' to SEL, and when SEL is hidden (single select) every edit is cancelled and the grid is
    ''' read-only.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        With FLX
            If .Cols(_fcol.SEL).Visible Then
                If e.Col <> _fcol.SEL Then
                    e.Cancel = True
                    .Col = _fcol.SEL
                End If
            Else
                e.Cancel = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Adds the result columns and copies grid rows into _DATATABLE, using the display text of each
    ''' cell, which the DataTable converts to the column types. It returns False without any change
    ''' when the grid holds only its header.
    ''' </summary>
    Private Function GenerateData() As Boolean
        GenerateData = False
        Dim CRROW As DataRow
        Try
            If FLX.Rows.Count <= 1 Then Exit Function
            With _DATATABLE
                ' BDT is the only column added without a default, so a row always gets its date
                ' from the grid through ParseExact below.
                .Columns.Add("VHNO", GetType(Integer)).DefaultValue = 0
                .Columns.Add("BNO", GetType(String)).DefaultValue = ""
                .Columns.Add("BDT", GetType(Date))
                .Columns.Add("BAMT", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("RECDAMT", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("RGAMT", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("RGPAID", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("BAL", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("PARTY", GetType(String)).DefaultValue = ""
                .Columns.Add("PARTY_ID", GetType(Integer)).DefaultValue = 0
                .Columns.Add("BID", GetType(Integer)).DefaultValue = 0
                .Columns.Add("PCS", GetType(Integer)).DefaultValue = 0
                .Columns.Add("QTY", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("TOT_AL", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("TDS", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("RMK", GetType(String)).DefaultValue = ""
                ' Single selection copies the current row, FLX.Row, which LoadPendingBills set to
                ' 1 and the user may have moved; multi-selection copies every ticked row from row
                ' 1 down.
                If Not _MULTISELECT Then
                    CRROW = .NewRow
                    CRROW("VHNO") = FLX.GetDataDisplay(FLX.Row, _fcol.VHNO)
                    CRROW("BNO") = FLX.GetDataDisplay(FLX.Row, _fcol.BNO)
                    ' The "/" in the pattern stands for the current culture's date separator both
                    ' here and in the ToString calls that wrote the cell, so the two sides always
                    ' agree.
                    CRROW("BDT") = DateTime.ParseExact(FLX.GetDataDisplay(FLX.Row, _fcol.BDT), "dd/MM/yyyy", Globalization.CultureInfo.CurrentCulture)
                    CRROW("BAMT") = FLX.GetDataDisplay(FLX.Row, _fcol.BAMT)
                    CRROW("RECDAMT") = FLX.GetDataDisplay(FLX.Row, _fcol.RECDAMT)
                    CRROW("RGAMT") = FLX.GetDataDisplay(FLX.Row, _fcol.RGAMT)
                    CRROW("RGPAID") = FLX.GetDataDisplay(FLX.Row, _fcol.RGPAID)
                    CRROW("BAL") = FLX.GetDataDisplay(FLX.Row, _fcol.BAL)
                    CRROW("PARTY") = FLX.GetDataDisplay(FLX.Row, _fcol.PARTY)
                    CRROW("PARTY_ID") = FLX.GetDataDisplay(FLX.Row, _fcol.PARTY_ID)
                    CRROW("BID") = FLX.GetDataDisplay(FLX.Row, _fcol.BID)
                    CRROW("PCS") = FLX.GetDataDisplay(FLX.Row, _fcol.PCS)
                    CRROW("QTY") = FLX.GetDataDisplay(FLX.Row, _fcol.QTY)
                    CRROW("TOT_AL") = FLX.GetDataDisplay(FLX.Row, _fcol.TOTAL)
                    CRROW("TDS") = FLX.GetDataDisplay(FLX.Row, _fcol.TDS)
                    CRROW("RMK") = FLX.GetDataDisplay(FLX.Row, _fcol.RMK)
                    .Rows.Add(CRROW)
                Else
                    ' Row 0 is the header and is skipped. If no row is ticked, the result keeps
                    ' its columns but has no rows, and the function still returns True.
                    For k As Integer = 1 To FLX.Rows.Count - 1
                        If FLX.GetCellCheck(k, _fcol.SEL) = CheckEnum.Checked Then
                            CRROW = .NewRow
                            CRROW("VHNO") = FLX.GetDataDisplay(k, _fcol.VHNO)
                            CRROW("BNO") = FLX.GetDataDisplay(k, _fcol.BNO)
                            CRROW("BDT") = DateTime.ParseExact(FLX.GetDataDisplay(k, _fcol.BDT), "dd/MM/yyyy", Globalization.CultureInfo.CurrentCulture)
                            CRROW("BAMT") = FLX.GetDataDisplay(k, _fcol.BAMT)
                            CRROW("RECDAMT") = FLX.GetDataDisplay(k, _fcol.RECDAMT)
                            CRROW("RGAMT") = FLX.GetDataDisplay(k, _fcol.RGAMT)
                            CRROW("RGPAID") = FLX.GetDataDisplay(k, _fcol.RGPAID)
                            CRROW("BAL") = FLX.GetDataDisplay(k, _fcol.BAL)
                            CRROW("PARTY") = FLX.GetDataDisplay(k, _fcol.PARTY)
                            CRROW("PARTY_ID") = FLX.GetDataDisplay(k, _fcol.PARTY_ID)
                            CRROW("BID") = FLX.GetDataDisplay(k, _fcol.BID)
                            CRROW("PCS") = FLX.GetDataDisplay(k, _fcol.PCS)
                            CRROW("QTY") = FLX.GetDataDisplay(k, _fcol.QTY)
                            CRROW("TOT_AL") = FLX.GetDataDisplay(k, _fcol.TOTAL)
                            CRROW("TDS") = FLX.GetDataDisplay(k, _fcol.TDS)
                            CRROW("RMK") = FLX.GetDataDisplay(k, _fcol.RMK)
                            .Rows.Add(CRROW)
                        End If
                    Next
                End If
            End With
            ' Reached only after every row was added; if any conversion throws, the Catch returns
            ' False and the form stays open.
            GenerateData = True
        Catch ex As Exception
            GenerateData = False
            XtraMessageBox.Show("[GenerateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            CRROW = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sums BAL (BAMT for part vouchers) over the ticked rows. Example: 1200.50 + 799.50 gives "2000.00", and the button
    ''' becomes OK. A total of 0 turns it back to Cancel.
    ''' </summary>
    Private Sub CalculateTotal()
        Dim xTotal As Double = 0
        Try
            With FLX
                For k As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(k, _fcol.SEL) = CheckEnum.Checked Then
                        xTotal += Val(.GetDataDisplay(k, If(_BILLTYPE = BILLTYPE.PART, _fcol.BAMT, _fcol.BAL)))
                    End If
                Next
            End With
            TXT_SUM.Text = xTotal.ToString("0.00")
            If xTotal > 0 Then
                BTN_OK.Text = "OK [Esc]"
            Else
                BTN_OK.Text = "Cancel [Esc]"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' BTN_SELECT is visible only in single-select mode, where GenerateData copies the current row.
    ''' </summary>
    Private Sub BTN_SELECT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SELECT.Click
        If GenerateData() Then Me.Close()
    End Sub
    Private Sub FLX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FLX.KeyPress
        ' Enter (character code 13) confirms the current row in single-select mode through the
        ' same path as BTN_SELECT; in multi-select mode it is left to the grid.
        If Not _MULTISELECT AndAlso Asc(e.KeyChar) = Keys.Enter Then
            BTN_SELECT.PerformClick()
        End If
    End Sub
End Class
