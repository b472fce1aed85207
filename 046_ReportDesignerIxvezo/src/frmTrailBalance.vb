' Lets a user pick a date range and builds a trial balance report for one company, with accounts
' grouped by account group. The constructor opens a MySQL connection through a Fetch service and
' fills both date boxes. LoadMe checks the reports privilege on that connection before showing the
' form. OK fetches the debit and credit totals for each account, then GetTrialBal looks up each
' account's opening balance. It feeds account rows, a subtotal row for each group and a final
' grand-total row to an SlReport that shares the same open connection.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services

Public Class frmTrailBalance
    ''' <summary>
    ''' Holds the database name given to the constructor; GetTrialBal passes it upper-cased to
    ''' SlReport.
    ''' </summary>
    Dim dtname As String = ""
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared error display for the click handler and the report builder: a critical message box
    ''' that names the failing routine, then the exception text.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MsgBox("An exception was encountered." + vbCrLf + "Please contact the Software Vendor to inform about this exception." + vbCrLf + "Sorry for the inconvenience." + vbCrLf + vbCrLf + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Sub
#Region " Object Instance Creation Fields "
    Private Services As Fetch
#End Region
    ''' <summary>
    ''' Opened in the constructor and left open, because the privilege check and every SlReport
    ''' built later use it.
    ''' </summary>
    Private conn As MySqlConnection
    Private iCompanyId As Integer = 0
    Private _gblUserID As Integer

    ''' <summary>
    ''' AcYear must have at least four characters, whose first four are taken as the year the period
    ''' starts on 1 April; e.g. "2023" gives From "01-04-2023". To is set to today's date, and a
    ''' failed connection open throws from here.
    ''' </summary>
    Sub New(ByVal databaseName As String, ByVal companyid As Integer, ByVal AcYear As String, ByVal gblUserID As Integer)
        InitializeComponent()
        dtname = databaseName
        iCompanyId = companyid
        _gblUserID = gblUserID
        Services = New Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        txtFrom.Text = "01-04-" & AcYear.Substring(0, 4)
        txtTo.Text = Now.Date.ToString("dd-MM-yyyy")
    End Sub

    ''' <summary>
    ''' Call this instead of Show: without the reports privilege it closes the connection and the
    ''' form is never displayed.
    ''' </summary>
    Sub LoadMe()
        '----------------------------------------------
        Using oPriv As New GARRETRA.Users.Privileges
            If oPriv.GetStandardPrivilege(_gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.eReports, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Exit Sub
            End If
        End Using
        '----------------------------------------------
        Me.Show()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim ods As New DataSet
        ' Both boxes hold dd-MM-yyyy text and are parsed day first, independent of the current
        ' culture; an invalid date is reported and nothing is run.
        Try
            ' The "d-M-yyyy" pattern also accepts one-digit parts, so "1-4-2023" parses like
            ' "01-04-2023". A parse or query failure ends here, before any report is built.
            ods = Services.GetAccountDebitCreditTotals(Date.ParseExact(txtFrom.Text, "d-M-yyyy", System.Globalization.CultureInfo.InvariantCulture), Date.ParseExact(txtTo.Text, "d-M-yyyy", System.Globalization.CultureInfo.InvariantCulture), iCompanyId, Nothing)
        Catch ex As Exception
            Exceptions(ex.Message, "btnOk_Click")
            Exit Sub
        End Try
        GetTrialBal(ods)
        ods.Dispose()
    End Sub

    ''' <summary>
    ''' Group breaks are found by comparing each row's group name with the previous row's, so table
    ''' 0 must have rows of the same AcGpName next to each other. Otherwise a group appears more
    ''' than once, each time with its own subtotal.
    ''' </summary>
    Private Sub GetTrialBal(ByVal oDSet As Object)
        Dim oRd As New SlReport(dtname.ToUpper(), iCompanyId, conn)
        ' The Tot* and Grp* sums (except GrpDrCb/GrpCrCb) are per group and are reset at each new
        ' group. The Gro* sums and GrpDrCb/GrpCrCb run over the whole table and feed the
        ' grand-total row.
        Dim prevgrp As String = "", Totodio As Double = 0R, Totodic As Double = 0, Totoptd As Double = 0, Totptdc As Double = 0
        Dim GrodioTot As Double = 0R, GrodicTot As Double = 0, GroptdTot As Double = 0
        Dim GrocbTo As Double = 0R, GrpcbTo As Double = 0, GrpPTDc As Double = 0
        Dim GrpCrCb As Double = 0, GrpDrCb As Double = 0

        oRd.AddColumn("AcGpName", "AcGpName", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
        oRd.AddColumn("AcName", "AcName", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
        oRd.AddColumn("Opening", "Opening", "N", 12, "########0.00", True, MIVOTOR.Class1.SummaryOption.SubTotal, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
        oRd.AddColumn("TotalDebit", "TotalDebit", "N", 12, "########0.00", True, MIVOTOR.Class1.SummaryOption.SubTotal, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
        oRd.AddColumn("TotalCredit", "TotalCredit", "N", 12, "########0.00", True, MIVOTOR.Class1.SummaryOption.SubTotal, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
        oRd.AddColumn("Balance", "Balance", "N", 12, "########0.00", True, MIVOTOR.Class1.SummaryOption.SubTotal, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
        oRd.AddColumn("Creditors", "Creditors", "N", 12, "########0.00", True, MIVOTOR.Class1.SummaryOption.SubTotal, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
        oRd.AddColumn("Debitors", "Debitors", "N", 12, "########0.00", True, MIVOTOR.Class1.SummaryOption.SubTotal, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

        Dim Tbl As New DataTable, TotalBal As Double = 0


        Try
            Cursor = Cursors.WaitCursor
            With oRd
                Tbl = oDSet.Tables(0)
                For i = 0 To Tbl.Rows.Count - 1
                    TotalBal = 0

                    ' Keeps the window responsive during the loop, which runs one opening-balance
                    ' query per account.
                    Application.DoEvents()
                    ' A null group becomes "GROUP NOT FOUND", and names are compared upper-cased,
                    ' so names that differ only in case fall into one group.
                    If prevgrp <> IIf(IsDBNull(Tbl.Rows(i).Item("AcGpName")) = True, "GROUP NOT FOUND", Tbl.Rows(i).Item("AcGpName")).ToString.ToUpper Then
                        .AutoWord("AcGpName : " & IIf(IsDBNull(Tbl.Rows(i).Item("AcGpName")) = True, "GROUP NOT FOUND", Tbl.Rows(i).Item("AcGpName")).ToString.ToUpper, "Autoword", 1)
                        prevgrp = IIf(IsDBNull(Tbl.Rows(i).Item("AcGpName")) = True, "GROUP NOT FOUND", Tbl.Rows(i).Item("AcGpName")).ToString.ToUpper
                        Totodio = 0R : Totodic = 0R : Totoptd = 0R : Totptdc = 0R
                        GrpcbTo = 0R : GrpPTDc = 0R
                    End If
                    .InsertRow()
                    .Fields("AcName", Tbl.Rows(i).Item("AcName"), False, 0, "Sub.Tot.")
                    .Fields("AcGpName", IIf(IsDBNull(Tbl.Rows(i).Item("AcGpName")) = True, "GROUP NOT FOUND", Tbl.Rows(i).Item("AcGpName")).ToString.ToUpper, False, 0, "Sub.Tot.")

                    Dim oTblBal As DataTable

                    ' Opening balance as of the From date, for this account's AcTrnasID, the first
                    ' four characters of its AcYear and its CompanyID.
                    oTblBal = Services.GetOpeningBalance(Date.ParseExact(txtFrom.Text, "d-M-yyyy", System.Globalization.CultureInfo.InvariantCulture), CInt(Tbl.Rows(i).Item("AcTrnasID")), CInt((Tbl.Rows(i).Item("AcYear").ToString.Substring(0, 4))), CInt(Tbl.Rows(i).Item("CompanyID")), Nothing)

                    ' Each returned row's second column is added to the account balance and to
                    ' both opening totals. Val turns non-numeric text into 0, and no rows leave
                    ' the opening at 0.
                    For j As Integer = 0 To oTblBal.Rows.Count - 1
                        .Fields("Opening", CDbl(Format(Val(oTblBal.Rows(j).Item(1)), "0.00")), False, 0, "Sub.Tot.")
                        TotalBal += Val(oTblBal.Rows(j).Item(1))
                        Totodio += Val(oTblBal.Rows(j).Item(1))
                        GrodioTot += Val(oTblBal.Rows(j).Item(1))
                    Next
                    oTblBal = Nothing
                    ' The account balance is opening + debit − credit. For example, opening 500,
                    ' debit 200 and credit 900 give −200.
                    .Fields("TotalDebit", Tbl.Rows(i).Item("TotalDebit"), False, 0, "Sub.Tot.") : TotalBal += Tbl.Rows(i).Item("TotalDebit")
                    Totoptd += Tbl.Rows(i).Item("TotalDebit")
                    GroptdTot += Tbl.Rows(i).Item("TotalDebit")
                    .Fields("TotalCredit", Tbl.Rows(i).Item("TotCredit"), False, 0, "Sub.Tot.") : TotalBal -= Tbl.Rows(i).Item("TotCredit")
                    Totodic += Tbl.Rows(i).Item("TotCredit")
                    GrodicTot += Tbl.Rows(i).Item("TotCredit")

                    ' Balance shows only the magnitude; the sign decides whether the amount goes
                    ' to Debitors or Creditors.
                    .Fields("Balance", CDec(Format(Math.Abs(TotalBal), "0.00")), False, 0, "Sub.Tot.")
                    Totptdc += TotalBal
                    GrocbTo += TotalBal
                    .UpdateRow()
                    ' A positive balance counts as a debitor. Zero or negative goes to Creditors,
                    ' so the −200 example shows 200.00 there, and a zero balance shows 0.00 as a
                    ' creditor.
                    If TotalBal > 0 Then
                        .Fields("Debitors", CDec(Format(Math.Abs(TotalBal), "0.00")), False, 0, "Sub.Tot.")
                        GrpPTDc += TotalBal
                        GrpDrCb += TotalBal
                    Else

                        .Fields("Creditors", CDec(Format(Math.Abs(TotalBal), "0.00")), False, 0, "Sub.Tot.")
                        GrpcbTo += TotalBal
                        GrpCrCb += TotalBal

                    End If

                    ' A group's subtotal row is written when the next row starts a different
                    ' group. The last row has no next row, so its group is closed after the loop.
                    If i <> Tbl.Rows.Count - 1 Then
                        If prevgrp <> IIf(IsDBNull(Tbl.Rows(i + 1).Item("AcGpName")) = True, "GROUP NOT FOUND", Tbl.Rows(i + 1).Item("AcGpName")).ToString.ToUpper Then
                            .InsertRow()
                            .Fields("AcGpName", IIf(IsDBNull(Tbl.Rows(i).Item("AcGpName")) = True, "GROUP NOT FOUND", Tbl.Rows(i).Item("AcGpName")).ToString.ToUpper, False, 0, "Sub.Tot.")
                            .Fields("Opening", CDec(Totodio), True, 0, "Sub.Tot.")
                            .Fields("TotalCredit", CDec(Totodic), True, 0, "Sub.Tot.")
                            .Fields("TotalDebit", CDec(Totoptd), True, 0, "Sub.Tot.")
                            .Fields("Balance", CDec(Totptdc), True, 0, "Sub.Tot.")

                            ' GrpcbTo sums negative balances, and Math.Abs turns the group's
                            ' creditor total positive for display.
                            .Fields("Debitors", CDec(Format(Math.Abs(GrpPTDc), "0.00")), False, 0, "Sub.Tot.")
                            .Fields("Creditors", CDec(Format(Math.Abs(GrpcbTo), "0.00")), False, 0, "Sub.Tot.")
                            .UpdateRow()
                        End If
                    End If
                Next i
                ' Subtotal of the last group. With an empty table, Rows(Count - 1) is Rows(-1),
                ' which throws, and the Catch reports it.
                .InsertRow()
                .Fields("AcGpName", IIf(IsDBNull(Tbl.Rows(Tbl.Rows.Count - 1).Item("AcGpName")) = True, "GROUP NOT FOUND", Tbl.Rows(Tbl.Rows.Count - 1).Item("AcGpName")).ToString.ToUpper, False, 0, "Sub.Tot.")
                .Fields("Opening", CDec(Totodio), True, 0, "Sub.Tot.")
                .Fields("TotalCredit", CDec(Totodic), True, 0, "Sub.Tot.")
                .Fields("TotalDebit", CDec(Totoptd), True, 0, "Sub.Tot.")
                .Fields("Balance", CDec(Totptdc), True, 0, "Sub.Tot.")
                .Fields("Debitors", CDec(Format(Math.Abs(GrpPTDc), "0.00")), False, 0, "Sub.Tot.")
                .Fields("Creditors", CDec(Format(Math.Abs(GrpcbTo), "0.00")), False, 0, "Sub.Tot.")
                .UpdateRow()

                ' Grand-total row built from the whole-table sums. It carries the last group's
                ' name in AcGpName.
                .InsertRow()
                .Fields("AcGpName", IIf(IsDBNull(Tbl.Rows(Tbl.Rows.Count - 1).Item("AcGpName")) = True, "GROUP NOT FOUND", Tbl.Rows(Tbl.Rows.Count - 1).Item("AcGpName")).ToString.ToUpper, False, 0, "Sub.Tot.")
                .Fields("Opening", CDec(GrodioTot), True, 0, "Sub.Tot.")
                .Fields("TotalCredit", CDec(GrodicTot), True, 0, "Sub.Tot.")
                .Fields("TotalDebit", CDec(GroptdTot), True, 0, "Sub.Tot.")
                .Fields("Balance", CDec(GrocbTo), True, 0, "Sub.Tot.")
                .Fields("Debitors", CDec(Format(Math.Abs(GrpDrCb), "0.00")), False, 0, "Sub.Tot.")
                .Fields("Creditors", CDec(Format(Math.Abs(GrpCrCb), "0.00")), False, 0, "Sub.Tot.")
                .UpdateRow()


            End With

            ' The report is grouped on AcGpName, and that column is then hidden because the group
            ' text already shows it.
            oRd.GroupText("AcGpName")
            oRd.HideColumn("AcGpName")
            oRd.cRptCaption = "Trial Balance"
            oRd.cRptCaption2 = "Trial Balance, From " & txtFrom.Text & " To " & txtTo.Text
            oRd.ShowReport(Me.MdiParent, 0, True, False)

        Catch ex As Exception
            Exceptions(ex.Message, "GetTrialBal")

        Finally
            ' Runs on success and on error, so the wait cursor never stays on.
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
