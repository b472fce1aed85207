// The parts of the job-work inward form that the checkout lacks: its state, constructor and
// ShowMeNow (called by the main window), the grids, the job-card (lot) chooser, totals and the
// save. A job-work inward receives back the pieces sent to a job worker on job cards (outward
// takas of type JOUT): each received piece is saved as an inward taka (JIN) whose contakarow
// points at the outward piece, so the outward's pending count drops (Fetch.GetJOBTAKAs).
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using MySql.Data.MySqlClient;

namespace jobworkins
{
    public partial class jobworkinfrm
    {
        /// <summary>
        /// Built from the database name in the constructor. It supplies the connection string and
        /// the voucher, job-card, max-number and lookup queries used below.
        /// </summary>
        private RaldaDor.Services.Fetch Services;
        /// <summary>
        /// Opened once in the constructor and closed on FormClosed. Every query of the form and the
        /// save transaction run on it, so it must stay open while the form is shown.
        /// </summary>
        private MySqlConnection conn;
        private int _CompanyID;
        private string _AcYear;
        private int _UserID;
        private int _EPTemplateID;
        private string _mnuName = "";
        private int _mnuMasterAcID;
        /// <summary>
        /// Saved on the bill master as pmnuAcTransID.
        /// </summary>
        private int _mnyType;
        /// <summary>
        /// The menu type picks the voucher series, scopes the duplicate-voucher check and is
        /// written to btrans.menu_type.
        /// </summary>
        private string _mnuAccountName = "";
        /// <summary>Pieces are picked one by one from the job card (menu flag 1) instead of one line per lot.</summary>
        private bool TAKAWISE_ENTRY;
        /// <summary>The outward menu's account: the job cards listed are the ones booked on it.</summary>
        private int REFERENCE_ACCOUNT_ID;
        /// <summary>
        /// Set to false whenever the form is cleared for a new entry.
        /// </summary>
        private bool EditMode;
        /// <summary>The pieces chosen so far, one row per piece, keyed by TAKA (the lot's row in flx_lots).</summary>
        private DataTable TAKA_TABLE = new DataTable("TAKAS");
        /// <summary>
        /// Column indices of flx_lots. They are filled in the constructor before SetGrids reads
        /// them.
        /// </summary>
        private flxLOT fLOT;
        /// <summary>
        /// Rounded total of the entry lines' amounts. CalculateNETAmount recomputes it, and the
        /// save writes it to every amount field of the bill master.
        /// </summary>
        private double NET_AMOUNT;

        /// <summary>
        /// Column order of flx_Entry; only names also listed in Shown are visible. The save reads
        /// cells by name through Cell, so reordering here does not change what is written.
        /// </summary>
        private static readonly string[] EntryCols = { "SRNO", "desc1", "lotno", "TAKA", "uid", "ITEMCODE", "dpcs", "CONPCS", "pcs", "QTY", "RATE", "ACITEMRATE", "Amount",
                                                       "WASTE", "PUR_BILL_ID", "OUT_BILL_ID", "JCL", "JFRESH", "JPLAIN", "JRANGE", "JRREMARK", "JRF", "JSECOND", "JTYPE" };
        /// <summary>
        /// Column order of the piece chooser. TAKA_TABLE takes every name but the first ("Srno") as
        /// its columns.
        /// </summary>
        private static readonly string[] TakaCols = { "Srno", "SEL", "desc1", "lotno", "dpcs", "CONPCS", "pcs", "RATE", "Amount", "WASTE", "ITEMCODE", "ACITEMRATE", "uid",
                                                      "PUR_BILL_ID", "TAKA", "JCL", "JFRESH", "JPLAIN", "JRANGE", "JRREMARK", "JRF", "JSECOND", "JTYPE", "OUT_BILL_ID" };
        /// <summary>
        /// Names are matched with exact case, so both spellings are listed: "SRNO" for the entry
        /// grid and "Srno" for the chooser.
        /// </summary>
        private static readonly string[] Shown = { "SRNO", "Srno", "SEL", "desc1", "lotno", "dpcs", "CONPCS", "pcs", "QTY", "RATE", "Amount", "WASTE" };

