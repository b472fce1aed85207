' Validates and fills rows of the flx_entry bill grid. ValidateRow checks either one chosen field
' or the whole row against grid cells and the billmaster table, scoped by COMPANY_ID and MENU_TYPE
' over CONN; on failure it shows a message and moves focus to the offending cell. A voucher
' problem offers to restore the number through GenerateVoucher, while party, bill, amount and date
' problems are only reported. InsertNewRow validates the current row (unless called after a save),
' appends a row with defaults or values carried from the row above, and then calls GenerateVoucher
' so every new row gets a voucher.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Imports GARRETRA.Options
Imports RaldaDor.Services
Partial Public Class msretrnform
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Checks only the field named by datafield. It returns True when the check passes or when the
	''' user accepts a voucher restore (GenerateVoucher's result is not used). It returns False when
	''' a check fails, the user declines, or an exception is raised.
	''' </summary>
	Private Function ValidateRow(ByVal mrow As Integer, ByVal datafield As DFILEDS) As Boolean
		Dim MValid As Boolean = True
		Try
			With flx_entry
				Select Case datafield
					Case DFILEDS.VOUCHER
						' Val gives 0 for blank or non-numeric text, so an empty voucher cell
						' fails here.
						If Val(.GetDataDisplay(mrow, "VOUCHER")) = 0 Then
							If MessageBox.Show("Invalid Voucher Number." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
								Call GenerateVoucher(mrow)
							Else
								MValid = False
								.Focus()
								.Row = mrow
								.Col = .Cols("VOUCHER").Index
							End If
						Else
							' Duplicates are checked in two stages. A True from SearchVoucher
							' counts as a clash; otherwise billmaster is queried. The query
							' excludes the row's own BILLTRANSID, so an edited saved bill does not
							' clash with itself. A new row carries BILLTRANSID 0 from
							' InsertNewRow.
							If SearchVoucher(mrow) Then
								If MessageBox.Show("Voucher Number already referred." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
									Call GenerateVoucher(mrow)
								Else
									MValid = False
									.Focus()
									.Row = mrow
									.Col = .Cols("VOUCHER").Index
								End If
							Else
								' check if voucher already exist
								If Services.EntryExist("billmaster", "VoucherNo=" & Val(flx_entry.GetDataDisplay(mrow, "VOUCHER")).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " AND TrnasID<>" & Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID")).ToString, CONN, False) > 0 Then
									If MessageBox.Show("Duplicate Voucher Number. A purchase bill voucher with this reference already exist." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
										Call GenerateVoucher(mrow)
									Else
										MValid = False
										.Focus()
										.Row = mrow
										.Col = .Cols("VOUCHER").Index
									End If
								End If
							End If
						End If
					' A party needs both a non-blank name and a nonzero AL_AC_ID, so a typed name
					' with no resolved account still fails.
					Case DFILEDS.PARTY
						If .GetDataDisplay(mrow, "PARTY").Trim.Length = 0 Then
							MValid = False
							MessageBox.Show("Invalid Party Name.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							.Focus()
							.Row = mrow
							.Col = .Cols("PARTY").Index
						ElseIf Val(.GetDataDisplay(mrow, "AL_AC_ID")) = 0 Then
							MValid = False
							MessageBox.Show("Invalid Party Code.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							.Focus()
							.Row = mrow
							.Col = .Cols("PARTY").Index
						End If
					' The bill number lives in the DESIGN_IMG column. A duplicate is one already
					' in the grid (SearchBillNo) or one in billmaster for the same company, menu
					' type and party account (AcTrnasID) under a different TrnasID. The text is
					' passed through MySqlHelper.EscapeString because it is quoted inside the SQL
					' condition.
					Case DFILEDS.BILL
						If .GetDataDisplay(mrow, "DESIGN_IMG").Trim.Length = 0 Then
							MValid = False
							MessageBox.Show("Invalid Bill Number.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							.Focus()
							.Row = mrow
							.Col = .Cols("DESIGN_IMG").Index
						Else
							If SearchBillNo(mrow) Then
								MValid = False
								MessageBox.Show("Specified Bill Number already referred with this Party.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
								.Focus()
								.Row = mrow
								.Col = .Cols("DESIGN_IMG").Index
							Else
								' check if bill already exist
								If Services.EntryExist("billmaster", "Bill='" & MySqlHelper.EscapeString(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG")) & "' AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " AND AcTrnasID=" & Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")) & " AND TrnasID<>" & Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID")).ToString, CONN, False) > 0 Then
									MValid = False
									MessageBox.Show("Duplicate Bill Number. A purchase bill with this party already exist.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
									.Focus()
									.Row = mrow
									.Col = .Cols("DESIGN_IMG").Index
								End If
							End If
						End If
					Case DFILEDS.AMOUNT
						' Zero, negative and blank amounts all fail. Focus goes to the PARTY
						' column, not AMOUNT.
						If Val(.GetDataDisplay(mrow, "AMOUNT")) <= 0 Then
							MValid = False
							MessageBox.Show("Invalid Amount. Check EPT Column formula, if set.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							.Focus()
							.Row = mrow
							.Col = .Cols("PARTY").Index
						End If
					Case DFILEDS.BILLDATE
						' No message is shown here. On False only the focus moves to BILLDT.
						If validator.ValidateTrasactionDate(.GetDataDisplay(mrow, "BILLDT"), COMPANY_ID, CONN, MENU_TYPE, True, False, True) = False Then
							MValid = False
							.Focus()
							.Row = mrow
							.Col = .Cols("BILLDT").Index
						End If
				End Select
			End With
		Catch ex As Exception
			' Any exception makes the field invalid.
			MValid = False
			Call Exceptions(ex.Message, "ValidateRow")
		End Try
		Return MValid
	End Function

	''' <summary>
	''' Whole-row check in a fixed order: voucher, party name, party code, bill number, bill in
	''' grid, bill in billmaster, amount, date. The first failure ends the chain. If the voucher is
	''' restored through GenerateVoucher, the later checks are not run in that call and the result
	''' is True.
	''' </summary>
	Private Function ValidateRow(ByVal mrow As Integer) As Boolean
		Dim MValid As Boolean = True
		Try
			' Row 0 and below are rejected. This matches InsertNewRow, which treats a grid with a
			' single row as holding no data rows.
			If mrow <= 0 Then
				MValid = False
				Exit Try
			End If
			With flx_entry
				If Val(.GetDataDisplay(mrow, "VOUCHER")) = 0 Then
					If MessageBox.Show("Invalid Voucher Number." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
						Call GenerateVoucher(mrow)
					Else
						MValid = False
						.Focus()
						.Row = mrow
						.Col = .Cols("VOUCHER").Index
					End If
				Else
					If SearchVoucher(mrow) Then
						If MessageBox.Show("Voucher Number already referred." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
							Call GenerateVoucher(mrow)
						Else
							MValid = False
							.Focus()
							.Row = mrow
							.Col = .Cols("VOUCHER").Index
						End If
					Else
						' check if voucher already exist
						If Services.EntryExist("billmaster", "VoucherNo=" & Val(.GetDataDisplay(mrow, "VOUCHER")).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " AND TrnasID<>" & Val(.GetDataDisplay(mrow, "BILLTRANSID")).ToString, CONN, False) > 0 Then
							If MessageBox.Show("Duplicate Voucher Number. A purchase bill voucher with this reference already exist." & vbCrLf & "Do you want to restore with the valid one?", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
								Call GenerateVoucher(mrow)
							Else
								MValid = False
								.Focus()
								.Row = mrow
								.Col = .Cols("VOUCHER").Index
							End If
						ElseIf .GetDataDisplay(mrow, "PARTY").Trim.Length = 0 Then
							MValid = False
							MessageBox.Show("Invalid Party Name.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							.Focus()
							.Row = mrow
							.Col = .Cols("PARTY").Index
						ElseIf Val(.GetDataDisplay(mrow, "AL_AC_ID")) = 0 Then
							MValid = False
							MessageBox.Show("Invalid Party Code.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							.Focus()
							.Row = mrow
							.Col = .Cols("PARTY").Index
						ElseIf .GetDataDisplay(mrow, "DESIGN_IMG").Trim.Length = 0 Then
							MValid = False
							MessageBox.Show("Invalid Bill Number.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							.Focus()
							.Row = mrow
							.Col = .Cols("DESIGN_IMG").Index
						ElseIf SearchBillNo(mrow) Then
							MValid = False
							MessageBox.Show("Specified Bill Number already referred with this Party.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							.Focus()
							.Row = mrow
							.Col = .Cols("DESIGN_IMG").Index
						Else
							' check if bill already exist
							If Services.EntryExist("billmaster", "Bill='" & MySqlHelper.EscapeString(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG")) & "' AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " AND AcTrnasID=" & Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")) & " AND TrnasID<>" & Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID")).ToString, CONN, False) > 0 Then
								MValid = False
								MessageBox.Show("Duplicate Bill Number. A purchase bill with this party already exist.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
								.Focus()
								.Row = mrow
								.Col = .Cols("DESIGN_IMG").Index
							ElseIf Val(.GetDataDisplay(mrow, "AMOUNT")) <= 0 Then
								MValid = False
								MessageBox.Show("Invalid Amount. Check EPT Column formula, if set.", My.Application.Info.Title + " - Bill Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
								.Focus()
								.Row = mrow
								.Col = .Cols("PARTY").Index
							Else
								If validator.ValidateTrasactionDate(.GetDataDisplay(mrow, "BILLDT"), COMPANY_ID, CONN, MENU_TYPE, True, False, True) = False Then
									MValid = False
									.Focus()
									.Row = mrow
									.Col = .Cols("BILLDT").Index
								End If
							End If
						End If
					End If
				End If

			End With
		Catch ex As Exception
			' Unlike the field version, MValid is not cleared here. The result keeps whatever
			' value it had when the exception was raised.
			Call Exceptions(ex.Message, "ValidateRow")
		End Try
		Return MValid
	End Function
	''' <summary>
	''' Appends a bill row. When the grid has only its first row, a blank data row is added without
	''' validation. Otherwise the current row must pass ValidateRow first, unless aftersave is True,
	''' in which case validation is skipped. If validation fails, no row is added.
	''' </summary>
	Private Sub InsertNewRow(Optional ByVal aftersave As Boolean = False)
		Try
			With flx_entry
				Dim rowindex As Integer
				If .Rows.Count = 1 Then
					rowindex = .Rows.Add().Index
					' SRNO is the row index padded to three digits, e.g. row 7 gives "007". Row
					' 1000 gives "1000".
					.Item(rowindex, "SRNO") = rowindex.ToString("000")
					.Item(rowindex, "PARTY") = ""
					.Item(rowindex, "AL_AC_ID") = 0
					.Item(rowindex, "DESIGN_IMG") = ""
					' The default bill date is today as day/month/four-digit year text, which is
					' later read back as the BILLDT cell by ValidateRow.
					.Item(rowindex, "BILLDT") = Now.Date.ToString("dd/MM/yyyy")
					' BILLTRANSID 0 marks the row as unsaved, so the TrnasID<> condition in the
					' duplicate queries excludes no saved bill.
					.Item(rowindex, "BILLTRANSID") = 0
					.Item(rowindex, "TRNASID") = ""
					' The voucher is generated only after the other cells are set, so the new row
					' always has a VOUCHER value when GenerateVoucher succeeds.
					Call GenerateVoucher(rowindex)
					.Focus()
					.Row = rowindex
					.Col = .Cols("PARTY").Index
				Else
					If aftersave = False Then
						' check for validation of all fild before new row creation
						If ValidateRow(.Row) = True Then
							rowindex = .Rows.Add().Index
							.Item(rowindex, "SRNO") = rowindex.ToString("000")
							' Company options are loaded on every insertion and disposed when the
							' Using block ends. When CO_CARRY_DATA_PREV_ENT is "1", party, account
							' and date are copied from the row above. The bill number is built
							' from GetStringBillNo's text followed by GetNumeralBillNo's value
							' plus one.
							Using company_options As New GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
								If company_options.CO_CARRY_DATA_PREV_ENT = "1" Then
									.Item(rowindex, "PARTY") = .GetDataDisplay(rowindex - 1, "PARTY")
									.Item(rowindex, "AL_AC_ID") = .GetDataDisplay(rowindex - 1, "AL_AC_ID")
									.Item(rowindex, "DESIGN_IMG") = GetStringBillNo(.GetDataDisplay(rowindex - 1, "DESIGN_IMG")) & (GetNumeralBillNo(.GetDataDisplay(rowindex - 1, "DESIGN_IMG")) + 1).ToString      'Increase the bill no with +1 
									.Item(rowindex, "BILLDT") = .GetDataDisplay(rowindex - 1, "BILLDT")
								Else
									.Item(rowindex, "PARTY") = ""
									.Item(rowindex, "AL_AC_ID") = 0
									.Item(rowindex, "DESIGN_IMG") = ""
									.Item(rowindex, "BILLDT") = Now.Date.ToString("dd/MM/yyyy")
								End If
							End Using
							.Item(rowindex, "BILLTRANSID") = 0
							.Item(rowindex, "TRNASID") = ""
							Call GenerateVoucher(rowindex)
							.Focus()
							.Row = rowindex
							.Col = .Cols("PARTY").Index
						End If
					Else
						' Same as the validated branch but without the ValidateRow gate, for use
						' after a save has already checked the rows.
						rowindex = .Rows.Add().Index
						.Item(rowindex, "SRNO") = rowindex.ToString("000")
						Using company_options As New GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
							If company_options.CO_CARRY_DATA_PREV_ENT = "1" Then
								.Item(rowindex, "PARTY") = .GetDataDisplay(rowindex - 1, "PARTY")
								.Item(rowindex, "AL_AC_ID") = .GetDataDisplay(rowindex - 1, "AL_AC_ID")
								.Item(rowindex, "DESIGN_IMG") = GetStringBillNo(.GetDataDisplay(rowindex - 1, "DESIGN_IMG")) & (GetNumeralBillNo(.GetDataDisplay(rowindex - 1, "DESIGN_IMG")) + 1).ToString      'Increase the bill no with +1 
								.Item(rowindex, "BILLDT") = .GetDataDisplay(rowindex - 1, "BILLDT")
							Else
								.Item(rowindex, "PARTY") = ""
								.Item(rowindex, "AL_AC_ID") = 0
								.Item(rowindex, "DESIGN_IMG") = ""
								.Item(rowindex, "BILLDT") = Now.Date.ToString("dd/MM/yyyy")
							End If
						End Using
						.Item(rowindex, "BILLTRANSID") = 0
						.Item(rowindex, "TRNASID") = ""
						Call GenerateVoucher(rowindex)
						.Focus()
						.Row = rowindex
						.Col = .Cols("PARTY").Index
					End If
				End If
			End With
		Catch ex As Exception
			Call Exceptions(ex.Message, "InsertNewRow")
		Finally
			' Focus returns to the grid even if the insertion raised an exception.
			flx_entry.Focus()
		End Try
	End Sub
	''' <summary>
	''' Assigns a voucher to a row. If the row's DESIGN_ID is blank or 0, the number comes from
	''' Services.GetMaxNo over billmaster VoucherNo for this company and menu type. Otherwise
	''' DESIGN_ID is reused, e.g. DESIGN_ID "15" puts 15 back into VOUCHER. DESIGN_ID therefore
	''' keeps the first number given to the row, and a later "restore" on that row returns the same
	''' number without querying again.
	''' </summary>
	Private Function GenerateVoucher(ByVal mrow As Integer) As Boolean
		Dim MValid As Boolean = False
		Dim voucher_no As Long = 0
		Try
			With flx_entry
				If Val(.GetDataDisplay(mrow, "DESIGN_ID")) = 0 Then
					voucher_no = Services.GetMaxNo("billmaster", "VoucherNo", "CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString, CONN)
				Else
					voucher_no = CLng(Val(.GetDataDisplay(mrow, "DESIGN_ID")))
				End If
				' A zero or negative number leaves both cells unchanged and returns False. Only a
				' positive number is written to VOUCHER and DESIGN_ID.
				If voucher_no > 0 Then
					MValid = True
					.Item(mrow, "VOUCHER") = voucher_no
					.Item(mrow, "DESIGN_ID") = voucher_no
				End If
			End With
		Catch ex As Exception
			' A failed query or conversion returns False and leaves the row's voucher cells as
			' they were.
			MValid = False
			Call Exceptions(ex.Message, "GenerateVoucher")
		End Try
		Return MValid
	End Function
End Class
