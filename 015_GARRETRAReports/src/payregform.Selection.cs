/*
 * Drives the selection side of the payment register form. The constructor opens one MySQL
 * connection, CONN, which the form keeps open and shares for its whole life. ShowMeNow sets the
 * report identity, loads the saved templates into the navbar, prepares the filter controls and
 * shows the form; if the templates cannot be loaded it calls CloseMe instead. GetWHERE, GetORDERBY
 * and GetHAVING each turn the current control values into one SQL clause, and btn_show_Click joins
 * them into the register query. CloseMe releases the tables, the settings object and the
 * connection, and it runs again whenever the form closes.
 */
using GARRETRA.Reports.My;
using System;
using System.Data;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout.Utils;
using DevExpress.XtraNavBar;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace GARRETRA.Reports
{
	public partial class payregform : XtraForm
	{
		/// <summary>
		/// Builds the WHERE clause: the bill date range, then the account or group, company, menu
		/// and paid-state conditions, each appended with AND only when it is non-empty.
		/// </summary>
		private string GetWHERE()
		{
			// Both dates are parsed with the current culture outside the try, so text that is not
			// a date throws straight to the caller, where btn_show_Click catches it.
			string result = " WHERE (billmaster.BillDate BETWEEN '" + DateTime.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") + "' AND '" + DateTime.Parse(txt_to_dt.Text).ToString("yyyy/MM/dd") + "') ";
			string companyFilter = "";
			string accountFilter = "";
			string groupFilter = "";
			string menuFilter = "";
			string typeFilter = "";
			try
			{
				// Trimmed and upper-cased before comparing; "Whole" and any text that matches none
				// of the four names leave typeFilter empty, so no paid-state condition is added.
				string type = cmb_type.Text.Trim().ToUpper();
				if (Operators.CompareString(type, "Whole".ToUpper(), false) == 0)
				{
					typeFilter = "";
				}
				else if (Operators.CompareString(type, "Full Paid".ToUpper(), false) == 0)
				{
					// Upd '1' marks a bill paid in full, matching the PAID status in
					// GetRegisterSQL.
					typeFilter = " (billmaster.`Upd`='1') ";
				}
				else if (Operators.CompareString(type, "Part Paid".ToUpper(), false) == 0)
				{
					// Part paid: not marked paid, but some amount has been received or paid
					// against the bill.
					typeFilter = " (billmaster.`Upd`='0' AND `billmaster`.`RecPayAmount`<>0) ";
				}
				else if (Operators.CompareString(type, "Pending".ToUpper(), false) == 0)
				{
					// Only Upd is tested here, so Pending also returns the part-paid bills.
					typeFilter = " (billmaster.`Upd`='0') ";
				}
				// Unlike the type text, this is not trimmed before matching the cases.
				string accountType = cmb_account.Text.ToUpper();
				switch (accountType)
				{
				case "BROKER":
					// Val of a null or 0 EditValue is 0, so when nothing is chosen no filter is
					// added; this holds in every case below.
					if (Conversion.Val(txt_account.EditValue) > 0.0)
					{
						accountFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" (billmaster.`BrokerCode`=", txt_account.EditValue), ") "));
					}
					break;
				case "CITY":
					if (Conversion.Val(txt_account.EditValue) > 0.0)
					{
						// The city is matched by its display text, escaped, with LIKE but no
						// wildcards, so only the whole name matches.
						accountFilter = " (PARTY.`CityName` LIKE '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_account.Text) + "') ";
					}
					break;
				// Both account choices filter the same way, on the bill's account id.
				case "A/C WITH ADD":
				case "ACCOUNT":
					if (Conversion.Val(txt_account.EditValue) > 0.0)
					{
						accountFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" (billmaster.`AcTrnasID`=", txt_account.EditValue), ") "));
					}
					break;
				case "AREA":
					if (Conversion.Val(txt_account.EditValue) > 0.0)
					{
						accountFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" (PARTY.`AreaCode`=", txt_account.EditValue), ") "));
					}
					break;
				// The only choice that fills groupFilter; it tests the group row reached through
				// the PARTY_GRP join.
				case "PARTY GROUP":
					if (Conversion.Val(txt_account.EditValue) > 0.0)
					{
						groupFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" (PARTY_GRP.`TrnasID`=", txt_account.EditValue), ") "));
					}
					break;
				case "HASTE":
					if (Conversion.Val(txt_account.EditValue) > 0.0)
					{
						accountFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" (billmaster.`HasteCode` =", txt_account.EditValue), ") "));
					}
					break;
				case "STATE":
					if (Conversion.Val(txt_account.EditValue) > 0.0)
					{
						// Compares the party's AcState with the chosen lookup id.
						accountFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" (PARTY.AcState= ", txt_account.EditValue), ") "));
					}
					break;
				}
				// Only non-empty display text counts; the EditValue is then inserted as the list
				// inside IN (...).
				if (cmb_comp.Text.Trim().Length > 0)
				{
					companyFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" (billmaster.CoID in (", cmb_comp.EditValue), ")) "));
				}
				if (txt_menu.Text.Trim().Length > 0)
				{
					menuFilter = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(" (billmaster.MenuType in (", txt_menu.EditValue), ")) "));
				}
				// Example: account id 12 with type Pending gives the date range, then " AND
				// (billmaster.`AcTrnasID`=12) ", then " AND  (billmaster.`Upd`='0') ".
				if (accountFilter.Trim().Length > 0)
				{
					result = result + " AND " + accountFilter;
				}
				if (groupFilter.Trim().Length > 0)
				{
					result = result + " AND " + groupFilter;
				}
				if (companyFilter.Trim().Length > 0)
				{
					result = result + " AND " + companyFilter;
				}
				if (menuFilter.Trim().Length > 0)
				{
					result = result + " AND " + menuFilter;
				}
				if (typeFilter.Trim().Length > 0)
				{
					result = result + " AND " + typeFilter;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				// On a failure the result is a single space, so the query gets no WHERE at all,
				// not even the date range.
				result = " ";
				MessageBox.Show(ex.Message, MyProject.Application.Info.Title + " - GetWHERE", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		/// <summary>
		/// Returns a single space, so appending it adds no GROUP BY clause.
		/// </summary>
		private string GetGROUPBY()
		{
			return " ";
		}

		/// <summary>
		/// Maps a grid caption to its column name through _SETTINGS; any failure is reported and
		/// yields "", which GetORDERBY treats as no column.
		/// </summary>
		private string GetColName(string pCaption)
		{
			string result = "";
			try
			{
				result = _SETTINGS.GetColumnName(pCaption);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				result = "";
				MessageBox.Show("[GetColName]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		private string GetORDERBY()
		{
			// Bill date and voucher number always lead the ordering, so the chosen group columns
			// only order bills that share both.
			string result = " order by billmaster.`BillDate`,billmaster.`VoucherNo` ";
			string colName = "";
			try
			{
				// "NONE" is the entry InitializeCtrls adds to both sort lists; anything else is
				// looked up as a caption.
				if (Operators.CompareString(cmb_gp1.Text.ToUpper(), "NONE", false) != 0)
				{
					colName = GetColName(cmb_gp1.Text);
					if (colName.Trim().Length > 0)
					{
						result = result + "," + colName;
					}
				}
				if (Operators.CompareString(cmb_gp2.Text.ToUpper(), "NONE", false) != 0)
				{
					colName = GetColName(cmb_gp2.Text);
					if (colName.Trim().Length > 0)
					{
						result = result + "," + colName;
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				// On a failure the result is "", so the query has no ORDER BY.
				result = "";
				MessageBox.Show(ex.Message, MyProject.Application.Info.Title + " - GetORDERBY", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		/// <summary>
		/// Builds at most one HAVING condition from the condition controls, or returns " " when no
		/// field is chosen; errors is set true when the input is rejected, and btn_show_Click then
		/// skips the query.
		/// </summary>
		private string GetHAVING(ref bool errors)
		{
			string result = " ";
			try
			{
				errors = false;
				if (cmb_con_fields.Text.Trim().Length > 0)
				{
					// Field and operator must both be items of their lists; otherwise the text is
					// rejected before it can reach the SQL.
					if (!cmb_con_fields.Properties.Items.Contains(cmb_con_fields.Text) || !cmb_operator.Properties.Items.Contains(cmb_operator.Text))
					{
						MessageBox.Show("Condition field or operator is not one of the listed values.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
						errors = true;
						return result;
					}
					// The first three letters of the column's data type choose the branch: "DOU",
					// "INT" and "DEC" are numeric, "DAT" is a date, and any other type is compared
					// as text.
					string dataType = Strings.Mid(_SETTINGS.GetColumnDataType(cmb_con_fields.Text), 1, 3).ToUpper();
					if (Operators.CompareString(dataType, "DOU", false) == 0 || Operators.CompareString(dataType, "INT", false) == 0 || Operators.CompareString(dataType, "DEC", false) == 0)
					{
						// Val reads the leading number and invariant culture writes it with a '.':
						// "12.5abc" gives "12.5", and empty text gives "0".
						string number = Conversion.Val(txt_condition.Text).ToString(CultureInfo.InvariantCulture);
						if (Operators.CompareString(cmb_operator.Text.ToUpper(), "LIKE", false) == 0)
						{
							// LIKE and NOT LIKE make no sense for numbers, so they become = and
							// <>: BILL_AMT, LIKE and 500 give " HAVING (BILL_AMT=500) ".
							result = " HAVING (" + cmb_con_fields.Text + "=" + number + ") ";
						}
						else if (Operators.CompareString(cmb_operator.Text.ToUpper(), "NOT LIKE", false) == 0)
						{
							result = " HAVING (" + cmb_con_fields.Text + "<>" + number + ") ";
						}
						else
						{
							// Any other operator is placed between field and number: ">" gives
							// "BILL_AMT>500".
							result = " HAVING (" + cmb_con_fields.Text + cmb_operator.Text + number + ") ";
						}
					}
					else if (Operators.CompareString(dataType, "DAT", false) == 0)
					{
						// Text that is not a date is reported and sets errors, and the result
						// stays " ".
						if (Information.IsDate(txt_condition.Text))
						{
							result = " HAVING (" + cmb_con_fields.Text + " " + cmb_operator.Text + " '" + DateTime.Parse(txt_condition.Text).ToString("yyyy/MM/dd") + "') ";
						}
						else
						{
							MessageBox.Show("Condition field string not a valid date.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
							errors = true;
						}
					}
					else if (Operators.CompareString(cmb_operator.Text.ToUpper(), "LIKE", false) == 0)
					{
						// A trailing % makes this a prefix match: "AB" gives LIKE 'AB%'.
						result = " HAVING (" + cmb_con_fields.Text + " LIKE '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_condition.Text) + "%') ";
					}
					else if (Operators.CompareString(cmb_operator.Text.ToUpper(), "NOT LIKE", false) == 0)
					{
						result = " HAVING (" + cmb_con_fields.Text + " NOT LIKE '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_condition.Text) + "%') ";
					}
					else
					{
						// Other operators compare with the whole escaped text in quotes.
						result = " HAVING (" + cmb_con_fields.Text + cmb_operator.Text + "'" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_condition.Text) + "') ";
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				// On an exception the result is "" while errors stays false, so the caller still
				// runs the query, without a condition.
				result = "";
				MessageBox.Show(ex.Message, MyProject.Application.Info.Title + " - GetHAVING", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		/// <summary>
		/// The closing and key handlers are joined before InitializeComponent; JoinEvents must come
		/// after it because it joins handlers to controls that InitializeComponent creates. The
		/// connection is opened here, so a failure to connect throws out of the constructor.
		/// </summary>
		public payregform(string databasename)
		{
			FormClosing += repselectionform_FormClosing;
			KeyDown += repselectionform_KeyDown;
			InitializeComponent();
			JoinEvents();
			_USERID = 0;
			_DATABASENAME = databasename;
			PARTY_ADDRESS = "";
			DTBLE_DATA = new DataTable();
			DTBLE_LEDGER = new DataTable();
			DTBLE_COMPANY = new DataTable();
			common = new GARRETRA.Common.ControlBindings();
			validator = new GARRETRA.Validators.verify();
			Services = new RaldaDor.Services.Fetch(databasename);
			CONN = new MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString);
			CONN.Open();
		}

		/// <summary>
		/// parant becomes the MDI parent and is also handed to the Settings object.
		/// </summary>
		public void ShowMeNow(Form parant, int pcoid, int pUserid)
		{
			MdiParent = parant;
			Text = "Payment Register";
			COMPANY_ID = pcoid;
			_USERID = pUserid;
			// Report 401 with template 0 named "New" is the starting identity, and it matches the
			// "New" navbar item tagged 0.
			_REP_ID = 401;
			_REP_FRM_ID = 0;
			_REP_NAME = "New";
			// Clears any rows and columns left in the grid before a report is shown.
			flx.Rows.Count = 0;
			flx.Cols.Count = 0;
			_SETTINGS = new GARRETRA.Reports.@interface.Settings(MdiParent, _REP_ID, _REP_FRM_ID, _REP_NAME);
			// Example: a company using 3 decimals gives "0.000"; one using none gives "0.".
			COMPANY_DESIMALS_FORMAT = "0." + Strings.Replace(Strings.Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0", 1, -1, CompareMethod.Binary);
			LayoutControlGroup5.Expanded = false;
			btn_save.Enabled = false;
			btn_proper.Enabled = false;
			lc_find.Expanded = true;
			lc_find.Visibility = LayoutVisibility.Never;
			bgrdcol.srno = 0;
			bgrdcol.template = 1;
			bgrdcol.id = 2;
			// If loading the templates fails, the form is released and never shown.
			if (AddTemplates())
			{
				InitializeCtrls();
				Show();
				return;
			}
			CloseMe();
		}

		/// <summary>
		/// Releases everything the form holds; any exception is swallowed, including one from a
		/// repeated call after _SETTINGS is already null, and the finally block still closes CONN.
		/// </summary>
		private void CloseMe()
		{
			try
			{
				_SETTINGS.Close();
				DTBLE_DATA.Dispose();
				DTBLE_LEDGER.Dispose();
				DTBLE_COMPANY.Dispose();
				validator = null;
				_SETTINGS = null;
				common = null;
				Services = null;
				// Disposing the form is followed by SuppressFinalize on it.
				Dispose(true);
				GC.SuppressFinalize(this);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
			finally
			{
				if (CONN.State != ConnectionState.Closed)
				{
					CONN.Close();
				}
			}
		}

		private void repselectionform_FormClosing(object sender, FormClosingEventArgs e)
		{
			CloseMe();
		}

		/// <summary>
		/// Reads this report's saved templates from the defaultsas database (with the prefix) over
		/// the shared connection; on an error it shows a message and returns an empty table, so
		/// only "New" is listed.
		/// </summary>
		private DataTable GetTemplates()
		{
			DataTable result = new DataTable();
			string sql = "";
			string database = Services.GetDBPrefix + "defaultsas";
			try
			{
				sql = "SELECT * FROM rep_master WHERE (rep_id=" + Conversions.ToString(_REP_ID) + ");";
				CONN.ChangeDatabase(database);
				using (MySql.Data.MySqlClient.MySqlDataAdapter mySqlDataAdapter = new MySql.Data.MySqlClient.MySqlDataAdapter(sql, CONN))
				{
					mySqlDataAdapter.Fill(result);
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				MessageBox.Show("Routines: [GetTemplates]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				ProjectData.ClearProjectError();
			}
			finally
			{
				// Runs whether or not the read failed, so every later query on CONN runs against
				// the company database again.
				CONN.ChangeDatabase(Services.GetDBPrefix + _DATABASENAME);
			}
			return result;
		}

		private bool AddTemplates()
		{
			bool result = false;
			try
			{
				navbar.BeginUpdate();
				navbar.Groups.Clear();
				navbar.Items.Clear();
				NavBarGroup pNavBarGroup = AddNavGroups("Report Templates", false);
				// The fixed first entry, tagged 0.
				AddNavGroupItem("New", pNavBarGroup, 0);
				foreach (DataRow dataRow in GetTemplates().Rows)
				{
					// Each template item is tagged with its row's TrnasID.
					AddNavGroupItem(Conversions.ToString(dataRow["rep_name"]), pNavBarGroup, Conversions.ToInteger(dataRow["TrnasID"]));
				}
				navbar.EndUpdate();
				result = true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				result = false;
				MessageBox.Show("Routines: [AddTemplates]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		private NavBarGroup AddNavGroups(string pCaption, bool pNavigationPaneVisible = true)
		{
			NavBarGroup navBarGroup = new NavBarGroup();
			try
			{
				// Captions are shown in proper case, as item captions are in AddNavGroupItem.
				navBarGroup.Caption = Strings.StrConv(pCaption, VbStrConv.ProperCase, 0);
				navBarGroup.NavigationPaneVisible = pNavigationPaneVisible;
				navbar.Groups.Add(navBarGroup);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				MessageBox.Show("Routines: [AddNavGroups]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				ProjectData.ClearProjectError();
			}
			return navBarGroup;
		}

		private NavBarItem AddNavGroupItem(string pCaption, NavBarGroup pNavBarGroup, int pTag)
		{
			NavBarItem navBarItem = new NavBarItem();
			try
			{
				navBarItem.Caption = Strings.StrConv(pCaption, VbStrConv.ProperCase, 0);
				navBarItem.Tag = pTag;
				// The group is found by its index in navbar.Groups, so it has to be added before
				// items are linked to it.
				navbar.Groups[navbar.Groups.IndexOf(pNavBarGroup)].ItemLinks.Add(navBarItem);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				MessageBox.Show("Routines: [AddNavGroupItem]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				ProjectData.ClearProjectError();
			}
			return navBarItem;
		}

		/// <summary>
		/// Must run after ShowMeNow has set COMPANY_ID and _USERID. Selecting cmb_account's first
		/// item raises SelectedIndexChanged whenever the index changes, which prepares
		/// txt_account's lookup.
		/// </summary>
		private void InitializeCtrls()
		{
			cmb_gp1.Properties.Items.Add("NONE");
			cmb_gp2.Properties.Items.Add("NONE");
			cmb_gp1.SelectedIndex = 0;
			cmb_gp2.SelectedIndex = 0;
			cmb_account.SelectedIndex = 0;
			cmb_type.SelectedIndex = 0;
			cmb_operator.SelectedIndex = 0;
			// The dates come from the company's period start and end.
			txt_frm_dt.Text = Conversions.ToString(validator.get_GetCompanyPediodStart(COMPANY_ID, CONN, 0, ""));
			txt_to_dt.Text = Conversions.ToString(validator.get_GetCompanyPediodEnd(COMPANY_ID, CONN, 0, ""));
			common.SetCompanyCheckedCmbList(cmb_comp, COMPANY_ID, CONN, _USERID);
			// The menu list is limited to sales menus for this user.
			common.SetMenuCheckedCmbList(txt_menu, CONN, GARRETRA.Common.Enumerations.MENUTYPES.SALESONLY, _USERID, false);
		}

		private void btn_close_Click(object sender, EventArgs e)
		{
			Close();
		}

		private void txt_frm_dt_Enter(object sender, EventArgs e)
		{
			// Shared by both date boxes: the caret moves to the start of the text on entering.
			SendKeys.Send("{HOME}");
		}

		/// <summary>
		/// Each known kind sets a prompt and a matching lookup on txt_account, then returns; any
		/// other text falls through and disables txt_account.
		/// </summary>
		private void cmb_account_SelectedIndexChanged(object sender, EventArgs e)
		{
			txt_account.Enabled = true;
			string accountType = cmb_account.Text.ToUpper();
			switch (accountType)
			{
			case "BROKER":
				txt_account.Properties.NullValuePrompt = "Select Broker here";
				common.SetAccountLookUp(txt_account, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER, COMPANY_ID, CONN);
				return;
			case "CITY":
				txt_account.Properties.NullValuePrompt = "Select City here";
				common.SetMiscMasterLookUp(txt_account, GARRETRA.Common.Enumerations.MISCMASTERS.CITY, CONN);
				return;
			case "A/C WITH ADD":
			case "ACCOUNT":
				txt_account.Properties.NullValuePrompt = "Select Account here";
				common.SetAccountLookUp(txt_account, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, COMPANY_ID, CONN);
				return;
			case "AREA":
				txt_account.Properties.NullValuePrompt = "Select Area here";
				common.SetMiscMasterLookUp(txt_account, GARRETRA.Common.Enumerations.MISCMASTERS.AREA, CONN);
				return;
			case "PARTY GROUP":
				txt_account.Properties.NullValuePrompt = "Select Party Group here";
				common.SetPartyGroupLookUp(txt_account, CONN);
				return;
			case "HASTE":
				txt_account.Properties.NullValuePrompt = "Select Haste here";
				common.SetMiscMasterLookUp(txt_account, GARRETRA.Common.Enumerations.MISCMASTERS.HASTE, CONN);
				return;
			case "STATE":
				txt_account.Properties.NullValuePrompt = "Select State here";
				common.SetMiscMasterLookUp(txt_account, GARRETRA.Common.Enumerations.MISCMASTERS.STATE, CONN);
				return;
			}
			txt_account.Enabled = false;
		}

		private void txt_account_HandleDestroyed(object sender, EventArgs e)
		{
		}

		private void txt_account_LostFocus(object sender, EventArgs e)
		{
			// Text that matches no lookup entry is cleared to 0, so GetWHERE's test that the value
			// is above 0 adds no account filter.
			if (!txt_account.IsDisplayTextValid)
			{
				txt_account.ClosePopup();
				txt_account.EditValue = 0;
			}
		}

		private void txt_account_QueryCloseUp(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Closing the lookup popup sends TAB, which moves focus on to the next control.
			SendKeys.Send("{TAB}");
		}
	}
}
