using System;
using System.Data;
using System.Windows.Forms;
using GARRETRA.Reports.My;
using MySql.Data.MySqlClient;

namespace GARRETRA.Reports
{
	/// <summary>
	/// What the payment register's other pieces leave out: the joining of its handlers (the designer
	/// file joins none), the keys of the form, and the register itself (Show fills the grid, Print prints it).
	/// </summary>
	public partial class payregform
	{
		private void JoinEvents()
		{
			btn_close.Click += btn_close_Click;
			btn_show.Click += btn_show_Click;
			btn_print.Click += btn_print_Click;
			txt_frm_dt.Enter += txt_frm_dt_Enter;
			txt_to_dt.Enter += txt_frm_dt_Enter;
			cmb_account.SelectedIndexChanged += cmb_account_SelectedIndexChanged;
			txt_account.LostFocus += txt_account_LostFocus;
			txt_account.QueryCloseUp += txt_account_QueryCloseUp;
			txt_account.HandleDestroyed += txt_account_HandleDestroyed;
		}

		/// <summary>F5 shows the register, F9 closes the form, Ctrl+P prints.</summary>
		private void repselectionform_KeyDown(object sender, KeyEventArgs e)
		{
			if (!e.Control && !e.Shift && e.KeyCode == Keys.F5) btn_show.PerformClick();
			if (!e.Control && !e.Shift && e.KeyCode == Keys.F9) btn_close.PerformClick();
			if (e.Control && !e.Shift && e.KeyCode == Keys.P) btn_print.PerformClick();
		}

		/// <summary>
		/// The bills of the period that GetWHERE selects (companies, menus, account filter and paid
		/// state), each with its amount, the amount received or paid against it and what is still
		/// pending, in GetORDERBY's order and limited by GetHAVING's condition.
		/// </summary>
		private string GetRegisterSQL(string pWhere, string pOrderBy, string pHaving)
		{
			return "SELECT billmaster.CoID AS CO_ID, billmaster.MenuType AS MENU_TYPE, billmaster.BillDate AS BILL_DATE, billmaster.VoucherNo AS VHNO, billmaster.Bill AS BILL_NO, "
				+ "PARTY.TrnasID AS AC_ID, PARTY.AcName AS ACCOUNT, PARTY.CityName AS CITY, IFNULL(PARTY_GRP.AcName, '') AS PARTY_GROUP, "
				+ "billmaster.NetAmount AS BILL_AMT, billmaster.RecPayAmount AS PAID_AMT, (billmaster.NetAmount - billmaster.RecPayAmount) AS PENDING_AMT, "
				+ "IF(billmaster.Upd = '1', 'PAID', IF(billmaster.RecPayAmount <> 0, 'PART PAID', 'PENDING')) AS STATUS "
				+ "FROM billmaster LEFT JOIN accountmaster PARTY ON (billmaster.AcTrnasID = PARTY.TrnasID) "
				+ "LEFT JOIN accountmaster PARTY_GRP ON (PARTY.AcGrpID = PARTY_GRP.TrnasID) "
				+ pWhere + pHaving + pOrderBy + ";";
		}

		private void btn_show_Click(object sender, EventArgs e)
		{
			bool errors = false;
			try
			{
				string having = GetHAVING(ref errors);
				if (errors) return;
				DTBLE_DATA = new DataTable("PAY_REGISTER");
				using (MySqlDataAdapter da = new MySqlDataAdapter(GetRegisterSQL(GetWHERE(), GetORDERBY(), having), CONN))
				{
					da.SelectCommand.CommandTimeout = CONN.ConnectionTimeout;
					da.Fill(DTBLE_DATA);
				}
				flx.DataSource = DTBLE_DATA;
				flx.AutoSizeCols();
				lbl_fnd_resut.Text = "Total " + DTBLE_DATA.Rows.Count.ToString() + " bill(s).";
			}
			catch (Exception ex)
			{
				MessageBox.Show("[Show]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}

		private void btn_print_Click(object sender, EventArgs e)
		{
			if (flx.Rows.Count <= flx.Rows.Fixed) return;
			flx.PrintGrid(Text);
		}
	}
}
