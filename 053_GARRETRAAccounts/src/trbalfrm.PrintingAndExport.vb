' Prints the trial balance grid as fixed-width text through oPrint, exports it to an Excel file,
' controls grid keys and editing, and loads company details from MySQL. PrintLedgerDetails walks
' the visible rows of flxtrbal and then the totals in flxtot. It shares nPrintPageCtr and nPageNo
' with PrintHeader, which it calls after each page eject. On page 1 PrintHeader prints the company
' block for the company chosen by GetSelectedCompany, which depends on the check column counted by
' GetCheckedCount. GetCompanyData fills DTBLE_COMPANY on its own, taking a master company's
' details first and falling back to the listed companies themselves.
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports MIVOTOR

Partial Public Class trbalfrm
    Inherits System.Windows.Forms.Form

#Region "Service Variables"
#End Region

    ''' <summary>
    ''' Assumes nPrintPageCtr and nPageNo already describe the current page, because each printed
    ''' row adds to the counter and a page break is taken from it. The layout depends on cmb_types:
    ''' "Detail" prints opening, debit, credit and balance after a 30-character name, while any
    ''' other choice prints only debit and credit after a 40-character name.
    ''' </summary>
    Private Sub PrintLedgerDetails()
        Dim opening As Double = 0
        Dim debit As Double = 0
        Dim credit As Double = 0
        Dim Balance As Double = 0
        Dim Totalbalance As Double = 0
        Dim trtablecode As String = ""
        With flxtrbal
            ' Rows before index 5 are never printed, and hidden rows are neither printed nor
            ' counted toward the page length.
            For iRow As Integer = 5 To .Rows.Count - 1
                If .Rows(iRow).Visible Then

                    If cmb_types.Text = "Detail" Then
                        ' "ST" rows keep the normal amount columns but are always printed with the
                        ' "B" style.
                        If Alltrim(.Item(iRow, bgrdCols.types)) = "ST" Then
                            oPrint.WriteLine(Padr(Alltrim(.Item(iRow, bgrdCols.acode)), 9) & Padr(Alltrim(.Item(iRow, bgrdCols.AccName)), 30) & IIf(.Item(iRow, bgrdCols.Opening) IsNot Nothing, Str(.Item(iRow, bgrdCols.Opening), 12, 2), Space(12)) & IIf(.Item(iRow, bgrdCols.Debit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Debit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Credit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Credit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Balance) IsNot Nothing, Str(.Item(iRow, bgrdCols.Balance), 12, 2), Space(12)), "B")
                        ' A row whose type shows as "H" (compared after upper-casing the displayed
                        ' text) prints only its code, padded to 40, in bold.
                        ElseIf .GetDataDisplay(iRow, bgrdCols.types).ToUpper = "H" Then
                            oPrint.WriteLine(Padr(Alltrim(.Item(iRow, bgrdCols.acode)), 40), "B")
                        Else
                            ' An empty amount cell becomes 12 spaces so later columns stay
                            ' aligned, giving 9+30+12+12+1+12+1+12 = 89 characters. The style is
                            ' "B" only when all four amount cells are empty, otherwise "N".
                            oPrint.WriteLine(Padr(Alltrim(.Item(iRow, bgrdCols.acode)), 9) & Padr(Alltrim(.Item(iRow, bgrdCols.AccName)), 30) & IIf(.Item(iRow, bgrdCols.Opening) IsNot Nothing, Str(.Item(iRow, bgrdCols.Opening), 12, 2), Space(12)) & IIf(.Item(iRow, bgrdCols.Debit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Debit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Credit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Credit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Balance) IsNot Nothing, Str(.Item(iRow, bgrdCols.Balance), 12, 2), Space(12)), IIf(.Item(iRow, bgrdCols.Opening) Is Nothing AndAlso .Item(iRow, bgrdCols.Debit) Is Nothing AndAlso .Item(iRow, bgrdCols.Credit) Is Nothing AndAlso .Item(iRow, bgrdCols.Balance) Is Nothing, "B", "N"))
                        End If
                    Else
                        If Alltrim(.Item(iRow, bgrdCols.types)) = "ST" Then
                            oPrint.WriteLine(Padr(Alltrim(.Item(iRow, bgrdCols.acode)), 9) & Padr(Alltrim(.Item(iRow, bgrdCols.AccName)), 40) & IIf(.Item(iRow, bgrdCols.Debit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Debit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Credit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Credit), 12, 2), Space(12)), "B")
                        ElseIf .GetDataDisplay(iRow, bgrdCols.types).ToUpper = "H" Then
                            oPrint.WriteLine(Padr(Alltrim(.Item(iRow, bgrdCols.acode)), 40), "B")
                        Else
                            ' The summary line is 9+40+12+1+12 = 74 characters, and it is bold
                            ' only when both debit and credit are empty.
                            oPrint.WriteLine(Padr(Alltrim(.Item(iRow, bgrdCols.acode)), 9) & Padr(Alltrim(.Item(iRow, bgrdCols.AccName)), 40) & IIf(.Item(iRow, bgrdCols.Debit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Debit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Credit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Credit), 12, 2), Space(12)), IIf(.Item(iRow, bgrdCols.Debit) Is Nothing AndAlso .Item(iRow, bgrdCols.Credit) Is Nothing, "B", "N"))
                        End If

                    End If


                    ' The 56th counted line triggers the break: the page number goes up, the
                    ' counter drops to 0, the page is ejected and the header reprinted. On pages
                    ' after the first, PrintHeader adds 3, so the next page starts its rows at 3.
                    nPrintPageCtr += 1
                    If (nPrintPageCtr > 55) Then
                        nPageNo += 1
                        nPrintPageCtr = 0
                        oPrint.PageEject(-1)
                        PrintHeader()
                    End If
                End If
            Next
            ' Repeats the overflow test so that, when the counter is already past 55, the closing
            ' rule and totals begin on a fresh page under a header.
            If (nPrintPageCtr > 55) Then
                nPageNo += 1
                nPrintPageCtr = 0
                oPrint.PageEject(-1)
                PrintHeader()
            End If

            oPrint.PrintLine("=", 80, "N")
        End With
        ' Totals come from row 0 of flxtot using the same bgrdCols indexes as the main grid. The
        ' blank code and name padding places each total under its amount column.
        With flxtot
            Dim iRow As Integer = 0
            If cmb_types.Text = "Detail" Then
                oPrint.WriteLine(Padr(Alltrim(""), 9) & Padr(Alltrim(""), 30) & IIf(.Item(iRow, bgrdCols.Opening) IsNot Nothing, Str(.Item(iRow, bgrdCols.Opening), 12, 2), Space(12)) & IIf(.Item(iRow, bgrdCols.Debit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Debit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Credit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Credit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Balance) IsNot Nothing, Str(.Item(iRow, bgrdCols.Balance), 12, 2), Space(12)), "B")
            Else
                oPrint.WriteLine(Padr(Alltrim(""), 9) & Padr(Alltrim(""), 40) & IIf(.Item(iRow, bgrdCols.Debit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Debit), 12, 2), Space(12)) & " " & IIf(.Item(iRow, bgrdCols.Credit) IsNot Nothing, Str(.Item(iRow, bgrdCols.Credit), 12, 2), Space(12)), "B")
            End If
        End With
        oPrint.PrintLine("=", 80, "N")
    End Sub
    ''' <summary>
    ''' Counts rows of flx_cos from row 1 whose column-1 check state equals 1. On an exception it
    ''' reports through Exceptions and returns the count reached so far.
    ''' </summary>
    Private Function GetCheckedCount() As Integer
        Dim iCtr As Integer = 0
        Try
            With flx_cos
                For Ictr1 As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(Ictr1, 1) = 1 Then
                        iCtr += 1
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetCheckedCount")
        End Try
        Return iCtr
    End Function
    ''' <summary>
    ''' Returns iCompanyID when more than one company is checked. When exactly one is checked, it
    ''' returns that row's displayed column 3. When none is checked or that text is blank, it falls
    ''' back to iCompanyID.
    ''' </summary>
    Private Function GetSelectedCompany() As String
        Dim vCompanies As String = ""
        Try
            ' The wait cursor is put back in Finally, so it is restored even when the lookup
            ' fails.
            Cursor = Cursors.WaitCursor
            With flx_cos
                If GetCheckedCount() > 1 Then
                    vCompanies = iCompanyID
                Else
                    For Ictr1 As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(Ictr1, 1) = 1 Then
                            vCompanies = .GetDataDisplay(Ictr1, 3)
                        End If
                    Next
                End If
            End With
            If vCompanies.Trim.Length = 0 Then vCompanies = iCompanyID
        Catch ex As Exception
            Exceptions(ex.Message, "GetSelectedCompany")
        Finally
            Cursor = Cursors.Default
        End Try
        Return vCompanies
    End Function
    ''' <summary>
    ''' Only page 1 gets the company block. Every page gets the period title, a page line, the
    ''' column headings and a dashed rule, and this method adds to nPrintPageCtr as it writes.
    ''' </summary>
    Private Sub PrintHeader()
        If (nPageNo = 1) Then
            Dim dtcom As New DataTable
            Dim dtsHeader As New DataTable

            nPrintPageCtr += 1
            ''Heading company name 
            dtcom = Services.GetCompanyForRepHeader(Val(GetSelectedCompany()))
            If dtcom.Rows.Count > 0 Then
                ' The master company name is printed only when it is neither DBNull nor empty, so
                ' the block has one line fewer without it.
                If (dtcom.Rows(0)("MstCoName") IsNot DBNull.Value) AndAlso (dtcom.Rows(0)("MstCoName") <> "") Then
                    oPrint.WriteLine(Alltrim(dtcom.Rows(0)("MstCoName")), "BCM")
                    nPrintPageCtr += 1
                End If
                oPrint.WriteLine(Alltrim(dtcom.Rows(0)("CoName")), "BCM")
                nPrintPageCtr += 1
                oPrint.WriteLine("  Pan No : " + dtcom.Rows(0)("CoPan"), "C")
                nPrintPageCtr += 1
                oPrint.WriteLine(" Phone No: " + dtcom.Rows(0)("CoPhone"), "C")
            Else
                ' With no company row, blank lines are written in the same styles so the header
                ' keeps roughly the same height.
                oPrint.WriteLine("", "BCM")
                nPrintPageCtr += 1
                oPrint.WriteLine("", "C")
                nPrintPageCtr += 1
                oPrint.WriteLine("", "C")
                nPrintPageCtr += 1
                oPrint.WriteLine("", "C")
            End If

        End If
        nPrintPageCtr += 1
        oPrint.WriteLine("Trial Balance From : " + txtmak_FromDate.Text + " to " + txtmak_toDate.Text, "BC")
        nPrintPageCtr += 1

        ' On page 1, 40 spaces and today's date in day-month-year form follow the page number;
        ' later pages show the number alone.
        oPrint.WriteLine("Page No  : " & nPageNo & IIf(nPageNo = 1, Space(40) & " Date " & Now.Date.ToString("dd-MM-yyyy"), ""), "N")
        nPrintPageCtr += 1
        ' The headings are spaced to match the column widths PrintLedgerDetails uses for the same
        ' cmb_types choice.
        If cmb_types.Text = "Detail" Then
            oPrint.WriteLine("CODE     ACCOUNT NAME                     OPENING     DEBIT       CREDIT      BALANCE", "N")
        Else
            oPrint.WriteLine("CODE     ACCOUNT NAME                               DEBIT       CREDIT      ", "N")
        End If
        oPrint.PrintLine("-", 80, "N")
    End Sub

    Private Sub btn_export_Click(sender As Object, e As EventArgs)
        ExportToExcel()
    End Sub
    ''' <summary>
    ''' Saves flxtrbal as an .xls workbook with sheet "TB_EXP". IncludeFixedCells makes the grid's
    ''' fixed rows and columns go into the file too. The user can then open the file or have focus
    ''' sent to btn_Close.
    ''' </summary>
    Private Sub ExportToExcel()

        Using sfd As New SaveFileDialog()
            With sfd
                .Filter = "Excel files (*.xls)|*.xls"
                .FilterIndex = 1
                .RestoreDirectory = True
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' An empty file name is ignored even after OK, so nothing is written.
                    If .FileName <> "" Then
                        flxtrbal.SaveExcel(.FileName, "TB_EXP", FileFlags.IncludeFixedCells)
                        If MessageBox.Show("Exporting completed. Do you want to view the exported file?",
                        My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                        MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                            Dim p As New Process
                            ' Starts a process on the exported file path in a maximized window.
                            ' Any failure to start is reported through Exceptions, and the Process
                            ' is disposed in Finally either way.
                            Dim StartInfo As New ProcessStartInfo(.FileName)
                            Try
                                StartInfo.WindowStyle = ProcessWindowStyle.Maximized
                                p.StartInfo = StartInfo
                                p.Start()

                            Catch ex As Exception
                                Exceptions(ex.Message, "ExportToExcel")
                            Finally
                                StartInfo = Nothing
                                p.Dispose()
                            End Try


                        Else

                            btn_Close.Focus()
                        End If
                    End If
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Ctrl+Enter with no Shift or Alt opens the ledger for the current row through LoadLedger. A
    ''' plain Enter moves the cursor to the account name column instead.
    ''' </summary>
    Private Sub flxtrbal_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            LoadLedger(flxtrbal.Row)
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            flxtrbal.Col = bgrdCols.AccName
        End If
    End Sub
    ''' <summary>
    ''' Only the sel and AccName columns may be edited; an edit in any other column is cancelled
    ''' before it starts.
    ''' </summary>
    Private Sub flxtrbal_BeforeEdit(sender As Object, e As RowColEventArgs)
        If e.Col = bgrdCols.sel Or e.Col = bgrdCols.AccName Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub
    Private Function GetCompanyData() As Boolean
        Dim blnResult As Boolean = False
        Dim sSql As String = ""
        Try
            Dim idValues() As String = COMPANY_IDS.Split(","c)
            Dim idNames As New List(Of String)
            For iIdx As Integer = 0 To idValues.Length - 1
                idNames.Add("@coid" & iIdx)
            Next
            Dim idList As String = String.Join(",", idNames)

            ' Reset clears both rows and columns, so DTBLE_COMPANY takes its schema from whichever
            ' query fills it.
            DTBLE_COMPANY.Reset()
            ' The first query treats the IDs as sub-companies and returns the details of each
            ' one's master company through the MasterCoID self-join. City and state fall back to a
            ' single space when no match exists.
            sSql = "SELECT MAIN_CO.CoName AS CO_NAME," &
            "MAIN_CO.CoShopNo AS ADD1," &
            " MAIN_CO.CoStreetRd AS ADD2," &
            " MAIN_CO.CoOthers AS ADD3," &
            "IFNULL(citymaster.CityName,SPACE(1)) AS CITY," &
            "IFNULL(statemaster.StName,SPACE(1)) AS STATE," &
            " MAIN_CO.CoPAN AS PAN_NO," &
            "MAIN_CO.CoTAN AS TAN_NO," &
            "MAIN_CO.CoStateTIN AS GST," &
            " MAIN_CO.CoCentralTIN AS CST," &
            "MAIN_CO.CoExciseNo AS EXCISE" &
            " FROM companymaster SUB_CO INNER JOIN `companymaster` MAIN_CO ON " &
            "(SUB_CO.MasterCoID = MAIN_CO.TrnasID) LEFT OUTER JOIN `citymaster` ON " &
            "(MAIN_CO.CoCityCode = `citymaster`.TrnasID) LEFT OUTER JOIN `statemaster` ON " &
            "(MAIN_CO.CoState = `statemaster`.TrnasID) WHERE" &
            "(SUB_CO.TrnasID in (" & idList & "));"
            Using da As New MySqlDataAdapter(sSql, conn)
                For iIdx As Integer = 0 To idValues.Length - 1
                    ' Parameters are added to each adapter's own command, so the same names and
                    ' values must be bound again for the second query.
                    da.SelectCommand.Parameters.AddWithValue(idNames(iIdx), idValues(iIdx).Trim().Trim("'"c))
                Next
                da.Fill(DTBLE_COMPANY)
            End Using

            ' When no ID has a master company, the same columns are read straight from the listed
            ' companies.
            If DTBLE_COMPANY.Rows.Count = 0 Then
                DTBLE_COMPANY.Reset()
                sSql = "SELECT " &
                "MAIN_CO.CoName AS CO_NAME," &
                "MAIN_CO.CoShopNo AS ADD1," &
                "MAIN_CO.CoStreetRd AS ADD2," &
                " MAIN_CO.CoOthers AS ADD3," &
                "IFNULL(citymaster.CityName,SPACE(1)) AS CITY," &
                "IFNULL(statemaster.StName,SPACE(1)) AS STATE," &
                " MAIN_CO.CoPAN AS PAN_NO," &
                "MAIN_CO.CoTAN AS TAN_NO," &
                "MAIN_CO.CoStateTIN AS GST," &
                " MAIN_CO.CoCentralTIN AS CST," &
                "MAIN_CO.CoExciseNo AS EXCISE" &
                " FROM companymaster MAIN_CO LEFT OUTER JOIN citymaster ON " &
                "(MAIN_CO.CoCityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON " &
                "(MAIN_CO.CoState = statemaster.TrnasID) WHERE " &
                "(MAIN_CO.TrnasID in (" & idList & "));"
                Using da As New MySqlDataAdapter(sSql, conn)
                    For iIdx As Integer = 0 To idValues.Length - 1
                        da.SelectCommand.Parameters.AddWithValue(idNames(iIdx), idValues(iIdx).Trim().Trim("'"c))
                    Next
                    da.Fill(DTBLE_COMPANY)
                End Using
            End If
            blnResult = DTBLE_COMPANY.Rows.Count > 0
        Catch ex As Exception
            blnResult = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadComapnyHead", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return blnResult
    End Function
End Class
