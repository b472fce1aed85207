// The parts of the packing slip form that its pieces call and the checkout lacks: the form's state,
// the constructor and ShowMeNow as MDI_frm_Main opens it, the entry pad built from the menu's EPT,
// the item, misc and add/less grids, the header validations, moving between slips and loading one.
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using MySql.Data.MySqlClient;

namespace packingslip
{
    public partial class packingslipfrm
    {
        /// <summary>Column indexes of the add/less grid (flx_AddLess), set by SetAddLessGrd.</summary>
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

        private enum EumRefresh
        {
            All = 1,
            EntryType,
            ItemList,
            Broker,
            Transporter,
            Haste,
            Checker,
            Godown
        }

        private System.ComponentModel.IContainer components = null;

        // The form's state, as the constructor and ShowMeNow set it.
        private Form PARENT_FRM;
        private RaldaDor.Services.Fetch Services;
        private MySqlConnection conn;
        private string DATABASE_NAME;
        private int _CompanyID;
        private string _AcYear;
        private int _UserID;
        private int _EPTemplateID;
        private int _mnuType;
        private int _mnuMasterAcID;
        private string _mnuName = "";
        private string _mnuAccountName = "";
        private string _DSerial = "";
        private int _BrokerCode;
        /// <summary>The account the slip refers to (the menu's 8th tag field); above 0, CheckClrearance settles the referred bills.</summary>
        private int REFERENCE_ACCOUNT;
        private double NET_AMOUNT;
        private double ACTUAL_NET_AMOUNT;
        private bool EditMode;
        private bool REPEAT_PARTY_ACCOUNT;
        private bool FirstRun_for_textChange_AccountList;
        /// <summary>"MOVE_NEXT" or "MOVE_PREVIOUS" after an update, as set by the move buttons; anything else closes the form.</summary>
        private string BILL_MOVE_SELECTED_ACTION = "";
        /// <summary>The table the slip lines are saved in.</summary>
        private const string DATA_SAVING_TABLE = "ctrans";
        private DataTable SchemaDataTable = new DataTable();
        private AddLessCols flxALCols;
        /// <summary>Works out the entry pad's column formulas, as in the other entry pads.</summary>
        private ExpressionEv.ComputeExpressions EvaluatEv = new ExpressionEv.ComputeExpressions();

        public packingslipfrm(Form parentform, string databasename, int CompanyID, string AcYear, int UserID, int EPTID, int REFERENCE_ACCOUNT)
        {
            InitializeComponent();
            PARENT_FRM = parentform;
            DATABASE_NAME = databasename;
            _CompanyID = CompanyID;
            _AcYear = AcYear;
            _UserID = UserID;
            _EPTemplateID = EPTID;
            this.REFERENCE_ACCOUNT = REFERENCE_ACCOUNT;
            _DSerial = global::sysmanage.DriveInformation.GetDriveSerialNumber('C');
            Services = new RaldaDor.Services.Fetch(databasename);
            conn = new MySqlConnection(Services.GetConnectionString);
            conn.Open();
            JoinEvents();
        }

        /// <summary>
        /// Sets the menu, builds the entry pad and the lists, starts a new slip and shows the form;
        /// when the entry pad can't be built the form is closed instead.
        /// </summary>
        public void ShowMeNow(string MenuName, int MenuAcID, int MenuType, string MenuAcName)
        {
            MdiParent = PARENT_FRM;
            _mnuName = MenuName;
            _mnuType = MenuType;
            _mnuMasterAcID = MenuAcID;
            _mnuAccountName = MenuAcName;
            Text = MenuName;
            txt_MainAc.Text = MenuAcName;
            txt_MainAc.Tag = MenuAcID;
            pnl_MainProcess.Visible = false;
            MCalendar.Visible = false;
            if (SetEntryPad(_EPTemplateID))
            {
                SetAddLessGrd();
                SetCompanies();
                SetMiscInfoGrd();
                if (cmb_team.Items.Count > 0) cmb_team.SelectedIndex = 0;
                RefreshAllData(EumRefresh.All);
                PrepareToNewBill(false);
                Show();
            }
            else
            {
                Close();
            }
        }

