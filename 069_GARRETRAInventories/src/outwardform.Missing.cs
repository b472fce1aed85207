// What the general outward form (069 outwardform) uses but the checkout lacks: its state, the
// constructor and ShowMeNow that MDI_frm_Main calls, the entry pad built from the menu's EPT,
// the grid helpers, formula/total evaluation, bill loading and saving, and the button handlers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using MySql.Data.MySqlClient;
using GARRETRA.Options;

namespace GARRETRA.Inventories
{
    public partial class outwardform
    {
        private flxLOT grdcol;
        /// <summary>
        /// Filled by SetAddLessGrid. CalculateNETAmount reads its ALAmount index, so SetAddLessGrid
        /// has to run first, because until then every index in the struct is 0. OnAmount, Remarks
        /// and the other members not set there stay 0.
        /// </summary>
        private AddLessCols flxALCols;
        private bool _mousedown;
        private Point _mousepos;

        /// <summary>
        /// The data-access object for the database named in the constructor. Every lookup, load and
        /// save goes through it together with CONN.
        /// </summary>
        private RaldaDor.Services.Fetch Services;
        /// <summary>
        /// Opened in the constructor and kept open for the form's lifetime. All queries and the
        /// save transaction share this one connection.
        /// </summary>
        private MySqlConnection CONN;
        private Form PARENT_FRM;
        /// <summary>
        /// Set by the constructor. EPT_ID picks the entry pad template read by SetEntryPad.
        /// MENU_TYPE, set in ShowMeNow, is written into both the header and every item line on
        /// save.
        /// </summary>
        private int COMPANY_ID, USER_ID, EPT_ID, MENU_TYPE, REF_ACCOUNT;
        private string AC_YEAR, MENU_NAME = "", _DSERIAL = "", GENERATEDBILL = "", PRINTMODE = "";
        /// <summary>
        /// Stays "0.00" until ShowMeNow rebuilds it from the company's decimal count. It formats
        /// the net amount and the add/less total.
        /// </summary>
        private string COMPANY_DESIMALS_FORMAT = "0.00", BILL_MOVE_SELECTED_ACTION = "";
        /// <summary>
        /// EDIT_MODE becomes true only when PrepareToLoadBill finds a header. REPEAT_PARTY_ACCOUNT
        /// comes from the template master and is passed to PrepareToNewBill after a successful
        /// save.
        /// </summary>
        private bool EDIT_MODE, REPEAT_PARTY_ACCOUNT, BARCODE_ENTRY, _VOUCHERCLEARED;
        /// <summary>
        /// Rounded to 2 places by CalculateNETAmount. SaveOutward sends this same value as the net,
        /// actual net, gross and received amounts.
        /// </summary>
        private double NET_AMOUNT;
        private GetOption APP_OPTIONS;
        /// <summary>
        /// Holds one row per entry column of the template, filled by SetEntryPad.
        /// </summary>
        private DataTable _EPT_DTBLE = new DataTable();
        private DataTable SchemaDataTable = new DataTable();
        private DataTable DTBLE_ADDLESS = new DataTable();
        /// <summary>
        /// Works out a column's formula against one row of the entry grid.
        /// </summary>
        private ExpressionEv.ComputeExpressions EvaluatEv;
        private readonly ArrayList ARLIST_CARTONS = new ArrayList();

        /// <summary>
        /// Nothing here is wrapped in try, so an error while opening the connection reaches the
        /// caller and no usable form is returned.
        /// </summary>
        public outwardform(Form parentform, string databasename, int CompanyID, string AcYear, int UserID, int EPTID, int REFERENCE_ACCOUNT)
        {
            InitializeComponent();
            PARENT_FRM = parentform;
            COMPANY_ID = CompanyID;
            AC_YEAR = AcYear;
            USER_ID = UserID;
            EPT_ID = EPTID;
            REF_ACCOUNT = REFERENCE_ACCOUNT;
            // The serial of drive C is read once, when the form is created.
            _DSERIAL = sysmanage.DriveInformation.GetDriveSerialNumber('C');
            EvaluatEv = new ExpressionEv.ComputeExpressions();
            Services = new RaldaDor.Services.Fetch(databasename);
            // The connection is built from the Services connection string and opened before
            // ShowMeNow runs, because ShowMeNow's option and template reads need it open.
            CONN = new MySqlConnection(Services.GetConnectionString);
            CONN.Open();
        }

