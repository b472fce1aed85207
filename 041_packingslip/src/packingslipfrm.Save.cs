/*
 * Handles saving and updating a packing-slip bill on the form. The Save button handler first runs
 * the field validators through ValidateEntries and checks Add/Less rates with CheckALRates. It
 * then takes one of two paths, chosen by the button's caption: insert the master row, or update an
 * existing one. Either path then writes the item transactions and recomputes the cleared flag of
 * the referenced purchase bills in CheckClrearance. SaveInBillMaster builds the master record from
 * form fields and grids, using GetBrokerID, GetNumeralBillNo and GetGrossAmt for derived values.
 * Validation results travel through ErrProvdr error strings, not return values.
 */
namespace packingslip
{
	public partial class packingslipfrm : global::System.Windows.Forms.Form
	{

		/// <summary>
		/// add/less的金额判断。金额如果不为0，表示该行项目存在，值为0，存在问题。
		/// </summary>
		private global::System.Int32 CheckALRates()
		{
			// Returns the grid row index of the first Add/Less row with a transaction id but no
			// positive rate or amount, or 0 when every row passes. Row 0 is never checked, so 0
			// can safely mean "no problem"; it is also what an exception leaves behind.
			global::System.Int32 InvalidRow = 0;
			try
			{
				this.Cursor = global::System.Windows.Forms.Cursors.WaitCursor;
				var addLessGrid = flx_AddLess;
				var loopTo = addLessGrid.Rows.Count - 1;
				// Starts at 1 to skip row 0 of the grid; a grid with only that row runs no
				// iterations and returns 0.
				for (var i = 1; i <= loopTo; i++)
				{
					// Val yields 0 for blank or non-numeric cells, so rows with no transaction
					// selected are ignored rather than flagged.
					if (global::Microsoft.VisualBasic.Conversion.Val(addLessGrid[i, flxALCols.TransID]) > 0d)
					{
						// A rate of 0 or a negative value counts as missing; for example TransID 7
						// with RateAmount "" gives Val 0, so that row is reported.
						if (global::Microsoft.VisualBasic.Conversion.Val(addLessGrid[i, flxALCols.RateAmount]) <= 0d)
						{
							global::System.Windows.Forms.MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", packingslip.My.MyProject.Application.Info.Title, global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Exclamation);
							// Only the first bad row is reported and the loop stops, so the user
							// sees a single message box.
							InvalidRow = i;
							break;
						}
					}
				}

			}
			catch (global::System.Exception _ex)
			{
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(_ex);
				var ex = _ex;
				Exceptions(ex.Message, "CheckALRates");
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			finally
			{
				this.Cursor = global::System.Windows.Forms.Cursors.Default;
			}

			return InvalidRow;
		}
		/// <summary>
		/// 表单验证
		/// </summary>
		private bool ValidateEntries()
		{
			// Starts as true, but each branch below overwrites it, so the result depends only on
			// the error texts and the entry grid.
			bool ValidateEntriesRet = true;
			try
			{
				// The Validating handlers are called directly with null event args only for their
				// side effect of setting or clearing ErrProvdr messages, which are read back
				// below. They must therefore run before the GetError checks.
				txt_MainAc_Validating(txt_MainAc, null);
				txt_MainAc_Validating(txt_Account, null);
				txt_Bill_Validating(txt_Bill, null);
				txtmsk_Date_Validating(txtmsk_Date, null);
				txt_VucherNo_Validating(txt_VucherNo, null);
				// The checks run in order and stop at the first control whose error text is
				// non-empty. Only the text's presence matters, not its wording.
				if (global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(ErrProvdr.GetError(txt_Account), "", false) != 0)
				{
					ValidateEntriesRet = false;
				}
				else if (global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(ErrProvdr.GetError(txt_Bill), "", false) != 0)
				{
					ValidateEntriesRet = false;
				}
				else if (global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(ErrProvdr.GetError(txtmsk_Date), "", false) != 0)
				{
					ValidateEntriesRet = false;
				}
				else if (global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(ErrProvdr.GetError(txt_VucherNo), "", false) != 0)
				{
					ValidateEntriesRet = false;
				}
				else if (flx_Entry.Rows.Count <= 1)
				{
					// One row or fewer means the entry grid holds no item lines beyond row 0, so a
					// bill with no items is refused.
					ValidateEntriesRet = false;
				}
				else
				{
					ValidateEntriesRet = true;
				}
			}
			catch (global::System.Exception _ex)
			{
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(_ex);
				var ex = _ex;
				ValidateEntriesRet = false;
				Exceptions(ex.Message, "ValidateEntries");
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}

			return ValidateEntriesRet;
		}
		/// <summary>
		/// 保存或更新Save/Update
		/// </summary>
		private void btn_Save_Click(object sender, global::System.EventArgs e)
		{
			try
			{
				// The wait cursor and disabled buttons are restored in the finally block, which
				// also runs on every early return below.
				this.Cursor = global::System.Windows.Forms.Cursors.WaitCursor;
				// Party account validations
				if (ValidateEntries() == false)
				{
					global::System.Windows.Forms.MessageBox.Show("Invalid entries found. Check the entries, including Item details.", packingslip.My.MyProject.Application.Info.Title, global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Exclamation);
					return;
				}
				// Disabling Save and Close here blocks a second click or closing the form while
				// the database writes are in progress.
				btn_Save.Enabled = false;
				btn_Close.Enabled = false;
				// Check Add/Less
				global::System.Int32 InvalidRow = CheckALRates();
				// A positive value is the offending Add/Less row. The grid's cursor is moved to
				// that row's RateAmount cell so the user can correct it, and nothing is saved.
				if (InvalidRow > 0)
				{
					flx_AddLess.Row = InvalidRow;
					flx_AddLess.Col = flxALCols.RateAmount;
					return;
				}
				// When SchemaDataTable already holds a table, it is reloaded from the ctrans
				// schema on the current connection before the save proceeds.
				if (SchemaDataTable is object)
				{
					var ds = new global::System.Data.DataSet();
					ds = Services.GetSchema("ctrans", Services.GetConnectedDatabaseName, conn);
					SchemaDataTable = ds.Tables[0];
				}

				// save
				if (global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(btn_Save.Text, "&Save [Ctrl+S]", false) == 0)
				{
					// The exact caption "&Save [Ctrl+S]" selects the insert path; any other
					// caption is treated as an update of the bill whose id is held in
					// txt_Bill.Tag.
					ShowProcess(true, "Saving. Please wait..");
					// SaveInBillMaster returns the new bill's TrnasID, or 0 on failure. That id is
					// passed on so the transactions, printing and clearance all refer to the same
					// master row.
					var tmpBillMID = SaveInBillMaster(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(txt_Account.Tag), global::Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(this.Tag));
					if (tmpBillMID > 0)
					{
						if (SaveBillTransactions(tmpBillMID))
						{
							// Clearance runs only after the transactions are written, because its
							// query sums quantities from ctrans rows that include this bill's
							// lines.
							CheckClrearance();
							PrintCall(tmpBillMID, true);
							// Update the Lister
							RefreshAllData(EumRefresh.ItemList);
							// The voucher reservation held for this menu type and serial is
							// released only after a successful save. The form is then reset for a
							// new bill, reusing the party account when REPEAT_PARTY_ACCOUNT allows
							// it.
							Services.ReleaseVoucherReservation(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(this.Tag), _DSerial, conn);
							PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
						}
						else
						{
							Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions");
							// If the transactions fail after the master row was inserted, the form
							// closes without releasing the voucher reservation.
							Close();
						}
					}
					else
					{
						Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster");
						Close();
					}
				}

				// update
				else
				{
					ShowProcess(true, "Updating. Please wait..");
					// The update path reuses the existing TrnasID from txt_Bill.Tag for both the
					// master update and the transaction rewrite.
					if (UpdateBillMaster(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(txt_Bill.Tag)))
					{
						if (SaveBillTransactions(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(txt_Bill.Tag)))
						{
							CheckClrearance();
							// Update the Lister
							RefreshAllData(EumRefresh.ItemList);
							// A null action is turned into "" and falls to the default case, so
							// the form closes unless next or previous navigation was requested.
							switch (BILL_MOVE_SELECTED_ACTION ?? "")
							{
								case "MOVE_NEXT":
									{
										MoveNext();
										break;
									}

								case "MOVE_PREVIOUS":
									{
										MovePrevious();
										break;
									}

								default:
									{
										Close();
										break;
									}
							}
						}
						else
						{
							Exceptions("Could not Update Bill Transactions.", "SaveBillTransactions");
							Close();
						}
					}
					else
					{
						Exceptions("Could not Update Bill Master.", "SaveInBillMaster");
						Close();
					}
				}
			}
			catch (global::System.Exception _ex)
			{
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(_ex);
				var ex = _ex;
				Exceptions(ex.Message, "Save/UpdateCLK");
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			finally
			{
				// Runs on success, validation failure, early return and exception alike, so the
				// buttons and the progress display are always restored.
				btn_Save.Enabled = true;
				btn_Close.Enabled = true;
				ShowProcess(false, "");
				this.Cursor = global::System.Windows.Forms.Cursors.Default;
			}
		}
		/// <summary>
		/// 检查并更新发票的付清状态
		/// </summary>
		private void CheckClrearance()
		{
			// Collects the distinct PUR_BILL_ID values of the entry lines. It then sets each
			// referenced bill's takacleared flag to '1' when all of its inward quantity has been
			// issued, and to '0' when some remains.
			var aryLstchid = new global::System.Collections.ArrayList();
			string qry = "";
			string strbillid = "";
			System.Data.DataTable dt = new System.Data.DataTable();
			try
			{
				// Clearance is recomputed only when a reference account is set; otherwise no bill
				// is touched.
				if (REFERENCE_ACCOUNT > 0)
				{
					var entryGrid = flx_Entry;
					var loopTo = entryGrid.Rows.Count - 1;
					for (int i = 1; i <= loopTo; i++)
					{
						// Lines with a blank DESC1 are treated as empty rows and skipped.
						if (entryGrid.GetDataDisplay(i, "DESC1").Trim().Length > 0)
						{
							// Searchbillid keeps each bill id once. For example, lines referencing
							// 12, 15 and 12 build aryLstchid {12, 15} and strbillid "12,15,".
							if ((Searchbillid((int)global::System.Math.Round(global::Microsoft.VisualBasic.Conversion.Val(entryGrid.GetDataDisplay(i, "PUR_BILL_ID"))), aryLstchid) == false))
							{
								aryLstchid.Add(global::Microsoft.VisualBasic.Conversion.Val(entryGrid.GetDataDisplay(i, "PUR_BILL_ID")));
								strbillid = strbillid + ((long)global::System.Math.Round(global::Microsoft.VisualBasic.Conversion.Val(entryGrid.GetDataDisplay(i, "PUR_BILL_ID")))).ToString() + ",";
							}
						}
					}

					if (aryLstchid.Count > 0)
					{
						if (strbillid.Contains(","))
							strbillid = global::Microsoft.VisualBasic.Strings.Mid(strbillid, 1, strbillid.Length - 1);

						// The trailing comma is removed first, so strbillid becomes "12,15" and
						// can be placed directly inside the SQL IN lists.
						if (strbillid.Trim().Length > 0)
						{
							// The inner union adds ctrans quantities keyed by billtransid as
							// inward and quantities keyed by pur_bill_id as outward, and the outer
							// query groups by id. For example, bill 12 with 100 in and 60 out
							// gives a balance of 40, and bill 15 with 50 in and 50 out gives 0.
							qry = "select id as in_id, (sum(inw_qty)-sum(out_qty)) as balance from (select `ctrans`.billtransid as id,(sum(`ctrans`.qty)) as inw_qty," + " 0 as out_qty from ctrans where (`ctrans`.billtransid in (" + strbillid + "))  group by `ctrans`.billtransid" + " union all " + "select `ctrans`.`pur_bill_id` as id," + " 0 as inw_qty,(sum(`ctrans`.qty)) as out_qty from ctrans where (`ctrans`.`pur_bill_id` in (" + strbillid + "))  group by `ctrans`.pur_bill_id )" + " outward group by id;";
							using (var adap = new global::MySql.Data.MySqlClient.MySqlDataAdapter(qry, conn))
							{
								adap.Fill(dt);
							}
							// Only ids that appear in either branch of the query come back as
							// rows, so a bill with no ctrans rows at all gets no update.
							foreach (System.Data.DataRow r in dt.Rows)
							{
								// A positive balance (40 for bill 12) sets takacleared to '0'. A
								// balance of zero or less (bill 15) sets it to '1'.
								if (global::Microsoft.VisualBasic.Conversion.Val(r["balance"]) > 0d)
									qry = "update billmaster set takacleared='0' where (trnasid=" + r["in_id"] + "); commit;";
								else
								{
									qry = "update billmaster set takacleared='1' where (trnasid=" + r["in_id"] + "); commit;";
								}

								Services.ExecuteQuery(qry, true, conn);
							}
						}
					}
				}
			}
			catch (global::System.Exception _ex)
			{
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(_ex);
				var ex = _ex;
				Exceptions(ex.Message, "CheckClrearance");
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			finally
			{
				dt.Dispose();
				aryLstchid = null;
			}
		}
		/// <summary>
		/// 查找是否存在发票
		/// </summary>
		/// <param name="aryLstchid">aryLstchid</param>
		private bool Searchbillid(int chid, global::System.Collections.ArrayList aryLstchid)
		{
			bool SearchbillidRet = default;
			try
			{
				// Linear scan that returns true at the first element whose Val equals chid. It
				// returns false for an empty list or when no element matches.
				var loopTo = aryLstchid.Count - 1;
				for (int i = 0, loopTo1 = loopTo; i <= loopTo1; i++)
				{
					// The list stores the doubles returned by Val, while chid is the rounded
					// integer, so 12.0 in the list matches a chid of 12.
					if (global::Microsoft.VisualBasic.Conversion.Val(aryLstchid[i]) == chid)
					{
						SearchbillidRet = true;
						break;
					}
				}
			}
			catch (global::System.Exception _ex)
			{
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(_ex);
				var ex = _ex;
				Exceptions(ex.Message, "Searchbillid");
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}

			return SearchbillidRet;
		}
		/// <summary>
		/// 出厂编号
		/// </summary>
		private void txt_VucherNo_Validating(object sender, global::System.ComponentModel.CancelEventArgs e)
		{
			// Sets exactly one error message or clears it. ValidateEntries reads that message
			// through ErrProvdr.GetError.
			if (txt_VucherNo.Text.Length == 0)
			{
				ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." + global::System.Environment.NewLine + "Voucher Number should be provided.");
			}
			else if (global::Microsoft.VisualBasic.Conversion.Val(txt_VucherNo.Text) == 0d)
			{
				// Val reads leading digits only, so "abc" and "0" both give 0 and are rejected,
				// while "12abc" is read as 12.
				ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." + global::System.Environment.NewLine + "Voucher Number should be a valid numeral Greater than Zero.");
			}
			else if (Services.EntryExist("billmaster", "VoucherNo=" + global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(global::Microsoft.VisualBasic.Conversion.Val(txt_VucherNo.Text)) + " AND CoID=" + global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(_CompanyID) + " AND MenuType=" + global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(_mnuType) + " AND TrnasID<>" + global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(global::Microsoft.VisualBasic.Conversion.Val(txt_Bill.Tag)), conn, false) != 0)
			{
				// Looks for another billmaster row with the same voucher number, company and menu
				// type. The current TrnasID is excluded so that an update does not clash with
				// itself; a new bill whose Tag is empty gives Val 0.
				ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." + global::System.Environment.NewLine + "A Voucher, with this number already exist.");
			}

			else
			{
				// Clearing the error with "" is what lets ValidateEntries pass this field.
				ErrProvdr.SetError(txt_VucherNo, "");
			}
		}

		/// <summary>
		/// Retrun the Broker transaction Id
		/// </summary>
		/// <param name="BrokerName"></param>
		/// <returns></returns>
		private int GetBrokerID(string BrokerName)
		{
			int GetBrokerIDRet = default;
			string[] strarr;
			// The service returns a ';'-separated string, and only the first field is used as the
			// id. This call sits outside the try, so its exceptions reach the caller.
			strarr = Services.GetBrokerTransactionID(BrokerName, global::Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(txt_Account.Tag), conn).Split(';');
			try
			{
				// If the first field cannot be converted, the error is reported and the method
				// returns 0.
				GetBrokerIDRet = global::Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(global::Microsoft.VisualBasic.Conversion.Int(strarr[0]));
			}
			catch (global::System.Exception _ex)
			{
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(_ex);
				var ex = _ex;
				Exceptions(ex.Message, "GetBrokerID");
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}

			return GetBrokerIDRet;
		}


		/// <summary>
		/// 保存发票主表Save in BillMaster
		/// </summary>
		/// <param name="mAccountID">主账目</param>
		/// <param name="mnuTypeAcID">发票类型</param>
		/// <returns>单据ID</returns>
		private int SaveInBillMaster(int mAccountID, int mnuTypeAcID)
		{
			// Returns the new TrnasID on success and 0 on any exception; btn_Save_Click treats 0
			// as failure.
			int SaveInBillMasterRet = 0;
			try
			{
				this.Cursor = global::System.Windows.Forms.Cursors.WaitCursor;
				ShowProcess(true, "Saving Master...");
				using (global::MySql.Data.MySqlClient.MySqlCommand cmd = new global::MySql.Data.MySqlClient.MySqlCommand("Insert_Bill_Master", conn))
				{
					cmd.CommandType = global::System.Data.CommandType.StoredProcedure;
					// **** Master
					_BrokerCode = GetBrokerID(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc_Defalt[0, 1]));
					// The id obtained from GetMaxNo is both sent as pTrnasID and returned, so the
					// caller's transactions use the same key.
					SaveInBillMasterRet = (int)Services.GetMaxNo("billmaster", "TrnasID", "", conn);
					cmd.Parameters.AddWithValue("pTrnasID", SaveInBillMasterRet);
					cmd.Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text);
					cmd.Parameters.AddWithValue("pCoID", global::Microsoft.VisualBasic.Conversion.Val(cmb_co.Tag));
					cmd.Parameters.AddWithValue("pMenuType", _mnuType);
					cmd.Parameters.AddWithValue("pAcTrnasID", mAccountID);
					cmd.Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn));
					cmd.Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID);
					// The bill text, trimmed and upper-cased, is sent as both pBill and pChalln.
					cmd.Parameters.AddWithValue("pBill", txt_Bill.Text.Trim().ToUpper());
					cmd.Parameters.AddWithValue("pChalln", txt_Bill.Text.Trim().ToUpper());
					cmd.Parameters.AddWithValue("pBillDate", global::Microsoft.VisualBasic.Strings.Format(global::System.DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
					cmd.Parameters.AddWithValue("pBrokerCode", _BrokerCode);
					cmd.Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc[0, 7]), conn));
					cmd.Parameters.AddWithValue("pHasteCode", Services.GetHasteID(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc_Defalt[1, 1]), conn));
					// **** Extras
					cmd.Parameters.AddWithValue("pLRNumber", global::Microsoft.VisualBasic.Strings.Mid(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc[0, 1]), 1, 20));
					cmd.Parameters.AddWithValue("pLRDate", global::Microsoft.VisualBasic.Strings.Format(flx_Misc[0, 3], "yyyy/MM/dd"));
					cmd.Parameters.AddWithValue("pCaseNo", global::Microsoft.VisualBasic.Strings.Mid(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc[0, 5]), 1, 20));
					cmd.Parameters.AddWithValue("pNoOfCases", global::Microsoft.VisualBasic.Strings.Mid(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc[1, 5]), 1, 10));
					cmd.Parameters.AddWithValue("pWeight", global::Microsoft.VisualBasic.Strings.Mid(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc[1, 1]), 1, 10));
					cmd.Parameters.AddWithValue("pFreight", global::Microsoft.VisualBasic.Strings.Mid(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc[1, 3]), 1, 10));
					cmd.Parameters.AddWithValue("pDhara", global::Microsoft.VisualBasic.Strings.Mid(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc_Defalt[2, 1]), 1, 10));
					cmd.Parameters.AddWithValue("pPayDays", flx_Misc_Defalt[3, 1]);
					cmd.Parameters.AddWithValue("pRemarks", global::Microsoft.VisualBasic.Strings.Mid(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(flx_Misc_Defalt[5, 1]), 1, 50).Trim());
					cmd.Parameters.AddWithValue("pNetAmount", NET_AMOUNT);
					cmd.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT);
					cmd.Parameters.AddWithValue("pOrderNo", 0);
					cmd.Parameters.AddWithValue("pOrderDate", global::Microsoft.VisualBasic.Strings.Format(global::Microsoft.VisualBasic.DateAndTime.Now.Date, "yyyy/MM/dd"));
					cmd.Parameters.AddWithValue("pRecPayAmount", 0);
					cmd.Parameters.AddWithValue("pUserID", _UserID);
					cmd.Parameters.AddWithValue("pUpdatedUser", _UserID);
					cmd.Parameters.AddWithValue("pCreatedOn", global::Microsoft.VisualBasic.Strings.Format(global::Microsoft.VisualBasic.DateAndTime.Now.Date, "yyyy/MM/dd"));
					cmd.Parameters.AddWithValue("pUpdatedOn", global::Microsoft.VisualBasic.Strings.Format(global::Microsoft.VisualBasic.DateAndTime.Now.Date, "yyyy/MM/dd"));
					cmd.Parameters.AddWithValue("pSlipVoucher", 0);
					cmd.Parameters.AddWithValue("pUpd", "0");
					cmd.Parameters.AddWithValue("pEPTID", _EPTemplateID);
					cmd.Parameters.AddWithValue("pGAmt", GetGrossAmt());
					cmd.Parameters.AddWithValue("pDelivery", global::Microsoft.VisualBasic.Conversion.Val(txt_delivery.Tag));
					cmd.Parameters.AddWithValue("pDestination", global::Microsoft.VisualBasic.Strings.Mid(global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(global::Microsoft.VisualBasic.Interaction.IIf(global::Microsoft.VisualBasic.Information.IsDBNull(flx_Misc[1, 7]), "", flx_Misc[1, 7])), 1, 50).Trim().ToUpper());
					// The due date is the bill date plus the pay-days cell. For example, 30 in
					// that cell gives a date 30 days later, and a blank cell gives Val 0, which
					// leaves the bill date unchanged.
					cmd.Parameters.AddWithValue("pduedate", global::Microsoft.VisualBasic.Strings.Format(global::Microsoft.VisualBasic.DateAndTime.DateAdd(global::Microsoft.VisualBasic.DateInterval.Day, global::Microsoft.VisualBasic.Conversion.Val(flx_Misc_Defalt[3, 1]), global::System.DateTime.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"));
					// Holds only the digits of the bill text as an integer, next to the full text
					// sent in pBill.
					cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo());
					cmd.Parameters.AddWithValue("pchecker", "");
					cmd.Parameters.AddWithValue("pchdt", global::Microsoft.VisualBasic.Strings.Format(global::System.DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
					cmd.Parameters.AddWithValue("pcheckdt", global::Microsoft.VisualBasic.Strings.Format(global::System.DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
					cmd.Parameters.AddWithValue("pgodown", "");
					cmd.Parameters.AddWithValue("plotno", cmb_team.Text.ToUpper());
					cmd.Parameters.AddWithValue("pterms", "");
					cmd.Parameters.AddWithValue("ptot_pcs", GetTotalPcs());
					cmd.Parameters.AddWithValue("ptot_qty", GetTotalQty());
					cmd.Parameters.AddWithValue("pEXCNG_AMT", 0);
					cmd.Parameters.AddWithValue("pEXCNG_RATE", 0);
					cmd.Parameters.AddWithValue("pTAX_TYPE", "");
					cmd.Parameters.AddWithValue("pINV_TYPE", "");
					cmd.Parameters.AddWithValue("pact_recamt", 0);
					cmd.ExecuteNonQuery();
				}
			}
			catch (global::System.Exception _ex)
			{
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(_ex);
				var ex = _ex;
				SaveInBillMasterRet = 0;
				Exceptions(ex.Message, "SaveInBillMaster");
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			finally
			{
				// This finally hides the progress display, so the caller's "Saving. Please wait.."
				// message is already cleared before the transactions are saved.
				ShowProcess(false, "");
				this.Cursor = global::System.Windows.Forms.Cursors.Default;
			}

			return SaveInBillMasterRet;
		}

		/// <summary>
		/// Builds an integer from the digits found in the bill text, in order. For example,
		/// "PS-0042A" keeps 0, 0, 4 and 2, giving "000042" and the value 42, while a bill with no
		/// digits gives 0.
		/// </summary>
		private int GetNumeralBillNo()
		{
			// The leading "0" means int.Parse always receives at least one digit, even when the
			// text is empty.
			string x = "0";
			object o;
			try
			{
				var loopTo = txt_Bill.Text.Trim().Length;
				for (int i = 1; i <= loopTo; i++)
				{
					// Each single character is tested with IsNumeric and appended only when it
					// passes.
					o = global::Microsoft.VisualBasic.Strings.Mid(txt_Bill.Text.Trim(), i, 1);
					if (global::Microsoft.VisualBasic.CompilerServices.Versioned.IsNumeric(o))
						x = x + global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(o);
				}
			}
			catch (global::System.Exception _ex)
			{
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(_ex);
				var ex = _ex;
				Exceptions(ex.Message, "GetNumeralBillNo");
				global::Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			finally
			{
				o = null;
			}

			return int.Parse(x);
		}
		/// <summary>
		/// 保存和更新前获取总计金额，
		/// </summary>
		private double GetGrossAmt()
		{
			double GetGrossAmtRet = default;
			// Searches the totals grid for a column named "amount", ignoring case, and reads row 0
			// of that column. If there is no such column, the method returns 0.
			var loopTo = flx_ETotals.Cols.Count - 1;
			for (int i = 0; i <= loopTo; i++)
			{
				if (global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(flx_ETotals.Cols[i].Name.ToUpper(), "amount".ToUpper(), false) == 0)
				{
					// Rounds to two decimals through a "#0.00" string. For example, 1234.567
					// becomes "1234.57", which converts to 1234.57.
					GetGrossAmtRet = global::Microsoft.VisualBasic.CompilerServices.Conversions.ToDouble(global::Microsoft.VisualBasic.Strings.Format(global::Microsoft.VisualBasic.Conversion.Val(flx_ETotals[0, i]), "#0.00"));
					break;
				}
			}

			return GetGrossAmtRet;
		}
	}
}