        private void JoinEvents()
        {
            btn_Save.Click += btn_Save_Click;
            btn_Print.Click += btn_Print_Click;
            btn_Close.Click += (s, e) => Close();
            btn_Refresh.Click += (s, e) => RefreshAllData(EumRefresh.All);
            btn_Next.Click += (s, e) => { BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"; MoveNext(); };
            btn_Previous.Click += (s, e) => { BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"; MovePrevious(); };
            flx_Entry.KeyPress += flx_Entry_KeyPress;
            flx_Entry.AfterEdit += (s, e) => { EvaluateFormulas(e.Row); GetTotals(); };
            txt_MainAc.Validating += txt_MainAc_Validating;
            txt_Account.Validating += txt_MainAc_Validating;
            txt_Bill.Validating += txt_Bill_Validating;
            txtmsk_Date.Validating += txtmsk_Date_Validating;
            txt_VucherNo.Validating += txt_VucherNo_Validating;
            txt_Account.TextChanged += txt_Account_TextChanged;
            txt_Account.GotFocus += (s, e) => ShowCurrentBalances((int)Conversion.Val(txt_Account.Tag), true);
            txt_Account.LostFocus += (s, e) => ShowCurrentBalances(0, false);
            cmb_co.SelectedIndexChanged += (s, e) => { if (cmb_co.SelectedItem is CompanyItem c) cmb_co.Tag = c.ID; };
            InsertRowAtLastToolStripMenuItem.Click += (s, e) => flx_Entry.Rows.Add();
            InsertRowAthereToolStripMenuItem.Click += (s, e) => { if (flx_Entry.Row > 0) flx_Entry.Rows.Insert(flx_Entry.Row); };
            RemoveCurrentRowToolStripMenuItem.Click += (s, e) => { if (flx_Entry.Row > 0) { flx_Entry.Rows.Remove(flx_Entry.Row); GetTotals(); } };
            ClearCurrentCellDataToolStripMenuItem.Click += (s, e) => { if (flx_Entry.Row > 0 && flx_Entry.Col >= 0) { flx_Entry[flx_Entry.Row, flx_Entry.Col] = null; GetTotals(); } };
            mitm_InsertLast.Click += (s, e) => flx_AddLess.Rows.Add();
            mitm_Inserthere.Click += (s, e) => { if (flx_AddLess.Row > 0) flx_AddLess.Rows.Insert(flx_AddLess.Row); };
            mitm_Removerow.Click += (s, e) => { if (flx_AddLess.Row > 0) flx_AddLess.Rows.Remove(flx_AddLess.Row); };
            KeyPreview = true;
            KeyDown += packingslipfrm_KeyDown;
            FormClosed += (s, e) =>
            {
                try { Services.ReleaseVoucherReservation((int)Conversion.Val(Tag), _DSerial, conn); } catch (Exception) { }
                if (conn != null && conn.State != ConnectionState.Closed) conn.Close();
            };
        }

        private void packingslipfrm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Control && e.KeyCode == Keys.S) btn_Save.PerformClick();
            else if (!e.Control && e.KeyCode == Keys.F9) btn_Close.PerformClick();
            else if (e.Control && e.KeyCode == Keys.Next) btn_Previous.PerformClick();
            else if (e.Control && e.KeyCode == Keys.Prior) btn_Next.PerformClick();
        }

