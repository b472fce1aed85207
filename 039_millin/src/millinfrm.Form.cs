// The mill inward form's state, its constructor and ShowMeNow (as MDI_frm_Main opens it), EditMeNow
// (as the lot details open an inward), and the helpers of the entry forms, written as the form's VB
// twin (071 frmTakaInward) has them.
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using MySql.Data.MySqlClient;

namespace millin
{
    public partial class millinfrm : System.Windows.Forms.Form
    {
        /// <summary>
        /// The calling form. The constructor stores it here and also makes it the MDI parent, so
        /// the form opens inside the main window.
        /// </summary>
        private Form PARENT_FORM;
        private RaldaDor.Services.Fetch Services;
        private GARRETRA.Common.comfunc _ComnFunc;
        private GARRETRA.Validators.verify validator;
        private ExpressionEv.ComputeExpressions EvaluatEv;
        /// <summary>
        /// One connection is opened in the constructor and closed only in FormClosed. Every query
        /// and service call of the form goes through it, so it stays open for the form's whole
        /// life.
        /// </summary>
        private MySqlConnection conn;
        private string _DatabaseName;

        private int _CompanyID;
        private int _UserID;
        private string _AcYear;
        /// <summary>
        /// _AcFromDateYear and _AcToDateYear are the two years parsed from AcYear in the
        /// constructor.
        /// </summary>
        private int _AcFromDateYear;
        private int _AcToDateYear;
        private int _EPTemplateID;
        private int _mnuType;
        private int _mnuMasterAcID;
        private string _mnuName = "";
        private string _mnuAccountName = "";
        /// <summary>
        /// The C drive serial read in the constructor. It is passed with the form's Tag when
        /// FormClosed and the voucher box release the voucher and edit-mode reservations.
        /// </summary>
        private string _DSerial = "";
        private int _ScreenWidth;
        /// <summary>
        /// FindNextEditableCol treats a cell whose displayed back colour is this one as shaded,
        /// that is not editable, and steps over it.
        /// </summary>
        private Color _bckColor = Color.Wheat;
        private DateTime _SelectedDate;

        /// <summary>
        /// NET_AMOUNT and ACTUAL_NET_AMOUNT are written only by CalculateNETAmount. It resets both
        /// to 0 first, so they stay 0 when that calculation throws.
        /// </summary>
        private double NET_AMOUNT;
        private double ACTUAL_NET_AMOUNT;
        /// <summary>
        /// The number format for amounts. ShowMeNow and the Refresh button rebuild it from the
        /// company's decimals, e.g. 3 decimals give "0.000".
        /// </summary>
        private string COMPANY_DESIMALS_FORMAT = "0.00";
        private bool ROUNDOFF_NET_AMT;
        private bool REPEAT_PARTY_ACCOUNT;
        private bool ALLOW_DESPATCH_DETAILS = true;
        private bool SINGLE_ACCOUNT_POSTING;
        private bool ACCOUNT_AUTO_CASTING;
        private bool TAKAWISE_ENTRY;
        private bool MILL_WRITE_OFF_ENTRY;
        /// <summary>
        /// LOADING is true while ShowMeNow builds the form and while the voucher box loads an
        /// existing voucher. It is set back to false on every path out of those blocks.
        /// </summary>
        private bool LOADING;
        private bool EditMode;
        /// <summary>
        /// Stays true until the Load event clears it.
        /// </summary>
        private bool FirstRun_for_textChange_AccountList = true;
        private bool ShowMessageIfReservered = true;
        private string BILL_MOVE_SELECTED_ACTION = "";
        private string AC_POSTING = "YES";
        private string LOT_LOCATOR = "";
        private string GeneratedBill = "";
        private string CopiedString = "";
        private double MILL_PERC;
        private int REFERENCE_ACCOUNT_ID;
        private int _BrokerCode;
        private int _SDays;
        private double _TDSPercentage;
        private double _DISC_PERC;

        private flxLOT fLOT;
        private inwCols inwCol;
        private AddLessCols flxALCols;
        private DataTable SchemaDataTable = new DataTable();
        private DataTable TAKA_TABLE = new DataTable();
        private DataSet AddLessDSet = new DataSet();
        /// <summary>
        /// _mousedown and _mousepos are the drag state shared by the mouse handlers of pnl_title
        /// and OrderListPanel. MouseUp on either panel ends the drag.
        /// </summary>
        private bool _mousedown;
        private Point _mousepos;

        public millinfrm(Form ParentFrm, string DataBaseName, int CompanyID, string AcYear, int UserID, int EPTID)
        {
            // The designer controls must exist before JoinEvents attaches handlers to them, so
            // InitializeComponent runs first.
            InitializeComponent();
            _ComnFunc = new GARRETRA.Common.comfunc();
            validator = new GARRETRA.Validators.verify();
            EvaluatEv = new ExpressionEv.ComputeExpressions();
            Services = new RaldaDor.Services.Fetch(DataBaseName);
            conn = new MySqlConnection(Services.GetConnectionString);
            // The connection is opened here, before any other member runs. A failure to open
            // throws out of the constructor and no form is built.
            conn.Open();
            _DatabaseName = DataBaseName;
            // AcYear holds two whole numbers joined by a hyphen, e.g. 2026-2027.
            string[] yearParts = AcYear.Split('-');
            _AcYear = AcYear;
            _AcFromDateYear = (int)Conversion.Val(yearParts[0]);
            // With no hyphen in AcYear, Split gives one part, and both years come from it: "2026"
            // gives 2026 and 2026.
            _AcToDateYear = (int)Conversion.Val(yearParts[yearParts.Length - 1]);
            _CompanyID = CompanyID;
            _UserID = UserID;
            _EPTemplateID = EPTID;
            _DSerial = global::sysmanage.DriveInformation.GetDriveSerialNumber('C');
            _ScreenWidth = Screen.PrimaryScreen.Bounds.Width;
            PARENT_FORM = ParentFrm;
            // Setting MdiParent is what places the form inside the parent window instead of
            // opening it as a separate window.
            MdiParent = ParentFrm;
            // Handlers are attached once, here, so repeated calls to ShowMeNow or EditMeNow do not
            // attach them twice.
            JoinEvents();
        }