        public jobworkinfrm(Form parentform, string databasename, int CompanyID, string AcYear, int UserID, int EPTID)
        {
            InitializeComponent();
            MdiParent = parentform;
            _CompanyID = CompanyID;
            _AcYear = AcYear;
            _UserID = UserID;
            _EPTemplateID = EPTID;
            // Tag 0 marks the bill as new. SaveBill inserts when the id it reads from here is 0 or
            // less.
            txt_Bill.Tag = 0;
            Services = new RaldaDor.Services.Fetch(databasename);
            conn = new MySqlConnection(Services.GetConnectionString);
            // The connection is opened before SetGrids and ShowMeNow, which query through it.
            conn.Open();
            // These indices must be set before SetGrids, which uses fLOT.SEL, Mill, outbillid and
            // TAKAROW to type, size and hide the lot columns.
            fLOT.SrNo = 0; fLOT.SEL = 1; fLOT.LOT = 2; fLOT.Voucher = 3; fLOT.Challan = 4; fLOT.chDate = 5; fLOT.Mill = 6; fLOT.outbillid = 7; fLOT.TAKAROW = 8;
            SetGrids();
            txt_Account.SelectedIndexChanged += (s, e) => AccountChanged();
            btn_lots.Click += (s, e) => ShowLots();
            txt_search.KeyPress += txt_search_KeyPress;
            txt_search.TextChanged += txt_search_TextChanged;
            flx_lots.DoubleClick += (s, e) => SelectLOT();
            flx_taka_Entry.AfterEdit += flx_taka_Entry_AfterEdit;
            // OK saves the pieces under the key of the lot they were listed for.
            btn_o_ok.Click += (s, e) => { if (flx_taka_Entry.Rows.Count > 1) pnl_odr_lst.Tag = (int)Conversion.Val(flx_taka_Entry[1, "TAKA"]); };
            // Subscribed after the lambda above, so it runs once pnl_odr_lst.Tag already holds the
            // first chooser row's TAKA key.
            btn_o_ok.Click += btn_o_ok_Click;
            btn_o_cancel.Click += (s, e) => ShowTakaEntry(false, 0, 0, "");
            // An edit recomputes that line's amount first and then the form totals, so the totals
            // include the new amount.
            flx_Entry.AfterEdit += (s, e) => { EvaluatateFormulaAndTotals(e.Row, flx_Entry); CalculateNETAmount(true); };
            flx_Entry.KeyDown += flx_Entry_KeyDown;
            btn_Save.Click += (s, e) => SaveBill();
            btn_Close.Click += (s, e) => Close();
            KeyDown += jobworkinfrm_KeyDown;
            // Closes the shared connection when the form goes. The state check skips a connection
            // that is already closed.
            FormClosed += (s, e) => { if (conn.State != ConnectionState.Closed) conn.Close(); };
        }

        /// <summary>Opens the form for menu MenuType: the menu's account, whether pieces are picked one by one, and the outward account.</summary>
        public void ShowMeNow(string MenuName, int MenuAcID, int MenuType, string MenuAcName, int TakaWise, int ReferenceAccount)
        {
            _mnuName = MenuName;
            _mnuMasterAcID = MenuAcID;
            _mnyType = MenuType;
            _mnuAccountName = MenuAcName;
            // Only a flag of exactly 1 turns piece-by-piece picking on; any other value leaves it
            // off.
            TAKAWISE_ENTRY = TakaWise == 1;
            REFERENCE_ACCOUNT_ID = ReferenceAccount;
            // The account list is bound before the form is cleared, and the form is shown only
            // after both. It therefore opens with no job worker chosen and a fresh voucher number.
            RefreshAccountList();
            PrepareToNewEntry();
            Show();
        }