        private void Exceptions(string message, string where)
        {
            MessageBox.Show(message, My.MyProject.Application.Info.Title + " - [" + where + "]", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        /// <summary>Shows or hides the "please wait" panel with its text.</summary>
        private void ShowProcess(bool pShow, string pText)
        {
            lbl_ProText.Text = pText;
            pnl_MainProcess.Visible = pShow;
            if (pShow)
            {
                pnl_MainProcess.BringToFront();
                pnl_MainProcess.Refresh();
            }
        }

        /// <summary>True when flx_Entry has a column of that name (case and outer spaces ignored).</summary>
        private bool SearchColumns(string fldName)
        {
            return FindColumn(fldName.Trim()) >= 0;
        }

        private void AddHiddenColumn(string name, Type type)
        {
            if (SearchColumns(name)) return;
            Column c = flx_Entry.Cols.Add();
            c.Name = name;
            c.Caption = name;
            c.Visible = false;
            c.DataType = type;
            Column t = flx_ETotals.Cols.Add();
            t.Name = name;
            t.Visible = false;
        }

        /// <summary>
        /// Builds the entry grid from the menu's entry pad template: a Sr.No column, one column per
        /// template row (caption, field, type, width; non-editable ones shaded) and the hidden columns
        /// the slip lines carry (ItemCode, PUR_BILL_ID). The totals grid gets the same columns. False
        /// (and a warning) when the template is missing or has no columns.
        /// </summary>
        private bool SetEntryPad(int EPadTemplateID)
        {
            try
            {
                DataTable master = Services.GetEPTMasterEntries(EPadTemplateID, conn);
                if (master.Rows.Count == 0)
                {
                    MessageBox.Show("Entry Pad Template reference does not exist." + Environment.NewLine + "The EPT has been removed or Invalid." + Environment.NewLine + "Set an EPT for this Menu from Menu Point.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return false;
                }
                foreach (DataRow row in master.Rows)
                    REPEAT_PARTY_ACCOUNT = Convert.ToString(row["rep_party_ac"]) == "1";
                DataTable cols = Services.GetEPTemplateData(EPadTemplateID, conn).Tables[0];
                if (cols.Rows.Count == 0)
                {
                    MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return false;
                }
                flx_Entry.Rows.Count = 1;
                flx_Entry.Rows.Fixed = 1;
                flx_Entry.Cols.Count = cols.Rows.Count + 1;
                flx_Entry.Cols.Fixed = 0;
                flx_ETotals.Rows.Count = 1;
                flx_ETotals.Rows.Fixed = 0;
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count;
                flx_Entry[0, 0] = "Sr.No";
                flx_Entry.Cols[0].Name = "SrNo";
                flx_Entry.Cols[0].AllowEditing = false;
                flx_ETotals.Cols[0].Name = "SrNo";
                int i = 1;
                bool wide = Screen.PrimaryScreen.Bounds.Width >= 800 && Screen.PrimaryScreen.Bounds.Width < 1000;
                foreach (DataRow r in cols.Rows)
                {
                    Column c = flx_Entry.Cols[i];
                    flx_Entry[0, i] = Strings.StrConv(Convert.ToString(r["ColText"]), VbStrConv.ProperCase);
                    c.Name = Convert.ToString(r["ColDBField"]);
                    flx_ETotals.Cols[i].Name = c.Name;
                    string type = Convert.ToString(r["ColDataType"]).ToUpper();
                    if (type.StartsWith("INT")) c.DataType = typeof(int);
                    else if (type.StartsWith("DOU") || type.StartsWith("DEC") || type.StartsWith("NUM")) c.DataType = typeof(double);
                    else c.DataType = typeof(string);
                    if (c.DataType == typeof(double))
                        c.Format = "0." + new string('0', Math.Max(0, (int)Conversion.Val(r["decimals"])));
                    c.UserData = r["TrnasID"] + "|" + r["Editable"] + "|" + r["ShowSum"] + "|" + r["ColFormula"] + "|" + r["ShowInBill"];
                    if (Convert.ToString(r["Editable"]) == "0")
                    {
                        c.AllowEditing = false;
                        c.StyleNew.BackColor = Color.LightSkyBlue;
                    }
                    int width = (int)Conversion.Val(wide ? r["ColWidth_800"] : r["ColWidth_Other"]);
                    if (width > 0) { c.Width = width; flx_ETotals.Cols[i].Width = width; }
                    i++;
                }
                AddHiddenColumn("ItemCode", typeof(int));
                AddHiddenColumn("PUR_BILL_ID", typeof(int));
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetEntryPad");
                return false;
            }
        }

        /// <summary>The add/less grid's columns, in the order flxALCols names them.</summary>
        private void SetAddLessGrd()
        {
            string[] names = { "SrNo", "Description", "PostInAC", "RateAmount", "OnAmount", "ALAmount", "Remarks", "OutPut", "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceVal", "recpay_id" };
            string[] captions = { "Sr.", "Description", "Post", "Rate/Amt", "On Amount", "Amount", "Remarks" };
            flx_AddLess.Cols.Count = names.Length;
            flx_AddLess.Cols.Fixed = 0;
            flx_AddLess.Rows.Count = 1;
            flx_AddLess.Rows.Fixed = 1;
            for (int i = 0; i < names.Length; i++)
            {
                flx_AddLess.Cols[i].Name = names[i];
                flx_AddLess[0, i] = i < captions.Length ? captions[i] : names[i];
                flx_AddLess.Cols[i].Visible = i < captions.Length;
            }
            flx_AddLess.Cols[2].DataType = typeof(bool);
            flxALCols = new AddLessCols { SrNo = 0, Description = 1, PostInAC = 2, RateAmount = 3, OnAmount = 4, ALAmount = 5, Remarks = 6, OutPut = 7, TransID = 8, ACTransID = 9, Expression = 10, Behavior = 11, CalWithBill = 12, Kind = 13, SourceVal = 14, recpay_id = 15 };
            flx_AlTotal.Rows.Count = 1;
            flx_AlTotal.Rows.Fixed = 0;
        }

        private sealed class CompanyItem
        {
            public string Name;
            public int ID;
            public override string ToString() { return Name; }
        }

        /// <summary>The firms (companies) the slip can be written for; the current one is picked.</summary>
        private void SetCompanies()
        {
            cmb_co.Items.Clear();
            foreach (DataRow r in Services.GetCompanies(conn).Tables[0].Rows)
            {
                var item = new CompanyItem { Name = Convert.ToString(r["CoName"]), ID = Convert.ToInt32(r["TrnasID"]) };
                cmb_co.Items.Add(item);
                if (item.ID == _CompanyID) cmb_co.SelectedItem = item;
            }
            if (cmb_co.SelectedIndex < 0 && cmb_co.Items.Count > 0) cmb_co.SelectedIndex = 0;
            cmb_co.Tag = cmb_co.SelectedItem is CompanyItem c ? c.ID : _CompanyID;
        }

        /// <summary>
        /// The misc grids: flx_Misc holds LR no./weight (col 1), LR date/freight (3), case no./cases
        /// (5), transport/destination (7); flx_Misc_Defalt column 1 holds broker, haste, dhara, pay
        /// days, party and remarks in rows 0 to 5.
        /// </summary>
        private void SetMiscInfoGrd()
        {
            flx_Misc.Cols.Count = 8;
            flx_Misc.Cols.Fixed = 0;
            flx_Misc.Rows.Count = 2;
            flx_Misc.Rows.Fixed = 0;
            string[,] caps = { { "LR No.", "LR Date", "Case No.", "Transport" }, { "Weight", "Freight", "Cases", "Destination" } };
            // The LR date cell is a date shown as dd/MM/yyyy, as the other entry windows style it:
            // a date typed or set as text is kept as a date, which SaveInBillMaster formats.
            CellStyle lrDate = flx_Misc.Styles.Add("LrDt");
            lrDate.DataType = typeof(DateTime);
            lrDate.Format = "dd/MM/yyyy";
            flx_Misc.SetCellStyle(0, 3, lrDate);
            for (int r = 0; r < 2; r++)
                for (int c = 0; c < 4; c++)
                {
                    flx_Misc[r, c * 2] = caps[r, c];
                    flx_Misc[r, c * 2 + 1] = "";
                    flx_Misc.Cols[c * 2].AllowEditing = false;
                }
            flx_Misc[0, 3] = Strings.Format(DateTime.Today, "dd/MM/yyyy");
            flx_Misc_Defalt.Cols.Count = 2;
            flx_Misc_Defalt.Cols.Fixed = 0;
            flx_Misc_Defalt.Rows.Count = 6;
            flx_Misc_Defalt.Rows.Fixed = 0;
            string[] names = { "Broker", "Haste", "Dhara", "Pay Days", "Party", "Remarks" };
            for (int r = 0; r < names.Length; r++)
            {
                flx_Misc_Defalt[r, 0] = names[r];
                if (flx_Misc_Defalt[r, 1] == null) flx_Misc_Defalt[r, 1] = r == 2 || r == 3 ? (object)0 : "";
            }
            flx_Misc_Defalt.Cols[0].AllowEditing = false;
        }

        /// <summary>Refreshes the item list (items of the company, name and id) the entry pad picks from.</summary>
        private bool RefreshAllData(EumRefresh Refreshing)
        {
            try
            {
                if (Refreshing == EumRefresh.All || Refreshing == EumRefresh.ItemList)
                {
                    DataTable items = Services.GetItems(_CompanyID, "", conn).Tables[0];
                    flx_ItemList.Cols.Count = 2;
                    flx_ItemList.Cols.Fixed = 0;
                    flx_ItemList.Rows.Count = items.Rows.Count + 1;
                    flx_ItemList.Rows.Fixed = 1;
                    flx_ItemList[0, 0] = "Item";
                    flx_ItemList[0, 1] = "ID";
                    flx_ItemList.Cols[1].Visible = false;
                    for (int i = 0; i < items.Rows.Count; i++)
                    {
                        flx_ItemList[i + 1, 0] = items.Rows[i]["ItemName"];
                        flx_ItemList[i + 1, 1] = items.Rows[i]["TrnasID"];
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "RefreshAllData");
                return false;
            }
        }

        /// <summary>
        /// Works out the row's formula columns (the fourth part of a column's UserData, such as
        /// QTY;*;RATE for the amount), as the other entry pads do after an edit.
        /// </summary>
        private void EvaluateFormulas(int mRow)
        {
            try
            {
                if (mRow < 1 || mRow >= flx_Entry.Rows.Count) return;
                for (int c = 1; c < flx_Entry.Cols.Count; c++)
                {
                    string[] ud = Convert.ToString(flx_Entry.Cols[c].UserData).Split('|');
                    if (ud.Length > 3 && ud[3].Trim().Length > 0)
                        flx_Entry[mRow, c] = ud[3].Trim().ToUpper().StartsWith("IIF{")
                            ? EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, ud[3])
                            : EvaluatEv.EvaluateExpression(flx_Entry, mRow, ud[3], "", 0.0, 0.0, false);
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "EvaluateFormulas");
            }
        }

        /// <summary>
        /// A typed item name that matches an item of the list puts its id in the row's ItemCode; the
        /// totals follow each edit.
        /// </summary>
        private void GetTotals()
        {
            try
            {
                bool named = SearchColumns("DESC1");
                for (int r = 1; r < flx_Entry.Rows.Count; r++)
                {
                    flx_Entry[r, "SrNo"] = r.ToString("00") + ".";
                    if (!named) continue;
                    string name = flx_Entry.GetDataDisplay(r, "DESC1").Trim();
                    if (name.Length > 0 && Conversion.Val(flx_Entry[r, "ItemCode"]) == 0)
                    {
                        int found = flx_ItemList.FindRow(name, 1, 0, false, true, false);
                        if (found > 0) flx_Entry[r, "ItemCode"] = flx_ItemList[found, 1];
                    }
                }
                for (int c = 1; c < flx_Entry.Cols.Count; c++)
                {
                    string[] ud = Convert.ToString(flx_Entry.Cols[c].UserData).Split('|');
                    if (ud.Length > 2 && ud[2] == "1")
                    {
                        double sum = 0;
                        for (int r = 1; r < flx_Entry.Rows.Count; r++) sum += Conversion.Val(flx_Entry.GetDataDisplay(r, c));
                        flx_ETotals[0, c] = sum;
                    }
                }
                NET_AMOUNT = GetGrossAmt();
                ACTUAL_NET_AMOUNT = NET_AMOUNT;
                lbl_NetAmount.Text = "Amount : " + NET_AMOUNT.ToString("0.00");
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetTotals");
            }
        }

        /// <summary>
        /// A new slip's numbers: the next voucher and slip number of this menu and company, reserved
        /// for this workstation (the reservation id is kept in the form's Tag and released when the
        /// slip is saved), and today's date.
        /// </summary>
        private void AutoGenerations()
        {
            try
            {
                string[] parts = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, _CompanyID, conn, 0).Split(';');
                if (parts.Length > 2)
                {
                    txt_VucherNo.Text = parts[0];
                    txt_Bill.Text = parts[1];
                    Tag = (int)Conversion.Val(parts[2]);
                }
                else
                    Exceptions("Could not generate Voucher Number at this time." + Environment.NewLine + "Restart the software and try again.", "AutoGenerations");
                txtmsk_Date.Text = DateTime.Today.ToString("dd/MM/yyyy");
                Text = _mnuName + " [ Voucher " + txt_VucherNo.Text + " ]";
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "AutoGenerations");
            }
        }

        private int NeighbourBill(bool pNext)
        {
            string sql = "SELECT TrnasID FROM billmaster WHERE (MenuType=@menu) AND (CoID=@co) AND " + (pNext ? "(TrnasID>@id) ORDER BY TrnasID" : "(TrnasID<@id) ORDER BY TrnasID DESC") + " LIMIT 1;";
            using (var cmd = new MySqlCommand(sql, conn))
            {
                cmd.Parameters.AddWithValue("@menu", _mnuType);
                cmd.Parameters.AddWithValue("@co", _CompanyID);
                // A new slip (Tag 0) counts as standing after the last one.
                int current = (int)Conversion.Val(txt_Bill.Tag);
                cmd.Parameters.AddWithValue("@id", current == 0 && !pNext ? int.MaxValue : current);
                object o = cmd.ExecuteScalar();
                return o == null || o is DBNull ? 0 : Convert.ToInt32(o);
            }
        }

        /// <summary>Previous/Next are offered only when there is a slip to move to.</summary>
        private void RefreshExistedBills()
        {
            try
            {
                btn_Previous.Enabled = NeighbourBill(false) > 0;
                btn_Next.Enabled = (int)Conversion.Val(txt_Bill.Tag) > 0 && NeighbourBill(true) > 0;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "RefreshExistedBills");
            }
        }