        /// <summary>
        /// Sets the menu, builds the entry pad and the listers and starts a new outward; a failing
        /// entry pad closes the form instead of showing it.
        /// </summary>
        public void ShowMeNow(string MenuName, int MenuAcID, int MenuType, string MenuAcName)
        {
            // MdiParent must be set before Show, so the form opens inside the parent window.
            MdiParent = PARENT_FRM;
            MENU_NAME = MenuName;
            MENU_TYPE = MenuType;
            txt_MainAc.Text = MenuAcName;
            txt_MainAc.Tag = MenuAcID;
            try
            {
                APP_OPTIONS = new GetOption(COMPANY_ID, AC_YEAR, CONN);
                // A null print mode becomes an empty string, and any other value is uppercased so
                // later comparisons ignore case.
                PRINTMODE = (APP_OPTIONS.TR_JOB_PRINT_MODE ?? "").ToUpper();
                // The format gets one '0' per company decimal. For example, 3 decimals gives
                // "0.000", and a negative count is clamped to 0 by Math.Max.
                COMPANY_DESIMALS_FORMAT = "0." + new string('0', Math.Max(Services.GetCoDesimalsUsed(COMPANY_ID, CONN), 0));
                // Both dates use dd/MM/yyyy because SaveOutward parses them with exactly that
                // pattern. The challan date starts equal to the bill date.
                txtmsk_Date.Text = DateTime.Now.ToString("dd/MM/yyyy");
                txtmsk_chDate.Text = txtmsk_Date.Text;
                // When the template is missing or empty, the form is closed and never shown. None
                // of the later grids get set up in that case.
                if (!SetEntryPad()) { CloseMe(); return; }
                SetAddLessGrid();
                SetVoucherLister();
                LoadMenus();
                // The first bill starts without carrying a party over. Show comes last, so the
                // user sees the form only after everything above has succeeded.
                PrepareToNewBill(false);
                Show();
            }
            catch (Exception ex)
            {
                // Any setup error shows the message and then closes the form, so a half-built form
                // is not left open.
                Exceptions(ex.Message, "ShowMeNow");
                CloseMe();
            }
        }

