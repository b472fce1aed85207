// The parts of the retail sales form that the checkout lacks: its state, constructor and XShow
// (called by the main window), grid set-up from the entry pad template, add/less and net amount
// calculation, save, load and bill navigation. They follow the retail purchase form (098,
// Purchasefrm) with the sale's own columns, accounts and postings.
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using DevExpress.XtraEditors;
using GARRETRA.Common;
using GARRETRA.Options;
using Microsoft.VisualBasic;
using MySql.Data.MySqlClient;
using static GARRETRA.Common.Enumerations;

namespace GARRETRA.Retail
{
    public partial class Salesfrm
    {
        /// <summary>
        /// Built from the database name in the constructor. It supplies the connection string and
        /// every lookup, next number, removal and ledger posting call the form makes, each time
        /// together with _CONN.
        /// </summary>
        private RaldaDor.Services.Fetch _Services;
        /// <summary>
        /// Every MySqlCommand in the form and every _Services call receives this connection. A
        /// query that runs after CloseMe therefore works against a closed connection.
        /// </summary>
        private MySqlConnection _CONN;
        /// <summary>
        /// Set by XShow. It scopes every billmaster query here: voucher lookups, duplicate checks,
        /// navigation and delete. It is also written into each master, line and posting, so bills
        /// of another menu type are never matched.
        /// </summary>
        private int _MENU_TYPE;
        private string _MENU_NAME = "";
        private string _MENU_AC_NAME = "";
        private int _COMPANYID;
        private int _USERID;
        private string _ACYEAR;
        /// <summary>
        /// The entry pad template id. SetEntryPad reads the template's settings and column list by
        /// it, and the id is saved with the bill master and passed to every ledger posting.
        /// </summary>
        private int _EPTID;
        /// <summary>
        /// The account of the menu. InitializeCtrl sets it as lueAccount's starting value before
        /// any bill is loaded.
        /// </summary>
        private int _MENUACID;
        private ControlBindings _common;
        private comfunc garretraCommon;
        /// <summary>
        /// False for a new bill. PrepareToLoadBill sets it to true. It decides whether the Next
        /// button can read "New" on the last bill, and whether InitializeObj starts the add/less
        /// grid with a blank first row.
        /// </summary>
        private bool EDIT_MODE;
        /// <summary>
        /// Replaced in InitializeCtrl by "0." followed by as many zeros as the company uses
        /// decimals, e.g. 3 gives "0.000". Amounts are rounded by formatting with it and reading
        /// the text back with Conversion.Val.
        /// </summary>
        private string COMPANY_DESIMALS_FORMAT = "0.00";
        /// <summary>
        /// Read from the template's rep_party_ac. It is passed to PrepareToNewBill after a new bill
        /// is saved or a bill is removed.
        /// </summary>
        private bool REPEAT_PARTY_ACCOUNT;
        /// <summary>
        /// When set, CalculateNETAmount rounds the net amount to a whole number and moves the
        /// rounding difference into the actual (posting) amount.
        /// </summary>
        private bool ROUNDOFF_NET_AMT;
        private GARRETRA.Validators.verify VALIDATOR;
        /// <summary>
        /// Evaluates the template's column formulas for the entry lines, and the amount and output
        /// of each add/less row.
        /// </summary>
        private ExpressionEv.ComputeExpressions EvaluatEv;
        /// <summary>
        /// The shade that marks a read-only cell. BeforeEdit and FindNextEditableCol compare a
        /// cell's back colour with this value, so the colour itself is the lock. InitializeObj
        /// passes it by reference to SetFlexGridAppearance, and the value used afterwards is
        /// whatever that call leaves.
        /// </summary>
        private Color _BCKCOLOR;
        /// <summary>
        /// Read from the template's barcode flag. It opens the ITCODE column for typing and makes
        /// FocusToColumn start a line at itcode instead of desc1.
        /// </summary>
        private bool BARCODE_ENTRY;
        /// <summary>
        /// Maps each add/less role to its column index. InitializeObj fills it, and the numbers
        /// must match the order of the names array there, because the loaded bill rows are matched
        /// by those names.
        /// </summary>
        private AddLessCols flxALCols;
        /// <summary>
        /// The bill amount: the gross plus or minus every add/less row that counts with the bill,
        /// after rounding. It is saved as NetAmount, checked for zero by ValidateEntries and used
        /// as the base of the TDS rate.
        /// </summary>
        private double NET_AMOUNT;
        /// <summary>
        /// The posting amount. Rows posted to their own accounts are left out of it, and under
        /// round-off the rounding difference is added to it. The full ledger posting uses it, and
        /// ONLY-ADDLESS posts the difference between it and NET_AMOUNT.
        /// </summary>
        private double ACTUAL_NET_AMOUNT;
        /// <summary>
        /// The add/less master descriptions. SearchAddLessDescription searches table 0.
        /// RefreshAddLess replaces the whole set and builds the description drop-down from all of
        /// its tables.
        /// </summary>
        private DataSet AddLessDSet;
        /// <summary>
        /// Read from the template's singlePost flag. It changes which amounts the bill and add/less
        /// postings pass to SaveGARRETRATransaction.
        /// </summary>
        private bool SINGLE_ACCOUNT_POSTING;
        /// <summary>
        /// The posting mode from VALIDATOR.get_AccountPostingMode. "NO" posts nothing,
        /// "ONLY-ADDLESS" posts the add/less difference alone, and any other value posts the full
        /// bill.
        /// </summary>
        private string AC_POSTING = "YES";
        private string BILL_MOVE_SELECTED_ACTION = "";
        /// <summary>Entry pad "mergerow": a line for an item already on the bill is folded into it.</summary>
        private bool MERGEROW;
        /// <summary>Entry pad "itmlistertype": DEFAULT, CODE LIST or UBAR (which key MergeRows matches on).</summary>
        private string LISTERTYPE = "";
        /// <summary>The company's default sale party (option RT_DEF_SALE_PARTY), 0 when none.</summary>
        private int DEFAULT_PARTY_ID;

        /// <summary>
        /// InitializeComponent must run first: WireEvents attaches handlers to controls it creates.
        /// The connection is opened last, and an exception while opening it leaves the constructor.
        /// </summary>
        public Salesfrm(string DataBaseName, int CompanyID, string AcYear, int UserID, int EPTID)
        {
            InitializeComponent();
            // The handlers are attached in code, so none of them fire until this has run.
            WireEvents();
            _COMPANYID = CompanyID;
            _USERID = UserID;
            _ACYEAR = AcYear;
            _EPTID = EPTID;
            _MENUACID = 0;
            EDIT_MODE = false;
            // The Tag holds the TrnasID of the bill on screen. A value of 0 means the bill is new:
            // btnSave_Click then inserts instead of updating, and RemoveBill refuses to run.
            txtBNO.Tag = 0;
            _BCKCOLOR = Color.SkyBlue;
            AddLessDSet = new DataSet();
            VALIDATOR = new GARRETRA.Validators.verify();
            EvaluatEv = new ExpressionEv.ComputeExpressions();
            _common = new ControlBindings();
            garretraCommon = new comfunc();
            _Services = new RaldaDor.Services.Fetch(DataBaseName);
            // One connection serves every query of the form; CloseMe closes it.
            _CONN = new MySqlConnection(_Services.GetConnectionString);
            _CONN.Open();
        }

        /// <summary>
        /// Several controls share one handler. The LostFocus handler serves all three lookups, and
        /// resizing or closing the form goes through ResizeColumns and CloseMe.
        /// </summary>
        private void WireEvents()
        {
            flx_Entry.AfterEdit += flx_entry_AfterEdit;
            flx_Entry.BeforeEdit += flx_Entry_BeforeEdit;
            flx_Entry.KeyDown += flx_Entry_KeyDown;
            flx_Entry.AfterResizeColumn += flx_Entry_AfterResizeColumn;
            flx_AddLess.AfterEdit += flx_AddLess_AfterEdit;
            flx_AddLess.KeyDown += flx_AddLess_KeyDown;
            btnNext.Click += btnNext_Click;
            btnPrevious.Click += btnPrevious_Click;
            btnSave.Click += btnSave_Click;
            btnClose.Click += (s, e) => Close();
            btnPrint.Click += btnBarcode_Click;
            btnRefresh.Click += btnRefresh_Click;
            rbgrp_purchases.SelectedIndexChanged += rbgrp_purchases_SelectedIndexChanged;
            dtEdit.EditValueChanged += dtEdit_EditValueChanged;
            GridView1.Click += GridView1_Click;
            txtRecdAmt.Validating += txtRecdAmt_Validating;
            // Ticking or unticking the party-only move changes which bills count as next or
            // previous, so the buttons are checked again.
            chkbxSelMve.CheckedChanged += (s, e) => ManagePreNextButns();
            txt_GrdEditor.Enter += txt_GrdEditor_Enter;
            txt_GrdEditor.TextChanged += txt_GrdEditor_TextChanged;
            // Leaving the description editor always hides the item lister, whether or not an item
            // was picked.
            txt_GrdEditor.Leave += (s, e) => ShowItemLister(false);
            txt_GrdEditor.KeyDown += txt_GrdEditor_KeyDown;
            lueParty.LostFocus += lueParty_LostFocus;
            // The account and sales man lookups reuse the party handler, so an unmatched text in
            // any of the three is reset to 0.
            lueAccount.LostFocus += lueParty_LostFocus;
            lueSalesMan.LostFocus += lueParty_LostFocus;
            txtRemarks.KeyPress += (s, e) => { if (e.KeyChar == (char)Keys.Enter) btnSave.Focus(); };
            // Sending {HOME} puts the caret at the start of the date text. The dark colours mark
            // the field while it has focus, and Leave restores them.
            txtBDT.Enter += (s, e) => { SendKeys.Send("{HOME}"); txtBDT.BackColor = Color.DarkGray; txtBDT.ForeColor = Color.White; };
            txtBDT.KeyPress += (s, e) => { if (e.KeyChar == (char)Keys.Enter) SendKeys.Send("{TAB}"); };
            txtBDT.Leave += (s, e) => { txtBDT.BackColor = Color.White; txtBDT.ForeColor = Color.Black; };
            // With KeyPreview set, Salesfrm_KeyDown sees the shortcut keys before the focused grid
            // or editor does.
            KeyPreview = true;
            KeyDown += Salesfrm_KeyDown;
            Resize += (s, e) => ResizeColumns();
            // Closing the form in any way runs CloseMe, so the shared connection is closed.
            FormClosing += (s, e) => CloseMe();
        }

        /// <summary>
        /// The order of calls matters. InitializeCtrl sets COMPANY_DESIMALS_FORMAT and the lookups
        /// before InitializeObj formats the add/less columns with it. The add/less list, the item
        /// list and showing the form happen only when the grids were built. Otherwise CloseMe
        /// closes the connection and the form is never shown.
        /// </summary>
        public void XShow(Form parant, string MenuName, int MenuAcID, int MenuType, string MenuAcName)
        {
            MdiParent = parant;
            _MENU_TYPE = MenuType;
            _MENU_NAME = MenuName;
            _MENU_AC_NAME = MenuAcName;
            _MENUACID = MenuAcID;
            InitializeCtrl();
            Cursor = Cursors.WaitCursor;
            if (InitializeObj())
            {
                RefreshAddLess();
                RefreshItemList();
                Show();
                // Column widths are fitted after Show, because ResizeColumns spreads the entry
                // grid's width over its visible columns.
                ResizeColumns();
                GetStaticAL();
                FocusToColumn();
            }
            else
                CloseMe();
            Cursor = Cursors.Default;
        }

        private static string Title { get { return My.MyProject.Application.Info.Title; } }

