/*
 * Drives the bill-entry form's printing, source-bill lookup, transporter choice and company
 * selection. PrintCall prints a saved transaction either through a print dialog and preview window
 * or through a list of formats read from the settings table. The key handler for TXT_PURC_BILL
 * opens a bill lister, then reloads the company combo and selects the bill's company. The selected
 * company can set _COMPANYID and refresh the voucher and bill numbers when company-wise numbering
 * is configured. Control Tag values carry record ids throughout, read back through Conversion.Val
 * with null treated as 0.
 */
using System;
using System.Data;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using MySql.Data.MySqlClient;
using PrintDialog;
using PrintSample;
using GARRETRA.Common;
using GARRETRA.Printing;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GARRETRA.Agency.My;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace GARRETRA.Agency
{
	public partial class xtraPReturn : XtraForm
	{
		/// <summary>
		/// Prints transaction pbillid; an id of 0 or less does nothing. With PRINTMODE "WINDOWS" it
		/// goes through the print dialog and preview, and otherwise through the formats stored in
		/// settings.
		/// </summary>
		private void PrintCall(int pbillid, bool saving)
		{
			DataTable ds = new DataTable();
			bool bChk = false;
			int copies = 0;
			string strFormat = "";
			try
			{
				if (pbillid > 0)
				{
					// The comparison is case-sensitive, so any other spelling or casing, such as
					// "windows", takes the settings-based branch.
					if (Operators.CompareString(this.PRINTMODE, "WINDOWS", false) == 0)
					{
						this.Cursor = Cursors.WaitCursor;
						using (printddialogfrm printddialogfrm = new printddialogfrm(Enumerations.PRINTMODEL.PURCHASERETURN, ""))
						{
							printddialogfrm.ShowMeNow(this.MdiParent, this._MENUTYPE, this._COMPANYID, this._ACYEAR, null);
							if (!printddialogfrm.Cancelled)
							{
								frmPreview frmPreview = new frmPreview(this._Services.GetDBPrefix);
								// Joins the id, voucher number, bill number, menu type and company
								// id with dashes; for example id 15, voucher "7", bill "12", menu
								// 3 and company 2 give "15-7-12-3-2".
								frmPreview.BarCodeValue = pbillid.ToString() + "-" + this.TXT_VHNO.Text + "-" + this.TXT_BILNO.Text + "-" + this._MENUTYPE.ToString() + "-" + this._COMPANYID.ToString();
								frmPreview.CompanyID = this._COMPANYID;
								frmPreview.PrintPreview = printddialogfrm.PrintPreview;
								frmPreview.TransactionID = pbillid;
								frmPreview.NetAmount = this.NET_AMOUNT;
								frmPreview.ReportLayout = printddialogfrm.ReportLayOut;
								frmPreview.Copies = printddialogfrm.Copies;
								frmPreview.InvoiceCaption = "PURCHASE RETRUN";
								frmPreview.PrinterName = printddialogfrm.PrinterName;
								frmPreview.get_Print(this.MdiParent, Enumerations.PRINTMODEL.PURCHASERETURN, Enumerations.PRINTOPTION.PRVW_NORMAL, this._CONN, null, "", 0, 0, 0, false, "btrans", false);
							}
							// Runs whether or not the dialog was cancelled, so the wait cursor set
							// above is cleared on both paths.
							this.Cursor = Cursors.Default;
						}
					}
					else
					{
						// Reads the settings rows for this menu, upper-cased, that belong to the
						// current company or to company 0.
						using (MySqlDataAdapter mySqlDataAdapter = new MySqlDataAdapter("select * from settings where menu_descr='" + this._MENUTYPE.ToString().ToUpper() + "' and companyId in (" + this._COMPANYID.ToString() + ", 0 ) ", this._CONN))
						{
							mySqlDataAdapter.Fill(ds);
						}
						if (ds.Rows.Count > 0)
						{
							using (dialogfrm dialogfrm = new dialogfrm())
							{
								// The dialog chooses from the rows just read; a copy count of 0
								// ends printing without any message.
								dialogfrm.ShowPrintDialog(this.MdiParent, this._MENUTYPE, this._COMPANYID, ds);
								copies = dialogfrm.GetCopies();
								strFormat = dialogfrm.GetFormat();
								if (copies > 0)
								{
									// An empty format with a positive copy count sets bChk, which
									// shows the warning below.
									if (Operators.CompareString(strFormat, "", false) != 0)
									{
										// Each copy uses a new PrintSamples instance and calls
										// ShowMe once, so three copies make three separate print
										// calls.
										for (int i = 1; i <= copies; i++)
										{
											using (PrintSamples printSamples = new PrintSamples(this._Services.GetConnectedDatabaseName))
											{
												printSamples.nTransid = pbillid;
												// A format of the form "A(B)" passes "B" (the text
												// after '(' without its last character) as the first
												// argument and "A" as the second. A format without
												// '(' prints nothing and shows no warning.
												if (strFormat.Split(new char[] { '(' }).Length > 1)
												{
													printSamples.ShowMe(strFormat.Split(new char[] { '(' })[1].Substring(0, strFormat.Split(new char[] { '(' })[1].Length - 1), strFormat.Split(new char[] { '(' })[0], "", 0, 1, true);
												}
											}
										}
									}
									else
									{
										bChk = true;
									}
								}
							}
						}
						else
						{
							bChk = true;
						}
						// bChk is set only when settings has no rows for this menu or the chosen
						// format is empty.
						if (bChk)
						{
							MessageBox.Show("Print format not valid or not specified.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
						}
					}
				}
			}
			catch (Exception ex)
			{
				// Any failure is reported in a message box with the method name in brackets, and
				// is not rethrown.
				ProjectData.SetProjectError(ex);
				XtraMessageBox.Show("[PrintCall]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand);
				ProjectData.ClearProjectError();
			}
			finally
			{
				// Runs on every path, including when pbillid is 0 and the table was never filled.
				ds.Dispose();
			}
		}

		private void BTN_PRINT_Click(object sender, EventArgs e)
		{
			// The bill number box's Tag holds the saved transaction id; a null Tag becomes 0, and
			// PrintCall ignores it.
			object billNoTag = RuntimeHelpers.GetObjectValue(this.TXT_BILNO.Tag);
			this.PrintCall(checked((int)Math.Round(Conversion.Val((billNoTag == null) ? "0" : RuntimeHelpers.GetObjectValue(billNoTag)))), false);
		}

		private void TXT_PURC_BILL_KeyPress(object sender, KeyPressEventArgs e)
		{
			// The key is upper-cased before taking its code, so lower-case letters fall in the 65
			// to 90 range with the capitals.
			int keyCode = Strings.Asc(Conversions.ToString(e.KeyChar).ToUpper());
			// Code 46 (a full stop) clears the chosen bill and resets its id to 0.
			if (keyCode == 46)
			{
				this.TXT_PURC_BILL.Text = "";
				this.TXT_PURC_BILL.Tag = 0;
			}
			else
			{
				// Letters and digits are swallowed and open the bill lister, which gets the typed
				// text as its starting filter.
				if ((keyCode >= 65 && keyCode <= 90) || (keyCode >= 96 && keyCode <= 105) || (keyCode >= 48 && keyCode <= 57))
				{
					e.Handled = true;
					xtraagbillister billLister = new xtraagbillister();
					// The customer and supplier ids come from their Tags. The date comes from
					// TXT_BIL_DT via DateTime.Parse, which throws a FormatException on text that
					// is not a date. The last flag passed as true means TXT_BILNO.Tag holds a
					// nonzero id.
					DataTable chosenBill = checked(billLister.xShow(this.MdiParent, this.TXT_PURC_BILL.Text, this._COMPANYID, (int)Math.Round(Conversion.Val((this.TXT_CUSTOMER.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_CUSTOMER.Tag))), (int)Math.Round(Conversion.Val((this.TXT_SUPPLIER.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_SUPPLIER.Tag))), DateTime.Parse(this.TXT_BIL_DT.Text), this._CONN, "", "", Conversions.ToBoolean(Interaction.IIf(Conversion.Val((this.TXT_BILNO.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_BILNO.Tag)) == 0.0, false, true)), false, false, false));
					if (!Information.IsNothing(chosenBill))
					{
						if (chosenBill.Rows.Count > 0)
						{
							this.TXT_PURC_BILL.Text = Conversions.ToString(chosenBill.Rows[0]["BILL"]);
							// The Tag keeps the Double returned by Conversion.Val, not an int;
							// later checks compare it with 0.0.
							this.TXT_PURC_BILL.Tag = Conversion.Val((chosenBill.Rows[0]["BILLID"] == null) ? "0" : RuntimeHelpers.GetObjectValue(chosenBill.Rows[0]["BILLID"]));
							// Rebuilds the company list and selects the company whose name matches
							// the chosen bill's CO_ID.
							this.LoadCustomerCompanyList(checked((int)Math.Round(Conversion.Val((chosenBill.Rows[0]["CO_ID"] == null) ? "0" : RuntimeHelpers.GetObjectValue(chosenBill.Rows[0]["CO_ID"])))));
						}
					}
					billLister.Dispose();
					this.flxEntry.Select();
					this.flxEntry.Focus();
				}
				else
				{
					// Space opens the same lister as a letter or digit.
					if (keyCode == 32)
					{
						e.Handled = true;
						xtraagbillister billLister = new xtraagbillister();
						DataTable chosenBill = checked(billLister.xShow(this.MdiParent, this.TXT_PURC_BILL.Text, this._COMPANYID, (int)Math.Round(Conversion.Val((this.TXT_CUSTOMER.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_CUSTOMER.Tag))), (int)Math.Round(Conversion.Val((this.TXT_SUPPLIER.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_SUPPLIER.Tag))), DateTime.Parse(this.TXT_BIL_DT.Text), this._CONN, "", "", Conversions.ToBoolean(Interaction.IIf(Conversion.Val((this.TXT_BILNO.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_BILNO.Tag)) == 0.0, false, true)), false, false, false));
						if (!Information.IsNothing(chosenBill))
						{
							if (chosenBill.Rows.Count > 0)
							{
								this.TXT_PURC_BILL.Text = Conversions.ToString(chosenBill.Rows[0]["BILL"]);
								this.TXT_PURC_BILL.Tag = Conversion.Val((chosenBill.Rows[0]["BILLID"] == null) ? "0" : RuntimeHelpers.GetObjectValue(chosenBill.Rows[0]["BILLID"]));
								this.LoadCustomerCompanyList(checked((int)Math.Round(Conversion.Val((chosenBill.Rows[0]["CO_ID"] == null) ? "0" : RuntimeHelpers.GetObjectValue(chosenBill.Rows[0]["CO_ID"])))));
							}
						}
						billLister.Dispose();
						this.flxEntry.Select();
						this.flxEntry.Focus();
					}
					else
					{
						if (keyCode == 13)
						{
							// Enter opens the lister only while no bill id is set; once one is
							// chosen, Enter just moves to the grid.
							if (Conversion.Val((this.TXT_PURC_BILL.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_PURC_BILL.Tag)) == 0.0)
							{
								e.Handled = true;
								xtraagbillister billLister = new xtraagbillister();
								DataTable chosenBill = checked(billLister.xShow(this.MdiParent, this.TXT_PURC_BILL.Text, this._COMPANYID, (int)Math.Round(Conversion.Val((this.TXT_CUSTOMER.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_CUSTOMER.Tag))), (int)Math.Round(Conversion.Val((this.TXT_SUPPLIER.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_SUPPLIER.Tag))), DateTime.Parse(this.TXT_BIL_DT.Text), this._CONN, "", "", Conversions.ToBoolean(Interaction.IIf(Conversion.Val((this.TXT_BILNO.Tag == null) ? "0" : RuntimeHelpers.GetObjectValue(this.TXT_BILNO.Tag)) == 0.0, false, true)), false, false, false));
								if (!Information.IsNothing(chosenBill) && chosenBill.Rows.Count > 0)
								{
									this.TXT_PURC_BILL.Text = Conversions.ToString(chosenBill.Rows[0]["BILL"]);
									this.TXT_PURC_BILL.Tag = Conversion.Val((chosenBill.Rows[0]["BILLID"] == null) ? "0" : RuntimeHelpers.GetObjectValue(chosenBill.Rows[0]["BILLID"]));
									this.LoadCustomerCompanyList(checked((int)Math.Round(Conversion.Val((chosenBill.Rows[0]["CO_ID"] == null) ? "0" : RuntimeHelpers.GetObjectValue(chosenBill.Rows[0]["CO_ID"])))));
								}
								billLister.Dispose();
							}
							this.flxEntry.Select();
							this.flxEntry.Focus();
						}
					}
				}
			}
		}

		private void LoadTransport()
		{
			DataTable transporters = new DataTable();
			string strSQL = "select * from transportermaster order by TrnsName;";
			try
			{
				// Uses the first table of the result, which lists transporters sorted by name.
				transporters = this._Services.ExecuteQuery(strSQL, this._CONN).Tables[0];
				RepositoryItemComboBox properties = this.cmbTransp.Properties;
				properties.Items.Clear();
				properties.BeginUpdate();
				foreach (DataRow dataRow in transporters.Rows)
				{
					// Adds the raw field value, so the combo items are the database objects and
					// not strings.
					properties.Items.Add(dataRow["TrnsName"]);
				}
				properties.EndUpdate();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				XtraMessageBox.Show("[LoadTransport]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand);
				ProjectData.ClearProjectError();
			}
			finally
			{
				transporters.Dispose();
			}
		}

		private void cmbTransp_KeyPress(object sender, KeyPressEventArgs e)
		{
			if (Strings.Asc(e.KeyChar) == 13)
			{
				// Focus moves to txtCases only when the typed transporter exists or the user
				// agrees to add it; otherwise it stays on the combo.
				if (this.SelectTransporter())
				{
					this.txtCases.Focus();
				}
				else
				{
					this.cmbTransp.Focus();
				}
			}
		}

		/// <summary>
		/// Returns true when the trimmed name is already in transportermaster or the user answers
		/// Yes to adding it; No (the default button) or an error returns false. No row is inserted
		/// here.
		/// </summary>
		private bool SelectTransporter()
		{
			bool accepted = false;
			string name = this.cmbTransp.Text.Trim();
			long count = 0L;
			try
			{
				count = this._Services.EntryExist("transportermaster", "TrnsName='" + MySqlHelper.EscapeString(name) + "'", this._CONN, false);
				if (count == 0L)
				{
					if (XtraMessageBox.Show("Transporter doesn't exist. Do you want to add as new?", MyProject.Application.Info.Title + " - New Master Item", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
					{
						accepted = true;
					}
					else
					{
						accepted = false;
					}
				}
				else
				{
					accepted = true;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				XtraMessageBox.Show("[SelectTransporter]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				ProjectData.ClearProjectError();
			}
			return accepted;
		}

		private void CMB_CUST_COMPANY_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// A BILL_NO_COMPANYWISE value of 1 makes numbering per company; any other value, or
			// null, puts _COMPANYID back to _CURRENT_COMPANY.
			if (Conversion.Val((this._CONFIG.get_GetTagValue(Enumerations.ConfigTags.BILL_NO_COMPANYWISE, this._CONN, 0) == null) ? "0" : RuntimeHelpers.GetObjectValue(this._CONFIG.get_GetTagValue(Enumerations.ConfigTags.BILL_NO_COMPANYWISE, this._CONN, 0))) == 1.0)
			{
				// The item's b is the TrnasID given to the ItemData2 constructor in
				// LoadCustomerCompanyList.
				ItemData2 itemData = (ItemData2)this.CMB_CUST_COMPANY.Properties.Items[this.CMB_CUST_COMPANY.SelectedIndex];
				this._COMPANYID = itemData.b;
				// Each number is looked up in billmaster rows limited to this menu type and the
				// newly selected company.
				this.TXT_VHNO.Text = Conversions.ToString(this._Services.GetMaxNo("billmaster", "VoucherNo", "MenuType=" + Conversions.ToString(this._MENUTYPE) + " AND CoID=" + Conversions.ToString(this._COMPANYID), null));
				this.TXT_SLIPNO.Text = Conversions.ToString(this._Services.GetMaxNo("billmaster", "billno", "MenuType=" + Conversions.ToString(this._MENUTYPE) + " AND CoID=" + Conversions.ToString(this._COMPANYID), null));
				// TXT_SLIPNO and TXT_BILNO get the same lookup on billno, so both show the same
				// value.
				this.TXT_BILNO.Text = Conversions.ToString(this._Services.GetMaxNo("billmaster", "billno", "MenuType=" + Conversions.ToString(this._MENUTYPE) + " AND CoID=" + Conversions.ToString(this._COMPANYID), null));
			}
			else
			{
				this._COMPANYID = this._CURRENT_COMPANY;
			}
		}

		/// <summary>
		/// Fills the company combo with the companies available to _USERID, then selects the one
		/// named for COID.
		/// </summary>
		private void LoadCustomerCompanyList(int COID)
		{
			try
			{
				ComboBoxEdit properties = this.CMB_CUST_COMPANY;
				// Clearing first keeps repeated calls from each bill selection from piling up
				// duplicate entries.
				properties.Properties.Items.Clear();
				RepositoryItemComboBox properties2 = properties.Properties;
				properties2.BeginUpdate();
				foreach (DataRow dataRow in this._COMNFUNC.GetCompaniesBasedOnUser(this._USERID, this._CONN).Rows)
				{
					properties2.Items.Add(new ItemData2(Conversions.ToString(dataRow["CoName"]), Conversions.ToInteger(dataRow["TrnasID"])));
				}
				properties2.EndUpdate();
				string companyName = this._Services.GetCompanyName(COID, this._CONN, "");
				checked
				{
					int lastIndex = properties.Properties.Items.Count - 1;
					for (int i = 0; i <= lastIndex; i++)
					{
						// Names are compared after upper-casing both sides, so case does not
						// matter; the first match wins, and without a match no index is set here.
						if (Operators.CompareString(properties.Properties.Items[i].ToString().ToUpper(), companyName.ToUpper(), false) == 0)
						{
							properties.SelectedIndex = i;
							break;
						}
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				XtraMessageBox.Show("[LoadCustomerCompanyList]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				ProjectData.ClearProjectError();
			}
		}

		private void TXT_PURC_BILL_TextChanged(object sender, EventArgs e)
		{
			// A blank or whitespace-only text resets the id, so Enter opens the lister again.
			if (this.TXT_PURC_BILL.Text.Trim().Length == 0)
			{
				this.TXT_PURC_BILL.Tag = 0;
			}
		}

		private void TXT_BILNO_Enter(object sender, EventArgs e)
		{
			// Selects the whole bill number when the box gets focus, so typing replaces it.
			this._COMNFUNC.TextSelectAll(this.TXT_BILNO);
		}

		/// <summary>
		/// Each field is a plain int, so a default instance has every field at 0.
		/// </summary>
		public struct AddLessCols
		{
			public int SrNo;

			public int Description;

			public int PostInAC;

			public int RateAmount;

			public int OnAmount;

			public int ALAmount;

			public int Remarks;

			public int OutPut;

			public int TransID;

			public int ACTransID;

			public int Expression;

			public int Behavior;

			public int CalWithBill;

			public int Kind;

			public int SourceVal;

			public int recpay_id;
		}
	}
}
