// The agency purchase return (xtraPReturn) beyond what the checkout holds: the entry pad grid and
// its add/less grid, the net amount, numbering and moving between returns, the party, grid and form
// keys, and loading and saving a return. It works as the agency purchase detail entry (057
// xtraPurchdetails) does, the ledger the other way round: the supplier is debited and the customer
// credited with the net. The purchase bill the goods came from (TXT_PURC_BILL) is kept in
// billmaster.challn and billmaster.brkchlnid, the debit note date in billmaster.chdt.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using DevExpress.XtraEditors;
using Microsoft.VisualBasic;
using MySql.Data.MySqlClient;
using GARRETRA.Agency.My;
using GARRETRA.Common;

namespace GARRETRA.Agency
{
    public partial class xtraPReturn
    {
        /// <summary>
        /// Set the first time InitializeObjects attaches the grid, party, date and button handlers.
        /// Because every later call skips that step, a second run of InitializeObjects cannot
        /// attach a handler twice, which would make each event fire it twice.
        /// </summary>
        private bool _EVENTS_JOINED;

        /// <summary>
        /// These are the column names of the add/less grid, one per column and 16 in all. Position
        /// i must match both the flxALCols index that InitializeObjects assigns and the caption at
        /// the same position, because the layout loop names column i from both arrays. The hidden
        /// column "ALOutput" is the one flxALCols calls Kind.
        /// </summary>
        private static readonly string[] AddLessNames = { "SrNo", "Description", "PostInAccount", "RateAmount", "OnAmount", "Amount", "OutPutAmount", "Remark",
                                                           "ALTransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "ALOutput", "SourceValue", "recpay_id" };

        /// <summary>
        /// Null turns into "", which gives 0. Any other value is turned into text and read by VB
        /// Val, which takes only the leading number: "12.5kg" gives 12.5, while "abc" and "" give
        /// 0.
        /// </summary>
        private static double Val(object o) { return Conversion.Val(o == null ? "" : Convert.ToString(o)); }

        /// <summary>
        /// Shows a caught exception in an error box, with the calling step's tag in brackets on the
        /// first line, for example "[SaveData]" followed by the message. It only reports, so each
        /// caller decides what to return.
        /// </summary>
        private void Error(string where, Exception ex)
        {
            XtraMessageBox.Show("[" + where + "]\r\n" + ex.Message, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Shows a validation or lookup message with an exclamation icon. Callers then return false
        /// or stop, and leave the cursor where they set it.
        /// </summary>
        private void Warn(string text)
        {
            XtraMessageBox.Show(text, MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        #region Layout
        /// <summary>
        /// Lays out the add/less and totals grids and joins the events of the controls that the
        /// designer declares without handlers.
        /// </summary>
        private bool InitializeObjects()
        {
            try
            {
                // These are the add/less column indexes that every handler and calculation reads.
                // The values must follow the order of AddLessNames, because the loop below names
                // column i from that array.
                flxALCols.SrNo = 0; flxALCols.Description = 1; flxALCols.PostInAC = 2; flxALCols.RateAmount = 3; flxALCols.OnAmount = 4;
                flxALCols.ALAmount = 5; flxALCols.OutPut = 6; flxALCols.Remarks = 7; flxALCols.TransID = 8; flxALCols.ACTransID = 9;
                flxALCols.Expression = 10; flxALCols.Behavior = 11; flxALCols.CalWithBill = 12; flxALCols.Kind = 13; flxALCols.SourceVal = 14; flxALCols.recpay_id = 15;
                string[] captions = { "Sr.No", "Description", "Post", "Rate/Amount", "On Amount", "Amount", "OutPut", "Remark",
                                      "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceValue", "recpay_id" };
                FLXADDLESS.AllowEditing = true;
                FLXADDLESS.Rows.Count = 1;
                FLXADDLESS.Rows.Fixed = 1;
                // This gives 16 columns with one fixed column, so column 0 (SrNo) is the row
                // header that SetGrdSrNos numbers.
                FLXADDLESS.Cols.Count = AddLessNames.Length;
                FLXADDLESS.Cols.Fixed = 1;
                for (int i = 0; i < AddLessNames.Length; i++)
                {
                    FLXADDLESS.Cols[i].Name = AddLessNames[i];
                    FLXADDLESS[0, i] = captions[i];
                    // Only SrNo through Remarks (indexes 0 to 7) are shown. TransID, the account
                    // id, Expression, Behavior, CalWithBill, Kind, SourceValue and recpay_id are
                    // hidden working values filled from the add/less master.
                    FLXADDLESS.Cols[i].Visible = i <= flxALCols.Remarks;
                }
                FLXADDLESS.Cols[flxALCols.Description].Width = 180;
                FLXADDLESS.Cols[flxALCols.PostInAC].Width = 35;
                // Amount and OutPut take the locked colour. flxAddLess_BeforeEdit cancels editing
                // in columns of that colour and MoveToNextCol steps over such cells, so these two
                // columns are only ever written by CalculateAddLessValue.
                FLXADDLESS.Cols[flxALCols.ALAmount].StyleNew.BackColor = _BCKCOLOR;
                FLXADDLESS.Cols[flxALCols.OutPut].StyleNew.BackColor = _BCKCOLOR;
                // The totals grid is display only. It has a single fixed row that
                // EvaluatateFormulaAndTotals fills with column sums and CalculateNETAmount reads
                // under the name "Amount".
                flxTotal.AllowEditing = false;
                flxTotal.Enabled = false;
                flxTotal.Rows.Count = 1;
                flxTotal.Rows.Fixed = 1;
                if (!_EVENTS_JOINED)
                {
                    _EVENTS_JOINED = true;
                    flxEntry.AfterEdit += flxEntry_AfterEdit;
                    flxEntry.BeforeEdit += flxEntry_BeforeEdit;
                    // The same KeyDown handler is also attached to FLXADDLESS by its property
                    // setter. flxEntry_KeyDown tells the two grids apart by its sender.
                    flxEntry.KeyDown += flxEntry_KeyDown;
                    flxEntry.KeyPress += flxEntry_KeyPress;
                    flxEntry.AfterResizeColumn += flxEntry_AfterResizeColumn;
                    TXT_SUPPLIER.KeyPress += TXT_SUPPLIER_KeyPress;
                    TXT_CUSTOMER.KeyPress += TXT_CUSTOMER_KeyPress;
                    TXT_BIL_DT.KeyPress += txtBillDate_KeyPress;
                    txtLRDt.KeyPress += txtBillDate_KeyPress;
                    TXT_BILNO.Enter += TXT_BILNO_Enter;
                    TXT_VHNO.KeyPress += TXT_VHNO_KeyPress;
                    cmbTransp.KeyPress += cmbTransp_KeyPress;
                    btnSave.Click += btnSave_Click;
                    btnClose.Click += btnClose_Click;
                    btnNext.Click += btnNext_Click;
                    btnPrevious.Click += btnPrevious_Click;
                }
                return true;
            }
            catch (Exception ex)
            {
                Error("InitializeObjects", ex);
                // SetCtrls calls this without checking the result, so the error box is the only
                // sign that the layout failed.
                return false;
            }
        }

        private void LoadAddLess()
        {
            try
            {
                // The list starts with a leading "|". For a C1FlexGrid ComboList, that makes the
                // description cell an editable combo, so text can be typed as well as picked. Two
                // master entries "Freight" and "Discount" give "|FREIGHT|DISCOUNT|".
                string list = "|";
                // The master table replaces the empty table that SetCtrls created.
                // GetAddLessMstEntries later looks descriptions up in it, matching without regard
                // to case, so the upper-cased list entries still find their rows.
                DTBLE_ADDLESS = _Services.GetAddLessDescriptionInfo(_COMPANYID, false, _CONN).Tables[0];
                foreach (DataRow row in DTBLE_ADDLESS.Rows)
                    list += Convert.ToString(row["ALDescptn"]).ToUpper() + "|";
                FLXADDLESS.Cols[flxALCols.Description].ComboList = list;
                // With only the header row present, the add/less check has no rows to reject, so
                // this always adds the first blank row.
                InsertNewRowAtLast(FLXADDLESS);
            }
            catch (Exception ex)
            {
                Error("LoadAddLess", ex);
            }
        }

        /// <summary>
        /// Builds the item grid from the entry pad template (one column per template row after the
        /// serial, then hidden ITEMCODE, ITCODE, UID, STOCK, PUR_BILL_ID and PARTY_ID) and takes the
        /// pad's settings: party-wise items, rounding of the net and repeating the last party.
        /// </summary>
        private bool SetEntryPad()
        {
            try
            {
                // Reset before the master rows are read. It becomes true only when the pad's
                // result has a CO_AUTO_ADDLESS column holding 1.
                AUTO_ADD_LESS = false;
                // _BCKCOLOR is passed by reference, so the locked colour that the item grid is
                // painted with from here on is whatever this call leaves in it.
                _Services.SetFlexGridAppearance(this, ref _BCKCOLOR);
                // Each master row overwrites the three pad settings, so when there are several
                // rows the last one decides.
                foreach (DataRow drw in _Services.GetEPTMasterEntries(_EPTID, _CONN).Rows)
                {
                    // A Partywise_item value of 1 makes the product lister work by the supplier's
                    // party group. Any other value, blank included, uses the item master.
                    _PARTYWISE_ITEMS = Val(drw["Partywise_item"]) == 1 ? GARRETRA.Common.Enumerations.ProductManageMode.PARTY_GRP_WISE : GARRETRA.Common.Enumerations.ProductManageMode.MASTER;
                    // Only the exact text "1" counts. A value of "1.0" or " 1" leaves rounding and
                    // party repeat switched off.
                    ROUNDOFF_NET_AMT = Convert.ToString(drw["rndoff_net"]) == "1";
                    REPEAT_PARTY_ACCOUNT = Convert.ToString(drw["rep_party_ac"]) == "1";
                    if (drw.Table.Columns.Contains("CO_AUTO_ADDLESS")) AUTO_ADD_LESS = Val(drw["CO_AUTO_ADDLESS"]) == 1;
                }
                DataTable dt = _Services.GetEPTemplateData(_EPTID, _CONN).Tables[0];
                // A template with no rows makes SetEntryPad return false, and xShow then closes
                // the form through CloseMe without showing it.
                if (dt.Rows.Count <= 0)
                {
                    XtraMessageBox.Show("Invalid entry pad template.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return false;
                }
                // The grid is cut back to the header row and the serial column, so a later call
                // rebuilds the columns instead of appending to them.
                flxEntry.Rows.Count = 1;
                flxEntry.Rows.Fixed = 1;
                flxEntry.Cols.Count = 1;
                flxEntry.Cols.Fixed = 1;
                flxEntry[0, 0] = "Sr.No";
                flxEntry.Cols[0].Name = "SrNo";
                flxEntry.Cols[0].Width = 45;
                foreach (DataRow drw in dt.Rows)
                {
                    int i = flxEntry.Cols.Count;
                    flxEntry.Cols.Count = i + 1;
                    // Captions are put in proper case, so "ITEM NAME" shows as "Item Name".
                    flxEntry[0, i] = Strings.StrConv(Convert.ToString(drw["ColText"]), VbStrConv.ProperCase);
                    // The database field becomes the column name. FindColumn matches it without
                    // regard to case, so fields named DESC1, RATE, AMOUNT, PER, PCS and QTY switch
                    // on validation, the product lister and the stock rule.
                    flxEntry.Cols[i].Name = Convert.ToString(drw["ColDBField"]);
                    // UserData packs six fields separated by "|": 0 TrnasID, 1 Editable, 2
                    // ShowSum, 3 ColFormula, 4 ShowInBill, 5 the column type trimmed and
                    // upper-cased. EvaluatateFormulaAndTotals reads field 2 for sums and field 3
                    // for formulas.
                    flxEntry.Cols[i].UserData = drw["TrnasID"] + "|" + drw["Editable"] + "|" + drw["ShowSum"] + "|" + drw["ColFormula"] + "|" + drw["ShowInBill"] + "|" + Convert.ToString(drw["colType"]).Trim().ToUpper();
                    // A column with Editable "0" is painted in the locked colour.
                    // flxEntry_BeforeEdit then refuses to edit it and MoveToNextCol steps over it.
                    if (Convert.ToString(drw["Editable"]) == "0") flxEntry.Cols[i].StyleNew.BackColor = _BCKCOLOR;
                    SetGrdColDataType(flxEntry.Cols[i], Convert.ToString(drw["ColDataType"]), (int)Val(drw["decimals"]));
                    // A width that is blank or not a number becomes 0, which leaves the column
                    // present but with no room.
                    flxEntry.Cols[i].Width = (int)Val(drw["ColWidth_other"]);
                }
                // These hidden columns carry the item's codes, stock, purchase bill and party for
                // the savers and for the stock rule in flxEntry_AfterEdit.
                foreach (string hidden in new[] { "ITEMCODE", "ITCODE", "UID", "STOCK", "PUR_BILL_ID", "PARTY_ID" })
                {
                    // ITEMCODE is appended every time. The other five are appended only when the
                    // template does not already name them.
                    if (hidden != "ITEMCODE" && FindColumn(hidden) >= 0) continue;
                    int i = flxEntry.Cols.Count;
                    flxEntry.Cols.Count = i + 1;
                    flxEntry[0, i] = hidden;
                    flxEntry.Cols[i].Name = hidden;
                    flxEntry.Cols[i].Visible = false;
                }
                // The totals grid copies the count, names, types, formats, visibility and widths
                // of the item grid, so column c means the same field in both.
                // EvaluatateFormulaAndTotals and AlignGrdCols index both grids with the same c.
                flxTotal.Cols.Count = flxEntry.Cols.Count;
                for (int i = 0; i < flxEntry.Cols.Count; i++)
                {
                    flxTotal.Cols[i].Name = flxEntry.Cols[i].Name;
                    flxTotal.Cols[i].DataType = flxEntry.Cols[i].DataType;
                    flxTotal.Cols[i].Format = flxEntry.Cols[i].Format;
                    flxTotal.Cols[i].Visible = flxEntry.Cols[i].Visible;
                    flxTotal.Cols[i].Width = flxEntry.Cols[i].Width;
                }
                InsertNewRowAtLast(flxEntry);
                return true;
            }
            catch (Exception ex)
            {
                Error("SetEntryPad", ex);
                return false;
            }
        }

        /// <summary>
        /// The first three letters of the stored type pick the column type: int, dou(ble) with the
        /// given decimals, tin(yint) as a check box; anything else is text.
        /// </summary>
        private static void SetGrdColDataType(Column col, string type, int decimals)
        {
            // A type shorter than three letters is compared as a whole, so "DO" falls through to
            // text. The comparison ignores case, so "double" and "DOUBLE" both give a numeric
            // column.
            switch ((type.Length >= 3 ? type.Substring(0, 3) : type).ToUpper())
            {
                case "INT": col.DataType = typeof(int); col.Format = "0"; col.StyleNew.TextAlign = TextAlignEnum.RightCenter; break;
                // With 2 decimals the format is "0.00". A negative decimals value makes new string
                // throw, which SetEntryPad catches and reports, and the pad then fails.
                case "DOU": col.DataType = typeof(double); col.Format = "0." + new string('0', decimals); col.StyleNew.TextAlign = TextAlignEnum.RightCenter; break;
                case "TIN": col.DataType = typeof(bool); break;
                default: col.DataType = typeof(string); break;
            }
        }

        /// <summary>
        /// Returns the first column whose trimmed name matches, ignoring case, or -1 when none
        /// does. A column without a name is compared as "".
        /// </summary>
        private int FindColumn(string name)
        {
            for (int c = 0; c < flxEntry.Cols.Count; c++)
                if (string.Equals((flxEntry.Cols[c].Name ?? "").Trim(), name.Trim(), StringComparison.OrdinalIgnoreCase)) return c;
            return -1;
        }

        private void AlignGrdCols()
        {
            try
            {
                // Nothing is aligned until SetEntryPad has built both grids to the same column
                // count. During startup resizes the counts differ and the method returns at once.
                if (flxEntry.Cols.Count <= 1 || flxEntry.Cols.Count != flxTotal.Cols.Count) return;
                for (int i = 0; i < flxEntry.Cols.Count; i++)
                {
                    flxTotal.Cols[i].Width = flxEntry.Cols[i].Width;
                    flxTotal.Cols[i].Visible = flxEntry.Cols[i].Visible;
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Resize is attached in the constructor before InitializeComponent, so it can fire before
        /// the grids exist. AlignGrdCols ignores any error, which makes such early calls harmless.
        /// </summary>
        private void xtraPurchdetails_Resize(object sender, EventArgs e)
        {
            AlignGrdCols();
        }

        private void flxEntry_AfterResizeColumn(object sender, RowColEventArgs e)
        {
            // After the user drags one item column, only the matching totals column is copied. The
            // bounds check keeps the fixed serial column and any extra column from going past the
            // totals grid.
            if (e.Col < flxTotal.Cols.Count) flxTotal.Cols[e.Col].Width = flxEntry.Cols[e.Col].Width;
        }
        #endregion

        #region Item grid
        /// <summary>
        /// The next visible column after mccol that is not painted in the locked colour; -1 at the
        /// end of the last row (a row is to be added), -2 at the end of another row.
        /// </summary>
        private int MoveToNextCol(C1FlexGrid flx, int row, int col)
        {
            // The scan starts to the right of the edited column and returns the first visible cell
            // not in the locked colour. It reads the cell's own display style, so a cell painted
            // alone, such as OnAmount, counts as well.
            for (int c = col + 1; c < flx.Cols.Count; c++)
            {
                // Reaching the last column ends the scan without testing it, so the last column is
                // never returned. For example, after an edit in Remarks (7) on the last add/less
                // row, columns 8 to 14 are hidden and skipped, and column 15 gives -1, so a row is
                // added.
                if (c == flx.Cols.Count - 1) return row == flx.Rows.Count - 1 ? -1 : -2;
                if (!flx.Cols[c].Visible) continue;
                if (flx.GetCellRange(row, c).StyleDisplay.BackColor != _BCKCOLOR) return c;
            }
            return row == flx.Rows.Count - 1 ? -1 : -2;
        }

        private void SetGrdSrNos(C1FlexGrid flx)
        {
            // Writes into the fixed column 0 with three digits: row 7 shows "007", and row 1000
            // shows "1000".
            for (int r = 1; r < flx.Rows.Count; r++) flx[r, 0] = r.ToString("000");
        }

        /// <summary>
        /// Every item row must name an item with a rate and an amount; the first that does not is
        /// shown and focused.
        /// </summary>
        private bool ValBillEntryRow()
        {
            // Every data row is checked, the last one included, in the order DESC1, RATE, AMOUNT.
            // A column that the template lacks is not checked.
            for (int r = 1; r < flxEntry.Rows.Count; r++)
            {
                foreach (string name in new[] { "DESC1", "RATE", "AMOUNT" })
                {
                    int c = FindColumn(name);
                    if (c < 0) continue;
                    // DESC1 fails when blank. RATE and AMOUNT fail when Val gives 0, so "0.00" or
                    // "abc" fails while a negative number passes.
                    bool bad = name == "DESC1" ? flxEntry.GetDataDisplay(r, c).Trim().Length == 0 : Val(flxEntry.GetDataDisplay(r, c)) == 0;
                    if (bad)
                    {
                        Warn(name == "DESC1" ? "Product not valid." : name == "RATE" ? "Product rate not valid." : "Product amount not valid.");
                        flxEntry.Row = r;
                        flxEntry.Col = c;
                        flxEntry.Focus();
                        return false;
                    }
                }
            }
            return true;
        }

        private bool ValAddLessEntryRow()
        {
            for (int r = 1; r < FLXADDLESS.Rows.Count; r++)
            {
                // An add/less row needs both a description and a non-zero Amount. A blank row left
                // by the cursor therefore fails too.
                if (FLXADDLESS.GetDataDisplay(r, flxALCols.Description).Trim().Length == 0 || Val(FLXADDLESS.GetDataDisplay(r, flxALCols.ALAmount)) == 0)
                {
                    Warn("Invalid Add/Less Description or Amount.");
                    FLXADDLESS.Row = r;
                    FLXADDLESS.Col = flxALCols.Description;
                    FLXADDLESS.Focus();
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Adds a row when every row of the grid is complete.
        /// </summary>
        private void InsertNewRowAtLast(C1FlexGrid flx)
        {
            try
            {
                // Any grid other than the item grid is treated as the add/less grid.
                if (flx == flxEntry)
                {
                    if (!ValBillEntryRow()) return;
                    // The new row is only added after every existing row passes, and the cursor
                    // goes to the item column when the template has one.
                    flx.Row = flx.Rows.Add().Index;
                    int c = FindColumn("desc1");
                    if (c >= 0) flx.Col = c;
                }
                else
                {
                    if (!ValAddLessEntryRow()) return;
                    flx.Row = flx.Rows.Add().Index;
                    flx.Col = flxALCols.Description;
                }
            }
            catch (Exception ex)
            {
                Error("InsertNewRowAtLast", ex);
            }
            finally
            {
                // Serial numbers are rewritten even when validation refused the row or an error
                // was reported.
                SetGrdSrNos(flx);
            }
        }

        private void RemoveSelectedRows(C1FlexGrid flx)
        {
            // A grid holding only its header row has nothing to remove.
            if (flx.Rows.Count <= 1) return;
            // The default button is No, so pressing Enter at the prompt keeps the rows.
            if (XtraMessageBox.Show("Are you sure you want to remove the selected Row(s)?", MyProject.Application.Info.Title + " - Confirm Remove", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes) return;
            // Walks from the bottom up, so removing a row never shifts a row that is still to be
            // checked. The row under the cursor is removed even when it is not selected.
            for (int r = flx.Rows.Count - 1; r >= 1; r--)
                if (flx.Rows[r].Selected || r == flx.Row) flx.Rows.Remove(r);
            SetGrdSrNos(flx);
            // Formulas and totals of the item grid are worked out again whichever grid lost rows,
            // because the add/less base amounts depend on the gross.
            for (int r = 1; r < flxEntry.Rows.Count; r++) EvaluatateFormulaAndTotals(r);
            // With no item rows left, the loop above never runs and would leave the old sums in
            // place, so the totals are emptied here.
            if (flxEntry.Rows.Count <= 1) flxTotal.Clear(ClearFlags.Content);
            CalculateNETAmount(true);
        }

        /// <summary>
        /// Works out the row's formula columns (UserData field 3) and the totals of the summed
        /// columns (field 2 = "1"); an amount is worked out only where the row has a rate.
        /// </summary>
        private void EvaluatateFormulaAndTotals(int row)
        {
            try
            {
                for (int c = 1; c < flxEntry.Cols.Count; c++)
                {
                    // The serial column and the hidden columns have no UserData and are skipped.
                    if (flxEntry.Cols[c].UserData == null) continue;
                    string[] parts = flxEntry.Cols[c].UserData.ToString().Split('|');
                    if (parts.Length < 4) continue;
                    string name = (flxEntry.Cols[c].Name ?? "").ToUpper();
                    string formula = parts[3].Trim();
                    // Only data rows of the grid get formulas. The header row and an index past
                    // the last row leave the cells alone.
                    if (formula.Length > 0 && row > 0 && row < flxEntry.Rows.Count)
                    {
                        bool isAmount = name == "AMOUNT";
                        // The AMOUNT formula runs only when a RATE column exists and the row's
                        // rate is above 0. A row with rate 0 keeps whatever amount was typed.
                        if (!isAmount || (FindColumn("RATE") >= 0 && Val(flxEntry.GetDataDisplay(row, "Rate")) > 0))
                        {
                            // A formula beginning with "IIF{" goes to the decision evaluator, and
                            // any other formula to the plain expression evaluator. Both read the
                            // row's cells.
                            double value = formula.ToUpper().StartsWith("IIF{")
                                ? EvaluatEv.EvaluateMultipleDecisionExpression(flxEntry, row, formula)
                                : EvaluatEv.EvaluateExpression(flxEntry, row, formula);
                            // The result is stored as text in the column's own format, so a double
                            // column with 2 decimals holds "12.50" rather than 12.5.
                            flxEntry[row, c] = Strings.Format(value, flxEntry.Cols[c].Format);
                        }
                    }
                    // Every summed column is added up over all rows each time, so a call for one
                    // row refreshes every total. Amounts 100, 250.5 and a blank row give 350.5,
                    // shown as "350.50" under "0.00".
                    if (parts[2] == "1")
                    {
                        double total = 0;
                        for (int r = 1; r < flxEntry.Rows.Count; r++) total += Val(flxEntry.GetDataDisplay(r, c));
                        flxTotal[0, c] = Strings.Format(total, flxTotal.Cols[c].Format);
                    }
                    else
                    {
                        flxTotal[0, c] = "";
                    }
                }
            }
            catch (Exception ex)
            {
                Error("EvaluatateFormulaAndTotals", ex);
            }
        }

        private void flxEntry_BeforeEdit(object sender, RowColEventArgs e)
        {
            // Until a supplier is picked (its Tag is 0), no cell of the item grid can be edited.
            if (Val(TXT_SUPPLIER.Tag) == 0) { e.Cancel = true; return; }
            if (e.Row == 0) return;
            // Outside the item column, a cell can be edited only once its row holds a non-zero
            // item code and the column is not in the locked colour. An item must therefore be
            // picked first.
            if (e.Col != FindColumn("desc1") && (Val(flxEntry.GetDataDisplay(e.Row, "itemcode")) == 0 || flxEntry.Cols[e.Col].StyleDisplay.BackColor == _BCKCOLOR))
                e.Cancel = true;
        }

        private void flxEntry_AfterEdit(object sender, RowColEventArgs e)
        {
            try
            {
                // STOCK takes PCS when PER is "P" in either case, and QTY otherwise. For example,
                // PER "p", PCS 12 and QTY 3.5 give a stock of 12.
                if (FindColumn("per") >= 0)
                    flxEntry[e.Row, "STOCK"] = flxEntry.GetDataDisplay(e.Row, "per").Trim().ToUpper() == "P" ? Val(flxEntry.GetDataDisplay(e.Row, "PCS")) : Val(flxEntry.GetDataDisplay(e.Row, "QTY"));
                EvaluatateFormulaAndTotals(e.Row);
                // -2 moves to the item column of the next row. -1 asks for a new row, which
                // InsertNewRowAtLast adds only if every row is valid. A positive value moves the
                // cursor within the row.
                int next = MoveToNextCol(flxEntry, e.Row, e.Col);
                if (next == -2) { flxEntry.Row = e.Row + 1; flxEntry.Col = FindColumn("desc1"); }
                else if (next == -1) InsertNewRowAtLast(flxEntry);
                else if (next > 0) flxEntry.Col = next;
            }
            catch (Exception ex)
            {
                Error("FLX-AEDT", ex);
            }
            finally
            {
                // The net is worked out again even when the formula step or the cursor move
                // failed.
                CalculateNETAmount(true);
            }
        }

        /// <summary>
        /// Space, Enter, a letter or a digit on the item column opens the product lister; the item
        /// fills the row (quantities are never taken from it, a typed rate is kept).
        /// </summary>
        private void flxEntry_KeyPress(object sender, KeyPressEventArgs e)
        {
            int descCol = FindColumn("desc1");
            // Only the item column reacts, and only after a supplier has been picked.
            if (flxEntry.Col != descCol || Val(TXT_SUPPLIER.Tag) == 0) return;
            // The key is upper-cased first, so "a" and "A" both give 65.
            int key = Strings.Asc(e.KeyChar.ToString().ToUpper());
            if (!(key == 13 || key == 32 || (key >= 65 && key <= 90) || (key >= 48 && key <= 57))) return;
            // Marking the key handled keeps the typed character out of the cell, since the lister
            // takes it instead.
            e.Handled = true;
            int row = flxEntry.Row;
            using (GARRETRA.Listers.xtraProLister lister = new GARRETRA.Listers.xtraProLister(_CONN, _PARTYWISE_ITEMS))
            {
                // Enter or Space seeds the lister with the cell's current text, and a letter or
                // digit seeds it with that character. The supplier's id and party group limit the
                // items offered, at purchase rates.
                DataTable dt = lister.xShow(MdiParent, (key == 13 || key == 32) ? flxEntry.GetDataDisplay(row, descCol) : e.KeyChar.ToString(), _COMPANYID, (int)Val(TXT_SUPPLIER.Tag), (int)Val(LAYOUT_ITM_SUPP.Tag), GARRETRA.Common.Enumerations.RateType.PURCHASE, "0");
                // If the lister is closed without a pick, the row and the cursor stay as they
                // were.
                if (dt == null || dt.Rows.Count == 0) return;
                // Only lister columns whose names match a grid column are copied, and only from
                // the first returned row. These values go straight into cells, so formulas and
                // totals wait for the next edit on the row.
                foreach (DataColumn c in dt.Columns)
                {
                    int gc = FindColumn(c.ColumnName);
                    if (gc < 0) continue;
                    switch (c.ColumnName.ToUpper())
                    {
                        // PCS and QTY are never taken from the lister, so quantities already typed
                        // on the row stay.
                        case "PCS":
                        case "QTY":
                            break;
                        case "RATE":
                            // The lister rate is used only when the row's rate is still 0, so a
                            // typed rate survives a new item pick.
                            if (Val(flxEntry.GetDataDisplay(row, gc)) == 0) flxEntry[row, gc] = dt.Rows[0][c];
                            break;
                        case "PER":
                            // Only the first letter is kept, upper-cased, and only when PER is
                            // blank. "pieces" gives "P", which flxEntry_AfterEdit reads to take
                            // stock from PCS.
                            if (flxEntry.GetDataDisplay(row, gc).Trim().Length == 0) flxEntry[row, gc] = Strings.Left(Convert.ToString(dt.Rows[0][c]), 1).ToUpper();
                            break;
                        default:
                            flxEntry[row, gc] = dt.Rows[0][c];
                            break;
                    }
                }
            }
            int next = MoveToNextCol(flxEntry, row, descCol);
            if (next > 0) flxEntry.Col = next;
        }

        /// <summary>
        /// Insert adds a row, Shift+Delete removes the selected ones; Escape moves from the item
        /// grid to the add/less grid and from there to the LR number.
        /// </summary>
        private void flxEntry_KeyDown(object sender, KeyEventArgs e)
        {
            // Both grids share this handler, so the sender decides which grid the row keys act on.
            C1FlexGrid flx = (C1FlexGrid)sender;
            if (e.KeyCode == Keys.Insert) InsertNewRowAtLast(flx);
            if (e.Shift && e.KeyCode == Keys.Delete) RemoveSelectedRows(flx);
            if (e.KeyCode == Keys.Escape)
            {
                // Escape leaves the item grid for the add/less grid, and leaves the add/less grid
                // for the LR number.
                if (flx == flxEntry) FLXADDLESS.Focus();
                else txtLRNo.Select();
            }
        }
        #endregion

        #region Add/less and net amount
        /// <summary>
        /// Fills an add/less row from the master entry its description names. Returns True when
        /// the row is left with nothing to work out (no such entry, or it stands on another row
        /// already; the row is cleared), False when it is filled.
        /// </summary>
        private bool GetAddLessMstEntries(int row)
        {
            // The description is read as displayed and trimmed, so the combo's upper-cased text
            // still matches the master entry.
            string desc = FLXADDLESS.GetDataDisplay(row, flxALCols.Description).Trim();
            DataRow found = null;
            foreach (DataRow m in DTBLE_ADDLESS.Rows)
                if (string.Equals(Convert.ToString(m["ALDescptn"]).Trim(), desc, StringComparison.OrdinalIgnoreCase)) { found = m; break; }
            bool duplicate = false;
            // The same description on any other row counts as a duplicate, ignoring case, so each
            // add/less entry can stand on one row only.
            for (int r = 1; r < FLXADDLESS.Rows.Count; r++)
                if (r != row && string.Equals(FLXADDLESS.GetDataDisplay(r, flxALCols.Description).Trim(), desc, StringComparison.OrdinalIgnoreCase)) duplicate = true;
            if (found == null || duplicate || desc.Length == 0)
            {
                // Every column after the serial is cleared and TransID is set to 0.
                // CalculateNETAmount then skips the row, and flxAddLess_BeforeEdit allows only the
                // description to be edited.
                for (int c = 1; c < FLXADDLESS.Cols.Count; c++) FLXADDLESS[row, c] = null;
                FLXADDLESS[row, flxALCols.TransID] = 0;
                // A blank description clears the row without any message.
                if (desc.Length > 0) Warn(duplicate ? "Add/Less description already entered." : "Referred Add/Less Description does not exist.");
                return true;
            }
            FLXADDLESS[row, flxALCols.TransID] = found["TrnasID"];
            FLXADDLESS[row, flxALCols.Description] = found["ALDescptn"];
            FLXADDLESS[row, flxALCols.Behavior] = found["ALBehavior"];
            FLXADDLESS[row, flxALCols.Expression] = found["ALFormula"];
            FLXADDLESS[row, flxALCols.SourceVal] = found["ALSourceVal"];
            FLXADDLESS[row, flxALCols.RateAmount] = found["RateAmount"];
            FLXADDLESS[row, flxALCols.Remarks] = found["ALRemark"];
            FLXADDLESS[row, flxALCols.ACTransID] = found["AcTrnasID"];
            FLXADDLESS[row, flxALCols.Kind] = found["ALOutput"];
            FLXADDLESS[row, flxALCols.CalWithBill] = found["ALCalWithBillAmt"];
            // OnAmount is reset to 0, so CalculateAddLessValue picks its base itself until the
            // user types one.
            FLXADDLESS[row, flxALCols.OnAmount] = 0;
            // The OnAmount cell is opened, by painting it white, only when the text before the
            // first ";" of the formula is ONAMOUNT. With any other base it is painted locked.
            bool onAmount = Convert.ToString(found["ALFormula"]).Split(';')[0].ToUpper() == "ONAMOUNT";
            FLXADDLESS.GetCellRange(row, flxALCols.OnAmount).StyleNew.BackColor = onAmount ? Color.White : _BCKCOLOR;
            // An entry with account posting "1" starts checked. Any other entry shows no check
            // box, and its Post cell is painted locked so the cursor steps over it.
            if (Convert.ToString(found["ALAcPosting"]) == "1")
                FLXADDLESS.SetCellCheck(row, flxALCols.PostInAC, CheckEnum.Checked);
            else
            {
                FLXADDLESS.SetCellCheck(row, flxALCols.PostInAC, CheckEnum.None);
                FLXADDLESS.GetCellRange(row, flxALCols.PostInAC).StyleNew.BackColor = _BCKCOLOR;
            }
            return false;
        }

        /// <summary>
        /// Works out one add/less row from its Expression: the text before the first ";" names the
        /// base (ONAMOUNT: the gross on row 1, else the output of the row above; AMOUNT: the gross;
        /// other text: the amount of the row above with that description). False when the base is
        /// missing; the row is then cleared.
        /// </summary>
        private bool CalculateAddLessValue(int row)
        {
            // The gross is the items total from the totals column named "Amount".
            double gross = Val(flxTotal[0, "Amount"]);
            string[] parts = Convert.ToString(FLXADDLESS[row, flxALCols.Expression]).Split(';');
            // An expression needs at least a base and one more ";" part. Otherwise the row is
            // warned about and skipped, but not cleared.
            if (parts.Length < 2)
            {
                Warn("Invalid Add/Less expression.");
                return false;
            }
            double onAmount = Val(FLXADDLESS.GetDataDisplay(row, flxALCols.OnAmount));
            // The base output of the row above, and the gross for the first row. Rows are worked
            // out from the top down, so the row above has already been updated.
            double prevOut = row > 1 ? Val(FLXADDLESS.GetDataDisplay(row - 1, flxALCols.OutPut)) : gross;
            string baseName = parts[0].ToUpper();
            string missing = "";
            if (baseName == "ONAMOUNT" || baseName == "AMOUNT")
            {
                // Both ONAMOUNT and AMOUNT need a non-zero gross, so with no item amounts the row
                // cannot be worked out.
                if (gross == 0) missing = "Valid Gross Amount";
                // When no positive OnAmount was typed, ONAMOUNT below the first row takes the
                // output of the row above, and AMOUNT takes the gross. For example, with a gross
                // of 1000 and a row-1 output of 1050, an ONAMOUNT entry on row 2 gets 1050.
                if (onAmount <= 0) onAmount = (baseName == "ONAMOUNT" && row > 1) ? prevOut : gross;
            }
            else
            {
                bool found = false;
                // Any other base names an earlier entry. The nearest row above with that
                // description supplies its Amount as the base, so FREIGHT on row 1 with an amount
                // of 50 gives a base of 50 to a "FREIGHT;…" row 3. A match that stands only below
                // does not count.
                for (int j = row - 1; j >= 1; j--)
                {
                    if (FLXADDLESS.GetDataDisplay(j, flxALCols.Description).ToUpper() == baseName)
                    {
                        found = true;
                        if (onAmount <= 0) onAmount = Val(FLXADDLESS.GetDataDisplay(j, flxALCols.ALAmount));
                        break;
                    }
                }
                if (!found) missing = baseName;
            }
            // The message names what is missing, for example "Valid Gross Amount". Clearing the
            // description, TransID and rate makes later net calculations skip the row.
            if (missing.Length > 0)
            {
                XtraMessageBox.Show("Evaluation Failed. " + missing + " required to calculate " + FLXADDLESS.GetDataDisplay(row, flxALCols.Description).ToUpper() + ".", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                FLXADDLESS[row, flxALCols.Description] = "";
                FLXADDLESS[row, flxALCols.TransID] = 0;
                FLXADDLESS[row, flxALCols.RateAmount] = 0;
                return false;
            }
            // The TDS behaviour is passed to the evaluator as a separate flag.
            bool tds = FLXADDLESS.GetDataDisplay(row, flxALCols.Behavior).ToUpper() == "TDS";
            FLXADDLESS[row, flxALCols.OnAmount] = onAmount;
            // The amount comes from the evaluator, using the rate, the chosen base, the expression
            // parts and the hidden Kind, and is stored in company decimals, for example "45.00"
            // under "0.00".
            FLXADDLESS[row, flxALCols.ALAmount] = Strings.Format(EvaluatEv.EvaluateExpression(FLXADDLESS, flxTotal, Val(FLXADDLESS.GetDataDisplay(row, flxALCols.RateAmount)), onAmount, parts, row, Convert.ToString(FLXADDLESS[row, flxALCols.Kind]), tds), COMPANY_DESIMALS_FORMAT);
            // The output base follows the default base rule but ignores a typed OnAmount: the
            // output of the row above for ONAMOUNT below the first row, and the gross otherwise.
            double outBase = (baseName == "ONAMOUNT" && row > 1) ? prevOut : gross;
            FLXADDLESS[row, flxALCols.OutPut] = Strings.Format(EvaluatEv.GetAddLessOutPut(FLXADDLESS, row, outBase, Val(FLXADDLESS.GetDataDisplay(row, flxALCols.ALAmount)), Convert.ToString(FLXADDLESS[row, flxALCols.Behavior]), Convert.ToString(FLXADDLESS[row, flxALCols.CalWithBill]), parts.Length), COMPANY_DESIMALS_FORMAT);
            return true;
        }

        /// <summary>
        /// The net: the gross of the items with each add/less row added or taken off by its
        /// behaviour; a row posted in accounts and worked with the bill changes the shown net
        /// only, not the actual net. Both are rounded to a whole amount when the pad says so.
        /// </summary>
        private bool CalculateNETAmount(bool ForceToALCalculation)
        {
            try
            {
                // Both the shown net and the actual net start from the items gross.
                double net = Val(flxTotal[0, "Amount"]);
                double actual = net;
                for (int r = 1; r < FLXADDLESS.Rows.Count; r++)
                {
                    // Rows without a master id (TransID 0) and rows that cannot be worked out add
                    // nothing. Each remaining row is recalculated here, top to bottom, before its
                    // amount is read.
                    if (Val(FLXADDLESS.GetDataDisplay(r, flxALCols.TransID)) <= 0 || !CalculateAddLessValue(r)) continue;
                    double amount = Val(FLXADDLESS.GetDataDisplay(r, flxALCols.ALAmount));
                    int sign = 0;
                    switch (FLXADDLESS.GetDataDisplay(r, flxALCols.Behavior).ToUpper())
                    {
                        // These behaviours add their amount to the net. LESS takes it off. Any
                        // other behaviour, TDS for example, is still worked out but leaves both
                        // nets unchanged.
                        case "ADD": case "VAT": case "EXCISE": case "CST": case "EXCESS": case "HEDUC": case "EDUC": case "STAX": case "INTEREST": case "IGST": case "SGST": case "CGST": case "TCS":
                            sign = 1; break;
                        case "LESS":
                            sign = -1; break;
                    }
                    net += sign * amount;
                    // A row that is both posted in accounts and worked with the bill goes into the
                    // shown net only. For example, with a gross of 1000 and CGST of 90 of that
                    // kind, the net is 1090 and the actual net is 1000.
                    if (!(FLXADDLESS.GetCellCheck(r, flxALCols.PostInAC) == CheckEnum.Checked && FLXADDLESS.GetDataDisplay(r, flxALCols.CalWithBill) == "1")) actual += sign * amount;
                }
                if (ROUNDOFF_NET_AMT)
                {
                    // Halves go away from zero, so 1030.5 becomes 1031 and -2.5 becomes -3.
                    double rounded = Math.Round(net, 0, MidpointRounding.AwayFromZero);
                    // The rounding difference is added to the actual net too, so both move
                    // together. With a net of 1030.5 and an actual net of 1000, the actual net
                    // becomes 1000.5.
                    actual += rounded - net;
                    net = rounded;
                }
                // Formatting and reading back trims the value to the company's decimals: 1030.456
                // under "0.00" becomes 1030.46.
                NET_AMOUNT = Val(net.ToString(COMPANY_DESIMALS_FORMAT));
                ACTUAL_NET_AMOUNT = Val(actual.ToString(COMPANY_DESIMALS_FORMAT));
                TXT_NET_AMT.Text = NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT);
                return true;
            }
            catch (Exception ex)
            {
                Error("CalculateNETAmount", ex);
                return false;
            }
        }

        private void flxAddLess_AfterEdit(object sender, RowColEventArgs e)
        {
            try
            {
                // With only the header row there is no row to work on.
                if (FLXADDLESS.Rows.Count <= 1) return;
                if (e.Col == flxALCols.Description)
                {
                    // When the row was filled, the net is worked out and a failure stops here.
                    // When the row was cleared, nothing is worked out and the cursor moves on.
                    if (!GetAddLessMstEntries(e.Row) && !CalculateNETAmount(false)) return;
                }
                else if (e.Col == flxALCols.RateAmount && Val(FLXADDLESS.GetDataDisplay(e.Row, e.Col)) <= 0)
                {
                    // A Rate/Amount that is not above 0 is refused, and the cursor stays on the
                    // cell.
                    Warn("Invalid Rate/Amount.");
                    return;
                }
                else if (!CalculateNETAmount(false)) return;
                // Moves the same way as the item grid: -2 to the next row's description, -1 to a
                // new row if every row is valid, a positive value within the row.
                int next = MoveToNextCol(FLXADDLESS, e.Row, e.Col);
                if (next == -2) { FLXADDLESS.Row = e.Row + 1; FLXADDLESS.Col = flxALCols.Description; }
                else if (next == -1) InsertNewRowAtLast(FLXADDLESS);
                else if (next > 0) FLXADDLESS.Col = next;
            }
            catch (Exception ex)
            {
                Error("FLX-AL_AEDT", ex);
            }
            finally
            {
                SetGrdSrNos(FLXADDLESS);
            }
        }

        private void flxAddLess_BeforeEdit(object sender, RowColEventArgs e)
        {
            // Outside Description, a cell can be edited only once a master entry has filled the
            // row and the column's own style is not the locked colour.
            if (e.Col != flxALCols.Description && (Val(FLXADDLESS.GetDataDisplay(e.Row, flxALCols.TransID)) == 0 || FLXADDLESS.Cols[e.Col].StyleDisplay.BackColor == _BCKCOLOR))
                e.Cancel = true;
        }

        private void flxAddLess_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Enter on the Post check column moves the cursor one column right, to Rate/Amount.
            if (e.KeyChar == (char)13 && FLXADDLESS.Col == flxALCols.PostInAC) FLXADDLESS.Col += 1;
        }
        #endregion

        #region Numbering and moving
        private void AutoGenerations()
        {
            // The voucher info is ";"-separated text, and its first field is used as both the
            // voucher number and the bill number.
            string[] parts = _Services.GetVoucherInfo(_MENUTYPE, _COMPANYID, _CONN).Split(';');
            // When no number comes back, the voucher, bill number, title and buttons are left as
            // they were.
            if (parts.Length > 0 && parts[0].Length > 0)
            {
                TXT_VHNO.Text = parts[0];
                TXT_BILNO.Text = parts[0];
                // Bill Tag 0 marks a new return, so SaveData writes it as new.
                TXT_BILNO.Tag = 0;
                Text = "Agency Purchase Return - Detail [ Voucher " + parts[0] + " ]";
                ManagePreNextButns();
            }
        }

        private string MoveCondition()
        {
            // For company 3, menu type 12 and supplier 45 with the box checked, this gives "CoID=3
            // AND MenuType=12 AND mnuAcTransID=45". Unchecked, the supplier part is left out.
            string cond = "CoID=" + _COMPANYID + " AND MenuType=" + _MENUTYPE;
            if (CHK_MOVE.Checked) cond += " AND mnuAcTransID=" + (int)Val(TXT_SUPPLIER.Tag);
            return cond;
        }

        private void ManagePreNextButns()
        {
            try
            {
                int vh = (int)Val(TXT_VHNO.Text);
                // Any later voucher under the filter makes the button Next. The last stored return
                // in edit mode turns it into New. A new return that is already last gets a
                // disabled Next. btnNext_Click compares the caption text, so both captions must
                // stay exactly as written.
                if (_Services.EntryExist("billmaster", MoveCondition() + " AND VoucherNo>" + vh, _CONN, false) > 0) { btnNext.Enabled = true; btnNext.Text = "&Next [Ctrl+PgUp]"; }
                else if (_EDITMODE) { btnNext.Enabled = true; btnNext.Text = "&New [Ctrl+PgUp]"; }
                else { btnNext.Enabled = false; btnNext.Text = "&Next [Ctrl+PgUp]"; }
                // Previous is enabled only when a lower voucher number exists under the same
                // filter.
                btnPrevious.Enabled = _Services.EntryExist("billmaster", MoveCondition() + " AND VoucherNo<" + vh, _CONN, false) > 0;
            }
            catch (Exception ex)
            {
                Error("ManagePreNextButns", ex);
            }
        }

        private int GetNextVoucherID(bool nextvh)
        {
            try
            {
                // Next takes the smallest voucher above the current one, and previous the largest
                // below it, from the descending order. Both use the same filter as the buttons.
                using (MySqlCommand cmd = new MySqlCommand("SELECT TrnasID FROM billmaster WHERE " + MoveCondition() + " AND VoucherNo" + (nextvh ? ">" : "<") + "@vh ORDER BY VoucherNo " + (nextvh ? "" : "DESC") + " LIMIT 1;", _CONN))
                {
                    cmd.Parameters.AddWithValue("@vh", (int)Val(TXT_VHNO.Text));
                    object id = cmd.ExecuteScalar();
                    // No row or a null gives 0, which MoveTo treats as nothing to move to.
                    return (id == null || id is DBNull) ? 0 : Convert.ToInt32(id);
                }
            }
            catch (Exception ex)
            {
                Error("GetNextVoucherID", ex);
                return 0;
            }
        }

        private void SetLastBillParty()
        {
            try
            {
                // The party shown is the supplier of the highest voucher of this company and menu
                // type, as "Name [Code]".
                using (MySqlCommand cmd = new MySqlCommand("SELECT billmaster.mnuAcTransID AS ID, CONCAT(accountmaster.AcName,' [',accountmaster.AcCode,']') AS PARTY FROM billmaster " +
                                                           "INNER JOIN accountmaster ON (accountmaster.TrnasID = billmaster.mnuAcTransID) WHERE billmaster.CoID=@co AND billmaster.MenuType=@mt ORDER BY billmaster.VoucherNo DESC LIMIT 1;", _CONN))
                {
                    cmd.Parameters.AddWithValue("@co", _COMPANYID);
                    cmd.Parameters.AddWithValue("@mt", _MENUTYPE);
                    using (MySqlDataReader rd = cmd.ExecuteReader())
                    {
                        // With no earlier return, the supplier Tag and text stay as they were.
                        if (rd.Read())
                        {
                            TXT_SUPPLIER.Tag = Convert.ToInt32(rd["ID"]);
                            TXT_SUPPLIER.Text = Convert.ToString(rd["PARTY"]);
                        }
                    }
                }
                // The party group is looked up for whatever supplier Tag now holds, even when no
                // earlier return was found.
                LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID((int)Val(TXT_SUPPLIER.Tag), _CONN);
            }
            catch (Exception ex)
            {
                Error("SetLastBillParty", ex);
            }
        }

        private void CHK_MOVE_CheckedChanged(object sender, EventArgs e)
        {
            // The supplier filter changes which vouchers count, so both buttons are worked out
            // again.
            ManagePreNextButns();
        }

        private void MoveTo(bool nextvh)
        {
            int id = GetNextVoucherID(nextvh);
            // When there is no return in that direction, nothing is released and the screen stays.
            if (id <= 0) return;
            // The reservations held under the form Tag are released before another return loads.
            // LoadBillMaster then stores a new edit-mode reservation in Tag.
            _Services.ReleaseVoucherReservation((int)Val(Tag), _DSERIAL, _CONN);
            _Services.ReleaseEditModeReserveations((int)Val(Tag), _DSERIAL, _MENUTYPE, _CONN);
            TXT_BILNO.Tag = id;
            BILL_MOVE_SELECTED_ACTION = nextvh ? "MOVE_NEXT" : "MOVE_PREVIOUS";
            PrepareToLoadBill();
        }

        private void btnNext_Click(object sender, EventArgs e)
        {
            // The caption tells which action applies: New starts a blank return, and Next moves
            // forward.
            if (btnNext.Text == "&New [Ctrl+PgUp]") PrepareToNewBill();
            else MoveTo(true);
        }

        private void btnPrevious_Click(object sender, EventArgs e)
        {
            MoveTo(false);
        }

        private void TXT_VHNO_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar != (char)13) return;
            try
            {
                // Enter looks the typed voucher number up within this company and menu type only,
                // without the supplier filter. Typing "25" loads voucher 25 if it exists, and an
                // unknown number leaves the screen as it is.
                using (MySqlCommand cmd = new MySqlCommand("SELECT TrnasID FROM billmaster WHERE CoID=@co AND MenuType=@mt AND VoucherNo=@vh LIMIT 1;", _CONN))
                {
                    cmd.Parameters.AddWithValue("@co", _COMPANYID);
                    cmd.Parameters.AddWithValue("@mt", _MENUTYPE);
                    cmd.Parameters.AddWithValue("@vh", (int)Val(TXT_VHNO.Text));
                    object id = cmd.ExecuteScalar();
                    if (id == null || id is DBNull) return;
                    TXT_BILNO.Tag = Convert.ToInt32(id);
                }
                PrepareToLoadBill();
            }
            catch (Exception ex)
            {
                Error("TXT_VHNO_KeyPress", ex);
            }
        }
        #endregion

        #region Keys
        /// <summary>
        /// Space, Enter or a letter opens the account lister seeded with the box's text (or the
        /// letter); a dot clears the account. True when an account was chosen.
        /// </summary>
        private bool PickAccount(TextEdit box, KeyPressEventArgs e, GARRETRA.Common.Enumerations.ACCOUNTTYPES kind)
        {
            // The key is upper-cased, so letters compare as codes 65 to 90, and code 46 is the
            // dot.
            int key = Strings.Asc(e.KeyChar.ToString().ToUpper());
            // A dot empties the box and sets its Tag to 0, which blocks item editing until an
            // account is picked again.
            if (key == 46) { e.Handled = true; box.Text = ""; box.Tag = 0; return false; }
            // Digits do nothing here, unlike the item column of the grid.
            if (!(key == 13 || key == 32 || (key >= 65 && key <= 90))) return false;
            // Enter on a box that already holds an account only moves on with Tab, without opening
            // the lister.
            if (key == 13 && Val(box.Tag) != 0) { SendKeys.Send("{TAB}"); return false; }
            e.Handled = true;
            using (xtraLister lister = new xtraLister(_CONN, true))
            {
                // A letter seeds the search with itself, and Enter or Space seeds it with the
                // box's current text.
                DataTable dt = lister.xShow(MdiParent, key >= 65 ? e.KeyChar.ToString() : box.Text, kind, 0, _COMPANYID, true, 0);
                // If the lister is closed without a pick, the box keeps its earlier account.
                if (dt == null || dt.Rows.Count == 0) return false;
                box.Text = Convert.ToString(dt.Rows[0]["PARTY"]);
                box.Tag = dt.Rows[0]["P_ID"];
            }
            SendKeys.Send("{TAB}");
            return true;
        }

        private void TXT_SUPPLIER_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (PickAccount(TXT_SUPPLIER, e, GARRETRA.Common.Enumerations.ACCOUNTTYPES.Suppliers))
            {
                // A picked supplier also sets the party group that the product lister uses, and
                // allows moving through this supplier's returns only.
                LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID((int)Val(TXT_SUPPLIER.Tag), _CONN);
                CHK_MOVE.Enabled = true;
            }
        }

        private void TXT_CUSTOMER_KeyPress(object sender, KeyPressEventArgs e)
        {
            PickAccount(TXT_CUSTOMER, e, GARRETRA.Common.Enumerations.ACCOUNTTYPES.Customers);
        }

        private void txtBillDate_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Shared by the bill, LR and delivery-note dates: Enter moves on as Tab does.
            if (e.KeyChar == (char)13) SendKeys.Send("{TAB}");
        }

        private void xtraPurchdetails_FormClosing(object sender, FormClosingEventArgs e)
        {
            // CloseMe releases the reservations, closes the connection and disposes the form.
            CloseMe();
        }

        private void xtraPurchdetails_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+S saves, Ctrl+PgUp and Ctrl+PgDn move only while their buttons are enabled, and
            // Ctrl+P prints. Any other modifier held with them does nothing.
            if (e.Control && !e.Shift && !e.Alt)
            {
                if (e.KeyCode == Keys.S) btnSave.PerformClick();
                else if (e.KeyCode == Keys.PageUp && btnNext.Enabled) btnNext.PerformClick();
                else if (e.KeyCode == Keys.PageDown && btnPrevious.Enabled) btnPrevious.PerformClick();
                else if (e.KeyCode == Keys.P) BTN_PRINT.PerformClick();
            }
            else if (!e.Control && !e.Shift && !e.Alt && e.KeyCode == Keys.F9)
            {
                // F9 on its own closes the form.
                btnClose.PerformClick();
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
        #endregion

        #region Load
        private static string Field(DataRow dr, string col)
        {
            // A missing column and a database null both give "", so Val of the result is 0.
            return dr.Table.Columns.Contains(col) && !(dr[col] is DBNull) ? Convert.ToString(dr[col]) : "";
        }

        private bool LoadBillMaster(int billid)
        {
            bool loaded = false;
            try
            {
                // Each returned row overwrites the fields, and any row marks the load as done.
                // With no row the result is false, and PrepareToLoadBill reports that the bill was
                // not found.
                foreach (DataRow dr in _Services.LoadBillMaster(billid, _MENUTYPE, _CONN).Tables[0].Rows)
                {
                    TXT_VHNO.Text = Field(dr, "VoucherNo");
                    TXT_SUPPLIER.Text = Field(dr, "MENU_ACNAME_CODE");
                    TXT_SUPPLIER.Tag = (int)Val(Field(dr, "mnuAcTransID"));
                    LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID((int)Val(TXT_SUPPLIER.Tag), _CONN);
                    TXT_CUSTOMER.Text = Field(dr, "ACNAME_CODE");
                    TXT_CUSTOMER.Tag = (int)Val(Field(dr, "AcTrnasID"));
                    TXT_BILNO.Text = Field(dr, "Bill");
                    TXT_BILNO.Tag = (int)Val(Field(dr, "TrnasID"));
                    // BillDate is read without a column check, so a result lacking it ends in the
                    // catch and the load fails. A null date keeps the date already on screen.
                    if (!(dr["BillDate"] is DBNull)) TXT_BIL_DT.Value = Convert.ToDateTime(dr["BillDate"]).ToString("dd/MM/yyyy");
                    if (dr.Table.Columns.Contains("chdt") && !(dr["chdt"] is DBNull)) TXT_DNOTE_DT.Value = Convert.ToDateTime(dr["chdt"]).ToString("dd/MM/yyyy");
                    // The purchase bill's text comes from challn and its id from brkchlnid, the
                    // same two columns SaveData writes.
                    TXT_PURC_BILL.Text = Field(dr, "challn");
                    TXT_PURC_BILL.Tag = (int)Val(Field(dr, "brkchlnid"));
                    txtLRNo.Text = Field(dr, "LRNumber");
                    if (dr.Table.Columns.Contains("LRDate") && !(dr["LRDate"] is DBNull)) txtLRDt.Value = Convert.ToDateTime(dr["LRDate"]).ToString("dd/MM/yyyy");
                    txtCases.Text = Field(dr, "NoOfCases");
                    txtDest.Text = Field(dr, "Destination");
                    txtRemarks.Text = Field(dr, "Remarks");
                    txtTerms.Text = Field(dr, "Terms");
                    cmbTransp.Text = Field(dr, "TrnsName");
                    TXT_DHARA.Text = Field(dr, "dhara");
                    TXT_SDAYS.Text = Field(dr, "paydays");
                    TXT_ORDER.Text = Field(dr, "OrderNo");
                    // The stored nets are trimmed to the company's decimals.
                    // LoadBillAddLessTrasactions works them out again when add/less rows exist.
                    NET_AMOUNT = Val(Val(Field(dr, "NetAmount")).ToString(COMPANY_DESIMALS_FORMAT));
                    ACTUAL_NET_AMOUNT = Val(Val(Field(dr, "ActualNetAmount")).ToString(COMPANY_DESIMALS_FORMAT));
                    TXT_NET_AMT.Text = NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT);
                    // The form Tag becomes the edit-mode reservation for this bill. CloseMe,
                    // MoveTo and PrepareToNewBill release by this Tag.
                    Tag = _Services.AddEditModeResevation((int)Val(TXT_BILNO.Tag), Environment.MachineName, _DSERIAL, _USERID, _MENUTYPE, _COMPANYID, _CONN);
                    CHK_MOVE.Enabled = true;
                    loaded = true;
                }
            }
            catch (Exception ex)
            {
                loaded = false;
                Error("LoadBillMaster", ex);
            }
            return loaded;
        }

        private bool LoadBillTransactions(int billid)
        {
            try
            {
                DataTable dt = _Services.LoadBillTransactions(billid, _CONN, "").Tables[0];
                // Old item rows are dropped first, leaving only the header.
                flxEntry.Rows.Count = 1;
                foreach (DataRow dr in dt.Rows)
                {
                    int row = flxEntry.Rows.Add().Index;
                    foreach (DataColumn dc in dt.Columns)
                    {
                        // Only data columns that map to a grid column past the serial are copied.
                        // A null is written as 0, text columns included.
                        int c = _COMNFUNC.GetEntryPadGridColumnIndex(flxEntry, dc.ColumnName);
                        if (c > 0) flxEntry[row, c] = dr[dc] is DBNull ? (object)0 : dr[dc];
                    }
                }
                SetGrdSrNos(flxEntry);
                // Formulas run again on every loaded row, so an AMOUNT formula recalculates
                // wherever the rate is above 0, and the totals are refilled.
                for (int r = 1; r < flxEntry.Rows.Count; r++) EvaluatateFormulaAndTotals(r);
                // A return stored with no items still gets one blank row to type into.
                if (flxEntry.Rows.Count == 1) InsertNewRowAtLast(flxEntry);
                return true;
            }
            catch (Exception ex)
            {
                Error("LoadBillTransactions", ex);
                return false;
            }
        }

        private bool LoadBillAddLessTrasactions(int billid)
        {
            try
            {
                DataTable dt = _Services.LoadBillAddLessTransactions(billid, _COMPANYID, _CONN).Tables[0];
                FLXADDLESS.Rows.Count = 1;
                foreach (DataRow dr in dt.Rows)
                {
                    int row = FLXADDLESS.Rows.Add().Index;
                    foreach (DataColumn dc in dt.Columns)
                    {
                        int c = _COMNFUNC.GetEntryPadGridColumnIndex(FLXADDLESS, dc.ColumnName);
                        if (c <= 0) continue;
                        // A stored Post value of "1" shows checked, "-1" shows no check box, and
                        // any other value shows unchecked.
                        if (c == flxALCols.PostInAC)
                            FLXADDLESS.SetCellCheck(row, c, Convert.ToString(dr[dc]) == "1" ? CheckEnum.Checked : Convert.ToString(dr[dc]) == "-1" ? CheckEnum.None : CheckEnum.Unchecked);
                        else
                            FLXADDLESS[row, c] = dr[dc] is DBNull ? (object)0 : dr[dc];
                    }
                }
                SetGrdSrNos(FLXADDLESS);
                // Loaded rows are worked out again, which replaces the nets read from the bill
                // master. With no rows, a blank row is added instead.
                if (FLXADDLESS.Rows.Count > 1) CalculateNETAmount(true);
                else InsertNewRowAtLast(FLXADDLESS);
                return true;
            }
            catch (Exception ex)
            {
                Error("LoadBillAddLessTrasactions", ex);
                return false;
            }
        }

        /// <summary>
        /// Loads the return whose id TXT_BILNO.Tag holds; edit mode only when master, items and
        /// add/less rows all load.
        /// </summary>
        private bool PrepareToLoadBill()
        {
            int billid = (int)Val(TXT_BILNO.Tag);
            // Edit mode is off while loading, so a failed load leaves it off.
            _EDITMODE = false;
            if (!LoadBillMaster(billid))
            {
                Warn("Bill not found !");
                return false;
            }
            // If the items or the add/less rows fail, the master fields already shown stay on
            // screen, and edit mode stays off.
            if (!LoadBillTransactions(billid) || !LoadBillAddLessTrasactions(billid)) return false;
            _EDITMODE = true;
            // The buttons are set again from the loaded voucher number, and Next may become New.
            ManagePreNextButns();
            return true;
        }

        private void PrepareToNewBill()
        {
            try
            {
                _EDITMODE = false;
                // The reservations held under the form Tag are released before the screen is
                // cleared.
                _Services.ReleaseVoucherReservation((int)Val(Tag), _DSERIAL, _CONN);
                _Services.ReleaseEditModeReserveations((int)Val(Tag), _DSERIAL, _MENUTYPE, _CONN);
                // Bill Tag 0 makes the next save insert a new return. The customer, dates,
                // destination, terms and credit days are kept.
                TXT_BILNO.Tag = 0;
                flxEntry.Rows.Count = 1;
                FLXADDLESS.Rows.Count = 1;
                flxTotal.Clear(ClearFlags.Content);
                TXT_NET_AMT.Text = 0.0.ToString(COMPANY_DESIMALS_FORMAT);
                NET_AMOUNT = 0;
                ACTUAL_NET_AMOUNT = 0;
                txtLRNo.Text = "";
                txtCases.Text = "";
                txtRemarks.Text = "";
                TXT_ORDER.Text = "";
                TXT_PURC_BILL.Text = "";
                TXT_PURC_BILL.Tag = 0;
                // With only the header rows left, the checks pass, so each grid gets one blank
                // row.
                InsertNewRowAtLast(flxEntry);
                InsertNewRowAtLast(FLXADDLESS);
                if (REPEAT_PARTY_ACCOUNT) SetLastBillParty();
                else
                {
                    TXT_SUPPLIER.Text = ""; TXT_SUPPLIER.Tag = 0; LAYOUT_ITM_SUPP.Tag = 0;
                    CHK_MOVE.Checked = false; CHK_MOVE.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                Error("PrepareToNewBill", ex);
            }
            finally
            {
                // A fresh voucher number is fetched even when clearing the screen failed.
                AutoGenerations();
            }
        }
        #endregion

        #region Save
        private double ColumnTotal(string name)
        {
            int c = FindColumn(name);
            double total = 0;
            if (c < 0) return 0;
            int desc = FindColumn("desc1");
            for (int r = 1; r < flxEntry.Rows.Count; r++)
                if (desc < 0 || flxEntry.GetDataDisplay(r, desc).Trim().Length > 0) total += Val(flxEntry.GetDataDisplay(r, c));
            return total;
        }

        private static DateTime GridDate(object value, DateTime fallback)
        {
            DateTime d;
            // A DateTime is used as it is. Text is read by the current culture's date rules, and
            // anything unreadable gives the fallback.
            if (value is DateTime) return (DateTime)value;
            return Information.IsDate(value) && DateTime.TryParse(Convert.ToString(value), out d) ? d : fallback;
        }

        /// <summary>
        /// Saves the return on the screen; an edited return is written again under its own id and
        /// voucher number. True when every table was written.
        /// </summary>
        private bool SaveData()
        {
            try
            {
                if (Val(TXT_SUPPLIER.Tag) == 0 || Val(TXT_CUSTOMER.Tag) == 0)
                {
                    Warn("Select a valid supplier and customer.");
                    return false;
                }
                if (TXT_BILNO.Text.Trim().Length == 0)
                {
                    Warn("Bill number should be provided.");
                    return false;
                }
                // MinValue stands for an unreadable bill date, and SaveData then returns false
                // with no message of its own. The validator checks the date against the company's
                // rules.
                DateTime billDate = GridDate(TXT_BIL_DT.Value, DateTime.MinValue);
                if (billDate == DateTime.MinValue || !_Validator.ValidateTrasactionDate(billDate.ToString("dd/MM/yyyy"), _COMPANYID, _CONN, 0, false, false, true)) return false;
                // The gross counts only rows with an item, so a return needs a positive total of
                // its item amounts.
                double gross = ColumnTotal("amount");
                if (gross <= 0)
                {
                    Warn("Enter the items of the return.");
                    return false;
                }
                if (!ValBillEntryRow()) return false;
                // The net is worked out again, so the values saved below match the grids.
                CalculateNETAmount(true);
                // The default cursor comes back in finally, on every path.
                Cursor = Cursors.WaitCursor;
                // A Tag above 0 writes the stored return again under its id. A Tag of 0 saves a
                // new return.
                int billid = (int)Val(TXT_BILNO.Tag);
                int vhno = (int)Val(TXT_VHNO.Text);
                int suppid = (int)Val(TXT_SUPPLIER.Tag), custid = (int)Val(TXT_CUSTOMER.Tag);
                // A blank or unreadable note date or LR date falls back to the bill date.
                DateTime noteDate = GridDate(TXT_DNOTE_DT.Value, billDate);
                DateTime lrDate = GridDate(txtLRDt.Value, billDate);
                // A stored return keeps the payment and tally marks of its billmaster row (upd,
                // tallied, slips, signrecd); its other rows are replaced by their own savers.
                string[] status = { "0", "0", "", "0" };
                // An existing row's marks are read first, and the row is then deleted before the
                // master is written again under the same id.
                if (billid > 0)
                {
                    using (MySqlCommand cmd = new MySqlCommand("SELECT upd, tallied, slips, signrecd FROM billmaster WHERE TrnasID=@id;", _CONN))
                    {
                        cmd.Parameters.AddWithValue("@id", billid);
                        using (MySqlDataReader rd = cmd.ExecuteReader())
                        {
                            // Only non-null marks replace the defaults "0", "0", "" and "0".
                            if (rd.Read())
                                for (int i = 0; i < 4; i++)
                                    if (!rd.IsDBNull(i)) status[i] = Convert.ToString(rd[i]);
                        }
                    }
                    using (MySqlCommand cmd = new MySqlCommand("DELETE FROM billmaster WHERE TrnasID=@id;", _CONN))
                    {
                        cmd.Parameters.AddWithValue("@id", billid);
                        cmd.ExecuteNonQuery();
                    }
                }
                else vhno = 0;
                // The voucher number goes in by reference, as 0 for a new return, and is read back
                // into TXT_VHNO afterwards. The due date is the bill date plus SDAYS plus DHARA
                // times the config day count: SDAYS 10, DHARA 2 and 30 days give 70 days after the
                // bill date.
                billid = _COMN_SAVER.SaveShortBillMaster(billid, ref vhno, _COMPANYID, _MENUTYPE, suppid, custid, TXT_BILNO.Text.Trim(), billDate,
                                                         cmbTransp.Text, txtLRNo.Text, lrDate, txtCases.Text, txtRemarks.Text, NET_AMOUNT, _USERID, DateTime.Now.Date, txtDest.Text, txtTerms.Text,
                                                         (int)ColumnTotal("pcs"), ColumnTotal("qty"), cmbItems.Text, gross, ACTUAL_NET_AMOUNT, TXT_DHARA.Text, (int)Val(TXT_SDAYS.Text),
                                                         billDate.AddDays(Val(TXT_SDAYS.Text) + Val(TXT_DHARA.Text) * _TOTDAYS), 0, TXT_PURC_BILL.Text, noteDate, 0, status[3], status[0], 0, billDate, _EPTID, _CONN,
                                                         ORDERNO: TXT_ORDER.Text, ORTIME: DateTime.Now.ToString("HH:mm:ss"));
                // A saver id not above 0 stops the save before any other table is written.
                if (billid <= 0) return false;
                // The screen takes the saved id and voucher number, so a later save of the same
                // screen rewrites this return.
                TXT_BILNO.Tag = billid;
                TXT_VHNO.Text = vhno.ToString();
                // The purchase-bill id and the kept tallied and slips marks are not among the
                // saver's arguments, so they are written separately onto the saved row.
                using (MySqlCommand cmd = new MySqlCommand("UPDATE billmaster SET brkchlnid=@pb, tallied=@tallied, slips=@slips WHERE TrnasID=@id;", _CONN))
                {
                    cmd.Parameters.AddWithValue("@pb", (int)Val(TXT_PURC_BILL.Tag));
                    cmd.Parameters.AddWithValue("@tallied", status[1]);
                    cmd.Parameters.AddWithValue("@slips", status[2]);
                    cmd.Parameters.AddWithValue("@id", billid);
                    cmd.ExecuteNonQuery();
                }
                // Item rows are saved under the "btrans" table with the supplier, its party group
                // and the product mode of the pad. A false result ends the save here.
                if (!_COMN_SAVER.SaveBillTransactions(billid, flxEntry, _COMPANYID, _MENUTYPE, billDate, suppid, Val(TXT_DHARA.Text), true, _PARTYWISE_ITEMS, (int)Val(LAYOUT_ITM_SUPP.Tag), _CONN, "btrans")) return false;
                // Add/less rows are saved from the grid as it stands, and a false result ends the
                // save before the ledger step.
                if (!_COMN_SAVER.SaveBillAddLessTransactions(billid, FLXADDLESS, _COMPANYID, _CONN)) return false;
                // The goods go back to the supplier: the supplier is debited, the customer credited.
                return _COMN_SAVER.SaveGARRETRAAgency(false, _MENUTYPE, vhno, billid, TXT_BILNO.Text.Trim(), suppid, custid, NET_AMOUNT, _COMPANYID, billDate,
                                                      (int)ColumnTotal("pcs"), ColumnTotal("qty"), txtRemarks.Text, _USERID, DateTime.Now.Date, _ACYEAR, _CONN, true);
            }
            catch (Exception ex)
            {
                Error("SaveData", ex);
                return false;
            }
            finally
            {
                // Restores the cursor after success, failure or an exception.
                Cursor = Cursors.Default;
            }
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            // Only a successful save clears the screen for a new return. After a failure the
            // entries stay for correction.
            if (SaveData()) PrepareToNewBill();
        }
        #endregion
    }
}
