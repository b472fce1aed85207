// The grids of the mill inward form: their settings (InitilizeGrd), the entry pad built from the
// menu's entry pad template (SetEntryPad) and the roll grids of the taka panel (SetTakaGrd), as the
// form's VB twin (071 frmTakaInward) builds them.
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;

namespace millin
{
    public partial class millinfrm
    {
        /// <summary>
        /// Shared look and behaviour for the entry, totals, add/less and misc grids: no adding,
        /// deleting, dragging, freezing, merging or sorting by the user. Editing is allowed only
        /// when editing is true. With KeyActionEnter set to None, the grid itself does nothing when
        /// Enter is pressed.
        /// </summary>
        private static void EntryGridStyle(C1FlexGrid g, bool editing)
        {
            g.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
            g.VisualStyle = VisualStyle.Office2007Blue;
            g.AllowAddNew = false;
            g.AllowDelete = false;
            g.AllowDragging = AllowDraggingEnum.None;
            g.AllowEditing = editing;
            g.AllowFreezing = AllowFreezingEnum.None;
            g.AllowMerging = AllowMergingEnum.None;
            g.AllowSorting = AllowSortingEnum.None;
            g.KeyActionEnter = KeyActionEnum.None;
        }

        /// <summary>
        /// Sets up the item list, the entry and totals grids, the add/less grid (the column indexes of
        /// flxALCols) with its totals, the misc grids and the lot-detail inward list (inwCol).
        /// True only when every grid is set up.
        /// </summary>
        private bool InitilizeGrd()
        {
            // Any exception is reported through Exceptions with the method name, and the method
            // returns false; grids set before the failure keep their new settings.
            try
            {
                flx_ItemList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
                flx_ItemList.SelectionMode = SelectionModeEnum.Row;
                flx_ItemList.ScrollBars = ScrollBars.Both;
                flx_ItemList.ShowCursor = true;
                // The item list starts with only its header row and has no row-header column
                // (Cols.Fixed is 0).
                flx_ItemList.Rows.Count = 1;
                flx_ItemList.Rows.Fixed = 1;
                flx_ItemList.Cols.Fixed = 0;

                EntryGridStyle(flx_Entry, true);
                flx_Entry.AllowResizing = AllowResizingEnum.Columns;
                flx_Entry.SelectionMode = SelectionModeEnum.ListBox;
                flx_Entry.ShowCursor = true;
                flx_Entry.ScrollOptions = ScrollFlags.ScrollByRowColumn;
                flx_Entry.Rows.Count = 1;
                flx_Entry.Rows.Fixed = 1;
                // Four columns are only a starting size; SetEntryPad later sets Cols.Count from
                // the template's rows.
                flx_Entry.Cols.Count = 4;
                flx_Entry.Cols.Fixed = 1;
                flx_Entry.Cols[0].Width = 50;

                EntryGridStyle(flx_ETotals, false);
                flx_ETotals.AllowResizing = AllowResizingEnum.None;
                flx_ETotals.ScrollBars = ScrollBars.None;
                flx_ETotals.SelectionMode = SelectionModeEnum.Row;
                flx_ETotals.Rows.Count = 1;
                flx_ETotals.Rows.Fixed = 1;
                // The totals grid takes the entry grid's column count, so column i of the totals
                // lines up under column i of the entry grid. Being disabled, it only shows values.
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count;
                flx_ETotals.Cols.Fixed = 1;
                flx_ETotals.Cols[0].Width = 50;
                flx_ETotals.Enabled = false;

                // flxALCols maps each add/less field to its column index. The names, captions and
                // widths arrays below are filled by position, so their order must follow these
                // indexes: entry 13 of names is "ALOutput" and lands in the Kind column.
                flxALCols = new AddLessCols
                {
                    SrNo = 0, Description = 1, PostInAC = 2, RateAmount = 3, OnAmount = 4, ALAmount = 5, OutPut = 6, Remarks = 7,
                    TransID = 8, ACTransID = 9, Expression = 10, Behavior = 11, CalWithBill = 12, Kind = 13, SourceVal = 14, recpay_id = 15
                };
                EntryGridStyle(flx_AddLess, true);
                flx_AddLess.AllowResizing = AllowResizingEnum.None;
                flx_AddLess.SelectionMode = SelectionModeEnum.ListBox;
                flx_AddLess.ShowCursor = true;
                flx_AddLess.ScrollOptions = ScrollFlags.ScrollByRowColumn;
                // In edit mode the grid keeps only its header row. A new bill gets one blank line,
                // numbered "01." a few steps below.
                flx_AddLess.Rows.Count = EditMode ? 1 : 2;
                flx_AddLess.Rows.Fixed = 1;
                flx_AddLess.Cols.Count = 16;
                flx_AddLess.Cols.Fixed = 1;
                // The three parallel arrays hold 16 entries each, one per column, matching
                // Cols.Count; a shorter array would leave the remaining columns unnamed.
                string[] names = { "SrNo", "Description", "PostInAccount", "RateAmount", "OnAmount", "Amount", "OutPutAmount", "Remark", "ALTransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "ALOutput", "SourceValue", "recpay_id" };
                string[] captions = { "Sr.No", "Description", "Post", "Rate/Amount", "On Amount", "Amount", "OutPut", "Remark", "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceValue", "recpay_id" };
                int[] widths = { 50, 591, 30, 90, 100, 90, 100, 100, 100, 100, 100, 100, 100, 100, 100, 100 };
                for (int c = 0; c < names.Length; c++)
                {
                    flx_AddLess.Cols[c].Name = names[c];
                    flx_AddLess.SetData(0, c, captions[c]);
                    flx_AddLess.Cols[c].Width = widths[c];
                }
                if (!EditMode) flx_AddLess.SetData(1, flxALCols.SrNo, "01.");
                // Screen widths from 800 to 999 narrow Remarks to 128; from 1024 to 1099 narrow
                // Description from 591 to 262. Other widths, such as 1000 or 1280, keep the array
                // widths.
                if (_ScreenWidth >= 800 && _ScreenWidth < 1000) flx_AddLess.Cols[flxALCols.Remarks].Width = 128;
                else if (_ScreenWidth >= 1024 && _ScreenWidth < 1100) flx_AddLess.Cols[flxALCols.Description].Width = 262;
                flx_AddLess.Cols[flxALCols.Description].DataType = typeof(string);
                flx_AddLess.Cols[flxALCols.RateAmount].DataType = typeof(double);
                flx_AddLess.Cols[flxALCols.OnAmount].DataType = typeof(double);
                flx_AddLess.Cols[flxALCols.ALAmount].DataType = typeof(double);
                flx_AddLess.Cols[flxALCols.Remarks].DataType = typeof(string);
                flx_AddLess.Cols[flxALCols.OutPut].DataType = typeof(double);
                flx_AddLess.Cols[flxALCols.TransID].DataType = typeof(int);
                flx_AddLess.Cols[flxALCols.ACTransID].DataType = typeof(int);
                // These columns hold codes and flags, so they are typed as strings rather than
                // numbers.
                foreach (int c in new[] { flxALCols.Expression, flxALCols.Behavior, flxALCols.CalWithBill, flxALCols.Kind, flxALCols.SourceVal, flxALCols.recpay_id })
                    flx_AddLess.Cols[c].DataType = typeof(string);
                // The four amount columns show the company's decimal format.
                foreach (int c in new[] { flxALCols.RateAmount, flxALCols.OnAmount, flxALCols.ALAmount, flxALCols.OutPut })
                    flx_AddLess.Cols[c].Format = COMPANY_DESIMALS_FORMAT;
                // These columns carry IDs, formula data and remarks for the form's code but are
                // not shown to the user.
                foreach (int c in new[] { flxALCols.TransID, flxALCols.ACTransID, flxALCols.Expression, flxALCols.Behavior, flxALCols.CalWithBill, flxALCols.Kind, flxALCols.SourceVal, flxALCols.Remarks, flxALCols.recpay_id })
                    flx_AddLess.Cols[c].Visible = false;

                EntryGridStyle(flx_AlTotal, false);
                flx_AlTotal.AllowResizing = AllowResizingEnum.None;
                flx_AlTotal.SelectionMode = SelectionModeEnum.Row;
                flx_AlTotal.ScrollBars = ScrollBars.None;
                flx_AlTotal.Rows.Count = 1;
                flx_AlTotal.Rows.Fixed = 1;
                // The add/less totals copy the add/less grid column by column (name, width, type,
                // format, visibility). This step must come after the add/less setup, or the totals
                // would copy unfinished settings.
                flx_AlTotal.Cols.Count = flx_AddLess.Cols.Count;
                flx_AlTotal.Cols.Fixed = 1;
                for (int c = 0; c < flx_AddLess.Cols.Count; c++)
                {
                    flx_AlTotal.Cols[c].Name = flx_AddLess.Cols[c].Name;
                    flx_AlTotal.Cols[c].Width = flx_AddLess.Cols[c].Width;
                    flx_AlTotal.Cols[c].DataType = flx_AddLess.Cols[c].DataType;
                    flx_AlTotal.Cols[c].Format = flx_AddLess.Cols[c].Format;
                    flx_AlTotal.Cols[c].Visible = flx_AddLess.Cols[c].Visible;
                }
                flx_AlTotal.Enabled = false;

                // Both misc grids get the shared style, with no resizing and no cursor.
                foreach (C1FlexGrid g in new[] { flx_Misc, flx_Misc_Defalt })
                {
                    EntryGridStyle(g, true);
                    g.AllowResizing = AllowResizingEnum.None;
                    g.ShowCursor = false;
                }
                // This writes the misc captions and then empties their values, reading the bill
                // date from txtmsk_Date.
                SetMiscInfoGrd();

                // inwCol names the 12 columns of the lot-detail list. lcaps and lwidths below are
                // filled in the same order.
                inwCol = new inwCols { srno = 0, vhno = 1, bno = 2, bdt = 3, pcs = 4, qty = 5, shrt = 6, shrt_perc = 7, rate = 8, amt = 9, eptid = 10, menutype = 11 };
                flx_lotd.Rows.Count = 1;
                flx_lotd.Rows.Fixed = 1;
                flx_lotd.Cols.Count = 12;
                flx_lotd.Cols.Fixed = 1;
                string[] lcaps = { "Sr No", "Voucher", "Bill", "Date", "Pieces", "Meters", "Short", "Short %", "Rate", "Amount", "eptid", "menutype" };
                // The eptid and menutype columns get zero width and are also hidden below.
                int[] lwidths = { 45, 50, 60, 80, 60, 70, 60, 50, 60, 88, 0, 0 };
                for (int c = 0; c < lcaps.Length; c++)
                {
                    flx_lotd.Cols[c].Caption = lcaps[c];
                    flx_lotd.Cols[c].Width = lwidths[c];
                }
                flx_lotd.Cols[inwCol.eptid].Visible = false;
                flx_lotd.Cols[inwCol.menutype].Visible = false;
                // The voucher column takes the width the other visible columns leave.
                int others = 0;
                for (int c = 0; c < flx_lotd.Cols.Count; c++)
                    if (flx_lotd.Cols[c].Visible && c != inwCol.vhno) others += flx_lotd.Cols[c].Width;
                // Hidden columns are left out of the sum. The visible columns besides Voucher add
                // to 45+60+80+60+70+60+50+60+88 = 573. A 700-wide grid then gives Voucher
                // 700-573-20 = 107; any grid narrower than 643 gets the floor of 50.
                flx_lotd.Cols[inwCol.vhno].Width = Math.Max(50, flx_lotd.Width - others - 20);
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "InitilizeGrd");
                return false;
            }
        }

