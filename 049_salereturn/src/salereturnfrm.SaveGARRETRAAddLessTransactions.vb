' Posts the add/less rows of a sale-return bill to the accounts and resets the form for the next
' bill. SaveGARRETRAAddLessTransactions reads the source entry's clearing data once, then walks
' the add/less grid and makes one posting call for each ticked row that has a transaction. The
' account used and some flags depend on the row's behaviour and the RCM check box.
' PrepareToNewBill clears the entry and add/less grids, totals and bill fields. It can keep the
' current party when asked.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class salereturnfrm
	Inherits System.Windows.Forms.Form

	'Multiple Call of Execute Purpose Purpose Aug 18, 2017

	''' <summary>
	''' Posts every ticked add/less row of the bill to the accounts. Returns False if any row
	''' fails to post or any step throws.
	''' </summary>
	Private Function SaveGARRETRAAddLessTransactions(ByVal mBillMasterID As Int32) As Boolean
		' Success is overwritten by each posting call, so it only reflects the last row; AllPosted
		' remembers any earlier failure.
		Dim Success As Boolean = True
		Dim AllPosted As Boolean = True

		Dim GARRETRAForAddLess() As String
		Dim REVERSE_CHARGE_TAX_ACID As Long = 0

		Try

			' When account posting is off, nothing is posted and True is returned; the Finally
			' block still resets the cursor.
			If AC_POSTING = "NO" Then
				Success = True
				Return Success
			End If

			Me.Cursor = Cursors.WaitCursor

			' GET GARRETRA DETAILS OF SOURCE ENTRY
			GARRETRAForAddLess = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(";")

			' GARRETRAForAddLess must hold at least three ';'-separated parts, with part 0 a date.
			' Fewer parts or an unparseable date throw, and the method returns False.
			With flx_AddLess
				Dim ObjFlxGCheck As C1.Win.C1FlexGrid.CheckEnum
				' Row 0 is the header, so data starts at row 1; rows whose TransID reads as zero
				' or non-numeric (Val gives 0) are skipped.
				For I As Integer = 1 To .Rows.Count - 1
					If Val(.Item(I, flxALCols.TransID)) > 0 Then
						ObjFlxGCheck = .GetCellCheck(I, flxALCols.PostInAC)
						' Only rows ticked in the PostInAC column are posted; an unticked row
						' leaves Success and AllPosted unchanged.
						If ObjFlxGCheck = C1.Win.C1FlexGrid.CheckEnum.Checked Then

							' The behaviour text is upper-cased before matching, so "vat" and
							' "VAT" take the same branch.
							Select Case .Item(I, flxALCols.Behavior).ToString().ToUpper()
								Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "TCS"

									If .GetDataDisplay(I, flxALCols.CalWithBill) = "0" Then  ' CAL WITH NEXT IS FALSE
										' Both CalWithBill branches in this case pass the same
										' arguments, so the flag does not change what is posted
										' for these behaviours.
										Success = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, txt_Account.Tag, _
										CInt(.Item(I, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(.Item(I, flxALCols.ALAmount)), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), _
										0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, GARRETRAForAddLess(2), _UserID, GARRETRAForAddLess(1), Date.Parse(GARRETRAForAddLess(0)), "0", CInt(.Item(I, flxALCols.TransID)), CDbl(.Item(I, flxALCols.RateAmount)), CDbl(.Item(I, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING,
										IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", "", "0", Nothing, False, 0)
									Else ' CAL WITH NEXT IS TRUE
										Success = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, txt_Account.Tag, _
										CInt(.Item(I, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(.Item(I, flxALCols.ALAmount)), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), _
										0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, GARRETRAForAddLess(2), _UserID, GARRETRAForAddLess(1), Date.Parse(GARRETRAForAddLess(0)), "0", CInt(.Item(I, flxALCols.TransID)), CDbl(.Item(I, flxALCols.RateAmount)), CDbl(.Item(I, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING,
										IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", "", "0", Nothing, False, 0)
									End If

								' These three behaviours can be redirected to the reverse-charge
								' account when the RCM box is ticked.
								Case "IGST", "SGST", "CGST"
									If RcmCheckBox.Checked Then
										' The reverse-charge account ID is looked up again for
										' every RCM row, not once per bill.
										REVERSE_CHARGE_TAX_ACID = _ComnFunc.GetReverseChargeAccountID(conn)
										' RCM

										If .GetDataDisplay(I, flxALCols.CalWithBill) = "0" Then  ' CAL WITH NEXT IS FALSE

											' RCM postings go to the reverse-charge account
											' instead of the party in txt_Account.Tag, use "RCM of
											' Sales Return" as narration, pass True for the flag
											' after _AcYear, and always pass False/0 for the
											' single-account arguments whatever
											' SINGLE_ACCOUNT_POSTING holds.
											Success = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, REVERSE_CHARGE_TAX_ACID, _
											CInt(.Item(I, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(.Item(I, flxALCols.ALAmount)), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), _
											0, 0, 0, "RCM of Sales Return " & txt_Bill.Text, GARRETRAForAddLess(2), _UserID, GARRETRAForAddLess(1), Date.Parse(GARRETRAForAddLess(0)), "0", CInt(.Item(I, flxALCols.TransID)), CDbl(.Item(I, flxALCols.RateAmount)), CDbl(.Item(I, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, False, 0,
											False, 0, "", "BILL", "", "", "0", Nothing, False, 0)

										Else ' CAL WITH NEXT IS TRUE

											Success = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, REVERSE_CHARGE_TAX_ACID, _
											CInt(.Item(I, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(.Item(I, flxALCols.ALAmount)), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), _
											0, 0, 0, "RCM of Sales Return " & txt_Bill.Text, GARRETRAForAddLess(2), _UserID, GARRETRAForAddLess(1), Date.Parse(GARRETRAForAddLess(0)), "0", CInt(.Item(I, flxALCols.TransID)), CDbl(.Item(I, flxALCols.RateAmount)), CDbl(.Item(I, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, False, 0,
											False, 0, "", "BILL", "", "", "0", Nothing, False, 0)

										End If
									Else
										' NO RCM 
										If .GetDataDisplay(I, flxALCols.CalWithBill) = "0" Then  ' CAL WITH NEXT IS FALSE

											' Without RCM this branch posts to the party with the
											' single-account arguments forced to False/0. The
											' CalWithBill branch below passes
											' SINGLE_ACCOUNT_POSTING instead.
											Success = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, txt_Account.Tag, _
											CInt(.Item(I, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(.Item(I, flxALCols.ALAmount)), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), _
											0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, GARRETRAForAddLess(2), _UserID, GARRETRAForAddLess(1), Date.Parse(GARRETRAForAddLess(0)), "0", CInt(.Item(I, flxALCols.TransID)), CDbl(.Item(I, flxALCols.RateAmount)), CDbl(.Item(I, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, False, 0,
											False, 0, "", "BILL", "", "", "0", Nothing, False, 0)

										Else ' CAL WITH NEXT IS TRUE

											Success = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, txt_Account.Tag, _
											CInt(.Item(I, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(.Item(I, flxALCols.ALAmount)), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), _
											0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, GARRETRAForAddLess(2), _UserID, GARRETRAForAddLess(1), Date.Parse(GARRETRAForAddLess(0)), "0", CInt(.Item(I, flxALCols.TransID)), CDbl(.Item(I, flxALCols.RateAmount)), CDbl(.Item(I, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING,
											IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", "", "0", Nothing, False, 0)

										End If
									End If

								' Any behaviour not listed above, including an empty one, lands
								' here. These postings differ from the listed tax behaviours by
								' passing True for the flag after _AcYear.
								Case Else ' Default Behavior 

									If .GetDataDisplay(I, flxALCols.CalWithBill) = "0" Then  ' CAL WITH NEXT IS FALSE

										Success = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, txt_Account.Tag, _
										CInt(.Item(I, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(.Item(I, flxALCols.ALAmount)), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), _
										0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, GARRETRAForAddLess(2), _UserID, GARRETRAForAddLess(1), Date.Parse(GARRETRAForAddLess(0)), "0", CInt(.Item(I, flxALCols.TransID)), CDbl(.Item(I, flxALCols.RateAmount)), CDbl(.Item(I, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, False, 0,
										False, 0, "", "BILL", "", "", "0", Nothing, False, 0)

									Else ' CAL WITH NEXT IS TRUE

										Success = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, txt_Account.Tag, _
										CInt(.Item(I, flxALCols.ACTransID)), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(.Item(I, flxALCols.ALAmount)), CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), _
										0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, GARRETRAForAddLess(2), _UserID, GARRETRAForAddLess(1), Date.Parse(GARRETRAForAddLess(0)), "0", CInt(.Item(I, flxALCols.TransID)), CDbl(.Item(I, flxALCols.RateAmount)), CDbl(.Item(I, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING,
										IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", "", "0", Nothing, False, 0)
									End If

							End Select
							' Example: row 1 fails and row 2 succeeds, leaving Success True;
							' AllPosted stays False, so the method still returns False.
							If Not Success Then AllPosted = False

						End If
					End If
				Next
			End With

		Catch ex As Exception
			' A throw, such as a bad date or too few clearing parts, stops posting at that row.
			' Rows already posted are not undone by this method.
			Success = False
			Exceptions(ex.Message, "SaveGARRETRAAddLessTransactions")
		Finally
			Me.Cursor = Cursors.Default
		End Try
		' The result is True only when no row failed and nothing threw.
		Return Success AndAlso AllPosted
	End Function


	''' <summary>
	''' Passing True keeps the current party, its misc-grid rows 0 to 4 and the discount percentage,
	''' so several bills can be entered for one party. False clears them too.
	''' </summary>
	Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean)
		Try
			_LOAD_FRM_LEDGER = False

			NET_AMOUNT = 0
			ACTUAL_NET_AMOUNT = 0
			lbl_NetAmount.Text = "Amount : 0.00"
			LBL_TDSLESSAMT.Text = "After TDS : 0.00"
			' RCM is unticked so the next bill's GST rows post to the party unless the user ticks
			' it again.
			RcmCheckBox.Checked = False
			cmb_invtype.SelectedIndex = 0
			btnEData.Visible = False

			If prepeatParty = False Then

				txt_Account.Clear()
				txt_Account.Tag = 0
				_DISC_PERC = 0.0
				flx_Misc_Defalt.Item(0, 1) = ""
				flx_Misc_Defalt.Item(1, 1) = ""
				flx_Misc_Defalt.Item(2, 1) = 0
				flx_Misc_Defalt.Item(3, 1) = 0
				flx_Misc_Defalt.Item(4, 1) = ""
				flx_Misc_Defalt.Rows(4).UserData = 0
				flx_Misc_Defalt.Rows(0).UserData = 0
			End If
			' Misc row 5 is cleared whether or not the party is kept.
			flx_Misc_Defalt.Item(5, 1) = ""
			txt_Bill.Tag = 0
			txt_Challan.Clear()
			' Setting the row count to 1 drops every data row but keeps the header.
			flx_Entry.Rows.Count = 1

			flx_AddLess.Rows.Count = 1
			Dim k As Integer
			' Totals grids are cleared cell by cell across row 0, leaving their column layout
			' intact.
			For k = 0 To flx_ETotals.Cols.Count - 1
				flx_ETotals.Item(0, k) = ""
			Next
			For k = 0 To flx_AlTotal.Cols.Count - 1
				flx_AlTotal.Item(0, k) = ""
			Next

			SetMiscInfoGrd()
			AutoGenerations()
			RefreshAllData(EumRefresh.ItemList)
			RefreshExistedBills()
			' Two rows gives the header plus one blank data row ready for input.
			flx_Entry.Rows.Count = 2

			flx_AddLess.Rows.Count = 2
			btn_Save.Text = "&Save [Ctrl+S]"
			btn_Close.Text = "&Close [F9]"
			FirstRun_for_textChange_AccountList = False
			txt_sbill.Clear()
			txt_sbill.Tag = ""
			lbl_sbill.Tag = 0
			txt_totrg.Text = Format(0, COMPANY_DESIMALS_FORMAT)
			txt_totrg.Tag = 0
			TXT_TARIF.Text = ""
			' Leaving edit mode means the next save is handled as a new bill.
			EditMode = False
			' The reference date is copied from the bill date only after AutoGenerations has run.
			TXT_REFDT.Text = txtmsk_Date.Text
			txt_Account.Select()
			txt_Account.Focus()
		Catch ex As Exception
			' Errors are reported through Exceptions and swallowed, so the form may be only partly
			' reset.
			Exceptions(ex.Message, "PrepareToNewBill")
		End Try
	End Sub


End Class
