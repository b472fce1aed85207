' Builds an item ledger report per account over a date range, merging voucher rows from the
' GARRETRA table with bill item lines, bill totals and transport lines from billmaster, then
' passes the rows to an SlReport for display. The constructor opens one MySQL connection that
' every later query and helper reuses, and ShowMeNow must be called to show the form after a
' super-user privilege check. The Account, Item and Company buttons share the GridList1 picker,
' and its Validating handler saves the picked IDs into strAccount, strItem or strComp. btnOk_Click
' splices those lists into SQL, walks the rows account by account, adds an opening balance from
' GetOpeningBalance, and writes running totals, a balance line and optional summaries.
Option Strict Off

Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports System.Data
Imports MIVOTOR.Class1

Public Class frmItemLegder
    ''' <summary>
    ''' Supplies the connection string, ad hoc queries, the company's decimal count and account
    ''' names. It is built from the database name in the constructor.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and shared by every data adapter and Services call on this
    ''' form. ShowMeNow closes it when the privilege check fails.
    ''' </summary>
    Private conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Holds "0." followed by one zero per decimal place used by the company. Its length minus 2
    ''' gives the scale for the DECIMAL(65,n) casts in the report queries, e.g. "0.000" gives n = 3.
    ''' </summary>
    Private coDecimalFormat As String
    Private dtName As String = ""
    Private _GolbalDate As String = ""
    Private iCompanyid As Integer
    ''' <summary>
    ''' Empty means nothing has been picked. Otherwise the text is used directly after SQL IN, and
    ''' Substring(2, Length - 4) strips two characters from each end to get the bare ID list.
    ''' strItem and strComp follow the same rule.
    ''' </summary>
    Private strAccount As String = ""
    Private strItem As String = ""
    ''' <summary>
    ''' Starts as "( id )" for the constructor's company, so a report can run without opening the
    ''' company picker. Substring(2, 5 - 4) on "( 3 )" gives "3".
    ''' </summary>
    Private strComp As String = ""
    ''' <summary>
    ''' Passed to LoadCursor on the first company pick so the constructor's company is offered, then
    ''' cleared to 0 by btnCompany_Click.
    ''' </summary>
    Private nCompid As Integer = 0

    ''' <summary>
    ''' The connection must be open before GetCoDesimalsUsed runs, because that call receives conn.
    ''' The fields it sets feed every later handler.
    ''' </summary>
    Public Sub New(ByVal databaseName As String, ByVal GolbalDate As String, ByVal nCompanyid As Integer, ByVal gblMdi As System.Windows.Forms.Form, golbalUser As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        dtName = databaseName
        _gblUserID = golbalUser
        coDecimalFormat = "0.00"
        iCompanyid = nCompanyid
        _GolbalDate = GolbalDate
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' The first four characters of the global date are read as a year, and 1 April of that
        ' year becomes the default start date. GetOpeningBalance uses the same expression as its
        ' period start, so the two must stay in step.
        txtFrom.Text = Date.Parse("01-04-" + _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
        txtTo.Text = Now.Date.Date.ToString("dd-MM-yyyy")
        ' Reads the first cell of the first row. If no company row matches, Rows(0) raises an
        ' exception before the form is built.
        lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & nCompanyid).Tables(0).Rows(0)(0)
        strComp = "( " & nCompanyid & " )"
        ' Space(n) makes n blanks and Replace turns them into zeros. For example, 2 decimals gives
        ' "0.00", and 0 decimals gives "0." with a cast scale of 0.
        coDecimalFormat = "0." + Replace(Space(Services.GetCoDesimalsUsed(iCompanyid, conn)), " ", "0")
        nCompid = nCompanyid
        _gblMdi = gblMdi
    End Sub

    Private _gblMdi As Form
    Private _gblUserID As Integer
    ''' <summary>
    ''' Use this instead of Show. The form is attached to the MDI parent and displayed only when the
    ''' user holds SUPER_USER_RIGHTS. On refusal the shared connection is closed and the form stays
    ''' hidden.
    ''' </summary>
    Public Sub ShowMeNow()
        Me.MdiParent = _gblMdi

        Using x As New GARRETRA.Users.Privileges
            If x.GetStandardPrivilege(_gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.SUPER_USER_RIGHTS, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Exit Sub
            End If
        End Using
        Me.Show()
    End Sub

    ''' <summary>
    ''' Hides the picker and restores the OK and Cancel buttons. Clearing the search text means the
    ''' next opening of the picker starts unfiltered. The Escape and F9 keys also reach this
    ''' handler.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        lblPostName.Visible = False
        btnBack.Visible = False
        Button1.Visible = True
        Button2.Visible = True
    End Sub

    ''' <summary>
    ''' Lays the picker over Panel1 and tags it with the pressing button's text.
    ''' GridList1_Validating compares that tag with "Account", "Item" and "Company" by exact,
    ''' case-sensitive string equality, so the button captions must match those words.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        GridList1.Tag = CType(sender, System.Windows.Forms.Button).Text
        GridList1.Top = Panel1.Top - 5
        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5
        btnBack.Visible = True
        lblPostName.Visible = True
        lblPostName.Text = "Select " & StrConv(CType(sender, System.Windows.Forms.Button).Text, VbStrConv.ProperCase)
        lblPostName.ForeColor = Drawing.Color.Chocolate
        lblPostName.BringToFront()
        Button1.Visible = False
        Button2.Visible = False
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub

    ''' <summary>
    ''' Acts only while the picker is shown. It stores the selection returned by GetValue through
    ''' ArrayToStrList, then calls the matching button handler again. That handler reloads the list
    ''' with the new selection, refreshes its label and reopens the picker.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible = True Then
            If GridList1.Tag = "Account" Then
                strAccount = ArrayToStrList(CType(sender, GridList).GetValue)
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Item" Then
                strItem = ArrayToStrList(CType(sender, GridList).GetValue)
                btnItem_Click(btnItem, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = ArrayToStrList(CType(sender, GridList).GetValue)
                btnCompany_Click(btnCompany, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads every account sorted by name into the picker, with strAccount as the current
    ''' selection. It then sets lblAccount: "All" when nothing is picked, the account's name when
    ''' one ID is picked, and otherwise "All" or "Selective" depending on whether every account was
    ''' matched.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click

        Dim dt As New DataTable
        Dim mSelectQry As String = ""
        mSelectQry = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode" & _
        " from accountmaster a " & _
            "   order by 2;"
        Using SDA As New MySqlDataAdapter(mSelectQry, conn)
            SDA.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Strips the two-character wrapper, so "( 5,7 )" becomes "5,7" for the IN clause
            ' below.
            Dim mcode As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dt1 As New DataTable
            mSelectQry = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3, a.CityName, a.AcCode" & _
            " from accountmaster a" & _
            "    where a.trnasId in (" & mcode & ")" & _
            " order by 2;"
            Using adp As New MySqlDataAdapter(mSelectQry, conn)
                adp.Fill(dt1)
            End Using
            ' Counts commas in the saved list. For "( 5,7 )" there are two parts, so the label
            ' compares the two matched rows with the total account count, e.g. 2 of 40 gives
            ' "Selective".
            If strAccount.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblAccount.Text = dt1.Rows(0)(1)
                End If
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Follows the same pattern as btnAccount_Click for companies. LoadCursor also receives True
    ''' and nCompid, and the label it sets is lblCompany.
    ''' </summary>
    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim dt As New DataTable
        Dim mSelectQry As String = ""
        mSelectQry = "select a.`TrnasID`, a.`CoName` " & _
        " from CompanyMaster a " & _
        "   order by 2;"
        Using SDA As New MySqlDataAdapter(mSelectQry, conn)
            SDA.Fill(dt)
        End Using
        'auto select comes for default coid
        GridList1.LoadCursor(dt, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim mcode As String = strComp.Substring(2, strComp.Length - 4)
            Dim dt1 As New DataTable
            mSelectQry = "select a.`TrnasID`, a.`CoName` " & _
            " from CompanyMaster a" & _
            "    where a.trnasId in (" & mcode & ")" & _
            " order by 2;"
            Using adp As New MySqlDataAdapter(mSelectQry, conn)
                adp.Fill(dt1)
            End Using
            If strComp.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblCompany.Text = dt1.Rows(0)(1)
                End If
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)
        ' After the first opening, nCompid is 0, so later calls pass 0 to LoadCursor in place of
        ' the constructor's company.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Follows the same pattern as btnAccount_Click for items and sets lblItem. Leaving strItem
    ''' empty means the report applies no item filter.
    ''' </summary>
    Private Sub btnItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Dim dt As New DataTable
        Dim mSelectQry As String = ""
        mSelectQry = "select a.`TrnasID`, a.ItemName " & _
        " from ItemMaster a " & _
        "   order by 2;"
        Using SDA As New MySqlDataAdapter(mSelectQry, conn)
            SDA.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, strItem, "SELECTION", "sFieldText")
        If strItem = "" Then
            lblItem.Text = "All"
        Else
            Dim mcode As String = strItem.Substring(2, strItem.Length - 4)
            Dim dt1 As New DataTable
            mSelectQry = "select a.`TrnasID`, a.ItemName " & _
            " from ItemMaster a" & _
            "    where a.trnasId in (" & mcode & ")" & _
            " order by 2;"
            Using adp As New MySqlDataAdapter(mSelectQry, conn)
                adp.Fill(dt1)
            End Using
            If strItem.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblItem.Text = dt1.Rows(0)(1)
                End If
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblItem.Text = "All"
                Else
                    lblItem.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Builds and shows the ledger. Both an account and a company selection are required, while the
    ''' item selection is optional. It defines the report columns, runs one UNION query, and then
    ''' writes report rows account by account. Each account gets an opening row, detail rows, a
    ''' totals row, a balance row, and, when chkSummary is ticked, summary blocks.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim s1 As String = ""
        Dim dt As New DataTable
        Dim dts As New DataTable
        Dim dti As New DataTable
        Dim sp As New SlReport(dtName, iCompanyid, conn)
        Dim acname As String = ""
        Dim cnt As Decimal = 0
        ' cnt and rupee are the running debit and credit totals of the current account. They
        ' are Decimal, so each amount added to them keeps its fractional part.
        Dim rupee As Decimal = 0
        Dim Basedebit As Double = 0
        Dim AcGpType As String = ""
        Dim Dunnult As String = ""
        Dim dtsum As New DataTable
        Dim dsData As New DataSet
        Dim aclist As String = ""
        Dim acids As String = ""
        Dim coids As String = ""
        Try
            ' strAccount is filled only through the picker, so the report cannot run for all
            ' accounts without picking them.
            If strAccount = "" Then
                MessageBox.Show("You have to select particular Accounts from the given list." & _
                                 vbCrLf & "First click the Accounts button, then You Can Select it.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If strComp = "" Then
                MessageBox.Show("You have to select particular Company from the given list." & _
                               vbCrLf & "First click the Company button, then You Can Select it.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' In each call, the third argument is the column's type code (C, D or N) and the
            ' fourth is its width. The amount columns append coDecimalFormat to a run of # signs,
            ' e.g. "########0.00" for two decimals.
            sp.AddColumn("CoSht", "CoSht", "C", 5, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            sp.AddColumn("Account", "Account", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            sp.AddColumn("VourcherNo", "VourcherNo", "C", 5, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            sp.AddColumn("Date", "Date", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            sp.AddColumn("Bill", "Bill", "C", 5, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            sp.AddColumn("Refrence", "Refrence", "C", 60, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            sp.AddColumn("DrAmount", "DrAmount", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            sp.AddColumn("CrAmount", "CrAmount", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            ' Side holds a whole number of days, filled only for voucher rows.
            sp.AddColumn("Side", "Side", "N", 5, "####0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            If strAccount <> "" Then
                aclist = strAccount.Substring(2, strAccount.Length - 4)
            End If
            ' Four SELECTs joined by UNION ALL share one column layout, and the names come from
            ' this first SELECT: AcName, VoucherNo, AcDate, Bill, REF, DrAmount, CrAmount, BillID,
            ' Voucher, MenuType, Code, AcGpName, AcTrnasID, CompanyId, CoShtName. Every branch
            ' must keep the same 15 columns in the same order. Code tells the branches apart: ''
            ' marks voucher entries from GARRETRA, 'A' marks bill item lines, 'Bold' marks bill totals
            ' and 'Transport' marks the transport line of a bill. The voucher amounts are cast
            ' with the company's decimal places, so their fractional parts are kept.
            s1 = " SELECT concat( B.`AcName`, ' [',b.accode,']') as AcName, " & _
                 " cast(A.`VoucherNo` as char) as `VoucherNo`, A.`AcDate`, " & _
                 "        A.`Bill`,C.ACNAME AS REF, cast(A.`DrAmount` as DECIMAL(65," & (coDecimalFormat.Length - 2) & ")) as `DrAmount`, " & _
                 "       cast( A.`CrAmount` as DECIMAL(65," & (coDecimalFormat.Length - 2) & ")) as  `CrAmount`,A.`BillID`,A.`VoucherNo` `Voucher`, " & _
                 "        A.`MenuType`,'' Code,b.AcGpName, A.`AcTrnasID`, a.CompanyId,g.`CoShtName`  " & _
                 " FROM GARRETRA A " & _
                 " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
                 " LEFT JOIN `accountmaster` C ON A.`RefAcTrnasID` = C.`TrnasID` " & _
                 " left join companymaster g on a.`CompanyID` = g.`TrnasID`" & _
                 " WHERE B.trnasid in  " & strAccount & " and a.`CompanyID` in " & strComp & _
                 " and a.AcDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "' and a.BillId <> -100 " & _
                 " UNION ALL " & _
                 " SELECT concat( B.`AcName`, ' [',b.accode,']'), '' ,  A.BILLDATE, cast(D.`SRNO` as char), "
            ' The item line is a fixed-width text of 20 + 1 + 19 + 1 + 10 + 10 + 12 characters.
            ' chkScreen chooses ITEM_SCREEN_NAME or desc2 as the second text field. The quantity
            ' shows PCS when PER is 'P' and otherwise QTY rounded to 2 places.
            If chkScreen.Checked = True Then
                s1 &= "       cast(concat(rpad(d.desc1,20,' '), ' ', rpad(d.`ITEM_SCREEN_NAME`,19,' '),' ', " & _
                    "lpad(case when d.`PER` = 'P' then D.`PCS` else round(D.`QTY`,2) end,10,' '),        " & _
                    "lpad(round(D.`RATE`,2),10,' ' ), lpad(round( D.`AMOUNT`,2),12,' '))  as char), "
            Else
                s1 &= "       cast(concat(rpad(d.desc1,20,' '),' ', rpad(d.`desc2`,19,' '), ' ', " & _
                    "lpad(case when d.`PER` = 'P' then D.`PCS` else round(D.`QTY`,2) end,10,' '),        " & _
                    "lpad(round(D.`RATE`,2),10,' ' ), lpad(round( D.`AMOUNT`,2),12,' '))  as char), "
            End If


            ' Bill item lines carry zero debit and credit, so they never change the running
            ' totals; amounts come only from GARRETRA rows. The item filter applies here and to the
            ' totals row, but not to the GARRETRA vouchers or the transport line. Bills with MenuType
            ' 2201 to 2299 are left out here and in every bill query below.
            s1 += "       cast(0 as decimal),  cast(0 as decimal), A.`TrnasID`,A.`VoucherNo` `Voucher`," & _
            "        A.`MenuType`,'A',b.AcGpName, A.`AcTrnasID`, a.CoId,g.`CoShtName`  " & _
            " FROM `billmaster` A " & _
            " LEFT JOIN BTRANS D ON D.`BILLTRANSID` = A.`TrnasID` " & _
            " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
            " LEFT JOIN `accountmaster` C ON A.`mnuAcTransID` = C.`TrnasID` " & _
            " LEFT JOIN ITEMMASTER E ON E.`TRNASID` = D.`ITEMCODE` " & _
            " left join companymaster g on a.`CoID` = g.`TrnasID` " & _
            " WHERE ( not ( a.`MenuType` between 2201 and 2299 ) ) and B.trnasid in " & strAccount & " and a.coid in  " & strComp & " and a.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & _
            IIf(strItem <> "", " and d.ItemCode in " & strItem, "")

            ' Adds one totals row per bill, grouped by the bill's TrnasID. Its text starts with
            ' the add/less amount f.Amount, the per-bill sum of PostInAccount times Amount from
            ' bill_add_less_trans, shown as 0 when the bill has none. It then shows the quantity
            ' total and the bill's NetAmount.
            s1 &= " union all " & " SELECT concat( B.`AcName`, ' [',b.accode,']'), '',  a.BillDate, ' ',"

            ' The label is padded to 40 characters with the screen name and to 30 without it, so
            ' the totals text lines up with the item lines above.
            If chkScreen.Checked = True Then
                s1 &= " cast(concat(rpad(concat('Total A/L : ', lpad(round(ifnull(f.Amount,0),2), 10 ,' ')),40,' '),"
            Else
                s1 &= " cast(concat(rpad(concat('Total A/L : ', lpad(round(ifnull(f.Amount,0),2), 10 ,' ')),30,' '),"
            End If

            s1 += " lpad(case when d.`PER` = 'P' then sum(D.`PCS`) else round(sum(D.`QTY`),2) end,10,' ') ," & _
                      " lpad(' ',10,' '), lpad(round( A.NetAmount, 2), 12,' ' )) as Char)," & _
                      " cast(0 as decimal),  cast(0 as decimal), A.`TrnasID`,A.`VoucherNo` `Voucher`," & _
            " A.`MenuType`,'Bold',b.AcGpName, A.`AcTrnasID`, a.CoId,g.`CoShtName`   " & _
            " FROM `billmaster` A" & _
            " LEFT JOIN BTRANS D ON D.`BILLTRANSID` = A.`TrnasID`" & _
            " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID`" & _
            " LEFT JOIN `accountmaster` C ON A.`mnuAcTransID` = C.`TrnasID`" & _
            " LEFT JOIN ITEMMASTER E ON E.`TRNASID` = D.`ITEMCODE`" & _
            " left join companymaster g on a.`CoID` = g.`TrnasID` " & _
            " Left Join       ( " & _
            " select  `bill_add_less_trans`.`BillTransID`," & _
            " sum( `bill_add_less_trans`.`PostInAccount` *  `bill_add_less_trans`.`Amount`) Amount " & _
            " from  `bill_add_less_trans` " & _
            " group by `bill_add_less_trans`.`BillTransID` ) f ON f.`BILLTRANSID` = A.`TrnasID`" & _
            " WHERE ( not ( a.`MenuType` between 2201 and 2299 ) ) " & _
            " and B.trnasid in " & strAccount & " and a.coid in  " & strComp & " and a.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & _
            IIf(strItem <> "", " and d.ItemCode in " & strItem, "") & _
           " group by A.`TrnasID`" & _
           " union all " & " SELECT concat( B.`AcName`, ' [',b.accode,']'), '', A.BILLDATE,''," & _
          "Cast( concat( " & _
          "case when ifnull(c.`HasteDesc`,'') <> '' then concat( 'Haste:', ifnull(c.`HasteDesc`,''),' ') else '' end, " & _
          "'LrNo' , ' ',ifnull(A.LRNumber,''), " & _
          "' LrDate ', ifnull(date_format(A.LRDATE,'%d-%m-%Y'),''), " & _
          "' Transport :', ifnull(F.`TrnsName`,'') ,' ')" & _
          "as Char), cast(0 as decimal),cast(0 as decimal),0, CONCAT( A.`VoucherNo`) `Voucher`, A.`MenuType`, 'Transport',b.AcGpName, A.`AcTrnasID`, a.CoId,g.`CoShtName`    " & _
         " FROM `billmaster` A " & _
         " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
         " LEFT JOIN `transportermaster` F ON F.`TRNASID` = A.TranportrCode " & _
         " left join hastemaster c on a.`HasteCode` = c.`TrnasID` " & _
         " left join companymaster g on a.`CoID` = g.`TrnasID` " & _
         " WHERE ( not ( a.`MenuType` between 2201 and 2299 ) ) " & _
         " and B.trnasid in  " & strAccount & " And a.coid in  " & strComp & " and a.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & _
         " ORDER BY 1,3,10,9,11,4,2"


            ' ORDER BY 1,3,10,9,11,4,2 sorts by AcName, date, MenuType, Voucher, Code, Bill and
            ' VoucherNo. Within one bill, Code '' sorts before 'A', 'A' before 'Bold' and 'Bold'
            ' before 'Transport', so a bill's item lines come before its total and transport line.
            ' Sorting on AcName first keeps each account's rows together, which the account-break
            ' logic below depends on.
            Using SDA As New MySqlDataAdapter(s1, conn)
                SDA.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                Dim beebee As Boolean = False
                For I = 0 To dt.Rows.Count - 1
                    ' True only for bill totals rows. The flag is passed as the third argument of
                    ' Fields for that row's cells.
                    beebee = CBool(dt.Rows(I)("Code") = "Bold")
                    ' A change in the concatenated "name [code]" text starts a new account. The
                    ' account's IDs, group and company are taken from its first row, and the
                    ' running totals are reset.
                    If acname <> dt.Rows(I)("AcName") Then
                        acname = dt.Rows(I)("AcName")
                        AcGpType = dt.Rows(I)("AcGpName")
                        acids = dt.Rows(I)("AcTrnasID")
                        coids = dt.Rows(I)("CompanyID")
                        sp.AutoWord("Account : " & acname, "Autoword", 1)
                        cnt = 0
                        rupee = 0
                        dtsum.Clear()
                        ' GetOpeningBalance and the Services calls below run on conn, so it is
                        ' reopened if something closed it.
                        If conn.State = ConnectionState.Closed Then conn.Open()
                        ' The opening balance is computed for this row's company (coids), picked
                        ' in the list.
                        dtsum = GetOpeningBalance(acids, coids)

                        ' A row exists only when GARRETRA has entries for this account and company
                        ' in the opening period.
                        If dtsum.Rows.Count > 0 Then
                            If acname <> Services.GetAccountName(acids, conn, True) Then
                                acname = Services.GetAccountName(acids, conn, True)
                                AcGpType = Services.ExecuteQuery("select AcGpName from  AccountMaster where trnasid = " & acids, conn).Tables(0).Rows(0)(0)
                                sp.AutoWord("Account : " & acname, "Autoword", 1)
                            End If
                            Call sp.InsertRow()
                            Call sp.Fields("Refrence", "Opening", False, 0, "Sub.Tot.")
                            Call sp.Fields("Account", Services.GetAccountName(acids, conn, True), False, 0, "Sub.Tot.")
                            ' A positive balance goes to Dr and adds to cnt. Zero or negative goes
                            ' to Cr as an absolute value, e.g. -250 writes Cr 250 and adds 250 to
                            ' rupee.
                            If dtsum.Rows(0)("Op_Bal") > 0 Then
                                sp.Fields("DrAmount", CDec(dtsum.Rows(0)("Op_Bal")), False, 0, "Sub.Tot.")
                                cnt += dtsum.Rows(0)("Op_Bal")
                            Else
                                sp.Fields("CrAmount", CDec(Math.Abs(dtsum.Rows(0)("Op_Bal"))), False, 0, "Sub.Tot.")
                                rupee += Math.Abs(dtsum.Rows(0)("Op_Bal"))
                            End If
                        End If
                    End If
                    sp.InsertRow()
                    sp.Fields("CoSht", dt.Rows(I)("CoShtName"), False, 0, "Sub.Tot.")
                    sp.Fields("Account", dt.Rows(I)("AcName"), beebee, 0, "")
                    sp.Fields("VourcherNo", dt.Rows(I)("VoucherNo"), beebee, 0, "Sub.Tot.")
                    ' Only GARRETRA voucher rows (Code '') get a date and a Side figure.
                    If dt.Rows(I)("Code") = "" Then
                        sp.Fields("Date", dt.Rows(I)("AcDate"), beebee, 0, "Sub.Tot.")
                        ' Side counts days from the entry date to the day after the To date. With
                        ' To = 31-03 and AcDate = 30-03, _day is 01-04 and Side is 2, so an entry
                        ' on the To date itself gets 1.
                        Dim _day As Date = CDate(txtTo.Text)
                        _day = _day.AddDays(1)

                        sp.Fields("Side", CInt(DateDiff(DateInterval.Day, CDate(dt.Rows(I)("AcDate")), _day)), False, 0, "Sub.Tot.")
                    End If
                    sp.Fields("Bill", dt.Rows(I)("Bill"), beebee, 0, "Sub.Tot.")
                    sp.Fields("Refrence", dt.Rows(I)("Ref"), beebee, 0, "Sub.Tot.")
                    sp.Fields("DrAmount", CDec(dt.Rows(I)("DrAmount")), beebee, 0, "Sub.Tot.")
                    ' Bill rows carry zero amounts, so only voucher rows and the opening balance
                    ' move cnt and rupee.
                    cnt = cnt + dt.Rows(I)("DrAmount")
                    sp.Fields("CrAmount", CDec(dt.Rows(I)("CrAmount")), beebee, 0, "Sub.Tot.")
                    rupee = rupee + dt.Rows(I)("CrAmount")
                    ' When the next row belongs to another account, the current account is closed
                    ' with a totals row and a balance row. The last account has no next row, so it
                    ' is closed after the loop by a copy of this block, and the two must be kept
                    ' in step.
                    If Not I = dt.Rows.Count - 1 Then
                        If acname <> dt.Rows(I + 1)("AcName") Then
                            sp.InsertRow()
                            sp.Fields("Account", acname, True, 0, "")
                            sp.Fields("DrAmount", CDec(cnt), True, 0, "")
                            sp.Fields("CrAmount", CDec(rupee), True, 0, "")

                            sp.InsertRow()
                            sp.Fields("Account", acname, True, 0, "")
                            ' The balance is shown on the opposite side. For example, Dr 1000 and
                            ' Cr 400 print Cr 600, while equal totals print Dr 0.
                            If (cnt - rupee) > 0 Then
                                sp.Fields("CrAmount", CDec(cnt - rupee), True, 0, "")
                            Else
                                sp.Fields("DrAmount", CDec(rupee - cnt), True, 0, "")
                            End If
                            ' Debtors show (Dr - Cr) / Dr × 100, so Dr 1000 and Cr 400 give 60.
                            ' Creditors show (Cr - Dr) / Cr × 100. Other groups show no
                            ' percentage. Basedebit keeps the denominator for the summary
                            ' percentages below.
                            If AcGpType = "SUNDRY DEBTORS" Then
                                Basedebit = cnt
                                Dunnult = CStr(Math.Round((cnt - rupee) / Basedebit * 100, 2))
                            ElseIf AcGpType = "SUNDRY CREDITORS" Then
                                Basedebit = rupee
                                Dunnult = CStr(Math.Round((rupee - cnt) / Basedebit * 100, 2))
                            Else
                                Dunnult = ""
                            End If
                            sp.Fields("Refrence", Padr("Balance Dr/Cr   ", 30) + IIf(Dunnult = "", "", "  Perentage : " & Dunnult), True, 0, "")
                            ' cnt and rupee are reused as the summary totals. The summary queries
                            ' filter on the single acids and coids taken from the account's first
                            ' row, so with several companies they cover that company only.
                            If chkSummary.Checked = True Then
                                cnt = 0
                                rupee = 0
                                dts.Clear()
                                ' Sums this account's GARRETRA amounts per referenced account name
                                ' over the same period, excluding BillId -100, with the same
                                ' decimal scale as the main query.
                                s1 = " SELECT B.`AcName`, C.ACNAME AS REF, cast(sum(A.`DrAmount`) as DECIMAL(65," & (coDecimalFormat.Length - 2) & ")) as `DrAmount`, " & _
                                     " cast( sum(A.`CrAmount`) as DECIMAL(65," & (coDecimalFormat.Length - 2) & ")) as  `CrAmount` " & _
                                     " FROM GARRETRA A " & _
                                     " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
                                     " LEFT JOIN `accountmaster` C ON A.`RefAcTrnasID` = C.`TrnasID` " & _
                                     " WHERE B.trnasid =  " & acids & " and a.`CompanyID` = " & coids & " and a.AcDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "' and a.BillId <> -100 " & _
                                     " group by B.`AcName`, C.ACNAME "
                                Using SDA As New MySqlDataAdapter(s1, conn)
                                    SDA.Fill(dts)
                                End Using
                                If dts.Rows.Count > 0 Then
                                    sp.InsertRow()
                                    sp.Fields("Account", acname, True, 0, "")
                                    sp.Fields("Refrence", "Summary Total ", True, 0, "Sub.Tot.")
                                    For A = 0 To dts.Rows.Count - 1
                                        sp.InsertRow()
                                        sp.Fields("Account", acname, True, 0, "")
                                        If AcGpType = "SUNDRY DEBTORS" Then
                                            ' Each reference line shows its share of Basedebit.
                                            ' For debtors it uses the Cr sum, e.g. Cr 400 against
                                            ' Basedebit 1000 gives 40. For creditors it uses the
                                            ' Dr sum.
                                            Dunnult = CStr(Math.Round((dts.Rows(A)("CrAmount") / Basedebit) * 100, 2))
                                        ElseIf AcGpType = "SUNDRY CREDITORS" Then
                                            Dunnult = CStr(Math.Round((dts.Rows(A)("DrAmount") / Basedebit) * 100, 2))
                                        Else
                                            Dunnult = ""
                                        End If
                                        Dim _SumRefData As String = "Opening"
                                        ' Groups with no referenced account have a null Ref and
                                        ' are labelled "Opening".
                                        If Not dts.Rows(A)("Ref") Is DBNull.Value Then _SumRefData = dts.Rows(A)("Ref")
                                        sp.Fields("Refrence", Padr(_SumRefData, 30) + IIf(Dunnult = "", "", "  Perentage : " & Dunnult), beebee, 0, "Sub.Tot.")
                                        sp.Fields("DrAmount", CDec(dts.Rows(A)("DrAmount")), True, 0, "")
                                        cnt = cnt + dts.Rows(A)("DrAmount")
                                        sp.Fields("CrAmount", CDec(dts.Rows(A)("CrAmount")), True, 0, "")
                                        rupee = rupee + dts.Rows(A)("CrAmount")
                                    Next
                                    sp.InsertRow()
                                    sp.Fields("Account", acname, True, 0, "")
                                    sp.Fields("DrAmount", CDec(cnt), True, 0, "")
                                    sp.Fields("CrAmount", CDec(rupee), True, 0, "")
                                End If
                                dti.Clear()
                                ' The first SELECT gives one line per item description, with
                                ' pieces, quantity and amount totals. The second gives one
                                ' unlabelled grand-total line for the account. Both apply the item
                                ' filter and the MenuType exclusion.
                                s1 = " SELECT B.`AcName`,  cast(concat(rpad(d.desc1,30,' '), lpad(sum(D.Pcs),5,' '), lpad(round(sum(D.`QTY`),2),10,' '), " & _
                                     " lpad(' ',10,' ' ), lpad(sum(round(D.`AMOUNT`,2)),12,' '))  as char) Ref " & _
                                     " FROM `billmaster` A " & _
                                     " LEFT JOIN BTRANS D ON D.`BILLTRANSID` = A.`TrnasID` " & _
                                     " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
                                     " LEFT JOIN `accountmaster` C ON A.`mnuAcTransID` = C.`TrnasID` " & _
                                     " LEFT JOIN ITEMMASTER E ON E.`TRNASID` = D.`ITEMCODE` " & _
                                     " WHERE ( not ( a.`MenuType` between 2201 and 2299 ) ) and B.trnasid = " & acids & " and a.coid =  " & coids & _
                                     IIf(strItem <> "", " and d.ItemCode in " & strItem, "") & _
                                     " and a.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & _
                                      " group by B.`AcName`, d.desc1 union all " & _
                                     " SELECT B.`AcName`,  cast(concat(rpad(' ', 30,' '), lpad(sum(D.Pcs),5,' '), lpad(round(sum(D.`QTY`),2), 10 ,' ') , " & _
                                     " lpad(' ',10,' '), lpad(round( sum(Amount), 2), 12,' ' )) as Char) Ref " & _
                                     " FROM `billmaster` A" & _
                                    " LEFT JOIN BTRANS D ON D.`BILLTRANSID` = A.`TrnasID`" & _
                                    " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID`" & _
                                    " LEFT JOIN `accountmaster` C ON A.`mnuAcTransID` = C.`TrnasID`" & _
                                    " LEFT JOIN ITEMMASTER E ON E.`TRNASID` = D.`ITEMCODE`" & _
                                     " WHERE ( not ( a.`MenuType` between 2201 and 2299 ) ) and B.trnasid = " & acids & " and a.coid =  " & coids & _
                                     " and a.BillDate " & _
                                     " BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & _
                                      IIf(strItem <> "", " and d.ItemCode in " & strItem, "") & _
                                      " group by B.`AcName`"
                                Using SDA As New MySqlDataAdapter(s1, conn)
                                    SDA.Fill(dti)
                                End Using
                                If dti.Rows.Count > 0 Then
                                    sp.InsertRow()
                                    sp.Fields("Account", acname, True, 0, "")
                                    sp.Fields("Refrence", "Summary Itemwise", True, 0, "Sub.Tot.")
                                    For A = 0 To dti.Rows.Count - 1
                                        sp.InsertRow()
                                        sp.Fields("Account", acname, True, 0, "")
                                        sp.Fields("Refrence", dti.Rows(A)("Ref"), beebee, 0, "Sub.Tot.")
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
                ' Closes the final account, which the in-loop break never reaches because it needs
                ' a following row.
                sp.InsertRow()
                sp.Fields("Account", acname, True, 0, "")
                sp.Fields("DrAmount", CDec(cnt), True, 0, "")
                sp.Fields("CrAmount", CDec(rupee), True, 0, "")

                sp.InsertRow()
                sp.Fields("Account", acname, True, 0, "")
                If (cnt - rupee) > 0 Then
                    sp.Fields("CrAmount", CDec(cnt - rupee), True, 0, "")
                Else
                    sp.Fields("DrAmount", CDec(rupee - cnt), True, 0, "")
                End If

                ' Uses the same percentage rule as inside the loop, applied to the final account's
                ' totals.
                If AcGpType = "SUNDRY DEBTORS" Then
                    Basedebit = cnt
                    Dunnult = CStr(Math.Round(((cnt - rupee) / Basedebit) * 100, 2))
                ElseIf AcGpType = "SUNDRY CREDITORS" Then
                    Basedebit = rupee
                    Dunnult = CStr(Math.Round(((rupee - cnt) / Basedebit) * 100, 2))
                Else
                    Dunnult = ""
                End If
                sp.Fields("Refrence", Padr("Balance Dr/Cr   ", 30) + IIf(Dunnult = "", "", "  Perentage : " & Dunnult), True, 0, "")
                ' Repeats the in-loop summary for the final account. Any change to one copy must
                ' also be made to the other.
                If chkSummary.Checked = True Then
                    cnt = 0
                    rupee = 0
                    dts.Clear()
                    s1 = " SELECT B.`AcName`, C.ACNAME AS REF, cast(sum(A.`DrAmount`) as DECIMAL(65," & (coDecimalFormat.Length - 2) & ")) as `DrAmount`, " & _
                         " cast( sum(A.`CrAmount`) as DECIMAL(65," & (coDecimalFormat.Length - 2) & ")) as  `CrAmount` " & _
                         " FROM GARRETRA A " & _
                         " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
                         " LEFT JOIN `accountmaster` C ON A.`RefAcTrnasID` = C.`TrnasID` " & _
                         " WHERE B.trnasid =  " & acids & " and a.`CompanyID` = " & coids & " and a.AcDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "' and a.BillId <> -100 " & _
                         " group by B.`AcName`, C.ACNAME "
                    Using SDA As New MySqlDataAdapter(s1, conn)
                        SDA.Fill(dts)
                    End Using
                    If dts.Rows.Count > 0 Then
                        sp.InsertRow()
                        sp.Fields("Account", acname, True, 0, "")
                        sp.Fields("Refrence", "Summary Total ", True, 0, "Sub.Tot.")
                        For A = 0 To dts.Rows.Count - 1
                            sp.InsertRow()
                            sp.Fields("Account", acname, True, 0, "")
                            If AcGpType = "SUNDRY DEBTORS" Then
                                Dunnult = CStr(Math.Round((dts.Rows(A)("CrAmount") / Basedebit) * 100, 2))
                            ElseIf AcGpType = "SUNDRY CREDITORS" Then
                                Dunnult = CStr(Math.Round((dts.Rows(A)("DrAmount") / Basedebit) * 100, 2))
                            Else
                                Dunnult = ""
                            End If
                            Dim _SumRefData As String = "Opening"
                            If Not dts.Rows(A)("Ref") Is DBNull.Value Then _SumRefData = dts.Rows(A)("Ref")
                            sp.Fields("Refrence", Padr(_SumRefData, 30) + IIf(Dunnult = "", "", "  Perentage : " & Dunnult), beebee, 0, "Sub.Tot.")
                            sp.Fields("DrAmount", CDec(dts.Rows(A)("DrAmount")), True, 0, "")
                            cnt = cnt + dts.Rows(A)("DrAmount")
                            sp.Fields("CrAmount", CDec(dts.Rows(A)("CrAmount")), True, 0, "")
                            rupee = rupee + dts.Rows(A)("CrAmount")
                        Next
                        sp.InsertRow()
                        sp.Fields("Account", acname, True, 0, "")
                        sp.Fields("DrAmount", CDec(cnt), True, 0, "")
                        sp.Fields("CrAmount", CDec(rupee), True, 0, "")
                    End If
                    dti.Clear()
                    s1 = " SELECT B.`AcName`,  cast(concat(rpad(d.desc1,30,' '), lpad(sum(D.Pcs),5,' '), lpad(round(sum(D.`QTY`),2),10,' '), " & _
                         " lpad(' ',10,' ' ), lpad(sum(round(D.`AMOUNT`,2)),12,' '))  as char) Ref " & _
                         " FROM `billmaster` A " & _
                         " LEFT JOIN BTRANS D ON D.`BILLTRANSID` = A.`TrnasID` " & _
                         " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID` " & _
                         " LEFT JOIN `accountmaster` C ON A.`mnuAcTransID` = C.`TrnasID` " & _
                         " LEFT JOIN ITEMMASTER E ON E.`TRNASID` = D.`ITEMCODE` " & _
                         " WHERE ( not ( a.`MenuType` between 2201 and 2299 ) ) and B.trnasid = " & acids & " and a.coid =  " & coids & _
                         IIf(strItem <> "", " and d.ItemCode in " & strItem, "") & _
                         " and a.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & _
                          " group by B.`AcName`, d.desc1 union all " & _
                         " SELECT B.`AcName`,  cast(concat(rpad(' ', 30,' '), lpad(sum(D.`pcs`), 5 ,' '), lpad(round(sum(D.`QTY`),2), 10 ,' ') , " & _
                         " lpad(' ',10,' '), lpad(round( sum(Amount), 2), 12,' ' )) as Char) Ref " & _
                         " FROM `billmaster` A" & _
                        " LEFT JOIN BTRANS D ON D.`BILLTRANSID` = A.`TrnasID`" & _
                        " LEFT JOIN `accountmaster` B ON A.`AcTrnasID` = B.`TrnasID`" & _
                        " LEFT JOIN `accountmaster` C ON A.`mnuAcTransID` = C.`TrnasID`" & _
                        " LEFT JOIN ITEMMASTER E ON E.`TRNASID` = D.`ITEMCODE`" & _
                         " WHERE ( not ( a.`MenuType` between 2201 and 2299 ) ) and B.trnasid = " & acids & " and a.coid =  " & coids & _
                         " and a.BillDate " & _
                         " BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & _
                          IIf(strItem <> "", " and d.ItemCode in " & strItem, "") & _
                          " group by B.`AcName`"
                    Using SDA As New MySqlDataAdapter(s1, conn)
                        SDA.Fill(dti)
                    End Using
                    If dti.Rows.Count > 0 Then
                        sp.InsertRow()
                        sp.Fields("Account", acname, True, 0, "")
                        sp.Fields("Refrence", "Summary Itemwise", True, 0, "Sub.Tot.")
                        For A = 0 To dti.Rows.Count - 1
                            sp.InsertRow()
                            sp.Fields("Account", acname, False, 0, "Sub.Tot.")
                            sp.Fields("Refrence", dti.Rows(A)("Ref"), False, 0, "Sub.Tot.")
                        Next
                    End If
                End If
                ' Groups the report on the Account column and then hides that column, so account
                ' names appear only as group headings.
                sp.GroupText("Account")
                sp.HideColumn("Account")
                sp.cRptCaption = "Item Legder"
                sp.cRptCaption2 = " Item Legder Report, From " & CDate(txtFrom.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtTo.Text).ToString("dd-MM-yyyy")
                ' Shows the report under the MDI parent saved in the constructor.
                sp.ShowReport(_gblMdi, 0, True, False)
            Else
                MessageBox.Show("There is no date found on given criteria.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnOK", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmItemLegder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape and F9 both act as the Back button. btnBack_Click ignores its arguments, so
        ' passing Nothing is enough.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns Dr minus Cr per party and company over the opening period, or an empty table when
    ''' the query fails. pcompanyids is placed inside IN (...), so it must be a bare list such as
    ''' "3". An empty acids drops the account filter.
    ''' </summary>
    Private Function GetOpeningBalance(ByVal acids As String, ByVal pcompanyids As String) As DataTable
        Dim dtbl As New DataTable
        Dim s As String = ""
        Dim datFrom As Date = Date.Parse("01-04-" + _GolbalDate.Substring(0, 4))
        Dim datTo As Date
        Dim intFrom As Integer
        Dim intTo As Integer
        Try
            ' If the From date is after 1 April, the period runs from 1 April to the day before
            ' From, with RefAcTrnasID between -1 and 50000000. For example, From 15-05 gives 01-04
            ' to 14-05. Otherwise the period is the single day datFrom, and only rows with
            ' RefAcTrnasID -1 count.
            Select Case Date.Compare(datFrom, Date.Parse(txtFrom.Text))
                Case Is < 0
                    intFrom = -1
                    intTo = 50000000
                    datTo = DateAdd(DateInterval.Day, -1, Date.Parse(txtFrom.Text))
                Case Else
                    intFrom = -1
                    intTo = -1
                    datTo = datFrom
            End Select
            s = "SELECT " & _
                 "IFNULL((SUM(garretra.DrAmount) - SUM(garretra.CrAmount)), 0) AS OP_BAL, " & _
                 "IFNULL(accountmaster.`TrnasID`,0) AS PARTY_ID, " & _
                 "IFNULL(companymaster.CoName,'COMPANY NOT FOUND') AS CO_NAME, " & _
                 "IFNULL(GARRETRA.CompanyID,0) AS CO_ID " & _
                 "FROM GARRETRA LEFT OUTER JOIN `accountmaster` ON (garretra.AcTrnasID = `accountmaster`.TrnasID) " & _
                 "LEFT OUTER JOIN companymaster ON (GARRETRA.CompanyID = companymaster.TrnasID) " & _
                 "WHERE " & _
                 IIf((acids).Trim().Length = 0, "", "(garretra.AcTrnasID IN (" & acids & ")) AND ") & _
                 " (garretra.CompanyID IN (" & pcompanyids & ")) AND " & _
                 "(garretra.AcDate BETWEEN '" & datFrom.ToString("yyyy/MM/dd") & "' AND '" & datTo.ToString("yyyy/MM/dd") & "') AND " & _
                 "(garretra.RefAcTrnasID BETWEEN " & intFrom & " AND " & intTo & ") " & _
                 "GROUP BY PARTY_ID,CO_ID ORDER BY PARTY_ID;"
            ' On error the message is shown and the empty table is still returned, so the caller's
            ' Rows.Count check simply skips the opening row.
            Using SDR As New MySqlDataAdapter(s, conn)
                SDR.Fill(dtbl)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetOpeningBalance : Construction 1")
        Finally
        End Try
        Return dtbl
    End Function

    Private Sub frmItemLegder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub frmItemLegder_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the Back button 10 pixels in from the form's bottom-right corner whenever the form
        ' is resized.
        btnBack.Left = Me.Width - btnBack.Width - 10
        btnBack.Top = Me.Height - btnBack.Height - 10
    End Sub


End Class
