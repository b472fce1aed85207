' Builds a flat ledger report table and prints the on-screen ledger grid through a line-printing
' object. PropulateLadgerReport takes each row of DTBLE_LEDGER and adds company header fields,
' account details from GetAccountData, and party balances worked out once per run of rows for the
' same party. WinPrintData resets nPrintPageCtr and nPageNo, creates oPrints and prints the
' header. It then calls PrintLedgerDetailsWin, ejects the page and sends the job.
' PrintLedgerDetailsWin then walks flx_ledger and uses that shared page state for page totals and
' page breaks.
Imports MIVOTOR.Class1
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting

Partial Public Class ledgerform
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns the built table even if an exception stops it partway, so a caller can get only the
	''' rows added before the failure. Column order is PRMKEY, then the company header columns, then
	''' the ledger columns, then the account and balance columns.
	''' </summary>
	Private Function PropulateLadgerReport() As DataTable

		Dim DTBle As New DataTable("LEDGER")
        Dim dtCompanyHeaderDetails As New DataTable
		Dim dtAccount As New DataTable
		Dim dRow As DataRow
        Dim iLedgerPartyId As Integer = 0
		Dim nDRCR As String = ""
        Dim dLedgerBalance As Double = 0
		Dim dCYDR As Double
		Dim dCYCR As Double
		Dim dCYBal As Double
		Dim cyDrCr As String = ""
		Try
			' PRMKEY numbers rows 1, 2, 3 in the order they are added, which gives each report row
			' a unique key.
			Dim COMPANYIDColUMN As DataColumn = DTBle.Columns.Add("PRMKEY", GetType(Integer))
			COMPANYIDColUMN.AutoIncrement = True
			COMPANYIDColUMN.AutoIncrementSeed = 1
			COMPANYIDColUMN.AutoIncrementStep = 1

			dtCompanyHeaderDetails = Services.GetCompanyXReportHeader(COMPANY_ID, CONN, COMPANY_ID)

			For Each dCol As DataColumn In dtCompanyHeaderDetails.Columns
				DTBle.Columns.Add(dCol.ColumnName, dCol.DataType).DefaultValue = ""
			Next
			For Each dCol As DataColumn In DTBLE_LEDGER.Columns
				DTBle.Columns.Add(dCol.ColumnName, dCol.DataType)
			Next
			DTBle.Columns.Add("ACNAME", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("ACADD1", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("ACADD2", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("ACADD3", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("ACPAN", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("ACPHONE", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("STIN", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("CTIN", GetType(String)).DefaultValue = ""

			DTBle.Columns.Add("REMARKS", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("PERIOD", GetType(String)).DefaultValue = ""

			DTBle.Columns.Add("DRCR", GetType(String)).DefaultValue = ""
			DTBle.Columns.Add("LEDGRBALANCE", GetType(Double)).DefaultValue = 0

			DTBle.Columns.Add("CY_DR", GetType(Double)).DefaultValue = 0
			DTBle.Columns.Add("CY_CR", GetType(Double)).DefaultValue = 0
			DTBle.Columns.Add("CY_BAL", GetType(Double)).DefaultValue = 0

			DTBle.Columns.Add("CY_DRCR", GetType(String)).DefaultValue = ""

            DTBle.Columns.Add("AC_ADD_JOINED", GetType(String)).DefaultValue = ""
            DTBle.Columns.Add("MONTH_HEADER", GetType(Integer)).DefaultValue = 0
            DTBle.Columns.Add("ACNAME_HEADER", GetType(String)).DefaultValue = ""
            DTBle.Columns.Add("BROKER", GetType(String)).DefaultValue = ""
            DTBle.Columns.Add("BROKER_HEADER", GetType(String)).DefaultValue = ""
            DTBle.Columns.Add("PARTY_GSTIN", GetType(String)).DefaultValue = ""
            ' Each output row copies its ledger row and adds fields that are repeated for every
            ' row of the same party.
            For Each DTROW As DataRow In DTBLE_LEDGER.Rows
				dRow = DTBle.NewRow
                dRow("PERIOD") = mtxt_frmdt.Text + " to " + mtxt_todt.Text
                dRow.Item("CONAME") = DTROW.Item("CONAME")
                For Each dCoCol As DataColumn In dtCompanyHeaderDetails.Columns
                    ' Only the first company header row is used; an empty header table raises an
                    ' error here and the table is returned with no rows.
                    dRow(dCoCol.ColumnName) = dtCompanyHeaderDetails.Rows(0)(dCoCol.ColumnName)
                Next

                ' Balances and account details are reloaded only when party_id differs from the
                ' previous row. Because iLedgerPartyId starts at 0, a first row with party_id 0
                ' skips this block. That row keeps zero balances, empty Dr/Cr text and no account
                ' details.
                If Not iLedgerPartyId = Val(DTROW.Item("party_id")) Then
                    iLedgerPartyId = Val(DTROW.Item("party_id"))
					dtAccount.Clear()
					dtAccount = GetAccountData(iLedgerPartyId)
					' Compute yields DBNull when no row matches, so each sum is checked before it
					' is assigned. This balance covers every row of the party. For example, debits
					' of 500 and credits of 800 give -300.
					If IsDBNull(DTBLE_LEDGER.Compute("SUM(DEBIT)-SUM(CREDIT)", "PARTY_ID='" & iLedgerPartyId & "'")) = False Then
						dLedgerBalance = DTBLE_LEDGER.Compute("SUM(DEBIT)-SUM(CREDIT)", "PARTY_ID='" & iLedgerPartyId & "'")
					Else
						dLedgerBalance = 0
					End If

					' The CY sums leave out rows with MENU_TYPE -1, while the full balance above
					' keeps them.
					If IsDBNull(DTBLE_LEDGER.Compute("SUM(DEBIT)", "PARTY_ID='" & iLedgerPartyId & "' AND MENU_TYPE<>-1")) = False Then
						dCYDR = DTBLE_LEDGER.Compute("SUM(DEBIT)", "PARTY_ID='" & iLedgerPartyId & "' AND MENU_TYPE<>-1")
					Else
						dCYDR = 0
					End If
					If IsDBNull(DTBLE_LEDGER.Compute("SUM(CREDIT)", "PARTY_ID='" & iLedgerPartyId & "' AND MENU_TYPE<>-1")) = False Then
						dCYCR = DTBLE_LEDGER.Compute("SUM(CREDIT)", "PARTY_ID='" & iLedgerPartyId & "' AND MENU_TYPE<>-1")
					Else
						dCYCR = 0
					End If
					dCYBal = dCYDR - dCYCR
					' The sign is carried in the text, so for -300 DRCR becomes "Cr" and
					' LEDGRBALANCE is stored as 300 once Math.Abs runs below.
					If dLedgerBalance < 0 Then
						nDRCR = "Cr"
					Else
						nDRCR = "Dr"
					End If
					If dCYBal < 0 Then
						cyDrCr = "Cr"
					Else
						cyDrCr = "Dr"
					End If
					dLedgerBalance = Math.Abs(dLedgerBalance)
					dCYBal = Math.Abs(dCYBal)
				End If

				dRow("DRCR") = nDRCR
                dRow("LEDGRBALANCE") = dLedgerBalance

                dRow("CY_DRCR") = cyDrCr
                dRow("CY_DR") = dCYDR
                dRow("CY_CR") = dCYCR
                dRow("CY_BAL") = dCYBal

                ' The date is formatted as a year followed by a two-digit month. That six-digit
                ' string is converted to an integer when it goes into MONTH_HEADER.
                dRow("MONTH_HEADER") = DateTime.Parse(DTROW.Item("DATE")).ToString("yyyyMM")

                ' With no account row the defaults stay in place; with several rows the last one's
                ' values win.
                For Each acRow As DataRow In dtAccount.Rows
                    dRow("ACNAME") = acRow("ACNAME") : dRow("ACADD1") = acRow("ACADD1")
                    dRow("ACADD2") = acRow("ACADD2") : dRow("ACADD3") = acRow("ACADD3")
                    dRow("ACPAN") = acRow("ACPAN")
                    dRow("ACPHONE") = acRow("ACPHONE")
                    dRow("STIN") = acRow("STIN") : dRow("CTIN") = acRow("CTIN")
                    dRow("AC_ADD_JOINED") = acRow("ACADD1").ToString.Trim() + " " + acRow("ACADD2").ToString.Trim + " " + acRow("ACADD3").ToString.Trim
                    dRow("ACNAME_HEADER") = acRow("ACNAME_HEADER")
                    dRow("BROKER") = acRow("BROKER")
                    dRow("BROKER_HEADER") = acRow("BROKER_HEADER") : dRow("PARTY_GSTIN") = acRow("PARTY_GSTIN")
                Next
                ' Column names are compared in upper case, so REFERENCE_REMARKS matches whatever
                ' its casing. That column is not copied as it is; it feeds REMARKS instead.
                For Each dc As DataColumn In DTBLE_LEDGER.Columns
                    Dim dcName As String = dc.ColumnName.ToUpper
                    Select Case dcName
                        Case "REFERENCE_REMARKS"
                            If DTROW(dc.ColumnName).ToString.Contains(vbCrLf) Then
                                ' Splitting on the CR alone leaves a leading LF on the second
                                ' part, which Trim removes. For "A" CRLF "b note", REMARKS becomes
                                ' "B NOTE". Text with no CRLF gives an empty remark.
                                dRow("REMARKS") = DTROW(dc.ColumnName).ToString.Split(vbCr)(1).Trim.ToUpper
                            Else
                                dRow("REMARKS") = ""
                            End If

                        Case Else
                            dRow(dc.ColumnName) = DTROW(dc.ColumnName)
                    End Select
                Next
				DTBle.Rows.Add(dRow)
			Next
		Catch ex As Exception
			' The error is logged under this method's name, and the Finally block still disposes
			' the helper tables before the partial table is returned.
			Exceptions(ex.Message, "PropulateLadgerReport")
		Finally
			dRow = Nothing
			dtAccount.Dispose() : dtCompanyHeaderDetails.Dispose()
		End Try
		Return DTBle
	End Function
	''' <summary>
	''' Loads one account by TrnasID, with left joins so that a missing broker or state still
	''' returns the account. A missing broker gives a single space in BROKER and BROKER_HEADER.
	''' Header keys join the name and the id padded to ten digits, so "ABC" with id 42 gives
	''' ABC_0000000042. On failure the empty table is returned.
	''' </summary>
	Private Function GetAccountData(ByVal pacid As Integer) As DataTable
		Dim dt As New DataTable
		Dim cmd As String = ""
		Try
			cmd = "SELECT accountmaster.AcName as ACNAME," &
			"accountmaster.AcFlatNo AS ACADD1, " &
			"TRIM(CONCAT(accountmaster.AcStreetRd,' ',accountmaster.AcOthers)) AS ACADD2, " &
			"TRIM(CONCAT(accountmaster.CityName,' ',UPPER(IFNULL(statemaster.StName,SPACE(1))))) AS ACADD3, " &
			"TRIM(CONCAT(accountmaster.AcPhone,' ',accountmaster.mobile)) AS ACPHONE, " &
			"accountmaster.AcPAN AS ACPAN,accountmaster.AcGSTTIN AS STIN," &
			"accountmaster.AcCSTTIN AS CTIN, " &
			"CAST(concat(accountmaster.AcName,'_',lpad(accountmaster.TrnasID,10,'0')) AS CHAR) as ACNAME_HEADER, " &
			"IFNULL(CAST(concat(br.AcName,'_',lpad(br.TrnasID,10,'0')) AS CHAR),SPACE(1)) as BROKER_HEADER, " &
			"IFNULL(br.AcName,SPACE(1)) as BROKER, " &
			"accountmaster.AcExiseNO as PARTY_GSTIN " &
			"FROM " &
			"accountmaster " &
			"LEFT OUTER JOIN accountmaster br ON (br.TrnasID=accountmaster.AcBrokerCode) " &
			"LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) " &
			"WHERE (accountmaster.TrnasID =@pacid);"
			Using DataAdapter As New MySqlDataAdapter(cmd, CONN)
				' The id is passed as a parameter rather than joined into the SQL text.
				DataAdapter.SelectCommand.Parameters.AddWithValue("@pacid", pacid)
				DataAdapter.Fill(dt)
			End Using
		Catch ex As Exception
			Exceptions(ex.Message, "GetAccountData")
		End Try
		Return dt
	End Function

	''' <summary>
	''' The counters must be set and oPrints created before any printing, because
	''' PrintLedgerDetailsWin reads and changes all three.
	''' </summary>
	Private Sub WinPrintData()
		' Set page counters
		nPrintPageCtr = 1
		nPageNo = 1
		oPrints = New MIVOTOR.SLPrint
		PrintHeaderWin()
		PrintLedgerDetailsWin()
		oPrints.PageEject()
		oPrints.DoPrint(1)
		MessageBox.Show("Printed......", "GARRETRA Message")
	End Sub
	''' <summary>
	''' Prints each grid row in a layout chosen by its TYPE, starting from row 1. It keeps page
	''' totals, a running grand total and the last balance, then ends with the grand total and
	''' closing balance lines.
	''' </summary>
	Private Sub PrintLedgerDetailsWin()
		Dim dCr, dDr, dTotCr, dTotDr As Double
		Dim dPageCr, dPageDr As Double
		dTotCr = 0 : dTotDr = 0 : dCr = 0 : dDr = 0
		Dim nBalance As Double = 0
		Dim sRemarks = ""
		With flx_ledger
			For i = 1 To .Rows.Count - 1
				' Picks the second line of the remarks cell, stepping past a remaining line feed
				' when there is one; a one-line remark prints nothing.
				If .Item(i, grdcol.ACC_REMARKS).ToString.Split(vbCrLf).Length > 1 Then
					If flx_ledger.Item(i, grdcol.ACC_REMARKS).ToString.Split(vbCrLf)(1).Split(vbLf).Length > 1 Then
						sRemarks = Alltrim(.Item(i, grdcol.ACC_REMARKS).ToString.Split(vbCrLf)(1).Split(vbLf)(1))
					Else
						sRemarks = Alltrim(.Item(i, grdcol.ACC_REMARKS).ToString.Split(vbCrLf)(1))
					End If

				Else
					sRemarks = ""
				End If

				' PGH rows advance an extra line so the next row starts below them. CGH rows are
				' indented four spaces. CST prints the cell text padded, while PST formats the
				' amounts to two decimals.
				If .Item(i, grdcol.TYPE) = "PGH" Then
					oPrints.printText(Padr(CStr(.Item(i, grdcol.VH_NO)), 100) + Space(5), oPrints.nLine, 1, True, 10)
					oPrints.nLine += 1
				ElseIf .Item(i, grdcol.TYPE) = "CGH" Then
					oPrints.printText(Space(4) + Padr(CStr(.Item(i, grdcol.VH_NO)), 100) + Space(5), oPrints.nLine, 1, True, 10)
				ElseIf .Item(i, grdcol.TYPE) = "CST" Then
					oPrints.printText(Padl(CStr(.Item(i, grdcol.VH_NO)), 30) + Space(26) + Padr(CStr(.Item(i, grdcol.DEBIT)), 12) + " " + Padr(CStr(.Item(i, grdcol.CREDIT)), 12) + " " + Padr(CStr(.Item(i, grdcol.BALANCE)), 12), oPrints.nLine, 1, False, 8)
				ElseIf .Item(i, grdcol.TYPE) = "PST" Then
					oPrints.printText(Padl(CStr(.Item(i, grdcol.VH_NO)), 30) + Space(22) + Str(.Item(i, grdcol.DEBIT), 12, 2) + " " + Str(.Item(i, grdcol.CREDIT), 12, 2) + " " + Str(.Item(i, grdcol.BALANCE), 12, 2), oPrints.nLine, 1, False, 8)

				Else

					' The company id is printed only when COMPANY_IDS_FOR_LEDGER_LOAD lists
					' several ids separated by commas; otherwise five spaces keep the columns
					' aligned. Only the first line of the account cell is used.
					oPrints.printText(IIf(COMPANY_IDS_FOR_LEDGER_LOAD.Contains(","), Str(Val(.Item(i, grdcol.CO_ID)), 5, 0), Space(5)) & Str(Val(.Item(i, grdcol.VH_NO)), 5, 0) & " " & .Item(i, grdcol.VH_DATE) & " " & Padr(Alltrim(.Item(i, grdcol.BILL_CHEQUE)), 10) & Padr(Alltrim(.Item(i, grdcol.ACCOUNT).ToString.Split(vbCrLf)(0)), 20) & Str(.Item(i, grdcol.DEBIT), 12, 2) & " " & Str(.Item(i, grdcol.CREDIT), 12, 2) & " " & Str(.Item(i, grdcol.BALANCE), 12, 2) & " " & sRemarks, oPrints.nLine, 1, False, 8)
					' Rows whose remarks contain OPENING are left out of dTotCr and dTotDr. They
					' still count in the grand total and the page totals below.
					If Not .Item(i, grdcol.ACC_REMARKS).ToString.Contains("OPENING") Then
						dTotCr = dTotCr + Val(.Item(i, grdcol.CREDIT))
						dTotDr = dTotDr + Val(.Item(i, grdcol.DEBIT))
					End If
					dCr = dCr + Val(.Item(i, grdcol.CREDIT))
					dDr = dDr + Val(.Item(i, grdcol.DEBIT))
					dPageCr = dPageCr + Val(.Item(i, grdcol.CREDIT))
					dPageDr = dPageDr + Val(.Item(i, grdcol.DEBIT))
					' nBalance keeps the balance of the last entry row, which becomes the closing
					' figure.
					nBalance = Val(.Item(i, grdcol.BALANCE))

				End If
				oPrints.nLine += 1
				' The counter starts at 1 but restarts at 0 after a break. So the first page
				' breaks after 45 rows and later pages after 46.
				nPrintPageCtr += 1
				' The page line shows the rows of this page only (dPageDr and dPageCr restart after
				' it). The header is printed again after every eject.
				If nPrintPageCtr > 45 Then
					oPrints.printText("TOTAL CREDIT & DEBIT IN THIS PAGE NO : " + Str(nPageNo, 5, 0) + Space(8) + Str(dPageDr, 12, 2) + " " + Str(dPageCr, 12, 2), oPrints.nLine, 1, True, 8)
					dPageDr = 0 : dPageCr = 0
					oPrints.nLine += 1
					nPageNo += 1
					nPrintPageCtr = 0
					oPrints.PageEject()
					oPrints.nLine = 1
					PrintHeaderWin()
				End If
			Next
		End With
		' The grand total uses dDr and dCr, which include opening rows, next to the last running
		' balance.
		oPrints.printText("GRAND TOTAL                                  " + Space(7) + Str(dDr, 12, 2) + " " + Str(dCr, 12, 2) + " " + Str(nBalance, 12, 2), oPrints.nLine, 1, True, 8)
		oPrints.nLine += 1
		' A negative closing balance is indented twelve more columns, moving it from under the
		' debit total toward the credit total.
		If nBalance < 0 Then
			oPrints.printText("CLOSING BALANCE C/D                          " + Space(19) + Str(nBalance, 12, 2), oPrints.nLine, 1, True, 8)
		Else
			oPrints.printText("CLOSING BALANCE C/D                          " + Space(7) + Str(nBalance, 12, 2), oPrints.nLine, 1, True, 8)

		End If
		oPrints.nLine += 1
	End Sub

End Class