        /// <summary>
        /// The misc grids as the form's code reads them: flx_Misc holds LR no./weight (column 1), LR
        /// date/freight (3), case no./cases (5) and transport/destination (7) under their captions
        /// (columns 0, 2, 4, 6, shaded); flx_Misc_Defalt column 1 holds broker, haste, dhara, pay days,
        /// party and remarks in rows 0 to 5.
        /// </summary>
        private void SetMiscInfoGrd()
        {
            // There are no fixed rows or columns: captions sit in even columns and values in the
            // odd column to their right.
            flx_Misc.Rows.Count = 2;
            flx_Misc.Rows.Fixed = 0;
            flx_Misc.Cols.Count = 8;
            flx_Misc.Cols.Fixed = 0;
            string[,] caps = { { "LR No.", "LR Date", "Case No.", "Transport" }, { "Weight", "Freight", "Cases", "Destination" } };
            for (int c = 0; c < 4; c++)
            {
                // c*2 walks the caption columns 0, 2, 4 and 6. Each one is shaded, and both rows
                // get their caption from caps[r, c].
                flx_Misc.Cols[c * 2].StyleNew.BackColor = _bckColor;
                for (int r = 0; r < 2; r++) flx_Misc[r, c * 2] = caps[r, c];
            }
            // The defaults grid has six rows: the caption is in column 0 (shaded), the value in
            // column 1.
            flx_Misc_Defalt.Rows.Count = 6;
            flx_Misc_Defalt.Rows.Fixed = 0;
            flx_Misc_Defalt.Cols.Count = 2;
            flx_Misc_Defalt.Cols.Fixed = 0;
            flx_Misc_Defalt.Cols[0].StyleNew.BackColor = _bckColor;
            string[] names = { "Broker", "Haste", "Dhara", "Pay Days", "Party", "Remarks" };
            for (int r = 0; r < names.Length; r++) flx_Misc_Defalt[r, 0] = names[r];
            ClearMiscInfo();
        }