        /// <summary>
        /// Opens the form for a mill inward menu: pTakawise 1 enters the received rolls piece by piece,
        /// pRefAccountID is the book of the mill outwards whose lots come back (the menu's reference
        /// account). The last value of the menu tag is a placeholder the menu always passes as 0. The
        /// form shows only when the grids and the entry pad are built.
        /// </summary>
        public void ShowMeNow(string MenuName, int MenuAcID, int MenuType, string MenuAcName, int pTakawise, int pRefAccountID, int pReserved)
        {
            _mnuAccountName = MenuAcName;
            _mnuMasterAcID = MenuAcID;
            _mnuType = MenuType;
            _mnuName = MenuName;
            EditMode = false;
            // Only the value 1 turns on taka-wise entry; any other value leaves it off.
            TAKAWISE_ENTRY = pTakawise == 1;
            REFERENCE_ACCOUNT_ID = pRefAccountID;
            // The format is read again on each open, so a change to the company's decimals takes
            // effect without recreating the form.
            COMPANY_DESIMALS_FORMAT = "0." + new string('0', Services.GetCoDesimalsUsed(_CompanyID, conn));
            // LOADING is raised before the grids are built and stays raised until the new bill is
            // prepared.
            LOADING = true;
            // The item list is read for the bill date, so the date is set first.
            txtmsk_Date.Text = DateTime.Today.ToString("dd/MM/yyyy");
            // The three steps run in order and stop at the first one that returns false. The entry
            // pad is therefore never set up when the grids fail, and the data is never refreshed
            // when the pad fails.
            if (InitilizeGrd() && SetEntryPad(_EPTemplateID) && RefreshAllData(EumRefresh.All))
            {
                txt_MainAc.Text = _mnuAccountName;
                txt_MainAc.Tag = _mnuMasterAcID;
                // The reference account box is filled only for a positive id. With 0 it keeps
                // whatever text it had.
                if (REFERENCE_ACCOUNT_ID > 0)
                {
                    TXT_REF_AC.Text = Services.GetAccountName(REFERENCE_ACCOUNT_ID, conn, false);
                    TXT_REF_AC.Tag = REFERENCE_ACCOUNT_ID;
                }
                // The order list, lot details and party panels start hidden. They only appear
                // later on request.
                OrderListPanel.Visible = false;
                gp_lotd.Visible = false;
                pnl_acinfo.Visible = false;
                // The form is prepared for a new bill before it is shown, so the first screen
                // already has a blank bill.
                PrepareToNewBill(false);
                LOADING = false;
                Show();
            }
            else
            {
                // On failure LOADING is cleared and the form is closed without ever being shown.
                LOADING = false;
                Close();
            }
        }

        /// <summary>
        /// Opens the voucher pVoucherNo of menu pMenuType for editing: the menu's name, account, taka
        /// mode and reference account come from menumaster, then the voucher is loaded.
        /// </summary>
        public void EditMeNow(int pMenuType, int pVoucherNo)
        {
            // LIMIT 1 takes a single menu row. The LEFT JOIN keeps that row even when its account
            // is missing, and IFNULL then gives an empty account name.
            using (var cmd = new MySqlCommand("SELECT menumaster.menudesc, menumaster.actrnasid, IFNULL(accountmaster.AcName,'') AS acname, menumaster.taka_wise, menumaster.ref_account FROM menumaster LEFT JOIN accountmaster ON (accountmaster.TrnasID=menumaster.actrnasid) WHERE (menumaster.menutype=@menu) LIMIT 1;", conn))
            {
                cmd.Parameters.AddWithValue("@menu", pMenuType);
                string name = "", acname = "";
                int acid = 0, takawise = 0, refac = 0;
                using (var rd = cmd.ExecuteReader())
                {
                    // When no menu row matches, the name stays "" and the account, taka mode and
                    // reference account stay 0, and the form is opened with those values.
                    if (rd.Read())
                    {
                        name = S(rd["menudesc"]);
                        acid = (int)V(rd["actrnasid"]);
                        acname = S(rd["acname"]);
                        takawise = (int)V(rd["taka_wise"]);
                        refac = (int)V(rd["ref_account"]);
                    }
                }
                // This passes 0 as the last value, as the menu does.
                ShowMeNow(name, acid, pMenuType, acname, takawise, refac, 0);
            }
            // When ShowMeNow closed the form instead of showing it, the form can be disposed here,
            // and this check stops the voucher from being loaded.
            if (IsDisposed) return;
            // The voucher number is put in its box before loading, because
            // PrepareToLoadExistedBill runs after it.
            txt_VucherNo.Text = pVoucherNo.ToString();
            PrepareToLoadExistedBill();
        }

        /// <summary>The lot number that is marked in red when a bill is loaded (LocateLOT).</summary>
        public string SetLOTLocator
        {
            // A null value is stored as "", so the lot locator is never null.
            set { LOT_LOCATOR = value ?? ""; }
        }

