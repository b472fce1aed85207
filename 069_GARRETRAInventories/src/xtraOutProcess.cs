// The follow-on voucher of a saved general outward (069 outwardform's Copy Bill): the user picks
// the sale menu and the date, and the outward's header and item rows are copied into a new bill of
// that menu, its items pointing back at the outward (PUR_BILL_ID). XShow returns the new bill's
// TrnasID, 0 when cancelled or when nothing could be made.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using MySql.Data.MySqlClient;

namespace GARRETRA.Inventories
{
    /// <summary>
    /// XShow loads the menus numbered 201 to 299, shows the dialog and passes the chosen menu and
    /// parsed date to CreateVoucher. CreateVoucher works inside one transaction on the caller's
    /// connection. It takes the next bill id and voucher number through Scalar, then copies the
    /// header row and the item rows with two INSERT ... SELECT statements run by Exec. Columns
    /// supplies every remaining column of each table by name, so fields the code does not set are
    /// carried over from the outward unchanged. Any exception rolls back both inserts, so the
    /// header and its items are written together or not at all.
    /// </summary>
    public class xtraOutProcess : Form
    {
        private readonly ComboBox cmbMenu = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Left = 90, Top = 12, Width = 220 };
        private readonly MaskedTextBox txtDate = new MaskedTextBox { Mask = "00/00/0000", Left = 90, Top = 42, Width = 90 };
        private readonly Label lblInfo = new Label { Left = 12, Top = 72, Width = 300, Height = 36 };
        private readonly Button btnOk = new Button { Text = "&Create", Left = 150, Top = 112, Width = 75, DialogResult = DialogResult.OK };
        private readonly Button btnCancel = new Button { Text = "&Cancel", Left = 235, Top = 112, Width = 75, DialogResult = DialogResult.Cancel };

        public xtraOutProcess(string databasename)
        {
            Text = "Outward Process";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MaximizeBox = false; MinimizeBox = false;
            ClientSize = new Size(322, 146);
            Controls.AddRange(new Control[] { new Label { Text = "Menu", Left = 12, Top = 15, Width = 70 }, cmbMenu,
                                              new Label { Text = "Date", Left = 12, Top = 45, Width = 70 }, txtDate, lblInfo, btnOk, btnCancel });
            AcceptButton = btnOk; CancelButton = btnCancel;
        }

        public int XShow(Form parent, MySqlConnection conn, int billid, int companyid, string billdate, string accountname, int accountid, C1FlexGrid grid,
                         string challan, string challandate, double amount, double netamount, int userid, int brokerid, int menutype, DataTable ept)
        {
            // An unsaved outward (id 0 or less) has nothing to copy, so no dialog is shown.
            if (billid <= 0) return 0;
            var menus = new DataTable();
            using (var da = new MySqlDataAdapter("SELECT MenuType, MenuDesc FROM menumaster WHERE MenuType BETWEEN 201 AND 299 ORDER BY MenuDesc;", conn))
                da.Fill(menus);
            cmbMenu.DisplayMember = "MenuDesc"; cmbMenu.ValueMember = "MenuType"; cmbMenu.DataSource = menus;
            txtDate.Text = billdate;
            lblInfo.Text = accountname + " : challan " + challan + " of " + challandate + ", amount " + netamount.ToString("0.00");
            // Returns 0 without creating anything when no menu of that range exists, the dialog is
            // cancelled or no menu is selected.
            if (menus.Rows.Count == 0 || ShowDialog(parent) != DialogResult.OK || cmbMenu.SelectedValue == null) return 0;
            DateTime date;
            // The date must parse exactly as dd/MM/yyyy; a partly blank mask or an impossible day
            // fails and returns 0.
            if (!DateTime.TryParseExact(txtDate.Text, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out date)) return 0;
            return CreateVoucher(conn, billid, companyid, Convert.ToInt32(cmbMenu.SelectedValue), date, userid);
        }