        /// <summary>Empties the misc values for a new bill (the LR date is the bill date).</summary>
        private void ClearMiscInfo()
        {
            // Only the value cells (odd columns 1, 3, 5 and 7 in both rows) are cleared; the
            // captions stay.
            for (int r = 0; r < 2; r++)
                for (int c = 1; c < 8; c += 2) flx_Misc[r, c] = "";
            // The mask text is checked with its slashes removed and trimmed. An unfilled mask such
            // as "  /  /    " becomes empty, so the LR date falls back to today's date in
            // dd/MM/yyyy.
            flx_Misc[0, 3] = string.IsNullOrEmpty(txtmsk_Date.Text.Replace("/", "").Trim()) ? DateTime.Today.ToString("dd/MM/yyyy") : txtmsk_Date.Text;
            // Rows 2 and 3 (Dhara and Pay Days) start at 0; the other rows start empty.
            object[] values = { "", "", 0, 0, "", "" };
            for (int r = 0; r < values.Length; r++) flx_Misc_Defalt[r, 1] = values[r];
        }

        /// <summary>
        /// Appends one hidden column to both the entry grid and its totals, so the two stay
        /// index-aligned. When SearchColumns(name) is true, nothing is added. A null type leaves
        /// the data type unchanged, and a null userData leaves UserData unset. total goes into the
        /// totals row.
        /// </summary>
        private void AddHiddenEntryColumn(string name, string caption, Type type, object total, string userData)
        {
            if (SearchColumns(name)) return;
            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1;
            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1;
            int i = flx_Entry.Cols.Count - 1;
            flx_Entry[0, i] = caption;
            flx_Entry.Cols[i].Name = name;
            flx_Entry.Cols[i].Visible = false;
            if (type != null) flx_Entry.Cols[i].DataType = type;
            if (userData != null) flx_Entry.Cols[i].UserData = userData;
            flx_ETotals[0, i] = total;
            flx_ETotals.Cols[i].Name = name;
            flx_ETotals.Cols[i].Visible = false;
        }