        /// <summary>
        /// Attaches every event handler of the form's controls. The constructor calls it once.
        /// </summary>
        private void JoinEvents()
        {
            Load += millinfrm_Load;
            FormClosed += millinfrm_FormClosed;
            KeyDown += millinfrm_KeyDown;
            btn_Save.Click += btn_Save_Click;
            // Print uses the bill id held in txt_Bill.Tag. An empty tag becomes 0 through V.
            btn_Print.Click += (s, e) => PrintCall((int)V(txt_Bill.Tag), false);
            btn_Close.Click += (s, e) => Close();
            btn_Refresh.Click += btn_Refresh_Click;
            // Next and Previous first record which way was asked for in BILL_MOVE_SELECTED_ACTION,
            // then move.
            btn_Next.Click += (s, e) => { BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"; MoveToBill(true); };
            btn_Previous.Click += (s, e) => { BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"; MoveToBill(false); };
            // Each of these buttons turns red while it has focus and black again when focus
            // leaves, so the focused button is easy to see.
            foreach (Button b in new[] { btn_Print, btn_Save, btn_Close, btn_Refresh, btn_Previous, btn_Next, btn_o_ok, btn_o_close })
            {
                b.Enter += (s, e) => ((Button)s).ForeColor = Color.Red;
                b.Leave += (s, e) => ((Button)s).ForeColor = Color.Black;
            }
            btn_o_ok.Click += btn_o_ok_Click;
            // Closing the taka panel hides it with empty values and hands focus back to the entry
            // grid.
            btn_o_close.Click += (s, e) => { ShowTakaEntry(false, 0, 0, ""); flx_Entry.Focus(); };
            // Header boxes
            txt_MainAc.TextChanged += txt_MainAc_TextChanged;
            txt_Account.TextChanged += txt_Account_TextChanged;
            TXT_REF_AC.TextChanged += TXT_REF_AC_TextChanged;
            txt_MainAc.Validating += txt_MainAc_Validating;
            // Both account boxes share one Validating handler, which checks the id in the box's
            // Tag.
            txt_Account.Validating += txt_MainAc_Validating;
            txt_Bill.Validating += txt_Bill_Validating;
            txt_VucherNo.Validating += txt_VucherNo_Validating;
            txtmsk_Date.Validating += txtmsk_Date_Validating;
            txt_Account.GotFocus += txt_Account_GotFocus;
            txt_MainAc.GotFocus += txt_Account_GotFocus;
            txt_Account.LostFocus += txt_Account_LostFocus;
            txt_MainAc.LostFocus += txt_Account_LostFocus;
            // Entering any of these boxes selects all its text, so typing replaces the old value.
            foreach (TextBox t in new[] { txt_VucherNo, txt_Bill, txt_Account, txt_MainAc, TXT_REF_AC })
                t.Enter += (s, e) => ((TextBox)s).SelectAll();
            txt_VucherNo.KeyDown += UpDownEnter_KeyDown;
            txt_Bill.KeyDown += UpDownEnter_KeyDown;
            // txt_delivery has both this KeyDown handler and the Enter KeyPress handler.
            // UpDownEnter_KeyDown leaves out Enter for this box, so one Enter moves focus only
            // once.
            txt_delivery.KeyDown += UpDownEnter_KeyDown;
            foreach (TextBox t in new[] { txt_Account, txt_MainAc, TXT_REF_AC, txt_delivery })
                t.KeyPress += NextOnEnter_KeyPress;
            TXT_HSNCODE.KeyDown += TXT_HSNCODE_KeyDown;
            txtmsk_Date.KeyDown += txtmsk_Date_KeyDown;
            txtmsk_Date.Enter += (s, e) => txtmsk_Date.SelectAll();
            // DateChanged keeps _SelectedDate on the highlighted day, so pressing Enter in the
            // calendar uses the day currently shown.
            MCalendar.DateChanged += (s, e) => _SelectedDate = e.End.Date;
            MCalendar.DateSelected += MCalendar_DateSelected;
            MCalendar.KeyPress += MCalendar_KeyPress;
            // The calendar hides whenever it loses focus, not only when a date is picked.
            MCalendar.LostFocus += (s, e) => { MCalendar.SendToBack(); MCalendar.Visible = false; };
            // Entry grid, item list and its editor
            flx_Entry.KeyDown += flx_Entry_KeyDown;
            flx_Entry.KeyPress += flx_Entry_KeyPress;
            flx_Entry.BeforeEdit += flx_Entry_BeforeEdit;
            flx_Entry.AfterEdit += flx_Entry_AfterEdit;
            flx_Entry.StartEdit += flx_Entry_StartEdit;
            flx_Entry.LeaveEdit += flx_Entry_LeaveEdit;
            flx_Entry.Enter += flx_Entry_Enter;
            flx_Entry.Click += (s, e) => pnl_acinfo.Visible = false;
            // A right click on the entry grid sets up its context menu. The true argument selects
            // the entry grid's menu, as opposed to false for the add/less grid.
            flx_Entry.MouseDown += (s, e) => { if (e.Button == MouseButtons.Right) SetContextMenu(true); };
            flx_ItemList.Leave += (s, e) => ShowItemLister(false);
            txt_GrdEditor.TextChanged += txt_GrdEditor_TextChanged;
            txt_GrdEditor.KeyDown += txt_GrdEditor_KeyDown;
            // Re-entering the editor with text already in it, while the item list is hidden, opens
            // the list again.
            txt_GrdEditor.Enter += (s, e) => { if (txt_GrdEditor.TextLength > 0 && !flx_ItemList.Visible) ShowItemLister(true); };
            txt_GrdEditor.Leave += (s, e) => ShowItemLister(false);
            InsertRowAtLastToolStripMenuItem.Click += (s, e) => InsertNewRowAtLast(flx_Entry);
            InsertRowAthereToolStripMenuItem.Click += (s, e) => InsertNewRowAtHere(flx_Entry, flx_Entry.Row);
            RemoveCurrentRowToolStripMenuItem.Click += (s, e) => RemoveSelectedRows(flx_Entry);
            RefreshItemQualityListToolStripMenuItem.Click += (s, e) => RefreshAllData(EumRefresh.ItemList);
            // Add/less grid
            flx_AddLess.BeforeEdit += flx_AddLess_BeforeEdit;
            flx_AddLess.AfterEdit += flx_AddLess_AfterEdit;
            flx_AddLess.Enter += flx_AddLess_Enter;
            flx_AddLess.KeyDown += flx_AddLess_KeyDown;
            flx_AddLess.MouseDown += (s, e) => { if (e.Button == MouseButtons.Right) SetContextMenu(false); };
            mitm_InsertLast.Click += (s, e) => InsertNewRowAtLast(flx_AddLess);
            mitm_Inserthere.Click += (s, e) => InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row);
            // Removing an add/less row recalculates the net amount straight away, so the label
            // stays in step with the grid.
            mitm_Removerow.Click += (s, e) => { RemoveSelectedRows(flx_AddLess); CalculateNETAmount(false); };
            RefreshALDescriptionListToolStripMenuItem.Click += (s, e) => RefreshAllData(EumRefresh.EntryType);
            // This reloads the add/less descriptions, then recalculates with ForceToALCalculation
            // set to true.
            RecalculateWithDefaultvaluesToolStripMenuItem.Click += (s, e) => { RefreshAllData(EumRefresh.EntryType); CalculateNETAmount(true); };
            // Misc grids
            flx_Misc.AfterEdit += flx_Misc_AfterEdit;
            flx_Misc.BeforeEdit += flx_Misc_BeforeEdit;
            flx_Misc.KeyDown += flx_Misc_KeyDown;
            flx_Misc.KeyPress += flx_Misc_KeyPress;
            // Entering the misc grid always starts at row 0, column 1.
            flx_Misc.Enter += (s, e) => { flx_Misc.Row = 0; flx_Misc.Col = 1; };
            // In the default misc grid only column 1 can be edited. Any other column's edit is
            // cancelled.
            flx_Misc_Defalt.BeforeEdit += (s, e) => { if (e.Col != 1) e.Cancel = true; };
            flx_Misc_Defalt.AfterEdit += flx_Misc_Defalt_AfterEdit;
            flx_Misc_Defalt.KeyDown += flx_Misc_Defalt_KeyDown;
            // Roll (taka) panel
            flx_taka_Entry.AfterEdit += flx_taka_Entry_AfterEdit;
            // Every click on the taka grid checks the selection again, and the OK button is
            // enabled only while that check passes.
            flx_taka_Entry.Click += (s, e) => btn_o_ok.Enabled = ValidateTakaSel();
            flx_lots.AfterEdit += flx_lots_AfterEdit;
            txt_search.KeyPress += txt_search_KeyPress;
            txt_search.TextChanged += (s, e) => SearchLOT();
            pnl_title.MouseDown += Panel_MouseDown;
            pnl_title.MouseMove += Panel_MouseMove;
            pnl_title.MouseUp += (s, e) => _mousedown = false;
            OrderListPanel.MouseDown += Panel_MouseDown;
            OrderListPanel.MouseMove += Panel_MouseMove;
            OrderListPanel.MouseUp += (s, e) => _mousedown = false;
            // Lot details panel
            btn_lotd_ok.Click += btn_lotd_ok_Click;
            btn_lotd_cancel.Click += btn_lotd_cancel_Click;
            txt_lotd_challn.KeyPress += txt_challn_KeyPress;
            // Typing in the challan box clears its Tag to 0. The text then no longer refers to a
            // chosen challan until one is picked again.
            txt_lotd_challn.TextChanged += (s, e) => txt_lotd_challn.Tag = 0;
            txt_lotd_lot.KeyPress += txt_lotd_lot_KeyPress;
            txt_lotd_lot.TextChanged += txt_lotd_lot_TextChanged;
            flx_lotd.DoubleClick += flx_lotd_DoubleClick;
            flx_lotd.KeyDown += flx_lotd_KeyDown;
            flx_lotd.KeyPress += flx_lotd_KeyPress;
            gp_lotd.Paint += gp_filters_Paint;
        }

        /// <summary>
        /// When Load fires the form is built, so the first-run flag is cleared and the list of
        /// existing bills is filled.
        /// </summary>
        private void millinfrm_Load(object sender, EventArgs e)
        {
            FirstRun_for_textChange_AccountList = false;
            RefreshExistedBills();
        }

        /// <summary>
        /// Releases the voucher and edit-mode reservations keyed by the form's Tag and the drive
        /// serial, then closes the connection.
        /// </summary>
        private void millinfrm_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Any failure to release is swallowed, so the form always finishes closing.
                Services.ReleaseVoucherReservation((int)V(Tag), _DSerial, conn);
                Services.ReleaseEditModeReserveations((int)V(Tag), _DSerial, _mnuType, conn);
            }
            catch (Exception)
            {
            }
            finally
            {
                // The connection is closed in finally, so it closes even when the release calls
                // throw.
                if (conn != null && conn.State != ConnectionState.Closed) conn.Close();
            }
        }