        private void MoveNext()
        {
            int id = NeighbourBill(true);
            if (id > 0) PrepareToLoadBill(id); else PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
        }

        private void MovePrevious()
        {
            int id = NeighbourBill(false);
            if (id > 0) PrepareToLoadBill(id);
        }

        /// <summary>Loads a saved slip (header, misc values and lines) for editing.</summary>
        private bool PrepareToLoadBill(int billid)
        {
            try
            {
                ShowProcess(true, "Loading Slip...");
                DataTable m = Services.LoadBillMaster(billid, _mnuType, conn).Tables[0];
                if (m.Rows.Count == 0) return false;
                DataRow h = m.Rows[0];
                txt_Bill.Tag = billid;
                txt_VucherNo.Text = Convert.ToString(h["VoucherNo"]);
                txt_Bill.Text = Convert.ToString(h["Bill"]);
                txtmsk_Date.Text = Convert.ToDateTime(h["BillDate"]).ToString("dd/MM/yyyy");
                txt_Account.Tag = h["AcTrnasID"];
                txt_Account.Text = Convert.ToString(h["AcName"]);
                cmb_team.Text = Convert.ToString(h["lotno"]);
                flx_Misc[0, 1] = h["LRNumber"];
                flx_Misc[0, 5] = h["CaseNo"];
                flx_Misc[1, 5] = h["NoOfCases"];
                flx_Misc[1, 1] = h["Weight"];
                flx_Misc[1, 3] = h["Freight"];
                flx_Misc[1, 7] = h["Destination"];
                flx_Misc_Defalt[2, 1] = h["Dhara"];
                flx_Misc_Defalt[3, 1] = h["PayDays"];
                flx_Misc_Defalt[5, 1] = h["Remarks"];
                DataTable lines = Services.LoadBillTransactions(billid, conn, DATA_SAVING_TABLE).Tables[0];
                flx_Entry.Rows.Count = lines.Rows.Count + 1;
                for (int r = 0; r < lines.Rows.Count; r++)
                    for (int c = 0; c < flx_Entry.Cols.Count; c++)
                    {
                        string name = flx_Entry.Cols[c].Name;
                        if (lines.Columns.Contains(name)) flx_Entry[r + 1, c] = lines.Rows[r][name];
                    }
                GetTotals();
                EditMode = true;
                btn_Save.Text = "&Update [Ctrl+S]";
                Text = _mnuName + " [Edit Voucher " + txt_VucherNo.Text + "]";
                RefreshExistedBills();
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "PrepareToLoadBill");
                return false;
            }
            finally
            {
                ShowProcess(false, "");
            }
        }