        /// <summary>
        /// Builds the entry grid from the entry pad template EPadTemplateID: its options (despatch
        /// details, single-account posting, auto casting, repeat party, round-off, mill write-off,
        /// account posting) and one column per template row (caption, field, type, width; non-editable
        /// ones shaded), then the hidden columns the lines carry. False when the template is missing
        /// or has no columns.
        /// </summary>
        private bool SetEntryPad(int EPadTemplateID)
        {
            // The template's master rows give the entry pad's options. With no rows, the user is
            // warned and the grids are left as they were.
            DataTable master = Services.GetEPTMasterEntries(EPadTemplateID, conn);
            if (master.Rows.Count == 0)
            {
                MessageBox.Show("Entry Pad Template reference does not exist." + Environment.NewLine + "The EPT has been removed or Invalid." + Environment.NewLine + "Set an EPT for this Menu from Menu Point.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }
            // Each row overwrites the flags, so if there are several rows, the last one decides.
            foreach (DataRow row in master.Rows)
            {
                // Each option is true only when its stored value reads exactly "1".
                ALLOW_DESPATCH_DETAILS = S(row["desp"]) == "1";
                SINGLE_ACCOUNT_POSTING = S(row["singlePost"]) == "1";
                ACCOUNT_AUTO_CASTING = S(row["autocating"]) == "1";
                REPEAT_PARTY_ACCOUNT = S(row["rep_party_ac"]) == "1";
                ROUNDOFF_NET_AMT = S(row["rndoff_net"]) == "1";
                // Nature is upper-cased and trimmed before the comparison, so "Mill Writeoff "
                // also marks a mill write-off entry.
                MILL_WRITE_OFF_ENTRY = S(row["Nature"]).ToUpper().Trim() == "MILL WRITEOFF";
                AC_POSTING = validator.get_AccountPostingMode(row, _mnuType);
            }
            DataSet ds = Services.GetEPTemplateData(EPadTemplateID, conn);
            DataTable cols = ds.Tables[0];
            // Tables[0] holds one row per entry column. An empty table stops the build before any
            // column is changed.
            if (cols.Rows.Count == 0)
            {
                MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }
            try
            {
                // i walks the entry columns. Index 0 is Sr.No, so template row k fills column k+1.
                int i = 0;
                // Index 0 is kept for Sr.No, so 6 template rows give 7 columns.
                flx_Entry.Cols.Count = cols.Rows.Count + 1;
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count;
                flx_Entry[0, i] = "Sr.No";
                flx_Entry.Cols[i].Name = "SrNo";
                flx_ETotals[0, i] = "";
                flx_ETotals.Cols[i].Name = "SrNo";
                i++;
                foreach (DataRow r in cols.Rows)
                {
                    // Non-editable columns are marked only by this shading. The item-editor check
                    // further down compares against the same _bckColor.
                    if (S(r["Editable"]) == "0")
                    {
                        flx_Entry.Cols[i].StyleNew.BackColor = _bckColor;
                        flx_Entry.Cols[i].StyleNew.ForeColor = Color.Black;
                    }
                    // Captions are converted to proper case, so "ITEM NAME" shows as "Item Name".
                    flx_Entry[0, i] = Strings.StrConv(S(r["ColText"]), VbStrConv.ProperCase);
                    flx_Entry.Cols[i].Name = S(r["ColDBField"]);
                    flx_ETotals.Cols[i].Name = S(r["ColDBField"]);
                    // The column type and decimals come from the template row. The totals column
                    // then copies the resulting type and format so sums display alike.
                    SetGrdColDataType(flx_Entry, i, S(r["ColDataType"]), (int)V(r["decimals"]));
                    flx_ETotals.Cols[i].DataType = flx_Entry.Cols[i].DataType;
                    flx_ETotals.Cols[i].Format = flx_Entry.Cols[i].Format;
                    // TrnasID|Editable|ShowSum|ColFormula|ShowInBill, read by position.
                    flx_Entry.Cols[i].UserData = S(r["TrnasID"]) + "|" + S(r["Editable"]) + "|" + S(r["ShowSum"]) + "|" + S(r["ColFormula"]) + "|" + S(r["ShowInBill"]);
                    // ColWidth_800 applies to screens 800 to 999 wide; every other width uses
                    // ColWidth_Other. The same width is given to the totals column.
                    int width = (int)V(_ScreenWidth >= 800 && _ScreenWidth < 1000 ? r["ColWidth_800"] : r["ColWidth_Other"]);
                    flx_Entry.Cols[i].Width = width;
                    flx_ETotals.Cols[i].Width = width;
                    i++;
                }
                // After the loop, i equals the old column count, so growing both grids by one
                // makes column i the new ItemCode column.
                flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1;
                flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1;
                flx_Entry[0, i] = "ItmCode";
                flx_Entry.Cols[i].Name = "ItemCode";
                flx_Entry.Cols[i].Visible = false;
                flx_ETotals[0, i] = "";
                flx_ETotals.Cols[i].Name = "ItemCode";
                flx_ETotals.Cols[i].Visible = false;
                // Each call grows both grids by one unless the template already supplied that
                // name. These hidden columns hold the VAT, rate, roll, bill, conversion, lot and
                // short values a line carries.
                AddHiddenEntryColumn("RateIncVat", "INC. VAT", typeof(bool), "", null);
                AddHiddenEntryColumn("VATPercentage", "VAT%", typeof(double), "", null);
                AddHiddenEntryColumn("AcItemRate", "ACTUL RATE", typeof(double), "", null);
                // uid's UserData uses the same five-field layout as the template columns: TrnasID
                // 0, not editable, no sum, no formula, ShowInBill 1.
                AddHiddenEntryColumn("uid", "uid", typeof(string), "", "0|0|0||1");
                AddHiddenEntryColumn("TAKA", "TAKA", null, "0", null);
                AddHiddenEntryColumn("PUR_BILL_ID", "PUR_BILL_ID", null, "0", null);
                AddHiddenEntryColumn("OUT_BILL_ID", "OUT_BILL_ID", null, "0", null);
                AddHiddenEntryColumn("CONPCS", "CONPCS", null, "0", null);
                AddHiddenEntryColumn("CONQTY", "CONQTY", null, "0", null);
                AddHiddenEntryColumn("lotno", "LOTNO", typeof(string), "", null);
                AddHiddenEntryColumn("SHORT", "SHORT", null, "0", null);
                AddHiddenEntryColumn("SHRT_PER", "SHRT_PER", null, "0", null);
                // The item editor is attached to desc1 unless the template made it non-editable.
                if (SearchColumns("desc1") && flx_Entry.Cols["desc1"].Style.BackColor != _bckColor)
                    flx_Entry.Cols["desc1"].Editor = txt_GrdEditor;
                // A new entry starts with one numbered row holding taka 1.
                if (!EditMode)
                {
                    // InitilizeGrd leaves only the header row, so the added row is row 1.
                    flx_Entry.Rows.Add();
                    flx_Entry[1, "SrNo"] = "01.";
                    flx_Entry[1, "TAKA"] = 1;
                }
                // The roll grid copies the entry grid's columns, so this call must come after
                // every entry column has been added.
                SetTakaGrd();
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetEntryPad");
                return false;
            }
            finally
            {
                // The template DataSet is disposed once the grid is built or the build has failed.
                ds.Dispose();
            }
        }

        /// <summary>
        /// The roll grid takes the entry grid's columns (a Select column after Sr.No) and the roll
        /// values a received roll carries; its totals row and TAKA_TABLE (the rolls kept for the
        /// bill) follow the same columns. The lot list (flx_lots) gets its columns too.
        /// </summary>
        private void SetTakaGrd()
        {
            try
            {
                // The roll grid is rebuilt from nothing each time, so a second call does not stack
                // columns.
                flx_taka_Entry.Rows.Count = 1;
                flx_taka_Entry.Rows.Fixed = 1;
                flx_taka_Entry.Cols.Count = 0;
                // Each entry column is copied in order, and a Select column is inserted right
                // after Sr.No. From then on, roll index = entry index + 1; for example, entry
                // column 3 becomes roll column 4.
                for (int c = 0; c < flx_Entry.Cols.Count; c++)
                {
                    int n = flx_taka_Entry.Cols.Add().Index;
                    flx_taka_Entry.Cols[n].Name = flx_Entry.Cols[c].Name;
                    flx_taka_Entry.Cols[n].DataType = flx_Entry.Cols[c].DataType;
                    flx_taka_Entry.Cols[n].Format = flx_Entry.Cols[c].Format;
                    flx_taka_Entry.Cols[n].Width = flx_Entry.Cols[c].Width;
                    flx_taka_Entry.Cols[n].Visible = flx_Entry.Cols[c].Visible;
                    flx_taka_Entry[0, n] = flx_Entry[0, c];
                    if (c == 0)
                    {
                        n = flx_taka_Entry.Cols.Add().Index;
                        flx_taka_Entry.Cols[n].Name = "SEL";
                        flx_taka_Entry.Cols[n].DataType = typeof(bool);
                        flx_taka_Entry.Cols[n].Width = 45;
                        flx_taka_Entry[0, n] = "Select";
                    }
                }
                // Extra roll columns are added by name, and only when the roll grid does not
                // already have one with that name.
                foreach (string extra in new[] { "lotno", "desc1", "pcs", "qty", "dpcs", "dqty", "CONPCS", "CONQTY", "SHORT", "SHRT_PER", "ITEMCODE", "RATE", "ACITEMRATE", "uid", "PUR_BILL_ID", "OUT_BILL_ID", "jchallan", "TAKA", "TP_DESC", "desg_type", "party_ch" })
                {
                    if (flx_taka_Entry.Cols.IndexOf(extra) >= 0) continue;
                    // TP_DESC, desg_type and party_ch are added only when the entry grid has them.
                    if ((extra == "TP_DESC" || extra == "desg_type" || extra == "party_ch") && !SearchColumns(extra)) continue;
                    int n = flx_taka_Entry.Cols.Add().Index;
                    flx_taka_Entry.Cols[n].Name = extra;
                    string up = extra.ToUpper();
                    // A newly added extra is visible only for CONQTY, CONPCS, SHORT or SHRT_PER.
                    // Its header is the upper-cased name.
                    flx_taka_Entry.Cols[n].Visible = up == "CONQTY" || up == "CONPCS" || up == "SHORT" || up == "SHRT_PER";
                    flx_taka_Entry[0, n] = up;
                }
                // Column 0 (Sr.No) becomes fixed only after all columns exist.
                flx_taka_Entry.Cols.Fixed = 1;
                // The roll totals are one plain row whose columns mirror the roll grid's names,
                // widths and visibility.
                flx_taka_total.Rows.Count = 1;
                flx_taka_total.Rows.Fixed = 0;
                flx_taka_total.Cols.Count = flx_taka_Entry.Cols.Count;
                flx_taka_total.Cols.Fixed = 1;
                for (int c = 0; c < flx_taka_Entry.Cols.Count; c++)
                {
                    flx_taka_total.Cols[c].Name = flx_taka_Entry.Cols[c].Name;
                    flx_taka_total.Cols[c].Width = flx_taka_Entry.Cols[c].Width;
                    flx_taka_total.Cols[c].Visible = flx_taka_Entry.Cols[c].Visible;
                }
                // TAKA_TABLE is replaced on each call. It gets one string column per roll-grid
                // column after Sr.No, Select included, and a name already present is skipped.
                TAKA_TABLE = new DataTable();
                for (int c = 1; c < flx_taka_Entry.Cols.Count; c++)
                    if (!TAKA_TABLE.Columns.Contains(flx_taka_Entry.Cols[c].Name)) TAKA_TABLE.Columns.Add(flx_taka_Entry.Cols[c].Name, typeof(string));
                // fLOT names the lot list's ten columns. caps below must follow the same order.
                fLOT = new flxLOT { SrNo = 0, SEL = 1, LOT = 2, Voucher = 3, Challan = 4, chDate = 5, Quality = 6, Mill = 7, outbillid = 8, TAKAROW = 9 };
                flx_lots.Rows.Count = 1;
                flx_lots.Rows.Fixed = 1;
                flx_lots.Cols.Count = 10;
                flx_lots.Cols.Fixed = 1;
                string[] caps = { "Sr.", "Select", "LOT", "Voucher", "Challan", "Date", "Quality", "Mill", "outbillid", "takarow" };
                for (int c = 0; c < caps.Length; c++) flx_lots[0, c] = caps[c];
                flx_lots.Cols[fLOT.SEL].DataType = typeof(bool);
                flx_lots.Cols[fLOT.outbillid].Visible = false;
                flx_lots.Cols[fLOT.TAKAROW].Visible = false;
            }
            catch (Exception ex)
            {
                // Errors are only reported here; SetEntryPad still returns true after this call.
                Exceptions(ex.Message, "SetTakaGrd");
            }
        }
    }
}
