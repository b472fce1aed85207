/*
 * Item entry for the sales grid of a retail sales form. After a cell in one of three lookup
 * columns is edited, a lookup method fetches item data from the services layer and copies it into
 * the edited row. The handler then either recalculates the row that MergeRows points to, or
 * enforces the configured item limit before recalculating totals. GetItemData looks up purchase
 * data by a code, and GetItemDataBasedOnCode looks up item data by an item code that may carry a
 * promotional rate after a hyphen. Both ask for confirmation when the returned balance is below
 * the returned quantity. All three methods work on the form's grid flx_Entry, the company, year
 * and connection fields, and SearchColumns, which decides which result columns are copied into the
 * grid.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GARRETRA.Options;
using C1.Win.C1FlexGrid;
using DevExpress.XtraEditors;
using System.Windows.Forms;
using RaldaDor.Services;
using GARRETRA.Common;
using MySql.Data.MySqlClient;

namespace GARRETRA.Retail
{
    public partial class Salesfrm
    {
        /// <summary>
        /// Runs after a grid cell edit. Only the ITCODE, DESC1 and UID columns trigger a lookup;
        /// each uses its own lookup method and then the same merge, limit and recalculation steps
        /// before moving focus.
        /// </summary>
        private void flx_entry_AfterEdit(object sender, RowColEventArgs e)

        {
            // Receives FindNextEditableCol's result: a column index, or one of the negative codes
            // -1, -2 or -3 handled in the last switch.
            int xCol;
            // Item limit read from the sales defaults; 0 or less means no limit is enforced.
            int mValue;
            try
            {
                var flx_Entry = this.flx_Entry;
                // Any column other than the three lookup columns returns at the default case, but
                // the finally block still reevaluates the row.
                switch (flx_Entry.Cols[e.Col].Name.ToUpper() ?? "")
                {
                    case "ITCODE":
                    {
                        // A false result covers a blank code, an unknown code, a declined
                        // out-of-stock prompt or a caught exception. The row is then left as the
                        // lookup left it, with no merge and no focus move.
                        if (!GetItemDataBasedOnCode(e.Row, flx_Entry.GetDataDisplay(e.Row, e.Col)))
                        {
                            return;
                        }

                        // A result of 0 means the edited row stays on its own; any other value is
                        // treated as the row to recalculate in place of e.Row.
                        int mRow = MergeRows(e.Row);
                        if (mRow == 0)
                        {
                            // The option reader is opened for the "defaultsas" group only long
                            // enough to read the item limit, and the using block disposes it.
                            using (var g = new GetOption(_COMPANYID, _ACYEAR, _CONN, "defaultsas"))
                            {
                                // Conversion.Val yields 0 for blank or non-numeric text, so an
                                // unset option means no limit. Math.Round rounds half to even, so
                                // "12.5" gives 12 and "12.6" gives 13. The checked cast throws on
                                // values beyond int range, which the outer catch reports.
                                mValue = checked((int)Math.Round(Conversion.Val(g.RT_NO_ITEMS_SALES)));
                                if (mValue > 0)
                                {
                                    // With a limit of 10, the message appears once Rows.Count
                                    // reaches 12, because Rows.Count - 1 = 11 > 10.
                                    if (flx_Entry.Rows.Count - 1 > mValue)
                                    {
                                        XtraMessageBox.Show("Couldn't add more Items. Total items has been reached the limit.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                        // Clearing the item fields undoes the lookup on this row,
                                        // and focus goes back to the edited column so the user can
                                        // enter another code.
                                        flx_Entry[e.Row, "ITEMCODE"] = 0;
                                        flx_Entry[e.Row, "DESC1"] = "";
                                        flx_Entry[e.Row, "ITCODE"] = "";
                                        flx_Entry.Col = e.Col;
                                        return;
                                    }

                                    // When a limit is set and not yet exceeded, the row is priced
                                    // exactly as when no limit is set.
                                    EvaluatateFormulaAndTotals(e.Row);
                                    CalculateNETAmount(true);
                                }
                                else
                                {
                                    EvaluatateFormulaAndTotals(e.Row);
                                    CalculateNETAmount(true);
                                }
                            }
                        }
                        else
                        {
                            // On a merge, the row returned by MergeRows is recalculated and a
                            // blank row is appended. Returning here skips the next-column
                            // navigation below.
                            EvaluatateFormulaAndTotals(mRow);
                            CalculateNETAmount(true);
                            InsertNewRowAtLast(flx_Entry);
                            return;
                        }

                        break;
                    }

                    case "DESC1":
                    {
                        // The DESC1 edit looks the item up by its description text through
                        // GetItemDataBasedOnItem; the rest follows the ITCODE flow.
                        if (!GetItemDataBasedOnItem(e.Row, flx_Entry.GetDataDisplay(e.Row, e.Col)))
                        {
                            return;
                        }

                        // check if it there's duplicates
                        var mRow = MergeRows(e.Row);
                        if (mRow == 0)
                        {
                            using (var g = new GetOption(_COMPANYID, _ACYEAR, _CONN, "defaultsas"))
                            {
                                mValue = checked((int)Math.Round(Conversion.Val(g.RT_NO_ITEMS_SALES)));
                                if (mValue > 0)
                                {
                                    if (flx_Entry.Rows.Count - 1 > mValue)
                                    {
                                        XtraMessageBox.Show("Couldn't add more Items. Total items has been reached the limit.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                        // In this branch ITEMCODE, DESC1 and UID are cleared; the
                                        // ITCODE branch clears ITCODE instead of UID.
                                        flx_Entry[e.Row, "ITEMCODE"] = 0;
                                        flx_Entry[e.Row, "DESC1"] = "";
                                        flx_Entry[e.Row, "UID"] = "";
                                        flx_Entry.Col = e.Col;
                                        return;
                                    }

                                    EvaluatateFormulaAndTotals(e.Row);
                                    CalculateNETAmount(true);
                                }
                                else
                                {
                                    EvaluatateFormulaAndTotals(e.Row);
                                    CalculateNETAmount(true);
                                }
                            }
                        }
                        else
                        {
                            // remove duplicate and instantly group rows qty
                            EvaluatateFormulaAndTotals(mRow);
                            CalculateNETAmount(true);
                            InsertNewRowAtLast(flx_Entry);
                            return;
                        }

                        break;
                    }

                    case "UID":
                    {
                        // The UID edit looks up purchase data through GetItemData, which fills the
                        // row's UID from the returned TRNASID.
                        if (!GetItemData(e.Row, flx_Entry.GetDataDisplay(e.Row, e.Col)))
                        {
                            return;
                        }

                        // check if it there's duplicates
                        int mRow = MergeRows(e.Row);
                        if (mRow == 0)
                        {
                            using (var g = new GetOption(_COMPANYID, _ACYEAR, _CONN, "defaultsas"))
                            {
                                mValue = checked((int)Math.Round(Conversion.Val(g.RT_NO_ITEMS_SALES)));
                                if (mValue > 0)
                                {
                                    if (flx_Entry.Rows.Count - 1 > mValue)
                                    {
                                        XtraMessageBox.Show("Couldn't add more Items. Total items has been reached the limit.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                        flx_Entry[e.Row, "ITEMCODE"] = 0;
                                        flx_Entry[e.Row, "DESC1"] = "";
                                        flx_Entry[e.Row, "UID"] = "";
                                        flx_Entry.Col = e.Col;
                                        return;
                                    }

                                    EvaluatateFormulaAndTotals(e.Row);
                                    CalculateNETAmount(true);
                                }
                                else
                                {
                                    EvaluatateFormulaAndTotals(e.Row);
                                    CalculateNETAmount(true);
                                }
                            }
                        }
                        else
                        {
                            // remove duplicate and instantly group rows qty
                            EvaluatateFormulaAndTotals(mRow);
                            CalculateNETAmount(true);
                            InsertNewRowAtLast(flx_Entry);
                            return;
                        }

                        break;
                    }

                    default:
                    {
                        return;
                    }
                }

                // Only reached when a lookup filled its own row and no merge took place.
                xCol = FindNextEditableCol(flx_Entry, e.Row, e.Col);
                switch (xCol)
                {
                    // -1 appends a blank row and leaves focus where it is.
                    case -1:
                    {
                        InsertNewRowAtLast(flx_Entry);
                        break;
                    }

                    // -2 appends a blank row and then moves focus with FocusToColumn.
                    case -2:
                    {
                        InsertNewRowAtLast(flx_Entry);
                        FocusToColumn();
                        break;
                    }

                    // -3 moves to the next existing row instead of appending one, then sets focus.
                    case -3:
                    {
                        flx_Entry.Row = e.Row + 1;

                        FocusToColumn();
                        break;
                    }

                    default:
                    {
                        // Any non-negative result is a column on the same row, and focus moves
                        // there.
                        flx_Entry.Col = xCol;
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are shown in a warning box tagged with the method name and are not
                // rethrown, so the grid event ends normally.
                XtraMessageBox.Show("[Entry_AfterEdit]\r\n" + ex.Message, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            finally
            {
                // Runs on every exit, including the early returns, so the edited row's formulas
                // and totals are refreshed even when the lookup fails or the limit is hit.
                EvaluatateFormulaAndTotals(e.Row);
            }
        }

        /// <summary>
        /// Fills grid row mRow from the purchase data returned for pCode. Returns true only when
        /// values were copied into the row: either stock covers the quantity, or the user confirmed
        /// the out-of-stock prompt.
        /// </summary>
        private bool GetItemData(int mRow, string pCode)

        {
            // The result flag stays false on every path that does not copy a data row.
            bool GetItemData = false;

            // Reassigned by the service call and disposed in the finally block.
            System.Data.DataTable wRetVal = new System.Data.DataTable();
            {
                try
                {
                    // The wait cursor is reset in the finally block, which also runs on the early
                    // return below.
                    Cursor = Cursors.WaitCursor;
                    // A blank or whitespace-only code is rejected. A null code would throw at Trim
                    // and be reported by the catch block.
                    if (pCode.Trim().Length == 0)
                    {
                        XtraMessageBox.Show("Product Code not valid.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return GetItemData;
                    }
                    else
                    {
                        // The length is taken before trimming. A 10-character code gets six zeros
                        // prepended, so "1234567890" becomes "0000001234567890"; Strings.Space(6)
                        // gives six spaces, which Replace turns into zeros.
                        if ((pCode.Length == 10))
                        {
                            pCode = Strings.Replace(Strings.Space(6), " ", "0") + pCode;
                        }

                        wRetVal = _Services.GetRetailPurchaseData(pCode, _COMPANYID, _CONN);
                    }

                    // An empty result shows "does not exist" and leaves the flag false.
                    if (wRetVal.Rows.Count > 0)
                    {
                        // Every returned row is written into the same grid row mRow, so with
                        // several rows, values from the last one written remain.
                        foreach (System.Data.DataRow dr in wRetVal.Rows)
                        {
                            // Conversion.Val turns blank values into 0. A BALANCE of 2 with a QTY
                            // of 5 triggers the prompt, and the default button is No.
                            if (Conversion.Val(dr["BALANCE"]) < Conversion.Val(dr["QTY"]))
                            {
                                // ask if the he/she is sure wants to sell
                                if (XtraMessageBox.Show("Out of Stock. Do you want to continue?", My.MyProject.Application.Info.Title + " - Out of Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
                                {
                                    // Only result columns that SearchColumns finds among the grid
                                    // columns are copied.
                                    foreach (System.Data.DataColumn dc in wRetVal.Columns)
                                    {
                                        if (SearchColumns(dc.ColumnName))
                                        {
                                            switch (dc.ColumnName.ToUpper() ?? "")
                                            {
                                                case "UID":
                                                {
                                                    // The grid's UID column takes the returned TRNASID,
                                                    // not a UID field from the result.
                                                    flx_Entry[mRow, dc.ColumnName] = dr["TRNASID"];
                                                    break;
                                                }

                                                case "PUR_BAL_MTRS":
                                                {
                                                    // The remaining purchase balance is stored under the
                                                    // grid's PUR_BAL_MTRS name.
                                                    flx_Entry[mRow, dc.ColumnName] = dr["BALANCE"];
                                                    break;
                                                }

                                                case "PUR_BILL_ID":
                                                {
                                                    // The purchase bill reference comes from the
                                                    // BILLTRANSID field.
                                                    flx_Entry[mRow, dc.ColumnName] = dr["BILLTRANSID"];
                                                    break;
                                                }

                                                case "RATE":
                                                case "ACITEMRATE":
                                                {
                                                    // Meeting either rate column writes both grid rate
                                                    // columns. SRATE is used when it is nonzero;
                                                    // otherwise RATE is used, so SRATE 0 with RATE 150
                                                    // puts 150 in both.
                                                    if (Conversion.Val(dr["SRATE"]) != 0d)
                                                    {
                                                        flx_Entry[mRow, "ACITEMRATE"] = dr["SRATE"];
                                                        flx_Entry[mRow, "RATE"] = dr["SRATE"];
                                                    }
                                                    else
                                                    {
                                                        flx_Entry[mRow, "ACITEMRATE"] = dr["RATE"];
                                                        flx_Entry[mRow, "RATE"] = dr["RATE"];
                                                    }

                                                    break;
                                                }

                                                case "QTY":
                                                {
                                                    // The quantity starts at 1 instead of the returned
                                                    // QTY.
                                                    flx_Entry[mRow, dc.ColumnName] = 1;
                                                    break;
                                                }

                                                default:
                                                {
                                                    // Any other matched column is copied under the same
                                                    // name.
                                                    flx_Entry[mRow, dc.ColumnName] = dr[dc.ColumnName];
                                                    break;
                                                }
                                            }
                                        }
                                    }

                                    // Set only after the user answers Yes; answering No leaves the
                                    // row unchanged and the flag false.
                                    GetItemData = true;
                                }
                            }
                            else
                            {
                                // When stock covers the quantity, the same column mapping runs
                                // without a prompt.
                                foreach (System.Data.DataColumn dc in wRetVal.Columns)
                                {
                                    if (SearchColumns(dc.ColumnName))
                                    {
                                        switch (dc.ColumnName.ToUpper() ?? "")
                                        {
                                            case "UID":
                                            {
                                                flx_Entry[mRow, dc.ColumnName] = dr["TRNASID"];
                                                break;
                                            }

                                            case "PUR_BAL_MTRS":
                                            {
                                                flx_Entry[mRow, dc.ColumnName] = dr["BALANCE"];
                                                break;
                                            }

                                            case "PUR_BILL_ID":
                                            {
                                                flx_Entry[mRow, dc.ColumnName] = dr["BILLTRANSID"];
                                                break;
                                            }

                                            case "RATE":
                                            case "ACITEMRATE":
                                            {
                                                if (Conversion.Val(dr["SRATE"]) != 0d)
                                                {
                                                    flx_Entry[mRow, "ACITEMRATE"] = dr["SRATE"];
                                                    flx_Entry[mRow, "RATE"] = dr["SRATE"];
                                                }
                                                else
                                                {
                                                    flx_Entry[mRow, "ACITEMRATE"] = dr["RATE"];
                                                    flx_Entry[mRow, "RATE"] = dr["RATE"];
                                                }

                                                break;
                                            }

                                            case "QTY":
                                            {
                                                flx_Entry[mRow, dc.ColumnName] = 1;
                                                break;
                                            }

                                            default:
                                            {
                                                flx_Entry[mRow, dc.ColumnName] = dr[dc.ColumnName];
                                                break;
                                            }
                                        }
                                    }
                                }

                                // Set for the in-stock path, so the caller proceeds to merging and
                                // totals.
                                GetItemData = true;
                            }
                        }
                    }
                    else
                    {
                        // Shown when the service finds no rows for the padded code.
                        XtraMessageBox.Show("Product Code does not exist.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                }
                catch (Exception ex)
                {
                    // Exceptions from the lookup or the grid writes are reported here, and the
                    // method returns the current flag.
                    XtraMessageBox.Show("[GetItemData]\r\n" + ex.Message, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                finally
                {
                    // Disposing the table and restoring the cursor happen on every exit, including
                    // the blank-code return.
                    wRetVal.Dispose();
                    Cursor = Cursors.Default;
                }
            }

            return GetItemData;
        }

        /// <summary>
        /// Fills grid row mRow from item data looked up by code. A code like "A100-250" is split
        /// into the item code and a promotional rate that replaces the item's own rate. Returns
        /// true only when values were copied into the row.
        /// </summary>
        private bool GetItemDataBasedOnCode(int mRow, string pCode)

        {
            bool GetItemDataBasedOnCode = false;

            System.Data.DataTable wRetVal = new System.Data.DataTable();
            {
                try
                {
                    // A value of 0 means no promotion, so the item's RATE is used.
                    double mPromoRate = 0d;
                    Cursor = Cursors.WaitCursor;
                    if (pCode.Trim().Length == 0)
                    {
                        XtraMessageBox.Show("Product Code not valid.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return GetItemDataBasedOnCode;
                    }
                    else
                    {
                        // "A100-250" gives pCode "A100" and mPromoRate 250. Only the first two
                        // parts are used, so "A100-2-5" gives a rate of 2. A part that is blank or
                        // non-numeric yields 0 and falls back to the item's rate.
                        if (pCode.Contains("-"))
                        {
                            string[] codeParts = pCode.Split('-');
                            pCode = codeParts[0];
                            mPromoRate = Conversion.Val(codeParts[1]);
                            // The last argument tells the service whether to include WRATE, based
                            // on whether the grid has that column.
                            wRetVal = _Services.GetRetailItemDataOnCode(pCode, _COMPANYID, _CONN, SearchColumns("WRATE")); //Include WRATE on search
                        }
                        else
                        {
                            wRetVal = _Services.GetRetailItemDataOnCode(pCode, _COMPANYID, _CONN, SearchColumns("WRATE")); //Include WRATE on search
                        }
                    }

                    if (wRetVal.Rows.Count > 0)
                    {
                        foreach (System.Data.DataRow dr in wRetVal.Rows)
                        {
                            // Here the stock check compares the returned PUR_BAL_MTRS with QTY,
                            // and a sound plays before the prompt.
                            if (Conversion.Val(dr["PUR_BAL_MTRS"]) < Conversion.Val(dr["QTY"]))
                            {
                                garretraCommon.PlaySound();
                                // ask if the he/she is sure wants to sell
                                if (XtraMessageBox.Show("Out of Stock. Do you want to continue?", My.MyProject.Application.Info.Title + " - Out of Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
                                {
                                    foreach (System.Data.DataColumn dc in wRetVal.Columns)
                                    {
                                        if (SearchColumns(dc.ColumnName))
                                        {
                                            switch (dc.ColumnName.ToUpper() ?? "")
                                            {
                                                case "RATE":
                                                case "ACITEMRATE":
                                                {
                                                    // Without a promotion, RATE fills ACITEMRATE and
                                                    // RATE, plus WRATE and RRATE where the grid has
                                                    // them. With "A100-250", all of these become 250.
                                                    if (mPromoRate == 0d)
                                                    {
                                                        flx_Entry[mRow, "ACITEMRATE"] = dr["RATE"];
                                                        flx_Entry[mRow, "RATE"] = dr["RATE"];
                                                        if (SearchColumns("WRATE"))
                                                            flx_Entry[mRow, "WRATE"] = dr["RATE"];
                                                        if (SearchColumns("RRATE"))
                                                            flx_Entry[mRow, "RRATE"] = dr["RATE"];
                                                    }
                                                    else
                                                    {
                                                        flx_Entry[mRow, "ACITEMRATE"] = mPromoRate;
                                                        flx_Entry[mRow, "RATE"] = mPromoRate;
                                                        if (SearchColumns("WRATE"))
                                                            flx_Entry[mRow, "WRATE"] = mPromoRate;
                                                        if (SearchColumns("RRATE"))
                                                            flx_Entry[mRow, "RRATE"] = mPromoRate;
                                                    }
                                                    break;
                                               }

                                                default:
                                                {
                                                    // Other matched columns are copied as returned, so
                                                    // unlike GetItemData, QTY keeps the returned value.
                                                    flx_Entry[mRow, dc.ColumnName] = dr[dc.ColumnName];
                                                    break;
                                                }
                                            }
                                        }
                                    }

                                    // Set only after the user confirms selling an out-of-stock
                                    // item.
                                    GetItemDataBasedOnCode = true;
                                }
                            }
                            else
                            {
                                // The in-stock path uses the same rate and column mapping without
                                // a prompt.
                                foreach (System.Data.DataColumn dc in wRetVal.Columns)
                                {
                                    if (SearchColumns(dc.ColumnName))
                                    {
                                        switch (dc.ColumnName.ToUpper() ?? "")
                                        {
                                            case "RATE":
                                            case "ACITEMRATE":
                                            {
                                                if (mPromoRate == 0d)
                                                {
                                                    flx_Entry[mRow, "ACITEMRATE"] = dr["RATE"];
                                                    flx_Entry[mRow, "RATE"] = dr["RATE"];
                                                    if (SearchColumns("WRATE"))
                                                        flx_Entry[mRow, "WRATE"] = dr["RATE"];
                                                    if (SearchColumns("RRATE"))
                                                        flx_Entry[mRow, "RRATE"] = dr["RATE"];
                                                }
                                                else
                                                {
                                                    flx_Entry[mRow, "ACITEMRATE"] = mPromoRate;
                                                    flx_Entry[mRow, "RATE"] = mPromoRate;
                                                    if (SearchColumns("WRATE"))
                                                        flx_Entry[mRow, "WRATE"] = mPromoRate;
                                                    if (SearchColumns("RRATE"))
                                                        flx_Entry[mRow, "RRATE"] = mPromoRate;
                                                }
                                                break;
                                            }

                                            default:
                                            {
                                                flx_Entry[mRow, dc.ColumnName] = dr[dc.ColumnName];
                                                break;
                                            }
                                        }
                                    }
                                }

                                // Set for the in-stock path, so the caller continues with merging
                                // and totals.
                                GetItemDataBasedOnCode = true;
                            }
                        }
                    }
                    else
                    {
                        // Shown when the service returns no rows for the item code, with any
                        // promotional part already removed.
                        XtraMessageBox.Show("Product Code does not exist.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                }
                catch (Exception ex)
                {
                    // Errors, including grid writes to columns the grid lacks, are reported here,
                    // and the flag is returned as it stood.
                    XtraMessageBox.Show("[GetItemDataBasedOnCode]\r\n" + ex.Message, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                finally
                {
                    // The table is released and the cursor restored on every exit, including the
                    // blank-code return.
                    wRetVal.Dispose();
                    Cursor = Cursors.Default;
                }
            }

            return GetItemDataBasedOnCode;
        }
    }
}
