' Collects the criteria for a stock consumption report and builds it from MySQL bill data through
' SlReport. The constructor opens one connection that every query reuses. LoadMe must run next: it
' checks the StockReport privilege, sets the company, decimal format and default dates, and loads
' saved openings through OpeningMst. The Grey, Finish, Mill, Job, Quality and Account buttons open
' the shared GridList1 picker, and its Validating handler writes the chosen ids into the form's
' filter strings. The OK button then runs StkRpt, which reads those strings, the date and opening
' boxes and the All Company check to lay out Grey, Finish and Job sections.
Imports MySql.Data.MySqlClient
Imports MIVOTOR

''' <summary>
''' The form keeps the filter strings between picker visits. A selection made once therefore stays
''' in force for every later report run from this form until the user changes it or LoadMe reloads
''' the stored lists.
''' </summary>
Public Class frmStockConsumptionReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Built in the constructor from the database name. It supplies the connection string for conn
    ''' and, in LoadMe, the number of decimals the company uses.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and shared by the privilege check, OpeningMst, every picker
    ''' handler and both report queries. LoadMe closes it when the privilege check fails.
    ''' </summary>
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Holds a .NET numeric format such as "0.00". StkRpt puts # placeholders in front of it for
    ''' the Qty and Amount columns, so its decimals set how many places the report prints.
    ''' </summary>
    Dim coDecimalFormat As String
    ''' <summary>
    ''' Kept from the constructor and passed upper-cased to SlReport each time a report is built.
    ''' </summary>
    Dim dtname As String
    ''' <summary>
    ''' Set from LoadMe's GolbalDate argument. Only its first four characters are read, as the year
    ''' of the default From date, so a value shorter than four characters makes Substring throw in
    ''' LoadMe.
    ''' </summary>
    Dim _GolbalDate As String = ""
    ''' <summary>
    ''' Starts at -1 and is set in LoadMe once the privilege check passes. OpeningMst, the CoID
    ''' condition of every report subquery and the SlReport constructor all read it.
    ''' </summary>
    Dim iCompanyid As Integer = -1
    ''' <summary>
    ''' Filled only by OpeningMst, which clears it first and disposes it in its Finally block.
    ''' StkRpt works on a local table of the same name, not on this one.
    ''' </summary>
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable
    ''' <summary>
    ''' These hold parenthesised id lists that are appended straight after "in" in SQL. An empty
    ''' string means no filter and the label shows "All".
    ''' </summary>
    Dim strsGrey As String = ""
    Dim strsFinish As String = ""
    ''' <summary>
    ''' StrQty holds item ids and StrAcc holds account ids, and both go into every part of both
    ''' report queries. In contrast, strsGrey, strsFinish, StrMill and StrJob each restrict only the
    ''' subqueries of their own Type, by the bill's mnuAcTransID.
    ''' </summary>
    Dim StrQty As String = ""
    Dim StrAcc As String = ""
    Dim StrMill As String = ""
    Dim StrJob As String = ""

    ''' <summary>
    ''' The connection is opened here and stays open for the life of the form; every query on this
    ''' screen shares it.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtname = databaseName
        ' The two-decimal default applies only until LoadMe replaces it with the company's own
        ' setting.
        coDecimalFormat = "0.00"

        ' The Fetch object gets the same database name and produces the connection string, so conn
        ' points at that database.
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        ' Because the connection is opened here, a database that cannot be reached makes the
        ' constructor throw before LoadMe can run.
        conn.Open()
    End Sub
    ''' <summary>
    ''' The privilege check runs before anything else. Without StockReport permission the connection
    ''' is closed and the form is never shown or parented.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)
        ' The Using block disposes the privilege object whether the check passes or fails,
        ' including on the early Exit Sub.
        Using ComputeUserPrivilegeObj As New GARRETRA.Users.Privileges
            ' The check runs on the already opened conn, so the constructor must have run first. A
            ' False result stops LoadMe at this point.
            If ComputeUserPrivilegeObj.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.StockReport, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' After this close, none of the form's later queries can run. Show is never
                ' reached, so the user never sees the form.
                conn.Close()
                Exit Sub
            End If
        End Using

        ' The company id is stored only after the check has passed, so OpeningMst below reads the
        ' new value.
        iCompanyid = pCompanyid
        ' Setting MdiParent makes the form an MDI child of the caller's window when Show runs at
        ' the end.
        Me.MdiParent = parent
        Me.Text = "Report Parameters"
        ' Tag keeps the MDI parent; StkRpt passes it to ShowReport.
        Me.Tag = parent
        _GolbalDate = GolbalDate

        ' A company using 3 decimals gives Space(3) turned into "000", so the format is "0.000".
        ' With 0 decimals the result is "0.".
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")

        ' The From date defaults to 1 April of the year in the first four characters of
        ' GolbalDate. Date.Parse reads "01-04-yyyy" with the current culture's day and month
        ' order.
        txtFrom.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
        ' To defaults to today, written in the same dd-MM-yyyy pattern that the report later reads
        ' back with CDate.
        txtTo.Text = Now.Date.Date.ToString("dd-MM-yyyy")
        Me.ShowInTaskbar = False
        ' OpeningMst runs before Show. The picker it opens and closes while refreshing the labels
        ' is therefore never seen, and the opening boxes already hold their values before the user
        ' can press OK.
        OpeningMst()

        Me.Show()
    End Sub

    ''' <summary>
    ''' Loads the company's saved opening stock. Row 0 supplies the stored Grey, Finish, Mill and
    ''' Quality filter lists; Job and Account filters restart empty, meaning All. The Opening column
    ''' picks which box set a row fills, and later rows with the same value overwrite earlier ones.
    ''' </summary>
    Private Sub OpeningMst()
        Try
            Dim strSql As String = ""
            ' Clearing first keeps rows from an earlier call out of the table.
            dTable.Clear()
            ' The company id is concatenated into the text. Order by 1 sorts on the table's first
            ' column, which decides which row is row 0 and which row wins when several rows share
            ' an Opening value.
            strSql = " select * from OpeningMst where CompanyId = " & iCompanyid.ToString & " Order by 1"
            Using da As MySqlDataAdapter = New MySqlDataAdapter(strSql, conn)
                da.Fill(dTable)
            End Using
            If dTable.Rows.Count > 0 Then
                ' A DBNull in any of these columns makes the assignment throw. The catch below
                ' shows the message, and the remaining boxes and labels are left as they were.
                strsGrey = dTable.Rows(0)("Grey")
                strsFinish = dTable.Rows(0)("Finish")
                StrMill = dTable.Rows(0)("Mill")
                StrJob = ""
                StrQty = dTable.Rows(0)("Quality")
                StrAcc = ""
                Dim i As Integer = 0
                ' Each row is matched on its Opening text, and a value other than Mill, Finish,
                ' Grey or Job is skipped. A kind with no row leaves its three boxes with the text
                ' they already had, whereas the empty-table branch zeroes all twelve boxes.
                For i = 0 To dTable.Rows.Count - 1
                    If dTable.Rows(i)("Opening") = "Mill" Then
                        ' Each database value is assigned to Text through an implicit conversion,
                        ' so it appears in the current culture's number format. StkRpt's CInt and
                        ' CDbl read it back in that same culture.
                        txtOpgMillPcs.Text = dTable.Rows(i)("OpPcs")
                        txtOpgMillMtr.Text = dTable.Rows(i)("OpMeters")
                        txtOpgMillAmt.Text = dTable.Rows(i)("OpAmount")
                    ElseIf dTable.Rows(i)("Opening") = "Finish" Then
                        txtOpgFinPcs.Text = dTable.Rows(i)("OpPcs")
                        txtOpgFinMtr.Text = dTable.Rows(i)("OpMeters")
                        txtOpgFinAmt.Text = dTable.Rows(i)("OpAmount")
                    ElseIf dTable.Rows(i)("Opening") = "Grey" Then
                        txtOpgGryPcs.Text = dTable.Rows(i)("OpPcs")
                        txtOpgGryMtr.Text = dTable.Rows(i)("OpMeters")
                        txtOpgGryAmt.Text = dTable.Rows(i)("OpAmount")
                    ElseIf dTable.Rows(i)("Opening") = "Job" Then
                        txtOpgJobPcs.Text = dTable.Rows(i)("OpPcs")
                        txtOpgJobMtr.Text = dTable.Rows(i)("OpMeters")
                        txtOpgJobAmt.Text = dTable.Rows(i)("OpAmount")
                    End If
                Next
                ' The handlers are called with their own button as sender because GridListValid
                ' casts sender to Button. Each call refreshes its label but also opens the picker,
                ' and btnBack_Click closes it again so the form opens on the criteria view. btnJob
                ' is not called, so lblJob keeps its designer text.
                btnGrey_Click(btnGrey, Nothing)
                ' Each of these refreshes runs the picker's list query and, when its stored list
                ' is not blank, a name lookup. Loading the form therefore costs up to two round
                ' trips on conn for each of the four filters.
                btnFinish_Click(btnFinish, Nothing)
                btnMill_Click(btnMill, Nothing)
                btnQuality_Click(btnQuality, Nothing)
                btnBack_Click(btnBack, Nothing)
            Else
                ' With no OpeningMst rows every opening box is zeroed, so the report's CInt and
                ' CDbl conversions get numbers.
                txtOpgMillPcs.Text = 0
                ' The metre boxes get three decimals and the amount boxes two, whatever the
                ' company's decimal setting.
                txtOpgMillMtr.Text = "0.000"
                txtOpgMillAmt.Text = "0.00"
                txtOpgFinPcs.Text = 0
                txtOpgFinMtr.Text = "0.000"
                txtOpgFinAmt.Text = "0.00"
                txtOpgGryPcs.Text = 0
                txtOpgGryMtr.Text = "0.000"
                txtOpgGryAmt.Text = "0.00"
                txtOpgJobPcs.Text = 0
                txtOpgJobMtr.Text = "0.000"
                txtOpgJobAmt.Text = "0.00"
            End If
        Catch ex As Exception
            ' After this message LoadMe still goes on and shows the form. Boxes and labels filled
            ' before the error keep their values, and the rest keep their earlier text.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposing in Finally happens on both branches and after an error. The field keeps
            ' its reference and is cleared again on the next call.
            dTable.Dispose()
        End Try
    End Sub

 
    ''' <summary>
    ''' The OK button runs the report. StkRpt has its own handler around the queries, so this catch
    ''' gets only what is thrown before that Try, such as a failure while creating SlReport.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sSql As String = ""

        Try
            LoadReport()

        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The Cancel button just closes the form. None of the criteria are saved.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Calls StkRpt with its optional string left empty.
    ''' </summary>
    Private Sub LoadReport()
        StkRpt()
    End Sub
   
    ''' <summary>
    ''' Builds the report from two queries. The first gives per-account totals for each Type and
    ''' drives the opening, inward and outward rows. The second gives totals per Type and drives the
    ''' closing, consumption and short rows. Sections come out in the order Grey, Finish, Job.
    ''' </summary>
    Private Sub StkRpt(Optional ByVal cstrs As String = "")
        ' Created before the Try, so a failure here reaches Button1_Click's handler rather than
        ' StkRpt's own.
        Dim Rpt As New SlReport(dtname.ToUpper, CInt(iCompanyid), conn)
        Dim Sql As String = ""
        Dim Totalpcs As Double = 0
        Dim Totalmts As Double = 0
        Dim compcs As String = ""
        ' This local dTable, like dTable2 at 1171, hides the form-level field of the same name.
        ' OpeningMst fills the field, and StkRpt reads only these locals.
        Dim dTable As New DataTable
        Dim TotalSlCompcs As New DataTable
        Dim NewGrandTotalAmt As Decimal = 0

        Dim SlType As Integer = 0

        Dim dTable2 As New DataTable
        ' The chosen qualities and accounts narrow every part of both queries to their bill lines
        ' and bills, as in the stock reports; an empty list leaves its filter out.
        Dim cQtyAcc As String = IIf(StrQty.Trim.Length <> 0, " and (btrans.`ITEMCODE` in " & StrQty & ") ", "") & IIf(StrAcc.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & StrAcc & ") ", "")

        Try
            ' The table was just created, so Clear has nothing to remove; its rows come only from
            ' the fill below.
            dTable.Clear()
            ' The WHERE tests billmaster and itemmaster columns, so btrans rows with no matching
            ' bill or item drop out despite the LEFT JOINs. WHERE (1 = 1) lets each optional
            ' filter start with "and". Each inner group is one bill of an account, so its
            ' unsummed netamount is that bill's one value; the outer query adds the bills up per
            ' Type and account.
            Sql = "SELECT Type, acname, Sum(ppcs) AS ppcs, Sum(spcs) AS spcs, Sum(pqty) AS pqty, Sum(sqty) AS sqty, Sum(short) AS short,
                       Sum(conpcs) AS conpcs, Sum(conqty) AS conqty, Sum(dpcs) AS dpcs, Sum(dqty) AS dqty, Sum(inwamt) AS inwamt, Sum(outamt) AS outamt
                FROM ( SELECT 'Grey'             Type,
                       `accountmaster`.`acname`,
                       Sum(IFNULL(btrans.ppcs,0))   AS ppcs,
                       Sum(IFNULL(btrans.spcs,0))   AS spcs,
                       Sum(IFNULL(btrans.pqty,0))   AS pqty,
                       Sum(IFNULL(btrans.sqty,0))   AS sqty,
                       Sum(IFNULL(btrans.short,0))  AS short,
                       Sum(IFNULL(btrans.conpcs,0)) AS conpcs,
                       Sum(IFNULL(btrans.conqty,0)) AS conqty,
                       Sum(IFNULL(btrans.dpcs,0))   AS dpcs,
                       Sum(IFNULL(btrans.dqty,0))   AS dqty,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN IFNULL(billmaster.`netamount`, 0)
                           ELSE 0
                         end )            AS inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           ELSE IFNULL(billmaster.`netamount`, 0)
                         end )            AS outamt
                FROM   btrans
                       LEFT JOIN billmaster
                              ON ( billmaster.`trnasid` = btrans.`billtransid` )
                       LEFT JOIN menumaster
                              ON ( menumaster.`menutype` = billmaster.`menutype` )
                       LEFT JOIN accountmaster
                              ON ( accountmaster.`trnasid` = billmaster.`mnuAcTransID` )
                       LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID` 
                WHERE  ( 1 = 1 ) "
            ' When All Company is ticked, the CoID condition is left out and bills of every
            ' company are read.
            If chkAllCompany.Checked = False Then
                Sql = Sql & " and billmaster.`CoID` = " & iCompanyid
            End If
            ' Grey's menutype ranges include Mill's (3201-3299 and 4101-4199) and share 5201-5299
            ' with Job. A bill whose menutype falls in several lists is counted under every
            ' matching Type.
            Sql = Sql & IIf(strsGrey.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & strsGrey & ") ", "") & cQtyAcc & _
                         " AND ( billmaster.menutype BETWEEN 101 AND 199
                              OR billmaster.menutype BETWEEN 201 AND 299
                              OR billmaster.menutype BETWEEN 601 AND 699
                              OR billmaster.menutype BETWEEN 1101 AND 1199
                              OR billmaster.menutype BETWEEN 3201 AND 3299
                              OR billmaster.menutype BETWEEN 4101 AND 4199
                              OR billmaster.menutype BETWEEN 5201 AND 5299 )
                       AND ( billmaster.billdate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "' )
                            AND `itemmaster`.`STOCK` = 1
                GROUP BY `accountmaster`.`acname`, billmaster.`trnasid` 
                UNION ALL
                SELECT 'Mill'             Type,
                       `accountmaster`.`acname`,
                       Sum(IFNULL(btrans.ppcs,0))   AS ppcs,
                       Sum(IFNULL(btrans.spcs,0))   AS spcs,
                       Sum(IFNULL(btrans.pqty,0))   AS pqty,
                       Sum(IFNULL(btrans.sqty,0))   AS sqty,
                       Sum(IFNULL(btrans.short,0))  AS short,
                       Sum(IFNULL(btrans.conpcs,0)) AS conpcs,
                       Sum(IFNULL(btrans.conqty,0)) AS conqty,
                       Sum(IFNULL(btrans.dpcs,0))   AS dpcs,
                       Sum(IFNULL(btrans.dqty,0))   AS dqty,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN IFNULL(billmaster.`netamount`, 0)
                           ELSE 0
                         end )            AS inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           ELSE IFNULL(billmaster.`netamount`, 0)
                         end )            AS outamt
                FROM   btrans
                       LEFT JOIN billmaster
                              ON ( billmaster.`trnasid` = btrans.`billtransid` )
                       LEFT JOIN menumaster
                              ON ( menumaster.`menutype` = billmaster.`menutype` )
                       LEFT JOIN accountmaster
                              ON ( accountmaster.`trnasid` = billmaster.`mnuAcTransID` )
                       LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID` 
                WHERE  ( 1 = 1 ) "
            If chkAllCompany.Checked = False Then
                Sql = Sql & " and billmaster.`CoID` = " & iCompanyid
            End If
            ' Mill takes only menutypes 3201-3299 and 4101-4199, plus its own StrMill list. As in
            ' every subquery, the box dates go through CDate in the current culture and are
            ' written as yyyy-MM-dd, and BETWEEN includes both ends of the range.
            Sql = Sql & IIf(StrMill.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & StrMill & ") ", "") & cQtyAcc & _
                         "       AND ( billmaster.menutype BETWEEN 3201 AND 3299
                              OR billmaster.menutype BETWEEN 4101 AND 4199 )
                       AND ( billmaster.billdate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "' )
                            AND `itemmaster`.`STOCK` = 1
                   GROUP BY    `accountmaster`.`acname`, billmaster.`trnasid` 
            UNION ALL
                Select 'Job'             Type,
                       `accountmaster`.`acname`,
                       Sum(IFNULL(btrans.ppcs, 0))   As ppcs,
                       Sum(IFNULL(btrans.spcs, 0))   As spcs,
                       Sum(IFNULL(btrans.pqty, 0))   As pqty,
                       Sum(IFNULL(btrans.sqty, 0))   As sqty,
                       Sum(IFNULL(btrans.short, 0))  As Short,
                       Sum(IFNULL(btrans.conpcs, 0)) As conpcs,
                       Sum(IFNULL(btrans.conqty, 0)) As conqty,
                       Sum(IFNULL(btrans.dpcs, 0))   As dpcs,
                       Sum(IFNULL(btrans.dqty, 0))   As dqty,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN IFNULL(billmaster.`netamount`, 0)
                           Else 0
                         End )            As inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           Else IFNULL(billmaster.`netamount`, 0)
                         End )            As outamt
                From btrans
                       Left Join billmaster
                              On ( billmaster.`trnasid` = btrans.`billtransid` )
                       Left Join menumaster
                              On ( menumaster.`menutype` = billmaster.`menutype` )
                       Left Join accountmaster
                              On ( accountmaster.`trnasid` = billmaster.`mnuactransid` )
                       LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID` 
                WHERE(1 = 1) "
            If chkAllCompany.Checked = False Then
                Sql = Sql & " And billmaster.`CoID` = " & iCompanyid
            End If
            ' Job bills are those with menutypes 4201-4299, 5201-5299, 6101-6199, 7101-7199 and
            ' 8201-8299, narrowed by StrJob when it is not blank.
            Sql = Sql & IIf(StrJob.Trim.Length <> 0, " And (billmaster.`mnuAcTransID` In " & StrJob & ") ", "") & cQtyAcc & _
                         "       And ( billmaster.menutype between 4201 And 4299 or billmaster.menutype between 5201 and 5299 Or billmaster.menutype between 6101 And 6199 Or
                          billmaster.menutype between 8201 And 8299 Or billmaster.menutype between 7101 And 7199) 
                       And ( billmaster.billdate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "' )
                            AND `itemmaster`.`STOCK` = 1
                GROUP BY `accountmaster`.`acname`, billmaster.`trnasid`
                UNION ALL
                Select 'Finish'             Type,
                       `accountmaster`.`acname`,
                       Sum(IFNULL(btrans.ppcs, 0))   As ppcs,
                       Sum(IFNULL(btrans.spcs, 0))   As spcs,
                       Sum(IFNULL(btrans.pqty, 0))   As pqty,
                       Sum(IFNULL(btrans.sqty, 0))   As sqty,
                       Sum(IFNULL(btrans.short, 0))  As Short,
                       Sum(IFNULL(btrans.conpcs, 0)) As conpcs,
                       Sum(IFNULL(btrans.conqty, 0)) As conqty,
                       Sum(IFNULL(btrans.dpcs, 0))   As dpcs,
                       Sum(IFNULL(btrans.dqty, 0))   As dqty,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN IFNULL(billmaster.`netamount`, 0)
                           Else 0
                         End )            As inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           Else IFNULL(billmaster.`netamount`, 0)
                         End )            As outamt
                From btrans
                       Left Join billmaster
                              On ( billmaster.`trnasid` = btrans.`billtransid` )
                       Left Join menumaster
                              On ( menumaster.`menutype` = billmaster.`menutype` )
                       Left Join accountmaster
                              On ( accountmaster.`trnasid` = billmaster.`mnuactransid` )
                       LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID` 
                WHERE(1 = 1) "
            If chkAllCompany.Checked = False Then
                Sql = Sql & " And billmaster.`CoID` = " & iCompanyid
            End If
            ' Finish covers ten menutype ranges: all of Grey's except 1101-1199, plus 701-799,
            ' 801-899, 6101-6199 and 10101-10199. The StockReport alias closes the UNION, and the
            ' outer GROUP BY Type, acname merges each account's bills into one row per Type.
            Sql = Sql & IIf(strsFinish.Trim.Length <> 0, " And (billmaster.`mnuAcTransID` In " & strsFinish & ") ", "") & cQtyAcc & _
                         "       And ( billmaster.menutype between 101 And 199 Or 
                                billmaster.menutype between 201 And 299 Or 
                                billmaster.menutype between 601 And 699 Or 
                                billmaster.menutype between 801 And 899 Or 
                                billmaster.menutype between 701 And 799 Or 
                                billmaster.menutype between 4101 And 4199 Or 
                                billmaster.menutype between 5201 And 5299 Or 
                                billmaster.menutype between 6101 And 6199 Or 
                                billmaster.menutype between 3201 And 3299 Or 
                                billmaster.menutype between 10101 And 10199) 
                       And ( billmaster.billdate BETWEEN '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "' )
                            AND `itemmaster`.`STOCK` = 1
                        GROUP BY `accountmaster`.`acname`, billmaster.`trnasid` ) StockReport
                GROUP BY Type, acname"

            Using da As MySqlDataAdapter = New MySqlDataAdapter(Sql, conn)
                ' The connection's timeout in seconds is reused as the command timeout for this
                ' long UNION query.
                da.SelectCommand.CommandTimeout = conn.ConnectionTimeout
                ' Filling runs the four-part UNION in one round trip and returns one row per Type
                ' and account name.
                da.Fill(dTable)
            End Using

            ' The whole report depends on the first query. When it returns no rows, only the
            ' message is shown, even if opening stock is non-zero.
            If (dTable.Rows.Count > 0) Then
                ' The progress bar is given one step per row of the first query. It is made
                ' visible here, and at the end only its text is reset.
                pBar.Visible = True
                pBar.Minimum = 1
                pBar.Maximum = dTable.Rows.Count
                pBar.Value = 1
                pBar.Step = 1
                ' TotOpening values hold opening plus inward for the current section, Outp values
                ' collect negated outward figures, and the Closing values are filled from the
                ' second query. The TotOpening and Outp sets are reset before Finish and Job, and
                ' the Closing set before Finish.
                Dim TotOpeningPcs As Integer = 0
                Dim TotOpeningQty As Decimal = 0
                Dim TotOpeningAmt As Decimal = 0
                Dim ClosingPcs As Double = 0
                Dim ClosingPcs_Consumption As Double = 0
                Dim ClosingQty As Double = 0
                Dim ClosingQty_Consumption As Double = 0
                Dim ClosingAmt As Double = 0
                Dim ClosingAmt_Consumption As Double = 0
                Dim TotShortQty As Double = 0
                Dim OutpPcs As Integer = 0
                Dim OutpQty As Decimal = 0
                Dim OutpAmt As Decimal = 0
                ' The Qty and Amount formats put the company's decimal places after eight and
                ' seven integer placeholders, for example "########0.000".
                Rpt.AddColumn("Account", "Account", "C", 30)
                Rpt.AddColumn("Pcs", "Pcs", "N", 10, "########0", False)
                Rpt.AddColumn("Qty", "Qty", "N", 12, "########" & coDecimalFormat, True)
                Rpt.AddColumn("Amount", "Amount", "N", 12, "#######" & coDecimalFormat, False)

                Totalpcs = 0
                Totalmts = 0
                compcs = ""

                'Opening Grey
                Rpt.InsertRow()
                ' Fields gets True as its third argument for headings, Summary, closing,
                ' Consumption and Short rows, and for the shop and mill opening lines. It gets
                ' False for per-account lines and for Opening Total.
                Rpt.Fields("Account", "Grey", True, 0, "Sub.Tot.")

                Rpt.InsertRow()
                ' Grey at Shop reads the Grey opening boxes. CInt and CDbl throw on text that is
                ' not a number, which ends the run in the catch at the end of this method without
                ' showing a report.
                Rpt.Fields("Account", "Grey at Shop", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", CInt(txtOpgGryPcs.Text), True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", CDbl(txtOpgGryMtr.Text), True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", CDbl(txtOpgGryAmt.Text), True, 0, "Sub.Tot.")
                ' TotOpeningPcs is an Integer, so each Double added here is rounded to a whole
                ' number using banker's rounding.
                TotOpeningPcs = TotOpeningPcs + CDbl(txtOpgGryPcs.Text)
                TotOpeningQty = TotOpeningQty + CDbl(txtOpgGryMtr.Text)
                TotOpeningAmt = TotOpeningAmt + CDbl(txtOpgGryAmt.Text)

                Rpt.InsertRow()
                ' This row takes its figures from the Mill opening boxes, so Grey's opening stock
                ' is the shop figure plus the mill figure.
                Rpt.Fields("Account", "Gery at Mill", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", CInt(txtOpgMillPcs.Text), True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", CDbl(txtOpgMillMtr.Text), True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", CDbl(txtOpgMillAmt.Text), True, 0, "Sub.Tot.")
                TotOpeningPcs = TotOpeningPcs + CDbl(txtOpgMillPcs.Text)
                TotOpeningQty = TotOpeningQty + CDbl(txtOpgMillMtr.Text)
                TotOpeningAmt = TotOpeningAmt + CDbl(txtOpgMillAmt.Text)

                Rpt.InsertRow()
                ' Opening Total adds the two rows above. Example: 120.5 plus 80.25 metres gives
                ' 200.75.
                Rpt.Fields("Account", "Opening Total", False, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", TotOpeningPcs, False, 0, "Sub.Tot.")
                Rpt.Fields("Qty", TotOpeningQty, False, 0, "Sub.Tot.")
                Rpt.Fields("Amount", TotOpeningAmt, False, 0, "Sub.Tot.")

                'Grey Inward ---------------------
                Dim isHeader As Integer = 0
                For Each row As DataRow In dTable.Select(" Type = 'Grey' ", "")
                    ' The empty Then branch skips accounts whose pieces, quantity and inward
                    ' amount are all zero, so such accounts print nothing under ->Inward.
                    If row("ppcs") = 0 AndAlso row("pqty") = 0 AndAlso row("inwamt") = 0 Then
                    Else
                        If isHeader = 0 Then
                            Rpt.InsertRow()
                            Rpt.Fields("Account", "->Inward", True, 0, "Sub.Tot.")
                            isHeader = isHeader + 1
                        End If
                        Rpt.InsertRow()
                        Rpt.Fields("Account", row("AcName"), False, 0, "Sub.Tot.")
                        ' Pieces are rounded to whole numbers for the Pcs column; quantity and
                        ' amount pass through unchanged.
                        Rpt.Fields("Pcs", CInt(row("ppcs")), False, 0, "Sub.Tot.")
                        Rpt.Fields("Qty", row("pqty"), False, 0, "Sub.Tot.")
                        Rpt.Fields("Amount", row("inwamt"), False, 0, "Sub.Tot.")

                        ' The accumulator carries on from the opening totals, so the Summary after
                        ' the inward rows is opening plus inward. Example: opening 10 + 5 = 15
                        ' pieces, inward 20, Summary 35.
                        TotOpeningPcs = TotOpeningPcs + row("ppcs")
                        TotOpeningQty = TotOpeningQty + row("pqty")
                        TotOpeningAmt = TotOpeningAmt + row("inwamt")
                    End If
                Next
                'Total Inwards
                Rpt.InsertRow()
                Rpt.Fields("Account", "Summary", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", TotOpeningPcs, True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", TotOpeningQty, True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", TotOpeningAmt, True, 0, "Sub.Tot.")

                isHeader = 0
                For Each row As DataRow In dTable.Select(" Type = 'Grey' ", "")
                    ' The outward pass reads the same Grey rows but tests spcs, sqty and outamt,
                    ' so one account can appear under both ->Inward and ->Outward.
                    If row("spcs") = 0 AndAlso row("sqty") = 0 AndAlso row("outamt") = 0 Then
                    Else
                        If isHeader = 0 Then
                            Rpt.InsertRow()
                            Rpt.Fields("Account", "->Outward", True, 0, "Sub.Tot.")
                            isHeader = isHeader + 1
                        End If
                        Rpt.InsertRow()
                        Rpt.Fields("Account", row("AcName"), False, 0, "Sub.Tot.")
                        ' Negating each value makes outward lines print below zero.
                        Rpt.Fields("Pcs", (-1 * CInt(row("spcs"))), False, 0, "Sub.Tot.")
                        Rpt.Fields("Qty", (-1 * row("sqty")), False, 0, "Sub.Tot.")
                        Rpt.Fields("Amount", (-1 * row("outamt")), False, 0, "Sub.Tot.")

                        ' Outward figures are stored negated. A spcs of 8 contributes -8 to
                        ' OutpPcs and is printed as -8.
                        OutpPcs = OutpPcs + (-1 * row("spcs"))
                        OutpQty = OutpQty + (-1 * row("sqty"))
                        OutpAmt = OutpAmt + (-1 * row("outamt"))
                    End If
                    
                Next

                'Total Outwards
                Rpt.InsertRow()
                ' This Summary covers outward figures only, with no opening stock, and its values
                ' are negative.
                Rpt.Fields("Account", "Summary", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", OutpPcs, True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", OutpQty, True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", OutpAmt, True, 0, "Sub.Tot.")

                ' Each ratio column divides by a sum and then multiplies by the same sum, so it
                ' equals the summed amount. For example, 1000 / 40 * 40 = 1000. It is 0 when that
                ' divisor sums to 0, and the CASE keeps MySQL from dividing by zero.
                Sql = "SELECT Type,
                       sum(IFNULL(StockReport.ppcs,0))   AS ppcs,
                       sum(IFNULL(StockReport.spcs,0))   AS spcs,
                       sum(IFNULL(StockReport.pqty,0))   AS pqty,
                       sum(IFNULL(StockReport.sqty,0))   AS sqty,
                       sum(IFNULL(StockReport.short,0))  AS short,
                       sum(IFNULL(StockReport.conpcs,0)) AS conpcs,
                       sum(IFNULL(StockReport.conqty,0)) AS conqty,
                       sum(IFNULL(StockReport.dpcs,0))   AS dpcs,
                       sum(IFNULL(StockReport.dqty,0))   AS dqty,
                       sum(IFNULL(StockReport.inwamt,0))   AS inwamt,
                       sum(IFNULL(StockReport.outamt,0))   AS outamt,
                   case when sum(StockReport.PPCS) = 0 then 0 else (sum(StockReport.inwamt)/sum(StockReport.PPCS)) * sum(StockReport.PPCS) end PPAmt,
                   case when sum(StockReport.PQTY) = 0 then 0 else (sum(StockReport.inwamt)/sum(StockReport.PQTY)) * sum(StockReport.PQTY) end PQAmt,
                   case when sum(StockReport.SPCS) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.SPCS)) * sum(StockReport.SPCS) end SPAmt,
                   Case when sum(StockReport.SQTY) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.SQTY)) * sum(StockReport.SQTY) end SQAmt,
                   case when sum(StockReport.CONPCS) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.CONPCS)) * sum(StockReport.CONPCS) end CONPAmt,
                   Case when sum(StockReport.CONQTY) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.CONQTY)) * sum(StockReport.CONQTY) end CONQAmt,
                   case when sum(StockReport.DPCS) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.DPCS)) * sum(StockReport.DPCS) end DPAmt,
                   Case when sum(StockReport.DQTY) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.DQTY)) * sum(StockReport.DQTY) end DQAmt 
from ( "
                ' The inner selects repeat the first query's menutype, date, stock, item, account
                ' and company filters. Their grouping by billdate, acname and TrnasID forms the
                ' same one-bill groups, so each Type's totals here equal the sum of that Type's
                ' rows in the first query.
                Sql = Sql & "SELECT 'Grey'             Type,
       `accountmaster`.`acname`,
                       sum(IFNULL(btrans.ppcs,0))   AS ppcs,
                       sum(IFNULL(btrans.spcs,0))   AS spcs,
                       sum(IFNULL(btrans.pqty,0))   AS pqty,
                       sum(IFNULL(btrans.sqty,0))   AS sqty,
                       sum(IFNULL(btrans.short,0))  AS short,
                       sum(IFNULL(btrans.conpcs,0)) AS conpcs,
                       sum(IFNULL(btrans.conqty,0)) AS conqty,
                       sum(IFNULL(btrans.dpcs,0))   AS dpcs,
                       sum(IFNULL(btrans.dqty,0))   AS dqty
                      ,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD'
                           THEN IFNULL(billmaster.`netamount`, 0)
                           ELSE 0
                         end )            AS inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           ELSE IFNULL(billmaster.`netamount`, 0)
                         end )            AS outamt

                FROM   btrans
                       LEFT JOIN billmaster
                              ON ( billmaster.`trnasid` = btrans.`billtransid` )
                       LEFT JOIN menumaster
                              ON ( menumaster.`menutype` = billmaster.`menutype` )
                       LEFT JOIN accountmaster
                              ON ( accountmaster.`trnasid` = billmaster.`mnuAcTransID` )
                       LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID` 
                                WHERE  ( 1 = 1 )  "
                If chkAllCompany.Checked = False Then
                    Sql = Sql & " and billmaster.`CoID` = " & iCompanyid
                End If
                ' Grouping by the bill's TrnasID makes each inner group a single bill, so the
                ' unsummed netamount in inwamt and outamt is that bill's one value. The outer
                ' query then sums those per-bill amounts by Type.
                Sql = Sql + IIf(strsGrey.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & strsGrey & ") ", "") & cQtyAcc & _
                            " AND ( billmaster.menutype BETWEEN 101 AND 199
                              OR billmaster.menutype BETWEEN 201 AND 299
                              OR billmaster.menutype BETWEEN 601 AND 699
                              OR billmaster.menutype BETWEEN 1101 AND 1199
                              OR billmaster.menutype BETWEEN 3201 AND 3299
                              OR billmaster.menutype BETWEEN 4101 AND 4199
                              OR billmaster.menutype BETWEEN 5201 AND 5299 )
                    and (billmaster.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') 
                            AND `itemmaster`.`STOCK` = 1
                    group by billmaster.billdate,
                       `accountmaster`.`acname`,
                       `billmaster`.`TrnasID`
               UNION ALL
                SELECT 'Mill'             Type,
                       `accountmaster`.`acname`,
                       sum(IFNULL(btrans.ppcs,0))   AS ppcs,
                       sum(IFNULL(btrans.spcs,0))   AS spcs,
                       sum(IFNULL(btrans.pqty,0))   AS pqty,
                       sum(IFNULL(btrans.sqty,0))   AS sqty,
                       sum(IFNULL(btrans.short,0))  AS short,
                       sum(IFNULL(btrans.conpcs,0)) AS conpcs,
                       sum(IFNULL(btrans.conqty,0)) AS conqty,
                       sum(IFNULL(btrans.dpcs,0))   AS dpcs,
                       sum(IFNULL(btrans.dqty,0))   AS dqty
                       ,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN IFNULL(billmaster.`netamount`, 0)
                           ELSE 0
                         end )            AS inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           ELSE IFNULL(billmaster.`netamount`, 0)
                         end )            AS outamt

                FROM   btrans
                       LEFT JOIN billmaster
                              ON ( billmaster.`trnasid` = btrans.`billtransid` )
                       LEFT JOIN menumaster
                              ON ( menumaster.`menutype` = billmaster.`menutype` )
                       LEFT JOIN accountmaster
                              ON ( accountmaster.`trnasid` = billmaster.`mnuAcTransID` )
                       LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID` 
                WHERE  ( 1 = 1 )"
                If chkAllCompany.Checked = False Then
                    Sql = Sql & " and billmaster.`CoID` = " & iCompanyid
                End If
                ' Mill again takes only 3201-3299 and 4101-4199 and the StrMill list, the same as
                ' its part of the first query.
                Sql = Sql + IIf(StrMill.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & StrMill & ") ", "") & cQtyAcc &
                         " AND ( billmaster.menutype BETWEEN 3201 AND 3299
                              OR billmaster.menutype BETWEEN 4101 AND 4199 )
                    and (billmaster.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') 
                            AND `itemmaster`.`STOCK` = 1
                        group by billmaster.billdate,
                       `accountmaster`.`acname`,
                       `billmaster`.`TrnasID` "

                ' In this UNION Finish comes before Job, the reverse of the first query. The order
                ' has no effect because the outer query groups by Type.
                Sql = Sql & "UNION ALL  Select 'Finish'             Type,
                       `accountmaster`.`acname`,
                       sum(IFNULL(btrans.ppcs, 0))   As ppcs,
                       sum(IFNULL(btrans.spcs, 0))   As spcs,
                       sum(IFNULL(btrans.pqty, 0))   As pqty,
                       sum(IFNULL(btrans.sqty, 0))   As sqty,
                       sum(IFNULL(btrans.short, 0))  As Short,
                       sum(IFNULL(btrans.conpcs, 0)) As conpcs,
                       sum(IFNULL(btrans.conqty, 0)) As conqty,
                       sum(IFNULL(btrans.dpcs, 0))   As dpcs,
                       sum(IFNULL(btrans.dqty, 0))   As dqty
                       ,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN IFNULL(billmaster.`netamount`, 0)
                           Else 0
                         End )            As inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           Else IFNULL(billmaster.`netamount`, 0)
                         End )            As outamt
                From btrans
                       Left Join billmaster
                              On ( billmaster.`trnasid` = btrans.`billtransid` )
                       Left Join menumaster
                              On ( menumaster.`menutype` = billmaster.`menutype` )
                       Left Join accountmaster
                              On ( accountmaster.`trnasid` = billmaster.`mnuactransid` )
                       LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID` 
                WHERE(1 = 1)  "
                If chkAllCompany.Checked = False Then
                    Sql = Sql & " and billmaster.`CoID` = " & iCompanyid
                End If
                Sql = Sql + IIf(strsFinish.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & strsFinish & ") ", "") & cQtyAcc & _
                            " And (`billmaster`.menutype between 101 and 199 or
                `billmaster`.menutype between 201 and 299 or
                `billmaster`.menutype between 601 and 699 or
                `billmaster`.menutype between 801 and 899 or
                `billmaster`.menutype between 701 and 799 or
                `billmaster`.menutype between 4101 and 4199
                or `billmaster`.menutype between 5201 and 5299 or `billmaster`.menutype between 6101 and 6199
                or `billmaster`.menutype between 3201 and 3299 or `billmaster`.menutype between 10101 and 10199)
                    and (billmaster.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') 
                            AND `itemmaster`.`STOCK` = 1
                    group by billmaster.billdate,
                       `accountmaster`.`acname`,
                       `billmaster`.`TrnasID`
            UNION ALL
                Select 'Job'             Type,
                       `accountmaster`.`acname`,
                       sum(IFNULL(btrans.ppcs, 0))   As ppcs,
                       sum(IFNULL(btrans.spcs, 0))   As spcs,
                       sum(IFNULL(btrans.pqty, 0))   As pqty,
                       sum(IFNULL(btrans.sqty, 0))   As sqty,
                       sum(IFNULL(btrans.short, 0))  As Short,
                       sum(IFNULL(btrans.conpcs, 0)) As conpcs,
                       sum(IFNULL(btrans.conqty, 0)) As conqty,
                       sum(IFNULL(btrans.dpcs, 0))   As dpcs,
                       sum(IFNULL(btrans.dqty, 0))   As dqty
                       ,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN IFNULL(billmaster.`netamount`, 0)
                           Else 0
                         End )            As inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           Else IFNULL(billmaster.`netamount`, 0)
                         End )            As outamt

                From btrans
                       Left Join billmaster
                              On ( billmaster.`trnasid` = btrans.`billtransid` )
                       Left Join menumaster
                              On ( menumaster.`menutype` = billmaster.`menutype` )
                       Left Join accountmaster
                              On ( accountmaster.`trnasid` = billmaster.`mnuactransid` )
                       LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID` 
                WHERE 1 = 1 "
                If chkAllCompany.Checked = False Then
                    Sql = Sql & " and billmaster.`CoID` = " & iCompanyid
                End If
                ' The Job part keeps the same five menutype ranges and the StrJob list as in the
                ' first query.
                Sql = Sql + IIf(StrJob.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & StrJob & ") ", "") & cQtyAcc & _
                            " And ( billmaster.menutype between 4201 and 4299 or billmaster.menutype between 5201 and 5299 or billmaster.menutype between 6101 and 6199 or
                          billmaster.menutype between 8201 and 8299 or billmaster.menutype between 7101 and 7199)
                            and (billmaster.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') 
                            AND `itemmaster`.`STOCK` = 1
                    group by billmaster.billdate,
                       `accountmaster`.`acname`,
                       `billmaster`.`TrnasID`"
                ' The derived table is closed and grouped by Type alone, giving at most four rows:
                ' Grey, Mill, Finish and Job.
                Sql = Sql & " ) StockReport
                        group by type "

                Using da As MySqlDataAdapter = New MySqlDataAdapter(Sql, conn)
                    da.SelectCommand.CommandTimeout = conn.ConnectionTimeout
                    ' This fills the local dTable2, which hides the form field of the same name.
                    da.Fill(dTable2)
                End Using
                ' With no rows, the Grey closing lines and the Consumption and Short rows below
                ' are all left out.
                If dTable2.Rows.Count > 0 Then
                    ' The second query groups by Type, so each of these selects returns at most
                    ' one row and the loop runs zero or one time.
                    For Each row As DataRow In dTable2.Select(" Type = 'Grey' ", "")
                        If row("ppcs") = 0 AndAlso row("pqty") = 0 AndAlso row("inwamt") = 0 Then
                        Else
                            ' isHeader is not reset after the outward loop. This header appears
                            ' above the closing rows only when no outward row was printed.
                            If isHeader = 0 Then
                                Rpt.InsertRow()
                                Rpt.Fields("Account", "->Inward", True, 0, "Sub.Tot.")
                                isHeader = isHeader + 1
                            End If
                            Rpt.InsertRow()
                            ' Closing Grey at Shop is taken from the Grey Type totals, not from
                            ' per-account figures.
                            Rpt.Fields("Account", "Closing Grey at Shop", True, 0, "Sub.Tot.")
                            Rpt.Fields("Pcs", CInt(row("ppcs")), True, 0, "Sub.Tot.")
                            ' Shop closing quantity is inward minus outward plus opening shop
                            ' metres. Example: 500 - 200 + 100 = 400. Pieces and amount show
                            ' inward values only.
                            Rpt.Fields("Qty", (row("pqty") - row("sqty")) + CDbl(txtOpgGryMtr.Text), True, 0, "Sub.Tot.")
                            Rpt.Fields("Amount", row("inwamt"), True, 0, "Sub.Tot.")
                            ' ClosingPcs and ClosingAmt take inward pieces and inward amount only,
                            ' matching what this row shows.
                            ClosingPcs = ClosingPcs + row("ppcs")
                            ClosingQty = ClosingQty + (row("pqty") - row("sqty")) + CDbl(txtOpgGryMtr.Text)
                            ClosingAmt = ClosingAmt + row("inwamt")
                        End If
                    Next
                    ' Mill's Type totals give the closing line for stock at the mill. Its pieces
                    ' and amount also show inward values only.
                    For Each row As DataRow In dTable2.Select(" Type = 'Mill' ", "")
                        If row("ppcs") = 0 AndAlso row("pqty") = 0 AndAlso row("inwamt") = 0 Then
                        Else
                            If isHeader = 0 Then
                                Rpt.InsertRow()
                                Rpt.Fields("Account", "->Inward", True, 0, "Sub.Tot.")
                                isHeader = isHeader + 1
                            End If
                            Rpt.InsertRow()
                            Rpt.Fields("Account", "Closing Grey at Mill", True, 0, "Sub.Tot.")
                            Rpt.Fields("Pcs", CInt(row("ppcs")), True, 0, "Sub.Tot.")
                            ' Txt box text is used directly in arithmetic and converted
                            ' implicitly. Example: opening 300, pqty 120, short 5, sqty 50 gives
                            ' 300 - 125 + 50 = 225.
                            Rpt.Fields("Qty", txtOpgMillMtr.Text - (row("pqty") + row("short")) + row("sqty"), True, 0, "Sub.Tot.")
                            Rpt.Fields("Amount", row("inwamt"), True, 0, "Sub.Tot.")
                            ' Mill short is kept apart and printed on its own Short row after
                            ' Consumption.
                            TotShortQty = TotShortQty + row("short")
                            ClosingPcs_Consumption = ClosingPcs_Consumption + row("ppcs")
                            ' This accumulates the negation of the value shown above. With the
                            ' same numbers it adds -225, not 225.
                            ClosingQty_Consumption = ClosingQty_Consumption + ((row("pqty") + row("short")) - row("sqty") - txtOpgMillMtr.Text)
                            ' Mill's inward amount joins the consumption amount total, so the
                            ' Consumption row's amount covers both closing amounts.
                            ClosingAmt_Consumption = ClosingAmt_Consumption + row("inwamt")
                        End If
                    Next
                    ' Consumption is printed whenever the second query returned rows, even when
                    ' both closing loops skipped their rows. In that case its pieces are
                    ' -(TotOpeningPcs + OutpPcs).
                    Rpt.InsertRow()
                    Rpt.Fields("Account", "Consumption", True, 0, "Sub.Tot.")
                    ' OutpPcs holds negative values and TotOpeningPcs already includes inward.
                    ' Example: closings 30 and 10, TotOpeningPcs 35, OutpPcs -8 gives 40 - (35 -
                    ' 8) = 13.
                    Rpt.Fields("Pcs", CInt(ClosingPcs + ClosingPcs_Consumption - (TotOpeningPcs + OutpPcs)), True, 0, "Sub.Tot.")
                    ' Closing less opening, as the pieces and amount here and the Finish row.
                    ' Example: 400 + (-225) - 175 = 0.
                    Rpt.Fields("Qty", ClosingQty + ClosingQty_Consumption - TotOpeningQty, True, 0, "Sub.Tot.")
                    ' Amount example: closing amounts 5000 and 2000, TotOpeningAmt 6000 and
                    ' OutpAmt -1500 give 7000 - 4500 = 2500.
                    Rpt.Fields("Amount", ClosingAmt + ClosingAmt_Consumption - (TotOpeningAmt + OutpAmt), True, 0, "Sub.Tot.")

                    Rpt.InsertRow()
                    Rpt.Fields("Account", "Short", True, 0, "Sub.Tot.")

                    ' Only Mill's short reaches this row. Pcs and Amount are left unset.
                    Rpt.Fields("Qty", TotShortQty, True, 0, "Sub.Tot.")

                End If

                'Finish
                compcs = ""
                ' Every running total from the Grey section is cleared, so Finish starts from its
                ' own opening.
                TotOpeningPcs = 0
                TotOpeningQty = 0
                TotOpeningAmt = 0
                OutpPcs = 0
                OutpQty = 0
                OutpAmt = 0

                ' No fields are set between these InsertRow calls. Only the last one receives the
                ' Finish opening values below.
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.Fields("Account", "Finish opening", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", CInt(txtOpgFinPcs.Text), True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", CDbl(txtOpgFinMtr.Text), True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", CDbl(txtOpgFinAmt.Text), True, 0, "Sub.Tot.")
                ' The Finish total starts from its opening figures, so its inward Summary is
                ' opening plus inward, as in the Grey section.
                TotOpeningPcs = TotOpeningPcs + CDbl(txtOpgFinPcs.Text)
                TotOpeningQty = TotOpeningQty + CDbl(txtOpgFinMtr.Text)
                TotOpeningAmt = TotOpeningAmt + CDbl(txtOpgFinAmt.Text)

                'For inward
                isHeader = 0
                ' These are the first query's per-account Finish rows. Rows with zero inward
                ' figures are skipped using the same test as in Grey.
                For Each row As DataRow In dTable.Select(" Type = 'Finish' ", "")
                    If row("ppcs") = 0 AndAlso row("pqty") = 0 AndAlso row("inwamt") = 0 Then
                    Else
                        If isHeader = 0 Then


                            Rpt.InsertRow()
                            Rpt.Fields("Account", "->Inward", True, 0, "Sub.Tot.")
                            isHeader = isHeader + 1
                        End If
                        Rpt.InsertRow()
                        Rpt.Fields("Account", row("AcName"), False, 0, "Sub.Tot.")
                        Rpt.Fields("Pcs", CInt(row("ppcs")), False, 0, "Sub.Tot.")
                        Rpt.Fields("Qty", row("pqty"), False, 0, "Sub.Tot.")
                        Rpt.Fields("Amount", row("inwamt"), False, 0, "Sub.Tot.")

                        TotOpeningPcs = TotOpeningPcs + row("ppcs")
                        TotOpeningAmt = TotOpeningAmt + row("inwamt")
                        TotOpeningQty = TotOpeningQty + row("pqty")
                    End If
                Next
                'Total Inwards
                Rpt.InsertRow()
                Rpt.Fields("Account", "Summary", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", TotOpeningPcs, True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", TotOpeningQty, True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", TotOpeningAmt, True, 0, "Sub.Tot.")

                'For Outward
                isHeader = 0
                For Each row As DataRow In dTable.Select(" Type = 'Finish' ", "")
                    If row("spcs") = 0 AndAlso row("sqty") = 0 AndAlso row("outamt") = 0 Then
                    Else
                        If isHeader = 0 Then
                            Rpt.InsertRow()
                            Rpt.Fields("Account", "->Outward", True, 0, "Sub.Tot.")
                            isHeader = isHeader + 1
                        End If
                        Rpt.InsertRow()
                        Rpt.Fields("Account", row("AcName"), False, 0, "Sub.Tot.")
                        Rpt.Fields("Pcs", (-1 * CInt(row("spcs"))), False, 0, "Sub.Tot.")
                        ' Here sqty is converted with CDbl before it is negated, while the Grey
                        ' outward lines negate the raw value.
                        Rpt.Fields("Qty", (-1 * CDbl(row("sqty"))), False, 0, "Sub.Tot.")
                        Rpt.Fields("Amount", (-1 * row("outamt")), False, 0, "Sub.Tot.")

                        OutpPcs = OutpPcs + (-1 * row("spcs"))
                        OutpQty = OutpQty + (-1 * CDbl(row("sqty")))
                        OutpAmt = OutpAmt + (-1 * row("outamt"))
                    End If
                Next
                'Total Outwards
                Rpt.InsertRow()
                Rpt.Fields("Account", "Summary", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", OutpPcs, True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", OutpQty, True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", OutpAmt, True, 0, "Sub.Tot.")

                'Consumption
                ClosingPcs = 0
                ClosingPcs_Consumption = 0
                ClosingQty = 0
                ClosingQty_Consumption = 0
                ClosingAmt = 0
                ClosingAmt_Consumption = 0
                TotShortQty = 0

                ' This block prints both the Finish closing rows and the Consumption row, so
                ' neither appears when the second query returns nothing.
                If dTable2.Rows.Count > 0 Then
                    ' Closing Finish comes from the Finish Type totals in the second query, and
                    ' Grey's closing rule applies: inward minus outward plus opening metres.
                    For Each row As DataRow In dTable2.Select(" Type = 'Finish' ", "")
                        If row("ppcs") = 0 AndAlso row("pqty") = 0 AndAlso row("inwamt") = 0 Then
                        Else
                            If isHeader = 0 Then
                                Rpt.InsertRow()
                                Rpt.Fields("Account", "->Inward", True, 0, "Sub.Tot.")
                                isHeader = isHeader + 1
                            End If
                            Rpt.InsertRow()
                            Rpt.Fields("Account", "Closing Finish", True, 0, "Sub.Tot.")
                            Rpt.Fields("Pcs", CInt(row("ppcs")), True, 0, "Sub.Tot.")
                            ' Example: pqty 600, sqty 250 and a Finish opening of 40 metres give
                            ' 390.
                            Rpt.Fields("Qty", (row("pqty") - row("sqty")) + CDbl(txtOpgFinMtr.Text), True, 0, "Sub.Tot.")
                            Rpt.Fields("Amount", row("inwamt"), True, 0, "Sub.Tot.")
                            ClosingPcs = ClosingPcs + (row("ppcs"))
                            ClosingQty = ClosingQty + (row("pqty") - row("sqty")) + CDbl(txtOpgFinMtr.Text)
                            ClosingAmt = ClosingAmt + (row("inwamt"))
                        End If
                    Next
                    ' Job's Type totals are read here, so Closing Job is printed in the Finish
                    ' section and counts toward Finish consumption.
                    For Each row As DataRow In dTable2.Select(" Type = 'Job' ", "")
                        If row("ppcs") = 0 AndAlso row("pqty") = 0 AndAlso row("inwamt") = 0 Then
                        Else
                            If isHeader = 0 Then
                                Rpt.InsertRow()
                                Rpt.Fields("Account", "->Inward", True, 0, "Sub.Tot.")
                                isHeader = isHeader + 1
                            End If
                            Rpt.InsertRow()
                            Rpt.Fields("Account", "Closing Job", True, 0, "Sub.Tot.")
                            Rpt.Fields("Pcs", CInt(row("conpcs")), True, 0, "Sub.Tot.")
                            ' Closing Job uses conpcs for pieces. Quantity is opening + sqty -
                            ' conqty; for example, conqty 300, sqty 80, opening 50 gives -(220 -
                            ' 50) = -170.
                            Rpt.Fields("Qty", (-1 * ((row("conqty") - row("sqty")) - txtOpgJobMtr.Text)), True, 0, "Sub.Tot.")
                            Rpt.Fields("Amount", row("inwamt"), True, 0, "Sub.Tot.")
                            TotShortQty = TotShortQty + row("short")
                            ' Job conpcs and its closing quantity go into the consumption totals
                            ' alongside the Finish closing figures.
                            ClosingPcs_Consumption = ClosingPcs_Consumption + (row("conpcs"))
                            ClosingQty_Consumption = ClosingQty_Consumption + (-1 * ((row("conqty") - row("sqty")) - txtOpgJobMtr.Text))
                            ClosingAmt_Consumption = ClosingAmt_Consumption + (row("inwamt"))
                        End If
                    Next
                    Rpt.InsertRow()
                    Rpt.Fields("Account", "Consumption", True, 0, "Sub.Tot.")
                    ' Example: Finish closing 50 pieces, Job conpcs 20, TotOpeningPcs 60 and
                    ' OutpPcs -25 give 70 - 35 = 35.
                    Rpt.Fields("Pcs", CInt(ClosingPcs + ClosingPcs_Consumption - (TotOpeningPcs + OutpPcs)), True, 0, "Sub.Tot.")
                    ' Finish consumption subtracts the running opening-plus-inward quantity from
                    ' the summed closings.
                    Rpt.Fields("Qty", ClosingQty + ClosingQty_Consumption - TotOpeningQty, True, 0, "Sub.Tot.")
                    ' The amount follows the same rule as the Grey Consumption row: closing
                    ' amounts minus the sum of opening-plus-inward and the negative outward total.
                    Rpt.Fields("Amount", ClosingAmt + ClosingAmt_Consumption - (TotOpeningAmt + OutpAmt), True, 0, "Sub.Tot.")
                End If

                'Jobs
                compcs = ""
                TotOpeningPcs = 0
                TotOpeningQty = 0
                TotOpeningAmt = 0
                OutpPcs = 0
                OutpQty = 0
                OutpAmt = 0

                ' Six empty rows set the Job section apart, and the Job opening values go into the
                ' last of them.
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.InsertRow()
                Rpt.Fields("Account", "Job opening", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", CInt(txtOpgJobPcs.Text), True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", CDbl(txtOpgJobMtr.Text), True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", CDbl(txtOpgJobAmt.Text), True, 0, "Sub.Tot.")
                ' Job opening is entered negated into the outward accumulators. Example: opening
                ' 40 pcs and outward 15 pcs give an outward Summary of -55.
                OutpPcs = OutpPcs + (-1 * CDbl(txtOpgJobPcs.Text))
                OutpQty = OutpQty + (-1 * CDbl(txtOpgJobMtr.Text))
                OutpAmt = OutpAmt + (-1 * CDbl(txtOpgJobAmt.Text))

                'For Changes in opening --- Jobs
                isHeader = 0
                ' DataTable.Select compares strings by the table's CaseSensitive setting, which is
                ' False on a new DataTable. So 'JOB' matches the rows the query labels 'Job'.
                For Each row As DataRow In dTable.Select(" Type = 'JOB' ", "") 'For additional row measurement chanes
                    ' Outward lines are chosen by spcs, sqty and outamt, the same as in the other
                    ' sections.
                    If row("spcs") = 0 AndAlso row("sqty") = 0 AndAlso row("outamt") = 0 Then
                    Else
                        If isHeader = 0 Then
                            Rpt.InsertRow()
                            Rpt.Fields("Account", "->Outward", True, 0, "Sub.Tot.")
                            isHeader = isHeader + 1
                        End If
                        Rpt.InsertRow()
                        Rpt.Fields("Account", row("AcName"), False, 0, "Sub.Tot.")
                        Rpt.Fields("Pcs", (-1 * CInt(row("spcs"))), False, 0, "Sub.Tot.")
                        Rpt.Fields("Qty", (-1 * CDbl(row("sqty"))), False, 0, "Sub.Tot.")
                        Rpt.Fields("Amount", (-1 * row("outamt")), False, 0, "Sub.Tot.")

                        OutpPcs = OutpPcs + (-1 * row("spcs"))
                        OutpQty = OutpQty + (-1 * CDbl(row("sqty")))
                        OutpAmt = OutpAmt + (-1 * row("outamt"))
                    End If
                Next
                'Total Outwards
                Rpt.InsertRow()
                Rpt.Fields("Account", "Summary", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", OutpPcs, True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", OutpQty, True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", OutpAmt, True, 0, "Sub.Tot.")
                isHeader = 0

                ' This second pass over the Job rows tests conpcs and conqty in place of ppcs and
                ' pqty.
                For Each row As DataRow In dTable.Select(" Type = 'JOB' ", "")  'To show inward changes
                    If row("conpcs") = 0 AndAlso row("conqty") = 0 AndAlso row("inwamt") = 0 Then
                    Else
                        If isHeader = 0 Then
                            Rpt.InsertRow()
                            Rpt.Fields("Account", "->Inward", True, 0, "Sub.Tot.")
                            isHeader = isHeader + 1
                        End If
                        Rpt.InsertRow()
                        Rpt.Fields("Account", row("AcName"), False, 0, "Sub.Tot.")
                        Rpt.Fields("Pcs", CInt(row("conpcs")), False, 0, "Sub.Tot.")
                        ' Pieces come from conpcs, but quantity comes from pqty, not conqty.
                        Rpt.Fields("Qty", row("pqty"), False, 0, "Sub.Tot.")
                        Rpt.Fields("Amount", row("inwamt"), False, 0, "Sub.Tot.")

                        ' TotOpeningPcs was reset to 0 and the Job opening went into the outward
                        ' totals, so these sums hold inward figures only.
                        TotOpeningPcs = TotOpeningPcs + row("conpcs")
                        TotOpeningAmt = TotOpeningAmt + row("inwamt")
                        TotOpeningQty = TotOpeningQty + row("pqty")

                    End If
                Next
                'Total Inwards
                Rpt.InsertRow()
                Rpt.Fields("Account", "Summary", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", TotOpeningPcs, True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", TotOpeningQty, True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", TotOpeningAmt, True, 0, "Sub.Tot.")

                'Closings------------------------------------------------

                isHeader = 0
                ' This is summed from the first query's per-account Job rows, not from the Type
                ' totals used in the Finish block.
                Dim JobShortQty As Double = 0

                ' This uses the same skip test as the inward loop above, so short is summed over
                ' exactly the rows printed under "->Inward".
                For Each row As DataRow In dTable.Select(" Type = 'JOB' ", "")  'To show inward changes
                    If row("conpcs") = 0 AndAlso row("conqty") = 0 AndAlso row("inwamt") = 0 Then
                    Else
                        JobShortQty = JobShortQty + row("short")
                    End If
                Next

                ' Clearing this makes the short row show a zero amount, and the Job Closing amount
                ' becomes just -OutpAmt.
                TotOpeningAmt = 0
                Rpt.InsertRow()
                Rpt.Fields("Account", "short", True, 0, "Sub.Tot.")
                Rpt.Fields("Pcs", 0, True, 0, "Sub.Tot.")
                Rpt.Fields("Qty", JobShortQty, True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", TotOpeningAmt, True, 0, "Sub.Tot.")

                Rpt.InsertRow()
                Rpt.Fields("Account", "Job Closing", True, 0, "Sub.Tot.")
                ' Example: inward conpcs 30 and OutpPcs -55 give -(30 - 55) = 25 closing pieces.
                Rpt.Fields("Pcs", (-1 * (TotOpeningPcs + OutpPcs)), True, 0, "Sub.Tot.")
                ' Example: inward pqty 200, short 10 and OutpQty -260 give -(200 + 10 - 260) = 50.
                Rpt.Fields("Qty", (-1 * (TotOpeningQty + JobShortQty + OutpQty)), True, 0, "Sub.Tot.")
                Rpt.Fields("Amount", -1 * (OutpAmt - TotOpeningAmt), True, 0, "Sub.Tot.")


                ' Only the progress bar's text is reset; the bar stays visible.
                pBar.ResetText()
                ' The first caption is the plain title; the second adds the date range.
                Rpt.cRptCaption = " Stock Consumption Report"
                ' The caption repeats the chosen range in dd-MM-yyyy.
                Rpt.cRptCaption2 = " Stock Consumption Report, From " & CDate(txtFrom.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtTo.Text).ToString("dd-MM-yyyy")
                ' The parameter form stays open after the report is shown, so the criteria remain
                ' set for another run.
                Rpt.ShowReport(Me.Tag)

            Else
                ' Unlike the error messages, this message box has no title and no icon.
                MessageBox.Show("No Record are found.....")
            End If
        Catch ex As Exception
            ' Any failure in the fills, or in CDate, CInt or CDbl on the boxes, lands here, and
            ' ShowReport is not reached.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' This closes the picker and clears its search text so the next picker starts unfiltered.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' GridList1_Validating acts only while the grid is visible, so once the grid is hidden
        ' here that handler stores no more selections.
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        lblPostName.Visible = False
        btnBack.Visible = False
        ' OK and Cancel come back together with the criteria view.
        Button1.Visible = True
        Button2.Visible = True
    End Sub

    ''' <summary>
    ''' Each filter button follows the same steps. It loads the candidate list, hands that list and
    ''' the current ids to GridList1, rebuilds the label from the ids, and then opens the picker
    ''' through GridListValid.
    ''' </summary>
    Private Sub btnGrey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrey.Click
        Dim dt As New DataTable
        Dim Sql As String = ""
        ' The picker lists only accounts with actype 1 that appear as mnuAcTransID on at least one
        ' bill.
        Sql = "select a.`TrnasID`, a.acname as Account  " & _
                " from accountmaster a   " & _
                " where a.actype = 1 " & _
                " and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`) " & _
                " order by 2;"

        Using da As MySqlDataAdapter = New MySqlDataAdapter(Sql, conn)
            da.Fill(dt)
        End Using
        ' The current strsGrey goes to LoadCursor together with the account list.
        GridList1.LoadCursor(dt, "", False, 0, True, strsGrey, "SELECTION", "sFieldText")
        If strsGrey.Trim = "" Then
            lblGrey.Text = "All"
        Else
            ' Substring(2, Length - 4) removes two characters from each end to leave the bare
            ' comma-separated ids. A non-blank value shorter than four characters makes it throw.
            Dim v1 As String = strsGrey.Substring(2, strsGrey.Length - 4)
            Dim dt2 As New DataTable
            ' The name lookup is not limited to actype 1, so it finds any account whose id is in
            ' the list.
            Sql = " select a.`TrnasID`, a.acname Account " & _
                    " from accountmaster a   " & _
                    " where a.trnasId in (" & v1 & ")" & _
                    " order by 2;"
            Using da = New MySqlDataAdapter(Sql, conn)
                da.Fill(dt2)
            End Using

            ' With no comma there is one id, and the label shows that account's name. If no
            ' account row matches, the label keeps its previous text.
            If strsGrey.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblGrey.Text = dt2.Rows(0)(1)
                End If
            Else
                ' "All" is decided by comparing row counts. The stored list still restricts the
                ' report to exactly those ids.
                If dt2.Rows.Count = dt.Rows.Count Then
                    lblGrey.Text = "All"
                Else
                    lblGrey.Text = "Selective"
                End If
            End If
            dt2.Dispose()
        End If
        ' Opening the picker last means it also opens after every refresh from OpeningMst or
        ' GridList1_Validating.
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same steps as btnGrey_Click, over the same account list, for strsFinish and lblFinish.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Dim dt As New DataTable
        Dim Sql As String = ""
        Sql = "select a.`TrnasID`, a.acname as Account  " & _
                " from accountmaster a   " & _
                " where a.actype = 1 " & _
                " and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`) " & _
                " order by 2;"

        Using da As MySqlDataAdapter = New MySqlDataAdapter(Sql, conn)
            da.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, strsFinish, "SELECTION", "sFieldText")
        If strsFinish.Trim = "" Then
            lblFinish.Text = "All"
        Else
            Dim v1 As String = strsFinish.Substring(2, strsFinish.Length - 4)
            Dim dt2 As New DataTable
            Sql = " select a.`TrnasID`, a.acname Account " & _
                    " from accountmaster a   " & _
                    " where a.trnasId in (" & v1 & ")" & _
                    " order by 2;"
            Using da = New MySqlDataAdapter(Sql, conn)
                da.Fill(dt2)
            End Using

            ' With two or more ids, the label shows All only when the lookup found as many
            ' accounts as the full picker list, for example 12 of 12.
            If strsFinish.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblFinish.Text = dt2.Rows(0)(1)
                End If
            Else
                If dt2.Rows.Count = dt.Rows.Count Then
                    lblFinish.Text = "All"
                Else
                    lblFinish.Text = "Selective"
                End If
            End If
            dt2.Dispose()

        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same steps as btnGrey_Click for StrMill and lblMill, using the same account list.
    ''' </summary>
    Private Sub btnMill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMill.Click
        Dim dt As New DataTable
        Dim Sql As String = ""
        Sql = "select a.`TrnasID`, a.acname as Account  " & _
                " from accountmaster a   " & _
                " where a.actype = 1 " & _
                " and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`) " & _
                " order by 2;"

        Using da As MySqlDataAdapter = New MySqlDataAdapter(Sql, conn)
            da.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, StrMill, "SELECTION", "sFieldText")
        If StrMill.Trim = "" Then
            lblMill.Text = "All"
        Else
            Dim v1 As String = StrMill.Substring(2, StrMill.Length - 4)
            Dim dt2 As New DataTable
            Sql = " select a.`TrnasID`, a.acname Account " & _
                    " from accountmaster a   " & _
                    " where a.trnasId in (" & v1 & ")" & _
                    " order by 2;"
            Using da = New MySqlDataAdapter(Sql, conn)
                da.Fill(dt2)
            End Using

            If StrMill.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblMill.Text = dt2.Rows(0)(1)
                End If
            Else
                If dt2.Rows.Count = dt.Rows.Count Then
                    lblMill.Text = "All"
                Else
                    lblMill.Text = "Selective"
                End If
            End If
            dt2.Dispose()

        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same steps for StrJob and lblJob. OpeningMst does not call this handler, so the Job label is
    ''' rebuilt only after the user opens this picker.
    ''' </summary>
    Private Sub btnJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJob.Click
        Dim dt As New DataTable
        Dim Sql As String = ""
        Sql = "select a.`TrnasID`, a.acname as Account  " & _
                " from accountmaster a   " & _
                " where a.actype = 1 " & _
                " and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`) " & _
                " order by 2;"

        Using da As MySqlDataAdapter = New MySqlDataAdapter(Sql, conn)
            da.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, StrJob, "SELECTION", "sFieldText")
        If StrJob.Trim = "" Then
            lblJob.Text = "All"
        Else
            Dim v1 As String = StrJob.Substring(2, StrJob.Length - 4)
            Dim dt2 As New DataTable
            Sql = " select a.`TrnasID`, a.acname Account " & _
                    " from accountmaster a   " & _
                    " where a.trnasId in (" & v1 & ")" & _
                    " order by 2;"
            Using da = New MySqlDataAdapter(Sql, conn)
                da.Fill(dt2)
            End Using

            If StrJob.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblJob.Text = dt2.Rows(0)(1)
                End If
            Else
                If dt2.Rows.Count = dt.Rows.Count Then
                    lblJob.Text = "All"
                Else
                    lblJob.Text = "Selective"
                End If
            End If
            dt2.Dispose()

        End If
        GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Tag takes the button's caption, and GridList1_Validating dispatches on it. The captions must
    ''' stay exactly "Grey", "Finish", "Mill", "Job", "Quality" and "Account".
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        ' Shows GridList1 over TabPage1 with fixed offsets from the tab page. The back button,
        ' heading label and search focus are set around it.
        GridList1.Visible = True
        GridList1.Tag = CType(sender, Button).Text
        GridList1.Top = Me.TabPage1.Top - 25
        GridList1.Left = Me.TabPage1.Left - 2
        GridList1.Width = Me.TabPage1.Width - 2
        GridList1.Height = Me.TabPage1.Height - 35
        If GridList1.flx.Cols.Count >= 3 Then GridList1.flx.Cols.Item(3).Width = 200
        btnBack.Visible = True
        btnBack.Top = Me.TabPage1.Height - 30
        btnBack.Left = Me.TabPage1.Width - 200

        lblPostName.Visible = True
        lblPostName.Top = Me.TabPage1.Top - 20
        ' The heading sits near the middle of the tab page, just above the grid.
        lblPostName.Left = Me.TabPage1.Width / 2 - 20
        ' ProperCase turns a caption such as "Grey" into the heading "Select Grey".
        lblPostName.Text = "Select " & StrConv(CType(sender, Button).Text, VbStrConv.ProperCase)
        lblPostName.ForeColor = Color.Chocolate
        lblPostName.BringToFront()
        ' OK and Cancel are hidden while the picker is open and are brought back by btnBack_Click.
        Button1.Visible = False
        Button2.Visible = False
        GridList1.txt_search.Focus()
    End Sub

    ''' <summary>
    ''' This runs only while the picker is visible. It stores the chosen ids and then re-runs the
    ''' matching click handler to refresh the label, which reopens the picker until the back action
    ''' hides it.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        ' The Tag set by GridListValid decides which filter string to update. A Tag outside the
        ' six captions stores nothing.
        If CType(sender, GridList).Visible Then
            If GridList1.Tag = "Grey" Then
                ' The string that ArrayToStrList returns is what StkRpt appends after "in", and it
                ' is also what the label code trims two characters from at each end.
                strsGrey = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnGrey_Click(btnGrey, Nothing)
            ElseIf GridList1.Tag = "Finish" Then
                strsFinish = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnFinish_Click(btnFinish, Nothing)
            ElseIf GridList1.Tag = "Mill" Then
                StrMill = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnMill_Click(btnMill, Nothing)
            ElseIf GridList1.Tag = "Job" Then
                StrJob = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnJob_Click(btnJob, Nothing)
            ElseIf GridList1.Tag = "Quality" Then
                ' Quality and Account selections go into the lists used by cQtyAcc, so they narrow
                ' every section of the report at once.
                StrQty = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnQuality_Click(btnQuality, Nothing)
            ElseIf GridList1.Tag = "Account" Then
                StrAcc = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnAccount_Click(btnAccount, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This relies on KeyPreview being True so the form sees the key first. PerformClick only
    ''' clicks when btnBack can be selected, so Esc and F9 do nothing while the picker is closed.
    ''' </summary>
    Private Sub frmStockReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Esc and F9 both act like the back button.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern over items instead of accounts. Every Itemmaster row is offered with its group
    ''' name, and the choice fills StrQty, which the report matches against btrans.ITEMCODE.
    ''' </summary>
    Private Sub btnQuality_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuality.Click
        Dim dt As New DataTable
        Dim Sql As String = ""
        ' Item names are cut to 20 characters both in the picker and on the label.
        Sql = " select a.`TrnasID`, substr(a.ItemName,1,20) ItemName, a.gpname " & _
                " from Itemmaster a   " & _
                " order by 2;"

        Using da As MySqlDataAdapter = New MySqlDataAdapter(Sql, conn)
            da.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, StrQty, "SELECTION", "sFieldText")
        If StrQty.Trim = "" Then
            lblQuality.Text = "All"
        Else
            Dim v1 As String = StrQty.Substring(2, StrQty.Length - 4)
            Dim dt2 As New DataTable
            Sql = " select a.`TrnasID`, substr(a.ItemName,1,20) ItemName, a.gpname " & _
                    " from Itemmaster a   " & _
                    " where a.trnasId in (" & v1 & ")" & _
                    " order by 2;"
            Using da = New MySqlDataAdapter(Sql, conn)
                da.Fill(dt2)
            End Using

            If StrQty.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblQuality.Text = dt2.Rows(0)(1)
                End If
            Else
                ' Here All means as many items as the whole Itemmaster list.
                If dt2.Rows.Count = dt.Rows.Count Then
                    lblQuality.Text = "All"
                Else
                    lblQuality.Text = "Selective"
                End If
            End If
            dt2.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same steps for StrAcc and lblAccount. This list is joined with AND to the per-section lists,
    ''' so a bill must match both to be counted.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dt As New DataTable
        Dim Sql As String = ""
        Sql = "select a.`TrnasID`, a.acname as Account  " & _
                " from accountmaster a   " & _
                " where a.actype = 1 " & _
                " and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`) " & _
                " order by 2;"

        Using da As MySqlDataAdapter = New MySqlDataAdapter(Sql, conn)
            da.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, StrAcc, "SELECTION", "sFieldText")
        If StrAcc.Trim = "" Then
            lblAccount.Text = "All"
        Else
            Dim v1 As String = StrAcc.Substring(2, StrAcc.Length - 4)
            Dim dt2 As New DataTable
            Sql = " select a.`TrnasID`, a.acname Account " & _
                    " from accountmaster a   " & _
                    " where a.trnasId in (" & v1 & ")" & _
                    " order by 2;"
            Using da = New MySqlDataAdapter(Sql, conn)
                da.Fill(dt2)
            End Using

            If StrAcc.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblAccount.Text = dt2.Rows(0)(1)
                End If
            Else
                If dt2.Rows.Count = dt.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dt2.Dispose()

        End If
        GridListValid(sender)
    End Sub

    Private Sub AllStkRpt()
        
    End Sub
End Class
