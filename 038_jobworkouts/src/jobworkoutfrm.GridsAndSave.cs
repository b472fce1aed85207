// The parts of the job-work outward form that the checkout lacks: its state, constructor and
// ShowMeNow (called by the main window), the account lister, grids, add/less and totals, and the
// save. A job-work outward sends pieces to a job worker (weaver) on a job card number: the bill
// keeps the job card in billmaster.lotno, and each line is also written as an outward taka (JOUT)
// that the job-work inward form (037) returns against (Fetch.GetJOBCards / GetJOBTAKAs).
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using MySql.Data.MySqlClient;
using jobworkouts.My;

namespace jobworkouts
{
    public partial class jobworkoutfrm
    {
        /// <summary>
        /// Built from the database name. It supplies the connection string, voucher info, max
        /// numbers and the add/less, transporter, haste and broker lists.
        /// </summary>
        private RaldaDor.Services.Fetch Services;
        /// <summary>
        /// Opened in the constructor and closed on FormClosed. Every query and the save transaction
        /// use it.
        /// </summary>
        private MySqlConnection conn;
        private int _CompanyID;
        private string _AcYear;
        private int _UserID;
        private int _EPTemplateID;
        private string _mnuName = "";
        private int _mnuMasterAcID;
        private int _mnyType;
        private string _mnuAccountName = "";
        /// <summary>
        /// True only when ShowMeNow receives a flag of exactly 1.
        /// </summary>
        private bool TAKAWISE_ENTRY;
        /// <summary>
        /// Written to billmaster.refacid on every save of the outward.
        /// </summary>
        private int REFERENCE_ACCOUNT_ID;
        private bool EditMode;
        private bool ALLOW_DESPATCH_DETAILS = true;
        /// <summary>
        /// When above 0, it replaces the table rate of an add/less row whose behaviour is TDS.
        /// </summary>
        private double _TDSPercentage;
        /// <summary>
        /// Pay days: SaveBill sets the due date this many days after the bill date, and
        /// SetAccountMiscInfo puts it in the Pay Days cell.
        /// </summary>
        private int _SDays;
        /// <summary>
        /// Shades caption and computed cells. CalculateNETAmount also reads the colour of a row's
        /// OnAmount cell to decide where that row's base comes from, so the colour carries logic.
        /// </summary>
        private Color _bckColor = Color.SkyBlue;
        /// <summary>
        /// Column indices of flx_AddLess, set in SetGrids before the grid is built.
        /// </summary>
        private AddLessCols flxALCols;
        /// <summary>The grid of the bill this one copies (btn_copybill), set through ITEM_GRID before ShowMeNow.</summary>
        private C1FlexGrid COPY_GRD;
        /// <summary>
        /// Add/less descriptions loaded by LoadAddLessDescriptionsToGrd. SearchAddLessDescription
        /// copies a row's settings from here.
        /// </summary>
        private DataTable ADDLESS_TABLE = new DataTable();
        /// <summary>
        /// Item name to item id, compared without case. For a repeated name, the first id loaded is
        /// kept.
        /// </summary>
        private readonly Dictionary<string, int> ITEMS = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
        /// <summary>
        /// The account box the list is currently open for. Enter or a double-click selects the
        /// highlighted account into it.
        /// </summary>
        private TextBox LISTER_FOR;
        /// <summary>
        /// Set by CalculateNETAmount and written to the bill master as pGAmt and the net amount
        /// fields.
        /// </summary>
        private double GROSS_AMOUNT, NET_AMOUNT;

        /// <summary>
        /// Column order of flx_Entry. The first 16 columns, SRNO through WASTE, are visible;
        /// ITEMCODE, TAKA, uid and PUR_BILL_ID are kept hidden.
        /// </summary>
        private static readonly string[] EntryCols = { "SRNO", "desc1", "pcs", "QTY", "RATE", "Amount", "JCL", "JFRESH", "JPLAIN", "JRANGE", "JRF", "JSECOND", "JTYPE", "JWORK",
                                                       "JRREMARK", "WASTE", "ITEMCODE", "TAKA", "uid", "PUR_BILL_ID" };

        public jobworkoutfrm(Form parentform, string databasename, int CompanyID, string AcYear, int UserID, int EPTID)
        {
            InitializeComponent();
            MdiParent = parentform;
            _CompanyID = CompanyID;
            _AcYear = AcYear;
            _UserID = UserID;
            _EPTemplateID = EPTID;
            Services = new RaldaDor.Services.Fetch(databasename);
            conn = new MySqlConnection(Services.GetConnectionString);
            // Opened before SetGrids and the later loads that query through it.
            conn.Open();
            SetGrids();
            // Events are wired only after the grids exist, since the handlers index grid columns
            // by name.
            WireEvents();
        }

