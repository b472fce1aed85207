/*
 * Drives the voucher-picker side of the outward bill form: stepping between saved bills, laying
 * out the picker grids, letting the user drag the picker box, and filling it with earlier bills
 * that still have quantity left to issue. The Next and Previous buttons get a neighbouring bill
 * ID, store it in txt_bill.Tag and call PrepareToLoadBill after both release calls.
 * SetVoucherLister sets up the grdcol column indices that GetRefVouchers then uses to fill
 * flx_inw_vhers. GetRefVouchers lists a bill only when GetBalance finds an open quantity on it.
 */
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using MySql.Data.MySqlClient;
using GARRETRA.Inventories.My;
using RaldaDor;
using RaldaDor.Services;
using System;
using System.Collections;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace GARRETRA.Inventories
{
	public partial class outwardform : Form
	{
		private void btn_Next_Click(object sender, EventArgs e)
		{
			// The button caption serves as the mode flag: while it reads the New caption, the
			// click starts a fresh bill instead of moving forward.
			if (Operators.CompareString(btn_Next.Text, "&New [Ctrl+PgUp]", false) == 0)
			{
				PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
			}
			else
			{
				int BILL_ID = GetNextVoucherID(true);
				// An ID of zero or less means no next bill was found, so the current bill is
				// reloaded and the release calls are skipped.
				if (BILL_ID > 0)
				{
					txt_bill.Tag = BILL_ID;
					Services.ReleaseVoucherReservation(Conversions.ToInteger(Tag), _DSERIAL, CONN);
					Services.ReleaseEditModeReserveations(Conversions.ToInteger(Tag), _DSERIAL, MENU_TYPE, CONN);
					PrepareToLoadBill();
					BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT";
					btn_Next.Focus();
				}
				else
				{
					PrepareToLoadBill();
				}
			}
		}

		private void btn_Previous_Click(object sender, EventArgs e)
		{
			// Unlike Next, a missing previous bill leaves the form untouched.
			int BILL_ID = GetNextVoucherID(false);
			if (BILL_ID > 0)
			{
				txt_bill.Tag = BILL_ID;
				Services.ReleaseVoucherReservation(Conversions.ToInteger(Tag), _DSERIAL, CONN);
				Services.ReleaseEditModeReserveations(Conversions.ToInteger(Tag), _DSERIAL, MENU_TYPE, CONN);
				BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS";
				PrepareToLoadBill();
				btn_Previous.Focus();
			}
		}

		private void chkbx_moving_CheckedChanged(object sender, EventArgs e)
		{
			ManagePreNextButns();
		}

		/// <summary>
		/// Must run before GetRefVouchers, because it assigns the grdcol indices that the fill code
		/// writes through.
		/// </summary>
		private void SetVoucherLister()
		{
			try
			{
				int newci;
				int cnt;
				int MENU_WIDTH, ITEM_WIDTH;
				{
					grdcol.SRNO = 0;
					grdcol.SEL = 1;
					grdcol.CHDATE = 2;
					grdcol.CHALLNNO = 3;
					grdcol.VOUHCER = 4;
					grdcol.PATYNAME = 5;
					grdcol.MENU = 6;
					grdcol.BILL_ID = 7;
				}
				{
					var voucherGrid = flx_inw_vhers;
					voucherGrid.SelectionMode = SelectionModeEnum.Row;
					voucherGrid.Rows.Count = 1;
					voucherGrid.Rows.Fixed = 1;
					// Eight columns match the eight grdcol indices; column 0 is the fixed
					// serial-number column.
					voucherGrid.Cols.Count = 8;
					voucherGrid.Cols.Fixed = 1;
					voucherGrid[0, grdcol.SRNO] = "Sr No";
					voucherGrid[0, grdcol.SEL] = "Select";
					voucherGrid[0, grdcol.CHDATE] = "Date";
					voucherGrid[0, grdcol.VOUHCER] = "Voucher";
					voucherGrid[0, grdcol.CHALLNNO] = "Bill/Challan";
					voucherGrid[0, grdcol.PATYNAME] = "Party Name";
					voucherGrid[0, grdcol.MENU] = "Menu";
					voucherGrid[0, grdcol.BILL_ID] = "BILLID";
					voucherGrid.Cols[grdcol.SRNO].Width = 45;
					voucherGrid.Cols[grdcol.SEL].Width = 40;
					voucherGrid.Cols[grdcol.CHDATE].Width = 80;
					voucherGrid.Cols[grdcol.CHALLNNO].Width = 80;
					voucherGrid.Cols[grdcol.VOUHCER].Width = 70;
					voucherGrid.Cols[grdcol.PATYNAME].Width = 200;
					voucherGrid.Cols[grdcol.MENU].Width = 120;
					voucherGrid.Cols[grdcol.BILL_ID].Width = 10;
					voucherGrid.Cols[grdcol.SEL].DataType = typeof(bool);
					// BILL_ID stays in the grid so the selected row can be mapped back to its
					// bill, but it is hidden.
					voucherGrid.Cols[grdcol.BILL_ID].Visible = false;
				}
				{
					var itemGrid = flx_inw_items;
					itemGrid.SelectionMode = SelectionModeEnum.ListBox;
					itemGrid.Rows.Count = 1;
					itemGrid.Rows.Fixed = 1;
					// The item grid is rebuilt from zero columns by cloning each flx_Entry
					// column's name, type, format, UserData and header. The picker's item rows can
					// then be laid out like the entry grid.
					itemGrid.Cols.Count = 0;
					cnt = 0;
					while (cnt <= flx_Entry.Cols.Count - 1)
					{
						newci = itemGrid.Cols.Add().Index;
						itemGrid.Cols[newci].Name = flx_Entry.Cols[cnt].Name;
						itemGrid.Cols[newci].DataType = flx_Entry.Cols[cnt].DataType;
						itemGrid.Cols[newci].Format = flx_Entry.Cols[cnt].Format;
						itemGrid.Cols[newci].UserData = flx_Entry.Cols[cnt].UserData;
						itemGrid[0, newci] = flx_Entry[0, cnt];
						if (!flx_Entry.Cols[cnt].Visible)
						{
							itemGrid.Cols[newci].Visible = false;
						}
						else if (!Information.IsNothing(itemGrid.Cols[newci].UserData))
						{
							// A visible column's UserData is read as a '|'-separated string. When
							// its fifth field is "0", the copy is hidden even though the entry
							// grid shows it.
							if (Operators.CompareString(itemGrid.Cols[newci].UserData.ToString().Split('|')[4], "0", false) == 0)
							{
								itemGrid.Cols[newci].Visible = false;
							}
							else
							{
								itemGrid.Cols[newci].Visible = true;
							}
						}
						else
						{
							itemGrid.Cols[newci].Visible = true;
						}
						switch (flx_Entry.Cols[cnt].Index)
						{
							case 0:
								{
									itemGrid.Cols[newci].Width = 45;
									break;
								}

							default:
								{
									if (Operators.CompareString(itemGrid.Cols[newci].Name.ToUpper(), "desc1".ToUpper(), false) == 0)
									{
										itemGrid.Cols[newci].Width = 110;
									}
									else
									{
										itemGrid.Cols[newci].Width = 80;
									}
									break;
								}
						}
						cnt += 1;
					}
					// The checkbox column goes in at index 1, after the clone loop, so every
					// cloned column from index 1 on shifts right by one. Cols.Fixed = 1 then
					// freezes only the serial column.
					newci = itemGrid.Cols.Insert(1).Index;
					itemGrid.Cols[newci].Name = "SEL";
					itemGrid.Cols[newci].DataType = typeof(bool);
					itemGrid.Cols[newci].StyleFixedNew.ImageAlign = ImageAlignEnum.CenterCenter;
					itemGrid.SetCellCheck(0, newci, CheckEnum.Unchecked);
					itemGrid.Cols[newci].Visible = true;
					itemGrid.Cols[newci].Width = 40;
					itemGrid[0, newci] = "";
					itemGrid.Cols.Fixed = 1;
				}
				{
					var itemGrid = flxItems;
					itemGrid.Rows.Count = 1;
					itemGrid.Rows.Fixed = 1;
					itemGrid.Cols.Count = 1;
					itemGrid.Cols.Fixed = 0;
					itemGrid.Cols[0].Caption = "Item/Quality";
				}

				MENU_WIDTH = 0;
				ITEM_WIDTH = 0;
				// MENU_WIDTH is the sum of the visible voucher columns. With the widths set above
				// and BILL_ID hidden it is 45+40+80+80+70+200+120 = 635, which gives a grid width
				// of 655.
				int fpt = flx_inw_vhers.Cols.Count - 1;
				cnt = 0;
				while (cnt <= fpt)
				{
					if (flx_inw_vhers.Cols[cnt].Visible)
						MENU_WIDTH += flx_inw_vhers.Cols[cnt].Width;
					cnt += 1;
				}
				fpt = flx_inw_items.Cols.Count - 1;
				cnt = 0;
				// ITEM_WIDTH skips desc1 but includes the SEL column inserted above. desc1 absorbs
				// the difference so the visible item columns add up to the voucher columns; if the
				// others total 400, desc1 gets 235.
				while (cnt <= fpt)
				{
					if (flx_inw_items.Cols[cnt].Visible)
						if (Operators.CompareString(flx_inw_items.Cols[cnt].Name.ToUpper(), "desc1".ToUpper(), false) != 0)
							ITEM_WIDTH += flx_inw_items.Cols[cnt].Width;
					cnt += 1;
				}
				flx_inw_vhers.Width = MENU_WIDTH + 20;
				flx_inw_items.Width = flx_inw_vhers.Width;
				// flxItems sits 2 pixels right of the item grid, and the group box is widened to
				// hold both grids.
				flxItems.Left = flx_inw_items.Left + flx_inw_items.Width + 2;
				Label9.Left = flxItems.Left;
				gp_vhlister.Width = flx_inw_vhers.Left + flx_inw_vhers.Width + flxItems.Width + 6;
				flx_inw_items.Cols["desc1"].Width = MENU_WIDTH - ITEM_WIDTH;
				ll_cancel.Left = flxItems.Left - ll_cancel.Width - 3;
				ll_select.Left = ll_cancel.Left - ll_select.Width - 2;
				flxItems.Cols[0].Width = flxItems.Width - 20;

				return;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				Exception EX = ex;
				Exceptions(EX.Message, "SetVoucherLister");
				ProjectData.ClearProjectError();
			}
		}


		private void pnl_odr_lst_MouseDown(object sender, MouseEventArgs e)
		{
			// The press position is kept so that the point grabbed on the panel stays under the
			// cursor while dragging.
			_mousedown = true;
			_mousepos = new Point(e.X, e.Y);
		}

		private void pnl_odr_lst_MouseMove(object sender, MouseEventArgs e)
		{
			// The cursor position minus the grab offset is taken through gp_vhlister's screen
			// coordinates into the form's client coordinates. The checked subtraction throws on
			// integer overflow.
			if (_mousedown)
				gp_vhlister.Location = PointToClient(gp_vhlister.PointToScreen(new Point(checked(e.X - _mousepos.X), checked(e.Y - _mousepos.Y))));
		}

		private void pnl_odr_lst_MouseUp(object sender, MouseEventArgs e)
		{
			_mousedown = false;
		}

		/// <summary>
		/// Fills flx_inw_vhers with bills that can be referenced and auto-loads one bill's items.
		/// vhno and itemcode narrow the search when non-zero. It returns true when the query
		/// returns any rows, even if GetBalance filters them all out. If cmbOutMenus.Tag is null,
		/// nothing is queried and it returns false with no message.
		/// </summary>
		private bool GetRefVouchers(int vhno = 0, int itemcode = 0)
		{
			IEnumerator row = default;
			bool Retval = false;
			string Query = "";
			DataTable dt = new DataTable();
			int rw = 0;
			// The account filter comes from txt_Account.Tag; a value of 0 drops that condition
			// from the query.
			int m_acTrnasId = Conversions.ToInteger(Math.Round(Conversion.Val(txt_Account.Tag)));
			try
			{
				Cursor = Cursors.WaitCursor;

				if (cmbOutMenus.Tag is object)
				{
					// A positive REF_ACCOUNT together with a negative menu tag filters by
					// MNUACTRANSID instead of by menu type.
					if (REF_ACCOUNT > 0 & Conversion.Val(cmbOutMenus.Tag) < 0d)
					{
						// In both query forms, a new bill (txt_bill.Tag of 0) sees only bills with
						// TAKACLEARED = '0'. An existing bill also sees bills its own BTRANS rows
						// point to through PUR_BILL_ID, so references it already uses stay listed.
						// GROUP BY TrnasID turns the BTRANS join back into one row per bill.
						Query = "SELECT BILLMASTER.VOUCHERNO AS VH_NO, BILLMASTER.BILLDATE AS CH_DATE,BILLMASTER.BILL AS CHALLAN, ACCOUNTMASTER.ACNAME AS PARTY,BILLMASTER.CHALLN AS PARTY_CH,BILLMASTER.TRNASID AS BILL_ID, IFNULL(MENUMASTER.MENUDESC,'MENU NOT FOUND') AS MENU_NAME,BILLMASTER.MENUTYPE AS MENU_TYPE FROM BILLMASTER INNER JOIN BTRANS ON (BILLMASTER.`TrnasID`=BTRANS.`BILLTRANSID`) INNER JOIN ACCOUNTMASTER ON (BILLMASTER.ACTRNASID=ACCOUNTMASTER.TRNASID) LEFT JOIN MENUMASTER ON (BILLMASTER.MENUTYPE=MENUMASTER.MENUTYPE) WHERE " + Interaction.IIf(m_acTrnasId == 0, "", "(BILLMASTER.AcTrnasID=" + Conversions.ToString(m_acTrnasId) + ") AND ") + Interaction.IIf(vhno == 0, "", " (BILLMASTER.VOUCHERNO=" + Conversions.ToString(vhno) + ") AND ") + " (BILLMASTER.CoID=" + COMPANY_ID + ") AND " + "(BILLMASTER.MNUACTRANSID = " + REF_ACCOUNT + " ) AND " + Interaction.IIf(itemcode == 0, "", "(BTRANS.`ITEMCODE`=" + Conversions.ToString(itemcode) + ") AND ") + " " + Interaction.IIf(Conversion.Val(txt_bill.Tag) == 0d, " (BILLMASTER.TAKACLEARED = '0') ", "((BILLMASTER.TAKACLEARED = '0') OR BILLMASTER.TRNASID IN (SELECT A.TRNASID FROM BILLMASTER A LEFT JOIN BTRANS B ON A.TRNASID = B.PUR_BILL_ID WHERE B.BILLTRANSID= " + Conversions.ToString(Conversion.Val(txt_bill.Tag)) + " )) ") + "GROUP BY BILLMASTER.TrnasID ORDER BY BILLMASTER.BILLDATE,BILLMASTER.VOUCHERNO;";
					}
					else
					{
						// A menu tag of 0 accepts the whole 7101–7199 menu-type range. Any other
						// value matches that menu type exactly and excludes rows whose EXCNG_RATE
						// equals the tag.
						Query = "SELECT BILLMASTER.VOUCHERNO AS VH_NO, BILLMASTER.BILLDATE AS CH_DATE,BILLMASTER.BILL AS CHALLAN, ACCOUNTMASTER.ACNAME AS PARTY,BILLMASTER.CHALLN AS PARTY_CH,BILLMASTER.TRNASID AS BILL_ID, IFNULL(MENUMASTER.MENUDESC,'MENU NOT FOUND') AS MENU_NAME,BILLMASTER.MENUTYPE AS MENU_TYPE FROM BILLMASTER INNER JOIN BTRANS ON (BILLMASTER.`TrnasID`=BTRANS.`BILLTRANSID`) INNER JOIN ACCOUNTMASTER ON (BILLMASTER.ACTRNASID=ACCOUNTMASTER.TRNASID) LEFT JOIN MENUMASTER ON (BILLMASTER.MENUTYPE=MENUMASTER.MENUTYPE) WHERE " + Interaction.IIf(m_acTrnasId == 0, "", "BILLMASTER.AcTrnasID=" + Conversions.ToString(m_acTrnasId) + " AND ") + Interaction.IIf(vhno == 0, "", "BILLMASTER.VOUCHERNO=" + Conversions.ToString(vhno) + " AND ") + " (BILLMASTER.CoID=" + COMPANY_ID + ") AND " + Interaction.IIf(Conversion.Val(cmbOutMenus.Tag) == 0d, "(BILLMASTER.MenuType BETWEEN 7101 AND 7199)", "(BILLMASTER.MenuType=" + Conversions.ToString(Conversion.Val(cmbOutMenus.Tag)) + " AND BILLMASTER.EXCNG_RATE<>" + Conversions.ToString(Conversion.Val(cmbOutMenus.Tag)) + ") ") + Interaction.IIf(itemcode == 0, "", " AND (BTRANS.`ITEMCODE`=" + Conversions.ToString(itemcode) + ") ") + Interaction.IIf(Conversion.Val(txt_bill.Tag) == 0d, " AND (BILLMASTER.TAKACLEARED = '0') ", " AND ((BILLMASTER.TAKACLEARED = '0') OR BILLMASTER.TRNASID IN (SELECT A.TRNASID FROM BILLMASTER A LEFT JOIN BTRANS B ON A.TRNASID = B.PUR_BILL_ID WHERE B.BILLTRANSID= " + Conversions.ToString(Conversion.Val(txt_bill.Tag)) + " )) ") + "GROUP BY BILLMASTER.TrnasID ORDER BY BILLMASTER.BILLDATE,BILLMASTER.VOUCHERNO;";
					}
					using (var adapter = new MySqlDataAdapter(Query, CONN))
					{
						adapter.Fill(dt);
					}
					(flx_inw_vhers).Rows.Count = 1;
					if (dt.Rows.Count > 0)
					{
						{
							var voucherGrid = flx_inw_vhers;
							voucherGrid.BeginUpdate();
							try
							{
								row = dt.Rows.GetEnumerator();
								while (row.MoveNext())
								{
									var dr = (DataRow)row.Current;
									if (GetBalance(Conversions.ToInteger(dr["BILL_ID"])))
									{
										rw = voucherGrid.Rows.Add().Index;
										// The serial is the grid row index padded to three digits,
										// so row 7 shows "007".
										voucherGrid[rw, grdcol.SRNO] = Strings.Format(rw, "000");
										voucherGrid[rw, grdcol.CHALLNNO] = dr["CHALLAN"];
										// Only the first ten characters of the date's string form
										// are kept.
										voucherGrid[rw, grdcol.CHDATE] = Strings.Mid(Conversions.ToString(dr["CH_DATE"]), 1, 10);
										voucherGrid[rw, grdcol.BILL_ID] = dr["BILL_ID"];
										voucherGrid[rw, grdcol.VOUHCER] = dr["VH_NO"];
										voucherGrid[rw, grdcol.MENU] = dr["MENU_NAME"];
										voucherGrid[rw, grdcol.PATYNAME] = dr["PARTY"];
									}
								}
							}
							finally
							{
								if (row is IDisposable)
									(row as IDisposable).Dispose();
							}
							voucherGrid.EndUpdate();
							if (vhno > 0)
							{
								// Searches the voucher column from row 1 for a case-insensitive
								// full match of the requested number. When it is found, the row is
								// scrolled to the top, ticked, and its items are loaded.
								int ii = voucherGrid.FindRow(vhno.ToString(), 1, grdcol.VOUHCER, false, true, false);
								if (ii > 0)
								{
									voucherGrid.Row = ii;
									voucherGrid.TopRow = ii;
									voucherGrid.SetCellCheck(ii, grdcol.SEL, CheckEnum.Checked);
									GetVoucherItems(Conversions.ToInteger(Math.Round(Conversion.Val(voucherGrid.GetDataDisplay(ii, grdcol.BILL_ID)))), vhno, false);
								}
							}
							else if (voucherGrid.Rows.Count > 1)
								GetVoucherItems(Conversions.ToInteger(Math.Round(Conversion.Val(voucherGrid.GetDataDisplay(1, grdcol.BILL_ID)))), 0, true);
						}
						Retval = true;
					}
					else
					{
						Retval = false;
						// The message depends on whether a specific voucher was asked for.
						if (vhno == 0)
							MessageBox.Show("There are no pending vouchers.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
						else
						{
							MessageBox.Show("Referred Voucher does not exist.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
						}
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				Exception EX = ex;
				Retval = false;
				Exceptions(EX.Message, "GetRefVouchers");
				ProjectData.ClearProjectError();
			}
			finally
			{
				{
					dt.Dispose();
				}
				Cursor = Cursors.Default;
			}
			return Retval;
		}

		/// <summary>
		/// Returns true when at least one BTRANS row of the bill still has a positive balance. The
		/// balance is its quantity minus the summed quantity of other BTRANS rows whose UID points
		/// at it. For example, 100 received with 60 and 30 issued leaves 10, so the bill counts as
		/// open.
		/// </summary>
		private bool GetBalance(int billid)
		{
			bool Retval = false;
			string Query = "";
			try
			{
				// Under IsDubaiSettings the balance is measured in PCS instead of qty.
				if (IsDubaiSettings())
					Query = "select (btrans.`PCS`-ifnull((select sum(outp.`PCS`) from btrans outp where outp.`UID`=btrans.`TRNASID` and outp.TRNASID<>btrans.`TRNASID`),0)) as bal from btrans where (btrans.`BILLTRANSID`=" + Conversions.ToString(billid) + ") having (bal>0);";
				else
				{
					Query = "select (btrans.`qty`-ifnull((select sum(outp.`qty`) from btrans outp where outp.`UID`=btrans.`TRNASID` and outp.TRNASID<>btrans.`TRNASID`),0)) as bal from btrans where (btrans.`BILLTRANSID`=" + Conversions.ToString(billid) + ") having (bal>0);";
				}
				if (Services.ExecuteQuery(Query, CONN).Tables[0].Rows.Count > 0) Retval = true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				Exception EX = ex;
				Exceptions(EX.Message, "GetBalance");
				ProjectData.ClearProjectError();
			}
			// Any error is reported through Exceptions and yields false, so that bill is left out
			// of the list.
			return Retval;
		}
	}
}