        private void millinfrm_KeyDown(object sender, KeyEventArgs e)
        {
            // F9 closes the form only while neither the order list nor the lot details panel is
            // open. Ctrl+S saves, Ctrl+P prints and F5 refreshes. Ctrl+PageDown clicks Previous
            // and Ctrl+PageUp clicks Next. Ctrl+L opens the lot details, and Escape hides them
            // when they are showing.
            if (e.KeyCode == Keys.F9 && !OrderListPanel.Visible && !gp_lotd.Visible)
                Close();
            else if (e.KeyCode == Keys.S && e.Control)
                btn_Save.PerformClick();
            else if (e.KeyCode == Keys.P && e.Control)
                btn_Print.PerformClick();
            else if (e.KeyCode == Keys.F5)
                btn_Refresh.PerformClick();
            else if (e.KeyCode == Keys.Next && e.Control)
                btn_Previous.PerformClick();
            else if (e.KeyCode == Keys.Prior && e.Control)
                btn_Next.PerformClick();
            else if (e.KeyCode == Keys.L && e.Control)
                ShowLOTDetails(true);
            else if (e.KeyCode == Keys.Escape && gp_lotd.Visible)
                ShowLOTDetails(false);
        }

        private void btn_Refresh_Click(object sender, EventArgs e)
        {
            // The decimals format is read again before the reload, so refreshed values use the
            // company's current setting.
            COMPANY_DESIMALS_FORMAT = "0." + new string('0', Services.GetCoDesimalsUsed(_CompanyID, conn));
            RefreshAllData(EumRefresh.All);
            RefreshExistedBills();
        }

