using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Collections.Generic;
using System.Collections;
using System.Data;
using System.Data.Common;
using MySql.Data.Types;
using MySql.Data.MySqlClient;
using RaldaDor;
using System.Runtime.CompilerServices;
namespace GARRETRA.Inventories
{
	public partial class outwardform : System.Windows.Forms.Form
	{
		void ShowVoucherLister(bool mShow, int vhno = 0)
		{
			try {
				checked{
					ll_select.Enabled = false;
					if (mShow) {
						gp_vhlister.BringToFront();
						flx_inw_vhers.Rows.Count = 1;
						flx_inw_items.Rows.Count = 1;
						flx_inw_items.SetCellCheck(0, flx_inw_items.Cols["sel"].Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked);
						if (GetRefVouchers(vhno, 0)) {
							gp_vhlister.Visible = true;
							ll_select.Enabled = IsItemSelected();
							cmbQuality.Focus();
						}
					} else {
						gp_vhlister.SendToBack();
						gp_vhlister.Visible = false;
						txt_ref_vhno.Focus();
					}
					gp_pro.Enabled = !gp_vhlister.Visible;
					gp_vhr.Enabled = !gp_vhlister.Visible;
					gp_chlan.Enabled = !gp_vhlister.Visible;
					gp_entry.Enabled = !gp_vhlister.Visible;
					gp_ref_vhers.Enabled = !gp_vhlister.Visible;
					gp_ctrls.Enabled = !gp_vhlister.Visible;
					gp_despatch.Enabled = !gp_vhlister.Visible;
					gp_addless.Enabled = !gp_vhlister.Visible;
					gp_trans.Enabled = !gp_vhlister.Visible;
					gp_notes.Enabled = !gp_vhlister.Visible;
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exp = ex;
				Exceptions(exp.Message, "ShowVoucherLister");
				ProjectData.ClearProjectError();
			}

		}

		void ll_ref_vh_lister_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			this.ShowVoucherLister(true);
		}

		void ll_cancel_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			this.ShowVoucherLister(false);
		}