        /// <summary>
        /// Copies the outward (billmaster row and its btrans rows) into a new bill of the menu:
        /// next TrnasID, the menu's next voucher number (also its bill number), the date given; item
        /// rows get new TrnasIDs and PUR_BILL_ID = the outward. Returns the new TrnasID.
        /// </summary>
        internal static int CreateVoucher(MySqlConnection conn, int billid, int companyid, int menutype, DateTime date, int userid)
        {
            // BeginTransaction needs an already open connection; every command below is bound to
            // this transaction so the rollback covers them all.
            MySqlTransaction trn = conn.BeginTransaction();
            try
            {
                // Reading the ids inside the transaction keeps the new header and its item rows
                // tied to the same newId.
                int newId = Scalar(conn, trn, "SELECT IFNULL(MAX(TrnasID),0)+1 FROM billmaster;");
                // Numbers are counted per menu and company: if the highest VoucherNo is "41", the
                // new voucher gets 42, which is also written to bill and billno.
                int vhno = Scalar(conn, trn, "SELECT IFNULL(MAX(CAST(VoucherNo AS UNSIGNED)),0)+1 FROM billmaster WHERE MenuType=@m AND CoID=@c;", menutype, companyid);
                // The columns set explicitly in the INSERT are skipped here, so each one appears
                // only once in the column list.
                List<string> mcols = Columns(conn, trn, "billmaster", "trnasid", "voucherno", "menutype", "billdate", "bill", "billno", "userid", "createdon");
                // The same column list is used in the INSERT and the SELECT, which keeps every
                // copied value in its own column.
                Exec(conn, trn, "INSERT INTO billmaster (trnasid, voucherno, menutype, billdate, bill, billno, userid, createdon, " + string.Join(",", mcols) + ") " +
                                "SELECT @n, @v, @m, @d, @v, @v, @u, NOW(), " + string.Join(",", mcols) + " FROM billmaster WHERE TrnasID=@b;",
                     newId, vhno.ToString(), menutype, date, userid, billid);
                // The current highest item id becomes the base that the row numbers are added to.
                int nextTrans = Scalar(conn, trn, "SELECT IFNULL(MAX(TrnasID),0) FROM btrans;");
                List<string> tcols = Columns(conn, trn, "btrans", "trnasid", "billtransid", "billdt", "menu_type", "pur_bill_id");
                // ROW_NUMBER gives consecutive ids after the base in trnasid order: with a base of
                // 500 and three items, the new rows get 501, 502 and 503.
                Exec(conn, trn, "INSERT INTO btrans (trnasid, billtransid, billdt, menu_type, pur_bill_id, " + string.Join(",", tcols) + ") " +
                                "SELECT @t + ROW_NUMBER() OVER (ORDER BY trnasid), @n, @d, @m, @b, " + string.Join(",", tcols) + " FROM btrans WHERE billtransid=@b;",
                     newId, vhno.ToString(), menutype, date, userid, billid, nextTrans);
                trn.Commit();
                return newId;
            }
            catch (Exception ex)
            {
                // Undoes the header insert too when the item copy fails, so no header is left
                // without its items.
                trn.Rollback();
                MessageBox.Show("[xtraOutProcess]\r\n" + ex.Message, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return 0;
            }
        }

        /// <summary>
        /// Returns the table's column names in ordinal order, wrapped in backquotes. A column is
        /// dropped when its lower-cased name is in skip, so skip names must be given in lower case.
        /// </summary>
        private static List<string> Columns(MySqlConnection conn, MySqlTransaction trn, string table, params string[] skip)
        {
            var cols = new List<string>();
            using (var cmd = new MySqlCommand("SELECT COLUMN_NAME FROM information_schema.COLUMNS WHERE TABLE_SCHEMA=DATABASE() AND TABLE_NAME=@t ORDER BY ORDINAL_POSITION;", conn, trn))
            {
                cmd.Parameters.AddWithValue("@t", table);
                using (var rd = cmd.ExecuteReader())
                    while (rd.Read())
                    {
                        string c = rd.GetString(0);
                        if (Array.IndexOf(skip, c.ToLower()) < 0) cols.Add("`" + c + "`");
                    }
            }
            return cols;
        }

        private static int Scalar(MySqlConnection conn, MySqlTransaction trn, string sql, params object[] p)
        {
            using (var cmd = new MySqlCommand(sql, conn, trn))
            {
                // When values are passed, the first is bound as @m and the second as @c; a single
                // value would fail on p[1].
                if (p.Length > 0) { cmd.Parameters.AddWithValue("@m", p[0]); cmd.Parameters.AddWithValue("@c", p[1]); }
                return Convert.ToInt32(cmd.ExecuteScalar());
            }
        }

        /// <summary>
        /// Binds the same seven parameters for both inserts, and each statement uses the names it
        /// contains; nextTrans is only meaningful for the item copy.
        /// </summary>
        private static void Exec(MySqlConnection conn, MySqlTransaction trn, string sql, int newId, string vhno, int menutype, DateTime date, int userid, int billid, int nextTrans = 0)
        {
            using (var cmd = new MySqlCommand(sql, conn, trn))
            {
                cmd.Parameters.AddWithValue("@n", newId);
                cmd.Parameters.AddWithValue("@v", vhno);
                cmd.Parameters.AddWithValue("@m", menutype);
                cmd.Parameters.AddWithValue("@d", date);
                cmd.Parameters.AddWithValue("@u", userid);
                cmd.Parameters.AddWithValue("@b", billid);
                cmd.Parameters.AddWithValue("@t", nextTrans);
                cmd.ExecuteNonQuery();
            }
        }
    }
}