        /// <summary>
        /// Shows (pShow) the party panel with the account's code, address, phone, PAN and GSTIN; hides
        /// it otherwise.
        /// </summary>
        private void ShowCurrentBalances(int pAccountID, bool pShow)
        {
            pnl_acinfo.Visible = pShow && pAccountID > 0;
            if (!pnl_acinfo.Visible) return;
            try
            {
                using (var cmd = new MySqlCommand("SELECT AcName, accode, CONCAT_WS(' ', acflatno, acstreetrd, acothers, cityname) AS address, AcPhone, AcPAN, AcGSTTIN FROM accountmaster WHERE (TrnasID=@id);", conn))
                {
                    cmd.Parameters.AddWithValue("@id", pAccountID);
                    using (var rd = cmd.ExecuteReader())
                    {
                        if (rd.Read())
                        {
                            lbl_party.Text = Convert.ToString(rd["AcName"]);
                            LBL_CODE.Text = Convert.ToString(rd["accode"]);
                            LBL_ADDRESS.Text = Convert.ToString(rd["address"]);
                            lbl_phone.Text = Convert.ToString(rd["AcPhone"]);
                            lbl_pan.Text = Convert.ToString(rd["AcPAN"]);
                            lbl_tin.Text = Convert.ToString(rd["AcGSTTIN"]);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ShowCurrentBalances");
            }
        }

        /// <summary>
        /// The first letter typed in the account box opens the account lister, as the other entry
        /// windows do: the picked party fills the box, its id goes to the Tag and its panel is
        /// shown. A longer text is looked up by name in the accounts (Tag 0 when there is none), its
        /// panel shown while the box has the focus (not for a slip loaded by Previous/Next).
        /// </summary>
        private void txt_Account_TextChanged(object sender, EventArgs e)
        {
            if (FirstRun_for_textChange_AccountList) return;
            txt_Account.Tag = 0;
            string name = txt_Account.Text.Trim();
            if (name.Length == 0) { ShowCurrentBalances(0, false); return; }
            if (txt_Account.Text.Length == 1)
            {
                DataTable picked = new accountLister.listerfrm().LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.Accounts, txt_Account.Text, "0", _CompanyID, conn, 0, Convert.ToString(Conversion.Val(txt_MainAc.Tag)));
                if (picked.Rows.Count > 0)
                {
                    txt_Account.Text = Convert.ToString(picked.Rows[0]["Account"]);
                    txt_Account.Tag = Convert.ToInt32(picked.Rows[0]["TrnasID"]);
                    ShowCurrentBalances(Convert.ToInt32(txt_Account.Tag), true);
                }
                return;
            }
            using (var cmd = new MySqlCommand("SELECT TrnasID FROM accountmaster WHERE (AcName=@name) LIMIT 1;", conn))
            {
                cmd.Parameters.AddWithValue("@name", name);
                object o = cmd.ExecuteScalar();
                if (o != null && !(o is DBNull))
                {
                    txt_Account.Tag = Convert.ToInt32(o);
                    ShowCurrentBalances(Convert.ToInt32(o), txt_Account.Focused);
                }
            }
        }

        /// <summary>
        /// Adds the item typed in the row's description (asked for when empty) to the item master of
        /// the company, refreshes the item list and puts the new item on the row.
        /// </summary>
        private void CreateNewItem(int pRow)
        {
            try
            {
                if (pRow <= 0) return;
                string name = flx_Entry.GetDataDisplay(pRow, "DESC1").Trim().ToUpper();
                if (name.Length == 0) name = Interaction.InputBox("Item name", My.MyProject.Application.Info.Title, "").Trim().ToUpper();
                if (name.Length == 0) return;
                int id = (int)Services.GetMaxNo("itemmaster", "TrnasID", "", conn);
                using (var cmd = new MySqlCommand("INSERT INTO itemmaster (TrnasID, ItemName, CompanyID) VALUES (@id, @name, @co); COMMIT;", conn))
                {
                    cmd.Parameters.AddWithValue("@id", id);
                    cmd.Parameters.AddWithValue("@name", name);
                    cmd.Parameters.AddWithValue("@co", _CompanyID);
                    cmd.ExecuteNonQuery();
                }
                RefreshAllData(EumRefresh.ItemList);
                flx_Entry[pRow, "DESC1"] = name;
                flx_Entry[pRow, "ItemCode"] = id;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "CreateNewItem");
            }
        }

        /// <summary>The account boxes (book and party) need an account found in the accounts (Tag above 0).</summary>
        private void txt_MainAc_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            var box = (TextBox)sender;
            if (box.Text.Trim().Length == 0 || Conversion.Val(box.Tag) <= 0)
                ErrProvdr.SetError(box, "Invalid Account." + Environment.NewLine + "Select an account from the list.");
            else
                ErrProvdr.SetError(box, "");
        }

        private void txt_Bill_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (txt_Bill.Text.Trim().Length == 0)
                ErrProvdr.SetError(txt_Bill, "Invalid Slip Number." + Environment.NewLine + "Slip Number should be provided.");
            else
                ErrProvdr.SetError(txt_Bill, "");
        }

        /// <summary>The slip date must be a date.</summary>
        private void txtmsk_Date_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (!DateTime.TryParse(txtmsk_Date.Text, out _))
                ErrProvdr.SetError(txtmsk_Date, "Invalid Date.");
            else
                ErrProvdr.SetError(txtmsk_Date, "");
        }
    }
}
