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
        /// Loads the pieces of lot pLotNo into either the per-piece grid (TAKAWISE_ENTRY) or
        /// straight into the current row of flx_Entry. allSelect is not read here; selection
        /// depends only on GetExistedLOTTAKA and EditMode.
        /// </summary>
        private void GetTAKAs(int pTAKAROW, string pLotNo, bool allSelect)
        {
            DataTable dt = new DataTable();
            try
            {
                this.Cursor = Cursors.WaitCursor;
                dt = Services.GetJOBTAKAs(pLotNo, Convert.ToInt32(Val(txt_Account.Tag)),
                                            _CompanyID, Convert.ToInt32(Val(txt_Bill.Tag)), conn);
                if ((dt.Rows.Count > 0))
                {
                    if (TAKAWISE_ENTRY)
                    {
                        var _with1 = flx_taka_Entry;
                        // Keeps only the header row so pieces from a previously picked lot do not
                        // stay mixed in with the new ones.
                        _with1.Rows.Count = 1;
                        // Redraw is off during the bulk fill and turned back on after the loop. If
                        // the loop throws, the catch does not restore it.
                        _with1.Redraw = false;

                        int TakaRow;
                        foreach (DataRow dr in dt.Rows)
                        {
                            TakaRow = _with1.Rows.Add().Index;
                            _with1[TakaRow, "Srno"] = Strings.Format(TakaRow, "000");
                            _with1[TakaRow, "desc1"] = dr["DESC1"];
                            _with1[TakaRow, "lotno"] = pLotNo;
                            _with1[TakaRow, "WASTE"] = dr["WASTE"];
                            _with1[TakaRow, "dpcs"] = dr["dpcs"];
                            // CONPCS and pcs both start out equal to the delivered pieces (dpcs),
                            // so an untouched row returns the full quantity.
                            _with1[TakaRow, "CONPCS"] = dr["dpcs"];
                            _with1[TakaRow, "pcs"] = dr["dpcs"];
                            _with1[TakaRow, "ITEMCODE"] = dr["itemcode"];
                            _with1[TakaRow, "RATE"] = dr["rate"];
                            _with1[TakaRow, "ACITEMRATE"] = dr["rate"];
                            _with1[TakaRow, "uid"] = dr["uid"];
                            _with1[TakaRow, "PUR_BILL_ID"] = dr["ubillid"];
                            // TAKA holds the lot's TAKAROW key. SaveTakaRows skips rows whose TAKA
                            // is zero, and RemoveTakaEntries deletes working-table rows by this
                            // value.
                            _with1[TakaRow, "TAKA"] = pTAKAROW;
                            _with1[TakaRow, "JCL"] = dr["JCL"];
                            _with1[TakaRow, "JFRESH"] = dr["JFRESH"];
                            _with1[TakaRow, "JPLAIN"] = dr["JPLAIN"];
                            _with1[TakaRow, "JRANGE"] = dr["JRANGE"];
                            _with1[TakaRow, "JRREMARK"] = dr["JRREMARK"];
                            _with1[TakaRow, "JRF"] = dr["JRF"];
                            _with1[TakaRow, "JSECOND"] = dr["JSECOND"];
                            _with1[TakaRow, "JTYPE"] = dr["JTYPE"];
                            _with1[TakaRow, "OUT_BILL_ID"] = dr["billid"];
                            // Pieces already held in the working table for this lot are shown in
                            // red and kept ticked, so reopening a lot keeps what was chosen
                            // before. New pieces are ticked only outside edit mode.
                            if (GetExistedLOTTAKA(pLotNo, pTAKAROW, Conversions.ToString(dr["uid"])))
                            {
                                _with1.GetCellRange(TakaRow, 1, TakaRow, _with1.Cols.Count - 1).StyleNew.ForeColor = Color.Red;
                                _with1[TakaRow, fLOT.SEL] = true;
                            }
                            else
                            {
                                _with1.GetCellRange(TakaRow, 1, TakaRow, _with1.Cols.Count - 1).StyleNew.ForeColor = Color.Black;
                                if (EditMode)
                                    _with1[TakaRow, fLOT.SEL] = false;
                                else
                                    _with1[TakaRow, fLOT.SEL] = true;
                            }
                        }
                        _with1.Redraw = true;
                        // OK stays disabled until at least one piece is ticked.
                        btn_o_ok.Enabled = ValidateTakaSel();
                    }
                    else
                    {
                        var _with2 = flx_Entry;
                        // The first data row goes into the current grid row, each later one into
                        // a new row, as SaveTakaRows does with the chosen pieces.
                        int Trow = _with2.Row;
                        foreach (DataRow dr in dt.Rows)
                        {
                            if (dr != dt.Rows[0])
                                Trow = _with2.Rows.Add().Index;
                            foreach (DataColumn dc in dt.Columns)
                            {
                                // Columns with the same name in the grid are copied straight
                                // across. CPCS and CQTY have no matching column and are taken from
                                // DPCS and DQTY instead.
                                if (FindColumn(dc.ColumnName) >= 0)
                                    _with2[Trow, dc.ColumnName] = dr[dc];
                                else
                                {
                                    switch (dc.ColumnName.ToUpper())
                                    {
                                        case "CPCS":
                                            {
                                                _with2[Trow, "CONPCS"] = dr["DPCS"];
                                                break;
                                            }

                                        case "CQTY":
                                            {
                                                _with2[Trow, "CONQTY"] = dr["DQTY"];
                                                break;
                                            }
                                    }
                                }
                            }
                            _with2[Trow, "SRNO"] = Strings.Format(Trow, "000");
                            _with2[Trow, "TAKA"] = pTAKAROW;
                            _with2[Trow, "desc1"] = dr["DESC1"];
                            _with2[Trow, "PUR_BILL_ID"] = dr["ubillid"];
                            _with2[Trow, "OUT_BILL_ID"] = dr["billid"];
                            // In this branch uid carries the takarow value, not the row's uid as
                            // in the per-piece grid.
                            _with2[Trow, "uid"] = dr["takarow"];
                            // PCS and QTY start at zero, so the user has to enter the received
                            // quantities.
                            _with2[Trow, "PCS"] = 0;
                            _with2[Trow, "QTY"] = 0;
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
                Exceptions(ex.Message, "GetTAKAs");
            }
            finally
            {
                // The table is disposed even when the query or the fill fails.
                dt.Dispose();
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Unticks every lot row except mRow. Passing 0 (the header row) clears them all.
        /// </summary>
        private void DeselectLOT(int mRow)
        {
            try
            {
                var _with3 = flx_lots;
                int r;
                var loopTo = _with3.Rows.Count - 1;
                for (r = 1; r <= loopTo; r++)
                {
                    if (r != mRow)
                        _with3.SetCellCheck(r, fLOT.SEL, CheckEnum.Unchecked);
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "DeselectLOT");
            }
        }

        private void txt_search_KeyPress(object sender, KeyPressEventArgs e)
        {
            // 13 is the Enter key. With text in the box it confirms the highlighted lot; with an
            // empty box it moves focus into the lot grid's tick column.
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
                var _with4 = flx_lots;
                // Looks for the first lot whose number matches the typed text, starting at row 1
                // so the header is skipped. A result of -1 or 0 means no match, which also
                // disables OK.
                K = _with4.FindRow(txt_search.Text.Trim(), 1, fLOT.LOT, false, false, false);
                if (K > 0)
                {
                    if (txt_search.Text.Trim().Length == 0)
                        lbl_msg.Text = (_with4.Rows.Count - 1).ToString() + " Item(s) found.";
                    else
                    {
                        // The count uses FindItems, a case-insensitive prefix match, so it can
                        // differ from the single row FindRow landed on.
                        lbl_msg.Text = FindItems(txt_search.Text, fLOT.LOT) + " Item(s) found that start with '" + txt_search.Text + "'";
                    }

                    btn_o_ok.Enabled = true;
                    _with4.Row = K;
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
            // The row is read before the confirmation prompt, so the lot highlighted at that
            // moment is the one loaded.
            int Trow = flx_lots.Row;
            try
            {
                var _with5 = flx_lots;
                if (MessageBox.Show("Do you want to select the referred LOT Number and its items?", 
                                    My.MyProject.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, 
                                    MessageBoxDefaultButton.Button1)== DialogResult.Yes)
                {
                    // Only one lot can be ticked at a time: all are cleared first and then the
                    // chosen row is ticked.
                    DeselectLOT(0);
                    _with5.SetCellCheck(Trow, fLOT.SEL, CheckEnum.Checked);
                    GetTAKAs(Conversions.ToInteger(_with5.GetDataDisplay(Trow, fLOT.TAKAROW)),
                                _with5.GetDataDisplay(Trow, fLOT.LOT), true);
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

        private int FindItems(string fString, int pCol)
        {
            int J = 0;
            // Counts rows whose lot text starts with fString, ignoring case and surrounding
            // spaces. For example "ab" matches "ABC 1". An empty string gives a prefix length of
            // 0, which matches every row. Any error leaves the count found so far.
            int Length = fString.Trim().Length;
            try
            {
                var _with6 = flx_lots;
                int R;
                var loopTo = _with6.Rows.Count - 1;
                for (R = 1; R <= loopTo; R++)
                {
                    if (Operators.CompareString(Strings.Mid(_with6.GetDataDisplay(R, pCol).Trim().ToUpper(), 1, Length), fString.Trim().ToUpper(), false) == 0)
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
            if (e.Col == flx_taka_Entry.Cols["SEL"].Index)
                btn_o_ok.Enabled = ValidateTakaSel();
            // Recalculates the edited row before any copying down.
            EvaluatateFormulaAndTotals(e.Row, flx_taka_Entry);

            var _with7 = flx_taka_Entry;
            if (e.Col == _with7.Cols["conpcs"].Index)
            {
                // Editing conpcs or pcs on the first piece copies the value to every later piece
                // and recalculates each one. Edits on other rows affect only that row.
                if (e.Row == 1)
                {
                    int r;
                    var loopTo = _with7.Rows.Count - 1;
                    for (r = 2; r <= loopTo; r++)
                    {
                        _with7[r, "conpcs"] =  _with7.GetDataDisplay(e.Row, "conpcs");
                        EvaluatateFormulaAndTotals(r, flx_taka_Entry);
                    }
                }
            }
            if (e.Col == _with7.Cols["pcs"].Index)
            {
                if (e.Row == 1)
                {
                    int r;
                    var loopTo1 = _with7.Rows.Count - 1;
                    for (r = 2; r <= loopTo1; r++)
                    {
                        _with7[r, "pcs"] = _with7.GetDataDisplay(e.Row, "pcs");
                        EvaluatateFormulaAndTotals(r, flx_taka_Entry);
                    }
                }
            }
        }

        private void btn_o_ok_Click(object sender, EventArgs e)
        {
            // The piece panel is hidden before saving. The lot key comes from pnl_odr_lst.Tag,
            // which must hold an integer or the conversion throws.
            ShowTakaEntry(false, 0, 0, "");
            SaveTakaRows(Conversions.ToInteger(pnl_odr_lst.Tag));
        }

        private void SaveTakaRows(int pTakaRow)
        {
            DataRow[] R;
            try
            {
                R = TAKA_TABLE.Select("TAKA=" + Conversions.ToString(pTakaRow));
                var _with8 = flx_taka_Entry;
                int J;
                DataRow NEWTAKA;
                int mRow = 0;
                // Any earlier rows for this lot are removed first, so saving the same lot twice
                // replaces its pieces instead of duplicating them.
                if (R.Length > 0)
                    RemoveTakaEntries(pTakaRow);
                var loopTo = _with8.Rows.Count - 1;
                for (J = 1; J <= loopTo; J++)
                {
                    if (_with8.GetCellCheck(J, _with8.Cols["SEL"].Index) == CheckEnum.Checked)
                    {
                        if (Val(_with8.GetDataDisplay(J, _with8.Cols["TAKA"].Index)) != 0d)
                        {
                            NEWTAKA = TAKA_TABLE.NewRow();
                            // The first grid row reuses the current entry row, and each later
                            // ticked piece gets a new row. If row 1 is unticked, the current entry
                            // row is left untouched.
                            if (J == 1)
                                mRow = flx_Entry.Row;
                            else
                                mRow = flx_Entry.Rows.Add().Index;
                            int C;
                            var loopTo1 = _with8.Cols.Count - 1;
                            for (C = 1; C <= loopTo1; C++)
                            {
                                // Every column of the piece grid must also exist in TAKA_TABLE,
                                // otherwise the assignment throws and the rest are skipped. DBNull
                                // is stored as "0".
                                NEWTAKA[_with8.Cols[C].Name] = Interaction.IIf(Information.IsDBNull(_with8.GetDataDisplay(J, _with8.Cols[C].Name)), "0", _with8.GetDataDisplay(J, _with8.Cols[C].Name));
                                if (FindColumn(_with8.Cols[C].Name) >= 0)
                                    flx_Entry[mRow, _with8.Cols[C].Name] = _with8.GetDataDisplay(J, _with8.Cols[C].Name);
                                else
                                {
                                    // Columns missing from flx_Entry only refresh the serial
                                    // number, in two-digit form (e.g. row 7 -> "07"), unlike the
                                    // three-digit form used in GetTAKAs.
                                    flx_Entry[mRow, "SRNO"] = Strings.Format(mRow, "00");
                                }
                            }
                            TAKA_TABLE.Rows.Add(NEWTAKA);
                            EvaluatateFormulaAndTotals(mRow, flx_Entry);
                        }
                    }
                }
                // Totals are recalculated once, after all the pieces have been added.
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
        public void RemoveTakaEntries(int pTakaRow)
        {
            // Matching rows are gathered with Select before any are removed, so removing them does
            // not disturb the loop. The filter is built from an int, so it is always numeric.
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
        /// Returns true as soon as any piece row has SEL equal to true. An empty grid or an error
        /// returns false.
        /// </summary>
        private bool ValidateTakaSel()
        {
            bool ValidateTakaSel = false;
            try
            {
                var _with9 = flx_taka_Entry;
                if ((_with9.Rows.Count >= 1))
                {
                    int J;
                    var loopTo = _with9.Rows.Count - 1;
                    for (J = 1; J <= loopTo; J++)
                    {
                        if (Operators.ConditionalCompareObjectEqual(_with9[J, _with9.Cols["sel"].Index], true, false))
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
        /// These fields hold column positions for the add/less grid.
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
        private enum EumRefresh
        {
            /// <summary>
            /// Starts at 1; each following member takes the next value (AccountList = 2, and so
            /// on).
            /// </summary>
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
        /// Holds column indexes for the lot grid, such as SEL, LOT and TAKAROW used above.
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