        #region Helpers of the entry forms
        /// <summary>Val of a cell or field: 0 for null and DBNull.</summary>
        private static double V(object o)
        {
            // Conversion.Val reads the leading number of the text and ignores the rest. "12.5 kg"
            // gives 12.5, and text with no leading number, such as "abc", gives 0.
            return o == null || o is DBNull ? 0 : Conversion.Val(Convert.ToString(o));
        }

        /// <summary>The text of a cell or field: "" for null and DBNull.</summary>
        private static string S(object o)
        {
            return o == null || o is DBNull ? "" : Convert.ToString(o);
        }

        private void Exceptions(string ErrMsg, string ErrGeneratedIN)
        {
            // Shows the caught message under the name of the method that caught it, in a warning
            // box titled with the application's title.
            MessageBox.Show("An exception was encountered." + Environment.NewLine + "Please contact the Software Vendor to inform about this exception." + Environment.NewLine + "Sorry for the inconvenience." + Environment.NewLine + Environment.NewLine + "Exception Description: [ " + ErrGeneratedIN + " ]" + Environment.NewLine + ErrMsg, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        private void ShowProcess(bool Shows, string ProText = "")
        {
            // The process panel is enabled, brought to the front and shown together, or disabled,
            // sent back and hidden together.
            pnl_MainProcess.Enabled = Shows;
            if (Shows) pnl_MainProcess.BringToFront(); else pnl_MainProcess.SendToBack();
            pnl_MainProcess.Visible = Shows;
            lbl_ProText.Text = ProText;
            // DoEvents lets the panel and its text paint before the caller goes on with long work
            // on the same thread.
            Application.DoEvents();
        }

        private bool SearchColumns(string fldName)
        {
            // Leading and trailing spaces are trimmed before the search.
            return FindColumn(fldName.Trim()) >= 0;
        }

        /// <summary>
        /// Returns the index of the first entry-grid column whose trimmed name matches sColName,
        /// ignoring case, or -1 when none matches. "pcs" therefore finds a column named "PCS ".
        /// </summary>
        private int FindColumn(string sColName)
        {
            for (int i = 0; i < flx_Entry.Cols.Count; i++)
                if (string.Compare(flx_Entry.Cols[i].Name.Trim(), sColName.Trim(), true) == 0) return i;
            return -1;
        }

        private void SetGrdSrNos(C1FlexGrid flx)
        {
            try
            {
                // Row 0 is the header, so numbering starts at row 1. Two digits are padded: row 3
                // shows "03." and row 12 shows "12.". A row past 99 shows all its digits, e.g.
                // "100.".
                for (int mRow = 1; mRow < flx.Rows.Count; mRow++)
                    flx[mRow, 0] = mRow.ToString("00") + ".";
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetGrdSrNos");
            }
        }

        private void SetGrdColDataType(C1FlexGrid flxGrd, int mCol, string mDType, int pDecimals)
        {
            // Only the first three letters of the type name matter: "tinyint" is Boolean, "double" Double.
            switch (Strings.Mid(mDType, 1, 3).ToUpper())
            {
                case "INT":
                    flxGrd.Cols[mCol].DataType = typeof(int);
                    flxGrd.Cols[mCol].Format = "0";
                    flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.RightCenter;
                    break;
                case "DOU":
                    flxGrd.Cols[mCol].DataType = typeof(double);
                    // The decimals give the number of zeros after the point, e.g. 2 gives "0.00".
                    // A negative value is treated as 0.
                    flxGrd.Cols[mCol].Format = "0." + new string('0', Math.Max(0, pDecimals));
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
        /// A row can be followed by a new one only when it holds something: an item row needs an
        /// amount or a quantity above zero, an add/less row a rate and an amount it applies on.
        /// </summary>
        private bool ValidateRow(C1FlexGrid flx)
        {
            bool ok = false;
            try
            {
                // A grid with only its header row has no data rows, so the check passes.
                if (flx.Rows.Count == 1) return true;
                // Every data row must pass. The first failing row shows a warning and returns
                // false, and ok becomes true only if every row passes. A grid that is neither the
                // entry grid nor the add/less grid returns false, and so does one whose check
                // throws.
                if (flx == flx_Entry)
                {
                    for (int mRow = 1; mRow < flx.Rows.Count; mRow++)
                    {
                        if (V(flx.GetDataDisplay(mRow, "Amount")) > 0 || V(flx.GetDataDisplay(mRow, "Qty")) > 0)
                            ok = true;
                        else
                        {
                            MessageBox.Show("Invalid Item/Quality Data Row.  Amount and Quantity or Pieces etc. should be Greater than Zero." + Environment.NewLine + "Provide correct Item/Quality Data before this action.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                            return false;
                        }
                    }
                }
                else if (flx == flx_AddLess)
                {
                    for (int mRow = 1; mRow < flx.Rows.Count; mRow++)
                    {
                        // Both the rate and the amount the row applies on must be above zero. A
                        // row with a rate of 5 but an on-amount of 0 fails.
                        if (V(flx[mRow, flxALCols.RateAmount]) > 0 && V(flx[mRow, flxALCols.OnAmount]) > 0)
                            ok = true;
                        else
                        {
                            MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." + Environment.NewLine + "Provide correct Add/Less Description data before this action.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                            return false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ValidateRow");
            }
            return ok;
        }

        /// <summary>
        /// The next column right of currentCol that is visible and not shaded (editable): -1 when the
        /// next one is the last visible column (the caller wraps to the next row), -2 when nothing
        /// editable follows on the last row (the caller adds a row).
        /// </summary>
        private int FindNextEditableCol(C1FlexGrid flxGrd, int currentRow, int currentCol)
        {
            int NextCol = -1;
            int NewCol = currentCol + 1;
            int TotVisibleCols = 0;
            try
            {
                // Counts the visible columns. The counted number is then also used as the highest
                // index to look at.
                for (int i = 0; i < flxGrd.Cols.Count; i++)
                    if (flxGrd.Cols[i].Visible) TotVisibleCols++;
                // Worked example: with 6 visible columns and currentCol 4, NewCol is 5, which
                // equals 6 minus 1, so -1 is returned at once and the caller wraps to the next
                // row.
                if (NewCol == TotVisibleCols - 1) return NextCol;
                for (int i = NewCol; i <= TotVisibleCols - 1; i++)
                {
                    // The first visible column from NewCol on whose cell is not painted in the
                    // shaded colour is returned.
                    if (flxGrd.Cols[i].Visible && flxGrd.GetCellRange(currentRow, i, currentRow, i).StyleDisplay.BackColor != _bckColor)
                        return i;
                }
                // When no editable column follows, -2 is returned only on the last row. On any
                // other row the result stays -1.
                if (currentRow == flxGrd.Rows.Count - 1) NextCol = -2;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "FindNextEditableCol");
            }
            return NextCol;
        }

        /// <summary>
        /// Works out the formula columns of one row (the template formula kept in field 3 of the
        /// column's UserData; an "IIF{" formula is a decision list) and, on the entry grid, the
        /// column totals of the columns whose field 2 is "1".
        /// </summary>
        private void EvaluatateFormulaAndTotals(int mRow, C1FlexGrid flx)
        {
            Cursor = Cursors.WaitCursor;
            try
            {
                for (int adjCol = 1; adjCol < flx.Cols.Count; adjCol++)
                {
                    // A hidden column, or one without UserData, is neither computed nor totalled.
                    // The same holds for UserData with fewer than four '|' fields.
                    if (!flx.Cols[adjCol].Visible || flx.Cols[adjCol].UserData == null) continue;
                    string[] UserDatas = flx.Cols[adjCol].UserData.ToString().Split('|');
                    if (UserDatas.Length < 4) continue;
                    string name = flx.Cols[adjCol].Name.ToUpper();
                    // The Rate column is never computed here, even when it has a formula.
                    if (UserDatas[3].Trim().Length > 0 && name != "RATE")
                    {
                        // Columns are worked left to right, so a formula reads this row's values
                        // of earlier columns after they have been recomputed.
                        bool isDecision = Strings.Mid(UserDatas[3], 1, 4).ToUpper() == "IIF{";
                        if (name == "AMOUNT" && !(V(flx.GetDataDisplay(mRow, "Rate")) > 0))
                        {
                            // No rate: a computed amount column is cleared.
                            if (UserDatas[1] == "0") flx[mRow, adjCol] = 0;
                        }
                        else if (name == "VATAMT" && !isDecision)
                            flx[mRow, adjCol] = Strings.Format(EvaluatEv.ComputeVATAmount(flx, mRow, adjCol), COMPANY_DESIMALS_FORMAT);
                        else if (isDecision)
                            flx[mRow, adjCol] = EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, UserDatas[3]);
                        else
                            flx[mRow, adjCol] = Strings.Format(EvaluatEv.EvaluateExpression(flx, mRow, UserDatas[3], "", 0, 0, false), COMPANY_DESIMALS_FORMAT);
                    }
                    if (flx == flx_Entry)
                    {
                        // The total is rebuilt over every row, so edits to other rows count too.
                        if (UserDatas[2] == "1")
                        {
                            double total = 0;
                            for (int adjRow = 1; adjRow < flx.Rows.Count; adjRow++)
                                total += V(flx.GetDataDisplay(adjRow, adjCol));
                            flx_ETotals[0, adjCol] = Strings.Format(total, flx_ETotals.Cols[adjCol].Format);
                        }
                        else
                            flx_ETotals[0, adjCol] = "";
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "EvaluatateFormulaAndTotals");
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// The bill's net amount: the gross (Amount total) with each add/less row worked out and added
        /// or taken off by its behaviour. The actual net amount leaves out rows posted in accounts and
        /// calculated with the bill. With the round-off option both move to the whole rupee.
        /// </summary>
        private bool CalculateNETAmount(bool ForceToALCalculation)
        {
            NET_AMOUNT = 0;
            ACTUAL_NET_AMOUNT = 0;
            try
            {
                Cursor = Cursors.WaitCursor;
                // The gross starts from the Amount total already shown in the totals grid, so the
                // totals must be up to date before this runs.
                double NetAmount = V(flx_ETotals.GetDataDisplay(0, "Amount"));
                double ActualNetAmount = NetAmount;
                for (int rLoop = 1; rLoop < flx_AddLess.Rows.Count; rLoop++)
                {
                    // Rows without a positive TransID are skipped and change neither amount.
                    if (!(V(flx_AddLess[rLoop, flxALCols.TransID]) > 0)) continue;
                    CalculateAddLessValue(rLoop);
                    // A row is treated as posted only when it is both ticked for posting in
                    // accounts and marked "1" for calculation with the bill. Such a row changes
                    // the net amount but not the actual net amount.
                    bool posted = flx_AddLess.GetCellCheck(rLoop, flxALCols.PostInAC) == CheckEnum.Checked && flx_AddLess.GetDataDisplay(rLoop, flxALCols.CalWithBill) == "1";
                    double amount = V(flx_AddLess[rLoop, flxALCols.ALAmount]);
                    // A behaviour outside both lists still has its value worked out above, but is
                    // neither added nor taken off.
                    switch (flx_AddLess.GetDataDisplay(rLoop, flxALCols.Behavior).ToUpper())
                    {
                        case "ADD": case "VAT": case "EXCISE": case "CST": case "EXCESS": case "HEDUC": case "EDUC": case "STAX": case "INTEREST": case "IGST": case "SGST": case "CGST": case "TCS":
                            NetAmount += amount;
                            if (!posted) ActualNetAmount += amount;
                            break;
                        case "LESS": case "TDS":
                            NetAmount -= amount;
                            if (!posted) ActualNetAmount -= amount;
                            break;
                    }
                }
                if (ROUNDOFF_NET_AMT)
                {
                    // Formatting with "0" rounds to the whole rupee, and the actual net amount is
                    // moved by the same difference. Worked example: gross 1000.60 with a posted
                    // CGST row of 90 gives a net of 1090.60 and an actual net of 1000.60. Rounding
                    // gives 1091 and a difference of 0.40, so the actual net becomes 1001.00.
                    double roundNetAmount = Conversion.Val(NetAmount.ToString("0"));
                    double differenceAmt = roundNetAmount - NetAmount;
                    lbl_NetAmount.Text = "Amount : " + roundNetAmount.ToString(COMPANY_DESIMALS_FORMAT);
                    NET_AMOUNT = roundNetAmount;
                    ACTUAL_NET_AMOUNT = Conversion.Val((ActualNetAmount + differenceAmt).ToString(COMPANY_DESIMALS_FORMAT));
                }
                else
                {
                    lbl_NetAmount.Text = "Amount : " + NetAmount.ToString(COMPANY_DESIMALS_FORMAT);
                    // Without round-off, both amounts are cut to the company decimals by
                    // formatting and reading back, e.g. 1013.456 with "0.00" gives 1013.46.
                    NET_AMOUNT = Conversion.Val(NetAmount.ToString(COMPANY_DESIMALS_FORMAT));
                    ACTUAL_NET_AMOUNT = Conversion.Val(ActualNetAmount.ToString(COMPANY_DESIMALS_FORMAT));
                }
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "CalculateNETAmount");
                return false;
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Sums the pcs column over rows whose ITEMCODE is above zero. The result is 0 when the
        /// grid has no pcs column.
        /// </summary>
        private double GetTotalPcs()
        {
            double total = 0;
            try
            {
                if (FindColumn("pcs") < 0) return 0;
                for (int mRow = 1; mRow < flx_Entry.Rows.Count; mRow++)
                    if (V(flx_Entry.GetDataDisplay(mRow, "ITEMCODE")) > 0) total += V(flx_Entry.GetDataDisplay(mRow, "pcs"));
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetTotalPcs");
            }
            return total;
        }

        /// <summary>
        /// Sums the qty column over rows whose ITEMCODE is above zero. The result is 0 when the
        /// grid has no qty column.
        /// </summary>
        private double GetTotalQty()
        {
            double total = 0;
            try
            {
                if (FindColumn("qty") < 0) return 0;
                for (int mRow = 1; mRow < flx_Entry.Rows.Count; mRow++)
                    if (V(flx_Entry.GetDataDisplay(mRow, "ITEMCODE")) > 0) total += V(flx_Entry.GetDataDisplay(mRow, "qty"));
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetTotalQty");
            }
            return total;
        }

        private int GetBrokerID(string BrokerName)
        {
            // The broker is looked up by name for the party in txt_Account.Tag. The service's
            // answer is split on ';', and only the first field is used as the id. A null name is
            // sent as "".
            string[] aryValues = Services.GetBrokerTransactionID(BrokerName ?? "", (int)V(txt_Account.Tag), conn).Split(';');
            try
            {
                // Val reads the first field and Int drops any fraction, so "42;..." gives 42 and
                // an empty first field gives 0.
                return (int)Conversion.Int(Conversion.Val(aryValues[0]));
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetBrokerID");
                return 0;
            }
        }
        #endregion

        #region Header boxes
        private void txt_MainAc_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            var box = (Control)sender;
            // Only the id kept in the box's Tag is checked, not the text. An account typed but
            // never picked keeps a Tag of 0 and is flagged. The error is only displayed and the
            // focus change is not cancelled.
            if (V(box.Tag) == 0)
                ErrProvdr.SetError(box, "Invalid reference of Account. Account key is empty.");
            else
                ErrProvdr.SetError(box, "");
        }

        private void txt_Bill_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // The bill text is rewritten into the service's bill style. Only the first two ';'
            // fields of that answer are joined back into the box.
            string[] mBill = Services.SetBillStyleOrder(txt_Bill.Text).Split(';');
            txt_Bill.Text = mBill[0] + (mBill.Length > 1 ? mBill[1] : "");
            if (txt_Bill.Text.Trim().Length == 0)
            {
                ErrProvdr.SetError(txt_Bill, "Invalid Challan reference." + Environment.NewLine + "Challan should be provided.");
                return;
            }
            // A duplicate is the same bill text for the same party and menu type on another
            // record. Excluding the bill's own TrnasID from txt_Bill.Tag lets an edited bill keep
            // its number. The text is escaped before it goes into the condition.
            if (Services.EntryExist("billmaster", "AcTrnasID=" + V(txt_Account.Tag) + " AND Bill='" + MySqlHelper.EscapeString(txt_Bill.Text) + "' AND MenuType=" + _mnuType + " AND TrnasID<>" + V(txt_Bill.Tag), conn, false) != 0)
            {
                ErrProvdr.SetError(txt_Bill, "Ambiguous Challan reference detected." + Environment.NewLine + "A Challan, with this reference already exist.");
                return;
            }
            ErrProvdr.SetError(txt_Bill, "");
        }

        private void txt_VucherNo_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // The existence check runs before the empty and zero checks, and its result is used
            // only when the number is valid.
            string where = "VoucherNo=" + V(txt_VucherNo.Text) + " AND CoID=" + _CompanyID + " AND MenuType=" + _mnuType + " AND TrnasID<>" + V(txt_Bill.Tag);
            int chk = Services.EntryExist("billmaster", where, conn, false);
            if (txt_VucherNo.Text.Length == 0)
                ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." + Environment.NewLine + "Voucher Number should be provided.");
            else if (V(txt_VucherNo.Text) == 0)
                ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." + Environment.NewLine + "Voucher Number should be a valid numeral Greater than Zero.");
            else if (chk != 0)
            {
                if (MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.MyProject.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) == DialogResult.Yes)
                {
                    // The reservations held for the current form are released before another
                    // voucher is loaded in its place.
                    Services.ReleaseVoucherReservation((int)V(Tag), _DSerial, conn);
                    Services.ReleaseEditModeReserveations((int)V(Tag), _DSerial, _mnuType, conn);
                    // The non-zero result of the existence check becomes the bill id in
                    // txt_Bill.Tag, and PrepareToLoadExistedBill runs after it is set.
                    txt_Bill.Tag = chk;
                    LOADING = true;
                    PrepareToLoadExistedBill();
                    LOADING = false;
                }
                else
                    ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." + Environment.NewLine + "A Voucher, with this number already exist.");
            }
            else
                ErrProvdr.SetError(txt_VucherNo, "");
        }

        private void txtmsk_Date_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // A date that passes is also copied into row 0, column 3 of the misc grid. A date that
            // fails leaves that cell unchanged.
            if (!validator.ValidateTrasactionDate(txtmsk_Date.Text, _CompanyID, conn, _mnuType, true, false, true))
                ErrProvdr.SetError(txtmsk_Date, "Invalid date.");
            else
            {
                ErrProvdr.SetError(txtmsk_Date, "");
                flx_Misc[0, 3] = txtmsk_Date.Text;
            }
        }

        private void txtmsk_Date_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+Enter is checked before plain Enter. It shows the calendar or hides it again
            // instead of moving on, and Up or Down, like plain Enter, move between boxes as
            // Shift+Tab or Tab.
            if (e.KeyCode == Keys.Enter && e.Control)
            {
                if (MCalendar.Visible)
                {
                    MCalendar.SendToBack();
                    MCalendar.Visible = false;
                    txtmsk_Date.Focus();
                }
                else
                {
                    MCalendar.BringToFront();
                    MCalendar.Visible = true;
                    MCalendar.Focus();
                }
            }
            else if (e.KeyCode == Keys.Up)
                SendKeys.Send("+{TAB}");
            else if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Down)
                SendKeys.Send("{TAB}");
        }

        private void MCalendar_DateSelected(object sender, DateRangeEventArgs e)
        {
            MCalendar.SendToBack();
            MCalendar.Visible = false;
            // The picked date is written back in dd/MM/yyyy, the same form ShowMeNow uses for
            // today.
            _SelectedDate = e.End.Date;
            txtmsk_Date.Text = _SelectedDate.ToString("dd/MM/yyyy");
            txtmsk_Date.Focus();
        }

        private void MCalendar_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Escape (27) and Enter (13) both close the calendar. Only Enter copies the
            // highlighted date into the box, and Escape leaves the old date.
            if (e.KeyChar == (char)27 || e.KeyChar == (char)13)
            {
                MCalendar.SendToBack();
                MCalendar.Visible = false;
                if (e.KeyChar == (char)13) txtmsk_Date.Text = _SelectedDate.ToString("dd/MM/yyyy");
                txtmsk_Date.Focus();
            }
        }

        private void UpDownEnter_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Up) SendKeys.Send("+{TAB}");
            else if (e.KeyCode == Keys.Down || (e.KeyCode == Keys.Enter && sender != txt_delivery)) SendKeys.Send("{TAB}");
        }

