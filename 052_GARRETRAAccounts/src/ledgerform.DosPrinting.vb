' Prints the ledger shown in the flx_ledger grid as a text report and handles several small grid,
' menu, search and company-selection events. There are two header writers: one that places text on
' numbered lines through oPrints, and one that writes whole lines to a MIVOTOR.DosPrint object
' (oPrint). DosPrintData drives the DosPrint path: it resets the counters, writes the header,
' streams the detail rows, then ejects the page and sends the job. The header and detail routines
' share nPageNo and nPrintPageCtr, so the company block appears only on page 1 and written lines
' count toward the page break. Whether COMPANY_IDS_FOR_LEDGER_LOAD holds a comma decides, in every
' writer, whether a COMP column is shown.
Imports MIVOTOR

Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

#Region "SLPrint - Printing without EOL"
    ''' <summary>
    ''' Builds the header with explicit line positions: oPrints.nLine is advanced after every
    ''' printText call, and nPrintPageCtr counts the lines written toward the page limit.
    ''' </summary>
    Private Sub PrintHeaderWin()
        Dim dttable, dttable1 As DataTable
        Dim smgst As String

        ' The company block (master name, company name, address, PAN, phone) appears only on the
        ' first page; later pages start at the date-range line.
        If nPageNo = 1 Then
            dttable = New DataTable
            dttable1 = New DataTable
            oPrints.nLine = 2
            nPrintPageCtr += 1
            dttable = Services.GetCompanyForRepHeader(COMPANY_IDS_FOR_LEDGER_LOAD)
            If dttable.Rows.Count > 0 Then

                If Not (dttable.Rows(0)("MstCoName") Is System.DBNull.Value) AndAlso dttable.Rows(0)("MstCoName") <> "" Then
                    oPrints.printText(Class1.Alltrim(dttable.Rows(0)("MstCoName")), oPrints.nLine, 1, True, 16)
                    oPrints.nLine += 1
                    nPrintPageCtr += 1
                End If


                ' A comma in the id list means several companies are loaded, so the single
                ' company's own name line is left out. For example, "1,4" skips it and "4" prints
                ' it.
                If Not COMPANY_IDS_FOR_LEDGER_LOAD.Contains(",") Then

                    smgst = "BCM"
                    If Not (dttable.Rows(0)("MstCoName") Is System.DBNull.Value) AndAlso dttable.Rows(0)("MstCoName") <> "" Then
                        smgst = "BC"
                    End If

                    oPrints.printText(Class1.Alltrim(dttable.Rows(0)("CoName")), oPrints.nLine, 1, True, 11)
                    oPrints.nLine += 1
                    nPrintPageCtr += 1
                End If

                oPrints.printText(Class1.Alltrim(dttable.Rows(0)("Address1")) & Class1.Alltrim(dttable.Rows(0)("Address2")), oPrints.nLine, 1, False, 11)
                oPrints.nLine += 1
                nPrintPageCtr += 1

                oPrints.printText("Pan No : " + dttable.Rows(0)("CoPan"), oPrints.nLine, 1, False, 11)
                oPrints.nLine += 1
                nPrintPageCtr += 1

                oPrints.printText("Phone No: " + dttable.Rows(0)("CoPhone"), oPrints.nLine, 1, False, 11)
                oPrints.nLine += 1

            End If
        End If
        nPrintPageCtr += 1
        oPrints.printText("Ledger From : " & mtxt_frmdt.Text & " to " & mtxt_todt.Text, oPrints.nLine, 1, False, 11)
        oPrints.nLine += 1
        nPrintPageCtr += 1

        ' The print date is appended only on page 1, after 40 spaces.
        oPrints.printText("Page No  : " & nPageNo & IIf(nPageNo = 1, Space(40) + " Date " + Now.Date.ToString("dd-MM-yyyy"), ""), oPrints.nLine, 1, False, 11)
        oPrints.nLine += 1
        nPrintPageCtr += 1
        ' With several companies, the caption starts with COMP to head the company-id column of
        ' detail rows; otherwise five spaces keep the other captions in the same place.
        oPrints.printText(IIf(COMPANY_IDS_FOR_LEDGER_LOAD.Contains(","), "COMP ", Space(5)) + "VOUCH DATE       BNO/CHQNO REF.ACCOUNT NAME           DEBIT       CREDIT      BALANCE     ", oPrints.nLine, 1, True, 8)
        oPrints.nLine += 1

        oPrints.printText(Class1.replicate("-", 80), oPrints.nLine, 1, False, 11)
        oPrints.nLine += 1

    End Sub
#End Region

