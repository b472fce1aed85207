' Lets a user enter one company's opening stock figures (pieces, meters and amount for Mill, Grey,
' Finish and Job), save them and then run a stock report for the chosen stock type. The
' constructor opens a MySQL connection that every later method shares. LoadMe checks the user's
' privilege, sets the decimal format and default dates, and calls OpeningMst before showing the
' form. OpeningMst loads saved rows into the text boxes and selector fields. Button1 checks every
' number, replaces the company's OpeningMst rows with four fresh ones, and then LoadReport builds
' a menutype condition for StkRpt or calls AllStkRpt.
Imports C1.Win.C1FlexGrid
Imports RaldaDor.Services
Imports GARRETRA.Users
Imports MySql.Data.MySqlClient
Imports MIVOTOR
Imports System.Globalization
Partial Public Class frmStockReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set from LoadMe; its first four characters are read as the year for the default From date.
    ''' </summary>
    Private _GolbalDate As String = ""
    ''' <summary>
    ''' Stays -1 until LoadMe runs; OpeningMst and the save in Button1 filter and write rows by this
    ''' id.
    ''' </summary>
    Private iCompanyid As Integer = -1


    ''' <summary>
    ''' Cleared before each fill in OpeningMst, so rows from an earlier load never pile up.
    ''' </summary>
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable

    ''' <summary>
    ''' strs and strings hold the Grey and Finish values from the first saved row; Button1 chooses
    ''' one of these to decide whether anything is selected and writes both into every inserted row.
    ''' </summary>
    Dim strs As String = ""
    Dim strings As String = ""
    Dim StrQty As String = ""
    Dim StrAcc As String = ""
    ''' <summary>
    ''' OpeningMst sets StrMill from the Mill column and resets StrJob and StrAcc to empty strings.
    ''' </summary>
    Dim StrMill As String = ""
    Dim StrJob As String = ""

    ''' <summary>
    ''' Opens the connection at once, and it stays open for the form's life; LoadMe closes it only
    ''' when the privilege check fails.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        dtname = databaseName
        ' Two decimals apply only until LoadMe replaces this with the company's own decimal count.
        Me.coDecimalFormat = "0.00"
        Services = New RaldaDor.Services.Fetch(databaseName)   'Create Object from Class
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()


    End Sub
    ''' <summary>
    ''' Must follow New, because the privilege check and the decimal lookup both use the already
    ''' open connection.
    ''' </summary>
    Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)


        Using prvlg As New Privileges
            ' On denial the connection is closed and the form is never shown; Button1 reopens a
            ' closed connection before it writes.
            If prvlg.GetStandardPrivilege(gblUserID, Privileges.StdPrivilegesTypeEnum.Reports_ParameterSetup, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Exit Sub
            End If
        End Using

        iCompanyid = pCompanyid
        Me.MdiParent = parent
        Me.Text = "Report Parameters"
        Me.Tag = parent
        _GolbalDate = GolbalDate

        ' Builds one zero per decimal place: if GetCoDesimalsUsed returns 3, Space(3) gives three
        ' spaces, which become "000", so the format is "0.000".
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")


        ' Parsing and reformatting fixes the From date to the first of April of that year; a date
        ' string shorter than four characters or a non-numeric year throws here.
        txtFrom.Text = Date.ParseExact("01-04-" & _GolbalDate.Substring(0, 4), "dd-MM-yyyy", CultureInfo.InvariantCulture).ToString("dd-MM-yyyy")
        txtTo.Text = Date.Now.Date.Date.ToString("dd-MM-yyyy")

        Me.ShowInTaskbar = False
        OpeningMst()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Fills the opening text boxes from OpeningMst for the current company, or sets zeros when the
    ''' company has none.
    ''' </summary>
    Private Sub OpeningMst()
        Try
            Dim Sql As String = ""
            dTable.Clear()

            ' Ordering by the first column decides which row is "first", and the selector values
            ' below come from that row only.
            Sql = " select * from OpeningMst where CompanyId = " & iCompanyid.ToString & " Order by 1"
            Using dAdapter2 As New MySqlDataAdapter(Sql, conn)
                dAdapter2.Fill(dTable)
            End Using

            If dTable.Rows.Count > 0 Then

                ' Implicit conversions from the row; a null column throws, and the Catch below
                ' reports it.
                strs = dTable.Rows(0)("Grey")
                strings = dTable.Rows(0)("Finish")
                StrMill = dTable.Rows(0)("Mill")
                StrJob = ""
                StrQty = dTable.Rows(0)("Quality")
                StrAcc = ""

                ' Each row is matched on its Opening label; a label other than the four shown
                ' leaves its boxes unchanged.
                For r As Integer = 0 To dTable.Rows.Count - 1
                    If dTable.Rows(r)("Opening") = "Mill" Then
                        txtOpgMillPcs.Text = dTable.Rows(r)("OpPcs")
                        txtOpgMillMtr.Text = dTable.Rows(r)("OpMeters")
                        txtOpgMillAmt.Text = dTable.Rows(r)("OpAmount")
                    ElseIf dTable.Rows(r)("Opening") = "Finish" Then
                        txtOpgFinPcs.Text = dTable.Rows(r)("OpPcs")
                        txtOpgFinMtr.Text = dTable.Rows(r)("OpMeters")
                        txtOpgFinAmt.Text = dTable.Rows(r)("OpAmount")
                    ElseIf dTable.Rows(r)("Opening") = "Grey" Then
                        txtOpgGryPcs.Text = dTable.Rows(r)("OpPcs")
                        txtOpgGryMtr.Text = dTable.Rows(r)("OpMeters")
                        txtOpgGryAmt.Text = dTable.Rows(r)("OpAmount")
                    ElseIf dTable.Rows(r)("Opening") = "Job" Then
                        txtOpgJobPcs.Text = dTable.Rows(r)("OpPcs")
                        txtOpgJobMtr.Text = dTable.Rows(r)("OpMeters")
                        txtOpgJobAmt.Text = dTable.Rows(r)("OpAmount")
                    End If

                Next
                ' The handlers are called directly with no event args, after the text boxes and
                ' selector fields have been set.
                btnGrey_Click(btnGrey, Nothing)
                btnFinish_Click(btnFinish, Nothing)
                btnMill_Click(btnMill, Nothing)
                btnQuality_Click(btnQuality, Nothing)
                btnBack_Click(btnBack, Nothing)


            Else
                ' The integer 0 becomes the text "0"; meters default to three decimals and amounts
                ' to two.
                txtOpgMillPcs.Text = 0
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
            ' The error is shown and not rethrown, so LoadMe still shows the form.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the four opening rows and then runs the report for the checked stock type.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim strSQL As String = ""
        Try
            Dim stResult As String = ""
            ' When neither Grey, Mill nor Job is checked, the Finish value is used, which also
            ' covers the case where no option is checked.
            If rbGreyStock.Checked Then
                stResult = strs
            ElseIf rbMillStock.Checked Then
                stResult = StrMill
            ElseIf rbJobStock.Checked Then
                stResult = StrJob
            Else
                stResult = strings
            End If

            ' An empty selector value means nothing is chosen, so nothing is deleted or written.
            If stResult <> "" Then
                If conn.State = ConnectionState.Closed Then conn.Open()

                ' Every quantity is read before anything is removed, so bad text leaves the saved rows as they are.
                For Each numText As String In {txtOpgMillPcs.Text, txtOpgMillMtr.Text, txtOpgMillAmt.Text,
                                               txtOpgGryPcs.Text, txtOpgGryMtr.Text, txtOpgGryAmt.Text,
                                               txtOpgFinPcs.Text, txtOpgFinMtr.Text, txtOpgFinAmt.Text,
                                               txtOpgJobPcs.Text, txtOpgJobMtr.Text, txtOpgJobAmt.Text}
                    ' SqlNumber throws on empty or invalid text, so control jumps to the Catch
                    ' before the delete runs.
                    SqlNumber(numText)
                Next

                ' The delete and the four inserts run as separate statements, so a failure part
                ' way leaves only the rows written so far.
                Services.ExecuteQuery("Delete from OpeningMst where CompanyId = " & iCompanyid, True, conn)

                strSQL = ""
                ' All four rows carry the same Grey, Finish, Quality, Account and Mill values and
                ' differ only in the Opening label and the three numbers; GetMaxNo is asked for
                ' TrnasID again before each insert, after the previous insert has run.
                strSQL = "Insert into OpeningMst ( TrnasId, CompanyId, Opening, OpPcs, OpMeters, OpAmount, Grey, Finish, Quality,Account,Mill) values (" & _
                             "" & Services.GetMaxNo("OpeningMst", "TrnasID", "", conn) & "," & _
                             "" & iCompanyid & ",'Mill'," & _
                             "" & SqlNumber(txtOpgMillPcs.Text) & "," & _
                             "" & SqlNumber(txtOpgMillMtr.Text) & "," & _
                             "" & SqlNumber(txtOpgMillAmt.Text) & ",'" & _
                             "" & SqlText(strs) & "','" & _
                             "" & SqlText(strings) & "','" & _
                             "" & SqlText(StrQty) & "','" & _
                             "" & SqlText(StrAcc) & "','" & _
                             "" & SqlText(StrMill) & "')"
                Services.ExecuteQuery(strSQL, conn)

                strSQL = ""
                strSQL = "Insert into OpeningMst ( TrnasId, CompanyId, Opening, OpPcs, OpMeters, OpAmount, Grey, Finish, Quality,Account,Mill) values (" & _
                             "" & Services.GetMaxNo("OpeningMst", "TrnasID", "", conn) & "," & _
                             "" & iCompanyid & ",'Grey'," & _
                             "" & SqlNumber(txtOpgGryPcs.Text) & "," & _
                             "" & SqlNumber(txtOpgGryMtr.Text) & "," & _
                             "" & SqlNumber(txtOpgGryAmt.Text) & ",'" & _
                             "" & SqlText(strs) & "','" & _
                             "" & SqlText(strings) & "','" & _
                             "" & SqlText(StrQty) & "','" & _
                             "" & SqlText(StrAcc) & "','" & _
                             "" & SqlText(StrMill) & "')"
                Services.ExecuteQuery(strSQL, conn)

                strSQL = ""
                strSQL = "Insert into OpeningMst ( TrnasId, CompanyId, Opening, OpPcs, OpMeters, OpAmount, Grey, Finish, Quality,Account,Mill) values (" & _
                             "" & Services.GetMaxNo("OpeningMst", "TrnasID", "", conn) & "," & _
                             "" & iCompanyid & ",'Finish'," & _
                             "" & SqlNumber(txtOpgFinPcs.Text) & "," & _
                             "" & SqlNumber(txtOpgFinMtr.Text) & "," & _
                             "" & SqlNumber(txtOpgFinAmt.Text) & ",'" & _
                             "" & SqlText(strs) & "','" & _
                             "" & SqlText(strings) & "','" & _
                             "" & SqlText(StrQty) & "','" & _
                             "" & SqlText(StrAcc) & "','" & _
                             "" & SqlText(StrMill) & "')"
                Services.ExecuteQuery(strSQL, conn)

                strSQL = ""
                strSQL = "Insert into OpeningMst ( TrnasId, CompanyId, Opening, OpPcs, OpMeters, OpAmount, Grey, Finish, Quality,Account,Mill) values (" & _
                             "" & Services.GetMaxNo("OpeningMst", "TrnasID", "", conn) & "," & _
                             "" & iCompanyid & ",'Job'," & _
                             "" & SqlNumber(txtOpgJobPcs.Text) & "," & _
                             "" & SqlNumber(txtOpgJobMtr.Text) & "," & _
                             "" & SqlNumber(txtOpgJobAmt.Text) & ",'" & _
                             "" & SqlText(strs) & "','" & _
                             "" & SqlText(strings) & "','" & _
                             "" & SqlText(StrQty) & "','" & _
                             "" & SqlText(StrAcc) & "','" & _
                             "" & SqlText(StrMill) & "')"
                Services.ExecuteQuery(strSQL, conn)

                ' The report runs only after all four inserts have succeeded.
                LoadReport()

            Else
                MessageBox.Show("Grey or Finish are not selected ", "GARRETRA Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Turns the checked option into a menutype range condition on alias b and passes it to StkRpt;
    ''' with no option checked, AllStkRpt runs instead.
    ''' </summary>
    Private Sub LoadReport()
        Dim strCond As String = ""


        If rbGreyStock.Checked = True Then
            ' Grey covers seven ranges of one hundred less one, for example 101 to 199, and each
            ' range is written as an inclusive BETWEEN.
            strCond = " ( b.menutype between 101 and 199 or b.menutype between 201 and 299 or b.menutype between 601 and 699 or b.menutype between 1101 and 1199 " &
                  "or b.menutype between 3201 and 3299 or b.menutype between 4101 and 4199 or b.menutype between 5201 and 5299) "
            StkRpt(strCond)

        ElseIf rbMillStock.Checked = True Then
            ' Mill keeps only the 3201 to 3299 and 4101 to 4199 ranges.
            strCond = " ( b.menutype between 3201 and 3299 or b.menutype between 4101 and 4199 ) "
            StkRpt(strCond)
        ElseIf rbFinishStock.Checked = True Then
            strCond = " ( b.menutype between 101 and 199 or b.menutype between 201 and 299 or b.menutype between 601 and 699 " &
                "or b.menutype between 801 and 899 or b.menutype between 701 and 799 or b.menutype between 4101 and 4199 or b.menutype between 5201 and 5299 " &
                    "or b.menutype between 6101 and 6199 or b.menutype between 3201 and 3299 or b.menutype between 10101 and 10199 or b.menutype between 2000201 and 2000299 ) "
            StkRpt(strCond)
        ElseIf rbJobStock.Checked = True Then
            ' Job has its own five ranges; some of them, such as 5201 to 5299, also appear in the
            ' Grey list.
            strCond = " ( b.menutype between 4201 and 4299 or b.menutype between 5201 and 5299 or  b.menutype between 6101 and 6199 or
                          b.menutype between 8201 and 8299 or b.menutype between 7101 and 7199) "
            StkRpt(strCond)
        Else
            AllStkRpt()
        End If

    End Sub

    ''' <summary>
    ''' Parses with invariant culture and Float style, which allows a sign, a decimal point and an
    ''' exponent but no thousands separator. For example, "1e2" gives "100" and "1.50" stays "1.50",
    ''' while "12,5" throws a FormatException.
    ''' </summary>
    Private Function SqlNumber(ByVal value As String) As String
        Return Decimal.Parse(value, NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Nothing passes through unchanged; any other text is escaped by MySqlHelper.EscapeString so
    ''' it can sit inside the quoted literals of the inserts.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return MySqlHelper.EscapeString(value)
    End Function

End Class