        private void Exceptions(string message, string where)
        {
            // Validation and failure messages all come through here, headed by the bracketed place
            // name, e.g. "[SaveBill]" followed by the exception text.
            MessageBox.Show("[" + where + "]\r\n" + message, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        /// <summary>
        /// Resets a grid to a single header row with no fixed columns and one named column per
        /// entry of names.
        /// </summary>
        private static void SetColumns(C1FlexGrid g, string[] names)
        {
            g.Rows.Count = 1;
            g.Rows.Fixed = 1;
            g.Cols.Count = names.Length;
            g.Cols.Fixed = 0;
            g.AllowEditing = true;
            for (int c = 0; c < names.Length; c++)
            {
                g.Cols[c].Name = names[c];
                // Captions are matched case-insensitively, so "SRNO" and "Srno" both read "Sr.No",
                // "desc1" reads "Item" and "lotno" reads "Job Card". Any other column is captioned
                // with its own name.
                g[0, c] = names[c].ToUpper() == "SRNO" ? "Sr.No" : names[c].ToUpper() == "DESC1" ? "Item" : names[c].ToUpper() == "LOTNO" ? "Job Card" : names[c];
                g.Cols[c].Visible = Array.Exists(Shown, n => n == names[c]);
            }
        }

        private void SetGrids()
        {
            SetColumns(flx_Entry, EntryCols);
            foreach (string c in new[] { "dpcs", "CONPCS", "pcs", "QTY", "RATE", "ACITEMRATE", "Amount", "WASTE" })
            {
                flx_Entry.Cols[c].DataType = typeof(double);
                // Piece counts show as whole numbers and everything else with two decimals. "pcs",
                // "dpcs" and "CONPCS" get "0", while "QTY", "RATE" and "Amount" get "0.00".
                flx_Entry.Cols[c].Format = c == "pcs" || c.EndsWith("PCS", StringComparison.OrdinalIgnoreCase) ? "0" : "0.00";
            }
            flx_Entry.Cols["desc1"].Width = 220;
            SetColumns(flx_taka_Entry, TakaCols);
            flx_taka_Entry.Cols["SEL"].DataType = typeof(bool);
            foreach (string c in new[] { "dpcs", "CONPCS", "pcs", "RATE", "Amount", "WASTE" }) flx_taka_Entry.Cols[c].DataType = typeof(double);
            flx_taka_Entry.Cols["desc1"].Width = 200;
            // TAKA is the only int column, so the Select("TAKA=" + n) filters compare it as a
            // number. Every other column holds text.
            TAKA_TABLE.Columns.Clear();
            for (int c = 1; c < TakaCols.Length; c++) TAKA_TABLE.Columns.Add(TakaCols[c], TakaCols[c] == "TAKA" ? typeof(int) : typeof(string));
            // Captions are listed in fLOT index order, SrNo 0 through TAKAROW 8. Reordering them
            // breaks every lookup through fLOT.
            string[] lot = { "SrNo", "SEL", "Job Card", "Voucher", "Challan", "Date", "Mill", "outbillid", "TAKAROW" };
            flx_lots.Rows.Count = 1;
            flx_lots.Rows.Fixed = 1;
            flx_lots.Cols.Count = lot.Length;
            flx_lots.Cols.Fixed = 0;
            for (int c = 0; c < lot.Length; c++)
            {
                flx_lots.Cols[c].Name = lot[c];
                flx_lots[0, c] = lot[c];
            }
            flx_lots.Cols[fLOT.SEL].DataType = typeof(bool);
            // The outward bill id and the lot key stay on each lot row but are hidden.
            flx_lots.Cols[fLOT.outbillid].Visible = false;
            flx_lots.Cols[fLOT.TAKAROW].Visible = false;
            flx_lots.Cols[fLOT.Mill].Width = 200;
        }

        private void RefreshAccountList()
        {
            try
            {
                var dt = new DataTable();
                // Loads every account ordered by name. The combo shows AcName and yields TrnasID
                // as its value.
                using (var da = new MySqlDataAdapter("SELECT TrnasID, AcName FROM accountmaster ORDER BY AcName;", conn)) da.Fill(dt);
                txt_Account.DisplayMember = "AcName";
                txt_Account.ValueMember = "TrnasID";
                txt_Account.DataSource = dt;
                // No account is chosen after binding, so txt_Account.Tag stays at 0. ShowLots and
                // SaveBill refuse to run until a job worker is picked.
                txt_Account.SelectedIndex = -1;
            }
            catch (Exception ex) { Exceptions(ex.Message, "RefreshAccountList"); }
        }

        private void AccountChanged()
        {
            // TrnasID can come back as int or long depending on the column type, hence both
            // checks. Any other value, such as null with nothing selected, gives 0.
            txt_Account.Tag = txt_Account.SelectedValue is int || txt_Account.SelectedValue is long || txt_Account.SelectedValue is string
                ? Convert.ToInt32(txt_Account.SelectedValue) : 0;
            // Builds the title from the account text and the voucher number; PrepareToNewEntry
            // later writes its own title.
            Text = "Job Work Inward of " + txt_Account.Text + " [Voucher " + txt_VucherNo.Text + "]";
        }

        private void PrepareToNewEntry()
        {
            EditMode = false;
            // Reset to 0 so the next save inserts a new bill instead of updating the last one.
            txt_Bill.Tag = 0;
            TAKA_TABLE.Rows.Clear();
            flx_Entry.Rows.Count = 1;
            try
            {
                // The voucher info is a ';'-separated string. Only its first part is used, as both
                // the voucher and the challan number.
                string[] v = Services.GetVoucherInfo(_mnyType, _CompanyID, conn).Split(';');
                txt_VucherNo.Text = v[0];
                txt_Bill.Text = v[0];
            }
            catch (Exception ex) { Exceptions(ex.Message, "PrepareToNewEntry"); }
            // Uses the same dd/MM/yyyy format that SaveBill parses exactly; any other text fails
            // the date check at save.
            txtmsk_Date.Text = DateTime.Now.ToString("dd/MM/yyyy");
            // On the emptied grid this gives NET_AMOUNT 0 and the label "0 Pcs  0.00".
            CalculateNETAmount(true);
            Text = "New Job Work Inward " + _mnuName + " [Voucher " + txt_VucherNo.Text + "]";
        }

        private void jobworkinfrm_KeyDown(object sender, KeyEventArgs e)
        {
            // F3 opens the job-card chooser, F9 closes and Ctrl+S saves. Escape acts only while
            // the chooser panel is visible.
            if (e.KeyCode == Keys.F3) ShowLots();
            else if (e.KeyCode == Keys.F9) Close();
            else if (e.Control && e.KeyCode == Keys.S) SaveBill();
            else if (e.KeyCode == Keys.Escape && pnl_odr_lst.Visible) ShowTakaEntry(false, 0, 0, "");
        }

        /// <summary>Lists the job worker's job cards that still have pieces out, and opens the chooser.</summary>
        private void ShowLots()
        {
            // Conversion.Val of the Tag is 0 while no job worker has been picked.
            if (Conversion.Val(txt_Account.Tag) == 0)
            {
                MessageBox.Show("Select the Job Worker first.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                txt_Account.Focus();
                return;
            }
            try
            {
                // Passes the current bill's id (0 for a new bill) along with the job worker, the
                // outward account and the company.
                DataTable dt = Services.GetJOBCards(Convert.ToInt32(Conversion.Val(txt_Account.Tag)), REFERENCE_ACCOUNT_ID, _CompanyID, Convert.ToInt32(Conversion.Val(txt_Bill.Tag)), conn);
                flx_lots.Rows.Count = 1;
                foreach (DataRow dr in dt.Rows)
                {
                    // Data rows start at 1 below the header, so the first card gets SrNo "001".
                    int r = flx_lots.Rows.Add().Index;
                    flx_lots[r, fLOT.SrNo] = r.ToString("000");
                    flx_lots[r, fLOT.SEL] = false;
                    flx_lots[r, fLOT.LOT] = dr["LOTNO"];
                    flx_lots[r, fLOT.Voucher] = dr["VoucherNo"];
                    flx_lots[r, fLOT.Challan] = dr["Bill"];
                    // A date value is shown as dd/MM/yyyy; anything else is shown as its text.
                    flx_lots[r, fLOT.chDate] = dr["BillDate"] is DateTime d ? d.ToString("dd/MM/yyyy") : Convert.ToString(dr["BillDate"]);
                    flx_lots[r, fLOT.Mill] = dr["AcName"];
                    flx_lots[r, fLOT.outbillid] = dr["outbillid"];
                    // The lot's key for its pieces in TAKA_TABLE and on the entry lines.
                    flx_lots[r, fLOT.TAKAROW] = r;
                }
                flx_taka_Entry.Rows.Count = 1;
                // The pieces chosen go into an empty line at the end of the entry grid.
                int last = flx_Entry.Rows.Count - 1;
                // An empty last line is reused. With only the header (last is 0) or a filled last
                // line, a new row is added. E.g. header plus two filled lines: last is 2, its
                // desc1 is set, so row 3 is added.
                if (last < 1 || flx_Entry.GetDataDisplay(last, "desc1").Trim().Length > 0) last = flx_Entry.Rows.Add().Index;
                flx_Entry.Row = last;
                flx_Entry[last, "SRNO"] = last.ToString("000");
                // Passing 0 as the lot key leaves pnl_odr_lst.Tag as it was.
                ShowTakaEntry(true, 0, 0, "");
                SearchLOT();
                txt_search.Focus();
            }
            catch (Exception ex) { Exceptions(ex.Message, "ShowLots"); }
        }

        /// <summary>Shows or hides the chooser; showing it for a lot keeps that lot's key in pnl_odr_lst.Tag for OK.</summary>
        private void ShowTakaEntry(bool show, int pTakaRow, int mRow, string pLotNo)
        {
            if (show)
            {
                // Only a positive lot key replaces the one kept for OK.
                if (pTakaRow > 0) pnl_odr_lst.Tag = pTakaRow;
                pnl_odr_lst.Visible = true;
                pnl_odr_lst.BringToFront();
            }
            else
            {
                pnl_odr_lst.Visible = false;
                // Hiding the chooser returns focus to the entry grid.
                flx_Entry.Focus();
            }
        }

        /// <summary>A piece of lot pTakaRow already chosen (kept in TAKA_TABLE) under its uid.</summary>
        private bool GetExistedLOTTAKA(string pLotNo, int pTakaRow, string pUid)
        {
            // Filters by the numeric lot key first, then requires both uid and lotno to match as
            // text. An empty table or no match gives false.
            foreach (DataRow r in TAKA_TABLE.Select("TAKA=" + pTakaRow))
                if (Convert.ToString(r["uid"]) == pUid && Convert.ToString(r["lotno"]) == pLotNo) return true;
            return false;
        }

        /// <summary>
        /// The match ignores case, so "conpcs" or "qty" find the columns named "CONPCS" and "QTY".
        /// Returns -1 when no column has the name.
        /// </summary>
        private int FindColumn(string name)
        {
            for (int c = 0; c < flx_Entry.Cols.Count; c++)
                if (string.Equals(flx_Entry.Cols[c].Name, name, StringComparison.OrdinalIgnoreCase)) return c;
            return -1;
        }

        /// <summary>A line's amount is its received pieces at its rate.</summary>
        private void EvaluatateFormulaAndTotals(int mRow, C1FlexGrid grd)
        {
            // The header row (0) and rows beyond the grid are ignored.
            if (mRow < 1 || mRow >= grd.Rows.Count) return;
            // Conversion.Val reads the leading number of the display text and gives 0 for a blank
            // or non-numeric cell.
            double pcs = Conversion.Val(grd.GetDataDisplay(mRow, "pcs"));
            double rate = Conversion.Val(grd.GetDataDisplay(mRow, "RATE"));
            // E.g. 12 pcs at rate 35.5 gives 426.00.
            grd[mRow, "Amount"] = Math.Round(pcs * rate, 2);
        }

        /// <summary>Totals of the entry lines (pieces and amount) into lbl_total; false when the grid holds an unreadable value.</summary>
        private bool CalculateNETAmount(bool showTotals)
        {
            try
            {
                double pcs = 0, amount = 0;
                // Every data row counts, with blank ones adding 0. E.g. lines of 4 and 6 pcs with
                // amounts 300.5 and 120 give "10 Pcs  420.50".
                for (int r = 1; r < flx_Entry.Rows.Count; r++)
                {
                    pcs += Conversion.Val(flx_Entry.GetDataDisplay(r, "pcs"));
                    amount += Conversion.Val(flx_Entry.GetDataDisplay(r, "Amount"));
                }
                NET_AMOUNT = Math.Round(amount, 2);
                // With showTotals false, only NET_AMOUNT is refreshed and the label keeps its
                // text.
                if (showTotals) lbl_total.Text = pcs.ToString("0") + " Pcs  " + NET_AMOUNT.ToString("0.00");
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "CalculateNETAmount");
                return false;
            }
        }

        private void flx_Entry_KeyDown(object sender, KeyEventArgs e)
        {
            // Shift+Delete removes the current line. The header row (0) is never removed.
            if (e.Shift && e.KeyCode == Keys.Delete && flx_Entry.Row > 0)
            {
                int r = flx_Entry.Row;
                string taka = flx_Entry.GetDataDisplay(r, "TAKA"), uid = flx_Entry.GetDataDisplay(r, "uid");
                // DataTable.Select returns an array, so removing rows inside the loop does not
                // disturb the iteration. Dropping the line's pieces from TAKA_TABLE makes
                // GetExistedLOTTAKA treat them as not chosen.
                foreach (DataRow t in TAKA_TABLE.Select("TAKA=" + (int)Conversion.Val(taka)))
                    if (Convert.ToString(t["uid"]) == uid) TAKA_TABLE.Rows.Remove(t);
                flx_Entry.Rows.Remove(r);
                // Renumbers the remaining lines from "001" so the numbers stay contiguous.
                for (int i = 1; i < flx_Entry.Rows.Count; i++) flx_Entry[i, "SRNO"] = i.ToString("000");
                CalculateNETAmount(true);
            }
        }

        #region Save
        /// <summary>
        /// Saves the inward: the bill master, one btrans line and one JIN taka per entry line (its
        /// contakarow the outward piece), in one transaction. Returns the bill's TrnasID, 0 when
        /// nothing was saved.
        /// </summary>
        private int SaveBill()
        {
            // Validation runs before the try block, so a refused save neither changes the cursor
            // nor opens a transaction.
            int party = Convert.ToInt32(Conversion.Val(txt_Account.Tag));
            if (party == 0) { Exceptions("Job Worker not valid.", "Validation"); return 0; }
            if (txt_Bill.Text.Trim().Length == 0) { Exceptions("Challan number not valid.", "Validation"); return 0; }
            DateTime billDate;
            // The date must be exactly dd/MM/yyyy, as PrepareToNewEntry writes it.
            if (!DateTime.TryParseExact(txtmsk_Date.Text, "dd/MM/yyyy", null, System.Globalization.DateTimeStyles.None, out billDate))
            {
                Exceptions("Date not valid.", "Validation");
                return 0;
            }
            var lines = new List<int>();
            // A line is saved only when it has an item description and a CONPCS above 0. E.g. a
            // line with pcs but CONPCS 0 is left out.
            for (int r = 1; r < flx_Entry.Rows.Count; r++)
                if (flx_Entry.GetDataDisplay(r, "desc1").Trim().Length > 0 && Conversion.Val(flx_Entry.GetDataDisplay(r, "CONPCS")) > 0) lines.Add(r);
            if (lines.Count == 0) { Exceptions("There is no piece received.", "Validation"); return 0; }
            // The save is refused when EntryExist reports a match above 0. A match is the same
            // voucher number, company and menu type on another bill, whose TrnasID differs from
            // the Tag (0 for a new bill).
            if (Services.EntryExist("billmaster", "VoucherNo=" + Conversion.Val(txt_VucherNo.Text) + " AND CoID=" + _CompanyID + " AND MenuType=" + _mnyType + " AND TrnasID<>" + Conversion.Val(txt_Bill.Tag), conn, false) > 0)
            {
                Exceptions("Voucher number already exist.", "Validation");
                return 0;
            }
            // Recomputed so the NET_AMOUNT written below matches the grid as it is now.
            CalculateNETAmount(true);
            int id = Convert.ToInt32(Conversion.Val(txt_Bill.Tag));
            // A Tag of 0 or less means insert; a positive Tag updates that bill.
            bool isNew = id <= 0;
            MySqlTransaction trn = null;
            try
            {
                Cursor = Cursors.WaitCursor;
                // A new bill's TrnasID comes from GetMaxNo on billmaster.TrnasID, fetched before
                // the transaction starts.
                if (isNew) id = Convert.ToInt32(Services.GetMaxNo("billmaster", "TrnasID", "", conn));
                double totPcs = 0;
                // Only the lines being saved count toward ptot_pcs.
                foreach (int r in lines) totPcs += Conversion.Val(flx_Entry.GetDataDisplay(r, "pcs"));
                trn = conn.BeginTransaction();
                // Bill and challan both take the upper-cased challan text, and every date field
                // takes the bill date. plotno takes the lot of the first saved line only.
                var master = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase)
                {
                    { "pTrnasID", id }, { "pVoucherNo", txt_VucherNo.Text.Trim() }, { "pCoID", _CompanyID }, { "pMenuType", _mnyType },
                    { "pAcTrnasID", party }, { "pGCODE", Services.GetAccountPartyGroupID(party, conn) }, { "pmnuAcTransID", _mnuMasterAcID },
                    { "pBill", txt_Bill.Text.Trim().ToUpper() }, { "pChalln", txt_Bill.Text.Trim().ToUpper() }, { "pBillDate", billDate },
                    { "pRemarks", txt_remarks.Text.Trim() }, { "pNetAmount", NET_AMOUNT }, { "pActualNetAmount", NET_AMOUNT }, { "pGAmt", NET_AMOUNT },
                    { "pact_recamt", NET_AMOUNT }, { "pUserID", _UserID }, { "pUpdatedUser", _UserID }, { "pCreatedOn", DateTime.Now }, { "pUpdatedOn", DateTime.Now },
                    { "pEPTID", _EPTemplateID }, { "pchdt", billDate }, { "pcheckdt", billDate }, { "pduedate", billDate }, { "pOrderDate", billDate }, { "pLRDate", billDate },
                    { "ptot_pcs", totPcs }, { "plotno", Convert.ToString(flx_Entry.GetDataDisplay(lines[0], "lotno")) }
                };
                // Uses Insert_Bill_Master for a new id and Update_Bill_Master for an existing one,
                // both inside the transaction.
                using (var cmd = new MySqlCommand(isNew ? "Insert_Bill_Master" : "Update_Bill_Master", conn, trn))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    RaldaDor.Services.Fetch.AddProcedureParameters(cmd, master);
                    cmd.ExecuteNonQuery();
                }
                // Deletes this bill's earlier lines and JIN takas before rewriting them, so a
                // re-save replaces rather than adds. Takas of other types on the same bill id are
                // kept, and for a new bill nothing matches.
                foreach (string table in new[] { "btrans", "takas" })
                    using (var cmd = new MySqlCommand("DELETE FROM " + table + (table == "btrans" ? " WHERE billtransid=@id" : " WHERE billid=@id AND trtype='JIN'"), conn, trn))
                    {
                        cmd.Parameters.AddWithValue("@id", id);
                        cmd.ExecuteNonQuery();
                    }
                // Base for the taka ids: the line with srno n gets takaID + n - 1, so the first
                // line takes takaID itself.
                long takaID = Services.GetMaxNo("takas", "trnasid", "", conn);
                // A set, so each outward bill is checked once after the save, however many lines
                // return to it.
                var outBills = new HashSet<int>();
                int srno = 0;
                foreach (int r in lines)
                {
                    srno++;
                    string row = id.ToString("000000000000000") + "." + srno.ToString("000");
                    // ppcs and pqty repeat the pcs and qty values.
                    using (var cmd = new MySqlCommand("INSERT INTO btrans (trnasid,billtransid,companyid,menu_type,srno,billdt,desc1,itemcode,lotno,taka,uid,dpcs,conpcs,pcs,qty,ppcs,pqty,rate,acitemrate,amount,waste,pur_bill_id,out_bill_id,jcl,jfresh,jplain,jrange,jrremark,jrf,jsecond,jtype,party_id) " +
                        "VALUES (@trnasid,@billtransid,@companyid,@menu_type,@srno,@billdt,@desc1,@itemcode,@lotno,@taka,@uid,@dpcs,@conpcs,@pcs,@qty,@pcs,@qty,@rate,@acitemrate,@amount,@waste,@pur_bill_id,@out_bill_id,@jcl,@jfresh,@jplain,@jrange,@jrremark,@jrf,@jsecond,@jtype,@party_id);", conn, trn))
                    {
                        var p = cmd.Parameters;
                        p.AddWithValue("@trnasid", id.ToString("000000000000") + "." + srno.ToString("000"));
                        p.AddWithValue("@billtransid", id);
                        p.AddWithValue("@companyid", _CompanyID);
                        p.AddWithValue("@menu_type", _mnyType);
                        p.AddWithValue("@srno", srno);
                        p.AddWithValue("@billdt", billDate);
                        p.AddWithValue("@desc1", Cell(r, "desc1"));
                        p.AddWithValue("@itemcode", Conversion.Val(Cell(r, "ITEMCODE")));
                        p.AddWithValue("@lotno", Cell(r, "lotno"));
                        p.AddWithValue("@taka", Cell(r, "TAKA"));
                        p.AddWithValue("@uid", Cell(r, "uid"));
                        // Lower-case names resolve through Cell's case-insensitive lookup.
                        // JRREMARK and JTYPE are text and are added separately below.
                        foreach (string n in new[] { "dpcs", "conpcs", "pcs", "qty", "rate", "acitemrate", "amount", "waste", "jcl", "jfresh", "jplain", "jrange", "jrf", "jsecond" })
                            p.AddWithValue("@" + n, Conversion.Val(Cell(r, n)));
                        p.AddWithValue("@pur_bill_id", Conversion.Val(Cell(r, "PUR_BILL_ID")));
                        p.AddWithValue("@out_bill_id", Conversion.Val(Cell(r, "OUT_BILL_ID")));
                        p.AddWithValue("@jrremark", Cell(r, "JRREMARK"));
                        p.AddWithValue("@jtype", Cell(r, "JTYPE"));
                        p.AddWithValue("@party_id", party);
                        cmd.ExecuteNonQuery();
                    }
                    // billid and billtransid both take the bill id, and takarow and uid both take
                    // the row key built above.
                    using (var cmd = new MySqlCommand("INSERT INTO takas (trnasid,billid,billtransid,takarow,uid,trtype,lotno,itemcode,contakarow,cpcs,pcs,rate,amount,waste,ubillid,rowno) " +
                        "VALUES (@trnasid,@billid,@billid,@takarow,@takarow,'JIN',@lotno,@itemcode,@contakarow,@cpcs,@pcs,@rate,@amount,@waste,@ubillid,@rowno);", conn, trn))
                    {
                        var p = cmd.Parameters;
                        p.AddWithValue("@trnasid", takaID + srno - 1);
                        p.AddWithValue("@billid", id);
                        p.AddWithValue("@takarow", row);
                        p.AddWithValue("@lotno", Cell(r, "lotno"));
                        p.AddWithValue("@itemcode", Cell(r, "ITEMCODE"));
                        // The outward piece this returns: its takarow (the lot-wise line carries it in uid too).
                        p.AddWithValue("@contakarow", Cell(r, "uid"));
                        p.AddWithValue("@cpcs", Conversion.Val(Cell(r, "CONPCS")));
                        p.AddWithValue("@pcs", Conversion.Val(Cell(r, "pcs")));
                        p.AddWithValue("@rate", Conversion.Val(Cell(r, "RATE")));
                        p.AddWithValue("@amount", Conversion.Val(Cell(r, "Amount")));
                        p.AddWithValue("@waste", Conversion.Val(Cell(r, "WASTE")));
                        // ubillid records the outward bill the piece came from.
                        p.AddWithValue("@ubillid", Conversion.Val(Cell(r, "OUT_BILL_ID")));
                        p.AddWithValue("@rowno", srno);
                        cmd.ExecuteNonQuery();
                    }
                    // A line with no outward bill gives 0 here, which SetJobCardClearance skips.
                    outBills.Add(Convert.ToInt32(Conversion.Val(Cell(r, "OUT_BILL_ID"))));
                }
                // trn is cleared after commit so that a failure in the later steps does not try to
                // roll back a committed transaction.
                trn.Commit();
                trn = null;
                txt_Bill.Tag = id;
                // Runs after commit and outside the transaction, so the pending check sees the
                // pieces just saved.
                SetJobCardClearance(outBills, party);
                // Clears the form for the next inward and resets txt_Bill.Tag to 0.
                PrepareToNewEntry();
                return id;
            }
            catch (Exception ex)
            {
                // Rolls back only an open transaction. A failure before BeginTransaction, such as
                // in GetMaxNo, leaves trn null.
                trn?.Rollback();
                Exceptions(ex.Message, "SaveBill");
                return 0;
            }
            finally { Cursor = Cursors.Default; }
        }

