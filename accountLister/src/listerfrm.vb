Imports MySql.Data.MySqlClient

''' <summary>
''' The account and bill lister that the entry forms open from an account or bill box.
''' LoadLister reads the accounts (or bills) that the caller's arguments allow, keeps those that
''' start with the text typed so far, and lets the user narrow the list and pick one (Enter or
''' double click; Escape cancels). A typed text that names exactly one of them, or that only one
''' of them starts with, is taken at once without showing the window. The picked row comes back
''' as a one-row table, or an empty table when nothing was picked.
''' Account rows carry TrnasID, Account (the name), AcCode, CityName, AcGpName, AC_TR_TYPE,
''' Broker_ID, Broker, TDSPer, MenuType, Levels, Percentage, Int_Perc, SDays, AcDays, AcLimit,
''' PDisc, PCK_Rate, AcTerms, PStatus, AcPhone, AcAddress. Bill rows carry BillID, Bill, Dates
''' (yyyy-MM-dd), Voucher, MenuType, EptID, Account and TrnasID (the party), Broker_Name,
''' Broker_ID, Challn, NetAmount and Pending.
''' </summary>
Public Class listerfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' What is listed. The callers name the same lists in several ways: every account, the sales
    ''' parties ('sale'), the purchase parties ('purc'), the brokers ('brkr'), or bills.
    ''' </summary>
    Public Enum ListerEnum As Integer
        ' Accounts of every type.
        Normal = 0
        Account = 1
        Accounts = 1
        Account_lister = 1
        AccountByMenuType = 1
        MainAccount = 1
        SubAccount = 1
        All = 1
        ALLENTITES = 1
        MasterBase = 1
        FULLACLIST = 1
        F_AccountLister = 1
        LISTER_ACCOUNT = 1
        LISTER_MAC_ACCOUNT = 1
        Searchby_Name = 1
        NAME = 1
        oneColoum = 1
        ForReports = 1
        PCKLister = 1
        Parties = 1
        PartiesLister = 1
        PartyLister = 1
        inidvidualbills = 1
        ' Sales parties.
        CUSTOMER = 2
        DEBTOR_ = 2
        ' Purchase parties.
        supplierlist = 3
        SUNDRY_CREDITORS = 3
        ' Brokers.
        Broker = 4
        ' Bills of every kind.
        Bill = 10
        Bills = 10
        BillLister = 10
        BillNo = 10
        BillStatus = 10
        LristerByBillNo = 10
        PartyBillLister = 10
        rcptBills = 10
        ' Purchase bills and sale bills.
        Purchase = 11
        Sale = 12
    End Enum

    ''' <summary>
    ''' Which bills: purchase bills (INWARD menus), sale bills (OUTWARD menus), or every kind; the
    ''' adjusted kinds also select on payment.
    ''' </summary>
    Public Enum BillEnum As Integer
        NONE = 0
        NA_ = 0
        ALL = 0
        _ALL = 0
        getAll = 0
        AllBills = 0
        Allvoucher = 0
        Both = 0
        billNo = 0
        individualbills = 0
        NON_GROUP_SUB = 0
        ESTIMATE = 0
        AdAdjusted = 0
        [Equals] = 0
        PURCHASE_RG_BILLS = 1
        PURCHASE_QTTNS_RG_BILLS = 1
        Dealers = 1
        SALES = 2
        Rec = 2
        RecBills = 2
        CustBill = 2
        NonAdjusted = 3
        Paid = 4
    End Enum

    ''' <summary>
    ''' Bill status: every bill, or only those not yet fully paid.
    ''' </summary>
    Public Enum BillStatEnum As Integer
        All = 0
        NONE = 0
        Normal = 0
        ALLBILLS = 0
        ALL_BILLS = 0
        AS_ALL = 0
        bills_all = 0
        billStatBoth = 0
        getAll = 0
        _ALL_Confirmed_UnConfirmed = 0
        Active = 0
        Actual_e = 0
        AzOnly = 0
        UNMARK = 0
        Pending = 1
        pendingbills = 1
        UNPAID = 1
    End Enum

    Private WithEvents txtSearch As New TextBox
    Private WithEvents grdList As New DataGridView
    Private lblCount As New Label
    Private _Rows As New DataTable
    Private _Picked As DataTable
    Private _BillMode As Boolean
    Private _Decimals As String = ""

    Public Sub New()
        Me.Text = "Accounts"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(640, 420)
        Me.KeyPreview = True
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        txtSearch.Dock = DockStyle.Top
        lblCount.Dock = DockStyle.Bottom
        lblCount.Height = 18
        With grdList
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With
        Me.Controls.Add(grdList)
        Me.Controls.Add(txtSearch)
        Me.Controls.Add(lblCount)
    End Sub

    ''' <summary>
    ''' Lists accounts, or bills when pLister names a bill list or a party (pPartyID) is given,
    ''' and returns the picked row.
    ''' Accounts: of the company's group (the company and its master company, companymaster;
    ''' every company for 0), of the type that pLister names (brokers also for pBrokerOnly),
    ''' leaving out the account selectedcomid (the account already chosen in the other box).
    ''' Bills: of the company (its group with pShowAllGroup; every company for 0), of the party
    ''' pPartyID when given, of the kind pLister/pBillType name, only unpaid ones for
    ''' BillStatEnum.Pending or BillEnum.NonAdjusted (paid ones for BillEnum.Paid), leaving out the
    ''' bill numbers in pSkipBills (a quoted, comma separated list, as the forms build it).
    ''' pDecimals formats the amounts. pMultiSelect, pAcYear, showOnlysamebills and pShowAddNew are
    ''' taken for the callers' sake: the list is of the connected year and adds no accounts.
    ''' </summary>
    Public Function LoadLister(ByVal parent As Form, ByVal pLister As ListerEnum, ByVal pSearchText As String,
                               Optional ByVal pDecimals As String = "0", Optional ByVal _CompanyID As Integer = 0,
                               Optional ByVal CN As MySqlConnection = Nothing, Optional ByVal pPartyID As Integer = 0,
                               Optional ByVal selectedcomid As String = "", Optional ByVal pBillType As BillEnum = BillEnum.NONE,
                               Optional ByVal pSkipBills As String = "", Optional ByVal pBillStat As BillStatEnum = BillStatEnum.All,
                               Optional ByVal pShowAllGroup As Boolean = False, Optional ByVal pMultiSelect As Boolean = False,
                               Optional ByVal pAcYear As String = "", Optional ByVal pBrokerOnly As Boolean = False,
                               Optional ByVal showOnlysamebills As Boolean = True, Optional ByVal pShowAddNew As Boolean = False) As DataTable
        Dim search As String = If(pSearchText, "").Trim
        _BillMode = pLister >= ListerEnum.Bill OrElse pPartyID > 0
        Using cmd As New MySqlCommand("", CN)
            If _BillMode Then
                BuildBillQuery(cmd, pLister, _CompanyID, pPartyID, pBillType, pSkipBills, pBillStat, pShowAllGroup)
                Me.Text = "Bills"
            Else
                BuildAccountQuery(cmd, pLister, _CompanyID, Val(selectedcomid), pBrokerOnly)
            End If
            _Rows = New DataTable
            Using da As New MySqlDataAdapter(cmd)
                da.Fill(_Rows)
            End Using
        End Using
        _Picked = _Rows.Clone()

        ' A text that names one row exactly, or that only one row starts with, is taken at once.
        If search.Length > 0 Then
            Dim keyCol As String = If(_BillMode, "bill", "account")
            Dim exact As DataRow() = _Rows.Select(keyCol & " = '" & search.Replace("'", "''") & "'")
            If exact.Length = 1 Then
                _Picked.ImportRow(exact(0))
                Return _Picked
            End If
            _Rows.DefaultView.RowFilter = SearchFilter(search)
            If _Rows.DefaultView.Count = 1 Then
                _Picked.ImportRow(_Rows.DefaultView(0).Row)
                Return _Picked
            End If
            _Rows.DefaultView.RowFilter = ""
        End If

        _Decimals = If(pDecimals, "")
        grdList.DataSource = _Rows.DefaultView
        txtSearch.Text = search
        txtSearch.SelectionStart = txtSearch.Text.Length
        Filter()
        Me.ActiveControl = txtSearch
        Me.ShowDialog(parent)
        Return _Picked
    End Function

    ''' <summary>
    ''' The company ids that share the company's accounts: the company and its master company.
    ''' </summary>
    Private Shared Function GroupCompanyIDs(ByVal pCompanyID As Integer, ByVal conn As MySqlConnection) As List(Of Integer)
        Dim ids As New List(Of Integer) From {pCompanyID}
        Using cmd As New MySqlCommand("SELECT MasterCoID FROM companymaster WHERE TrnasID=@coid;", conn)
            cmd.Parameters.AddWithValue("@coid", pCompanyID)
            Dim wasClosed As Boolean = conn.State = ConnectionState.Closed
            If wasClosed Then conn.Open()
            Try
                Using rdr As MySqlDataReader = cmd.ExecuteReader
                    While rdr.Read
                        If Not rdr.IsDBNull(0) AndAlso rdr.GetInt32(0) > 0 AndAlso Not ids.Contains(rdr.GetInt32(0)) Then ids.Add(rdr.GetInt32(0))
                    End While
                End Using
            Finally
                If wasClosed Then conn.Close()
            End Try
        End Using
        Return ids
    End Function

    Private Shared Function InList(ByVal cmd As MySqlCommand, ByVal prefix As String, ByVal values As IEnumerable(Of Object)) As String
        Dim names As New List(Of String)
        For Each v As Object In values
            Dim p As String = "@" & prefix & names.Count
            cmd.Parameters.AddWithValue(p, v)
            names.Add(p)
        Next
        Return String.Join(",", names)
    End Function

    Private Shared Sub BuildAccountQuery(ByVal cmd As MySqlCommand, ByVal pLister As ListerEnum, ByVal pCompanyID As Integer, ByVal pSkipAcID As Double, ByVal pBrokerOnly As Boolean)
        Dim where As String = " WHERE (1=1)"
        If pCompanyID > 0 Then
            where &= " AND (accountmaster.companyid IN (" & InList(cmd, "co", GroupCompanyIDs(pCompanyID, cmd.Connection).Cast(Of Object)) & "))"
        End If
        Dim trType As String = ""
        Select Case pLister
            Case ListerEnum.CUSTOMER : trType = "sale"
            Case ListerEnum.supplierlist : trType = "purc"
            Case ListerEnum.Broker : trType = "brkr"
        End Select
        If pBrokerOnly Then trType = "brkr"
        If trType.Length > 0 Then
            where &= " AND (accountmaster.ac_tr_type = @trtype)"
            cmd.Parameters.AddWithValue("@trtype", trType)
        End If
        If pSkipAcID <> 0 Then
            where &= " AND (accountmaster.trnasid <> @skipid)"
            cmd.Parameters.AddWithValue("@skipid", CInt(pSkipAcID))
        End If
        cmd.CommandText = "SELECT accountmaster.acname AS Account, accountmaster.accode AS AcCode, accountmaster.cityname AS CityName," &
            " accountmaster.acgpname AS AcGpName, accountmaster.ac_tr_type AS AC_TR_TYPE, accountmaster.trnasid AS TrnasID," &
            " accountmaster.acbrokercode AS Broker_ID, IFNULL(broker.acname,'') AS Broker, accountmaster.actds AS TDSPer," &
            " accountmaster.menu_type AS MenuType, accountmaster.levels AS Levels, accountmaster.percentage AS Percentage," &
            " accountmaster.int_perc AS Int_Perc, accountmaster.acsdays AS SDays, accountmaster.acdays AS AcDays," &
            " accountmaster.aclimit AS AcLimit, accountmaster.pdisc AS PDisc, accountmaster.packrate AS PCK_Rate," &
            " accountmaster.acterms AS AcTerms, accountmaster.pstatus AS PStatus, TRIM(CONCAT(accountmaster.acphone,' ',accountmaster.mobile)) AS AcPhone," &
            " TRIM(CONCAT(accountmaster.acflatno,' ',accountmaster.acstreetrd,' ',accountmaster.acothers,' ',accountmaster.cityname)) AS AcAddress, accountmaster.sms AS SMS" &
            " FROM accountmaster LEFT JOIN accountmaster broker ON (broker.trnasid = accountmaster.acbrokercode)" &
            where & " ORDER BY accountmaster.acname;"
    End Sub

    Private Shared Sub BuildBillQuery(ByVal cmd As MySqlCommand, ByVal pLister As ListerEnum, ByVal pCompanyID As Integer, ByVal pPartyID As Integer,
                                      ByVal pBillType As BillEnum, ByVal pSkipBills As String, ByVal pBillStat As BillStatEnum, ByVal pShowAllGroup As Boolean)
        Dim where As String = " WHERE (1=1)"
        If pCompanyID > 0 Then
            Dim cos As List(Of Integer) = If(pShowAllGroup, GroupCompanyIDs(pCompanyID, cmd.Connection), New List(Of Integer) From {pCompanyID})
            where &= " AND (billmaster.coid IN (" & InList(cmd, "co", cos.Cast(Of Object)) & "))"
        End If
        If pPartyID > 0 Then
            where &= " AND (billmaster.actrnasid = @party)"
            cmd.Parameters.AddWithValue("@party", pPartyID)
        End If
        Dim transType As String = ""
        If pLister = ListerEnum.Purchase OrElse pBillType = BillEnum.PURCHASE_RG_BILLS Then transType = "INWARD"
        If pLister = ListerEnum.Sale OrElse pBillType = BillEnum.SALES Then transType = "OUTWARD"
        If transType.Length > 0 Then
            where &= " AND (billmaster.menutype IN (SELECT menumaster.menutype FROM menumaster WHERE menumaster.trans_type = @transtype))"
            cmd.Parameters.AddWithValue("@transtype", transType)
        End If
        ' A bill's balance as the pending bill list (xtraBillLister) takes it: the net and its
        ' add/less less what was received or paid against it (recpayamount) and the return paid.
        Const balance As String = "((billmaster.netamount + billmaster.tot_al) - billmaster.recpayamount - billmaster.rg_paid)"
        If pBillStat = BillStatEnum.Pending OrElse pBillType = BillEnum.NonAdjusted Then
            where &= " AND (" & balance & " > 0)"
        ElseIf pBillType = BillEnum.Paid Then
            where &= " AND (" & balance & " <= 0)"
        End If
        Dim skip As New List(Of Object)
        For Each b As String In If(pSkipBills, "").Split(","c)
            b = b.Trim
            If b.Length >= 2 AndAlso b.StartsWith("'") AndAlso b.EndsWith("'") Then b = b.Substring(1, b.Length - 2).Replace("\'", "'").Replace("\\", "\")
            If b.Length > 0 Then skip.Add(b)
        Next
        If skip.Count > 0 Then where &= " AND (billmaster.bill NOT IN (" & InList(cmd, "sb", skip) & "))"
        cmd.CommandText = "SELECT billmaster.bill AS Bill, DATE_FORMAT(billmaster.billdate,'%Y-%m-%d') AS Dates, billmaster.voucherno AS Voucher," &
            " IFNULL(accountmaster.acname,'') AS Account, billmaster.netamount AS NetAmount," &
            " " & balance & " AS Pending, billmaster.challn AS Challn, billmaster.trnasid AS BillID," &
            " billmaster.menutype AS MenuType, billmaster.eptid AS EptID, billmaster.actrnasid AS TrnasID," &
            " IFNULL(broker.acname,'') AS Broker_Name, billmaster.brokercode AS Broker_ID" &
            " FROM billmaster LEFT JOIN accountmaster ON (accountmaster.trnasid = billmaster.actrnasid)" &
            " LEFT JOIN accountmaster broker ON (broker.trnasid = billmaster.brokercode)" &
            where & " ORDER BY billmaster.billdate, billmaster.bill;"
    End Sub

    ''' <summary>
    ''' Rows whose name (or code) starts with the text, or for bills whose bill number does.
    ''' </summary>
    Private Function SearchFilter(ByVal text As String) As String
        Dim esc As String = text.Replace("'", "''").Replace("[", "[[]").Replace("]", "[]]").Replace("*", "[*]").Replace("%", "[%]")
        If _BillMode Then Return "Bill LIKE '" & esc & "*'"
        Return "Account LIKE '" & esc & "*' OR AcCode LIKE '" & esc & "*'"
    End Function

    ''' <summary>
    ''' The grid makes its columns once it is bound on the shown window: only the ones a person
    ''' picks by are shown.
    ''' </summary>
    Private Sub grdList_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles grdList.DataBindingComplete
        Dim shown As String() = If(_BillMode,
            New String() {"Bill", "Dates", "Voucher", "Account", "NetAmount", "Pending"},
            New String() {"Account", "AcCode", "CityName", "AcGpName", "AC_TR_TYPE"})
        For Each col As DataGridViewColumn In grdList.Columns
            col.Visible = shown.Contains(col.Name, StringComparer.OrdinalIgnoreCase)
            If col.Name = "NetAmount" OrElse col.Name = "Pending" Then
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                If _Decimals.Contains("0") Then col.DefaultCellStyle.Format = _Decimals
            End If
        Next
        ' The first shown column (the name or bill) takes twice the width of the others.
        grdList.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Dim unit As Integer = Math.Max(40, (grdList.ClientSize.Width - 4) \ (shown.Length + 1))
        For Each name As String In shown
            If grdList.Columns.Contains(name) Then grdList.Columns(name).Width = If(name = shown(0), 2 * unit, unit)
        Next
    End Sub

    Private Sub Filter()
        _Rows.DefaultView.RowFilter = If(txtSearch.Text.Trim.Length = 0, "", SearchFilter(txtSearch.Text.Trim))
        lblCount.Text = _Rows.DefaultView.Count & " found"
    End Sub

    Private Sub Pick()
        If grdList.CurrentRow Is Nothing Then Exit Sub
        _Picked.Rows.Clear()
        _Picked.ImportRow(CType(grdList.CurrentRow.DataBoundItem, DataRowView).Row)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        Filter()
    End Sub

    Private Sub listerfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                Pick()
            Case Keys.Escape
                Me.Close()
            Case Keys.Down, Keys.Up
                ' The arrows move through the list while typing goes on in the search box.
                If grdList.Rows.Count > 0 AndAlso Not grdList.Focused Then
                    Dim i As Integer = If(grdList.CurrentRow Is Nothing, 0, grdList.CurrentRow.Index + If(e.KeyCode = Keys.Down, 1, -1))
                    i = Math.Max(0, Math.Min(grdList.Rows.Count - 1, i))
                    ' Mono's Columns.GetFirstColumn(Visible) finds none: the first visible column is looked up.
                    Dim firstShown As DataGridViewColumn = grdList.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(c) c.Visible)
                    If firstShown IsNot Nothing Then grdList.CurrentCell = grdList.Rows(i).Cells(firstShown.Index)
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub grdList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdList.CellDoubleClick
        If e.RowIndex >= 0 Then Pick()
    End Sub

End Class
