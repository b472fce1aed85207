' Builds a brokerwise ledger report on a Windows form. The user picks brokers, companies, accounts
' and items through one shared selection grid, and a single UNION query over GARRETRA vouchers and
' bills then feeds an SlReport grouped by broker and account. The constructor opens the MySQL
' connection kept in conn, which the data adapters and GetOpeningBalance reuse, sets the default
' date range and preselects the current company. LoadMe must be called next to check the privilege
' and show the form. Each selection button loads GridList1, and the grid's Validating handler
' stores the picked ids and reruns that button's handler to refresh its label. The OK handler
' walks the sorted rows, adding an opening balance, per-account totals and a closing balance.
Imports MySql.Data.MySqlClient
Public Class frmBrokerwiseLedger
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and shared by every adapter query and by GetOpeningBalance; LoadMe
    ''' closes it when permission is denied.
    ''' </summary>
    Dim conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Number format such as "0.00"; the count of characters after "0." is also used as the SQL
    ''' DECIMAL scale in the report query.
    ''' </summary>
    Dim coDecimalFormat As String
    Dim dtName As String = ""
    ''' <summary>
    ''' Only its first four characters are read, as the year of the 1 April start date.
    ''' </summary>
    Dim _GolbalDate As String = ""
    Dim iCompanyid As Int32
    ''' <summary>
    ''' strAccount, strItem, strComp and strBroker hold selection strings in "( ... )" form that are
    ''' pasted into SQL IN clauses; an empty string means no selection.
    ''' </summary>
    Dim strAccount As String = ""
    Dim strItem As String = ""
    Dim strComp As String = ""
    ''' <summary>
    ''' Company id passed to the grid only the first time the company list opens; btnCompany_Click
    ''' resets it to 0 afterwards.
    ''' </summary>
    Dim nCompid As Integer = 0
    Private _gblMdi As System.Windows.Forms.Form
    Dim strBroker As String = ""
    Dim nBroker As Integer = 0
    Private _gblUserID As Integer
    Public Sub New(ByVal databaseName As String, ByVal GolbalDate As String, ByVal nCompanyid As Integer, ByVal gblMdi As System.Windows.Forms.Form, ByVal gblUserID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        dtName = databaseName
        _gblUserID = gblUserID
        coDecimalFormat = "0.00"
        iCompanyid = nCompanyid
        _GolbalDate = GolbalDate
        Services = New RaldaDor.Services.Fetch(databaseName)
        ' The connection is opened here and stays open for the form's lifetime unless LoadMe
        ' closes it.
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' Builds the format from the company's decimal count. For example, 3 gives Space(3) = "
        ' ", which becomes "000", so the format is "0.000".
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(iCompanyid, conn)), " ", "0")
        ' The From date defaults to 1 April of the year taken from _GolbalDate; a value starting
        ' "2023" gives 01-04-2023. To defaults to today.
        txtFrom.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
        txtTo.Text = Date.Now().Date().ToString("dd-MM-yyyy")
        Me.lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & nCompanyid).Tables(0).Rows(0)(0)
        ' Preselects the current company in the same "( id )" form the selection grid produces, so
        ' the OK button's company check passes without opening the list. For id 5 this gives "( 5
        ' )".
        strComp = "( " & nCompanyid & " )"
        nCompid = nCompanyid
        _gblMdi = gblMdi
    End Sub
    ''' <summary>
    ''' Must be called after the constructor. Without the sales report privilege it closes the
    ''' shared connection and returns without showing the form.
    ''' </summary>
    Public Sub LoadMe()
        ''CHECK PERMISSION
        Using per As New GARRETRA.Users.Privileges
            Dim r = per.GetStandardPrivilege(_gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.Sales_Report_And_View_Entry, conn)
            If r = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Exit Sub
            End If
        End Using
        Me.Show()
    End Sub
    ''' <summary>
    ''' Closes the selection overlay and brings back the OK and Cancel buttons that GridListValid
    ''' hid. Pressing Escape or F9 reaches here too.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.GridList1.Visible = False
        Me.GridList1.txt_search.Text = ""
        Me.lblPostName.Visible = False
        Me.btnBack.Visible = False
        Me.Button1.Visible = True
        Me.Button2.Visible = True
    End Sub
    ''' <summary>
    ''' Lays GridList1 over Panel1 and stores the clicked button's text in its Tag.
    ''' GridList1_Validating routes the selection by that Tag, so the button texts must stay exactly
    ''' "Account", "Item", "Company" and "Broker".
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        Me.GridList1.Visible = True
        Me.GridList1.Tag = CType(sender, Button).Text
        Me.GridList1.Top = (Me.Panel1.Top - 5)
        Me.GridList1.Left = (Me.Panel1.Left - 2)
        Me.GridList1.Width = (Me.Panel1.Width - 2)
        Me.GridList1.Height = (Me.Panel1.Height - 5)
        Me.btnBack.Visible = True
        Me.lblPostName.Visible = True
        Me.lblPostName.Text = "Select " & StrConv(CType(sender, Button).Text, VbStrConv.ProperCase)
        Me.lblPostName.ForeColor = Color.Chocolate
        Me.lblPostName.BringToFront()
        Me.Button1.Visible = False
        Me.Button2.Visible = False
        Me.GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the grid while it is shown. It turns the picked values into a
    ''' selection string for the list named in Tag, then reruns that button's handler so the label
    ''' shows the new choice. That handler also reloads the grid and calls GridListValid again.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If Me.GridList1.Visible = True Then
            If Me.GridList1.Tag = "Account" Then
                Me.strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, ReportDesignerIxvezo.GridList).GetValue)
                Me.btnAccount_Click(btnAccount, Nothing)
            ElseIf Me.GridList1.Tag = "Item" Then
                Me.strItem = MIVOTOR.Class1.ArrayToStrList(CType(sender, ReportDesignerIxvezo.GridList).GetValue)
                Me.btnItem_Click(btnItem, Nothing)
            ElseIf Me.GridList1.Tag = "Company" Then
                Me.strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, ReportDesignerIxvezo.GridList).GetValue)
                Me.btnCompany_Click(btnCompany, Nothing)
            ElseIf Me.GridList1.Tag = "Broker" Then
                Me.strBroker = MIVOTOR.Class1.ArrayToStrList(CType(sender, ReportDesignerIxvezo.GridList).GetValue)
                Me.btnBroker_Click(btnBroker, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads every account into the selection grid together with the current selection string, then
    ''' labels the choice. An empty selection or one covering every account shows "All", a single id
    ''' shows that account's name, and anything else shows "Selective".
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dtPart As New DataTable
        Dim sSql As String = ""
        sSql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " & _
" order by 2;"
        Using adp As New MySqlDataAdapter(sSql, conn)
            adp.Fill(dtPart)
        End Using
        Me.GridList1.LoadCursor(dtPart, "", False, 0, True, Me.strAccount, "SELECTION", "sFieldText")
        If Me.strAccount = "" Then
            Me.lblAccount.Text = "All"
        Else
            Dim str1 As String
            ' Strips the two characters at each end of the selection string, so "( 3,7 )" becomes
            ' "3,7" for the IN list.
            str1 = Me.strAccount.Substring(2, Me.strAccount.Length - 4)
            Dim dtGridList As New DataTable
            sSql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " & _
" where a.trnasId in (" & str1 & ") order by 2;"
            Using adp As New MySqlDataAdapter(sSql, conn)
                adp.Fill(dtGridList)
            End Using
            ' Counts ids by commas. With 12 accounts listed and 12 ids picked, the lookup returns
            ' 12 rows and the label reads "All".
            If Me.strAccount.Split(",").Length = 1 Then
                If dtGridList.Rows.Count > 0 Then
                    Me.lblAccount.Text = dtGridList.Rows(0).Item(1)
                End If
            Else
                If dtGridList.Rows.Count = dtPart.Rows.Count Then
                    Me.lblAccount.Text = "All"
                Else
                    Me.lblAccount.Text = "Selective"
                End If
            End If
            dtGridList.Dispose()
        End If
        Me.GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Works the same way as btnAccount_Click for companies, but the first call also passes True
    ''' and the constructor's company id to LoadCursor.
    ''' </summary>
    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim dtPart As New DataTable
        Dim sSql As String = ""
        sSql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " & _
" order by 2;"
        Using adp As New MySqlDataAdapter(sSql, conn)
            adp.Fill(dtPart)
        End Using
        Me.GridList1.LoadCursor(dtPart, "", True, nCompid, True, Me.strComp, "SELECTION", "sFieldText")
        If Me.strComp = "" Then
            Me.lblCompany.Text = "All"
        Else
            Dim str1 As String
            str1 = Me.strComp.Substring(2, Me.strComp.Length - 4)
            Dim dtGridList As New DataTable
            sSql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " & _
" where a.trnasId in (" & str1 & ") order by 2;"
            Using adp As New MySqlDataAdapter(sSql, conn)
                adp.Fill(dtGridList)
            End Using
            If Me.strComp.Split(",").Length = 1 Then
                If dtGridList.Rows.Count > 0 Then
                    Me.lblCompany.Text = dtGridList.Rows(0).Item(1)
                End If
            Else
                If dtGridList.Rows.Count = dtPart.Rows.Count Then
                    Me.lblCompany.Text = "All"
                Else
                    Me.lblCompany.Text = "Selective"
                End If
            End If
            dtGridList.Dispose()
        End If
        Me.GridListValid(sender)
        ' After the first opening, later calls pass 0 to LoadCursor instead of the constructor's
        ' company id.
        nCompid = 0
    End Sub
    ''' <summary>
    ''' Works the same way as btnAccount_Click for items. The chosen items filter only the bill item
    ''' and bill total parts of the report query.
    ''' </summary>
    Private Sub btnItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Dim dtPart As New DataTable
        Dim sSql As String = ""
        sSql = "select a.`TrnasID`, a.ItemName  from ItemMaster a   " & _
" order by 2;"
        Using adp As New MySqlDataAdapter(sSql, conn)
            adp.Fill(dtPart)
        End Using
        Me.GridList1.LoadCursor(dtPart, "", False, 0, True, Me.strItem, "SELECTION", "sFieldText")
        If Me.strItem = "" Then
            Me.lblItem.Text = "All"
        Else
            Dim str1 As String
            str1 = Me.strItem.Substring(2, Me.strItem.Length - 4)
            Dim dtGridList As New DataTable
            sSql = "select a.`TrnasID`, a.ItemName  from ItemMaster a   " & _
" where a.trnasId in (" & str1 & ") order by 2;"
            Using adp As New MySqlDataAdapter(sSql, conn)
                adp.Fill(dtGridList)
            End Using
            If Me.strItem.Split(",").Length = 1 Then
                If dtGridList.Rows.Count > 0 Then
                    Me.lblItem.Text = dtGridList.Rows(0).Item(1)
                End If
            Else
                If dtGridList.Rows.Count = dtPart.Rows.Count Then
                    Me.lblItem.Text = "All"
                Else
                    Me.lblItem.Text = "Selective"
                End If
            End If
            dtGridList.Dispose()
        End If
        Me.GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Builds and shows the report. A broker and a company must both be selected; an account or
    ''' item selection is optional. Any exception is shown in a message box, and the query table is
    ''' disposed in Finally.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sSql As String = ""
        Dim dtBank As New DataTable
        Dim dtPart As New DataTable
        Dim dtComp As New DataTable
        Dim SlReport As New SlReport(dtName, iCompanyid, conn)
        Dim Ref As String = ""
        Dim Part As String = ""
        Dim ncntbank As Decimal = 0
        Dim ncntSave As Decimal = 0
        Dim namt As Double = 0.0
        Dim sAccGroup As String = ""
        Dim spercent As String = ""
        Dim dtop As New DataTable
        Dim dsa As New DataSet
        Dim sAccstr As String = ""
        Dim saccid As String = ""
        Dim scoid As String = ""
        Try
            If Me.strBroker = "" Then
                MessageBox.Show("You have to selected particular Broker from the given list" & vbCrLf & "First click the Broker button, then You Can Select it")
                Exit Sub
            End If
            If Me.strComp = "" Then
                MessageBox.Show("You have to selected particular Company from the given list" & vbCrLf & "First click the Company button, then You Can Select it")
                Exit Sub
            End If
            ' Column keys set here are the names later passed to Fields, GroupText and HideColumn,
            ' so renaming one means renaming every use.
            SlReport.AddColumn("Account", "Account", "C", 30, , True)
            SlReport.AddColumn("Broker", "Broker", "C", 30, , True)
            SlReport.AddColumn("VourcherNo", "VourcherNo", "C", 5, , True)
            SlReport.AddColumn("Date", "Date", "D", 10, , True)
            SlReport.AddColumn("Bill", "Bill", "C", 5, , True)
            SlReport.AddColumn("Refrence", "Refrence", "C", 60, , True)
            SlReport.AddColumn("DrAmount", "DrAmount", "N", 12, "########" & coDecimalFormat, True)
            SlReport.AddColumn("CrAmount", "CrAmount", "N", 12, "########" & coDecimalFormat, True)
            ' Side holds the age in days of each voucher line, counted up to the day after the To
            ' date.
            SlReport.AddColumn("Side", "Side", "N", 4, "#######0", True)
            Dim acids As String = ""
            If Me.strAccount <> "" Then
                acids = Me.strAccount.Substring(2, Me.strAccount.Length - 4)
            End If
            ' The four parts joined by UNION ALL share the column names of the first SELECT, so
            ' every part must keep the same column order. The loop reads Broker, AcName, Code,
            ' CompanyID and bcd by those first names. Code marks the row kind: '' for voucher
            ' lines from GARRETRA, 'A' for bill item lines, 'Bold' for bill totals and 'Transport' for
            ' transport notes. Only the GARRETRA part has non-zero DrAmount and CrAmount, so bill lines
            ' never change the running totals. The item filter applies only to the two item-based
            ' bill parts. Bills with MenuType 2201 to 2299 are left out. The selection strings go
            ' straight into IN, so they must keep their "( ... )" form.
            sSql = " SELECT d.AcName as broker, concat( B.`AcName`, ' [',b.accode,']') as AcName,  cast(A.`VoucherNo` as char) as `VoucherNo`, A.`AcDate`, " & _
"         A.`Bill`,C.ACNAME AS REF, " & _
"        cast(A.`DrAmount` as DECIMAL(65," & (coDecimalFormat.Length - 2) & ")) as `DrAmount`, " & _
"        cast( A.`CrAmount` as DECIMAL(65," & (coDecimalFormat.Length - 2) & ")) as  `CrAmount`,A.`BillID`,A.`VoucherNo` `Voucher`, " & _
"         A.`MenuType`,'' Code,b.AcGpName, A.`AcTrnasID`, a.CompanyId, a.bcd  " & _
" FROM GARRETRA A  LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
" LEFT JOIN `accountmaster` C ON A.`RefAcTrnasID` = C.`TrnasID` " & _
" LEFT JOIN `accountmaster` d ON d.`TrnasID` = a.bcd " & _
" WHERE 1 = 1 " & IIf(Me.strAccount <> "", " and B.trnasid in  " & strAccount, "") & " and a.`CompanyID` in " & strComp & _
IIf(Me.strBroker <> "", " and a.bcd in " & Me.strBroker, "") & _
 " and a.AcDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" _
 & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & " and a.BillId <> -100 " & _
" UNION ALL " & _
" SELECT f.AcName as broker, concat( B.`AcName`, ' [',b.accode,']'), '', " & _
" A.BILLDATE, cast(D.`SRNO` as char), " & _
"        cast(concat(rpad(E.`ITEMNAME`,30,' '), lpad(case when d.`PER` = 'P' then D.`PCS` else round(D.`QTY`,2) end,10,' '), " & _
"        lpad(round(D.`RATE`,2),10,' ' ), lpad(round( D.`AMOUNT`,2),12,' '))  as char), " & _
"        cast(0 as decimal),  cast(0 as decimal), A.`TrnasID`,A.`VoucherNo` `Voucher`, " & _
"        A.`MenuType`,'A',b.AcGpName, A.`AcTrnasID`, a.CoId, a.BrokerCode  " & _
" FROM `billmaster` A " & _
" LEFT JOIN BTRANS D ON D.`BILLTRANSID` = A.`TrnasID` " & _
" LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
" LEFT JOIN `accountmaster` C ON A.`mnuAcTransID` = C.`TrnasID` " & _
" LEFT JOIN `accountmaster` f ON f.`TrnasID` = a.brokerCode " & _
" LEFT JOIN ITEMMASTER E ON E.`TRNASID` = D.`ITEMCODE` " & _
" WHERE ( not ( a.`MenuType` between 2201 and 2299 ) )" & IIf(strAccount <> "", " and B.trnasid in  " & strAccount, "") & " and a.coid in  " & strComp & _
" and a.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" _
 & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & IIf(Me.strBroker <> "", " and a.BrokerCode in " & Me.strBroker, "") & IIf(Me.strItem <> "", " and d.ItemCode in " & Me.strItem, "") & _
" union all " & _
" SELECT g.AcName as broker, concat( B.`AcName`, ' [',b.accode,']'), '', " & _
" a.BillDate, ' ', " & _
" cast(concat(rpad(concat('Total A/L : ', lpad(round(ifnull(f.Amount,0),2), 10 ,' ')),30,' '), " & _
" lpad(case when d.`PER` = 'P' then sum(D.`PCS`) else round(sum(D.`QTY`),2) end,10,' ') , lpad(' ',10,' '), lpad(round( A.NetAmount, 2), 12,' ' )) as Char)," & _
" cast(0 as decimal),  cast(0 as decimal), A.`TrnasID`,A.`VoucherNo` `Voucher`, A.`MenuType`,'Bold',b.AcGpName, A.`AcTrnasID`, a.CoId, a.BrokerCode   " & _
" FROM `billmaster` A" & _
" LEFT JOIN BTRANS D ON D.`BILLTRANSID` = A.`TrnasID`" & _
" LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID`" & _
" LEFT JOIN `accountmaster` C ON A.`mnuAcTransID` = C.`TrnasID`" & _
" LEFT JOIN ITEMMASTER E ON E.`TRNASID` = D.`ITEMCODE`" & _
" LEFT JOIN `accountmaster` g ON g.`TrnasID` = a.brokerCode " & _
" Left Join " & _
"      (  select  `bill_add_less_trans`.`BillTransID`, sum( `bill_add_less_trans`.`PostInAccount` *  `bill_add_less_trans`.`Amount`) Amount " & _
" from  `bill_add_less_trans` " & _
" group by `bill_add_less_trans`.`BillTransID` )" & _
" f ON f.`BILLTRANSID` = A.`TrnasID`" & _
" WHERE ( not ( a.`MenuType` between 2201 and 2299 ) )" & IIf(strAccount <> "", " and B.trnasid in  " & strAccount, "") & " and a.coid in  " & strComp & _
" and a.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" _
 & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & IIf(Me.strBroker <> "", " and a.BrokerCode in " & Me.strBroker, "") & IIf(Me.strItem <> "", " and d.ItemCode in " & Me.strItem, "") & " group by A.`TrnasID`" & _
" union all " & _
" SELECT g.AcName as broker, concat( B.`AcName`, ' [',b.accode,']'), '', A.BILLDATE,'',Cast( concat( 'LrNo' , ' ',A.LRNumber, ' LrDate ', date_format(A.LRDATE,'%d-%m-%Y'), ' Transport :', ifnull(F.`TrnsName`,'') ,' ')as Char)," & _
" cast(0 as decimal),cast(0 as decimal),0, CONCAT( A.`VoucherNo`) `Voucher`, A.`MenuType`, 'Transport',b.AcGpName, A.`AcTrnasID`, a.CoId , a.BrokerCode   " & _
" FROM `billmaster` A " & _
" LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
" LEFT JOIN `transportermaster` F ON F.`TRNASID` = A.TranportrCode " & _
" LEFT JOIN `accountmaster` g ON g.`TrnasID` = a.brokerCode " & _
" WHERE ( not ( a.`MenuType` between 2201 and 2299 ) )" & IIf(strAccount <> "", " and B.trnasid in  " & strAccount, "") & " And a.coid in  " & strComp & _
" and a.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" _
 & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & IIf(Me.strBroker <> "", " and a.BrokerCode in " & Me.strBroker, "") & _
" ORDER BY 1,2,4,11,10,12,5,3"
            ' The row order Broker, AcName, date and so on is what the loop relies on to detect
            ' group changes from one row to the next.
            Using adp As New MySqlDataAdapter(sSql, conn)
                adp.Fill(dtBank)
            End Using
            If dtBank.Rows.Count > 0 Then
                ' True only for bill total rows (Code "Bold"); it is passed as the third argument
                ' of Fields for every column of that row.
                Dim bKeep As Boolean = False
                For I As Integer = 0 To dtBank.Rows.Count - 1
                    bKeep = IIf(dtBank.Rows(I).Item("Code") = "Bold", True, False)
                    ' Ref holds the current broker. A change adds a broker heading, and each row
                    ' repeats Ref in the Broker column, which is later grouped and hidden.
                    If Ref <> dtBank.Rows(I).Item("Broker") Then
                        Ref = dtBank.Rows(I).Item("Broker")
                        SlReport.AutoWord("Broker : " & Ref, "Autoword", 1)
                    End If
                    ' A new account starts a block: its group, id, company and bcd are captured,
                    ' both running totals reset to 0, and an opening balance row is added when one
                    ' is found.
                    If Part <> dtBank.Rows(I).Item("AcName") Then
                        Part = dtBank.Rows(I).Item("AcName")
                        sAccGroup = dtBank.Rows(I).Item("AcGpName")
                        saccid = dtBank.Rows(I).Item("AcTrnasID")
                        scoid = dtBank.Rows(I).Item("CompanyID")
                        nBroker = dtBank.Rows(I).Item("bcd")
                        SlReport.AutoWord("Account : " & Part, "Autoword2", 1)
                        ncntbank = 0
                        ncntSave = 0
                        dtop.Clear()
                        ' GetOpeningBalance uses conn, so the connection is reopened here if it
                        ' was closed.
                        If conn.State = ConnectionState.Closed Then conn.Open()
                        ' The opening balance uses the form's company iCompanyid, not the
                        ' companies chosen in strComp.
                        dtop = GetOpeningBalance(saccid, iCompanyid)
                        If dtop.Rows.Count > 0 Then
                            ' When the looked-up name differs from the query's "name [code]" text,
                            ' Part and the account group are replaced by the looked-up values.
                            If Part <> Services.GetAccountName(saccid, conn, True) Then
                                Part = Services.GetAccountName(saccid, conn, True)
                                sAccGroup = Services.ExecuteQuery("select AcGpName from  AccountMaster where trnasid = " & saccid, conn).Tables(0).Rows(0)(0)
                            End If
                            SlReport.InsertRow()
                            SlReport.Fields("Refrence", "Opening", False, 0, "Sub.Tot.")
                            SlReport.Fields("Broker", Ref, False, 0, "Sub.Tot.")
                            SlReport.Fields("Account", Services.GetAccountName(saccid, conn, True), False, 0, "Sub.Tot.")
                            ' A positive balance goes to DrAmount and adds to the Dr total. Zero
                            ' or negative goes to CrAmount as an absolute value; for example, -250
                            ' shows 250 as credit.
                            If dtop.Rows(0).Item("Op_Bal") > 0 Then
                                SlReport.Fields("DrAmount", CDec(dtop.Rows(0).Item("Op_Bal")), False, 0, "Sub.Tot.")
                                ncntbank = ncntbank + dtop.Rows(0).Item("Op_Bal")
                            Else
                                SlReport.Fields("CrAmount", CDec(Math.Abs(dtop.Rows(0).Item("Op_Bal"))), False, 0, "Sub.Tot.")
                                ncntSave = ncntSave + Math.Abs(dtop.Rows(0).Item("Op_Bal"))
                            End If
                        End If
                    End If
                    SlReport.InsertRow()
                    SlReport.Fields("Account", dtBank.Rows(I).Item("AcName"), bKeep)
                    SlReport.Fields("Broker", Ref, False, 0, "Sub.Tot.")
                    SlReport.Fields("VourcherNo", dtBank.Rows(I).Item("VoucherNo"), bKeep, 0, "Sub.Tot.")
                    ' Only GARRETRA voucher lines (Code "") carry a date and a Side value. Bill,
                    ' total and transport lines leave both empty.
                    If dtBank.Rows(I).Item("Code") = "" Then
                        SlReport.Fields("Date", dtBank.Rows(I).Item("AcDate"), bKeep, 0, "Sub.Tot.")
                        ' Days from the entry date to the day after To. An entry dated 29-03-2024
                        ' with To 31-03-2024 counts up to 01-04-2024, giving 3.
                        SlReport.Fields("Side", CInt(DateDiff(DateInterval.Day, CDate(dtBank.Rows(I).Item("AcDate")), CDate(CDate(txtTo.Text).AddDays(1)))), False, 0, "Sub.Tot.")
                    End If
                    SlReport.Fields("Bill", dtBank.Rows(I).Item("Bill"), bKeep, 0, "Sub.Tot.")
                    SlReport.Fields("Refrence", dtBank.Rows(I).Item("Ref"), bKeep, 0, "Sub.Tot.")
                    SlReport.Fields("DrAmount", CDec(dtBank.Rows(I).Item("DrAmount")), bKeep, 0, "Sub.Tot.")
                    ' Every row adds to the totals, but only voucher lines carry non-zero amounts,
                    ' so bill lines add nothing.
                    ncntbank = ncntbank + dtBank.Rows(I).Item("DrAmount")
                    SlReport.Fields("CrAmount", CDec(dtBank.Rows(I).Item("CrAmount")), bKeep, 0, "Sub.Tot.")
                    ncntSave = ncntSave + dtBank.Rows(I).Item("CrAmount")
                    ' No subtotal is written inside the loop for the last row; the account block
                    ' after the loop closes it.
                    If I = dtBank.Rows.Count - 1 Then

                    Else
                        ' When the next row belongs to another account, two rows are written:
                        ' first the Dr and Cr totals, then the closing balance.
                        If Part <> dtBank.Rows(I + 1).Item("AcName") Then
                            SlReport.InsertRow()
                            SlReport.Fields("Account", Part, True)
                            SlReport.Fields("Broker", Ref, False, 0, "Sub.Tot.")
                            SlReport.Fields("DrAmount", CDec(ncntbank), True)
                            SlReport.Fields("CrAmount", CDec(ncntSave), True)
                            SlReport.InsertRow()
                            SlReport.Fields("Account", Part, True)
                            SlReport.Fields("Broker", Ref, False, 0, "Sub.Tot.")
                            ' The balance goes on the opposite side of the larger total. With Dr
                            ' 1000 and Cr 400, 600 is written to CrAmount; equal totals put 0 in
                            ' DrAmount.
                            If (ncntbank - ncntSave) > 0 Then
                                SlReport.Fields("CrAmount", CDec(ncntbank - ncntSave), True)
                            Else
                                SlReport.Fields("DrAmount", CDec(ncntSave - ncntbank), True)
                            End If
                            ' For SUNDRY DEBTORS the percentage is (Dr - Cr) / Dr * 100, so Dr
                            ' 1000 and Cr 400 gives 60. SUNDRY CREDITORS uses (Cr - Dr) / Cr. Any
                            ' other group prints no percentage.
                            If sAccGroup = "SUNDRY DEBTORS" Then
                                namt = ncntbank
                                spercent = Math.Round((ncntbank - ncntSave) / namt * 100, 2)
                            ElseIf sAccGroup = "SUNDRY CREDITORS" Then
                                namt = ncntSave
                                spercent = Math.Round((ncntSave - ncntbank) / namt * 100, 2)
                            Else
                                spercent = ""
                            End If
                            SlReport.Fields("Refrence", MIVOTOR.Class1.Padr("Balance Dr/Cr   ", 30) & IIf(spercent = "", "", "  Perentage : " & spercent), True)
                        End If
                    End If
                Next
                ' Writes the totals and closing balance for the last account, the same way the
                ' loop does when the account changes.
                SlReport.InsertRow()
                SlReport.Fields("Account", Part, True)
                SlReport.Fields("Broker", Ref, False, 0, "Sub.Tot.")
                SlReport.Fields("DrAmount", CDec(ncntbank), True)
                SlReport.Fields("CrAmount", CDec(ncntSave), True)
                SlReport.InsertRow()
                SlReport.Fields("Broker", Ref, False, 0, "Sub.Tot.")
                SlReport.Fields("Account", Part, True)
                If (ncntbank - ncntSave) > 0 Then
                    SlReport.Fields("CrAmount", CDec(ncntbank - ncntSave), True)
                Else
                    SlReport.Fields("DrAmount", CDec(ncntSave - ncntbank), True)
                End If
                If sAccGroup = "SUNDRY DEBTORS" Then
                    namt = ncntbank
                    spercent = Math.Round((ncntbank - ncntSave) / namt * 100, 2)
                ElseIf sAccGroup = "SUNDRY CREDITORS" Then
                    namt = ncntSave
                    spercent = Math.Round((ncntSave - ncntbank) / namt * 100, 2)
                Else
                    spercent = ""
                End If
                SlReport.Fields("Refrence", MIVOTOR.Class1.Padr("Balance Dr/Cr   ", 30) & IIf(spercent = "", "", "  Perentage : " & spercent), True)
                ' Broker and Account become group headings and their columns are hidden, so every
                ' detail and total row above must fill Broker with Ref.
                SlReport.GroupText("Broker")
                SlReport.HideColumn("Broker")
                SlReport.GroupText("Account")
                SlReport.HideColumn("Account")
                SlReport.cRptCaption = "Brokerwise Legder"
                SlReport.cRptCaption2 = "Brokerwise Legder Report, " & "From " & CDate(txtFrom.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtTo.Text).ToString("dd-MM-yyyy")
                SlReport.ShowReport(Me._gblMdi)
                ' Clicking Cancel closes the form once the report has been handed to the MDI
                ' parent.
                Me.Button2.PerformClick()
            Else
                MessageBox.Show("No Data  are found.....")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOK", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtBank.Dispose()
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub frmItemLegder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape and F9 both do the same as the back button.
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Sums Dr minus Cr from GARRETRA for the given account and company. On error it shows a message and
    ''' returns an empty table, so the caller prints no opening row.
    ''' </summary>
    Private Function GetOpeningBalance(ByVal acids As String, ByVal pcompanyids As String) As DataTable
        Dim dtOpeningBal As DataTable = New DataTable
        Dim sSql As String = ""
        Dim ldate As Date
        ' The opening balance is summed from 1 April of the year in _GolbalDate.
        ldate = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4))
        Try
            Dim sdate, edate As Date
            Dim bcd1, bcd2 As Int32
            ' When From is after 1 April, the range runs from 1 April to the day before From, with
            ' RefAcTrnasID from -1 to 50000000. For From 15-06-2023 that is 01-04-2023 to
            ' 14-06-2023. Otherwise only entries dated on 1 April with RefAcTrnasID exactly -1 are
            ' summed.
            If ldate < Date.Parse(txtFrom.Text) Then
                bcd1 = -1
                bcd2 = 50000000
                sdate = DateAdd(DateInterval.Day, -1, Date.Parse(txtFrom.Text))
            Else
                bcd1 = -1
                bcd2 = -1
                sdate = ldate
            End If

            ' An empty account id list drops the account filter. Rows are grouped by party and
            ' company, and the caller reads only the first row.
            sSql = "SELECT IFNULL((SUM(garretra.DrAmount) - SUM(garretra.CrAmount)), 0) AS OP_BAL, " & _
                   "IFNULL(accountmaster.`TrnasID`,0) AS PARTY_ID, " & _
                   "IFNULL(companymaster.CoName,'COMPANY NOT FOUND') AS CO_NAME, " & _
                   "IFNULL(GARRETRA.CompanyID,0) AS CO_ID " & _
                   "FROM GARRETRA " & _
                   "LEFT OUTER JOIN `accountmaster` ON (garretra.AcTrnasID = `accountmaster`.TrnasID) " & _
                   "LEFT OUTER JOIN companymaster ON (GARRETRA.CompanyID = companymaster.TrnasID) " & _
                   "WHERE " & IIf(acids.Trim.Length = 0, "", "(garretra.AcTrnasID IN (" & acids & ")) AND ") & " (garretra.CompanyID IN (" & pcompanyids & ")) AND (garretra.AcDate BETWEEN '" & ldate.ToString("yyyy/MM/dd") & "' AND '" & sdate.ToString("yyyy/MM/dd") & "') AND " & _
                   "(garretra.RefAcTrnasID BETWEEN " & bcd1 & " AND " & bcd2 & ")" & _
                   " GROUP BY PARTY_ID,CO_ID ORDER BY PARTY_ID;"

            Using adp As New MySqlDataAdapter(sSql, conn)
                adp.Fill(dtOpeningBal)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetOpeningBalance : Construction 1")
        Finally
        End Try
        Return dtOpeningBal
    End Function
    ''' <summary>
    ''' Lists only accounts whose group name contains BROKER and labels the choice the same way as
    ''' btnAccount_Click. At least one broker must be picked before OK will build the report.
    ''' </summary>
    Private Sub btnBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBroker.Click
        Dim dtPart As New DataTable
        Dim sSql As String = ""
        sSql = "select a.`TrnasID`, a.AcName  from AccountMaster a   " & _