		void SelectVhItems()
		{
			int j = 0;
			string chln = "";
			int ref_id = 0;
			bool isdubai = IsDubaiSettings();
			try {
				checked{
					C1.Win.C1FlexGrid.C1FlexGrid grd = flx_Entry;
					grd.Rows.Count = 1;
					grd.Redraw = false;
					grd.Rows.Count = this.GetToatlItemSelected() + 1;
					int i;
					int loopTo = flx_inw_items.Rows.Count - 1;
					for (i = 1; i <= loopTo; i++) {
						if (flx_inw_items.GetCellCheck(i, flx_inw_items.Cols["sel"].Index) == C1.Win.C1FlexGrid.CheckEnum.Checked) {
							j += 1;
							if (ref_id == 0)
								ref_id = (int)Math.Round(Conversion.Val(flx_inw_items.GetDataDisplay(i, "itemcode")));
							int result;
							int loopTo1 = flx_inw_items.Cols.Count - 1;
							for (result = 0; result <= loopTo1; result++) {
								if (this.SearchColumns(flx_Entry, flx_inw_items.Cols[result].Name)) {
									if (Operators.CompareString(flx_inw_items.Cols[result].Name.ToUpper(), "JCHALLAN", false) == 0) {
										if (!flx_inw_items.Cols[result].Visible) {
											grd[j, flx_inw_items.Cols[result].Name] = chln.ToUpper();
										} else {
											grd[j, flx_inw_items.Cols[result].Name] = flx_inw_items.GetDataDisplay(i, flx_inw_items.Cols[result].Name).ToUpper();
										}
									} else if (Operators.CompareString(flx_inw_items.Cols[result].Name.ToUpper(), "PCS", false) == 0) {
										grd[j, "CONPCS"] = flx_inw_items.GetDataDisplay(i, flx_inw_items.Cols[result].Name).ToUpper();
									} else if (Operators.CompareString(flx_inw_items.Cols[result].Name.ToUpper(), "QTY", false) == 0) {
										grd[j, "CONQTY"] = flx_inw_items.GetDataDisplay(i, flx_inw_items.Cols[result].Name).ToUpper();
									} else {
										grd[j, flx_inw_items.Cols[result].Name] = flx_inw_items.GetDataDisplay(i, flx_inw_items.Cols[result].Name);
									}
								}
							}
							this.EvaluatateFormulaAndTotals(j);
						}
					}

					this.SetGrdSrNos(flx_Entry);
					this.ShowVoucherLister(false);
					if (grd.Rows.Count > 1) {
						if (isdubai){
							if (this.ColumnExistInEPT("CONPCS")) {
								grd.Col = grd.Cols["conpcs"].Index;
							} else if (this.SearchColumns(flx_Entry, "conpcs")) {
								grd.Col = grd.Cols["conpcs"].Index;
							
							}
							else if (this.ColumnExistInEPT("CONQTY")) {
								grd.Col = grd.Cols["CONQTY"].Index;
							} else {
								grd.Col = 1;
							}
						}else{
							int ci = this.FindColumn("CARTON_NO");
							if (!(ci < 0)){
								SetCartonList(ci, ref_id);
								grd.Col = grd.Cols["CARTON_NO"].Index;
							} else {
							if (this.ColumnExistInEPT("CONPCS")) {
								grd.Col = grd.Cols["conpcs"].Index;
							} else if (this.SearchColumns(flx_Entry, "conpcs")) {
								grd.Col = grd.Cols["conpcs"].Index;
							
							}
							else if (this.ColumnExistInEPT("CONQTY")) {
								grd.Col = grd.Cols["CONQTY"].Index;
							} else {
								grd.Col = 1;
							}
							}
						}

						grd.Row = 1;
						grd.Select();
					}

					grd.Redraw = true;
					grd = null;
					this.CalculateNETAmount(true);
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exp = ex;
				this.Exceptions(exp.Message, "SelectVhItems");
				ProjectData.ClearProjectError();
			}
		}

		private bool IsDubaiSettings()
		{
			bool result = false;
			var DT = new DataTable();
			string query = "select CITYNAME from companymaster where (TrnasID=" + Conversions.ToString(this.COMPANY_ID) + ");";
			try {
				DT = this.Services.ExecuteQuery(query, this.CONN).Tables[0];
				checked{
					if (DT.Rows.Count > 0) {
						if (Operators.CompareString(DT.Rows[0]["CITYNAME"].ToString().ToUpper(), "DUBAI", false) == 0) {
							result = true;
						}
					}
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exp = ex;
				this.Exceptions(exp.Message, "IsDubaiSettings");
				ProjectData.ClearProjectError();
			} finally {
				DT.Dispose();
			}
			return result;
		}
		void ll_select_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			this.SelectVhItems();
		}

		void flx_inw_vhers_AfterEdit(object sender, C1.Win.C1FlexGrid.RowColEventArgs e)
		{
			C1.Win.C1FlexGrid.C1FlexGrid grd = flx_inw_vhers;
			if (e.Col == this.grdcol.SEL) {
				if (grd.GetCellCheck(e.Row, this.grdcol.SEL) == C1.Win.C1FlexGrid.CheckEnum.Checked) {
					this.GetVoucherItems((int)Math.Round(Conversion.Val(grd.GetDataDisplay(e.Row, this.grdcol.BILL_ID))), 0,false);
				} else {
					this.RemovevhListerItems((int)Math.Round(Conversion.Val(grd.GetDataDisplay(e.Row, this.grdcol.BILL_ID))));
				}
			}
			grd = null;
		}

		void flx_inw_vhers_AfterRowColChange(object sender, C1.Win.C1FlexGrid.RangeEventArgs e)
		{
			try {
				if (e.NewRange.r1 > 0) {
					if (e.NewRange.r1 != e.OldRange.r1)
						this.GetVoucherItems(Conversions.ToInteger(flx_inw_vhers.GetDataDisplay(e.NewRange.r1, this.grdcol.BILL_ID)), 0, true);
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exp = ex;
				ProjectData.ClearProjectError();
			}
		}

		void flx_inw_vhers_BeforeEdit(object sender, C1.Win.C1FlexGrid.RowColEventArgs e)
		{
			if (e.Col != this.grdcol.SEL) {
				flx_inw_vhers.Col = this.grdcol.SEL;
				e.Cancel = true;
			}
		}

		bool GetVoucherItems(int billid, int vhno = 0,bool loadforShow=false)
		{
			bool functionReturnValue = false;
			string query = "";
			var DT = new DataTable();
			int SrlNo = 0;
			bool isdubai = IsDubaiSettings();
			try {
				checked{
					if (loadforShow==false)
						SrlNo = flx_inw_items.Rows.Count - 1;
					this.Cursor = Cursors.WaitCursor;
					if (isdubai)
						query = "Select (PARENT_TRANS.`PCS`-IFNULL(SUM(btrans.`CONPCS`),0)) AS CONPCS, (PARENT_TRANS.`QTY`-IFNULL(SUM(btrans.`CONQTY`),0)) AS CONQTY, PARENT_TRANS.PCS AS DPCS,PARENT_TRANS.QTY AS DQTY,accountmaster.AcName AS PARTY,accountmaster.TRNASID AS PARTY_ID,billmaster.`VoucherNo` AS VOUCHER, billmaster.Bill as JCHALLAN,PARENT_TRANS.TRNASID AS UID,SPACE(1) AS PBILL_ID,PARENT_TRANS.BILLTRANSID AS PUR_BILL_ID,(CASE WHEN PARENT_TRANS.PUR_BILL_ID=0 THEN PARENT_TRANS.BILLTRANSID ELSE PARENT_TRANS.IN_BILL_ID END) AS IN_BILL_ID, (CASE WHEN LENGTH(TRIM(PARENT_TRANS.IN_ITM_UID))=0 THEN PARENT_TRANS.TRNASID ELSE PARENT_TRANS.IN_ITM_UID END) AS IN_ITM_UID, PARENT_TRANS.* FROM btrans PARENT_TRANS LEFT JOIN btrans ON (PARENT_TRANS.BILLTRANSID=btrans.PUR_BILL_ID) and (btrans.BILLTRANSID<>" + Conversions.ToString(Conversion.Val(txt_bill.Tag)) + ") And (PARENT_TRANS.TRNASID=right(btrans.UID,16)) INNER JOIN billmaster On (PARENT_TRANS.BILLTRANSID=billmaster.TrnasID) INNER JOIN accountmaster On (billmaster.AcTrnasID=accountmaster.TrnasID) WHERE (PARENT_TRANS.BILLTRANSID=" + Conversions.ToString(billid) + ") GROUP BY PARENT_TRANS.TRNASID HAVING (CONPCS>0) ORDER BY PARENT_TRANS.SRNO;";
					else
								query = "Select (PARENT_TRANS.`PCS`-IFNULL(SUM(btrans.`CONPCS`),0)) As CONPCS, (PARENT_TRANS.`QTY`-IFNULL(SUM(btrans.`CONQTY`),0)) As CONQTY, PARENT_TRANS.PCS As DPCS,PARENT_TRANS.QTY As DQTY,accountmaster.AcName As PARTY,accountmaster.TRNASID As PARTY_ID,billmaster.`VoucherNo` As VOUCHER, billmaster.Bill As JCHALLAN,PARENT_TRANS.TRNASID As UID,SPACE(1) As PBILL_ID,PARENT_TRANS.BILLTRANSID As PUR_BILL_ID,(Case When PARENT_TRANS.PUR_BILL_ID=0 Then PARENT_TRANS.BILLTRANSID Else PARENT_TRANS.IN_BILL_ID End) As IN_BILL_ID, (Case When LENGTH(TRIM(PARENT_TRANS.IN_ITM_UID))=0 Then PARENT_TRANS.TRNASID Else PARENT_TRANS.IN_ITM_UID End) As IN_ITM_UID, PARENT_TRANS.* FROM btrans PARENT_TRANS LEFT JOIN btrans On (PARENT_TRANS.BILLTRANSID=btrans.PUR_BILL_ID And btrans.BILLTRANSID<>" + Conversions.ToString(Conversion.Val(txt_bill.Tag)) + ") And (PARENT_TRANS.TRNASID=right(btrans.UID,16)) INNER JOIN billmaster On (PARENT_TRANS.BILLTRANSID=billmaster.TrnasID) INNER JOIN accountmaster On (billmaster.AcTrnasID=accountmaster.TrnasID) WHERE (PARENT_TRANS.BILLTRANSID=" + Conversions.ToString(billid) + ") GROUP BY PARENT_TRANS.TRNASID HAVING (CONQTY>0) ORDER BY PARENT_TRANS.SRNO;";
					using (var adap = new MySql.Data.MySqlClient.MySqlDataAdapter(query, this.CONN)) {
						adap.Fill(DT);
					}

					if (DT.Rows.Count > 0) {
						if (loadforShow==false) {
							C1.Win.C1FlexGrid.C1FlexGrid flx_g = flx_inw_items;
							flx_g.Redraw = false;
							foreach (DataRow rw in DT.Rows) {
								SrlNo = flx_g.Rows.Add().Index;
								int col;
								int loopTo = flx_g.Cols.Count - 1;
								for (col = 0; col <= loopTo; col++) {
									switch (flx_g.Cols[col].Name.ToUpper()) {
										case "BTRANID":
											break;
										case "SRNO":
											flx_g[SrlNo, col] = Strings.Format(SrlNo, "000");
											break;
										case "SEL":
											if (vhno > 0) {
												flx_g.SetCellCheck(SrlNo, flx_g.Cols["sel"].Index, C1.Win.C1FlexGrid.CheckEnum.Checked);
												flx_g.SetCellCheck(0, flx_inw_items.Cols["sel"].Index, C1.Win.C1FlexGrid.CheckEnum.Checked);
											} else {
												flx_g.SetCellCheck(SrlNo, flx_g.Cols["sel"].Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked);
												flx_g.SetCellCheck(0, flx_inw_items.Cols["sel"].Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked);
											}
											break;
										case "PCS":
											if (isdubai)
												flx_g[SrlNo, col] = rw["CONPCS"];
											else{
												flx_g[SrlNo, col] = rw["PCS"];
											}
											break;
										case "QTY":
											if (isdubai)
												flx_g[SrlNo, col] = rw["CONQTY"];
											else{
												flx_g[SrlNo, col] = rw["QTY"];
											}
											break;
										default:
											flx_g[SrlNo, col] = rw[flx_g.Cols[col].Name];
											break;
									}
								}

							}
							flx_g.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, flx_g.Cols["PUR_BILL_ID"].Index);
							this.SetGrdSrNos(flx_inw_items);
							flx_g.Redraw = true;
							flx_g.Row = 1;
							flx_g.Col = 6;
							flx_g.Focus();
							flx_g = null;
							functionReturnValue = true;
						}else{
							SrlNo = 0;
							C1.Win.C1FlexGrid.C1FlexGrid flx_nt = flxItems;
							flx_nt.Rows.Count = DT.Rows.Count + 1;
							flx_nt.Redraw = false;

							foreach (DataRow rw in DT.Rows) {
								SrlNo += 1;
								flx_nt[SrlNo, 0] = rw["DESC1"];
								
							}

							flx_nt.Redraw = true;

							flx_nt = null;
						}
					} else {
						MessageBox.Show("There are no Items In this referred voucher.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
					}
				}
			}
			catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exp = ex;
				functionReturnValue = false;
				this.Exceptions(exp.Message, "GetVoucherItems");
				ProjectData.ClearProjectError();
			} finally {
				DT.Dispose();
				this.Cursor = Cursors.Default;
			}
			return functionReturnValue;
		}

		void SetVoucherClearance(int OuwardID = 0)
		{
			string query = "";
			 var vhlist = new ArrayList();
             int BILL_ID = 0;
			string pills = "";
			 var DT = new DataTable();
			try {
				checked{
					if (OuwardID == 0) {
						 var grd = flx_Entry;
						int i;
						int loopTo = grd.Rows.Count - 1;
						for (i = 1; i <= loopTo; i++) {
							BILL_ID = (int)Math.Round(Conversion.Val(grd.GetDataDisplay(i, "PUR_BILL_ID")));
							if (!vhlist.Contains(BILL_ID)) {
								if (BILL_ID > 0)
									vhlist.Add(BILL_ID);
							}
						}
						
						grd = null;
					} else {
						BILL_ID = OuwardID;
						if (!vhlist.Contains(BILL_ID)) {
							if (BILL_ID > 0)
								vhlist.Add(BILL_ID);
						}
					}

					int idx;

					if (vhlist.Count > 0) {
						int loopTo1 = vhlist.Count - 1;
						for (idx = 0; idx <= loopTo1; idx++)
							pills = pills + vhlist[idx].ToString() + ",";
						pills = Strings.Mid(pills, 1, pills.Length - 1);
						query = "Select SUM(PURCHASES.PCS)-IFNULL(OUTWARD.CONPCS,0) As BAL, PURCHASES.`BILLTRANSID` As BILL_ID FROM btrans PURCHASES LEFT JOIN (Select SUM(CONPCS) CONPCS, SUM(CONQTY) CONQTY, PUR_BILL_ID, ITEMCODE FROM btrans WHERE PUR_BILL_ID In (" + pills + ") GROUP BY PUR_BILL_ID ) OUTWARD  On (OUTWARD.PUR_BILL_ID = PURCHASES.BILLTRANSID) And OUTWARD.`ITEMCODE` = PURCHASES.`ITEMCODE` WHERE (PURCHASES.BILLTRANSID In (" + pills + ")) GROUP BY PURCHASES.BILLTRANSID;";
						using (var adap = new MySql.Data.MySqlClient.MySqlDataAdapter(query, this.CONN)) {
							adap.Fill(DT);
						}

						foreach (DataRow r in DT.Rows) {
							if (Conversion.Val(r["BAL"]) <= 0.0)
								query = "UPDATE billmaster Set takacleared='1' WHERE TrnasID=" + r["BILL_ID"] + ";commit;";
							else
								query = "UPDATE billmaster SET takacleared='0' WHERE TrnasID=" + r["BILL_ID"] + ";commit;";
							this.Services.ExecuteQuery(query, true, this.CONN);
						}
					}
				}

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exp = ex;
				this.Exceptions(exp.Message, "SetVoucherClearance");
				ProjectData.ClearProjectError();
			} finally {
				DT.Dispose();
                vhlist = null;
			}
		}
		void RemovevhListerItems(int pbillid)
		{
			try {
				C1.Win.C1FlexGrid.C1FlexGrid grd = flx_inw_items;

				

				checked{
					int i;
					int loopTo = grd.Rows.Count - 1;
					for (i = 1; i <= loopTo; i++) {
						if (Conversion.Val(grd.GetDataDisplay(i, "PUR_BILL_ID")) == pbillid)
							grd.Rows[i].Selected = true;
						else
							grd.Rows[i].Selected = false;
					}
					
					foreach (C1.Win.C1FlexGrid.Row rw in grd.Rows.Selected)
						grd.Rows.Remove(rw);

					if (!(grd.Rows.Count > 1))
						this.ll_select.Enabled = false;
						
					grd = null;
				}

				
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exp = ex;
				Exceptions(exp.Message, "RemovevhListerItems");
				ProjectData.ClearProjectError();
			}

		}
	}

}