        private void NextOnEnter_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == (char)13)
            {
                // Marking the key as handled drops the Enter character, so the box receives no
                // newline and focus moves with Tab.
                e.Handled = true;
                SendKeys.Send("{TAB}");
            }
        }

        /// <summary>Shows the party panel (code, address, phone, PAN, GSTIN, broker, transport) under the focused box.</summary>
        private void ShowAccountInf(bool mshow, int acid)
        {
            try
            {
                // A zero id or a hide request hides the panel without querying.
                if (acid == 0 || !mshow)
                {
                    pnl_acinfo.Visible = false;
                    return;
                }
                // The account id is sent as a parameter. The broker and transporter come from LEFT
                // JOINs, so a party without them still shows, with those labels empty.
                using (var cmd = new MySqlCommand("SELECT a.AcName, a.accode, CONCAT_WS(' ', a.acflatno, a.acstreetrd, a.acothers, a.cityname) AS address, a.acphone, a.acpan, a.acgsttin, IFNULL(b.AcName,'') AS broker, IFNULL(t.TrnsName,'') AS transport FROM accountmaster a LEFT JOIN accountmaster b ON (b.TrnasID=a.acbrokercode) LEFT JOIN transportermaster t ON (t.TrnasID=a.trnsprtrcode) WHERE (a.TrnasID=@id);", conn))
                {
                    cmd.Parameters.AddWithValue("@id", acid);
                    using (var rd = cmd.ExecuteReader())
                    {
                        // An id that matches no account hides the panel instead of showing old
                        // values.
                        if (!rd.Read())
                        {
                            pnl_acinfo.Visible = false;
                            return;
                        }
                        lbl_party.Text = S(rd["AcName"]);
                        LBL_CODE.Text = S(rd["accode"]);
                        LBL_ADDRESS.Text = S(rd["address"]);
                        lbl_phone.Text = S(rd["acphone"]);
                        lbl_pan.Text = S(rd["acpan"]);
                        lbl_tin.Text = S(rd["acgsttin"]);
                        LBL_BROKER.Text = S(rd["broker"]);
                        lbl_trans.Text = S(rd["transport"]);
                    }
                }
                // The panel is placed just below the focused control, 2 pixels in and 5 pixels
                // down. With no focused control it keeps its last position.
                if (ActiveControl != null)
                {
                    pnl_acinfo.Left = ActiveControl.Left + 2;
                    pnl_acinfo.Top = ActiveControl.Top + ActiveControl.Height + 5;
                }
                pnl_acinfo.Visible = true;
                pnl_acinfo.BringToFront();
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ShowAccountInf");
            }
        }
        #endregion
    }
}