#Region "DosPrint"
    ''' <summary>
    ''' Counters are reset before anything is written, so each print job starts again at page 1 and
    ''' reprints the company block.
    ''' </summary>
    Private Sub DosPrintData()

        nPrintPageCtr = 1
        nPageNo = 1

        ' A new DosPrint is created for each job, so nothing from a previous job is carried into
        ' this one.
        oPrint = New MIVOTOR.DosPrint

        PrintHeaderDos()
        PrintLedgerDetailsDos()
        ' PrintLedgerDetailsDos catches its own exceptions, so after a failure the partial output
        ' is still ejected and sent, and "Printed" is still shown.
        oPrint.PageEject(0)

        oPrint.Print(True)
        MessageBox.Show("Printed......", "GARRETRA Message")

    End Sub

    ''' <summary>
    ''' Writes the same header as PrintHeaderWin, but as whole lines with a style code. When no
    ''' company row is found on page 1, blank lines fill the space of the company block.
    ''' </summary>
    Private Sub PrintHeaderDos()
        Dim dttable, dttable1 As DataTable
        Dim smgst As String
        If nPageNo = 1 Then
            dttable = New DataTable
            dttable1 = New DataTable
            nPrintPageCtr += 1
            dttable = Services.GetCompanyForRepHeader(COMPANY_IDS_FOR_LEDGER_LOAD)
            If dttable.Rows.Count > 0 Then

                If Not (dttable.Rows(0)("MstCoName") Is System.DBNull.Value) AndAlso dttable.Rows(0)("MstCoName") <> "" Then
                    oPrint.WriteLine(Class1.Alltrim(dttable.Rows(0)("MstCoName")), "BCM")
                    nPrintPageCtr += 1
                End If


                ' smgst makes the company name use the master name's "BCM" code when no master
                ' name was printed, and "BC" when one was.
                If Not COMPANY_IDS_FOR_LEDGER_LOAD.Contains(",") Then
                    smgst = "BCM"
                    If Not (dttable.Rows(0)("MstCoName") Is System.DBNull.Value) AndAlso dttable.Rows(0)("MstCoName") <> "" Then
                        smgst = "BC"
                    End If
                    oPrint.WriteLine(Class1.Alltrim(dttable.Rows(0)("CoName")), smgst)
                    nPrintPageCtr += 1
                End If

                oPrint.WriteLine(Class1.Alltrim(dttable.Rows(0)("Address1")) & Class1.Alltrim(dttable.Rows(0)("Address2")), "N")
                nPrintPageCtr += 1
                oPrint.WriteLine("  Pan No : " + dttable.Rows(0)("CoPan"), "C")
                nPrintPageCtr += 1
                oPrint.WriteLine(" Phone No: " + dttable.Rows(0)("CoPhone"), "C")
            Else
                ' Four blank lines stand in for the name, address, PAN and phone lines.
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
        oPrint.WriteLine("Ledger From : " & mtxt_frmdt.Text & " to " & mtxt_todt.Text, "C")
        nPrintPageCtr += 1

        oPrint.WriteLine("Page No  : " & nPageNo & IIf(nPageNo = 1, Space(40) + " Date " + Now.Date.ToString("dd-MM-yyyy"), ""), "N")
        nPrintPageCtr += 1
        ' Chr(27)+Chr(15) and Chr(18) are the ESC/P codes that start and cancel condensed print.
        ' The extra Space(30) moves the amount captions right to sit over the wider amount columns
        ' of the condensed detail rows.
        oPrint.WriteLine(Chr(27) + Chr(15) + IIf(COMPANY_IDS_FOR_LEDGER_LOAD.Contains(","), "COMP ", Space(5)) + "VOUCH DATE       BNO/CHQNO REF.ACCOUNT NAME           " + Space(30) + "DEBIT       CREDIT      BALANCE     " + Chr(18), "N")
        oPrint.PrintLine("-", 80, "N")

    End Sub

    ''' <summary>
    ''' Writes one line per grid row, chosen by the row's TYPE, and keeps three sets of sums: per
    ''' page, for the period excluding opening rows, and a grand total of all detail rows.
    ''' </summary>
    Private Sub PrintLedgerDetailsDos()
        Dim lTotCR, lTotDB, lTotAmtCR, lTotAmtDB As Double
        Dim lPageCR, lPageDB As Double
        Dim lTotAmtBAL As Double
        Dim REMARKS1 As String = ""

        lTotCR = 0
        lTotDB = 0
        lTotAmtCR = 0
        lTotAmtDB = 0
        lTotAmtBAL = 0

        Try
            With flx_ledger
                ' Row 0 is skipped, so only the rows from index 1 onward are printed.
                For I As Integer = 1 To .Rows.Count - 1

                    ' The second line of a multi-line remark is printed at the end of the detail
                    ' row. The inner split on vbLf takes the text after a line feed that may still
                    ' lead that segment.
                    If .Item(I, grdcol.ACC_REMARKS).ToString.Split(vbCrLf).Length > 1 Then
                        If flx_ledger.Item(I, grdcol.ACC_REMARKS).ToString.Split(vbCrLf)(1).Split(vbLf).Length > 1 Then
                            REMARKS1 = Class1.Alltrim(.Item(I, grdcol.ACC_REMARKS).ToString.Split(vbCrLf)(1).Split(vbLf)(1))
                        Else
                            REMARKS1 = Class1.Alltrim(.Item(I, grdcol.ACC_REMARKS).ToString.Split(vbCrLf)(1))
                        End If
                    Else
                        REMARKS1 = ""
                    End If

                    ' ESC E and ESC F turn emphasized print on and off for group heading rows; CGH
                    ' headings are indented four spaces more than PGH headings.
                    If .Item(I, grdcol.TYPE) = "PGH" Then
                        oPrint.WriteLine(Chr(27) + "E" + Class1.Padl(.Item(I, grdcol.VH_NO), 30) + Space(5) + Chr(27) + "F", "N")
                    ElseIf .Item(I, grdcol.TYPE) = "CGH" Then
                        oPrint.WriteLine(Chr(27) + "E" + Space(4) + Class1.Padl(.Item(I, grdcol.VH_NO), 30) + Space(5) + Chr(27) + "F", "N")
                    ' CST rows print the already computed debit, credit and balance from the grid,
                    ' and they are not added to any total.
                    ElseIf .Item(I, grdcol.TYPE) = "CST" Then
                        oPrint.WriteLine(Chr(27) + Chr(15) + Class1.Padl(.Item(I, grdcol.VH_NO), 30) + Space(26) + Class1.Padr(CStr(.Item(I, grdcol.DEBIT)), 12) + " " + Class1.Padr(CStr(.Item(I, grdcol.CREDIT)), 12) + " " + Class1.Padr(CStr(.Item(I, grdcol.BALANCE)), 12) + Chr(18), "N")
                    ' PST rows write nothing and add nothing to the totals.
                    ElseIf .Item(I, grdcol.TYPE) = "PST" Then
                    Else
                        ' A detail row shows the company id (only for several companies), voucher
                        ' number, date, bill/cheque number, the first line of the remark, and then
                        ' the debit, credit and balance.
                        oPrint.WriteLine(Chr(27) + Chr(15) & IIf(COMPANY_IDS_FOR_LEDGER_LOAD.Contains(","), Class1.Str(Val(.Item(I, grdcol.CO_ID)), 5, 0), Space(5)) & Class1.Str(Val(.Item(I, grdcol.VH_NO)), 5, 0) & " " & .Item(I, grdcol.VH_DATE) & " " & Class1.Padr(Class1.Alltrim(.Item(I, grdcol.BILL_CHEQUE)), 10) & Class1.Padr(Class1.Alltrim(.Item(I, grdcol.ACC_REMARKS).ToString.Split(vbCrLf)(0)), 50) & Class1.Str(.Item(I, grdcol.DEBIT), 12, 2) & " " & Class1.Str(.Item(I, grdcol.CREDIT), 12, 2) & " " & Class1.Str(.Item(I, grdcol.BALANCE), 12, 2) & " " & REMARKS1 & Chr(18), "N")
                        ' Rows whose remark contains "OPENING" are left out of the period totals
                        ' but still count in the grand and page totals.
                        If Not .Item(I, grdcol.ACC_REMARKS).ToString.Contains("OPENING") Then
                            lTotCR = lTotCR + Val(.Item(I, grdcol.CREDIT))
                            lTotDB = lTotDB + Val(.Item(I, grdcol.DEBIT))
                        End If
                        lTotAmtCR = lTotAmtCR + Val(.Item(I, grdcol.CREDIT))
                        lTotAmtDB = lTotAmtDB + Val(.Item(I, grdcol.DEBIT))
                        lPageCR = lPageCR + Val(.Item(I, grdcol.CREDIT))
                        lPageDB = lPageDB + Val(.Item(I, grdcol.DEBIT))
                        ' The balance is overwritten on each detail row, so it ends as the last
                        ' detail row's balance and is printed as the closing balance.
                        lTotAmtBAL = Val(.Item(I, grdcol.BALANCE))
                    End If

                    nPrintPageCtr += 1
                    ' Each page holds 55 counted lines. The page figures cover only the rows on
                    ' this page, because lPageDB and lPageCR are reset after each footer.
                    If nPrintPageCtr > 55 Then
                        oPrint.WriteLine(Chr(27) + Chr(15) + "TOTAL CREDIT & DEBIT IN THIS PAGE NO : " + Class1.Str(nPageNo, 5, 0) + Space(38) + Class1.Str(lPageDB, 12, 2) + " " + Class1.Str(lPageCR, 12, 2) + Chr(18), "N")
                        lPageDB = 0
                        lPageCR = 0
                        nPageNo += 1
                        nPrintPageCtr = 0
                        oPrint.PageEject(-1)
                        PrintHeaderDos()
                    End If
                Next
                ' Written once after the loop; these lines are not checked against the 55-line
                ' limit.
                oPrint.WriteLine(Chr(27) + Chr(15) + "TOTAL CREDIT & DEBIT IN THE PERIOD :         " + Space(37) + Class1.Str(lTotDB, 12, 2) + " " + Class1.Str(lTotCR, 12, 2) + Chr(18), "N")
                nPrintPageCtr += 1
                ' The grand totals include opening rows. For example, an opening debit of 500 and
                ' a period debit of 200 give a period debit of 200 and a grand debit of 700.
                oPrint.WriteLine(Chr(27) + Chr(15) + "GRAND TOTAL                                  " + Space(37) + Class1.Str(lTotAmtDB, 12, 2) + " " + Class1.Str(lTotAmtCR, 12, 2) + " " + Class1.Str(lTotAmtBAL, 12, 2) + Chr(18), "N")
                oPrint.WriteLine(Chr(27) + Chr(15) + "CLOSING BALANCE C/D                          " + Space(37) + Class1.Str(lTotAmtBAL, 12, 2) + Chr(18), "N")
            End With
        Catch ex As Exception
            ' Any failure in the loop stops the row output and reports only the message text.
            MessageBox.Show(ex.Message, "GARRETRA Message")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Key code 27 is Escape, which calls dm.FlyIn(True) and returns focus to the ledger grid.
    ''' </summary>
    Private Sub flx_trans_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flx_trans.KeyPress
        If Asc(e.KeyChar) = 27 Then
            dm.FlyIn(True)
            flx_ledger.Focus()
        End If
    End Sub

    Private Sub tsm_billitm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_billitm.Click
        ShowBillItemPane()
    End Sub

    ''' <summary>
    ''' Reload reuses the Show button's click handler, so it follows exactly the same loading path.
    ''' </summary>
    Private Sub tsm_relod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_relod.Click
        btn_show.PerformClick()
    End Sub

    Private Sub tsm_load_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_load.Click
        LoadTransactions()
    End Sub

    ''' <summary>
    ''' The menu is set up for the grid's current row just before it opens.
    ''' </summary>
    Private Sub cms_ledger_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cms_ledger.Opening
        SetContextMenu(flx_ledger.Row)
    End Sub

    Private Sub flx_ledger_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_ledger.MouseEnterCell
        If e.Row <= 0 Then Exit Sub
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so CHK_CO_ALL is checked exactly when the
    ''' active-company option is not.
    ''' </summary>
    Private Sub rb_cosel_all_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_cosel_actve.CheckedChanged, rb_cosel_all.CheckedChanged
        CHK_CO_ALL.Checked = Not rb_cosel_actve.Checked
        SelectCompany()
    End Sub

    ''' <summary>
    ''' Ticks the selection column of flx_co. When "all" is chosen, every row is ticked; otherwise
    ''' only rows whose coid equals COMPANY_ID are ticked. For example, with COMPANY_ID = 3 and rows
    ''' 1, 3 and 5, only row 3 stays ticked.
    ''' </summary>
    Private Sub SelectCompany()
        Dim L_COMPANY_ID As Integer
        Try

            L_COMPANY_ID = COMPANY_ID
            ' Zero is used as the marker for "all companies" in the loop below.
            If rb_cosel_all.Checked = True Then
                L_COMPANY_ID = 0
            End If

            With flx_co
                For lRow As Integer = 1 To .Rows.Count - 1
                    If L_COMPANY_ID = 0 Then
                        .SetCellCheck(lRow, cogrdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    ElseIf Val(.GetDataDisplay(lRow, cogrdcol.coid)) = L_COMPANY_ID Then
                        .SetCellCheck(lRow, cogrdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(lRow, cogrdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectCompany")
        End Try
    End Sub

    ''' <summary>
    ''' Escape in any control of the find panel closes the panel through ShowFind(False).
    ''' </summary>
    Private Sub cmb_sech_cols_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_seachtxt.KeyDown, cmb_sech_cols.KeyDown, chkbx_hlight.KeyDown, rb_fullmatch.KeyDown, rb_contains.KeyDown, btn_prev.KeyDown, btn_next.KeyDown
        If e.KeyCode = Keys.Escape Then
            ShowFind(False)
        End If
    End Sub

End Class