        /// <summary>
        /// Puts the name of the failing method in brackets above the exception message, in an
        /// exclamation box titled with the application title.
        /// </summary>
        private static void ShowError(string where, Exception ex)
        {
            XtraMessageBox.Show("[" + where + "]" + Constants.vbCrLf + ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        /// <summary>
        /// Reads the company options, sets up the three lookups and the default values of a new
        /// bill, then fetches its voucher number. Any exception is shown and the remaining steps
        /// are skipped.
        /// </summary>
        private void InitializeCtrl()
        {
            try
            {
                lbl_NetAmt.Text = "0.00";
                btnPrint.Enabled = false;
                using (var opt = new GetOption(_COMPANYID, _ACYEAR, _CONN, "defaultsas"))
                {
                    // Conversion.Val turns an empty or non-numeric option into 0, which leaves the
                    // party lookup without a default.
                    DEFAULT_PARTY_ID = (int)Conversion.Val(opt.RT_DEF_SALE_PARTY);
                    // As on the purchase form, only option "1" lets the user change the account.
                    lueAccount.Properties.ReadOnly = opt.CO_PUR_MNU_EDIT != "1";
                    lueAccount.TabStop = opt.CO_PUR_MNU_EDIT == "1";
                }
                // For example, 2 decimals give "0.00".
                COMPANY_DESIMALS_FORMAT = "0." + new string('0', _Services.GetCoDesimalsUsed(_COMPANYID, _CONN));
                // The sale account list offers CASH accounts only, while the party list offers
                // every account type.
                _common.SetAccountLookUp(lueAccount, ACCOUNTTYPES.CASH, _COMPANYID, _CONN);
                _common.SetAccountLookUp(lueParty, ACCOUNTTYPES.ALL, _COMPANYID, _CONN);
                _common.SetSalesManLookUp(lueSalesMan, _CONN);
                lueAccount.EditValue = _MENUACID;
                if (DEFAULT_PARTY_ID > 0) lueParty.EditValue = DEFAULT_PARTY_ID;
                // The bill date is kept as dd/MM/yyyy text. Later steps read it back with
                // DateTime.Parse.
                txtBDT.Text = DateTime.Now.Date.ToString("dd/MM/yyyy");
                AutoGenerations();
            }
            catch (Exception ex) { ShowError("InitializeCtrl", ex); }
        }

        /// <summary>
        /// GetVoucherInfo returns ';'-separated parts, of which only the first (the voucher number)
        /// is used. ManagePreNextButns runs afterwards because it reads the new number from
        /// txtVHNO.
        /// </summary>
        private void AutoGenerations()
        {
            string[] value = _Services.GetVoucherInfo(_MENU_TYPE, _COMPANYID, _CONN).Split(';');
            txtVHNO.Text = value[0];
            // A retail sale's bill number is its voucher number until the user types another.
            txtBNO.Text = value[0];
            Text = "New Sale " + _MENU_NAME + " [ Voucher " + value[0] + " ]";
            ManagePreNextButns();
        }

        /// <summary>
        /// Errors while releasing the dataset and evaluators are swallowed. The finally still
        /// closes the connection, and the state check keeps an already closed connection from being
        /// closed again.
        /// </summary>
        private void CloseMe()
        {
            try
            {
                AddLessDSet?.Dispose();
                EvaluatEv = null;
                VALIDATOR = null;
            }
            catch (Exception) { }
            finally
            {
                if (_CONN != null && _CONN.State != ConnectionState.Closed) _CONN.Close();
            }
        }

        /// <summary>
        /// Counts the bills of this company and menu with a higher and a lower voucher number.
        /// Example: on voucher 15 with bills 10 to 20, both buttons are enabled. In edit mode on
        /// the highest bill, Next turns into "New".
        /// </summary>
        private void ManagePreNextButns()
        {
            // A non-numeric voucher text becomes 0, so every existing bill then counts as next and
            // none as previous.
            int vh = (int)Conversion.Val(txtVHNO.Text);
            try
            {
                // The party filter ends in " AND " so that it can be placed before the voucher
                // condition. When unticked it is empty.
                string party = chkbxSelMve.Checked ? "AcTrnasID=" + (int)Conversion.Val(lueParty.EditValue) + " AND " : "";
                string scope = " AND CoID=" + _COMPANYID + " AND MenuType=" + _MENU_TYPE;
                if (_Services.EntryExist("billmaster", party + "VoucherNo>" + vh + scope, _CONN, false) > 0)
                {
                    btnNext.Enabled = true; btnNext.Text = "Next [Ctrl+PgUp]";
                }
                else if (EDIT_MODE)
                {
                    btnNext.Enabled = true; btnNext.Text = "New [Ctrl+PgUp]";
                }
                else
                {
                    btnNext.Enabled = false; btnNext.Text = "Next [Ctrl+PgUp]";
                }
                btnPrevious.Enabled = _Services.EntryExist("billmaster", party + "VoucherNo<" + vh + scope, _CONN, false) > 0;
            }
            catch (Exception ex) { ShowError("ManagePreNextButns", ex); }
        }

        /// <summary>
        /// The TrnasID of the next (or previous) bill of this menu, within the party when chkbxSelMve
        /// is checked; txtVHNO takes its voucher number. 0 when there is none.
        /// </summary>
        private int GetNextVoucherID(bool nextvh = true)
        {
            // @party is always bound, even when the party condition is left out of the SQL. The
            // ORDER BY with LIMIT 1 gives the nearest bill. Example: from voucher 15 with bills
            // 12, 18 and 20, next gives 18 and previous gives 12. txtVHNO is changed before the
            // caller loads anything.
            int nextID = 0;
            string sql = "SELECT TrnasID,VoucherNo FROM billmaster WHERE " + (chkbxSelMve.Checked ? "AcTrnasID=@party AND " : "") +
                         "VoucherNo" + (nextvh ? ">" : "<") + "@vh AND CoID=@coid AND MenuType=@mt ORDER BY VoucherNo" + (nextvh ? "" : " DESC") + " LIMIT 1;";
            try
            {
                using (var cmd = new MySqlCommand(sql, _CONN))
                {
                    cmd.Parameters.AddWithValue("@party", Conversion.Val(lueParty.EditValue));
                    cmd.Parameters.AddWithValue("@vh", Conversion.Val(txtVHNO.Text));
                    cmd.Parameters.AddWithValue("@coid", _COMPANYID);
                    cmd.Parameters.AddWithValue("@mt", _MENU_TYPE);
                    using (var reader = cmd.ExecuteReader())
                    {
                        // With no row, or a null TrnasID, the method returns 0 and txtVHNO keeps
                        // its old number.
                        if (reader.Read() && !reader.IsDBNull(0))
                        {
                            txtVHNO.Text = Convert.ToString(reader["VoucherNo"]);
                            nextID = Convert.ToInt32(reader["TrnasID"]);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                nextID = 0;
                ShowError("GetNextVoucherID", ex);
            }
            return nextID;
        }

        #region Grids
        /// <summary>
        /// Sets up the item lister, the entry and totals grids, and the sixteen add/less columns,
        /// then builds the entry columns from the template. It returns false when SetEntryPad fails
        /// or anything throws, and XShow then closes the form.
        /// </summary>
        private bool InitializeObj()
        {
            bool ret = false;
            try
            {
                ShowItemLister(false);
                GridView1.OptionsView.ColumnAutoWidth = false;
                GridView1.OptionsView.ShowGroupPanel = false;
                GridView1.OptionsView.ShowAutoFilterRow = true;
                dtEdit.EditValue = DateTime.Now.Date;
                dtEdit.Enabled = false;

                flx_ItemList.SelectionMode = SelectionModeEnum.Row;
                // The item lister starts as a header row only. RefreshItemList binds its data
                // later.
                flx_ItemList.Rows.Count = 1;
                flx_ItemList.Rows.Fixed = 1;
                flx_ItemList.Cols.Fixed = 0;

                flx_Entry.AllowEditing = true;
                flx_Entry.AllowResizing = AllowResizingEnum.Columns;
                flx_Entry.AllowSorting = AllowSortingEnum.None;
                // Enter does not move the cell, so the edit handlers alone decide where the cursor
                // goes next.
                flx_Entry.KeyActionEnter = KeyActionEnum.None;
                flx_Entry.SelectionMode = SelectionModeEnum.ListBox;
                flx_Entry.Rows.Count = 1;
                flx_Entry.Rows.Fixed = 1;
                // These placeholder counts are replaced by SetEntryPad, which sizes both grids
                // from the template.
                flx_Entry.Cols.Count = 4;
                flx_Entry.Cols.Fixed = 1;

                flx_ETotals.AllowEditing = false;
                flx_ETotals.Rows.Count = 1;
                flx_ETotals.Rows.Fixed = 1;
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count;
                flx_ETotals.Cols.Fixed = 1;
                flx_ETotals.Enabled = false;

                // The index of each add/less role, used instead of names throughout the add/less
                // code.
                flxALCols.SrNo = 0; flxALCols.Description = 1; flxALCols.PostInAC = 2; flxALCols.RateAmount = 3;
                flxALCols.OnAmount = 4; flxALCols.ALAmount = 5; flxALCols.OutPut = 6; flxALCols.Remarks = 7;
                flxALCols.TransID = 8; flxALCols.ACTransID = 9; flxALCols.Expression = 10; flxALCols.Behavior = 11;
                flxALCols.CalWithBill = 12; flxALCols.Kind = 13; flxALCols.SourceVal = 14; flxALCols.recpay_id = 15;

                var al = flx_AddLess;
                al.AllowEditing = true;
                al.AllowSorting = AllowSortingEnum.None;
                al.KeyActionEnter = KeyActionEnum.None;
                al.SelectionMode = SelectionModeEnum.ListBox;
                // A new bill starts with one blank add/less row numbered "01.". In edit mode the
                // grid is left as the header only, for LoadBillAddLessTrasactions to fill.
                al.Rows.Count = EDIT_MODE ? 1 : 2;
                al.Rows.Fixed = 1;
                al.Cols.Count = 16;
                al.Cols.Fixed = 1;
                // Column names (not captions) are what the bill's saved add/less rows are matched on.
                string[] names = { "SrNo", "Description", "PostInAccount", "RateAmount", "OnAmount", "Amount", "OutPutAmount", "Remark",
                                   "ALTransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "ALOutput", "SourceValue", "recpay_id" };
                string[] captions = { "Sr.No", "Description", "Post", "Rate/Amount", "On Amount", "Amount", "OutPut", "Remark",
                                      "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceValue", "recpay_id" };
                for (int i = 0; i < names.Length; i++)
                {
                    al.Cols[i].Name = names[i];
                    al[0, i] = captions[i];
                }
                if (!EDIT_MODE) al[1, flxALCols.SrNo] = "01.";
                al.Cols[flxALCols.Description].DataType = typeof(string);
                // The four amount columns hold doubles shown in the company's decimals.
                foreach (int c in new[] { flxALCols.RateAmount, flxALCols.OnAmount, flxALCols.ALAmount, flxALCols.OutPut })
                {
                    al.Cols[c].DataType = typeof(double);
                    al.Cols[c].Format = COMPANY_DESIMALS_FORMAT;
                }
                al.Cols[flxALCols.TransID].DataType = typeof(int);
                al.Cols[flxALCols.ACTransID].DataType = typeof(int);
                foreach (int c in new[] { flxALCols.Remarks, flxALCols.Expression, flxALCols.Behavior, flxALCols.CalWithBill, flxALCols.Kind, flxALCols.SourceVal, flxALCols.recpay_id })
                    al.Cols[c].DataType = typeof(string);
                // The hidden columns carry the master data each row needs later for calculation
                // and save: ids, expression, behavior, with-bill flag, kind, source value and
                // remark.
                foreach (int c in new[] { flxALCols.TransID, flxALCols.ACTransID, flxALCols.Expression, flxALCols.Behavior, flxALCols.CalWithBill, flxALCols.Kind, flxALCols.SourceVal, flxALCols.Remarks, flxALCols.recpay_id })
                    al.Cols[c].Visible = false;
                al.Cols[flxALCols.SrNo].Width = 50;
                al.Cols[flxALCols.PostInAC].Width = 30;

                _Services.SetFlexGridAppearance(this, ref _BCKCOLOR, 0, TextAlignEnum.CenterCenter, false);
                // The result of the whole set-up is the result of SetEntryPad. The earlier steps
                // only throw on failure.
                ret = SetEntryPad();
                ResizeColumns();
            }
            catch (Exception ex)
            {
                ret = false;
                ShowError("InitializeObj", ex);
            }
            return ret;
        }

        /// <summary>Builds flx_Entry and flx_ETotals from the entry pad template of the menu.</summary>
        private bool SetEntryPad()
        {
            DataTable tmp = null;
            int colNo = 0;
            try
            {
                tmp = _Services.GetEPTMasterEntries(_EPTID, _CONN);
                if (tmp.Rows.Count == 0)
                {
                    XtraMessageBox.Show("Entry Pad Template reference does not exist." + Constants.vbCrLf + "The EPT has been removed or Invalid." + Constants.vbCrLf + "Set an EPT for this Menu from Menu Point.", Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return false;
                }
                foreach (DataRow dr in tmp.Rows)
                {
                    REPEAT_PARTY_ACCOUNT = Convert.ToString(dr["rep_party_ac"]) == "1";
                    ROUNDOFF_NET_AMT = Convert.ToString(dr["rndoff_net"]) == "1";
                    BARCODE_ENTRY = Convert.ToString(dr["barcode"]) == "1";
                    SINGLE_ACCOUNT_POSTING = Convert.ToString(dr["singlePost"]) == "1";
                    MERGEROW = Convert.ToString(dr["mergerow"]) == "1";
                    LISTERTYPE = Convert.ToString(dr["itmlistertype"]).Trim().ToUpper();
                    // The posting mode depends on both the template row and the menu type.
                    AC_POSTING = VALIDATOR.get_AccountPostingMode(dr, _MENU_TYPE);
                }
                // tmp is disposed here and then reused. The finally disposes the field table.
                tmp.Dispose();
                tmp = _Services.GetEPTemplateData(_EPTID, _CONN).Tables[0];
                if (tmp.Rows.Count == 0)
                {
                    XtraMessageBox.Show("There is no entry field referred.", Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return false;
                }
                var g = flx_Entry;
                g.Redraw = false;
                g.Rows.Count = 1;
                // One column per template field, plus column 0 for the Sr.No.
                g.Cols.Count = tmp.Rows.Count + 1;
                flx_ETotals.Cols.Count = g.Cols.Count;
                g[0, 0] = "Sr.No";
                g.Cols[0].Name = "SrNo";
                g.Cols[0].DataType = typeof(string);
                g.Cols[0].Width = 45;
                flx_ETotals[0, 0] = "";
                flx_ETotals.Cols[0].Name = "SrNo";
                flx_ETotals.Cols[0].Width = 45;
                colNo = 1;
                foreach (DataRow dr in tmp.Rows)
                {
                    string field = Convert.ToString(dr["ColDBField"]);
                    g[0, colNo] = Strings.StrConv(Convert.ToString(dr["ColText"]), VbStrConv.ProperCase);
                    g.Cols[colNo].Name = field;
                    flx_ETotals.Cols[colNo].Name = field;
                    // TrnasID|Editable|ShowSum|ColFormula|ShowInBill, read by position.
                    g.Cols[colNo].UserData = dr["TrnasID"] + "|" + dr["Editable"] + "|" + dr["ShowSum"] + "|" + dr["ColFormula"] + "|" + dr["ShowInBill"];
                    g.Cols[colNo].Width = Convert.ToInt32(dr["ColWidth_Other"]);
                    flx_ETotals.Cols[colNo].Width = g.Cols[colNo].Width;
                    // A column the template marks as not editable is shaded, and the shade alone
                    // is what BeforeEdit and FindNextEditableCol treat as read-only.
                    if (Convert.ToString(dr["Editable"]) == "0")
                    {
                        g.Cols[colNo].StyleNew.BackColor = _BCKCOLOR;
                        g.Cols[colNo].StyleNew.ForeColor = Color.Black;
                    }
                    // A combo column gets its drop-down list from GetColCmbList, built from values
                    // of that field.
                    if (Convert.ToString(dr["colcombo"]) == "1") g.Cols[colNo].ComboList = GetColCmbList(field);
                    // int.Parse throws on a non-numeric decimals value. The catch then shows the
                    // error and the grid set-up fails.
                    SetGrdColDataType(g, colNo, Convert.ToString(dr["ColDataType"]), int.Parse(dr["decimals"].ToString()));
                    SetGrdColDataType(flx_ETotals, colNo, Convert.ToString(dr["ColDataType"]), int.Parse(dr["decimals"].ToString()));
                    colNo++;
                }
                // Hidden helper columns the lookups fill and the save reads.
                AddHiddenCol("ITEMCODE", "ITEMCODE", typeof(int), true);
                AddHiddenCol("ACITEMRATE", "ACITEMRATE", typeof(double), false);
                AddHiddenCol("ITCODE", "CODE", typeof(string), false);
                AddHiddenCol("ITM_SUB_GRP", "ITM_SUB_GRP", typeof(int), false);
                AddHiddenCol("UID", "UID", typeof(string), false);
                AddHiddenCol("PUR_BAL_MTRS", "PUR_BAL_MTRS", typeof(double), false);
                AddHiddenCol("PUR_BILL_ID", "PUR_BILL_ID", typeof(int), false);
                AddHiddenCol("RECUNIQ", "RECUNIQ", typeof(int), false);
                // Only DESC1 uses the text editor, which drives the item lister as the user types.
                if (SearchColumns("DESC1")) g.Cols["DESC1"].Editor = txt_GrdEditor;
                g.Redraw = true;
                // Leaves the grid with one empty line ready for input.
                InsertNewRowAtLast(flx_Entry);
                return true;
            }
            catch (Exception ex)
            {
                ShowError("SetEntryPad", ex);
                return false;
            }
            finally
            {
                tmp?.Dispose();
            }
        }

        /// <summary>Adds a hidden column to the entry and totals grids unless one of that name exists (ITEMCODE always).</summary>
        private void AddHiddenCol(string name, string caption, Type type, bool always)
        {
            // With always false, a template column of the same name (case and spaces ignored) is
            // used instead of a new hidden one.
            if (!always && SearchColumns(name)) return;
            int c = flx_Entry.Cols.Count;
            flx_Entry.Cols.Count = c + 1;
            flx_ETotals.Cols.Count = c + 1;
            flx_Entry[0, c] = caption;
            flx_Entry.Cols[c].Name = name;
            flx_Entry.Cols[c].DataType = type;
            flx_Entry.Cols[c].Visible = false;
            flx_ETotals[0, c] = "";
            flx_ETotals.Cols[c].Name = name;
            flx_ETotals.Cols[c].Visible = false;
        }

        /// <summary>
        /// The names are trimmed and compared without case, and a null column name counts as empty.
        /// </summary>
        private bool SearchColumns(string fldName)
        {
            for (int j = 0; j < flx_Entry.Cols.Count; j++)
                if (string.Equals((flx_Entry.Cols[j].Name ?? "").Trim(), fldName.Trim(), StringComparison.OrdinalIgnoreCase)) return true;
            return false;
        }

        /// <summary>
        /// Compares untrimmed names without case and returns the first match, or -1.
        /// </summary>
        private int FindColumn(string sColName)
        {
            for (int i = 0; i < flx_Entry.Cols.Count; i++)
                if (string.Equals(flx_Entry.Cols[i].Name, sColName, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        /// <summary>
        /// The list is built as "|a|b|c|" from the values the service returns. On an error the list
        /// built so far is returned after the message.
        /// </summary>
        private string GetColCmbList(string pfldName)
        {
            string list = "|";
            try
            {
                foreach (DataRow dr in _Services.GetColComboList("btrans", pfldName, _CONN, _MENU_TYPE).Rows)
                    list += dr[pfldName] + "|";
            }
            catch (Exception ex) { ShowError("GetColCmbList", ex); }
            return list;
        }

        /// <summary>
        /// Only the first three letters of the type count. Example: "DOUBLE" with 3 decimals gives
        /// a right-aligned double column formatted "0.000". "TINYINT" gives a bool (check box)
        /// column, and any unknown type gives left-aligned text.
        /// </summary>
        private void SetGrdColDataType(C1FlexGrid flxGrd, int mCol, string mDType, int pDecimals)
        {
            string t = (mDType.Length >= 3 ? mDType.Substring(0, 3) : mDType).ToUpper();
            switch (t)
            {
                case "INT":
                    flxGrd.Cols[mCol].DataType = typeof(int);
                    flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.RightCenter;
                    break;
                case "DOU":
                    flxGrd.Cols[mCol].DataType = typeof(double);
                    flxGrd.Cols[mCol].Format = "0." + new string('0', pDecimals);
                    flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.RightCenter;
                    break;
                case "TIN":
                    flxGrd.Cols[mCol].DataType = typeof(bool);
                    flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.CenterCenter;
                    break;
                default:
                    flxGrd.Cols[mCol].DataType = typeof(string);
                    flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.LeftCenter;
                    break;
            }
        }

        /// <summary>
        /// The entry grid always gets a line, because ValidateRow returns true for it. The add/less
        /// grid gets one only when every row is valid, and the new row's recpay_id starts at 0. The
        /// finally renumbers the rows even when adding failed.
        /// </summary>
        private void InsertNewRowAtLast(C1FlexGrid flx)
        {
            try
            {
                if (flx == flx_Entry)
                {
                    if (flx.Rows.Count <= 1 || ValidateRow(flx))
                    {
                        flx.Row = flx.Rows.Add().Index;
                        FocusToColumn();
                    }
                }
                else if (flx.Rows.Count <= 1 || ValidateRow(flx))
                {
                    flx.Row = flx.Rows.Add().Index;
                    flx[flx.Row, flxALCols.recpay_id] = 0;
                    flx.Col = 1;
                }
                flx.Focus();
            }
            catch (Exception) { }
            finally
            {
                SetGrdSrNos(flx);
                Cursor = Cursors.Default;
            }
        }

        /// <summary>An add/less grid takes a new row only when every row has a positive rate and on-amount.</summary>
        private bool ValidateRow(C1FlexGrid flx)
        {
            // The entry grid and an add/less grid with only a header always pass.
            if (flx.Rows.Count == 1 || flx == flx_Entry) return true;
            for (int r = 1; r < flx.Rows.Count; r++)
            {
                // Conversion.Val reads an empty cell as 0. For example, rate 5 with on-amount 0
                // blocks the new row.
                if (!(Conversion.Val(flx[r, flxALCols.RateAmount]) > 0 && Conversion.Val(flx[r, flxALCols.OnAmount]) > 0))
                {
                    XtraMessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." + Constants.vbCrLf +
                        "Provide correct Add/Less Description data before this action.", Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Writes three-digit numbers into column 0, e.g. row 3 becomes "003". This replaces the
        /// "01." of a fresh add/less row.
        /// </summary>
        private void SetGrdSrNos(C1FlexGrid flx)
        {
            for (int r = 1; r < flx.Rows.Count; r++) flx[r, 0] = r.ToString("000");
        }

        /// <summary>
        /// Clears the description list first, so after a failure the list stays empty. On success
        /// the new dataset replaces the old one and every description is listed in upper case. The
        /// method returns the list text.
        /// </summary>
        private string RefreshAddLess()
        {
            string list = "";
            try
            {
                flx_AddLess.Cols[flxALCols.Description].ComboList = "";
                AddLessDSet.Clear();
                AddLessDSet = _Services.GetAddLessDescriptionInfo(_COMPANYID, false, _CONN);
                foreach (DataTable t in AddLessDSet.Tables)
                    foreach (DataRow r in t.Rows)
                        list += Convert.ToString(r["ALDescptn"]).ToUpper() + "|";
                flx_AddLess.Cols[flxALCols.Description].ComboList = list;
            }
            catch (Exception ex) { ShowError("RefreshAddLess", ex); }
            return list;
        }

        private void RefreshItemList()
        {
            try
            {
                // The lister is bound to the whole item table. Only the five columns named in the
                // switch stay visible, with fixed widths.
                DataTable dt = _Services.GetItemDesignLister(_COMPANYID, false, _CONN).Tables[0];
                flx_ItemList.Width = 700;
                flx_ItemList.DataSource = dt;
                for (int i = 0; i < flx_ItemList.Cols.Count; i++)
                {
                    switch ((flx_ItemList.Cols[i].Name ?? "").ToUpper())
                    {
                        case "CODE": flx_ItemList.Cols[i].Width = 100; break;
                        case "ITEMNAME": flx_ItemList.Cols[i].Width = 200; break;
                        case "SALERATE": flx_ItemList.Cols[i].Width = 80; flx_ItemList.Cols[i].Format = COMPANY_DESIMALS_FORMAT; break;
                        case "DESCRIPTION": flx_ItemList.Cols[i].Width = 200; break;
                        case "STOCK": flx_ItemList.Cols[i].Width = 100; flx_ItemList.Cols[i].Format = COMPANY_DESIMALS_FORMAT; break;
                        default: flx_ItemList.Cols[i].Visible = false; break;
                    }
                }
            }
            catch (Exception ex) { ShowError("RefreshItemList", ex); }
        }

        /// <summary>
        /// The lister is placed just below the current entry cell. The cell's rectangle is relative
        /// to the grid, so the grid's own Top and Left are added. Example: a 400-pixel grid gives a
        /// lister 250 pixels high.
        /// </summary>
        private void ShowItemLister(bool mShow)
        {
            try
            {
                if (mShow)
                {
                    flx_ItemList.Height = flx_Entry.Height / 2 + 50;
                    var rc = flx_Entry.GetCellRect(flx_Entry.Row, flx_Entry.Col);
                    flx_ItemList.Top = rc.Top + flx_Entry.Top + rc.Height + 2;
                    flx_ItemList.Left = rc.Left + flx_Entry.Left;
                    flx_ItemList.Visible = true;
                    flx_ItemList.BringToFront();
                }
                else
                {
                    flx_ItemList.Visible = false;
                    flx_ItemList.SendToBack();
                }
            }
            catch (Exception ex) { ShowError("ShowItemLister", ex); }
        }

        private void txt_GrdEditor_Enter(object sender, EventArgs e)
        {
            // Focusing an editor that already holds text reopens the lister.
            if (txt_GrdEditor.Text.Length > 0 && !flx_ItemList.Visible) ShowItemLister(true);
        }

        /// <summary>Moves the item lister to the first name that begins with what is typed.</summary>
        private void txt_GrdEditor_TextChanged(object sender, EventArgs e)
        {
            // FindRow searches from row 1 without case and without full match and does not wrap.
            // With no match, or no ItemName column, the selection stays where it was.
            if (txt_GrdEditor.Text.Trim().Length == 0) return;
            if (!flx_ItemList.Visible) ShowItemLister(true);
            int col = FindListerCol("ItemName");
            if (col < 0) return;
            int row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, col, false, false, false);
            if (row > 0)
            {
                flx_ItemList.Row = row;
                // Setting TopRow scrolls the match to the top of the lister.
                flx_ItemList.TopRow = row;
            }
        }

        private int FindListerCol(string name)
        {
            for (int i = 0; i < flx_ItemList.Cols.Count; i++)
                if (string.Equals(flx_ItemList.Cols[i].Name, name, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        /// <summary>
        /// While focus stays in the text editor, Up and Down move the lister's selection between
        /// row 1 and the last row. Handled stops the keys from acting on the editor.
        /// </summary>
        private void txt_GrdEditor_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    e.Handled = true;
                    if (flx_ItemList.Row > 1) flx_ItemList.Row -= 1;
                    break;
                case Keys.Down:
                    e.Handled = true;
                    if (flx_ItemList.Row < flx_ItemList.Rows.Count - 1) flx_ItemList.Row += 1;
                    break;
                case Keys.Enter:
                    // The picked name goes into the editor; AfterEdit then looks the item up by it.
                    if (flx_ItemList.Visible && flx_ItemList.Row > 0 && FindListerCol("ItemName") >= 0)
                        txt_GrdEditor.Text = Convert.ToString(flx_ItemList[flx_ItemList.Row, "ItemName"]);
                    ShowItemLister(false);
                    break;
                case Keys.Escape:
                    ShowItemLister(false);
                    break;
            }
        }

        /// <summary>The item columns are locked until the line has an item; ITCODE and shaded columns never open.</summary>
        private void flx_Entry_BeforeEdit(object sender, RowColEventArgs e)
        {
            // The header row is never blocked. DESC1 and UID always open, and ITCODE opens only in
            // barcode mode. Any other column stays closed when it is shaded or the line has no
            // ITEMCODE yet.
            if (e.Row == 0) return;
            string name = (flx_Entry.Cols[e.Col].Name ?? "").Trim().ToUpper();
            if (name == "DESC1" || (name == "ITCODE" && BARCODE_ENTRY) || name == "UID") return;
            if (name == "ITCODE" || flx_Entry.Cols[e.Col].StyleDisplay.BackColor == _BCKCOLOR ||
                Conversion.Val(flx_Entry.GetDataDisplay(e.Row, "ITEMCODE")) == 0)
                e.Cancel = true;
        }

        /// <summary>
        /// With mrRow 0, the selected rows are removed from the highest index down, so the lower
        /// indices stay valid (rows 2 and 5: 5 goes first). Whatever happens, the finally renumbers
        /// the rows and recalculates every entry line and the net amount. When no lines are left,
        /// it blanks the totals and zeroes both amounts.
        /// </summary>
        private void RemoveSelectedRows(C1FlexGrid flx, int mrRow = 0)
        {
            try
            {
                // A grid with only its header is left as it is.
                if (flx.Rows.Count <= 1) return;
                if (mrRow == 0)
                {
                    var rows = new System.Collections.Generic.List<int>();
                    foreach (Row r in flx.Rows.Selected) if (r.Index > 0) rows.Add(r.Index);
                    rows.Sort();
                    for (int i = rows.Count - 1; i >= 0; i--) flx.Rows.Remove(rows[i]);
                }
                else
                    flx.Rows.Remove(mrRow);
            }
            catch (Exception) { }
            finally
            {
                SetGrdSrNos(flx);
                if (flx_Entry.Rows.Count > 1)
                {
                    for (int r = 1; r < flx_Entry.Rows.Count; r++) EvaluatateFormulaAndTotals(r);
                    CalculateNETAmount(true);
                }
                else
                {
                    for (int i = 0; i < flx_ETotals.Cols.Count; i++) flx_ETotals[0, i] = "";
                    NET_AMOUNT = 0; ACTUAL_NET_AMOUNT = 0;
                    lbl_NetAmt.Text = 0d.ToString(COMPANY_DESIMALS_FORMAT);
                }
            }
        }

        /// <summary>
        /// The next visible column of the row that is not shaded read-only; -2 when none is left on
        /// the last row, -3 on another row.
        /// </summary>
        private int FindNextEditableCol(C1FlexGrid flxGrd, int currentRow, int currentCol)
        {
            // Hidden columns are skipped, and so is any cell whose shade equals _BCKCOLOR.
            // Example: from column 2, with column 3 shaded and column 4 open, it returns 4.
            int next = -1;
            for (int i = currentCol + 1; i < flxGrd.Cols.Count; i++)
            {
                if (!flxGrd.Cols[i].Visible) continue;
                if (flxGrd.GetCellRange(currentRow, i, currentRow, i).StyleDisplay.BackColor != _BCKCOLOR) { next = i; break; }
            }
            // The negative codes let the caller tell "add a new row" (-2, last row) from "go to
            // the next row" (-3).
            if (next < 0) next = currentRow == flxGrd.Rows.Count - 1 ? -2 : -3;
            return next;
        }

        /// <summary>Works out the formula columns of one line, then the column totals of all lines.</summary>
        private void EvaluatateFormulaAndTotals(int mRow)
        {
            // For each visible column with template data, the method computes a formula (if there
            // is one) into row mRow. It then refreshes that column's total over all lines, so each
            // call recomputes every total. Values are written as text in the column's format.
            var g = flx_Entry;
            try
            {
                if (mRow < 1 || mRow >= g.Rows.Count) return;
                for (int i = 1; i < g.Cols.Count; i++)
                {
                    if (!g.Cols[i].Visible || g.Cols[i].UserData == null) continue;
                    string[] part = g.Cols[i].UserData.ToString().Split('|');
                    string formula = part[3].Trim();
                    string name = g.Cols[i].Name.ToUpper();
                    if (formula.Length > 0)
                    {
                        bool isAmount = name == "AMOUNT";
                        // An Amount column with no positive Rate skips its formula. It is zeroed
                        // only when the template marks it not editable, so an editable amount
                        // keeps what was typed.
                        if (isAmount && FindColumn("RATE") >= 0 && Conversion.Val(g[mRow, "Rate"]) <= 0)
                        {
                            if (part[1] == "0") g[mRow, "Amount"] = 0;
                        }
                        else if (formula.ToUpper().StartsWith("IIF{"))
                            g[mRow, i] = EvaluatEv.EvaluateMultipleDecisionExpression(g, mRow, formula).ToString(FormatOf(g, i));
                        else if (name == "RATE")
                            g[mRow, i] = EvaluatEv.ComputeItemVATRate(g, mRow, i, "30/06/2017", 0).ToString(FormatOf(g, i));
                        else
                            g[mRow, i] = EvaluatEv.EvaluateExpression(g, mRow, formula, "", 0.0, 0.0, false).ToString(FormatOf(g, i));
                    }
                    // Only ShowSum columns get a total. Every other total cell is blanked.
                    if (part[2] == "1")
                    {
                        double sum = 0;
                        for (int x = 1; x < g.Rows.Count; x++) sum += Conversion.Val(g[x, i]);
                        flx_ETotals[0, i] = sum.ToString(FormatOf(flx_ETotals, i));
                    }
                    else
                        flx_ETotals[0, i] = "";
                }
            }
            catch (Exception ex) { ShowError("EvaluatateFormulaAndTotals", ex); }
            finally
            {
                // The label shows the gross Amount total. CalculateNETAmount later replaces it
                // with the net amount.
                lbl_NetAmt.Text = Conversion.Val(flx_ETotals.GetDataDisplay(0, "amount")).ToString(COMPANY_DESIMALS_FORMAT);
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// A column without a format is written with two decimals.
        /// </summary>
        private static string FormatOf(C1FlexGrid g, int col)
        {
            string f = g.Cols[col].Format;
            return string.IsNullOrEmpty(f) ? "0.00" : f;
        }

        private void flx_Entry_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Insert) InsertNewRowAtLast(flx_Entry);
            // Shift+Delete removes only the current line, not the whole selection.
            if (e.Shift && e.KeyCode == Keys.Delete) RemoveSelectedRows(flx_Entry, flx_Entry.Row);
        }

        private void flx_Entry_AfterResizeColumn(object sender, RowColEventArgs e)
        {
            // Keeps each total cell under its column when the user resizes the entry grid.
            if (e.Col < flx_ETotals.Cols.Count) flx_ETotals.Cols[e.Col].Width = flx_Entry.Cols[e.Col].Width;
        }

        /// <summary>
        /// Without the wanted column, the cursor goes to column 1.
        /// </summary>
        private void FocusToColumn()
        {
            string col = BARCODE_ENTRY ? "itcode" : "desc1";
            int c = FindColumn(col);
            flx_Entry.Col = c < 0 ? 1 : c;
        }

        /// <summary>
        /// Gives DESC1 all the width that the other visible columns leave, at least 100 pixels, and
        /// copies the widths and visibility to the totals grid. Example: a grid 900 wide with 600
        /// used elsewhere gives DESC1 900 - 600 - 20 = 280. It does nothing without desc1 or when
        /// the two grids differ in column count.
        /// </summary>
        private void ResizeColumns()
        {
            try
            {
                if (!SearchColumns("desc1") || flx_ETotals.Cols.Count != flx_Entry.Cols.Count) return;
                int wd = 0;
                int d = FindColumn("desc1");
                for (int c = 0; c < flx_Entry.Cols.Count; c++)
                {
                    flx_ETotals.Cols[c].Width = flx_Entry.Cols[c].Width;
                    flx_ETotals.Cols[c].Visible = flx_Entry.Cols[c].Visible;
                    if (flx_Entry.Cols[c].Visible && c != d) wd += flx_Entry.Cols[c].Width;
                }
                flx_Entry.Cols[d].Width = Math.Max(100, flx_Entry.Width - wd - 20);
                flx_ETotals.Cols[d].Width = flx_Entry.Cols[d].Width;
            }
            catch (Exception ex) { ShowError("ResizeColumns", ex); }
        }

        /// <summary>
        /// The shortcuts press the buttons, so they run the same handlers as a click. Shift held
        /// down turns the Ctrl and F-key shortcuts off.
        /// </summary>
        private void Salesfrm_KeyDown(object sender, KeyEventArgs e)
        {
            if (!e.Control && !e.Shift && e.KeyCode == Keys.F9) btnClose.PerformClick();
            if (!e.Control && !e.Shift && e.KeyCode == Keys.F5) btnRefresh.PerformClick();
            if (e.Control && !e.Shift && e.KeyCode == Keys.S) btnSave.PerformClick();
            if (e.Control && !e.Shift && e.KeyCode == Keys.P) btnPrint.PerformClick();
            if (e.Control && !e.Shift && e.KeyCode == Keys.PageUp) btnNext.PerformClick();
            if (e.Control && !e.Shift && e.KeyCode == Keys.PageDown) btnPrevious.PerformClick();
            // Deleting a bill needs Alt+Shift+Delete, and RemoveBill still asks for confirmation.
            if (e.Alt && e.Shift && e.KeyCode == Keys.Delete) RemoveBill();
        }

        /// <summary>
        /// A lookup whose typed text matches no entry is closed and set to 0. ValidateEntries then
        /// rejects a 0 account or party.
        /// </summary>
        private void lueParty_LostFocus(object sender, EventArgs e)
        {
            var lu = (LookUpEdit)sender;
            if (!lu.IsDisplayTextValid)
            {
                lu.ClosePopup();
                lu.EditValue = 0;
            }
        }
        #endregion

        #region Item lookups
        /// <summary>Fills the line from the item of that name (the DESC1 column), as the code lookup does.</summary>
        private bool GetItemDataBasedOnItem(int mRow, string pItem)
        {
            // Every matching row is offered. An out-of-stock row is used only when the user
            // answers Yes; the default answer is No. Accepted rows write into the same line, so
            // the last one wins, and the method returns true when at least one was accepted. Only
            // columns the grid has are filled, and the rate also fills ACITEMRATE, WRATE and RRATE
            // when they exist.
            bool found = false;
            DataTable dt = new DataTable();
            try
            {
                Cursor = Cursors.WaitCursor;
                if (pItem.Trim().Length == 0)
                {
                    XtraMessageBox.Show("Product not valid.", Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return false;
                }
                dt = _Services.GetRetailItemDataOnItem(pItem, _COMPANYID, _CONN, SearchColumns("WRATE"));
                if (dt.Rows.Count == 0)
                {
                    XtraMessageBox.Show("Product does not exist.", Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return false;
                }
                foreach (DataRow dr in dt.Rows)
                {
                    // A row whose balance is below its quantity counts as out of stock.
                    if (Conversion.Val(dr["PUR_BAL_MTRS"]) < Conversion.Val(dr["QTY"]))
                    {
                        garretraCommon.PlaySound();
                        if (XtraMessageBox.Show("Out of Stock. Do you want to continue?", Title + " - Out of Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes)
                            continue;
                    }
                    foreach (DataColumn dc in dt.Columns)
                    {
                        if (!SearchColumns(dc.ColumnName)) continue;
                        switch (dc.ColumnName.ToUpper())
                        {
                            case "RATE":
                            case "ACITEMRATE":
                                flx_Entry[mRow, "ACITEMRATE"] = dr["RATE"];
                                flx_Entry[mRow, "RATE"] = dr["RATE"];
                                if (SearchColumns("WRATE")) flx_Entry[mRow, "WRATE"] = dr["RATE"];
                                if (SearchColumns("RRATE")) flx_Entry[mRow, "RRATE"] = dr["RATE"];
                                break;
                            default:
                                flx_Entry[mRow, dc.ColumnName] = dr[dc.ColumnName];
                                break;
                        }
                    }
                    found = true;
                }
            }
            catch (Exception ex) { ShowError("GetItemDataBasedOnItem", ex); }
            finally
            {
                dt.Dispose();
                Cursor = Cursors.Default;
            }
            return found;
        }
        #endregion

        #region Add/Less
        /// <summary>
        /// Escape on an empty description cell leaves the grid for the remarks box.
        /// </summary>
        private void flx_AddLess_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Insert) InsertNewRowAtLast(flx_AddLess);
            else if (e.KeyCode == Keys.Delete && e.Shift) RemoveSelectedRows(flx_AddLess, flx_AddLess.Row);
            else if (e.KeyCode == Keys.Escape && flx_AddLess.Col == flxALCols.Description && Convert.ToString(flx_AddLess[flx_AddLess.Row, flxALCols.Description]) == "")
                txtRemarks.Focus();
        }

        /// <summary>
        /// Handles an edit by column. Ticking Post recalculates the net amount. A description is
        /// looked up and the cursor jumps to the rate when the net amount is computed. A rate must
        /// be positive, and at most 100 for a percentage row (150 is reset to 0). After a valid
        /// edit the cursor moves on, or a new row is added past the last column.
        /// </summary>
        private void flx_AddLess_AfterEdit(object sender, RowColEventArgs e)
        {
            var al = flx_AddLess;
            try
            {
                if (al.Rows.Count <= 1 || e.Row == 0) return;
                if (e.Col == flxALCols.PostInAC)
                    CalculateNETAmount(true);
                else if (e.Col == flxALCols.Description)
                {
                    if (Convert.ToString(al[e.Row, e.Col]) != "")
                    {
                        SearchAddLessDescription(Convert.ToString(al[e.Row, flxALCols.Description]), e.Row);
                        // When the net calculation fails, the cursor stays on the description.
                        al.Col = CalculateNETAmount(true) ? flxALCols.RateAmount : flxALCols.Description;
                    }
                    else
                    {
                        XtraMessageBox.Show("Invalid Add/Less Description.  Refer from listed Descriptions only.", Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        al.Col = flxALCols.Description;
                    }
                    return;
                }
                else if (e.Col == flxALCols.RateAmount)
                {
                    double v = Conversion.Val(al[e.Row, e.Col]);
                    if (v <= 0)
                    {
                        XtraMessageBox.Show("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        al.Col = e.Col;
                        return;
                    }
                    if (Convert.ToString(al[e.Row, flxALCols.Kind]).ToUpper() == "PERCENTAGE" && v > 100)
                    {
                        // The out-of-range percentage is cleared before the message, so the value
                        // does not stay in the row.
                        al[e.Row, e.Col] = 0;
                        XtraMessageBox.Show("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        al.Col = e.Col;
                        return;
                    }
                    if (!CalculateNETAmount(true)) { al.Col = flxALCols.Description; return; }
                }
                else if (e.Col == flxALCols.OnAmount)
                {
                    if (!CalculateNETAmount(true)) { al.Col = flxALCols.Description; return; }
                }
                // -2 means the last row has no further open column, so a row is added. -3 moves to
                // the description of the next row.
                int mCol = FindNextEditableCol(al, e.Row, e.Col);
                if (mCol == -1 || mCol == -2)
                {
                    InsertNewRowAtLast(al);
                    al.Col = flxALCols.Description;
                }
                else if (mCol == -3)
                {
                    al.Row = e.Row + 1;
                    al.Col = flxALCols.Description;
                }
                else
                    al.Col = mCol;
            }
            catch (Exception ex) { ShowError("AddLess_AfterEdit", ex); }
            finally { SetGrdSrNos(al); }
        }

        /// <summary>
        /// Compares the other rows' descriptions without case, skipping mRow itself and empty
        /// cells. It shows a message and returns true on the first repeat.
        /// </summary>
        private bool CheckDuplicateALDesc(string mDescription, int mRow)
        {
            for (int r = 1; r < flx_AddLess.Rows.Count; r++)
            {
                if (r == mRow || flx_AddLess[r, flxALCols.Description] == null) continue;
                if (string.Equals(Convert.ToString(flx_AddLess[r, flxALCols.Description]), mDescription, StringComparison.OrdinalIgnoreCase))
                {
                    XtraMessageBox.Show(mDescription.ToUpper() + " has alredy referred. You can not add it again.", Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return true;
                }
            }
            return false;
        }

        /// <summary>Fills an add/less row from the add/less master entry of that description.</summary>
        private void SearchAddLessDescription(string ALDescription, int mRow)
        {
            var al = flx_AddLess;
            // A repeated description is cleared along with both ids, so CalculateNETAmount skips
            // the row.
            if (CheckDuplicateALDesc(ALDescription, mRow))
            {
                al[mRow, flxALCols.Description] = "";
                al[mRow, flxALCols.TransID] = 0;
                al[mRow, flxALCols.ACTransID] = 0;
                return;
            }
            // Two named styles. One shades a cell as read-only, the other leaves it white and
            // open.
            CellStyle nonEditable = al.Styles.Add("NonEditable");
            nonEditable.BackColor = _BCKCOLOR;
            nonEditable.ForeColor = Color.Black;
            CellStyle editable = al.Styles.Add("Editable");
            editable.BackColor = Color.White;
            editable.ForeColor = Color.Black;
            try
            {
                Cursor = Cursors.WaitCursor;
                // Single quotes are doubled so that the description works inside the DataTable
                // filter.
                DataRow[] rows = AddLessDSet.Tables[0].Select("ALDescptn='" + ALDescription.Replace("'", "''") + "'");
                if (rows.Length == 0)
                {
                    XtraMessageBox.Show("Referred Add/Less Description does not exist.", Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                DataRow d = rows[0];
                al[mRow, flxALCols.TransID] = d["TrnasID"];
                al[mRow, flxALCols.Description] = d["ALDescptn"];
                al[mRow, flxALCols.Behavior] = d["ALBehavior"];
                al[mRow, flxALCols.Expression] = d["ALFormula"];
                al[mRow, flxALCols.SourceVal] = d["ALSourceVal"];
                // The basis is the text before the first ';' of the formula. The on-amount stays
                // editable only for an OnAmount basis.
                string basis = Convert.ToString(d["ALFormula"]).Split(';')[0];
                al.GetCellRange(mRow, flxALCols.OnAmount).Style = string.Equals(basis, "OnAmount", StringComparison.OrdinalIgnoreCase) ? editable : nonEditable;
                bool tds = Convert.ToString(d["ALBehavior"]).ToUpper() == "TDS";
                if (tds)
                {
                    string status = "";
                    // A TDS rate comes from the service for the party, the bill date and the
                    // current NET_AMOUNT. A status of "1" locks the rate.
                    al[mRow, flxALCols.RateAmount] = _Services.GetTDSValue((int)Conversion.Val(lueParty.EditValue), _COMPANYID, DateTime.Parse(txtBDT.Text), NET_AMOUNT, _CONN, ref status);
                    al.GetCellRange(mRow, flxALCols.RateAmount).Style = status == "1" ? nonEditable : editable;
                }
                else
                    al[mRow, flxALCols.RateAmount] = d["RateAmount"];
                al[mRow, flxALCols.Remarks] = d["ALRemark"];
                al[mRow, flxALCols.ACTransID] = d["AcTrnasID"];
                al[mRow, flxALCols.Kind] = d["ALOutput"];
                CellRange post = al.GetCellRange(mRow, flxALCols.PostInAC);
                bool posting = Convert.ToString(d["ALAcPosting"]) == "1";
                // Post is editable only for a non-TDS row whose master allows posting. Such rows
                // start ticked; rows that do not allow posting get no check box.
                post.Style = (!tds && posting) ? editable : nonEditable;
                post.Checkbox = posting ? CheckEnum.Checked : CheckEnum.None;
                al.GetCellRange(mRow, flxALCols.OutPut).Style = nonEditable;
                al[mRow, flxALCols.CalWithBill] = d["ALCalWithBillAmt"];
                // The whole amount column is shaded, since amounts are always calculated.
                al.Cols[flxALCols.ALAmount].Style = nonEditable;
            }
            catch (Exception ex) { ShowError("SearchAddLessDescription", ex); }
            finally { Cursor = Cursors.Default; }
        }

        /// <summary>
        /// The message is shown before the description is blanked, so its text can still name the
        /// row.
        /// </summary>
        private void ClearAddLessRow(int mRow, string message)
        {
            var al = flx_AddLess;
            al[mRow, flxALCols.Remarks] = "";
            al[mRow, flxALCols.TransID] = 0;
            al[mRow, flxALCols.RateAmount] = 0;
            XtraMessageBox.Show(message, Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            al[mRow, flxALCols.Description] = "";
        }

        private string GrossFailMessage(int mRow, string need)
        {
            // Example: need "Valid Gross Amount" on row "discount" gives "Evaluation Failed. Valid
            // Gross Amount required to calculate DISCOUNT." followed by a line naming the row
            // again.
            string desc = Convert.ToString(flx_AddLess[mRow, flxALCols.Description]).ToUpper();
            return "Evaluation Failed. " + need + " required to calculate " + desc + "." + Constants.vbCrLf + "Check Add/Less Description details of " + desc + ".";
        }

        /// <summary>The row's amount from its rate and on-amount; a TDS row keeps an amount already there.</summary>
        private void SetALAmount(int mRow, string[] amt)
        {
            // A TDS row that already has a non-zero amount keeps it. Any other row is recalculated
            // from its rate, on-amount, kind and the totals grid.
            var al = flx_AddLess;
            bool tds = Convert.ToString(al[mRow, flxALCols.Behavior]).ToUpper() == "TDS";
            if (tds && Conversion.Val(al.GetDataDisplay(mRow, flxALCols.ALAmount)) != 0) return;
            al[mRow, flxALCols.ALAmount] = EvaluatEv.EvaluateExpression(al, flx_ETotals, Conversion.Val(al[mRow, flxALCols.RateAmount]), Conversion.Val(al[mRow, flxALCols.OnAmount]),
                amt, mRow, Convert.ToString(al[mRow, flxALCols.Kind]), tds).ToString(COMPANY_DESIMALS_FORMAT);
        }

        /// <summary>The running total after the row, built on baseAmount.</summary>
        private void SetALOutPut(int mRow, double baseAmount, string[] amt)
        {
            // The output is built on baseAmount and the row's amount, and depends on the behavior,
            // the with-bill flag and how many parts the expression has.
            var al = flx_AddLess;
            al[mRow, flxALCols.OutPut] = EvaluatEv.GetAddLessOutPut(al, mRow, baseAmount, Conversion.Val(al[mRow, flxALCols.ALAmount]),
                Convert.ToString(al[mRow, flxALCols.Behavior]), Convert.ToString(al[mRow, flxALCols.CalWithBill]), amt.Length).ToString(COMPANY_DESIMALS_FORMAT);
        }

        /// <summary>
        /// Works out add/less row mRow from its expression "&lt;basis&gt;;&lt;rest&gt;" (OnAmount, On Pieces,
        /// On Quantity, Amount or another row's description). A zero gross amount or a missing named
        /// row clears the row and returns False.
        /// </summary>
        private bool CalculateAddLessValue(int mRow)
        {
            // An expression without a ';' is rejected. The base of a row is the previous row's
            // output, and row 1 uses the gross Amount total. An on-amount already above 0 is kept;
            // only an empty or zero one is filled.
            var al = flx_AddLess;
            try
            {
                Cursor = Cursors.WaitCursor;
                string[] amt = Convert.ToString(al[mRow, flxALCols.Expression]).Split(';');
                if (amt.Length <= 1)
                {
                    XtraMessageBox.Show("Invalid Add/Less Description", Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return false;
                }
                double gross = Conversion.Val(flx_ETotals[0, "Amount"]);
                double prevOut = mRow > 1 ? Conversion.Val(al[mRow - 1, flxALCols.OutPut]) : gross;
                bool noOnAmount = Conversion.Val(al.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0;
                switch (amt[0].ToUpper())
                {
                    case "ONAMOUNT":
                        // Only row 1 needs a gross amount for an OnAmount basis.
                        if (mRow == 1 && gross == 0) { ClearAddLessRow(mRow, GrossFailMessage(mRow, "Valid Gross Amount")); return false; }
                        if (noOnAmount) al[mRow, flxALCols.OnAmount] = prevOut;
                        SetALAmount(mRow, amt);
                        SetALOutPut(mRow, prevOut, amt);
                        return true;
                    case "ON PIECES":
                    case "ON QUANTITY":
                        // The on-amount becomes the total pieces or the total quantity of the
                        // lines.
                        if (noOnAmount) al[mRow, flxALCols.OnAmount] = amt[0].ToUpper() == "ON PIECES" ? GetTotalPcs() : GetTotalQty();
                        SetALAmount(mRow, amt);
                        // Here the amount is set before the gross check, and the check then clears
                        // the row.
                        if (mRow == 1 && gross == 0) { ClearAddLessRow(mRow, GrossFailMessage(mRow, "Valid Gross Amount")); return false; }
                        SetALOutPut(mRow, prevOut, amt);
                        return true;
                    case "AMOUNT":
                        // An Amount basis needs a gross amount on every row, not only row 1.
                        if (gross == 0)
                        {
                            ClearAddLessRow(mRow, GrossFailMessage(mRow, "Valid Gross Amount"));
                            al.Col = flxALCols.Description;
                            return false;
                        }
                        if (noOnAmount) al[mRow, flxALCols.OnAmount] = EvaluatEv.CalculateTDSOnAmount(al, gross).ToString(COMPANY_DESIMALS_FORMAT);
                        SetALAmount(mRow, amt);
                        // Row 1 builds its output on its own on-amount. Later rows build on the
                        // gross, not on the previous output.
                        SetALOutPut(mRow, mRow == 1 ? Conversion.Val(al[mRow, flxALCols.OnAmount]) : gross, amt);
                        return true;
                    default:
                        // Any other basis names a row. The search goes upward from mRow itself,
                        // and the first match lends its amount as the on-amount.
                        for (int i = mRow; i >= 1; i--)
                        {
                            if (string.Equals(Convert.ToString(al[i, flxALCols.Description]), amt[0], StringComparison.OrdinalIgnoreCase))
                            {
                                if (noOnAmount) al[mRow, flxALCols.OnAmount] = al[i, flxALCols.ALAmount];
                                SetALAmount(mRow, amt);
                                SetALOutPut(mRow, prevOut, amt);
                                return true;
                            }
                        }
                        ClearAddLessRow(mRow, GrossFailMessage(mRow, amt[0].ToUpper()));
                        al.Col = flxALCols.Description;
                        return false;
                }
            }
            catch (Exception ex)
            {
                ShowError("AddLess_AfterEdit", ex);
                return false;
            }
            finally { Cursor = Cursors.Default; }
        }

        /// <summary>
        /// The bill's net amount: gross plus/minus every add/less row that counts with the bill; the
        /// posting amount leaves out rows posted to their own accounts.
        /// </summary>
        private bool CalculateNETAmount(bool ForceToALCalculation)
        {
            // Both amounts are zeroed first, so a failure leaves them at 0. Rows without a TransID
            // are skipped. Example: gross 1000, an ADD row of 50 counted with the bill and ticked
            // gives net 1050, actual 1000. A further LESS row of 20, counted but not ticked, gives
            // net 1030, actual 980. Behaviors not listed change nothing.
            NET_AMOUNT = 0; ACTUAL_NET_AMOUNT = 0;
            try
            {
                Cursor = Cursors.WaitCursor;
                double net = Conversion.Val(flx_ETotals[0, "Amount"]);
                double act = net;
                var al = flx_AddLess;
                for (int r = 1; r < al.Rows.Count; r++)
                {
                    if (Conversion.Val(al.GetDataDisplay(r, flxALCols.TransID)) == 0) continue;
                    // With false (as after loading), the saved row amounts are used as they are.
                    if (ForceToALCalculation) CalculateAddLessValue(r);
                    double amount = Conversion.Val(al[r, flxALCols.ALAmount]);
                    // Only a with-bill value of 1 counts toward the net amount.
                    bool withBill = Conversion.Val(al.GetDataDisplay(r, flxALCols.CalWithBill)) == 1;
                    bool posted = al.GetCellCheck(r, flxALCols.PostInAC) == CheckEnum.Checked;
                    switch (Convert.ToString(al[r, flxALCols.Behavior]).ToUpper())
                    {
                        case "ADD": case "VAT": case "EXCISE": case "CST": case "EXCESS": case "HEDUC": case "EDUC":
                        case "STAX": case "INTEREST": case "IGST": case "SGST": case "CGST": case "ZGST":
                            if (withBill) net += amount;
                            if (!posted) act += amount;
                            break;
                        case "LESS": case "RGB": case "RGP":
                            if (withBill) net -= amount;
                            if (!posted) act -= amount;
                            break;
                    }
                }
                if (ROUNDOFF_NET_AMT)
                {
                    // Example: net 1049.60 and actual 1000.00 give a rounded net of 1050 and an
                    // actual of 1000 + 1050 - 1049.60 = 1000.40.
                    double rounded = Conversion.Val(net.ToString("0"));
                    act = Conversion.Val((act + rounded - net).ToString(COMPANY_DESIMALS_FORMAT));
                    net = rounded;
                }
                else
                {
                    // Without round-off, both amounts are rounded to the company's decimals.
                    act = Conversion.Val(act.ToString(COMPANY_DESIMALS_FORMAT));
                    net = Conversion.Val(net.ToString(COMPANY_DESIMALS_FORMAT));
                }
                lbl_NetAmt.Text = net.ToString(COMPANY_DESIMALS_FORMAT);
                NET_AMOUNT = net;
                ACTUAL_NET_AMOUNT = act;
                return true;
            }
            catch (Exception ex)
            {
                ShowError("CalculateNETAmount", ex);
                return false;
            }
            finally { Cursor = Cursors.Default; }
        }

        private int GetTotalPcs()
        {
            // The cast drops any fraction, e.g. 12.7 pieces give 12.
            return (int)SumOfLines("pcs");
        }

        private double GetTotalQty()
        {
            return SumOfLines("qty");
        }

        /// <summary>
        /// Only lines with a description count, and a grid without that column gives 0.
        /// </summary>
        private double SumOfLines(string col)
        {
            if (FindColumn(col) < 0) return 0;
            double sum = 0;
            for (int r = 1; r < flx_Entry.Rows.Count; r++)
                if (flx_Entry.GetDataDisplay(r, "DESC1").Trim().Length > 0) sum += Conversion.Val(flx_Entry.GetDataDisplay(r, col));
            return sum;
        }
        #endregion

        #region Save
        /// <summary>
        /// The net amount is recalculated first, so validation and save use current figures. A Tag
        /// of 0 inserts a new master, otherwise the master is updated. Lines, add/less rows and
        /// both postings follow, each only if everything before it succeeded. Nothing here undoes a
        /// step that was already written.
        /// </summary>
        private void btnSave_Click(object sender, EventArgs e)
        {
            CalculateNETAmount(true);
            if (!ValidateEntries()) return;
            int mID;
            bool saved;
            if (Conversion.Val(txtBNO.Tag) == 0)
            {
                mID = SaveInBillMaster();
                saved = mID > 0;
            }
            else
            {
                mID = (int)Conversion.Val(txtBNO.Tag);
                saved = UpdateBillMaster(mID);
            }
            saved = saved && SaveBillTransactions(mID) && SaveBillAddLessTransactions(mID) && SaveGARRETRABillTransactions(mID) && SaveGARRETRAAddLessTransactions(mID);
            if (!saved) return;
            // Saving does not change the Tag, so it still tells a new bill, which is printed and
            // cleared, from an edited one.
            bool isNew = Conversion.Val(txtBNO.Tag) == 0;
            rbgrp_purchases.SelectedIndex = 0;
            if (isNew)
            {
                PrintCall(mID);
                ManagePreNextButns();
                PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
            }
            else
                ManagePreNextButns();
        }

        public bool ValidateEntries()
        {
            try
            {
                // The duplicate checks leave out the bill itself through TrnasID<>tag. A new bill
                // has tag 0.
                int tag = (int)Conversion.Val(txtBNO.Tag);
                if (_Services.EntryExist("billmaster", "VoucherNo=" + Conversion.Val(txtVHNO.Text) + " AND CoID=" + _COMPANYID + " AND MenuType=" + _MENU_TYPE + " AND TrnasID<>" + tag, _CONN, false) > 0)
                    return Reject("Voucher number already exist.", txtVHNO);
                if (txtBNO.Text.Trim().Length == 0)
                    return Reject("Sale Bill not valid.", txtBNO);
                // The bill text is escaped because it is placed directly inside the quoted
                // condition.
                if (_Services.EntryExist("billmaster", "Bill='" + MySqlHelper.EscapeString(txtBNO.Text) + "' AND CoID=" + _COMPANYID + " AND MENUTYPE=" + _MENU_TYPE + " AND TrnasID<>" + tag, _CONN, false) > 0)
                    return Reject("Sale Bill number already exist.", txtBNO);
                if (!VALIDATOR.ValidateTrasactionDate(txtBDT.Text, _COMPANYID, _CONN, _MENU_TYPE, true, false, true))
                {
                    txtBDT.Select();
                    return false;
                }
                if (Conversion.Val(lueAccount.EditValue) == 0) return Reject("Sale Account not valid.", lueAccount);
                if (Conversion.Val(lueParty.EditValue) == 0) return Reject("Party Account not valid.", lueParty);
                // A bill whose net amount works out to 0 is refused.
                if (NET_AMOUNT == 0) return Reject("Invalid Amount of Bill.", flx_Entry);
                return true;
            }
            catch (Exception ex)
            {
                ShowError("ValidateEntries", ex);
                return false;
            }
        }

        /// <summary>
        /// Shows the warning, moves focus to the control concerned and returns false, so a caller
        /// can write "return Reject(...)".
        /// </summary>
        private static bool Reject(string message, Control focus)
        {
            XtraMessageBox.Show(message, Title + " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            focus.Focus();
            return false;
        }

        /// <summary>The digits of the bill number, e.g. "INV-0042/A" gives 42.</summary>
        private int GetNumeralBillNo()
        {
            // The leading "0" makes a bill number without digits give 0. A number with more digits
            // than an int holds makes int.Parse throw.
            string digits = "0";
            foreach (char ch in txtBNO.Text.Trim()) if (char.IsDigit(ch)) digits += ch;
            return int.Parse(digits);
        }

        private double GetGrossAmt()
        {
            return Conversion.Val(flx_ETotals.GetDataDisplay(0, "amount"));
        }

        /// <summary>
        /// Shared by insert and update, so both write the same master fields. Dates go in as
        /// yyyy/MM/dd, the bill number goes in both Bill and Chalan, and the fields a retail sale
        /// leaves unused get fixed zeros or empty texts.
        /// </summary>
        private void AddMasterParameters(MySqlParameterCollection p)
        {
            string billDate = DateTime.Parse(txtBDT.Text).ToString("yyyy/MM/dd");
            string today = DateTime.Now.Date.ToString("yyyy/MM/dd");
            p.AddWithValue("pVoucherNo", Conversion.Val(txtVHNO.Text));
            p.AddWithValue("pAcTrnasID", lueParty.EditValue);
            p.AddWithValue("pGCODE", _Services.GetAccountPartyGroupID((int)Conversion.Val(lueParty.EditValue), _CONN));
            p.AddWithValue("pmnuAcTransID", lueAccount.EditValue);
            p.AddWithValue("pBill", txtBNO.Text);
            p.AddWithValue("pChalln", txtBNO.Text);
            p.AddWithValue("pBillDate", billDate);
            // The sales man is kept where the purchase form keeps its agent.
            p.AddWithValue("pBrokerCode", (int)Conversion.Val(lueSalesMan.EditValue));
            p.AddWithValue("pTranportrCode", 0);
            p.AddWithValue("pHasteCode", 0);
            p.AddWithValue("pLRNumber", "");
            p.AddWithValue("pLRDate", billDate);
            p.AddWithValue("pCaseNo", "");
            p.AddWithValue("pNoOfCases", "");
            p.AddWithValue("pWeight", "");
            p.AddWithValue("pFreight", "");
            p.AddWithValue("pDhara", "");
            p.AddWithValue("pPayDays", 0);
            string remarks = txtRemarks.Text.Trim().ToUpper();
            // The remark is put in upper case and cut to 100 characters.
            p.AddWithValue("pRemarks", (remarks.Length > 100 ? remarks.Substring(0, 100) : remarks).Trim());
            p.AddWithValue("pNetAmount", NET_AMOUNT);
            p.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT);
            p.AddWithValue("pOrderNo", 0);
            p.AddWithValue("pOrderDate", today);
            p.AddWithValue("pUpdatedUser", _USERID);
            p.AddWithValue("pUpdatedOn", today);
            p.AddWithValue("pEPTID", _EPTID);
            p.AddWithValue("pGAmt", GetGrossAmt());
            p.AddWithValue("pDelivery", 0);
            p.AddWithValue("pDestination", 0);
            p.AddWithValue("pduedate", today);
            p.AddWithValue("pbillno", GetNumeralBillNo());
            p.AddWithValue("pchecker", "");
            p.AddWithValue("pchdt", billDate);
            p.AddWithValue("pcheckdt", today);
            p.AddWithValue("pgodown", "");
            p.AddWithValue("plotno", "");
            p.AddWithValue("pterms", "");
            p.AddWithValue("ptot_pcs", GetTotalPcs());
            p.AddWithValue("ptot_qty", GetTotalQty());
            p.AddWithValue("pEXCNG_AMT", 0);
            p.AddWithValue("pEXCNG_RATE", 0);
            p.AddWithValue("pTAX_TYPE", "");
            p.AddWithValue("pINV_TYPE", "");
            // The received amount is set to the net amount.
            p.AddWithValue("pact_recamt", NET_AMOUNT);
        }

        /// <summary>Inserts the bill master; returns its TrnasID, or 0 when the insert fails.</summary>
        private int SaveInBillMaster()
        {
            // The new TrnasID comes from GetMaxNo on billmaster and is the value returned. Any
            // exception gives 0, which btnSave_Click treats as not saved.
            int id = 0;
            try
            {
                Cursor = Cursors.WaitCursor;
                id = (int)_Services.GetMaxNo("billmaster", "TrnasID", "", _CONN);
                using (var cmd = new MySqlCommand("Insert_Bill_Master", _CONN))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.AddWithValue("pTrnasID", id);
                    cmd.Parameters.AddWithValue("pCoID", _COMPANYID);
                    cmd.Parameters.AddWithValue("pMenuType", _MENU_TYPE);
                    AddMasterParameters(cmd.Parameters);
                    string today = DateTime.Now.Date.ToString("yyyy/MM/dd");
                    cmd.Parameters.AddWithValue("pRecPayAmount", 0);
                    cmd.Parameters.AddWithValue("pUserID", _USERID);
                    cmd.Parameters.AddWithValue("pCreatedOn", today);
                    cmd.Parameters.AddWithValue("pSlipVoucher", 0);
                    cmd.Parameters.AddWithValue("pUpd", "0");
                    cmd.ExecuteNonQuery();
                }
            }
            catch (Exception ex)
            {
                id = 0;
                ShowError("SaveInBillMaster", ex);
            }
            finally { Cursor = Cursors.Default; }
            return id;
        }

        /// <summary>
        /// The master is updated by its TrnasID with the same fields as the insert. Company and
        /// menu are not passed, so they stay as saved.
        /// </summary>
        private bool UpdateBillMaster(int BillMasterTransID)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                using (var cmd = new MySqlCommand("Update_Bill_Master", _CONN))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.AddWithValue("pTrnasID", BillMasterTransID);
                    AddMasterParameters(cmd.Parameters);
                    cmd.ExecuteNonQuery();
                }
                return true;
            }
            catch (Exception ex)
            {
                ShowError("UpdateBillMaster", ex);
                return false;
            }
            finally { Cursor = Cursors.Default; }
        }

        /// <summary>
        /// Replaces the bill's item lines with the grid's lines (those with a description). Every btrans
        /// column the grid lacks gets its sale value (SQty, SRate, SPcs, bill, company, menu) or a typed
        /// default.
        /// </summary>
        private bool SaveBillTransactions(int billID)
        {
            // The bill's old lines are deleted first, then each line with a description is
            // inserted. Parameters are named "p" plus the upper-case column, and grid columns
            // btrans lacks are skipped. Example: bill 42, row 3 gets TrnasID "000000000042.003". A
            // second pass fills every btrans column the grid did not supply.
            try
            {
                Cursor = Cursors.WaitCursor;
                _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, billID, _COMPANYID, _CONN, 0);
                DataTable schema = _Services.GetSchema("btrans", _Services.GetConnectedDatabaseName, _CONN).Tables[0];
                using (var cmd = new MySqlCommand("Insert_BillTransaction", _CONN))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    for (int r = 1; r < flx_Entry.Rows.Count; r++)
                    {
                        if (flx_Entry.GetDataDisplay(r, "desc1").Trim().Length == 0) continue;
                        var p = cmd.Parameters;
                        p.Clear();
                        string lineID = billID.ToString("000000000000") + "." + r.ToString("000");
                        for (int i = 0; i < flx_Entry.Cols.Count; i++)
                        {
                            string col = flx_Entry.Cols[i].Name.Trim().ToUpper();
                            // The check on already added parameters stops a second grid column of
                            // the same name from adding a duplicate parameter.
                            if (col == "" || col == "SRNO" || p.Contains("p" + col) || !HasColumn(schema, col)) continue;
                            object v = flx_Entry[r, i];
                            if (col == "TRNASID") v = lineID;
                            else if (col == "RECUNIQ" && Conversion.Val(v) == 0) v = _Services.GetMaxNo("btrans", "RECUNIQ", "", _CONN);
                            else if (v == null || v is DBNull) v = DefaultFor(Convert.ToString(SchemaType(schema, col)));
                            else if (col == "DESC1") v = Left(Convert.ToString(v), 30);
                            else if (col == "DESC2") v = Left(Convert.ToString(v), 90);
                            p.AddWithValue("p" + col, v);
                        }
                        foreach (DataRow s in schema.Rows)
                        {
                            string col = Convert.ToString(s["ColName"]).Trim().ToUpper();
                            if (p.Contains("p" + col)) continue;
                            object v;
                            switch (col)
                            {
                                case "TRNASID": v = lineID; break;
                                case "BILLTRANSID": v = billID; break;
                                case "COMPANYID": v = _COMPANYID; break;
                                case "MENU_TYPE": v = _MENU_TYPE; break;
                                case "SQTY": v = Conversion.Val(flx_Entry.GetDataDisplay(r, "Qty")); break;
                                case "SRATE": v = Conversion.Val(flx_Entry.GetDataDisplay(r, "RATE")); break;
                                case "SPCS": v = FindColumn("pcs") >= 0 ? Conversion.Val(flx_Entry.GetDataDisplay(r, "pcs")) : 0; break;
                                case "PARTY": v = lueParty.Text; break;
                                case "VOUCHER": v = txtVHNO.Text; break;
                                case "BILLDT": v = DateTime.Parse(txtBDT.Text).ToString("yyyy/MM/dd"); break;
                                default: v = DefaultFor(Convert.ToString(s["DataType"])); break;
                            }
                            // A column of unknown type gets no parameter at all.
                            if (v != null) p.AddWithValue("p" + col, v);
                        }
                        cmd.ExecuteNonQuery();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ShowError("SaveBillTransactions", ex);
                return false;
            }
            finally { Cursor = Cursors.Default; }
        }

        private static bool HasColumn(DataTable schema, string col)
        {
            return SchemaType(schema, col) != null;
        }

        /// <summary>
        /// Returns the schema's DataType of a column, found without case, or null when btrans has
        /// no such column.
        /// </summary>
        private static object SchemaType(DataTable schema, string col)
        {
            foreach (DataRow s in schema.Rows)
                if (string.Equals(Convert.ToString(s["ColName"]).Trim(), col, StringComparison.OrdinalIgnoreCase)) return s["DataType"];
            return null;
        }

        /// <summary>The value an empty cell is saved as: 0 for numbers, "" for text, 1979/05/26 for dates.</summary>
        private static object DefaultFor(string dataType)
        {
            // Only the first three letters of the type count, e.g. "VARCHAR" gives "". Unknown
            // types give null.
            string t = (dataType.Length >= 3 ? dataType.Substring(0, 3) : dataType).ToUpper();
            switch (t)
            {
                case "INT": case "DOU": case "TIN": case "DEC": case "BIG": case "SMA": case "FLO": return 0;
                case "VAR": case "CHA": case "TEX": return "";
                case "DAT": return "1979/05/26";
                default: return null;
            }
        }

        private static string Left(string s, int n)
        {
            return s.Length > n ? s.Substring(0, n) : s;
        }

        /// <summary>
        /// The bill's old add/less rows are deleted first. Each row with a TransID is inserted with
        /// a new TrnasID from GetMaxNo, and the description and remark are cut to 35 and 30
        /// characters.
        /// </summary>
        private bool SaveBillAddLessTransactions(int billID)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, billID, _COMPANYID, _CONN, 0);
                var al = flx_AddLess;
                using (var cmd = new MySqlCommand("Insert_bill_add_less_trans", _CONN))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    for (int r = 1; r < al.Rows.Count; r++)
                    {
                        if (Conversion.Val(al[r, flxALCols.TransID]) <= 0) continue;
                        var p = cmd.Parameters;
                        p.Clear();
                        p.AddWithValue("pTrnasID", _Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", _CONN));
                        p.AddWithValue("pBillTransID", billID);
                        p.AddWithValue("pSrNo", Conversion.Val(al[r, flxALCols.SrNo]));
                        p.AddWithValue("pDescription", Left(Convert.ToString(al[r, flxALCols.Description]), 35));
                        p.AddWithValue("pRateAmount", Conversion.Val(al[r, flxALCols.RateAmount]));
                        p.AddWithValue("pOnAmount", Conversion.Val(al[r, flxALCols.OnAmount]));
                        p.AddWithValue("pAmount", Conversion.Val(al[r, flxALCols.ALAmount]));
                        p.AddWithValue("pRemark", Left(Convert.ToString(al[r, flxALCols.Remarks]), 30));
                        p.AddWithValue("pOutPutAmount", Conversion.Val(al[r, flxALCols.OutPut]));
                        p.AddWithValue("pALTransID", Conversion.Val(al[r, flxALCols.TransID]));
                        p.AddWithValue("pACTransID", Conversion.Val(al[r, flxALCols.ACTransID]));
                        p.AddWithValue("pExpression", Convert.ToString(al[r, flxALCols.Expression]));
                        p.AddWithValue("pBehavior", Convert.ToString(al[r, flxALCols.Behavior]));
                        p.AddWithValue("pCalWithBill", Convert.ToString(al[r, flxALCols.CalWithBill]));
                        p.AddWithValue("pSourceValue", Convert.ToString(al[r, flxALCols.SourceVal]));
                        p.AddWithValue("pALOutPut", Convert.ToString(al[r, flxALCols.Kind]));
                        p.AddWithValue("pCompanyID", _COMPANYID);
                        CheckEnum chk = al.GetCellCheck(r, flxALCols.PostInAC);
                        // Ticked is saved as "1", unticked as "0" and no check box as "-1".
                        // LoadBillAddLessTrasactions maps them back.
                        p.AddWithValue("pPostInAccount", chk == CheckEnum.Checked ? "1" : chk == CheckEnum.Unchecked ? "0" : "-1");
                        p.AddWithValue("pTTYPE", "BILL");
                        p.AddWithValue("precpay_id", Conversion.Val(al.GetDataDisplay(r, flxALCols.recpay_id)));
                        cmd.ExecuteNonQuery();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ShowError("SaveBillAddLessTransactions", ex);
                return false;
            }
            finally { Cursor = Cursors.Default; }
        }

        /// <summary>Posts the bill to the ledger (the party debited, the account book credited) as the entry pad's posting mode says.</summary>
        private bool SaveGARRETRABillTransactions(int billID)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                // The clearing data is fetched before the bill's earlier postings are removed. Its
                // ';'-separated parts 0, 1 and 2 are passed into the new postings, with part 0
                // read as a date.
                string[] m = _Services.GetGARRETRAClearingData(billID, _COMPANYID, _CONN, _MENU_TYPE).Split(';');
                _Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleBill, billID.ToString(), _MENU_TYPE, _COMPANYID, 0, 0, _CONN);
                // In mode NO, the old postings are removed and none are written.
                if (AC_POSTING == "NO") return true;
                string remarks = txtRemarks.Text.Trim().ToUpper();
                int party = (int)Conversion.Val(lueParty.EditValue), account = (int)Conversion.Val(lueAccount.EditValue);
                DateTime billDate = DateTime.Parse(txtBDT.Text), noDate = DateAndTime.DateSerial(1979, 5, 26);
                if (AC_POSTING == "ONLY-ADDLESS")
                {
                    // Only the add/less part is posted. Example: net 1050 and actual 1000 post 50,
                    // with account and party passed in the reverse order of the full posting, and
                    // the add flag set when the difference is positive.
                    double diff = NET_AMOUNT - ACTUAL_NET_AMOUNT;
                    _Services.SaveGARRETRATransaction((int)Conversion.Val(txtVHNO.Text), billID, txtBNO.Text, account, party, _COMPANYID, _MENU_TYPE, billDate, diff, 0, "", noDate,
                        GetTotalPcs(), GetTotalQty(), 0, remarks, m[2], _USERID, m[1], DateTime.Parse(m[0]), "0", 0, 0, 0, (int)Conversion.Val(lueSalesMan.EditValue), _EPTID, _ACYEAR,
                        diff > 0, _CONN, 0, SINGLE_ACCOUNT_POSTING, 0, false, SINGLE_ACCOUNT_POSTING ? diff : 0);
                    return true;
                }
                // The full posting sends the actual net amount with the party first and the sale
                // account second.
                return _Services.SaveGARRETRATransaction((int)Conversion.Val(txtVHNO.Text), billID, txtBNO.Text, party, account, _COMPANYID, _MENU_TYPE, billDate, ACTUAL_NET_AMOUNT, 0, "", noDate,
                    GetTotalPcs(), GetTotalQty(), 0, remarks, m[2], _USERID, m[1], DateTime.Parse(m[0]), "0", 0, 0, 0, (int)Conversion.Val(lueSalesMan.EditValue), _EPTID, _ACYEAR,
                    true, _CONN, NETAMOUNT: SINGLE_ACCOUNT_POSTING ? NET_AMOUNT : 0);
            }
            catch (Exception ex)
            {
                ShowError("SaveGARRETRABillTransactions", ex);
                return false;
            }
            finally { Cursor = Cursors.Default; }
        }

        /// <summary>Posts each checked add/less row to its own account: on a sale an "add" row is the party's debit.</summary>
        private bool SaveGARRETRAAddLessTransactions(int billID)
        {
            // In mode NO nothing is posted. Only rows with an add/less id and a ticked Post cell
            // are posted.
            if (AC_POSTING == "NO") return true;
            bool ok = true;
            try
            {
                Cursor = Cursors.WaitCursor;
                string[] m = _Services.GetGARRETRAClearingData(billID, _COMPANYID, _CONN, _MENU_TYPE).Split(';');
                var al = flx_AddLess;
                int party = (int)Conversion.Val(lueParty.EditValue);
                DateTime billDate = DateTime.Parse(txtBDT.Text), noDate = DateAndTime.DateSerial(1979, 5, 26);
                for (int i = 1; i < al.Rows.Count; i++)
                {
                    if (Conversion.Val(al[i, flxALCols.TransID]) <= 0 || al.GetCellCheck(i, flxALCols.PostInAC) != CheckEnum.Checked) continue;
                    bool add;
                    switch (Convert.ToString(al[i, flxALCols.Behavior]).ToUpper())
                    {
                        case "ADD": case "VAT": case "EXCISE": case "CST": case "EXCESS": case "HEDUC": case "EDUC":
                        case "STAX": case "INTEREST": case "IGST": case "SGST": case "CGST":
                            add = true; break;
                        default: add = false; break;
                    }
                    // A row is posted as single unless its with-bill flag is "0", and only under
                    // single account posting.
                    bool single = al.GetDataDisplay(i, flxALCols.CalWithBill) != "0" && SINGLE_ACCOUNT_POSTING;
                    ok = _Services.SaveGARRETRATransaction((int)Conversion.Val(txtVHNO.Text), billID, txtBNO.Text, party, (int)Conversion.Val(al[i, flxALCols.ACTransID]), _COMPANYID, _MENU_TYPE, billDate,
                        Conversion.Val(al[i, flxALCols.ALAmount]), 0, "", noDate, 0, 0, 0, "", m[2], _USERID, m[1], DateTime.Parse(m[0]), "0",
                        (int)Conversion.Val(al[i, flxALCols.TransID]), Conversion.Val(al[i, flxALCols.RateAmount]), Conversion.Val(al[i, flxALCols.OnAmount]),
                        (int)Conversion.Val(lueSalesMan.EditValue), _EPTID, _ACYEAR, add, _CONN, 0, single, single ? 1 : 0);
                }
            }
            catch (Exception ex)
            {
                ok = false;
                ShowError("SaveGARRETRAAddLessTransactions", ex);
            }
            finally { Cursor = Cursors.Default; }
            return ok;
        }

        /// <summary>Deletes the loaded bill with its lines and postings (Alt+Shift+Delete), after a confirmation.</summary>
        private bool RemoveBill()
        {
            // Needs a loaded bill (Tag above 0) and a Yes answer; the default answer is No. The
            // master row is deleted by id, company and menu, then the add/less rows, lines and
            // postings. The success message and the reset follow only if all three removals report
            // success.
            int id = (int)Conversion.Val(txtBNO.Tag);
            if (id <= 0)
            {
                XtraMessageBox.Show("The Bill reference key is empty or invalid.", Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }
            if (XtraMessageBox.Show("Are you sure you want to remove the Sale Bill " + txtBNO.Text + "?", Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes)
                return false;
            try
            {
                using (var cmd = new MySqlCommand("DELETE FROM billmaster WHERE TrnasID=@id AND CoID=@coid AND MenuType=@mt", _CONN))
                {
                    cmd.Parameters.AddWithValue("@id", id);
                    cmd.Parameters.AddWithValue("@coid", _COMPANYID);
                    cmd.Parameters.AddWithValue("@mt", _MENU_TYPE);
                    cmd.ExecuteNonQuery();
                }
                if (_Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, id, _COMPANYID, _CONN, 0) &&
                    _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, id, _COMPANYID, _CONN, 0) &&
                    _Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleBill, id.ToString(), _MENU_TYPE, _COMPANYID, 0, 0, _CONN))
                {
                    XtraMessageBox.Show("Sale Bill [" + txtBNO.Text + "] has been removed successfully.", Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
                    return true;
                }
            }
            catch (Exception ex) { ShowError("RemoveBill", ex); }
            return false;
        }
        #endregion

        #region Load
        /// <summary>Loads the bill whose TrnasID is in txtBNO.Tag: master, lines and add/less rows.</summary>
        private bool PrepareToLoadBill()
        {
            // Loads the bill whose id txtBNO.Tag holds, stopping at the first part that fails with
            // its own message. After a full load the net amount is recalculated without
            // recomputing add/less values, and the form switches to edit mode.
            bool ok = false;
            try
            {
                Cursor = Cursors.WaitCursor;
                NET_AMOUNT = 0; ACTUAL_NET_AMOUNT = 0;
                int id = (int)Conversion.Val(txtBNO.Tag);
                if (!LoadBillMaster(id))
                    XtraMessageBox.Show("Could not load Bill Master.", Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                else if (!LoadBillTransactions(id))
                    XtraMessageBox.Show("Could not load Bill transactions.", Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                else if (!LoadBillAddLessTrasactions(id))
                    XtraMessageBox.Show("Could not load Add/Less transactions.", Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                else
                {
                    CalculateNETAmount(false);
                    EDIT_MODE = true;
                    btnPrint.Enabled = true;
                    btnSave.Text = "Update [Ctrl+S]";
                    ManagePreNextButns();
                    ok = true;
                }
            }
            catch (Exception ex) { ShowError("PrepareToLoadBill", ex); }
            finally { Cursor = Cursors.Default; }
            return ok;
        }

        /// <summary>
        /// Gives ifNull for a null or DBNull value, so each field converts without a DBNull case.
        /// </summary>
        private static object Or(object v, object ifNull)
        {
            return v == null || v is DBNull ? ifNull : v;
        }

        private bool LoadBillMaster(int billID)
        {
            try
            {
                // No master row means failure. Otherwise every field, including the Tag that later
                // saves update, is set from it.
                DataTable dt = _Services.LoadBillMaster(billID, _MENU_TYPE, _CONN).Tables[0];
                if (dt.Rows.Count == 0) return false;
                DataRow dr = dt.Rows[0];
                txtVHNO.Text = Convert.ToString(Or(dr["VoucherNo"], 0));
                lueAccount.EditValue = Convert.ToInt32(Or(dr["mnuAcTransID"], 0));
                lueParty.EditValue = Convert.ToInt32(Or(dr["AcTrnasID"], 0));
                lueSalesMan.EditValue = Convert.ToInt32(Or(dr["BrokerCode"], 0));
                txtBNO.Text = Convert.ToString(Or(dr["Bill"], ""));
                txtBNO.Tag = Convert.ToInt32(Or(dr["TrnasID"], 0));
                object bd = Or(dr["BillDate"], null);
                // A DateTime is shown as dd/MM/yyyy, and any other value as its text.
                txtBDT.Text = bd is DateTime d ? d.ToString("dd/MM/yyyy") : Convert.ToString(bd);
                txtRemarks.Text = Convert.ToString(Or(dr["Remarks"], ""));
                // The saved amounts are rounded to the company's decimals by formatting them and
                // reading the text back.
                NET_AMOUNT = Conversion.Val(Conversion.Val(Or(dr["NetAmount"], 0)).ToString(COMPANY_DESIMALS_FORMAT));
                ACTUAL_NET_AMOUNT = Conversion.Val(Conversion.Val(Or(dr["ActualNetAmount"], 0)).ToString(COMPANY_DESIMALS_FORMAT));
                lbl_NetAmt.Text = NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT);
                Text = "Edit Sale Bill " + txtBNO.Text + " [Voucher " + txtVHNO.Text + "]";
                return true;
            }
            catch (Exception ex)
            {
                ShowError("LoadBillMaster", ex);
                return false;
            }
        }

        /// <summary>
        /// Finds a column by name without case in any grid, or returns -1.
        /// </summary>
        private int CompareEPTColumns(C1FlexGrid grd, string columnName)
        {
            for (int c = 0; c < grd.Cols.Count; c++)
                if (string.Equals(grd.Cols[c].Name, columnName, StringComparison.OrdinalIgnoreCase)) return c;
            return -1;
        }

        private bool LoadBillTransactions(int billID)
        {
            try
            {
                // The grid is emptied and one line is added per saved line. Each data column fills
                // the grid column of the same name.
                DataTable dt = _Services.LoadBillTransactions(billID, _CONN, "").Tables[0];
                var g = flx_Entry;
                g.Redraw = false;
                g.Rows.Count = 1;
                foreach (DataRow dr in dt.Rows)
                {
                    int r = g.Rows.Add().Index;
                    foreach (DataColumn dc in dt.Columns)
                    {
                        int c = CompareEPTColumns(g, dc.ColumnName);
                        // Column 0 (Sr.No) and unknown columns are skipped, and the rows are
                        // renumbered afterwards.
                        if (c <= 0) continue;
                        g[r, c] = Or(dr[dc], 0);
                    }
                    // A sale line's quantity and rate are its sale columns.
                    if (dt.Columns.Contains("SQTY") && FindColumn("QTY") > 0) g[r, "QTY"] = Or(dr["SQTY"], 0);
                    // A saved sale rate of 0 leaves the rate the columns already gave.
                    if (dt.Columns.Contains("SRATE") && FindColumn("RATE") > 0 && Conversion.Val(Or(dr["SRATE"], 0)) != 0) g[r, "RATE"] = dr["SRATE"];
                }
                g.Redraw = true;
                SetGrdSrNos(g);
                // The formulas and totals are recomputed for every line, so the totals grid holds
                // the loaded gross.
                for (int r = 1; r < g.Rows.Count; r++) EvaluatateFormulaAndTotals(r);
                return true;
            }
            catch (Exception ex)
            {
                ShowError("LoadBillTransactions", ex);
                return false;
            }
        }

        /// <summary>
        /// Each saved row fills the add/less columns whose names match. Post is restored from "1",
        /// "-1" or any other text as ticked, no check box or unticked. A null behavior becomes ""
        /// and any other null becomes 0.
        /// </summary>
        private bool LoadBillAddLessTrasactions(int billID)
        {
            try
            {
                DataTable dt = _Services.LoadBillAddLessTransactions(billID, _COMPANYID, _CONN).Tables[0];
                var al = flx_AddLess;
                al.Rows.Count = 1;
                foreach (DataRow dr in dt.Rows)
                {
                    int r = al.Rows.Add().Index;
                    foreach (DataColumn dc in dt.Columns)
                    {
                        int c = CompareEPTColumns(al, dc.ColumnName);
                        if (c < 0) continue;
                        if (c == flxALCols.PostInAC)
                        {
                            string v = Convert.ToString(dr[dc]);
                            al.SetCellCheck(r, c, v == "1" ? CheckEnum.Checked : v == "-1" ? CheckEnum.None : CheckEnum.Unchecked);
                        }
                        else
                            al[r, c] = Or(dr[dc], c == flxALCols.Behavior ? (object)"" : 0);
                    }
                    // The amount and output cells are shaded read-only, as
                    // SearchAddLessDescription shades them for a new row.
                    al.GetCellRange(r, flxALCols.OutPut).StyleNew.BackColor = _BCKCOLOR;
                    al.GetCellRange(r, flxALCols.ALAmount).StyleNew.BackColor = _BCKCOLOR;
                    // As for a new row, the on-amount stays open only for an OnAmount basis.
                    if (!string.Equals(Convert.ToString(dr["Expression"]).Split(';')[0], "OnAmount", StringComparison.OrdinalIgnoreCase))
                        al.GetCellRange(r, flxALCols.OnAmount).StyleNew.BackColor = _BCKCOLOR;
                }
                SetGrdSrNos(al);
                return true;
            }
            catch (Exception ex)
            {
                ShowError("LoadBillAddLessTrasactions", ex);
                return false;
            }
        }
        #endregion
    }
}