        private string Cell(int r, string col)
        {
            int c = FindColumn(col);
            // A missing column gives "", which Conversion.Val turns into 0.
            return c < 0 ? "" : flx_Entry.GetDataDisplay(r, c);
        }

        /// <summary>A job card with no piece left pending is marked cleared ('1') so it is no more listed; else '0'.</summary>
        private void SetJobCardClearance(IEnumerable<int> outBills, int party)
        {
            foreach (int bill in outBills)
            {
                // Lines with no outward bill (0) are skipped.
                if (bill <= 0) continue;
                string lot = "";
                using (var cmd = new MySqlCommand("SELECT lotno FROM billmaster WHERE TrnasID=@id", conn))
                {
                    cmd.Parameters.AddWithValue("@id", bill);
                    // Convert.ToString turns a missing row (null) into "", so the pending check
                    // then runs for an empty lot.
                    lot = Convert.ToString(cmd.ExecuteScalar());
                }
                // The card counts as pending when GetJOBTAKAs returns any row for the lot, job
                // worker and company.
                bool pending = Services.GetJOBTAKAs(lot, party, _CompanyID, 0, conn).Rows.Count > 0;
                // Runs on the connection with no transaction, one update per outward bill.
                using (var cmd = new MySqlCommand("UPDATE billmaster SET takacleared=@c WHERE TrnasID=@id", conn))
                {
                    cmd.Parameters.AddWithValue("@c", pending ? "0" : "1");
                    cmd.Parameters.AddWithValue("@id", bill);
                    cmd.ExecuteNonQuery();
                }
            }
        }
        #endregion
    }
}