" where AcGpName like '%BROKER%' order by 2;"
        Using adp As New MySqlDataAdapter(sSql, conn)
            adp.Fill(dtPart)
        End Using
        ' The current broker selection is passed in with the list. Its ids later filter both
        ' GARRETRA bcd and billmaster BrokerCode.
        Me.GridList1.LoadCursor(dtPart, "", False, 0, True, Me.strBroker, "SELECTION", "sFieldText")
        If Me.strBroker = "" Then
            Me.lblBroker.Text = "All"
        Else
            Dim str1 As String
            str1 = Me.strBroker.Substring(2, Me.strBroker.Length - 4)
            Dim dtGridList As New DataTable
            sSql = "select a.`TrnasID`, a.AcName  from AccountMaster a   " & _
" where a.trnasId in (" & str1 & ") order by 2;"
            Using adp As New MySqlDataAdapter(sSql, conn)
                adp.Fill(dtGridList)
            End Using
            If Me.strBroker.Split(",").Length = 1 Then
                If dtGridList.Rows.Count > 0 Then
                    Me.lblBroker.Text = dtGridList.Rows(0).Item(1)
                End If
            Else
                If dtGridList.Rows.Count = dtPart.Rows.Count Then
                    Me.lblBroker.Text = "All"
                Else
                    Me.lblBroker.Text = "Selective"
                End If
            End If
            dtGridList.Dispose()
        End If
        Me.GridListValid(sender)
    End Sub
End Class
