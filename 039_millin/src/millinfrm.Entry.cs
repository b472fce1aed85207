// The entry grid, the item list, the add/less grid and the misc grids of the mill inward form: their
// handlers, row handling and the lists they pick from, as the form's VB twin (071 frmTakaInward)
// has them.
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
        #region Entry grid
        /// <summary>
        /// Handles the entry grid's keys. Escape on an empty description column tabs on, the Apps
        /// key enables the grid's context-menu items, Insert adds a row at the end (Shift+Insert
        /// tries to insert at the current row, which this grid refuses), Shift+Delete removes the
        /// selected rows, Ctrl+F shows the formula of the current column, and F9 opens the rolls of
        /// the current row. Any exception is reported through Exceptions with the tag "fEntry #
        /// KDn" rather than thrown.
        /// </summary>
        private void flx_Entry_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                switch (e.KeyCode)
                {
                    case Keys.Escape:
                        // Escape on an empty description moves on.
                        if (SearchColumns("desc1") && flx_Entry.Col == flx_Entry.Cols["desc1"].Index && S(flx_Entry[flx_Entry.Row, "desc1"]) == "")
                            SendKeys.Send("{TAB}");
                        break;
                    case Keys.Apps:
                        SetContextMenu(true);
                        break;
                    case Keys.Insert:
                        if (e.Shift) InsertNewRowAtHere(flx_Entry, flx_Entry.Row); else InsertNewRowAtLast(flx_Entry);
                        break;
                    case Keys.Delete:
                        if (e.Shift) RemoveSelectedRows(flx_Entry);
                        break;
                    case Keys.F:
                        if (e.Control)
                        {
                            // The engine is disposed as soon as the formula has been shown; it is
                            // created anew on each Ctrl+F.
                            using (var engine = new EPTEngineEv.EPTEngneEvx())
                                engine.ShowColumnFormula(flx_Entry, flx_Entry.Col);
                        }
                        break;
                    case Keys.F9:
                        // The rolls of the current row's taka and lot.
                        if (flx_Entry.Row > 0)
                        {
                            // Marking the key handled before opening the rolls keeps the grid from
                            // acting on F9 itself. The TAKA value is cut to a whole number, so a
                            // display of 12 passes 12, and the lot number goes as its display
                            // text.
                            e.Handled = true;
                            ShowTakaEntry(true, 0, (int)V(flx_Entry.GetDataDisplay(flx_Entry.Row, "TAKA")), flx_Entry.GetDataDisplay(flx_Entry.Row, "lotno"));
                        }
                        break;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "fEntry # KDn");
            }
        }

        /// <summary>Enter on a cell starts editing it; the rolls of the row open with F9 (KeyDown).</summary>
        private void flx_Entry_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Character 13 is Enter. Row 0 is skipped, so Enter there starts no edit.
            if (e.KeyChar == (char)13 && flx_Entry.Row > 0) flx_Entry.StartEditing(flx_Entry.Row, flx_Entry.Col);
        }

        /// <summary>Shaded (non-editable) cells of the entry grid can't be edited.</summary>
        private void flx_Entry_BeforeEdit(object sender, RowColEventArgs e)
        {
            // Rows below 1 are never cancelled here.
            if (e.Row < 1) return;
            // The test is on the column's display style, so a whole column shaded with _bckColor
            // is read-only on every row.
            if (flx_Entry.Cols[e.Col].StyleDisplay.BackColor == _bckColor) e.Cancel = true;
        }

        /// <summary>An edited cell works out the row's formulas, the totals and the net amount, then moves on.</summary>
        private void flx_Entry_AfterEdit(object sender, RowColEventArgs e)
        {
            // Row 0 edits do nothing: no formulas, no totals, no move.
            if (e.Row < 1) return;
            // Formulas and totals come first, because the net amount read next depends on the new
            // totals.
            EvaluatateFormulaAndTotals(e.Row, flx_Entry);
            CalculateNETAmount(false);
            // The value of FindNextEditableCol picks the move: -2 adds a row at the end, -1 goes
            // to column 1 of the next row, and anything else is the column to go to.
            int mCol = FindNextEditableCol(flx_Entry, e.Row, e.Col);
            if (mCol == -2)
                InsertNewRowAtLast(flx_Entry);
            else if (mCol == -1)
            {
                // On the last row the row stays as it is and only the column goes back to 1; no
                // row is added here.
                if (e.Row < flx_Entry.Rows.Count - 1) flx_Entry.Row = e.Row + 1;
                flx_Entry.Col = 1;
            }
            else
                flx_Entry.Col = mCol;
        }

        private void flx_Entry_Enter(object sender, EventArgs e)
        {
            // Entering the grid puts the cursor in the lot number column, but only when it exists
            // and there is at least one data row.
            if (flx_Entry.Rows.Count > 1 && SearchColumns("lotno")) flx_Entry.Col = flx_Entry.Cols["lotno"].Index;
        }

        private void flx_Entry_StartEdit(object sender, RowColEventArgs e)
        {
            // The cell being edited is shown in bold red Tahoma 8; flx_Entry_LeaveEdit puts it
            // back to regular black when editing ends.
            CellStyle mStyle = flx_Entry.Styles.Add("Red");
            mStyle.ForeColor = Color.Red;
            mStyle.Font = new Font("Tahoma", 8, FontStyle.Bold);
            flx_Entry.SetCellStyle(e.Row, e.Col, mStyle);
        }

        private void flx_Entry_LeaveEdit(object sender, RowColEventArgs e)
        {
            // This undoes the red style set by flx_Entry_StartEdit on the same cell.
            CellStyle mStyle = flx_Entry.Styles.Add("Black");
            mStyle.ForeColor = Color.Black;
            mStyle.Font = new Font("Tahoma", 8, FontStyle.Regular);
            flx_Entry.SetCellStyle(e.Row, e.Col, mStyle);
        }

        /// <summary>
        /// Sets which context-menu items can be used before the menu shows. True means the entry
        /// grid's menu, false the add/less grid's. Insert-at-last is always on; the other items
        /// need at least one data row, and removal also needs a selection. The grid is focused so
        /// the menu acts on it.
        /// </summary>
        private void SetContextMenu(bool EntryPad)
        {
            if (EntryPad)
            {
                InsertRowAtLastToolStripMenuItem.Enabled = true;
                InsertRowAthereToolStripMenuItem.Enabled = flx_Entry.Rows.Count > 1;
                RemoveCurrentRowToolStripMenuItem.Enabled = flx_Entry.Rows.Count > 1 && flx_Entry.Rows.Selected.Count > 0;
                flx_Entry.Focus();
            }
            else
            {
                mitm_InsertLast.Enabled = true;
                mitm_Inserthere.Enabled = flx_AddLess.Rows.Count > 1;
                RecalculateWithDefaultvaluesToolStripMenuItem.Enabled = flx_AddLess.Rows.Count > 1;
                mitm_Removerow.Enabled = flx_AddLess.Rows.Count > 1 && flx_AddLess.Rows.Selected.Count > 0;
                flx_AddLess.Focus();
            }
        }

        /// <summary>
        /// A new row at the end, once the rows above hold something: an entry row takes the next taka
        /// number, an add/less row starts with no account entry (recpay_id 0).
        /// </summary>
        private void InsertNewRowAtLast(C1FlexGrid flx)
        {
            try
            {
                // A new row is refused while the current rows fail ValidateRow. An empty grid
                // (header only) skips the check.
                if (flx.Rows.Count > 1 && !ValidateRow(flx)) return;
                Cursor = Cursors.WaitCursor;
                // The added row becomes the current row, so the writes below fill it.
                flx.Row = flx.Rows.Add().Index;
                if (flx == flx_AddLess)
                    flx[flx.Row, flxALCols.recpay_id] = 0;
                else if (flx == flx_Entry && FindColumn("TAKA") >= 0)
                    flx[flx.Row, "TAKA"] = flx.Row > 1 ? V(flx[flx.Row - 1, "TAKA"]) + 1 : flx.Row;
                // The cursor starts in column 1 of the new row.
                flx.Col = 1;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "InsertNewRowAtLast");
            }
            finally
            {
                // Serial numbers are renumbered in finally, so they stay right even after a failed
                // add.
                SetGrdSrNos(flx);
                Cursor = Cursors.Default;
            }
        }

        /// <summary>Rows are inserted in between only in the add/less grid; entry rows keep their taka order.</summary>
        private void InsertNewRowAtHere(C1FlexGrid flx, int mRow)
        {
            try
            {
                // Only the add/less grid allows inserting between rows; for the entry grid a
                // message says the option is not available.
                if (flx == flx_AddLess)
                {
                    // Row 0 can't take an insert; the message there points to Insert or the
                    // context menu instead.
                    if (mRow >= 1)
                    {
                        if (!ValidateRow(flx)) return;
                        // Rows.Insert puts the new row at mRow and pushes the old row down one;
                        // the new row starts with no account entry, recpay_id 0.
                        flx.Row = flx.Rows.Insert(mRow).Index;
                        flx[flx.Row, flxALCols.recpay_id] = 0;
                        flx.Col = 1;
                    }
                    else
                        MessageBox.Show("Insert a row by using Insert Key or Right Click here and click on 'Insert Row at Last' option.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                else
                    MessageBox.Show("This option is not available in Mill Inward.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "InsertNewRowAtHere");
            }
            finally
            {
                SetGrdSrNos(flx);
            }
        }

        /// <summary>
        /// Removes the selected rows after a confirmation; entry rows take their kept rolls with them.
        /// The totals and the net amount are worked out again.
        /// </summary>
        private void RemoveSelectedRows(C1FlexGrid flx)
        {
            try
            {
                // With no data rows nothing is asked or removed, but finally still runs and redoes
                // the totals.
                if (flx.Rows.Count <= 1) return;
                // No is the default button, so a stray Enter keeps the rows. Declining returns
                // through finally, which renumbers and recalculates anyway.
                if (MessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.MyProject.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes) return;
                Cursor = Cursors.WaitCursor;
                // Painting stays off while rows go, so the grid is drawn once at the end.
                flx.Redraw = false;
                var rows = new System.Collections.Generic.List<int>();
                foreach (Row r in flx.Rows.Selected) rows.Add(r.Index);
                // With no selection the current row is removed, as long as it is a data row.
                if (rows.Count == 0 && flx.Row > 0) rows.Add(flx.Row);
                rows.Sort();
                // Rows go from the highest index down, so the indexes still waiting stay valid.
                // With rows 2 and 5 selected, 5 goes first and 2 is still row 2.
                for (int i = rows.Count - 1; i >= 0; i--)
                {
                    // An entry row's rolls are dropped by its taka number before the row itself is
                    // removed, while the number can still be read.
                    if (flx == flx_Entry) RemoveTakaEntries((int)V(flx.GetDataDisplay(rows[i], "TAKA")));
                    flx.Rows.Remove(rows[i]);
                }
                flx.Redraw = true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "RemoveSelectedRows");
            }
            finally
            {
                SetGrdSrNos(flx);
                Cursor = Cursors.Default;
                // Totals are worked out from every remaining entry row, whichever grid lost rows.
                if (flx_Entry.Rows.Count > 1)
                {
                    for (int i = 1; i < flx_Entry.Rows.Count; i++) EvaluatateFormulaAndTotals(i, flx_Entry);
                    CalculateNETAmount(true);
                }
                else
                {
                    // With no entry rows left, the totals row is blanked and both net amounts are
                    // set to zero.
                    for (int i = 0; i < flx_ETotals.Cols.Count; i++) flx_ETotals[0, i] = "";
                    NET_AMOUNT = 0;
                    ACTUAL_NET_AMOUNT = 0;
                    lbl_NetAmount.Text = "Amount : 0.00";
                }
            }
        }
        #endregion

        #region Item list
        /// <summary>
        /// Shows or hides the item list panel. When shown, its height is half the entry grid's and
        /// it sits just under the current cell. Its place adds the cell's offset to the grid's and
        /// the group box's, and its left edge lines up with the desc1 column (or the grid's left
        /// edge without one).
        /// </summary>
        private void ShowItemLister(bool mShow)
        {
            try
            {
                if (mShow)
                {
                    pnl_ItemList.Height = flx_Entry.Height / 2;
                    Rectangle cell = flx_Entry.GetCellRect(flx_Entry.Row, flx_Entry.Col);
                    pnl_ItemList.Top = cell.Top + flx_Entry.Top + gpBx_Entry.Top + cell.Height;
                    pnl_ItemList.Left = (SearchColumns("desc1") ? flx_Entry.Cols["desc1"].Left : 0) + flx_Entry.Left + gpBx_Entry.Left;
                    pnl_ItemList.Visible = true;
                    pnl_ItemList.BringToFront();
                }
                else
                {
                    pnl_ItemList.Visible = false;
                    // SendToBack keeps the hidden panel from covering the grid.
                    pnl_ItemList.SendToBack();
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ShowItemLister");
            }
        }

        /// <summary>
        /// The description editor searches the item list as it is typed (by name, or by code after a
        /// comma); a character that finds nothing is taken back.
        /// </summary>
        private void txt_GrdEditor_TextChanged(object sender, EventArgs e)
        {
            string text = txt_GrdEditor.Text.Trim();
            // An empty or blank editor searches nothing and leaves the list as it is.
            if (text.Length == 0) return;
            if (!flx_ItemList.Visible) ShowItemLister(true);
            // A leading comma switches the search to the Code column; the commas are stripped from
            // the text searched.
            bool byCode = text.StartsWith(",");
            int col = byCode ? FindItemListColumn("Code") : FindItemListColumn("ItemName");
            // Without the needed column in the list the typing is not checked at all.
            if (col < 0) return;
            // The search starts at row 1, ignores case, accepts partial matches and does not wrap.
            // A name search uses the editor text untrimmed.
            int found = flx_ItemList.FindRow(byCode ? text.Replace(",", "") : txt_GrdEditor.Text, 1, col, false, false, false);
            if (found < 0)
            {
                // Dropping the last character fires TextChanged again, so the shorter text is
                // searched once more. Typing "SILZ" when only "SIL" matches leaves "SIL".
                txt_GrdEditor.Text = Strings.Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1);
                txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length;
            }
            else
            {
                // Making the found row both current and top scrolls it into view.
                flx_ItemList.Row = found;
                flx_ItemList.TopRow = found;
            }
        }

        /// <summary>
        /// Finds a list column by name, ignoring case. It returns -1 when the column is absent.
        /// </summary>
        private int FindItemListColumn(string name)
        {
            for (int c = 0; c < flx_ItemList.Cols.Count; c++)
                if (string.Compare(flx_ItemList.Cols[c].Name, name, true) == 0) return c;
            return -1;
        }

        private void txt_GrdEditor_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    // Up and Down move the list's selection while typing goes on in the editor.
                    // They stop at row 1 and at the last row, and the editor's caret does not
                    // move.
                    e.Handled = true;
                    if (flx_ItemList.Row > 1) flx_ItemList.Row -= 1;
                    break;
                case Keys.Down:
                    e.Handled = true;
                    if (flx_ItemList.Row < flx_ItemList.Rows.Count - 1) flx_ItemList.Row += 1;
                    break;
                case Keys.Enter:
                    if (flx_ItemList.Row > 0)
                    {
                        // Enter picks the highlighted item when something is typed or the list is
                        // open. Otherwise it only opens the list and swallows the key.
                        if (txt_GrdEditor.Text.Trim().Length > 0 || flx_ItemList.Visible)
                            SelectItem();
                        else
                        {
                            e.Handled = true;
                            ShowItemLister(true);
                        }
                    }
                    break;
                case Keys.Escape:
                    // Escape closes the list and leaves the typed text as it is.
                    ShowItemLister(false);
                    break;
            }
        }

        /// <summary>Puts the item picked in the list on the entry row: name, code, description and rate.</summary>
        private void SelectItem()
        {
            try
            {
                // Nothing is done unless a data row of the list is highlighted.
                if (flx_ItemList.Rows.Count < 1 || flx_ItemList.Row < 1) return;
                int r = flx_ItemList.Row;
                // Only columns that exist in the entry grid are filled, matched by upper-case
                // name; list values are read by their column names.
                for (int i = 0; i < flx_Entry.Cols.Count; i++)
                {
                    switch (flx_Entry.Cols[i].Name.ToUpper())
                    {
                        case "DESC1":
                            // The editor text is set as well as the cell, so ending the edit
                            // doesn't overwrite the chosen name with partial typing.
                            txt_GrdEditor.Text = S(flx_ItemList[r, "ItemName"]);
                            flx_Entry[flx_Entry.Row, "desc1"] = flx_ItemList[r, "ItemName"];
                            break;
                        case "ITEMCODE":
                            flx_Entry[flx_Entry.Row, "ItemCode"] = flx_ItemList[r, "TrnasID"];
                            break;
                        case "DESC2":
                            flx_Entry[flx_Entry.Row, "desc2"] = flx_ItemList[r, "Description"];
                            break;
                        case "RATEINCVAT":
                            // The list's RateIncOfVAT becomes a true/false flag: any non-zero
                            // value is true.
                            flx_Entry[flx_Entry.Row, "RateIncVat"] = V(flx_ItemList[r, "RateIncOfVAT"]) != 0;
                            break;
                        case "VATPERCENTAGE":
                            flx_Entry[flx_Entry.Row, "VATPercentage"] = Strings.Format(V(flx_ItemList[r, "VATPerc"]), "0.00");
                            break;
                        case "RATE":
                            // A rate already on the row is kept; the list's purchase rate fills it
                            // only while it is zero. AcItemRate below follows the same rule.
                            if (V(flx_Entry[flx_Entry.Row, "Rate"]) == 0) flx_Entry[flx_Entry.Row, "Rate"] = Strings.Format(V(flx_ItemList[r, "PurcRate"]), "0.00");
                            break;
                        case "ACITEMRATE":
                            if (V(flx_Entry[flx_Entry.Row, "AcItemRate"]) == 0) flx_Entry[flx_Entry.Row, "AcItemRate"] = Strings.Format(V(flx_ItemList[r, "PurcRate"]), "0.00");
                            break;
                        case "CUT":
                            flx_Entry[flx_Entry.Row, "cut"] = flx_ItemList[r, "cut"];
                            break;
                        case "PER":
                            // Only the first character of the list's per value is kept.
                            flx_Entry[flx_Entry.Row, "per"] = Strings.Mid(S(flx_ItemList[r, "per"]), 1, 1);
                            break;
                    }
                }
                // The list closes only when every column copied without an exception.
                ShowItemLister(false);
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SelectItem");
            }
        }
        #endregion

        #region Lists
        /// <summary>
        /// Reloads the lists named by Refreshing. All reloads the item list, the add/less
        /// descriptions, haste, transporters and brokers, in that order. It returns true once the
        /// loaders have run and false only when an exception reaches this catch.
        /// </summary>
        private bool RefreshAllData(EumRefresh Refreshing)
        {
            try
            {
                switch (Refreshing)
                {
                    case EumRefresh.All:
                        RefreshItemList();
                        LoadAddLessDescriptionsToGrd();
                        LoadHasteToGrd();
                        LoadTransporterToGrd();
                        LoadBrokerToGrd();
                        break;
                    case EumRefresh.Transporter:
                        LoadTransporterToGrd();
                        break;
                    case EumRefresh.Broker:
                        LoadBrokerToGrd();
                        break;
                    case EumRefresh.Haste:
                        LoadHasteToGrd();
                        break;
                    case EumRefresh.ItemList:
                        RefreshItemList();
                        break;
                    case EumRefresh.EntryType:
                        LoadAddLessDescriptionsToGrd();
                        break;
                }
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "RefreshData");
                return false;
            }
        }

        private void RefreshItemList()
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                ShowProcess(true, "Refreshing Item List");
                // The item list is read for the company as of the bill date text in txtmsk_Date;
                // only the first table is shown.
                DataTable items = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, false, conn, false, "", "", "").Tables[0];
                pnl_ItemList.Width = 700;
                flx_ItemList.DataSource = items;
                // Five columns are sized and shown: code, item name, purchase rate, description
                // and stock. The rate and stock show three decimals, and every other column is
                // hidden.
                for (int c = 0; c < flx_ItemList.Cols.Count; c++)
                {
                    switch (flx_ItemList.Cols[c].Name.ToUpper())
                    {
                        case "CODE": flx_ItemList.Cols[c].Width = 100; break;
                        case "ITEMNAME": flx_ItemList.Cols[c].Width = 200; break;
                        case "PURCRATE": flx_ItemList.Cols[c].Width = 80; flx_ItemList.Cols[c].Format = "0.000"; break;
                        case "DESCRIPTION": flx_ItemList.Cols[c].Width = 200; break;
                        case "STOCK": flx_ItemList.Cols[c].Width = 100; flx_ItemList.Cols[c].Format = "0.000"; break;
                        default: flx_ItemList.Cols[c].Visible = false; break;
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "RefreshItemList");
            }
            finally
            {
                ShowProcess(false, "");
                Cursor = Cursors.Default;
            }
        }

        /// <summary>The add/less descriptions of the company: kept in AddLessDSet and offered in the description column.</summary>
        private string LoadAddLessDescriptionsToGrd()
        {
            string list = "";
            try
            {
                ShowProcess(true, "Refreshing Entry Types");
                // The combo list is cleared first, so a failed load leaves no stale descriptions
                // to pick.
                flx_AddLess.Cols[flxALCols.Description].ComboList = "";
                // AddLessDSet is kept for SearchAddLessDescription, which looks up the picked
                // description in its first table.
                AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, false, conn);
                foreach (DataTable t in AddLessDSet.Tables)
                    foreach (DataRow r in t.Rows)
                        list += S(r["ALDescptn"]).ToUpper() + "|";
                flx_AddLess.Cols[flxALCols.Description].ComboList = list;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd");
            }
            finally
            {
                ShowProcess(false, "");
            }
            return list;
        }

        /// <summary>
        /// Joins one column of every row of every table with "|" after each value, keeping the case
        /// as read. An empty data set gives an empty string.
        /// </summary>
        private string ComboFrom(DataSet ds, string column)
        {
            string list = "";
            foreach (DataTable t in ds.Tables)
                foreach (DataRow r in t.Rows)
                    list += S(r[column]) + "|";
            return list;
        }

        private string LoadBrokerToGrd()
        {
            string list = "";
            try
            {
                ShowProcess(true, "Refreshing Brokers");
                list = ComboFrom(Services.GetBrokers(0, conn), "BrokerName");
                // The broker list is offered only in cell (0,1) of the defaults grid; the other
                // cells keep their own lists.
                flx_Misc_Defalt.GetCellRange(0, 1).StyleNew.ComboList = list;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadBrokerToGrd");
            }
            finally
            {
                ShowProcess(false, "");
            }
            return list;
        }

        private string LoadTransporterToGrd()
        {
            string list = "";
            try
            {
                ShowProcess(true, "Refreshing Transporters");
                list = ComboFrom(Services.GetTransporterMaster(conn), "TrnsName");
                // The transporter list belongs to cell (0,7) of the misc grid, the column
                // flx_Misc_AfterEdit treats as the last of a row.
                flx_Misc.GetCellRange(0, 7).StyleNew.ComboList = list;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadTransporterToGrd");
            }
            finally
            {
                ShowProcess(false, "");
            }
            return list;
        }

        private string LoadHasteToGrd()
        {
            string list = "";
            try
            {
                ShowProcess(true, "Refreshing Haste");
                list = ComboFrom(Services.GetHaste(conn), "HasteDesc");
                // The haste list belongs to cell (1,1) of the defaults grid, the cell
                // SetAccountMiscInfo fills with the party's haste.
                flx_Misc_Defalt.GetCellRange(1, 1).StyleNew.ComboList = list;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadHasteToGrd");
            }
            finally
            {
                ShowProcess(false, "");
            }
            return list;
        }

        /// <summary>
        /// The party's defaults: transporter, haste, TDS rate, settlement days and dhara (fields 0, 1,
        /// 4, 5 and 8 of GetAccountMiscInfo), then its broker.
        /// </summary>
        private void SetAccountMiscInfo(int MAccountID)
        {
            // The party's details come back as one string split on ';'. This call sits outside the
            // try, so an exception from it is not caught here.
            string[] mList = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn).Split(';');
            try
            {
                // A result with no ';' changes nothing, but the broker is still loaded in finally.
                if (mList.Length > 1)
                {
                    flx_Misc[0, 7] = mList[0].ToUpper();
                    flx_Misc_Defalt[1, 1] = mList[1].ToUpper();
                    // Setting the TDS rate recalculates every TDS row of the add/less grid and
                    // shows a warning for each one.
                    SetTDSPercentage(Conversion.Val(mList[4]));
                    // Settlement days are cut to a whole number: "15.7" gives 15. They are kept in
                    // _SDays and shown in row 3 of the defaults grid.
                    _SDays = (int)Conversion.Int(Conversion.Val(mList[5]));
                    flx_Misc_Defalt[3, 1] = _SDays;
                    flx_Misc_Defalt[2, 1] = mList[8];
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetAccountMiscInfo");
            }
            finally
            {
                // The broker is loaded in finally, so it is set even when reading the fields above
                // throws.
                LoadAccountBroker(MAccountID);
            }
        }

        private void LoadAccountBroker(int AccTransID)
        {
            // The broker's name is the second ';' field; a result without a ';' leaves the broker
            // cell as it is.
            string[] mList = Services.GetBrokerOfAnAccount(AccTransID, conn).Split(';');
            if (mList.Length > 1) flx_Misc_Defalt[0, 1] = mList[1].ToUpper();
        }
        #endregion

        #region Add/less
        /// <summary>A TDS row takes the party's TDS rate and is worked out again.</summary>
        private void SetTDSPercentage(double TDSPerce)
        {
            try
            {
                // Only rows holding a description (TransID above 0) whose behaviour is TDS are
                // changed. The warning shows once for each such row.
                for (int i = 1; i < flx_AddLess.Rows.Count; i++)
                {
                    if (V(flx_AddLess[i, flxALCols.TransID]) > 0 && S(flx_AddLess[i, flxALCols.Behavior]).ToUpper() == "TDS")
                    {
                        flx_AddLess[i, flxALCols.RateAmount] = TDSPerce;
                        CalculateAddLessValue(i);
                        MessageBox.Show("Verify TDS Rate/Amount value.", My.MyProject.Application.Info.Title + " - Check TDS Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetTDSPercentage");
            }
        }

        /// <summary>
        /// Tells whether another add/less row already holds the description, ignoring case. The row
        /// being edited is skipped, and a message is shown when a duplicate is found.
        /// </summary>
        private bool CheckDuplicateALDesc(string mDescription, int mRow)
        {
            for (int i = 1; i < flx_AddLess.Rows.Count; i++)
            {
                if (i != mRow && string.Compare(S(flx_AddLess[i, flxALCols.Description]), mDescription, true) == 0)
                {
                    MessageBox.Show(mDescription.ToUpper() + " has alredy referred. You can not add it again.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Fills an add/less row from the description's master entry: its id, behaviour, formula,
        /// rate (a TDS row takes the party's TDS rate, a static row the mill percentage), account,
        /// output kind and posting. The amount column it applies on is editable only for OnAmount formulas.
        /// </summary>
        private void SearchAddLessDescription(string ALDescription, int mRow, bool statical = false)
        {
            // A duplicate clears the row's description and both ids, so the row holds no entry.
            if (CheckDuplicateALDesc(ALDescription, mRow))
            {
                flx_AddLess[mRow, flxALCols.Description] = "";
                flx_AddLess[mRow, flxALCols.TransID] = 0;
                flx_AddLess[mRow, flxALCols.ACTransID] = 0;
                return;
            }
            // Shaded cells use _bckColor, the colour the BeforeEdit handlers test to tell editable
            // cells from the rest.
            CellStyle nonEditable = flx_AddLess.Styles.Add("NonEditable");
            nonEditable.BackColor = _bckColor;
            nonEditable.ForeColor = Color.Black;
            CellStyle editable = flx_AddLess.Styles.Add("Editable");
            editable.BackColor = Color.White;
            editable.ForeColor = Color.Black;
            try
            {
                Cursor = Cursors.WaitCursor;
                // The description is looked up only in the first table of AddLessDSet, with single
                // quotes doubled for the filter expression. An empty data set finds nothing.
                DataRow[] found = AddLessDSet.Tables.Count > 0 ? AddLessDSet.Tables[0].Select("ALDescptn='" + ALDescription.Replace("'", "''") + "'") : new DataRow[0];
                if (found.Length == 0)
                {
                    MessageBox.Show("Referred Add/Less Description does not exist.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                DataRow d = found[0];
                flx_AddLess[mRow, flxALCols.TransID] = d["TrnasID"];
                flx_AddLess[mRow, flxALCols.Description] = d["ALDescptn"];
                flx_AddLess[mRow, flxALCols.Behavior] = d["ALBehavior"];
                flx_AddLess[mRow, flxALCols.Expression] = d["ALFormula"];
                flx_AddLess[mRow, flxALCols.SourceVal] = d["ALSourceVal"];
                string[] formula = S(d["ALFormula"]).Split(';');
                // The first ';' part of the formula picks the calculation; only an OnAmount
                // formula leaves the on-amount cell open to edits.
                flx_AddLess.GetCellRange(mRow, flxALCols.OnAmount).Style = formula[0].ToUpper() == "ONAMOUNT" ? editable : nonEditable;
                bool tds = S(d["ALBehavior"]).Trim().ToUpper() == "TDS";
                if (tds)
                {
                    string TDSNote = "";
                    // A TDS rate comes from GetTDSValue for the account in txt_Account.Tag, the
                    // bill date and NET_AMOUNT. A note of "1" locks the rate cell and shows
                    // lbl_TDS_msg.
                    flx_AddLess[mRow, flxALCols.RateAmount] = Services.GetTDSValue((int)V(txt_Account.Tag), _CompanyID, DateTime.Parse(txtmsk_Date.Text), NET_AMOUNT, conn, ref TDSNote);
                    flx_AddLess.GetCellRange(mRow, flxALCols.RateAmount).Style = TDSNote == "1" ? nonEditable : editable;
                    lbl_TDS_msg.Visible = TDSNote == "1";
                }
                else
                    flx_AddLess[mRow, flxALCols.RateAmount] = statical ? (object)MILL_PERC : d["RateAmount"];
                flx_AddLess[mRow, flxALCols.Remarks] = d["ALRemark"];
                flx_AddLess[mRow, flxALCols.ACTransID] = d["AcTrnasID"];
                flx_AddLess[mRow, flxALCols.Kind] = d["ALOutput"];
                CellRange post = flx_AddLess.GetCellRange(mRow, flxALCols.PostInAC);
                bool posting = S(d["ALAcPosting"]) == "1";
                // Posting is editable only on a non-TDS row whose master posts; a master that
                // doesn't post shows no checkbox.
                post.Style = !tds && posting ? editable : nonEditable;
                post.Checkbox = posting ? CheckEnum.Checked : CheckEnum.None;
                flx_AddLess.GetCellRange(mRow, flxALCols.OutPut).Style = nonEditable;
                flx_AddLess[mRow, flxALCols.CalWithBill] = d["ALCalWithBillAmt"];
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SearchAddLessDescription");
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Returns the first row that has a description but a rate of zero or less, after a
        /// warning. It returns 0 when every row is fine; row 0 is never checked, so 0 always means
        /// no problem.
        /// </summary>
        private int CheckALRates()
        {
            for (int r = 1; r < flx_AddLess.Rows.Count; r++)
            {
                if (V(flx_AddLess[r, flxALCols.TransID]) > 0 && V(flx_AddLess[r, flxALCols.RateAmount]) <= 0)
                {
                    MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return r;
                }
            }
            return 0;
        }

        /// <summary>
        /// The gross is the Amount of the entry totals row, as displayed.
        /// </summary>
        private double ALGross()
        {
            return V(flx_ETotals.GetDataDisplay(0, "Amount"));
        }

        /// <summary>
        /// Works out one add/less row by the first part of its formula: OnAmount (the gross for the
        /// first row, the output of the row above for later ones), On Pieces, On Quantity, Amount (the
        /// TDS base of the gross) or the amount of an earlier row named in the formula. A TDS amount
        /// already there is kept. Without a gross amount the row is cleared and the user told.
        /// </summary>
        private bool CalculateAddLessValue(int mRow)
        {
            var g = flx_AddLess;
            try
            {
                Cursor = Cursors.WaitCursor;
                // The expression must have at least two ';' parts; otherwise the row isn't worked
                // out and false is returned.
                string[] mStr = S(g[mRow, flxALCols.Expression]).Split(';');
                if (mStr.Length <= 1)
                {
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue");
                    return false;
                }
                bool tds = S(g[mRow, flxALCols.Behavior]).ToUpper() == "TDS";
                string kind = S(g[mRow, flxALCols.Kind]);
                // Both helpers read the row's current rate and on-amount when called, so the
                // values written just before are the ones used.
                Func<bool, double> evaluate = (asTds) => EvaluatEv.EvaluateExpression(g, flx_ETotals, V(g[mRow, flxALCols.RateAmount]), V(g[mRow, flxALCols.OnAmount]), mStr, mRow, kind, asTds);
                Action<double> output = (baseAmount) => g[mRow, flxALCols.OutPut] = Strings.Format(EvaluatEv.GetAddLessOutPut(g, mRow, baseAmount, V(g[mRow, flxALCols.ALAmount]), S(g[mRow, flxALCols.Behavior]), S(g[mRow, flxALCols.CalWithBill]), mStr.Length), COMPANY_DESIMALS_FORMAT);
                // The amount carried down: the output of the row above, or the gross on row 1.
                Func<double> previousOutput = () => mRow > 1 ? V(g[mRow - 1, flxALCols.OutPut]) : ALGross();
                // On failure the row's remarks, id, rate and description are cleared and the
                // cursor goes back to the description. The message names what was missing and the
                // description it was needed for.
                Action<string> fail = (what) =>
                {
                    g[mRow, flxALCols.Remarks] = "";
                    g[mRow, flxALCols.TransID] = 0;
                    g[mRow, flxALCols.RateAmount] = 0;
                    MessageBox.Show("Evaluation Failed. " + what + " required to calculate " + S(g[mRow, flxALCols.Description]).ToUpper() + "." + Environment.NewLine + "Check Add/Less Description details of " + S(g[mRow, flxALCols.Description]).ToUpper() + ".", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    g[mRow, flxALCols.Description] = "";
                    g.Col = flxALCols.Description;
                };
                switch (mStr[0].ToUpper())
                {
                    case "ONAMOUNT":
                        if (mRow == 1 && ALGross() == 0) { fail("Valid Gross Amount"); return false; }
                        // An on-amount already above zero is kept; otherwise it takes the amount
                        // carried down, formatted "00" to a whole number, so 12345.67 becomes
                        // 12346.
                        if (V(g.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0) g[mRow, flxALCols.OnAmount] = previousOutput().ToString("00");
                        // A TDS row keeps an amount it already has; only a zero amount is worked
                        // out again.
                        if (!tds || V(g.GetDataDisplay(mRow, flxALCols.ALAmount)) == 0)
                            g[mRow, flxALCols.ALAmount] = Strings.Format(evaluate(tds), COMPANY_DESIMALS_FORMAT);
                        output(previousOutput());
                        return true;
                    case "ON PIECES":
                    case "ON QUANTITY":
                        // An empty on-amount takes the total pieces or total quantity, by the
                        // formula's first part.
                        if (V(g.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0) g[mRow, flxALCols.OnAmount] = mStr[0].ToUpper() == "ON PIECES" ? GetTotalPcs() : GetTotalQty();
                        g[mRow, flxALCols.ALAmount] = Strings.Format(evaluate(false), COMPANY_DESIMALS_FORMAT);
                        // The gross is checked only after the amount is worked out here, so row 1
                        // is cleared after evaluation when there is no gross.
                        if (mRow == 1 && ALGross() == 0) { fail("Valid Gross Amount"); return false; }
                        output(previousOutput());
                        return true;
                    case "AMOUNT":
                        // Any row with an Amount formula needs a gross, not only the first.
                        if (ALGross() == 0) { fail("Valid Gross Amount"); return false; }
                        // An empty on-amount takes the TDS base that
                        // EvaluatEv.CalculateTDSOnAmount works out from the gross.
                        if (V(g.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0) g[mRow, flxALCols.OnAmount] = Strings.Format(EvaluatEv.CalculateTDSOnAmount(g, ALGross()), COMPANY_DESIMALS_FORMAT);
                        if (!tds || V(g.GetDataDisplay(mRow, flxALCols.ALAmount)) == 0)
                            g[mRow, flxALCols.ALAmount] = Strings.Format(evaluate(tds), COMPANY_DESIMALS_FORMAT);
                        // Row 1's output is based on its own on-amount; later rows base theirs on
                        // the gross itself, not on the row above.
                        output(mRow == 1 ? V(g[mRow, flxALCols.OnAmount]) : ALGross());
                        return true;
                    default:
                        // Any other first part names a description. It is searched from this row
                        // up to row 1, ignoring case, and the first match's amount becomes the
                        // on-amount when none is set.
                        for (int loop = mRow; loop >= 1; loop--)
                        {
                            if (string.Compare(S(g[loop, flxALCols.Description]), mStr[0], true) == 0)
                            {
                                if (V(g.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0) g[mRow, flxALCols.OnAmount] = g[loop, flxALCols.ALAmount];
                                g[mRow, flxALCols.ALAmount] = Strings.Format(evaluate(false), COMPANY_DESIMALS_FORMAT);
                                output(previousOutput());
                                return true;
                            }
                        }
                        // With no row of that name above, the row fails with the name given as
                        // what is required.
                        fail(mStr[0].ToUpper());
                        return false;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "CalculateAddLessValue");
                return false;
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void flx_AddLess_BeforeEdit(object sender, RowColEventArgs e)
        {
            var g = flx_AddLess;
            // The description column, row 0 and a grid without data rows are never cancelled here.
            if (g.Rows.Count <= 1 || e.Row == 0 || e.Col == flxALCols.Description) return;
            if (g.GetCellRange(e.Row, e.Col).StyleDisplay.BackColor == _bckColor)
                e.Cancel = false;
            else if (V(g[e.Row, flxALCols.TransID]) == 0)
                e.Cancel = true;
            else
                // The posting of a TDS row can't be changed.
                e.Cancel = S(g[e.Row, flxALCols.Behavior]).ToUpper() == "TDS" && e.Col == flxALCols.PostInAC;
        }

        private void flx_AddLess_AfterEdit(object sender, RowColEventArgs e)
        {
            var g = flx_AddLess;
            try
            {
                if (g.Rows.Count <= 1 || e.Row == 0) return;
                // Changing the posting only works out the net amount again.
                if (e.Col == flxALCols.PostInAC)
                    CalculateNETAmount(false);
                else if (e.Col == flxALCols.Description)
                {
                    if (S(g[e.Row, e.Col]) != "")
                    {
                        SearchAddLessDescription(S(g[e.Row, flxALCols.Description]), e.Row, false);
                        // When the net amount can't be worked out, the cursor goes back to the
                        // description and no move follows.
                        if (!CalculateNETAmount(false)) { g.Col = flxALCols.Description; return; }
                    }
                    else
                    {
                        MessageBox.Show("Invalid Add/Less Description.  Refer from listed Descriptions only.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        g.Col = flxALCols.Description;
                        return;
                    }
                }
                else if (e.Col == flxALCols.RateAmount)
                {
                    // The rate must be above zero; on a bad value the cursor stays on the cell.
                    if (V(g[e.Row, e.Col]) <= 0)
                    {
                        MessageBox.Show("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        g.Col = e.Col;
                        return;
                    }
                    // A percentage rate is capped at 100: 12.5 passes, while 150 is reset to 0 and
                    // the cursor stays on the cell.
                    if (S(g[e.Row, flxALCols.Kind]).ToUpper() == "PERCENTAGE" && V(g[e.Row, e.Col]) > 100)
                    {
                        g[e.Row, e.Col] = 0;
                        MessageBox.Show("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        g.Col = e.Col;
                        return;
                    }
                    if (!CalculateNETAmount(false)) { g.Col = flxALCols.Description; return; }
                }
                else if (e.Col == flxALCols.OnAmount)
                {
                    if (!CalculateNETAmount(false)) { g.Col = flxALCols.Description; return; }
                }
                // The move works as in the entry grid, except that -1 on the last row adds a new
                // row instead of staying.
                int mCol = FindNextEditableCol(g, e.Row, e.Col);
                if (mCol == -2)
                {
                    InsertNewRowAtLast(g);
                    g.Col = 1;
                }
                else if (mCol == -1)
                {
                    if (e.Row == g.Rows.Count - 1) InsertNewRowAtLast(g); else g.Row = e.Row + 1;
                    g.Col = 1;
                }
                else
                    g.Col = mCol;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "fAddLess # AE");
            }
            finally
            {
                // Serial numbers are redone in finally, whichever way the handler returns.
                SetGrdSrNos(g);
            }
        }

        private void flx_AddLess_Enter(object sender, EventArgs e)
        {
            // Focus goes to the description only when the entry group is enabled, LoadStaticAL
            // returns false and there is a data row.
            if (gpBx_Entry.Enabled && !LoadStaticAL() && flx_AddLess.Rows.Count > 1)
                flx_AddLess.Col = flxALCols.Description;
        }

        private void flx_AddLess_KeyDown(object sender, KeyEventArgs e)
        {
            var g = flx_AddLess;
            // With no data rows the keys do nothing here, so the context menu and inserts need a
            // row to exist. Plain Insert is not handled.
            if (g.Rows.Count <= 1) return;
            switch (e.KeyCode)
            {
                case Keys.Escape:
                    // Escape on an empty description leaves for column 1 of the defaults grid.
                    if (g.Col == flxALCols.Description && S(g[g.Row, flxALCols.Description]) == "")
                    {
                        flx_Misc_Defalt.Focus();
                        flx_Misc_Defalt.Col = 1;
                    }
                    break;
                case Keys.Apps:
                    SetContextMenu(false);
                    break;
                case Keys.Insert:
                    if (e.Shift) InsertNewRowAtHere(g, g.Row);
                    break;
                case Keys.Delete:
                    if (e.Shift) RemoveSelectedRows(g);
                    break;
            }
        }
        #endregion

        #region Misc grids
        /// <summary>
        /// Moves across the misc grid by column: 1 to 3, 3 to 5, 5 to 7, and from 7 to the next row
        /// or the Save button. Other columns don't move. Any exception is reported with the tag
        /// "f_MiscGrd # AE".
        /// </summary>
        private void flx_Misc_AfterEdit(object sender, RowColEventArgs e)
        {
            try
            {
                switch (e.Col)
                {
                    case 1:
                        flx_Misc.Col = 3;
                        break;
                    case 3:
                        // The LR date lies between the bill date and the end of the period.
                        if (e.Row == 0)
                        {
                            DateTime lr;
                            // A date that doesn't parse, falls before the bill date or after
                            // MCalendar.MaxDate is refused. An LR date of the 5th on a bill of the
                            // 10th is replaced by the bill date.
                            if (!DateTime.TryParse(S(flx_Misc[e.Row, e.Col]), out lr) || lr < DateTime.Parse(txtmsk_Date.Text) || lr > MCalendar.MaxDate)
                            {
                                MessageBox.Show("Invalid LR Date." + Environment.NewLine + "Check the Bill date or Ending date of this Accounting Period.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                                flx_Misc[e.Row, e.Col] = txtmsk_Date.Text;
                            }
                        }
                        flx_Misc.Col = 5;
                        break;
                    case 5:
                        flx_Misc.Col = 7;
                        break;
                    case 7:
                        if (e.Row < flx_Misc.Rows.Count - 1)
                        {
                            flx_Misc.Row = e.Row + 1;
                            flx_Misc.Col = 1;
                        }
                        else
                            btn_Save.Focus();
                        break;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "f_MiscGrd # AE");
            }
        }

        private void flx_Misc_BeforeEdit(object sender, RowColEventArgs e)
        {
            // Columns shaded with _bckColor can't be edited on any row.
            e.Cancel = flx_Misc.Cols[e.Col].StyleDisplay.BackColor == _bckColor;
        }

        private void flx_Misc_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Delete)
            {
                // Delete blanks any misc cell except the LR date at row 0, column 3.
                if (flx_Misc.Row == 0 && flx_Misc.Col == 3)
                    MessageBox.Show("LR Date can not be removed.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                else
                    flx_Misc[flx_Misc.Row, flx_Misc.Col] = "";
            }
            else if (e.KeyCode == Keys.Escape)
                btn_Save.Focus();
        }

        private void flx_Misc_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == (char)13)
            {
                // Enter on a shaded column steps one column to the right.
                if (flx_Misc.Cols[flx_Misc.Col].StyleDisplay.BackColor == _bckColor) flx_Misc.Col = flx_Misc.Col + 1;
            }
            else if (e.KeyChar == (char)27)
                btn_Save.Focus();
        }

        private void flx_Misc_Defalt_AfterEdit(object sender, RowColEventArgs e)
        {
            // Pay days (row 3) are whole days.
            if (e.Row == 3) flx_Misc_Defalt[3, 1] = (int)V(flx_Misc_Defalt.GetDataDisplay(3, 1));
            // Each edit of the defaults grid moves down one row; the last row stays.
            if (e.Row < flx_Misc_Defalt.Rows.Count - 1) flx_Misc_Defalt.Row = e.Row + 1;
        }

        private void flx_Misc_Defalt_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Enter) return;
            // Enter on the last row tabs out of the grid; on other rows it moves down one. The key
            // is always marked handled so the grid doesn't move as well.
            if (flx_Misc_Defalt.Row == flx_Misc_Defalt.Rows.Count - 1) SendKeys.Send("{TAB}"); else flx_Misc_Defalt.Row += 1;
            e.Handled = true;
        }
        #endregion
    }
}
