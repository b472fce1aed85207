/*
 * Lets the user pick a lot and its pieces (taka) and moves the chosen pieces into the entry grid
 * flx_Entry. Typing in txt_search runs SearchLOT, which moves the lot-grid cursor to the first
 * matching lot. Pressing Enter runs SelectLOT, which checks that lot alone and calls GetTAKAs to
 * fetch its pieces through Services.GetJOBTAKAs. When TAKAWISE_ENTRY is on, the pieces fill
 * flx_taka_Entry for picking, and the OK button runs SaveTakaRows. That method copies the checked
 * pieces into both TAKA_TABLE and flx_Entry. Otherwise GetTAKAs writes the pieces straight into
 * flx_Entry. TAKA_TABLE rows are grouped by their TAKA value, and the current row of flx_Entry
 * decides where the first piece lands.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using static Microsoft.VisualBasic.Conversion;
namespace jobworkins
{
    public partial class jobworkinfrm : System.Windows.Forms.Form
    {
        /// <summary>
        /// The account and bill ids come from the Tag of txt_Account and txt_Bill through Val,
        /// which yields the leading number of the text and 0 when there is none.
        /// </summary>
        private void GetTAKAs(int pTAKAROW, string pLotNo, bool allSelect)
        {
            DataTable dt = new DataTable();
            try
            {
                this.Cursor = Cursors.WaitCursor;
                dt = Services.GetJOBTAKAs(pLotNo, Convert.ToInt32(Val(txt_Account.Tag)),
                                            _CompanyID, Convert.ToInt32(Val(txt_Bill.Tag)), conn);
                // An empty result only shows a warning and leaves both grids unchanged.
                if ((dt.Rows.Count > 0))
                {
                    if (TAKAWISE_ENTRY)
                    {
                        var takaGrid = flx_taka_Entry;
                        // Setting Rows.Count to 1 keeps just the header row, so the picker shows
                        // only this lot's pieces; turning Redraw off stops repainting while rows
                        // are added, and it is turned back on after the loop.
                        takaGrid.Rows.Count = 1;
                        takaGrid.Redraw = false;

                        int TakaRow;
                        foreach (DataRow dr in dt.Rows)
                        {
                            TakaRow = takaGrid.Rows.Add().Index;
                            // Srno is the grid row index padded to three digits, so row 3 shows
                            // "003".
                            takaGrid[TakaRow, "Srno"] = Strings.Format(TakaRow, "000");
                            takaGrid[TakaRow, "desc1"] = dr["DESC1"];
                            takaGrid[TakaRow, "lotno"] = pLotNo;
                            takaGrid[TakaRow, "WASTE"] = dr["WASTE"];
                            takaGrid[TakaRow, "dpcs"] = dr["dpcs"];
                            // The delivered count dpcs seeds CONPCS and pcs as well, so both start
                            // equal to it until the user edits them.
                            takaGrid[TakaRow, "CONPCS"] = dr["dpcs"];
                            takaGrid[TakaRow, "pcs"] = dr["dpcs"];
                            takaGrid[TakaRow, "ITEMCODE"] = dr["itemcode"];
                            takaGrid[TakaRow, "RATE"] = dr["rate"];
                            takaGrid[TakaRow, "ACITEMRATE"] = dr["rate"];
                            takaGrid[TakaRow, "uid"] = dr["uid"];
                            takaGrid[TakaRow, "PUR_BILL_ID"] = dr["ubillid"];
                            // TAKA holds the lot's TAKAROW value; SaveTakaRows later skips checked
                            // rows whose TAKA is 0 and groups TAKA_TABLE rows by this number.
                            takaGrid[TakaRow, "TAKA"] = pTAKAROW;
                            takaGrid[TakaRow, "JCL"] = dr["JCL"];
                            takaGrid[TakaRow, "JFRESH"] = dr["JFRESH"];
                            takaGrid[TakaRow, "JPLAIN"] = dr["JPLAIN"];
                            takaGrid[TakaRow, "JRANGE"] = dr["JRANGE"];
                            takaGrid[TakaRow, "JRREMARK"] = dr["JRREMARK"];
                            takaGrid[TakaRow, "JRF"] = dr["JRF"];
                            takaGrid[TakaRow, "JSECOND"] = dr["JSECOND"];
                            takaGrid[TakaRow, "JTYPE"] = dr["JTYPE"];
                            takaGrid[TakaRow, "OUT_BILL_ID"] = dr["billid"];
                            // Rows for which GetExistedLOTTAKA returns true for this lot, TAKA and
                            // uid are painted red and always checked.
                            if (GetExistedLOTTAKA(pLotNo, pTAKAROW, Conversions.ToString(dr["uid"])))
                            {
                                takaGrid.GetCellRange(TakaRow, 1, TakaRow, takaGrid.Cols.Count - 1).StyleNew.ForeColor = Color.Red;
                                takaGrid[TakaRow, fLOT.SEL] = true;
                            }
                            else
                            {
                                takaGrid.GetCellRange(TakaRow, 1, TakaRow, takaGrid.Cols.Count - 1).StyleNew.ForeColor = Color.Black;
                                // Other rows are painted black; in EditMode they start unchecked,
                                // otherwise they start checked, so a new entry takes every piece
                                // by default.
                                if (EditMode)
                                    takaGrid[TakaRow, fLOT.SEL] = false;
                                else
                                    takaGrid[TakaRow, fLOT.SEL] = true;
                            }
                        }
                        takaGrid.Redraw = true;
                        // OK stays disabled unless at least one piece row is checked.
                        btn_o_ok.Enabled = ValidateTakaSel();
                    }
                    else
                    {
                        var entryGrid = flx_Entry;
                        // The first data row goes into the current grid row, each later one into
                        // a new row, as SaveTakaRows does with the chosen pieces.
                        int Trow = entryGrid.Row;
                        foreach (DataRow dr in dt.Rows)
                        {
                            // DataRow does not overload !=, so this is a reference test: only the
                            // first row object of dt stays on the current grid row.
                            if (dr != dt.Rows[0])
                                Trow = entryGrid.Rows.Add().Index;
                            foreach (DataColumn dc in dt.Columns)
                            {
                                // Columns whose names exist in flx_Entry are copied as they are;
                                // CPCS and CQTY are mapped to CONPCS and CONQTY from DPCS and
                                // DQTY, and any other unmatched column is dropped.
                                if (FindColumn(dc.ColumnName) >= 0)
                                    entryGrid[Trow, dc.ColumnName] = dr[dc];
                                else
                                {
                                    switch (dc.ColumnName.ToUpper())
                                    {
                                        case "CPCS":
                                            {
                                                entryGrid[Trow, "CONPCS"] = dr["DPCS"];
                                                break;
                                            }

                                        case "CQTY":
                                            {
                                                entryGrid[Trow, "CONQTY"] = dr["DQTY"];
                                                break;
                                            }
                                    }
                                }
                            }
                            entryGrid[Trow, "SRNO"] = Strings.Format(Trow, "000");
                            entryGrid[Trow, "TAKA"] = pTAKAROW;
                            entryGrid[Trow, "desc1"] = dr["DESC1"];
                            entryGrid[Trow, "PUR_BILL_ID"] = dr["ubillid"];
                            entryGrid[Trow, "OUT_BILL_ID"] = dr["billid"];
                            // Here uid takes the takarow column, while the picker path fills uid
                            // from the uid column.
                            entryGrid[Trow, "uid"] = dr["takarow"];
                            // PCS and QTY start at 0 while the converted counts stay filled in.
                            entryGrid[Trow, "PCS"] = 0;
                            entryGrid[Trow, "QTY"] = 0;
                        }

                    }
                }
                else
                {
                    MessageBox.Show("There is no Taka data or referred LOT Number not valid.", 
                                    My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception ex)
            {
                // Errors go to Exceptions with the method name; the finally block disposes dt and
                // restores the cursor even when the service call fails.
                Exceptions(ex.Message, "GetTAKAs");
            }
            finally
            {
                dt.Dispose();
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Unchecks SEL on every lot data row except mRow; SelectLOT passes 0, which the loop
        /// starting at 1 never reaches, so every lot is cleared.
        /// </summary>
        private void DeselectLOT(int mRow)
        {
            try
            {
                var lotGrid = flx_lots;
                int r;
                var loopTo = lotGrid.Rows.Count - 1;
                for (r = 1; r <= loopTo; r++)
                {
                    if (r != mRow)
                        lotGrid.SetCellCheck(r, fLOT.SEL, CheckEnum.Unchecked);
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "DeselectLOT");
            }
        }

        private void txt_search_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Enter with search text selects the row that SearchLOT last positioned; Enter with
            // empty text only moves focus to the SEL column of the lot grid.
            if (Strings.Asc(e.KeyChar) == 13)
            {
                if (txt_search.Text.Trim().Length > 0)
                {
                    SelectLOT();
                }
                else
                {
                    ((Control)flx_lots).Focus();
                    flx_lots.Col = fLOT.SEL;
                }
            }
        }

        private void SearchLOT()
        {
            try
            {
                int K;
                var lotGrid = flx_lots;
                // FindRow searches from row 1 in the LOT column, ignoring case and without
                // requiring the whole cell to match; a result above 0 is a data row.
                K = lotGrid.FindRow(txt_search.Text.Trim(), 1, fLOT.LOT, false, false, false);
                if (K > 0)
                {
                    if (txt_search.Text.Trim().Length == 0)
                        lbl_msg.Text = (lotGrid.Rows.Count - 1).ToString() + " Item(s) found.";
                    else
                    {
                        lbl_msg.Text = FindItems(txt_search.Text, fLOT.LOT) + " Item(s) found that start with '" + txt_search.Text + "'";
                    }

                    btn_o_ok.Enabled = true;
                    // Moving the cursor here is what lets SelectLOT, triggered by Enter, act on
                    // the matched lot.
                    lotGrid.Row = K;
                }
                else
                {
                    btn_o_ok.Enabled = false;
                    lbl_msg.Text = "No item(s) found !";
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SearchLOT");
            }
        }

        private void txt_search_TextChanged(object sender, EventArgs e)
        {
            SearchLOT();
        }

        private void SelectLOT()
        {
            // The row is read before the dialog, so the lot under the cursor is the one loaded.
            int Trow = flx_lots.Row;
            try
            {
                var lotGrid = flx_lots;
                if (MessageBox.Show("Do you want to select the referred LOT Number and its items?", 
                                    My.MyProject.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, 
                                    MessageBoxDefaultButton.Button1)== DialogResult.Yes)
                {
                    // Clearing every check and then checking Trow leaves exactly one lot checked.
                    DeselectLOT(0);
                    lotGrid.SetCellCheck(Trow, fLOT.SEL, CheckEnum.Checked);
                    // TAKAROW and LOT are read as display text; a TAKAROW that is not numeric
                    // makes ToInteger throw, and the catch reports it.
                    GetTAKAs(Conversions.ToInteger(lotGrid.GetDataDisplay(Trow, fLOT.TAKAROW)),
                                lotGrid.GetDataDisplay(Trow, fLOT.LOT), true);
                    btn_o_ok.Focus();
                }
                else
                {
                    ((Control)flx_lots).Focus();
                    flx_lots.Col = fLOT.SEL;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SelectLOT");
            }
        }

        /// <summary>
        /// Counts lot rows whose trimmed upper-case text in column pCol starts with the trimmed
        /// upper-case fString; for "ab", Mid takes "AB" from "ABC12" and counts it. An error ends
        /// the count silently and returns the rows counted so far.
        /// </summary>
        private int FindItems(string fString, int pCol)
        {
            int J = 0;
            int Length = fString.Trim().Length;
            try
            {
                var lotGrid = flx_lots;
                int R;
                var loopTo = lotGrid.Rows.Count - 1;
                for (R = 1; R <= loopTo; R++)
                {
                    if (Operators.CompareString(Strings.Mid(lotGrid.GetDataDisplay(R, pCol).Trim().ToUpper(), 1, Length), fString.Trim().ToUpper(), false) == 0)
                        J = J + 1;
                }
            }
            catch (Exception)
            {
            }

            return J;
        }

        private void flx_taka_Entry_AfterEdit(object sender, RowColEventArgs e)
        {
            // Each edit re-checks the OK button only when SEL changed, and always re-evaluates
            // that row's formulas and totals.
            if (e.Col == flx_taka_Entry.Cols["SEL"].Index)
                btn_o_ok.Enabled = ValidateTakaSel();
            EvaluatateFormulaAndTotals(e.Row, flx_taka_Entry);

            var takaGrid = flx_taka_Entry;
            if (e.Col == takaGrid.Cols["conpcs"].Index)
            {
                // An edit of conpcs in row 1 is copied to every later row, and each of those rows
                // is re-evaluated, so row 1 fills the whole column; edits on other rows touch only
                // their own row.
                if (e.Row == 1)
                {
                    int r;
                    var loopTo = takaGrid.Rows.Count - 1;
                    for (r = 2; r <= loopTo; r++)
                    {
                        takaGrid[r, "conpcs"] =  takaGrid.GetDataDisplay(e.Row, "conpcs");
                        EvaluatateFormulaAndTotals(r, flx_taka_Entry);
                    }
                }
            }
            if (e.Col == takaGrid.Cols["pcs"].Index)
            {
                // pcs fills down from row 1 in the same way as conpcs.
                if (e.Row == 1)
                {
                    int r;
                    var loopTo1 = takaGrid.Rows.Count - 1;
                    for (r = 2; r <= loopTo1; r++)
                    {
                        takaGrid[r, "pcs"] = takaGrid.GetDataDisplay(e.Row, "pcs");
                        EvaluatateFormulaAndTotals(r, flx_taka_Entry);
                    }
                }
            }
        }

        private void btn_o_ok_Click(object sender, EventArgs e)
        {
            // The TAKA number to save is taken from the Tag of pnl_odr_lst.
            ShowTakaEntry(false, 0, 0, "");
            SaveTakaRows(Conversions.ToInteger(pnl_odr_lst.Tag));
        }

        private void SaveTakaRows(int pTakaRow)
        {
            DataRow[] R;
            try
            {
                // Earlier rows saved for this TAKA are removed first, so saving the same lot again
                // replaces its pieces instead of adding duplicates.
                R = TAKA_TABLE.Select("TAKA=" + Conversions.ToString(pTakaRow));
                var takaGrid = flx_taka_Entry;
                int J;
                DataRow NEWTAKA;
                int mRow = 0;
                if (R.Length > 0)
                    RemoveTakaEntries(pTakaRow);
                var loopTo = takaGrid.Rows.Count - 1;
                for (J = 1; J <= loopTo; J++)
                {
                    if (takaGrid.GetCellCheck(J, takaGrid.Cols["SEL"].Index) == CheckEnum.Checked)
                    {
                        if (Val(takaGrid.GetDataDisplay(J, takaGrid.Cols["TAKA"].Index)) != 0d)
                        {
                            NEWTAKA = TAKA_TABLE.NewRow();
                            // Only grid row 1 writes into the current flx_Entry row; every later
                            // saved piece appends a new entry row.
                            if (J == 1)
                                mRow = flx_Entry.Row;
                            else
                                mRow = flx_Entry.Rows.Add().Index;
                            int C;
                            var loopTo1 = takaGrid.Cols.Count - 1;
                            for (C = 1; C <= loopTo1; C++)
                            {
                                // Each grid column is stored under the same name in the new
                                // DataRow, with "0" when the value is DBNull; TAKA_TABLE needs a
                                // column for every grid column name, because a missing one throws
                                // and the catch ends the save.
                                NEWTAKA[takaGrid.Cols[C].Name] = Interaction.IIf(Information.IsDBNull(takaGrid.GetDataDisplay(J, takaGrid.Cols[C].Name)), "0", takaGrid.GetDataDisplay(J, takaGrid.Cols[C].Name));
                                if (FindColumn(takaGrid.Cols[C].Name) >= 0)
                                    flx_Entry[mRow, takaGrid.Cols[C].Name] = takaGrid.GetDataDisplay(J, takaGrid.Cols[C].Name);
                                else
                                {
                                    // SRNO here uses two digits, so entry row 7 shows "07", unlike
                                    // the three-digit numbering in GetTAKAs.
                                    flx_Entry[mRow, "SRNO"] = Strings.Format(mRow, "00");
                                }
                            }
                            TAKA_TABLE.Rows.Add(NEWTAKA);
                            EvaluatateFormulaAndTotals(mRow, flx_Entry);
                        }
                    }
                }
                // Net amount is recalculated once after all pieces are added; focus then passes
                // through flx_Entry to btn_Save.
                CalculateNETAmount(true);
                ((Control)flx_Entry).Focus();
                btn_Save.Focus();
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SaveTakaRows");
            }
            finally
            {
                R = null;
            }
        }
        /// <summary>
        /// Select returns a separate array, so removing the matched rows from TAKA_TABLE.Rows
        /// inside the loop does not disturb the iteration.
        /// </summary>
        public void RemoveTakaEntries(int pTakaRow)
        {
            DataRow[] R = TAKA_TABLE.Select("TAKA=" + Conversions.ToString(pTakaRow));
            if ((R.Length > 0))
            {
                int J;
                var loopTo = R.Length - 1;
                for (J = 0; J <= loopTo; J++)
                    TAKA_TABLE.Rows.Remove(R[J]);
            }
            R = null;
        }
        /// <summary>
        /// Returns true at the first row whose sel cell compares equal to true; a grid holding only
        /// its header row runs no iterations and returns false, as does an error.
        /// </summary>
        private bool ValidateTakaSel()
        {
            bool ValidateTakaSel = false;
            try
            {
                var takaGrid = flx_taka_Entry;
                if ((takaGrid.Rows.Count >= 1))
                {
                    int J;
                    var loopTo = takaGrid.Rows.Count - 1;
                    for (J = 1; J <= loopTo; J++)
                    {
                        if (Operators.ConditionalCompareObjectEqual(takaGrid[J, takaGrid.Cols["sel"].Index], true, false))
                        {
                            ValidateTakaSel = true;
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ValidateTakaSel");
            }

            return ValidateTakaSel;
        }

        /// <summary>
        /// Holds one int per add/less grid column, each defaulting to 0 until assigned.
        /// </summary>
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
        }
        /// <summary>
        /// Numbering starts at 1, so All is 1, AccountList is 2 and Godown is 9.
        /// </summary>
        private enum EumRefresh
        {
            All = 1,
            AccountList,
            EntryType,
            ItemList,
            Broker,
            Transporter,
            Haste,
            Checker,
            Godown
        }

        /// <summary>
        /// Holds one int per lot-grid column; the code above passes fLOT.SEL, fLOT.LOT and
        /// fLOT.TAKAROW where lot-grid column numbers are expected.
        /// </summary>
        public struct flxLOT
        {
            public int SrNo;
            public int SEL;
            public int LOT;
            public int Voucher;
            public int Challan;
            public int chDate;
            public int Mill;
            public int outbillid;
            public int TAKAROW;
        }
    }
}