        private void WireEvents()
        {
            txt_job.Validating += txt_job_Validating;
            btn_copybill.Click += btn_copybill_Click;
            txtmsk_Date.KeyDown += txtmsk_Date_KeyDown;
            // Writes the picked day in the dd/MM/yyyy format that SaveBill parses, then hides the
            // calendar and returns focus to the date box.
            MCalendar.DateSelected += (s, e) => { txtmsk_Date.Text = e.Start.ToString("dd/MM/yyyy"); MCalendar.Visible = false; txtmsk_Date.Focus(); };
            // The mill, weaver and delivery boxes share one account list and one set of handlers.
            foreach (TextBox t in new[] { txt_MainAc, txt_Account, txt_delivery })
            {
                // The list opens for a box with no account yet, or as soon as one is typed into.
                t.Enter += (s, e) => { if (Conversion.Val(((TextBox)s).Tag) == 0) ShowAccountLister(true, (TextBox)s); };
                // The list opens only while the box has focus, so a Text set in code, as ShowMeNow
                // does for txt_MainAc, does not open it.
                t.TextChanged += (s, e) =>
                {
                    if (!((TextBox)s).Focused) return;
                    if (!flx_AccList.Visible) ShowAccountLister(true, (TextBox)s);
                    FindAccount(((TextBox)s).Text);
                };
                t.KeyDown += AccountBox_KeyDown;
            }
            // Nothing is selected when the list is not tied to a box.
            flx_AccList.DoubleClick += (s, e) => { if (LISTER_FOR != null) SelectAccount(LISTER_FOR); };
            flx_Entry.Enter += flx_Entry_Enter;
            flx_Entry.MouseDown += flx_Entry_MouseDown;
            flx_Entry.AfterEdit += flx_Entry_AfterEdit;
            flx_Entry.KeyDown += flx_Entry_KeyDown;
            flx_AddLess.BeforeEdit += flx_AddLess_BeforeEdit;
            flx_AddLess.Enter += flx_AddLess_Enter;
            flx_AddLess.KeyDown += flx_AddLess_KeyDown;
            flx_AddLess.MouseDown += flx_AddLess_MouseDown;
            flx_AddLess.AfterEdit += flx_AddLess_AfterEdit;
            flx_Misc.AfterEdit += flx_Misc_AfterEdit;
            flx_Misc.BeforeEdit += flx_Misc_BeforeEdit;
            flx_Misc.KeyDown += flx_Misc_KeyDown;
            btn_Save.Click += (s, e) => SaveBill();
            btn_Close.Click += (s, e) => Close();
            // F9 closes the form, F5 reloads all lists and Ctrl+S saves.
            KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.F9) Close();
                else if (e.KeyCode == Keys.F5) RefreshAllData(EumRefresh.All);
                else if (e.Control && e.KeyCode == Keys.S) SaveBill();
            };
            // Closes the shared connection unless it is already closed.
            FormClosed += (s, e) => { if (conn.State != ConnectionState.Closed) conn.Close(); };
        }

        /// <summary>Opens the form for menu MenuType; TakaWise 1 keeps one line per piece, ReferenceAccount is the menu's reference account.</summary>
        public void ShowMeNow(string MenuName, int MenuAcID, int MenuType, string MenuAcName, int TakaWise, int ReferenceAccount)
        {
            _mnuName = MenuName;
            _mnuMasterAcID = MenuAcID;
            _mnyType = MenuType;
            _mnuAccountName = MenuAcName;
            TAKAWISE_ENTRY = TakaWise == 1;
            REFERENCE_ACCOUNT_ID = ReferenceAccount;
            // The mill box is preset from the menu, so SaveBill's mill check passes without a
            // pick.
            txt_MainAc.Tag = MenuAcID;
            txt_MainAc.Text = MenuAcName;
            // Lists are loaded before the form is cleared and before the totals are computed.
            RefreshAllData(EumRefresh.All);
            PrepareToNewEntry();
            PrepareBillCopy();
            // With false, the totals include the add/less rows.
            CalculateNETAmount(false);
            Show();
        }

        private void Exceptions(string message, string where)
        {
            MessageBox.Show("[" + where + "]\r\n" + message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        private void PrepareToNewEntry()
        {
            EditMode = false;
            // Tag 0 makes the next save insert a new bill.
            txt_Bill.Tag = 0;
            try
            {
                // Only the first ';'-separated part of the voucher info is used, as both voucher
                // and challan number.
                string[] v = Services.GetVoucherInfo(_mnyType, _CompanyID, conn).Split(';');
                txt_VucherNo.Text = v[0];
                txt_Bill.Text = v[0];
            }
            catch (Exception ex) { Exceptions(ex.Message, "PrepareToNewEntry"); }
            txtmsk_Date.Text = DateTime.Now.ToString("dd/MM/yyyy");
            // The calendar allows days up to one year ahead.
            MCalendar.MaxDate = DateTime.Now.Date.AddYears(1);
            flx_Entry.Rows.Count = 1;
            flx_AddLess.Rows.Count = 1;
            // Clears only the value cells (odd columns 1, 3, 5 and 7) of both misc rows, keeping
            // the captions in the even columns.
            for (int r = 0; r < flx_Misc.Rows.Count; r++)
                for (int c = 1; c < flx_Misc.Cols.Count; c += 2) flx_Misc[r, c] = "";
            // Cell [0,3] is the LR Date value, preset to today.
            flx_Misc[0, 3] = txtmsk_Date.Text;
            // Clears the value column of the misc defaults; the captions in column 0 stay.
            for (int r = 0; r < flx_Misc_Defalt.Rows.Count; r++) flx_Misc_Defalt[r, 1] = "";
            Text = "New Jobwork Outward Entry of " + txt_MainAc.Text + " [Voucher " + txt_VucherNo.Text + "]";
        }

        #region Grids
        private void SetGrids()
        {
            var g = flx_Entry;
            g.Rows.Count = 1;
            g.Rows.Fixed = 1;
            g.Cols.Count = EntryCols.Length;
            g.Cols.Fixed = 0;
            g.AllowEditing = true;
            for (int c = 0; c < EntryCols.Length; c++)
            {
                g.Cols[c].Name = EntryCols[c];
                // "desc1" is captioned "Item" and "SRNO" "Sr.No"; other columns show their own
                // names.
                g[0, c] = EntryCols[c] == "desc1" ? "Item" : EntryCols[c] == "SRNO" ? "Sr.No" : EntryCols[c];
                // Index-based, so the visible set depends on the order of EntryCols.
                g.Cols[c].Visible = c < 16;
            }
            foreach (string c in new[] { "pcs", "QTY", "RATE", "Amount", "JCL", "JFRESH", "JPLAIN", "JRANGE", "JRF", "JSECOND", "WASTE" })
                g.Cols[c].DataType = typeof(double);
            // The shaded columns are filled by code: Amount by EvaluatateFormulaAndTotals and SRNO
            // by SetGrdSrNos.
            g.Cols["Amount"].StyleNew.BackColor = _bckColor;
            g.Cols["SRNO"].StyleNew.BackColor = _bckColor;
            g.Cols["desc1"].Width = 200;

            // These indices must follow the order of alNames below: SrNo 0 through SourceValue 14.
            flxALCols.SrNo = 0; flxALCols.Description = 1; flxALCols.PostInAC = 2; flxALCols.RateAmount = 3; flxALCols.OnAmount = 4;
            flxALCols.ALAmount = 5; flxALCols.OutPut = 6; flxALCols.Remarks = 7; flxALCols.TransID = 8; flxALCols.ACTransID = 9;
            flxALCols.Expression = 10; flxALCols.Behavior = 11; flxALCols.CalWithBill = 12; flxALCols.Kind = 13; flxALCols.SourceVal = 14;
            var al = flx_AddLess;
            string[] alNames = { "SrNo", "Description", "PostInAccount", "RateAmount", "OnAmount", "Amount", "OutPutAmount", "Remark", "ALTransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "ALOutput", "SourceValue" };
            al.Rows.Count = 1;
            al.Rows.Fixed = 1;
            al.Cols.Count = alNames.Length;
            al.Cols.Fixed = 0;
            al.AllowEditing = true;
            for (int c = 0; c < alNames.Length; c++)
            {
                al.Cols[c].Name = alNames[c];
                al[0, c] = alNames[c];
                // Columns up to OutPut (6) are visible; Remarks and everything after it stay
                // hidden.
                al.Cols[c].Visible = c <= flxALCols.OutPut;
            }
            // Shown as a check box; SaveAddLess reads its check state.
            al.Cols[flxALCols.PostInAC].DataType = typeof(bool);
            foreach (int c in new[] { flxALCols.RateAmount, flxALCols.OnAmount, flxALCols.ALAmount, flxALCols.OutPut }) al.Cols[c].DataType = typeof(double);
            // The shaded columns are computed, not typed.
            foreach (int c in new[] { flxALCols.SrNo, flxALCols.ALAmount, flxALCols.OutPut }) al.Cols[c].StyleNew.BackColor = _bckColor;
            al.Cols[flxALCols.Description].Width = 180;

            // LR No., LR Date, Transport, Cases / Haste, Broker, Weight, Destination: captions in the shaded columns.
            flx_Misc.Rows.Count = 2;
            flx_Misc.Rows.Fixed = 0;
            flx_Misc.Cols.Count = 8;
            flx_Misc.Cols.Fixed = 0;
            flx_Misc.AllowEditing = true;
            // Captions sit in even columns and each value in the column to its right. Transport's
            // value is [0,5], Haste's [1,1], Broker's [1,3] and Weight's [1,5], which the list
            // loaders and SaveBill use.
            string[,] misc = { { "LR No.", "LR Date", "Transport", "Cases" }, { "Haste", "Broker", "Weight", "Destination" } };
            for (int r = 0; r < 2; r++)
                for (int k = 0; k < 4; k++) flx_Misc[r, k * 2] = misc[r, k];
            for (int k = 0; k < 4; k++) flx_Misc.Cols[k * 2].StyleNew.BackColor = _bckColor;

            // Five rows of caption and value: Remarks 0, Godown 1, Checker 2, Pay Days 3, Party
            // Challan 4. SaveBill reads column 1 of rows 0 to 3.
            flx_Misc_Defalt.Rows.Count = 5;
            flx_Misc_Defalt.Rows.Fixed = 0;
            flx_Misc_Defalt.Cols.Count = 2;
            flx_Misc_Defalt.Cols.Fixed = 0;
            flx_Misc_Defalt.AllowEditing = true;
            string[] defs = { "Remarks", "Godown", "Checker", "Pay Days", "Party Challan" };
            for (int r = 0; r < defs.Length; r++) flx_Misc_Defalt[r, 0] = defs[r];
            flx_Misc_Defalt.Cols[0].StyleNew.BackColor = _bckColor;
            flx_Misc_Defalt.Cols[1].Width = 250;
            // The caption column cannot be edited.
            flx_Misc_Defalt.BeforeEdit += (s, e) => { if (e.Col == 0) e.Cancel = true; };
        }

        private void SetGrdSrNos(C1FlexGrid flx)
        {
            // Add/less rows get "01.", "02." and so on in their SrNo column; entry rows get the
            // same in column 0.
            int col = flx == flx_AddLess ? flxALCols.SrNo : 0;
            for (int r = 1; r < flx.Rows.Count; r++) flx[r, col] = r.ToString("00") + ".";
            if (flx == flx_Entry)
                for (int r = 1; r < flx.Rows.Count; r++) flx[r, "TAKA"] = r;
        }

        /// <summary>An add/less grid takes a new row only when its rows have a description; the entry grid always.</summary>
        private bool ValidateRow(C1FlexGrid flx)
        {
            // The entry grid always accepts a new row. The add/less grid refuses while any data
            // row has TransID 0, meaning its description was not matched.
            if (flx != flx_AddLess) return true;
            for (int r = 1; r < flx.Rows.Count; r++)
                if (Conversion.Val(flx[r, flxALCols.TransID]) == 0)
                {
                    MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return false;
                }
            return true;
        }

        private void InsertNewRowAtHere(C1FlexGrid flx, int mRow)
        {
            if (!ValidateRow(flx)) return;
            // A row number below 1 appends at the end; anything else is kept between 1 and the row
            // count. E.g. header plus 3 rows: mRow 2 inserts at 2, pushing the old row 2 down, and
            // mRow 0 inserts at 4.
            int at = Math.Max(1, Math.Min(mRow < 1 ? flx.Rows.Count : mRow, flx.Rows.Count));
            flx.Rows.Insert(at);
            flx.Row = at;
            // The cursor moves to column 1 of the new row, then every row is renumbered.
            flx.Col = 1;
            SetGrdSrNos(flx);
        }

        private void RemoveSelectedRows(C1FlexGrid flx)
        {
            var rows = new List<int>();
            // Selected data rows are collected; the header is skipped.
            foreach (Row r in flx.Rows.Selected) if (r.Index > 0) rows.Add(r.Index);
            // With no selection, the current data row is removed.
            if (rows.Count == 0 && flx.Row > 0) rows.Add(flx.Row);
            rows.Sort();
            // Rows are removed from the highest index down so the earlier removals do not shift
            // the ones still to go. E.g. rows 2 and 5: 5 goes first, then 2.
            for (int i = rows.Count - 1; i >= 0; i--) flx.Rows.Remove(rows[i]);
            SetGrdSrNos(flx);
            CalculateNETAmount(false);
        }

        /// <summary>The right-click menu of the entry (forEntry) or add/less grid: insert a row there, remove the selected rows.</summary>
        private void SetContextMenu(bool forEntry)
        {
            // The menu is rebuilt on each call, and its actions capture the chosen grid.
            C1FlexGrid g = forEntry ? flx_Entry : flx_AddLess;
            ctxGrid.Items.Clear();
            ctxGrid.Items.Add("Insert Row [Shift+Ins]", null, (s, e) => InsertNewRowAtHere(g, g.Row));
            ctxGrid.Items.Add("Remove Selected Row(s) [Shift+Del]", null, (s, e) => RemoveSelectedRows(g));
            // The menu opens at the mouse position, converted to the grid's coordinates.
            ctxGrid.Show(g, g.PointToClient(Cursor.Position));
        }

        private void flx_Entry_AfterEdit(object sender, RowColEventArgs e)
        {
            string col = flx_Entry.Cols[e.Col].Name.ToUpper();
            // For the item column, the trimmed text is looked up in ITEMS, ignoring case.
            if (col == "DESC1")
            {
                int id;
                string item = flx_Entry.GetDataDisplay(e.Row, e.Col).Trim();
                if (ITEMS.TryGetValue(item, out id)) flx_Entry[e.Row, "ITEMCODE"] = id;
                else
                {
                    MessageBox.Show("Item does not exist. Refer from listed Items only.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    // An unknown item keeps ITEMCODE 0, and SaveBill skips any line whose item id
                    // is not above 0.
                    flx_Entry[e.Row, "ITEMCODE"] = 0;
                }
            }
            // Amount and totals are recomputed after any cell edit, including the add/less rows.
            EvaluatateFormulaAndTotals(e.Row, flx_Entry);
            CalculateNETAmount(false);
        }

        private void flx_Entry_KeyDown(object sender, KeyEventArgs e)
        {
            // Shift+Insert inserts at the current row and Shift+Delete removes the selected rows.
            // A plain Insert appends a row at the end and moves to its item cell.
            if (e.Shift && e.KeyCode == Keys.Insert) InsertNewRowAtHere(flx_Entry, flx_Entry.Row);
            else if (e.Shift && e.KeyCode == Keys.Delete) RemoveSelectedRows(flx_Entry);
            else if (e.KeyCode == Keys.Insert && ValidateRow(flx_Entry))
            {
                flx_Entry.Row = flx_Entry.Rows.Add().Index;
                flx_Entry.Col = flx_Entry.Cols["desc1"].Index;
                SetGrdSrNos(flx_Entry);
            }
        }

        /// <summary>A line's amount is its quantity (its pieces when it has none) at its rate.</summary>
        private void EvaluatateFormulaAndTotals(int mRow, C1FlexGrid grd)
        {
            // The header row and rows beyond the grid are ignored.
            if (mRow < 1 || mRow >= grd.Rows.Count) return;
            double qty = Conversion.Val(grd.GetDataDisplay(mRow, "QTY"));
            // A QTY of 0 falls back to pcs. E.g. QTY 0, pcs 10, rate 25 gives 250.00, while QTY
            // 48.5 at rate 12 gives 582.00.
            if (qty == 0) qty = Conversion.Val(grd.GetDataDisplay(mRow, "pcs"));
            grd[mRow, "Amount"] = Math.Round(qty * Conversion.Val(grd.GetDataDisplay(mRow, "RATE")), 2);
        }
        #endregion

        #region Lists
        private bool RefreshAccountList()
        {
            try
            {
                var dt = new DataTable();
                // The aliases become the list's column names: "Reference" is what FindAccount
                // searches and TrnasID is hidden. The LEFT JOIN keeps accounts without a city and
                // gives them ''.
                using (var da = new MySqlDataAdapter("SELECT accountmaster.TrnasID, accountmaster.AcName AS Reference, accountmaster.accode AS Code, accountmaster.AcTDS AS TDS, " +
                    "accountmaster.AcSDays, IFNULL(citymaster.CityName,'') AS city FROM accountmaster LEFT JOIN citymaster ON (accountmaster.CityCode=citymaster.TrnasID) ORDER BY accountmaster.AcName;", conn))
                    da.Fill(dt);
                flx_AccList.DataSource = dt;
                flx_AccList.Cols["TrnasID"].Visible = false;
                flx_AccList.Cols["Reference"].Width = 260;
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "RefreshAccountList");
                return false;
            }
        }

        private void RefreshItemList()
        {
            try
            {
                // Items are reloaded from scratch, so a name removed from itemmaster disappears
                // from ITEMS.
                ITEMS.Clear();
                var dt = new DataTable();
                using (var da = new MySqlDataAdapter("SELECT TRNASID, ITEMNAME FROM itemmaster ORDER BY ITEMNAME;", conn)) da.Fill(dt);
                string list = "|";
                foreach (DataRow r in dt.Rows)
                {
                    string name = Convert.ToString(r["ITEMNAME"]).Trim();
                    // Blank names are skipped, and so are names already present under another
                    // case.
                    if (name.Length == 0 || ITEMS.ContainsKey(name)) continue;
                    ITEMS[name] = Convert.ToInt32(r["TRNASID"]);
                    list += name + "|";
                }
                // The item cell's drop-down offers exactly the names kept in ITEMS.
                flx_Entry.Cols["desc1"].ComboList = list;
            }
            catch (Exception ex) { Exceptions(ex.Message, "RefreshItemList"); }
        }

        private void LoadAddLessDescriptionsToGrd()
        {
            try
            {
                ADDLESS_TABLE = Services.GetAddLessDescriptionInfo(_CompanyID, false, conn).Tables[0];
                string list = "";
                // Descriptions are offered in upper case. DataTable.Select ignores case by
                // default, so SearchAddLessDescription still finds the stored text.
                foreach (DataRow r in ADDLESS_TABLE.Rows) list += Convert.ToString(r["ALDescptn"]).ToUpper() + "|";
                flx_AddLess.Cols[flxALCols.Description].ComboList = list;
            }
            catch (Exception ex) { Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd"); }
        }

        /// <summary>A pick list of the names into one cell of flx_Misc.</summary>
        private void SetMiscList(int row, int col, DataTable dt, string nameCol)
        {
            string list = "|";
            foreach (DataRow r in dt.Rows) list += Convert.ToString(r[nameCol]) + "|";
            // The list is set on one cell's own style, so other cells of that column have no
            // drop-down.
            flx_Misc.GetCellRange(row, col).StyleNew.ComboList = list;
        }

        private void LoadTransporterToGrd()
        {
            // Transporter names go to the Transport value cell [0,5].
            try { SetMiscList(0, 5, Services.GetTransporterMaster(conn).Tables[0], "TrnsName"); }
            catch (Exception ex) { Exceptions(ex.Message, "LoadTransporterToGrd"); }
        }

        private void LoadHasteToGrd()
        {
            // Haste names go to cell [1,1].
            try { SetMiscList(1, 1, Services.GetHastes(conn).Tables[0], "HasteName"); }
            catch (Exception ex) { Exceptions(ex.Message, "LoadHasteToGrd"); }
        }

        private void LoadBrokerToGrd()
        {
            // Broker names go to cell [1,3].
            try { SetMiscList(1, 3, Services.GetBrokers(0, conn).Tables[0], "BrokerName"); }
            catch (Exception ex) { Exceptions(ex.Message, "LoadBrokerToGrd"); }
        }
        #endregion

        #region Account lister
        /// <summary>Shows the account list under box (or hides it) so the account can be picked for it.</summary>
        private void ShowAccountLister(bool mShow, TextBox box)
        {
            if (mShow && box != null)
            {
                LISTER_FOR = box;
                // The box position is converted from its parent's coordinates to the form's, so
                // the list opens 2 pixels below the box even inside the group box.
                Point p = PointToClient(box.Parent.PointToScreen(box.Location));
                flx_AccList.Location = new Point(p.X, p.Y + box.Height + 2);
                flx_AccList.Visible = true;
                flx_AccList.BringToFront();
                // The list jumps to the first account matching what is already typed.
                FindAccount(box.Text);
            }
            else
            {
                // Hiding keeps LISTER_FOR; the overload below is what clears it.
                flx_AccList.Visible = false;
                flx_AccList.SendToBack();
            }
        }

        private void ShowAccountLister(bool mShow, bool keepFor)
        {
            // With keepFor false the box is forgotten, and the list is shown again only for a
            // remembered box.
            if (!keepFor) LISTER_FOR = null;
            ShowAccountLister(mShow, mShow ? LISTER_FOR : null);
        }

        private void FindAccount(string text)
        {
            // Blank text or an empty list leaves the highlight where it is.
            if (text.Trim().Length == 0 || flx_AccList.Rows.Count <= 1) return;
            // Searches the Reference column from row 1, ignoring case and not requiring a full
            // match; the found row is highlighted and scrolled to the top.
            int r = flx_AccList.FindRow(text.Trim(), 1, flx_AccList.Cols["Reference"].Index, false, false, false);
            if (r > 0) { flx_AccList.Row = r; flx_AccList.TopRow = r; }
        }

        private void AccountBox_KeyDown(object sender, KeyEventArgs e)
        {
            var box = (TextBox)sender;
            switch (e.KeyCode)
            {
                case Keys.Down:
                    // Up and Down move the highlight within the data rows and never onto the
                    // header; Handled keeps the caret in the box still.
                    if (flx_AccList.Row < flx_AccList.Rows.Count - 1) flx_AccList.Row++;
                    e.Handled = true;
                    break;
                case Keys.Up:
                    if (flx_AccList.Row > 1) flx_AccList.Row--;
                    e.Handled = true;
                    break;
                case Keys.Enter:
                    // Enter selects only while the list is visible and a data row is highlighted.
                    if (flx_AccList.Visible && flx_AccList.Row > 0) SelectAccount(box);
                    e.Handled = true;
                    break;
                case Keys.Escape:
                    // Escape hides the list and forgets the box it was open for.
                    ShowAccountLister(false, false);
                    break;
            }
        }

        /// <summary>The weaver's pay days into the misc defaults.</summary>
        private void SetAccountMiscInfo(int accountID)
        {
            // The value lands in the Pay Days cell, row 3 of the defaults grid.
            flx_Misc_Defalt[3, 1] = _SDays;
            // Flags the weaver box when accountID is 0 or less and clears the flag otherwise.
            ErrProvdr.SetError(txt_Account, accountID > 0 ? "" : "Weaver Account not valid.");
        }
        #endregion

        #region Add/Less and totals
        private void SearchAddLessDescription(string description, int mRow)
        {
            var al = flx_AddLess;
            // A description already used on another row, compared without case, is refused and the
            // row is cleared.
            for (int r = 1; r < al.Rows.Count; r++)
                if (r != mRow && string.Equals(Convert.ToString(al[r, flxALCols.Description]), description, StringComparison.OrdinalIgnoreCase))
                {
                    MessageBox.Show(description.ToUpper() + " has alredy referred. You can not add it again.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    al[mRow, flxALCols.Description] = "";
                    al[mRow, flxALCols.TransID] = 0;
                    return;
                }
            // Single quotes are doubled so the filter expression stays valid.
            DataRow[] rows = ADDLESS_TABLE.Select("ALDescptn='" + description.Replace("'", "''") + "'");
            if (rows.Length == 0)
            {
                MessageBox.Show("Referred Add/Less Description does not exist.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                // An unknown description leaves TransID 0. CalculateNETAmount and SaveAddLess skip
                // such rows, and ValidateRow blocks new rows until it is fixed.
                al[mRow, flxALCols.TransID] = 0;
                return;
            }
            DataRow d = rows[0];
            al[mRow, flxALCols.TransID] = d["TrnasID"];
            al[mRow, flxALCols.Description] = d["ALDescptn"];
            al[mRow, flxALCols.Behavior] = d["ALBehavior"];
            al[mRow, flxALCols.Expression] = d["ALFormula"];
            al[mRow, flxALCols.SourceVal] = d["ALSourceVal"];
            al[mRow, flxALCols.Remarks] = d["ALRemark"];
            al[mRow, flxALCols.ACTransID] = d["AcTrnasID"];
            al[mRow, flxALCols.Kind] = d["ALOutput"];
            al[mRow, flxALCols.CalWithBill] = d["ALCalWithBillAmt"];
            // A posting flag of "1" ticks the box; anything else leaves it clear.
            al[mRow, flxALCols.PostInAC] = Convert.ToString(d["ALAcPosting"]) == "1";
            bool tds = Convert.ToString(d["ALBehavior"]).ToUpper() == "TDS";
            al[mRow, flxALCols.RateAmount] = tds && _TDSPercentage > 0 ? _TDSPercentage : d["RateAmount"];
            // The OnAmount cell is shaded unless the first ';'-separated part of the formula is
            // "OnAmount". A shaded cell makes the row use the running net as its base.
            if (!Convert.ToString(d["ALFormula"]).Split(';')[0].Equals("OnAmount", StringComparison.OrdinalIgnoreCase))
                al.GetCellRange(mRow, flxALCols.OnAmount).StyleNew.BackColor = _bckColor;
        }

        /// <summary>
        /// Gross (sum of the lines' amounts), then each add/less row in turn on the running amount (or
        /// its own on-amount): a percentage kind takes that share, any other kind its amount; add
        /// behaviours raise the net, the others lower it. Fills lbl_total and lbl_NetAmt.
        /// </summary>
        private bool CalculateNETAmount(bool onlyTotals)
        {
            try
            {
                double gross = 0, pcs = 0, qty = 0;
                for (int r = 1; r < flx_Entry.Rows.Count; r++)
                {
                    gross += Conversion.Val(flx_Entry.GetDataDisplay(r, "Amount"));
                    pcs += Conversion.Val(flx_Entry.GetDataDisplay(r, "pcs"));
                    qty += Conversion.Val(flx_Entry.GetDataDisplay(r, "QTY"));
                }
                GROSS_AMOUNT = Math.Round(gross, 2);
                double net = GROSS_AMOUNT;
                var al = flx_AddLess;
                // onlyTotals true skips the add/less rows, leaving net equal to gross.
                for (int r = 1; r < al.Rows.Count && !onlyTotals; r++)
                {
                    // Rows without a matched description (TransID 0) are skipped.
                    if (Conversion.Val(al[r, flxALCols.TransID]) == 0) continue;
                    // A row uses its own base only when its OnAmount cell is unshaded and holds
                    // more than 0; otherwise it takes the running net.
                    bool ownBase = al.GetCellRange(r, flxALCols.OnAmount).StyleDisplay.BackColor != _bckColor && Conversion.Val(al[r, flxALCols.OnAmount]) > 0;
                    double on = ownBase ? Conversion.Val(al[r, flxALCols.OnAmount]) : net;
                    double rate = Conversion.Val(al[r, flxALCols.RateAmount]);
                    string kind = Convert.ToString(al[r, flxALCols.Kind]).ToUpper();
                    // A PERCENTAGE kind takes rate percent of the base, and any other kind takes
                    // the rate as a fixed amount. E.g. gross 1000, ADD at 5 percent: amount 50,
                    // net 1050; then a TDS row of fixed 20: net 1030.
                    double amount = Math.Round(kind == "PERCENTAGE" ? on * rate / 100 : rate, 2);
                    al[r, flxALCols.OnAmount] = on;
                    al[r, flxALCols.ALAmount] = amount;
                    bool add;
                    switch (Convert.ToString(al[r, flxALCols.Behavior]).ToUpper())
                    {
                        case "ADD": case "VAT": case "EXCISE": case "CST": case "EXCESS": case "HEDUC": case "EDUC":
                        case "STAX": case "INTEREST": case "IGST": case "SGST": case "CGST":
                            add = true; break;
                        default: add = false; break;
                    }
                    // A row whose CalWithBill is "0" shows its amount but leaves the net
                    // unchanged. OutPut records the running net after each row.
                    if (Convert.ToString(al[r, flxALCols.CalWithBill]) != "0") net += add ? amount : -amount;
                    al[r, flxALCols.OutPut] = Math.Round(net, 2);
                }
                NET_AMOUNT = Math.Round(net, 2);
                // E.g. "10 Pcs  48.50 Qty  1000.00"; lbl_NetAmt shows the final net.
                lbl_total.Text = pcs.ToString("0") + " Pcs  " + qty.ToString("0.00") + " Qty  " + GROSS_AMOUNT.ToString("0.00");
                lbl_NetAmt.Text = NET_AMOUNT.ToString("0.00");
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "CalculateNETAmount");
                return false;
            }
        }
        #endregion

        #region Save
        /// <summary>
        /// Saves the outward: the bill master (its job card in lotno, open for the inward), one btrans
        /// line and one JOUT taka per line, and the add/less rows, in one transaction. Returns the
        /// bill's TrnasID, 0 when nothing was saved.
        /// </summary>
        private int SaveBill()
        {
            // The mill comes from the menu's account box and the party from the weaver box; a Tag
            // of 0 means not picked.
            int mill = Convert.ToInt32(Conversion.Val(txt_MainAc.Tag)), party = Convert.ToInt32(Conversion.Val(txt_Account.Tag));
            DateTime billDate;
            if (mill == 0) { Exceptions("Mill Account not valid.", "Validation"); return 0; }
            if (party == 0) { Exceptions("Weaver Account not valid.", "Validation"); return 0; }
            // A job card number is required.
            if (txt_job.Text.Trim().Length == 0) { Exceptions("Invalid Job Card Number.\r\nJob Card Number should be provided.", "Validation"); return 0; }
            // The job card number must not already be on another bill of this company and menu
            // type. The text is escaped for the SQL filter, and this bill's own TrnasID is
            // excluded.
            if (Services.EntryExist("billmaster", "lotno='" + MySqlHelper.EscapeString(txt_job.Text.Trim()) + "' AND CoID=" + _CompanyID + " AND MenuType=" + _mnyType + " AND TrnasID<>" + Conversion.Val(txt_Bill.Tag), conn, false) != 0)
            {
                Exceptions("Ambiguous Job Card Number detected.\r\nA Job Card Number, with this reference already exist.", "Validation");
                return 0;
            }
            // The date must be exactly dd/MM/yyyy.
            if (!DateTime.TryParseExact(txtmsk_Date.Text, "dd/MM/yyyy", null, System.Globalization.DateTimeStyles.None, out billDate)) { Exceptions("Date not valid.", "Validation"); return 0; }
            var lines = new List<int>();
            for (int r = 1; r < flx_Entry.Rows.Count; r++)
                if (Conversion.Val(flx_Entry.GetDataDisplay(r, "ITEMCODE")) > 0 && Conversion.Val(flx_Entry.GetDataDisplay(r, "pcs")) > 0) lines.Add(r);
            if (lines.Count == 0) { Exceptions("There is no item with pieces to send.", "Validation"); return 0; }
            // Recomputed, including add/less, so GROSS_AMOUNT and NET_AMOUNT match the grids as
            // they are now.
            CalculateNETAmount(false);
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
                double pcs = 0, qty = 0;
                // Only the saved lines count toward ptot_pcs and ptot_qty.
                foreach (int r in lines) { pcs += Conversion.Val(flx_Entry.GetDataDisplay(r, "pcs")); qty += Conversion.Val(flx_Entry.GetDataDisplay(r, "QTY")); }
                trn = conn.BeginTransaction();
                // Misc cells map by position: LR number [0,1], transporter [0,5], cases [0,7] and
                // weight [1,5], plus remarks, godown, checker and pay days from rows 0 to 3 of the
                // defaults. The due date falls _SDays after the bill date, and an unreadable LR
                // date falls back to the bill date.
                var master = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase)
                {
                    { "pTrnasID", id }, { "pVoucherNo", txt_VucherNo.Text.Trim() }, { "pCoID", _CompanyID }, { "pMenuType", _mnyType },
                    { "pAcTrnasID", party }, { "pGCODE", Services.GetAccountPartyGroupID(party, conn) }, { "pmnuAcTransID", mill },
                    { "pBill", txt_Bill.Text.Trim().ToUpper() }, { "pChalln", txt_Bill.Text.Trim().ToUpper() }, { "pBillDate", billDate },
                    { "pLRNumber", Convert.ToString(flx_Misc[0, 1]) }, { "pTranportrCode", Convert.ToString(flx_Misc[0, 5]) }, { "pNoOfCases", Convert.ToString(flx_Misc[0, 7]) },
                    { "pWeight", Convert.ToString(flx_Misc[1, 5]) }, { "pRemarks", Convert.ToString(flx_Misc_Defalt[0, 1]) }, { "pPayDays", Conversion.Val(flx_Misc_Defalt[3, 1]) },
                    { "pNetAmount", NET_AMOUNT }, { "pActualNetAmount", NET_AMOUNT }, { "pGAmt", GROSS_AMOUNT }, { "pact_recamt", NET_AMOUNT },
                    { "pUserID", _UserID }, { "pUpdatedUser", _UserID }, { "pCreatedOn", DateTime.Now }, { "pUpdatedOn", DateTime.Now }, { "pEPTID", _EPTemplateID },
                    { "pDelivery", Convert.ToInt32(Conversion.Val(txt_delivery.Tag)) }, { "pchdt", billDate }, { "pcheckdt", billDate }, { "pduedate", billDate.AddDays(_SDays) },
                    { "pOrderDate", billDate }, { "pLRDate", DateTime.TryParse(Convert.ToString(flx_Misc[0, 3]), out DateTime lr) ? lr : billDate },
                    { "plotno", txt_job.Text.Trim() }, { "pgodown", Convert.ToString(flx_Misc_Defalt[1, 1]) }, { "pchecker", Convert.ToString(flx_Misc_Defalt[2, 1]) },
                    { "ptot_pcs", pcs }, { "ptot_qty", qty }
                };
                // Uses Insert_Bill_Master for a new id and Update_Bill_Master for an existing one,
                // inside the transaction.
                using (var cmd = new MySqlCommand(isNew ? "Insert_Bill_Master" : "Update_Bill_Master", conn, trn))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    RaldaDor.Services.Fetch.AddProcedureParameters(cmd, master);
                    cmd.ExecuteNonQuery();
                }
                // The job card stays open for the inward until all its pieces are back.
                using (var cmd = new MySqlCommand("UPDATE billmaster SET lotno=@lot, takacleared='0', refacid=@ref WHERE TrnasID=@id", conn, trn))
                {
                    cmd.Parameters.AddWithValue("@lot", txt_job.Text.Trim());
                    // refacid gets this menu's reference account. The inward form passes its own
                    // REFERENCE_ACCOUNT_ID to GetJOBCards.
                    cmd.Parameters.AddWithValue("@ref", REFERENCE_ACCOUNT_ID);
                    cmd.Parameters.AddWithValue("@id", id);
                    cmd.ExecuteNonQuery();
                }
                // Deletes this bill's earlier lines, JOUT takas and add/less rows before
                // rewriting, so a re-save replaces rather than adds. Takas of other types on the
                // same bill id are kept.
                foreach (string sql in new[] { "DELETE FROM btrans WHERE billtransid=@id", "DELETE FROM takas WHERE billid=@id AND trtype='JOUT'", "DELETE FROM bill_add_less_trans WHERE BillTransID=@id" })
                    using (var cmd = new MySqlCommand(sql, conn, trn))
                    {
                        cmd.Parameters.AddWithValue("@id", id);
                        cmd.ExecuteNonQuery();
                    }
                // Base for the taka ids: the line with srno n gets takaID + n - 1.
                long takaID = Services.GetMaxNo("takas", "trnasid", "", conn);
                // Renumbers the grid before writing. The saved srno counts only the lines being
                // saved.
                SetGrdSrNos(flx_Entry);
                int srno = 0;
                foreach (int r in lines)
                {
                    srno++;
                    // GetJOBTAKAs finds the line of a piece by the row number at position 17 of its takarow.
                    string row = id.ToString("000000000000000") + "." + srno.ToString("000");
                    // Every line carries the job card as its lotno and its srno as taka. spcs/dpcs
                    // and sqty/dqty repeat pcs and qty, and srate repeats rate.
                    using (var cmd = new MySqlCommand("INSERT INTO btrans (trnasid,billtransid,companyid,menu_type,srno,billdt,desc1,itemcode,lotno,taka,uid,pcs,qty,spcs,sqty,dpcs,dqty,rate,srate,amount,waste,pur_bill_id,jcl,jfresh,jplain,jrange,jrf,jsecond,jtype,jwork,jrremark,party_id) " +
                        "VALUES (@trnasid,@id,@coid,@mt,@srno,@billdt,@desc1,@itemcode,@lotno,@srno,@uid,@pcs,@qty,@pcs,@qty,@pcs,@qty,@rate,@rate,@amount,@waste,@pur_bill_id,@jcl,@jfresh,@jplain,@jrange,@jrf,@jsecond,@jtype,@jwork,@jrremark,@party);", conn, trn))
                    {
                        var p = cmd.Parameters;
                        p.AddWithValue("@trnasid", id.ToString("000000000000") + "." + srno.ToString("000"));
                        p.AddWithValue("@id", id);
                        p.AddWithValue("@coid", _CompanyID);
                        p.AddWithValue("@mt", _mnyType);
                        p.AddWithValue("@srno", srno);
                        p.AddWithValue("@billdt", billDate);
                        p.AddWithValue("@desc1", flx_Entry.GetDataDisplay(r, "desc1"));
                        p.AddWithValue("@itemcode", Conversion.Val(flx_Entry.GetDataDisplay(r, "ITEMCODE")));
                        p.AddWithValue("@lotno", txt_job.Text.Trim());
                        p.AddWithValue("@uid", row);
                        foreach (string n in new[] { "pcs", "qty", "rate", "amount", "waste", "jcl", "jfresh", "jplain", "jrange", "jrf", "jsecond" })
                            p.AddWithValue("@" + n, Conversion.Val(flx_Entry.GetDataDisplay(r, n)));
                        p.AddWithValue("@pur_bill_id", Conversion.Val(flx_Entry.GetDataDisplay(r, "PUR_BILL_ID")));
                        p.AddWithValue("@jtype", flx_Entry.GetDataDisplay(r, "JTYPE"));
                        p.AddWithValue("@jwork", flx_Entry.GetDataDisplay(r, "JWORK"));
                        p.AddWithValue("@jrremark", flx_Entry.GetDataDisplay(r, "JRREMARK"));
                        p.AddWithValue("@party", party);
                        cmd.ExecuteNonQuery();
                    }
                    // An outward piece points at nothing (contakarow ''). The inward's JIN takas
                    // point back at its takarow, which equals its uid. taka and rowno both take
                    // srno.
                    using (var cmd = new MySqlCommand("INSERT INTO takas (trnasid,billid,billtransid,takarow,uid,trtype,lotno,itemcode,contakarow,dpcs,dqty,pcs,qty,rate,amount,waste,ubillid,rowno,taka) " +
                        "VALUES (@trnasid,@id,@id,@row,@row,'JOUT',@lotno,@itemcode,'',@pcs,@qty,@pcs,@qty,@rate,@amount,@waste,@ubillid,@srno,@srno);", conn, trn))
                    {
                        var p = cmd.Parameters;
                        p.AddWithValue("@trnasid", takaID + srno - 1);
                        p.AddWithValue("@id", id);
                        p.AddWithValue("@row", row);
                        p.AddWithValue("@lotno", txt_job.Text.Trim());
                        p.AddWithValue("@itemcode", flx_Entry.GetDataDisplay(r, "ITEMCODE"));
                        p.AddWithValue("@pcs", Conversion.Val(flx_Entry.GetDataDisplay(r, "pcs")));
                        p.AddWithValue("@qty", Conversion.Val(flx_Entry.GetDataDisplay(r, "QTY")));
                        p.AddWithValue("@rate", GetTakaRate(r));
                        p.AddWithValue("@amount", GetTakaAmount(r));
                        p.AddWithValue("@waste", Conversion.Val(flx_Entry.GetDataDisplay(r, "WASTE")));
                        // ubillid records the purchase bill of the line.
                        p.AddWithValue("@ubillid", Conversion.Val(flx_Entry.GetDataDisplay(r, "PUR_BILL_ID")));
                        p.AddWithValue("@srno", srno);
                        cmd.ExecuteNonQuery();
                    }
                }
                // Add/less rows are written in the same transaction, so they commit or roll back
                // with the lines.
                SaveAddLess(id, trn);
                trn.Commit();
                // trn is cleared after commit so a failure in PrepareToNewEntry does not try to
                // roll back a committed transaction.
                trn = null;
                txt_Bill.Tag = id;
                // Clears the form for the next entry and resets txt_Bill.Tag to 0.
                PrepareToNewEntry();
                return id;
            }
            catch (Exception ex)
            {
                // Rolls back only an open transaction; a failure before BeginTransaction leaves
                // trn null.
                trn?.Rollback();
                Exceptions(ex.Message, "SaveBill");
                return 0;
            }
            finally { Cursor = Cursors.Default; }
        }

        private void SaveAddLess(int id, MySqlTransaction trn)
        {
            var al = flx_AddLess;
            // Ids run up from this base, one per row actually saved.
            long next = Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn);
            int n = 0;
            for (int r = 1; r < al.Rows.Count; r++)
            {
                // Rows with no matched description (TransID 0) are not saved.
                if (Conversion.Val(al[r, flxALCols.TransID]) == 0) continue;
                var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase)
                {
                    { "pTrnasID", next + n++ }, { "pBillTransID", id }, { "pSrNo", r }, { "pDescription", Convert.ToString(al[r, flxALCols.Description]) },
                    { "pRateAmount", Conversion.Val(al[r, flxALCols.RateAmount]) }, { "pOnAmount", Conversion.Val(al[r, flxALCols.OnAmount]) },
                    { "pAmount", Conversion.Val(al[r, flxALCols.ALAmount]) }, { "pRemark", Convert.ToString(al[r, flxALCols.Remarks]) },
                    { "pOutPutAmount", Conversion.Val(al[r, flxALCols.OutPut]) }, { "pALTransID", Conversion.Val(al[r, flxALCols.TransID]) },
                    { "pACTransID", Conversion.Val(al[r, flxALCols.ACTransID]) }, { "pExpression", Convert.ToString(al[r, flxALCols.Expression]) },
                    { "pBehavior", Convert.ToString(al[r, flxALCols.Behavior]) }, { "pCalWithBill", Convert.ToString(al[r, flxALCols.CalWithBill]) },
                    { "pSourceValue", Convert.ToString(al[r, flxALCols.SourceVal]) }, { "pALOutPut", Convert.ToString(al[r, flxALCols.Kind]) },
                    { "pCompanyID", _CompanyID }, { "pPostInAccount", al.GetCellCheck(r, flxALCols.PostInAC) == CheckEnum.Checked ? "1" : "0" }, { "pTTYPE", "BILL" }
                };
                // Each row is inserted through the stored procedure inside the bill's transaction.
                using (var cmd = new MySqlCommand("Insert_bill_add_less_trans", conn, trn))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    RaldaDor.Services.Fetch.AddProcedureParameters(cmd, values);
                    cmd.ExecuteNonQuery();
                }
            }
        }
        #endregion
    }
}
