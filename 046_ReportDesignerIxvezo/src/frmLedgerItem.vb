' Builds a per-item stock ledger report from MySQL tables: each item gets an opening balance in
' pieces and metres, then its dated movements between the From and To dates. The constructor opens
' one connection that the form keeps for its whole life, and presets the date range and the
' company filter. LoadMe must be called afterwards to check the Reports privilege and show the
' form. The Account, Item and Company buttons lay the shared GridList2 over Panel1, and its
' Validating handler stores the picked ids into strAccount, strItem or strComp. Button1 puts those
' strings into its SQL, walks the ordered rows to write subtotals and a grand total through
' SlReport, then closes the form.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Users
Public Class frmLedgerItem
    Inherits System.Windows.Forms.Form

    Dim Services As Fetch
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Number mask for metre values. It starts as "0.00" and is replaced in the constructor by the
    ''' company's own decimal count.
    ''' </summary>
    Dim coDecimalFormat As String
    Dim dtName As String = ""
    Private _GolbalDate As String = ""
    Dim iCompanyid As Integer
    ''' <summary>
    ''' Each filter string holds an id list wrapped in two characters on each side, as the
    ''' constructor's "( 5 )" shows, and an empty string means no filter. Button1 appends these
    ''' strings directly after SQL "in", and the button handlers strip the wrappers with
    ''' Substring(2, Length - 4).
    ''' </summary>
    Dim strAccount As String = ""
    Dim strItem As String = ""
    Dim strComp As String = ""
    ''' <summary>
    ''' Company id to preselect in the company grid. btnCompany_Click passes it on the first opening
    ''' and then sets it to 0.
    ''' </summary>
    Dim nCompid As Integer = 0
    Private _gblMdi As Form
    Private _gblUserID As Integer
    Public Sub New(ByVal databaseName As String, ByVal GolbalDate As String, ByVal nCompanyId As String, ByVal gblMdi As Form, ByVal golbalUser As Integer)
        InitializeComponent()
        dtName = databaseName
        _gblUserID = golbalUser
        coDecimalFormat = "0.00"
        iCompanyid = nCompanyId
        _GolbalDate = GolbalDate
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' From defaults to 1 April of the year in the first four characters of the global date. A
        ' global date starting "2023" gives "01-04-2023". Date.Parse reads it with the current
        ' culture.
        txtFrom.Text = Date.Parse(("01-04-") + _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
        txtTo.Text = Now.Date.Date.ToString("dd-MM-yyyy")
        ' Expects the company row to exist; Rows(0) throws if the query returns no rows.
        lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & iCompanyid).Tables(0).Rows(0)(0)
        ' Starts the company filter as the single current company, so reports cover only that
        ' company unless the user picks others.
        strComp = "( " & iCompanyid & " )"
        ' Builds "0." followed by one zero for each decimal place the company uses, so 3 decimals
        ' gives "0.000". Button1 appends this mask to the metre column formats.
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(iCompanyid, conn)), " ", "0")

        nCompid = nCompanyId
        _gblMdi = gblMdi
    End Sub

    ''' <summary>
    ''' Must be called after New to display the form. If the user lacks the Reports privilege, it
    ''' closes the shared connection and returns without calling Show.
    ''' </summary>
    Public Sub LoadMe()
        Using privilegeSet As New GARRETRA.Users.Privileges
            If Not privilegeSet.GetStandardPrivilege(_gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.Reports, conn) Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Exit Sub
            End If
        End Using
        Show()
    End Sub

    ''' <summary>
    ''' Undoes GridListValid: hides the selection grid and its caption, clears the search text, and
    ''' brings back the report and close buttons.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList2.Visible = False
        GridList2.txt_search.Text = ""
        lblPostName.Visible = False

        btnBack.Visible = False
        Button1.Visible = True
        Button2.Visible = True

    End Sub

    ''' <summary>
    ''' Lays GridList2 over Panel1 and stores the pressed button's caption in Tag.
    ''' GridList1_Validating reads that Tag to decide which filter gets the selection, so the
    ''' captions must be exactly "Account", "Item" or "Company".
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList2.Visible = True

        GridList2.Tag = DirectCast(sender, Button).Text
        GridList2.Top = Panel1.Top - 5
        GridList2.Left = Panel1.Left - 2
        GridList2.Width = Panel1.Width - 2
        GridList2.Height = Panel1.Height - 5
        btnBack.Visible = True
        lblPostName.Visible = True
        lblPostName.Text = "Select " + StrConv(DirectCast(sender, Button).Text, vbProperCase)

        lblPostName.ForeColor = System.Drawing.Color.Chocolate
        lblPostName.BringToFront()
        Button1.Visible = False
        Button2.Visible = False
        GridList2.BringToFront()
        GridList2.txt_search.Focus()
    End Sub
    ''' <summary>
    ''' Runs when the visible grid loses focus. The grid's chosen values become the matching filter
    ''' string. The button handler is then called again, which refreshes the summary label from the
    ''' new filter and reloads the grid with it.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList2.Validating
        If GridList2.Visible = True Then
            If GridList2.Tag = "Account" Then
                strAccount = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue())
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList2.Tag = "Item" Then
                strItem = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue())
                btnItem_Click(btnItem, Nothing)
            ElseIf GridList2.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue())
                btnCompany_Click(btnCompany, Nothing)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Loads every account into the grid with the current filter as the preselection, then sets
    ''' lblAccount. An empty filter gives "All" and a single id gives that account's name. Several
    ''' ids give "All" when the filtered rows equal the full list, otherwise "Selective".
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dt As New DataTable
        Dim sSql As String = ""
        sSql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  " & _
                   "  order by 2;"

        Using da As New MySqlDataAdapter(sSql, conn)
            da.Fill(dt)
        End Using
        GridList2.LoadCursor(dt, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Drops the two wrapper characters on each side, so "( 3,7 )" becomes "3,7" for the IN
            ' clause.
            Dim stList As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dtAcc As New DataTable
            sSql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  " & _
                  "  where a.trnasId in (" & stList & ") order by 2;"

            Using da As New MySqlDataAdapter(sSql, conn)
                da.Fill(dtAcc)
            End Using
            ' A single id has no comma. If that id matches no row, the label keeps its previous
            ' text.
            If strAccount.Split(",").Length = 1 Then
                If dtAcc.Rows.Count > 0 Then
                    lblAccount.Text = dtAcc.Rows(0)(1)
                End If
            Else
                ' Only the counts are compared, so a filter naming every account reads as "All".
                If dtAcc.Rows.Count = dt.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dtAcc.Dispose()
        End If
        GridListValid(sender)

    End Sub

    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim dt As New DataTable
        Dim sSql As String = ""
        sSql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                  "  order by 2;"

        Using da As New MySqlDataAdapter(sSql, conn)
            da.Fill(dt)
        End Using
        ' Unlike the account and item grids, this call passes True together with nCompid, which
        ' starts as the constructor's company.
        GridList2.LoadCursor(dt, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim stList As String = strComp.Substring(2, strComp.Length - 4)
            Dim dtAcc As New DataTable
            sSql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                  "  where a.trnasId in (" & stList & ") order by 2;"

            Using da As New MySqlDataAdapter(sSql, conn)
                da.Fill(dtAcc)
            End Using
            If strComp.Split(",").Length = 1 Then
                If dtAcc.Rows.Count > 0 Then
                    lblCompany.Text = dtAcc.Rows(0)(1)
                End If
            Else
                If dtAcc.Rows.Count = dt.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dtAcc.Dispose()
        End If
        GridListValid(sender)
        ' Cleared so later openings do not pass the starting company again.
        nCompid = 0
    End Sub
    ''' <summary>
    ''' Same flow as btnAccount_Click, but over ItemMaster, using strItem and setting lblItem.
    ''' </summary>
    Private Sub btnItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Dim dt As New DataTable
        Dim sSql As String = ""
        sSql = "select a.`TrnasID`, a.ItemName  from ItemMaster a  " & _
                  "  order by 2;"

        Using da As New MySqlDataAdapter(sSql, conn)
            da.Fill(dt)
        End Using
        GridList2.LoadCursor(dt, "", False, 0, True, strItem, "SELECTION", "sFieldText")
        If strItem = "" Then
            lblItem.Text = "All"
        Else
            Dim stList As String = strItem.Substring(2, strItem.Length - 4)
            Dim dtAcc As New DataTable
            sSql = "select a.`TrnasID`, a.ItemName  from ItemMaster a  " & _
                  "  where a.trnasId in (" & stList & ") order by 2;"

            Using da As New MySqlDataAdapter(sSql, conn)
                da.Fill(dtAcc)
            End Using
            If strItem.Split(",").Length = 1 Then
                If dtAcc.Rows.Count > 0 Then
                    lblItem.Text = dtAcc.Rows(0)(1)
                End If
            Else
                If dtAcc.Rows.Count = dt.Rows.Count Then
                    lblItem.Text = "All"
                Else
                    lblItem.Text = "Selective"
                End If
            End If
            dtAcc.Dispose()
        End If
        GridListValid(sender)

    End Sub

    ''' <summary>
    ''' Builds and shows the report. The SQL returns, for each item, one opening row with an empty
    ''' AcDate and ' Opening ' as Ref, followed by one row per bill line dated from From to To. The
    ''' loop relies on the final ordering by item name, which keeps all rows of one item together.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sSql As String = ""
        Dim dt As New DataTable
        Dim dtProd As New DataTable
        Dim dtTotal As New DataTable
        Dim slRep As New SlReport(dtName, iCompanyid, conn)
        Dim itemName As String = ""
        ' The n totals belong to one item and are reset at each new item. The gn totals add up the
        ' item subtotals for the grand total row.
        Dim nDrPcs As Integer = 0
        Dim nCrPcs As Integer = 0
        Dim nDrMtrs As Decimal = 0
        Dim nCrMtrs As Decimal = 0
        Dim gnDrPcs As Integer = 0
        Dim gnCrPcs As Integer = 0
        Dim gnDrMtrs As Decimal = 0
        Dim gnCrMtrs As Decimal = 0
        Dim nAmt As Double = 0
        Dim sWhere As String = ""

        Try
            slRep.AddColumn("ItemName", "ItemName", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            slRep.AddColumn("Date", "Date", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            slRep.AddColumn("Refrence", "Refrence", "C", 150, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            slRep.AddColumn("DrPcs", "DrPcs", "N", 5, "####0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            ' Metre columns use the company decimal mask; with "0.000" the format becomes
            ' "########0.000".
            slRep.AddColumn("DrMtrs", "DrMtrs", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            slRep.AddColumn("CrPcs", "CrPcs", "N", 5, "####0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            slRep.AddColumn("CrMtrs", "CrMtrs", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            slRep.AddColumn("Side", "Side", "N", 5, "####0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

            ' The outer opening query nets the inner debit and credit sums for each item and puts
            ' the result on one side. For example, inner OpDbPcs 6 and OpCrPcs 2 give DrPcs 4 and
            ' CrPcs 0, while a net of -3 gives DrPcs 0 and CrPcs 3. A net of exactly 0 falls to
            ' the credit side as 0.
            sSql = " select '' AcDate,  x.ItemName, x.Ref, " & _
                    " case when sum(x.OpDbPcs) - sum(x.OpCrPcs) > 0 " & _
                    " then sum(x.OpDbPcs) - sum(x.OpCrPcs) else 0 end DrPcs, " & _
                     " case when  sum(x.OpDbMtrs) - sum(x.OpCrMtrs) > 0 " & _
                      " then sum(x.OpDbMtrs) - sum(x.OpCrMtrs) else 0 end DrMtrs, " & _
                      " case when sum(x.OpDbPcs) - sum(x.OpCrPcs) > 0 " & _
                     " then 0 else abs(sum(x.OpDbPcs) - sum(x.OpCrPcs)) end CrPcs, " & _
                      " case when  sum(x.OpDbMtrs) - sum(x.OpCrMtrs) > 0 " & _
                    " then 0 else abs(sum(x.OpDbMtrs) - sum(x.OpCrMtrs)) end CrMtrs " & _
                     " from " & _
                    " ( " & _
                     " SELECT b.itemname, ' Opening ' Ref,  " & _
                     "        case when (ifNull(sum(c.`PPCS`),0) - ifNull(sum(c.`SPCS`),0)) > 0 " & _
                    "         then  " & _
                    "         (ifNull(sum(c.`PPCS`),0) - ifNull(sum(c.`SPCS`),0)) else 0 end OpDbPcs, " & _
                    "        case when (ifNull(sum(c.`PQTY`),0) - ifNull(sum(c.`SQTY`),0)) > 0 then " & _
                    "         (ifNull(sum(c.`PQTY`),0) - ifNull(sum(c.`SQTY`),0)) else 0 end OpDbMtrs, " & _
                    "         case when (ifNull(sum(c.`PPCS`),0) - ifNull(sum(c.`SPCS`),0)) > 0 "

            ' The first inner branch takes bill lines dated before From: purchase minus sale, as
            ' debit when positive, otherwise as credit in absolute value. For example, a PPCS sum
            ' of 10 and an SPCS sum of 4 give OpDbPcs 6.
            sSql = sSql & "then         0 else abs((ifNull(sum(c.`PPCS`),0) - ifNull(sum(c.`SPCS`),0))) end OpCrPcs, " & _
                                        "        case when (ifNull(sum(c.`PQTY`),0) - ifNull(sum(c.`SQTY`),0)) > 0  " & _
                                        "        then         0 else abs( (ifNull(sum(c.`PQTY`),0) - ifNull(sum(c.`SQTY`),0))) end OpCrMtrs " & _
                                        "                    FROM  btrans c  " & _
                                        " left join `billmaster` d on d.`TrnasID` = c.`BILLTRANSID` " & _
                                        " left join ItemMaster b on c.`ITEMCODE` = b.`TRNASID` " & _
                                        " where d.`BillDate` <  '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "'"

            ' Each filter is added only when it is not empty, using the stored "( ... )" string as
            ' is. Rows are grouped by item name, so items that share a name are combined.
            sSql = sSql & IIf(strAccount <> "", " and d.AcTrnasId in  " & strAccount, "") + IIf(strItem <> "", " and b.trnasid in  " & strItem, "") + IIf(strComp <> "", " and d.`CoID` in " & strComp, "") + _
                                       " GROUP BY b.itemname "

            ' The second inner branch adds stored opening figures from itemopeningmst, split by
            ' sign the same way; the account filter is not applied here. The detail branch then
            ' lists each bill line in the date range, with the account name as Ref. ORDER BY 2,1,3
            ' sorts by item name, date string and reference, so the empty-date opening row comes
            ' first for each item.
            sSql = sSql & "             union all  " & _
                   " SELECT b.itemname, ' Opening ' Ref, " & _
                   "        case when ifNull(a.`OpPieces`,0)  > 0  then ifNull(a.`OpPieces`,0) else 0 end OpDbPcs, " & _
                   "          case when ifNull(a.`OpMeters`,0) > 0  then ifNull(a.`OpMeters`,0) else 0 end OpDbMtrs, " & _
                   "          case when ifNull(a.`OpPieces`,0) > 0  then 0 else abs(ifNull(a.`OpPieces`,0)) end OpCrPcs, " & _
                   "          case when ifNull(a.`OpMeters`,0)  > 0  then 0 else abs(ifNull(a.`OpMeters`,0)) end OpCrMtrs " & _
                   " FROM itemopeningmst a  " & _
                   " left join ItemMaster b on a.itemid = b.`TRNASID` " & _
                   " where 1 = 1 " & IIf(strItem <> "", " and b.trnasid in  " & strItem, "") + IIf(strComp <> "", " and a.`CompanyID` in " & strComp, "") + _
                                " ) x " & _
                                " group by x.ItemName " & _
                                " union all " & _
                                " SELECT cast(DATE_FORMAT(d.billDate, '%Y-%m-%d') as Char) AcDate, ifnull(b.itemname, '') as itemname, a.AcName Ref, " & _
                                "        case when (ifNull(c.`PPCS`,0) - ifNull(c.`SPCS`,0)) > 0  then " & _
                                "        (ifNull(c.`PPCS`,0) - ifNull(c.`SPCS`,0)) else 0 end DbPcs, " & _
                                "        case when (ifNull(c.`PQTY`,0) - ifNull(c.`SQTY`,0)) > 0 then " & _
                                "        (ifNull(c.`PQTY`,0) - ifNull(c.`SQTY`,0)) else 0 end DbMtrs, " & _
                                "        case when (ifNull(c.`PPCS`,0) - ifNull(c.`SPCS`,0)) > 0  then " & _
                                "        0 else abs((ifNull(c.`PPCS`,0) - ifNull(c.`SPCS`,0))) end CrPcs, " & _
                                "        case when (ifNull(c.`PQTY`,0) - ifNull(c.`SQTY`,0)) > 0  then " & _
                                "        0 else abs( (ifNull(c.`PQTY`,0) - ifNull(c.`SQTY`,0))) end CrMtrs " & _
                                " FROM  " & _
                                " btrans c  " & _
                                " left join `billmaster` d on d.`TrnasID` = c.`BILLTRANSID`  " & _
                                " left join `accountmaster` a on a.`TrnasID` = d.`AcTrnasID` " & _
                                " left join ItemMaster b on c.`ITEMCODE` = b.`TRNASID` " & _
                                " where 1 = 1 " & IIf(strAccount <> "", " and a.trnasid in  " & strAccount, "") + IIf(strItem <> "", " and b.trnasid in  " & strItem, "") + IIf(strComp <> "", " and d.`CoID` in " & strComp, "") + _
                                " and d.BillDate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & _
                                "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "'" & _
                                " order by 2,1,3;"

            Using da As New MySqlDataAdapter(sSql, conn)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                Dim k As Integer = dt.Rows.Count - 1
                For i As Integer = 0 To k
                    ' A new item name starts an AutoWord heading and resets the item totals.
                    If itemName <> dt.Rows(i)("ItemName") Then
                        itemName = dt.Rows(i)("ItemName")
                        slRep.AutoWord("ItemName : " & itemName, "Autoword", 1)
                        nDrPcs = 0
                        nDrMtrs = 0
                        nCrPcs = 0
                        nCrMtrs = 0
                    End If
                    slRep.InsertRow()
                    slRep.Fields("ItemName", dt.Rows(i)("ItemName"), False, 0, "")
                    ' Opening rows keep an empty Date; other rows are converted from the SQL's
                    ' yyyy-MM-dd to dd-MM-yyyy.
                    slRep.Fields("Date", If(CStr(dt.Rows(i)("AcDate")) = "", "", ParseDay(CStr(dt.Rows(i)("AcDate")), "yyyy-MM-dd").ToString("dd-MM-yyyy")), False, 0, "Sub.Tot.")
                    ' Side is the number of days from the row's date to the day after To. For
                    ' example, a row on 28-03 with To 31-03 gives 4. Opening rows have no date.
                    If CStr(dt.Rows(i)("AcDate")) <> "" Then slRep.Fields("Side", CInt(DateDiff(DateInterval.Day, ParseDay(CStr(dt.Rows(i)("AcDate")), "yyyy-MM-dd"), CDate(txtTo.Text).AddDays(1))), False, 0, "Sub.Tot.")
                    slRep.Fields("Refrence", dt.Rows(i)("Ref"), False, 0, "Sub.Tot.")
                    slRep.Fields("DrPcs", CInt(dt.Rows(i)("DrPcs")), False, 0, "Sub.Tot.")
                    slRep.Fields("DrMtrs", CDec(dt.Rows(i)("DrMtrs")), False, 0, "Sub.Tot.")
                    nDrPcs += dt.Rows(i)("DrPcs")
                    nDrMtrs += dt.Rows(i)("DrMtrs")
                    slRep.Fields("CrPcs", CInt(dt.Rows(i)("CrPcs")), False, 0, "Sub.Tot.")
                    slRep.Fields("CrMtrs", CDec(dt.Rows(i)("CrMtrs")), False, 0, "Sub.Tot.")

                    nCrPcs += dt.Rows(i)("CrPcs")
                    nCrMtrs += dt.Rows(i)("CrMtrs")
                    ' A subtotal row is written when the next row belongs to another item. The
                    ' last item has no next row, so its subtotal is written after the loop.
                    If i <> dt.Rows.Count - 1 Then
                        If itemName <> dt.Rows(i + 1)("ItemName") Then
                            slRep.InsertRow()
                            slRep.Fields("ItemName", itemName, True, 0, "")

                            slRep.Fields("DrPcs", nDrPcs, True, 0, "")
                            slRep.Fields("DrMtrs", CDec(nDrMtrs), True, 0, "")
                            slRep.Fields("CrPcs", nCrPcs, True, 0, "")
                            slRep.Fields("CrMtrs", CDec(nCrMtrs), True, 0, "")
                            gnDrPcs += nDrPcs
                            gnDrMtrs += nDrMtrs

                            gnCrPcs += nCrPcs
                            gnCrMtrs += nCrMtrs

                        End If

                    End If
                Next
                slRep.InsertRow()
                slRep.Fields("ItemName", itemName, True, 0, "")

                slRep.Fields("DrPcs", nDrPcs, True, 0, "")
                slRep.Fields("DrMtrs", CDec(nDrMtrs), True, 0, "")
                slRep.Fields("CrPcs", nCrPcs, True, 0, "")
                slRep.Fields("CrMtrs", CDec(nCrMtrs), True, 0, "")
                gnDrPcs += nDrPcs
                gnDrMtrs += nDrMtrs

                gnCrPcs += nCrPcs
                gnCrMtrs += nCrMtrs
                ' The grand total is the sum of all item subtotals, including the last one added
                ' just above.
                slRep.InsertRow()
                slRep.Fields("ItemName", "Grand Total", True, 0, "")

                slRep.Fields("DrPcs", gnDrPcs, True, 0, "")
                slRep.Fields("DrMtrs", CDec(gnDrMtrs), True, 0, "")
                slRep.Fields("CrPcs", gnCrPcs, True, 0, "")
                slRep.Fields("CrMtrs", CDec(gnCrMtrs), True, 0, "")

                ' Groups the report by item name and hides that column; the item name also appears
                ' in the AutoWord headings.
                slRep.GroupText("ItemName")
                slRep.HideColumn("ItemName")
                slRep.cRptCaption = "Legder Item "
                slRep.cRptCaption2 = " Legder Item Report, From " & CDate(txtFrom.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtTo.Text).ToString("dd-MM-yyyy")

                slRep.ShowReport(_gblMdi, 0, True, False)
                ' Closes the form once the report has been shown.
                Button2.PerformClick()

            Else
                MessageBox.Show("No Data  are found.....")
            End If
        Catch ex As Exception
            ' Any failure, such as txtFrom or txtTo not converting to a date or a row value
            ' failing to convert, is shown in a message box. dt is disposed in either case.
            MessageBox.Show(ex.Message, "btnOK", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dt.Dispose()
        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Parses with the exact pattern and the invariant culture, so dates from DATE_FORMAT
    ''' '%Y-%m-%d' read the same under any machine locale.
    ''' </summary>
    Private Function ParseDay(ByVal text As String, ByVal pattern As String) As Date
        Return Date.ParseExact(text, pattern, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Escape or F9 act like Back: they close the selection grid and restore the buttons.
    ''' </summary>
    Private Sub frmLedgerItem_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub
End Class