        /// <summary>
        /// The box names the method tag passed in. Nothing is rethrown, so each caller carries on
        /// after its own catch.
        /// </summary>
        private void Exceptions(string ErrMsg, string ErrGeneratedIN)
        {
            MessageBox.Show("An exception was encountered.\r\nPlease contact the Software Vendor to inform about this exception.\r\nSorry for the inconvenience.\r\n\r\nException Description: [ " + ErrGeneratedIN + " ]\r\n" + ErrMsg, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        #region Entry pad
        /// <summary>
        /// Builds the entry grid and its totals grid from the menu's entry pad template: one column
        /// per template row (caption, field, width, formula and flags in UserData as
        /// "id|editable|showsum|formula|showinbill"), then the hidden key columns the outward needs.
        /// </summary>
        private bool SetEntryPad()
        {
            DataTable master = Services.GetEPTMasterEntries(EPT_ID, CONN);
            // No master row means the template id no longer matches a template.
            if (master.Rows.Count == 0)
            {
                MessageBox.Show("Entry Pad Template reference does not exist.\r\nThe EPT has been removed or Invalid.\r\nSet an EPT for this Menu from Menu Point.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
            // Every row overwrites the flag, so with several rows the last one decides. Only the
            // text "1" counts as true.
            foreach (DataRow dr in master.Rows)
                REPEAT_PARTY_ACCOUNT = Convert.ToString(dr["rep_party_ac"]) == "1";
            _EPT_DTBLE = Services.GetEPTemplateData(EPT_ID, CONN).Tables[0];
            if (_EPT_DTBLE.Rows.Count == 0)
            {
                MessageBox.Show("There is no entry field referred.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
            // Both grids are cut back to a single header row and Sr.No column before the template
            // columns are added again, so calling this twice does not duplicate columns.
            flx_Entry.Rows.Count = 1; flx_Entry.Rows.Fixed = 1;
            flx_Entry.Cols.Count = 1; flx_Entry.Cols.Fixed = 1;
            // The totals grid has one unfixed row, row 0. EvaluatateFormulaAndTotals writes the
            // sums there.
            flx_ETotals.Rows.Count = 1; flx_ETotals.Rows.Fixed = 0; flx_ETotals.Cols.Count = 1;
            flx_Entry[0, 0] = "Sr.No"; flx_Entry.Cols[0].Name = "SrNo"; flx_Entry.Cols[0].Width = 45;
            flx_ETotals.Cols[0].Name = "SrNo"; flx_ETotals.Cols[0].Width = 45;
            foreach (DataRow dr in _EPT_DTBLE.Rows)
            {
                // Captions are put into proper case. AddEntryColumn also grows the totals grid, so
                // a column index means the same column in both grids.
                int c = AddEntryColumn(Convert.ToString(dr["ColDBField"]), Strings.StrConv(Convert.ToString(dr["ColText"]), VbStrConv.ProperCase), true);
                // Other methods split this on '|'. Part 1 is the editable flag read by
                // flx_Entry_AfterEdit, part 2 is the show-sum flag, and part 3 is the formula read
                // by EvaluatateFormulaAndTotals.
                flx_Entry.Cols[c].UserData = dr["TrnasID"] + "|" + dr["Editable"] + "|" + dr["ShowSum"] + "|" + dr["ColFormula"] + "|" + dr["ShowInBill"];
                // Val turns a blank or non-numeric width into 0.
                flx_Entry.Cols[c].Width = Convert.ToInt32(Conversion.Val(dr["ColWidth_Other"]));
                flx_ETotals.Cols[c].Width = flx_Entry.Cols[c].Width;
                // A combo list is attached only when colcombo is exactly "1".
                if (Convert.ToString(dr["colcombo"]) == "1") flx_Entry.Cols[c].StyleNew.ComboList = GetColCmbList(Convert.ToString(dr["ColDBField"]));
                int decimals = Convert.ToInt32(Conversion.Val(dr["decimals"]));
                // Both grids get the same data type and decimals, so a column total is formatted
                // like the column itself.
                SetGrdColDataType(flx_Entry, c, Convert.ToString(dr["ColDataType"]), decimals);
                SetGrdColDataType(flx_ETotals, c, Convert.ToString(dr["ColDataType"]), decimals);
            }
            // These keys are added only when the template lacks them. They are hidden, so the
            // cursor walk in flx_Entry_AfterEdit passes over them. They have no UserData, so they
            // get no formula and no total, but SaveOutward still sends their values.
            foreach (string key in new[] { "ITEMCODE", "ITCODE", "PACK", "UID", "PUR_BILL_ID", "IN_BILL_ID", "PARTY", "PARTY_ID", "VOUCHER", "JCHALLAN", "VATPERCENTAGE", "CONPCS", "CONQTY", "DESIGN_ID", "DCD" })
                if (!SearchColumns(flx_Entry, key)) AddEntryColumn(key, key, false);
            return true;
        }

        /// <summary>Adds a column to the entry grid and its totals grid; returns its index.</summary>
        private int AddEntryColumn(string name, string caption, bool visible)
        {
            // Cols.Add appends at the end. The new column's index is what the caller stores
            // UserData against.
            int c = flx_Entry.Cols.Add().Index;
            // The totals grid is resized right after each add so both grids keep the same column
            // count.
            flx_ETotals.Cols.Count = flx_Entry.Cols.Count;
            flx_Entry[0, c] = caption;
            flx_Entry.Cols[c].Name = name; flx_ETotals.Cols[c].Name = name;
            flx_Entry.Cols[c].Visible = visible; flx_ETotals.Cols[c].Visible = visible;
            return c;
        }

        /// <summary>The add/less grid: description, account posted, rate, amount and behaviour.</summary>
        private void SetAddLessGrid()
        {
            // Only six indices are set here. ALAmount = 4 is the one CalculateNETAmount depends
            // on.
            flxALCols.SrNo = 0; flxALCols.Description = 1; flxALCols.PostInAC = 2; flxALCols.RateAmount = 3; flxALCols.ALAmount = 4; flxALCols.Behavior = 5;
            flx_AddLess.Rows.Count = 1; flx_AddLess.Rows.Fixed = 1; flx_AddLess.Cols.Count = 6; flx_AddLess.Cols.Fixed = 1;
            string[] names = { "srno", "Description", "PostInAC", "RateAmount", "Amount", "Behavior" };
            for (int i = 0; i < names.Length; i++) { flx_AddLess.Cols[i].Name = names[i]; flx_AddLess[0, i] = names[i]; }
            // Rate and amount are typed as double so the grid accepts only numbers there.
            flx_AddLess.Cols[flxALCols.ALAmount].DataType = typeof(double);
            flx_AddLess.Cols[flxALCols.RateAmount].DataType = typeof(double);
            // Like the entry totals, the add/less total sits in row 0 of an unfixed one-row grid.
            // CalculateNETAmount writes column 4 of it.
            flx_AlTotal.Rows.Count = 1; flx_AlTotal.Rows.Fixed = 0; flx_AlTotal.Cols.Count = 6;
        }
        #endregion

        #region Grid helpers
        /// <summary>True when the grid has a column of that name (case ignored).</summary>
        private bool SearchColumns(C1FlexGrid flx, string fldName)
        {
            // Both names are trimmed, null counts as empty, and case is ignored. For example,
            // "srno" matches a column named "SrNo ". Loaders use this to skip result columns the
            // grid doesn't have.
            for (int i = 0; i < flx.Cols.Count; i++)
                if (string.Equals((flx.Cols[i].Name ?? "").Trim(), (fldName ?? "").Trim(), StringComparison.OrdinalIgnoreCase)) return true;
            return false;
        }

        /// <summary>Index of the entry grid's column of that name (case ignored), -1 when none.</summary>
        private int FindColumn(string sColName)
        {
            // Like SearchColumns, but it returns the index and looks only at the entry grid.
            for (int i = 0; i < flx_Entry.Cols.Count; i++)
                if (string.Equals((flx_Entry.Cols[i].Name ?? "").Trim(), sColName.Trim(), StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        /// <summary>Barcode entry: the cursor goes to the barcode column, else to the item.</summary>
        private void FocusToColumn()
        {
            // BARCODE is tried first and DESC1 second. When neither exists, the current column
            // stays.
            int c = FindColumn("BARCODE");
            if (c < 0) c = FindColumn("DESC1");
            if (c >= 0) flx_Entry.Col = c;
        }

        private bool IsItemSelected()
        {
            return GetToatlItemSelected() > 0;
        }

        /// <summary>How many item rows of the lister are ticked.</summary>
        private int GetToatlItemSelected()
        {
            int n = 0;
            // Row 0 is the header, so counting starts at row 1, and only Checked cells in the SEL
            // column count.
            int sel = flx_inw_items.Cols["SEL"].Index;
            for (int r = 1; r < flx_inw_items.Rows.Count; r++)
                if (flx_inw_items.GetCellCheck(r, sel) == CheckEnum.Checked) n++;
            return n;
        }

        /// <summary>
        /// Works out the row's formula columns (the fourth part of a column's UserData) and the
        /// totals of the columns marked to sum, then the net amount.
        /// </summary>
        private void EvaluatateFormulaAndTotals(int mRow)
        {
            try
            {
                // Column 0 is Sr.No and carries no template data.
                for (int c = 1; c < flx_Entry.Cols.Count; c++)
                {
                    // The hidden key columns have no UserData, so they are skipped here.
                    if (flx_Entry.Cols[c].UserData == null) continue;
                    string[] parts = flx_Entry.Cols[c].UserData.ToString().Split('|');
                    // A formula runs only when the fourth part is non-blank and mRow is a data
                    // row. Row 0 or a row past the end still gets its totals.
                    if (parts.Length > 3 && parts[3].Trim().Length > 0 && mRow >= 1 && mRow < flx_Entry.Rows.Count)
                    {
                        // A formula starting with IIF{ (after trimming, any case) goes to the
                        // decision evaluator. Any other formula goes to the plain evaluator with
                        // its default arguments.
                        object v = parts[3].Trim().ToUpper().StartsWith("IIF{")
                            ? EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, parts[3])
                            : EvaluatEv.EvaluateExpression(flx_Entry, mRow, parts[3], "", 0.0, 0.0, false);
                        // The result is stored as text formatted with the column's own Format.
                        flx_Entry[mRow, c] = Strings.Format(v, flx_Entry.Cols[c].Format);
                    }
                    // Every data row is summed again, not only mRow. Val reads the display text,
                    // so non-numeric cells count 0. For example, 2.5 and 3 give a total of 5.5.
                    if (parts.Length > 2 && parts[2] == "1")
                    {
                        double sum = 0;
                        for (int r = 1; r < flx_Entry.Rows.Count; r++) sum += Conversion.Val(flx_Entry.GetDataDisplay(r, c));
                        flx_ETotals[0, c] = Strings.Format(sum, flx_ETotals.Cols[c].Format);
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "EvaluatateFormulaAndTotals");
            }
            // This runs outside the try, so the net amount is refreshed even after a formula
            // error.
            CalculateNETAmount(false);
        }

        /// <summary>
        /// Net amount = the entry grid's amount total plus the add/less amounts (each row's amount
        /// as entered, negative for a less); pRecalculate first totals the add/less grid again.
        /// </summary>
        private void CalculateNETAmount(bool pRecalculate)
        {
            double gross = 0, al = 0;
            // The gross comes only from a column named AMOUNT. Without one, the gross is 0.
            int amt = FindColumn("AMOUNT");
            if (amt >= 0)
                for (int r = 1; r < flx_Entry.Rows.Count; r++) gross += Conversion.Val(flx_Entry.GetDataDisplay(r, amt));
            // Add/less amounts are summed with their signs. For example, a gross of 1000 with rows
            // of 50 and -20 gives a net of 1030.
            for (int r = 1; r < flx_AddLess.Rows.Count; r++) al += Conversion.Val(flx_AddLess.GetDataDisplay(r, flxALCols.ALAmount));
            // The add/less total is written only on request, and only when the totals grid is wide
            // enough to have column 4.
            if (pRecalculate && flx_AlTotal.Cols.Count > flxALCols.ALAmount) flx_AlTotal[0, flxALCols.ALAmount] = al.ToString(COMPANY_DESIMALS_FORMAT);
            // The stored value is always rounded to 2 places. Only the text shown uses the company
            // format.
            NET_AMOUNT = Math.Round(gross + al, 2);
            txt_netamt.Text = NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT);
        }
        #endregion

        #region Loading and saving
        /// <summary>Loads the outward whose TrnasID is in txt_bill.Tag (header, items, add/less) for editing.</summary>
        private void PrepareToLoadBill()
        {
            // Val reads the id from the Tag. A missing or non-numeric Tag gives 0, and nothing is
            // loaded.
            int id = (int)Conversion.Val(txt_bill.Tag);
            if (id <= 0) return;
            try
            {
                Cursor = Cursors.WaitCursor;
                DataTable h = Services.LoadBillMaster(id, MENU_TYPE, CONN).Tables[0];
                // Returning here still reaches finally, so the cursor is reset, and EDIT_MODE
                // stays as it was.
                if (h.Rows.Count == 0) return;
                DataRow d = h.Rows[0];
                EDIT_MODE = true;
                txt_VucherNo.Text = Convert.ToString(d["VoucherNo"]);
                txt_bill.Text = Convert.ToString(d["Bill"]);
                txt_challan.Text = Convert.ToString(d["Challn"]);
                // A null bill date makes Convert.ToDateTime throw. The catch reports it, and the
                // fields already filled stay filled.
                txtmsk_Date.Text = Convert.ToDateTime(d["BillDate"]).ToString("dd/MM/yyyy");
                txt_Account.Text = Convert.ToString(d["AcName"]); txt_Account.Tag = d["AcTrnasID"];
                txt_remarks.Text = Convert.ToString(d["REMARKS"]);
                txt_lrno.Text = Convert.ToString(d["LRNumber"]);
                // The form's Tag also holds the bill id being edited.
                Tag = id;
                DataTable items = Services.LoadBillTransactions(id, CONN, "btrans").Tables[0];
                // Only the header row is kept, and the item rows are rebuilt from btrans.
                flx_Entry.Rows.Count = 1;
                foreach (DataRow ir in items.Rows)
                {
                    int r = flx_Entry.Rows.Add().Index;
                    // Only columns the grid has and non-null values are copied, so other cells
                    // stay empty.
                    foreach (DataColumn dc in items.Columns)
                        if (SearchColumns(flx_Entry, dc.ColumnName) && !(ir[dc] is DBNull)) flx_Entry[r, dc.ColumnName] = ir[dc];
                }
                SetGrdSrNos(flx_Entry);
                // Each pass recomputes that row's formulas and all totals, so the totals are final
                // after the last row.
                for (int r = 1; r < flx_Entry.Rows.Count; r++) EvaluatateFormulaAndTotals(r);
                Text = "Edit Outward " + txt_bill.Text + " [Voucher " + txt_VucherNo.Text + "]";
                ManagePreNextButns();
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "PrepareToLoadBill");
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Saves the outward in one transaction: the header through Insert_Bill_Master (new) or
        /// Update_Bill_Master (edit), then its item rows (replaced) through
        /// Insert_BillTransaction; the source vouchers' clearance is set afterwards. Returns the
        /// TrnasID, 0 when nothing was saved.
        /// </summary>
        private int SaveOutward()
        {
            // A Tag of 0 or less means a new bill. Otherwise the id being edited is reused.
            int id = (int)Conversion.Val(txt_bill.Tag);
            bool isNew = id <= 0;
            MySqlTransaction trn = null;
            try
            {
                Cursor = Cursors.WaitCursor;
                // The new header id is taken with GetMaxNo before the transaction begins, on the
                // same connection.
                if (isNew) id = (int)Services.GetMaxNo("billmaster", "TrnasID", "", CONN);
                // An unreadable bill date throws here, before BeginTransaction, so the catch only
                // reports it and returns 0.
                DateTime billDate = DateTime.ParseExact(txtmsk_Date.Text, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture);
                DateTime chDate;
                // An unreadable challan date falls back to the bill date instead of failing the
                // save.
                if (!DateTime.TryParseExact(txtmsk_chDate.Text, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out chDate)) chDate = billDate;
                trn = CONN.BeginTransaction();
                // Parameter names ignore case. The due date and check date both take the bill
                // date, and the order date is today.
                var head = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase)
                {
                    {"pTrnasID", id}, {"pVoucherNo", txt_VucherNo.Text.Trim()}, {"pCoID", COMPANY_ID}, {"pMenuType", MENU_TYPE},
                    {"pAcTrnasID", (int)Conversion.Val(txt_Account.Tag)}, {"pmnuAcTransID", (int)Conversion.Val(txt_MainAc.Tag)},
                    {"pBill", txt_bill.Text.Trim().ToUpper()}, {"pChalln", txt_challan.Text.Trim().ToUpper()}, {"pBillDate", billDate},
                    {"pBrokerCode", (int)Conversion.Val(txt_broker.Tag)}, {"pTranportrCode", cmb_transport.Text.Trim()}, {"pHasteCode", cmb_haste.Text.Trim()},
                    {"pLRNumber", txt_lrno.Text.Trim()}, {"pCaseNo", txt_case_no.Text.Trim()}, {"pNoOfCases", txt_cases.Text.Trim()},
                    {"pWeight", Conversion.Val(txt_weight.Text)}, {"pFreight", Conversion.Val(txt_freight.Text)}, {"pDhara", txt_dhara.Text.Trim()},
                    {"pPayDays", Conversion.Val(txt_pdays.Text)}, {"pRemarks", txt_remarks.Text.Trim()}, {"pNetAmount", NET_AMOUNT},
                    {"pActualNetAmount", NET_AMOUNT}, {"pGAmt", NET_AMOUNT}, {"pact_recamt", NET_AMOUNT}, {"pUserID", USER_ID}, {"pUpdatedUser", USER_ID},
                    {"pCreatedOn", DateTime.Now}, {"pUpdatedOn", DateTime.Now}, {"pOrderDate", DateTime.Now.Date}, {"pEPTID", EPT_ID},
                    {"pDelivery", Conversion.Val(txt_delivto.Tag)}, {"pDestination", txt_desti.Text.Trim()}, {"pduedate", billDate},
                    {"pchdt", chDate}, {"pcheckdt", billDate}
                };
                // The insert procedure is used for a new bill and the update procedure for an
                // edit. Both run inside the same transaction as the item lines.
                using (var cmd = new MySqlCommand(isNew ? "Insert_Bill_Master" : "Update_Bill_Master", CONN, trn))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    RaldaDor.Services.Fetch.AddProcedureParameters(cmd, head);
                    cmd.ExecuteNonQuery();
                }
                // All existing lines of this bill are deleted so the grid's rows replace them
                // completely.
                using (var cmd = new MySqlCommand("DELETE FROM btrans WHERE billtransid=@id", CONN, trn))
                {
                    cmd.Parameters.AddWithValue("@id", id);
                    cmd.ExecuteNonQuery();
                }
                // The first line id is read once. Line n gets next + n - 1, so next = 500 gives
                // 500, 501 and 502.
                long next = Services.GetMaxNo("btrans", "TrnasID", "", CONN);
                int srno = 0;
                for (int r = 1; r < flx_Entry.Rows.Count; r++)
                {
                    // Rows without a positive ITEMCODE are skipped and don't use up a serial
                    // number.
                    if (Conversion.Val(flx_Entry.GetDataDisplay(r, "ITEMCODE")) <= 0) continue;
                    srno++;
                    var line = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                    // Each non-empty cell, hidden keys included, becomes a parameter named "p"
                    // plus the column name.
                    for (int c = 1; c < flx_Entry.Cols.Count; c++)
                    {
                        object v = flx_Entry[r, c];
                        if (v != null && !(v is DBNull) && v.ToString().Length > 0) line["p" + flx_Entry.Cols[c].Name.Trim()] = v;
                    }
                    // The goods go out of stock (SPCS/SQTY), as the handwork outward writes them: the pad's
                    // pieces and quantity, else those taken from the inward voucher.
                    if (!line.ContainsKey("pSPCS")) line["pSPCS"] = Conversion.Val(flx_Entry.GetDataDisplay(r, FindColumn("PCS") >= 0 ? "PCS" : "CONPCS"));
                    if (!line.ContainsKey("pSQTY")) line["pSQTY"] = Conversion.Val(flx_Entry.GetDataDisplay(r, FindColumn("QTY") >= 0 ? "QTY" : "CONQTY"));
                    // These fixed values are set after the cell copy, so they overwrite any grid
                    // column of the same name.
                    line["pTRNASID"] = next + srno - 1; line["pBILLTRANSID"] = id; line["pCOMPANYID"] = COMPANY_ID;
                    line["pMENU_TYPE"] = MENU_TYPE; line["pBILLDT"] = billDate; line["pSRNO"] = srno;
                    line["pPARTY_ID"] = (int)Conversion.Val(txt_Account.Tag);
                    using (var cmd = new MySqlCommand("Insert_BillTransaction", CONN, trn))
                    {
                        cmd.CommandType = CommandType.StoredProcedure;
                        RaldaDor.Services.Fetch.AddProcedureParameters(cmd, line);
                        cmd.ExecuteNonQuery();
                    }
                }
                // The transaction is set to null after Commit, so the catch never tries to roll
                // back a committed transaction.
                trn.Commit(); trn = null;
                txt_bill.Tag = id;
                // The voucher clearance runs after the commit, outside the transaction.
                SetVoucherClearance();
                return id;
            }
            catch (Exception ex)
            {
                // Rollback happens only while the transaction is still open, which means an error
                // came before Commit.
                if (trn != null) trn.Rollback();
                Exceptions(ex.Message, "SaveOutward");
                return 0;
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        #endregion

        #region Entry grid
        /// <summary>
        /// After a cell of the entry grid is edited: a menu, godown, design or carton typed is looked up
        /// into the row, the row's formulas and the totals are worked out, and the cursor moves to the
        /// next visible column that the entry pad lets the user edit; past the last one it goes to the next row, or a new row is added.
        /// </summary>
        private void flx_Entry_AfterEdit(object sender, RowColEventArgs e)
        {
            try
            {
                // The display text is what the lookups below match on.
                string text = flx_Entry.GetDataDisplay(e.Row, e.Col);
                // The column name, uppercased, decides which lookup fills the rest of the row.
                switch ((flx_Entry.Cols[e.Col].Name ?? "").ToUpper())
                {
                    case "MENU_TEMP": SetInwardMenu(text, e.Row); break;
                    case "GODOWN": SetGodwon(text, e.Row); break;
                    case "DESG": SetDesign(text, e.Row); break;
                    // Carton data is filled only when CheckCartonSelected returns false for this
                    // row.
                    case "CARTON_NO": if (!CheckCartonSelected(e.Row)) FillCartonData(text, e.Row); break;
                }
                EvaluatateFormulaAndTotals(e.Row);
                int next = e.Col + 1;
                while (next < flx_Entry.Cols.Count && (!flx_Entry.Cols[next].Visible || Convert.ToString(flx_Entry.Cols[next].UserData).Split('|').ElementAtOrDefault(1) == "0")) next++;
                if (next < flx_Entry.Cols.Count) flx_Entry.Col = next;
                else if (e.Row < flx_Entry.Rows.Count - 1) { flx_Entry.Row = e.Row + 1; flx_Entry.Col = flx_Entry.Cols["Desc1"].Index; }
                else InsertNewRowAtLast(flx_Entry);
            }
            catch (Exception ex)
            {
                // The error is reported, and finally still renumbers the rows and refreshes the
                // net amount.
                Exceptions(ex.Message, "AE");
            }
            finally
            {
                // This runs after every edit, even a failed one, so the serial numbers and the net
                // amount with the add/less total stay current.
                SetGrdSrNos(flx_Entry);
                CalculateNETAmount(true);
            }
        }
        #endregion

        #region Buttons
        private void btn_Save_Click(object sender, EventArgs e)
        {
            // The account's Tag holds its id. A missing or non-positive id blocks the save.
            if (Conversion.Val(txt_Account.Tag) <= 0)
            {
                MessageBox.Show("Outward Account not valid.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txt_Account.Focus();
                return;
            }
            // A bill number is required, and the date must pass IsDate before SaveOutward's exact
            // parse.
            if (txt_bill.Text.Trim().Length == 0 || !Information.IsDate(txtmsk_Date.Text))
            {
                MessageBox.Show("Bill number or date not valid.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            int id = SaveOutward();
            // The form clears for a new bill only after a successful save. REPEAT_PARTY_ACCOUNT
            // decides whether the party is kept.
            if (id > 0) PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
        }

        private void btn_Print_Click(object sender, EventArgs e)
        {
            // Prints the bill whose id is in txt_bill.Tag, or passes 0 when there is none.
            PrintCall((int)Conversion.Val(txt_bill.Tag));
        }

        private void btn_Refresh_Click(object sender, EventArgs e)
        {
            // Only the menu list is reloaded. The entry pad and the grids stay as they are.
            LoadMenus();
        }

        private void btn_Close_Click(object sender, EventArgs e)
        {
            Close();
        }
        #endregion
    }

    /// <summary>A menu entry of the outward's menu combo: its description (a) and menu type (b).</summary>
    internal class ItemData2
    {
        /// <summary>
        /// ToString returns this description, so the combo shows it while b carries the menu type.
        /// </summary>
        public string a { get; }
        public int b { get; }
        public ItemData2(string name, int value) { a = name; b = value; }
        public override string ToString() { return a; }
    }

    /// <summary>A quality entry of the lister's quality combo: name and item TrnasID.</summary>
    internal class ItemData1
    {
        public string Name { get; }
        /// <summary>
        /// ToString returns Name, so the combo shows the quality while this id identifies the item.
        /// </summary>
        public int ItemDataID { get; }
        public ItemData1(string name, int id) { Name = name; ItemDataID = id; }
        public override string ToString() { return Name; }
    }
}
