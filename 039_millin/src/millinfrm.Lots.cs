/*
 * Handles lot numbers for outward challans in this form. Pressing Enter in the challan box runs
 * LoadLOTDetails, which finds the challan and shows its mill, weaver, LR number and outward and
 * inward totals. If the challan has a lot and at least one inward, LoadLOTInward lists the inwards
 * and a row can be opened in a new form. Otherwise a lot number can be typed, and UpdateLOT writes
 * it to the challan's billmaster, btrans and takas rows. txt_lotd_challn.Tag carries the found
 * challan id from the load to the update, with 0 meaning none. Other members reverse received
 * counters when a bill is removed, store consumed totals from the entry grid and add a default
 * add/less line.
 */
#pragma warning disable CS1591, CS0108, CS0114, CS0109, CS8600, CS8602, CS8604, CS8618, CS8625, CS8629, CS8765, CS8767

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Runtime.CompilerServices;

namespace millin
{
    public partial class millinfrm : global::System.Windows.Forms.Form
    {
        /// <summary>
        /// Opens its own connection rather than using the form's conn, and reads every btrans row
        /// of the given bill joined to its billmaster row. The join supplies AcTrnasid, which
        /// narrows the counter update to bills of the same account. When the bill has no rows,
        /// nothing is changed.
        /// </summary>
        private void Deldata(int NewBillMasterTransID)
        {
            string SQL = "";
            var dtbl = new System.Data.DataTable();
            try
            {
                using (var MyConn = new global::MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString))
                {
                    MyConn.Open();
                    dtbl.Clear();
                    SQL = " select * from btrans a " + " left join billmaster b on b.trnasid = a.BillTransid " + " where a.billtransid = " + NewBillMasterTransID + ";";

                    using (var Adap = new global::MySql.Data.MySqlClient.MySqlDataAdapter(SQL, MyConn))
                        Adap.Fill(dtbl);
                    if (dtbl.Rows.Count > 0)
                    {
                        for (int i = 0, loopTo = dtbl.Rows.Count - 1; i <= loopTo; i++)
                        {
                            // For each received row, subtracts its PCS, qty and Short from the
                            // Rpcs/rqty/RShort counters of every btrans row with the same lot
                            // number whose bill belongs to the same account in menu types
                            // 3200-3299 of this company. Null or empty PCS, qty or Short values
                            // are taken as 0.
                            Services.ExecuteQuery("update btrans set Rpcs = Rpcs - " + SqlNumber(dtbl.Rows[i]["PCS"]) + ", rqty = rqty - " + SqlNumber(dtbl.Rows[i]["qty"]) + ", RShort = RShort - " + SqlNumber(dtbl.Rows[i]["Short"]) + " where lotno =  '" + global::MySql.Data.MySqlClient.MySqlHelper.EscapeString(dtbl.Rows[i]["lotno"].ToString()) + "'" + " and billtransid in ( select trnasid from billmaster where actrnasid = " + dtbl.Rows[i]["AcTrnasid"] + " and coid  = " + _CompanyID + " and menutype between 3200 and 3299) ;", true, MyConn);
                            // Resets upd to '0' on the bill this row's out_bill_id points to,
                            // after its counters have been reduced.
                            Services.ExecuteQuery("update billmaster set upd ='0' where Trnasid=" + dtbl.Rows[i]["out_bill_id"] + ";", true, MyConn);
                        }
                    }
                }
            }

            catch (global::System.Exception ex)
            {
                {
                    // Errors here go to a plain message box titled DelData rather than to
                    // Exceptions. A failure stops the loop at the current row.
                    _ = global::System.Windows.Forms.MessageBox.Show(ex.Message, "DelData", global::System.Windows.Forms.MessageBoxButtons.OK);
                }
            }
        }

        private static string SqlNumber(object value)
        {
            if (value == null || value is global::System.DBNull || value.ToString().Trim().Length == 0)
                return "0";
            return global::System.Convert.ToDouble(value, global::System.Globalization.CultureInfo.InvariantCulture).ToString(global::System.Globalization.CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Draws a DodgerBlue rule level with the inward label, 8 pixels below its top. It runs
        /// from 2 pixels right of the label to 5 pixels short of gp_lotd's right edge. The checked
        /// block makes any integer overflow in these sums throw instead of wrapping.
        /// </summary>
        private void gp_filters_Paint(object sender, global::System.Windows.Forms.PaintEventArgs e)
        {
            checked
            {
                e.Graphics.DrawLine(global::System.Drawing.Pens.DodgerBlue, lbl_inw.Left + lbl_inw.Width + 2, lbl_inw.Top + 8, gp_lotd.Width - 5, lbl_inw.Top + 8);
            }
        }

        /// <summary>
        /// Shows or hides the lot panel. While it is shown, the header, entry, grids, add/less box
        /// and every main button are disabled, so only the panel takes input.
        /// </summary>
        private void ShowLOTDetails(bool mShow)
        {
            gpBx_Head_1.Enabled = !mShow;
            gpBx_Entry.Enabled = !mShow;
            OrderListPanel.Enabled = !mShow;
            flx_Misc.Enabled = !mShow;
            flx_Misc_Defalt.Enabled = !mShow;
            flx_ItemList.Enabled = !mShow;
            gpBx_AddLess.Enabled = !mShow;
            btn_Close.Enabled = !mShow;
            btn_Next.Enabled = !mShow;
            btn_Previous.Enabled = !mShow;
            btn_Print.Enabled = !mShow;
            btn_Save.Enabled = !mShow;
            btn_Refresh.Enabled = !mShow;
            if (mShow)
            {
                // Each showing starts at the short height. LoadLOTDetails makes the panel taller
                // only when it has inwards to list.
                gp_lotd.Height = 102;
                // Centres the panel on the form. For example, a form 800 wide and a panel 500 wide
                // give Left = 150.
                gp_lotd.Left = (int)global::System.Math.Round((Width - gp_lotd.Width) / 2d);
                gp_lotd.Top = (int)global::System.Math.Round((Height - gp_lotd.Height) / 2d);
                gp_lotd.BringToFront();
                gp_lotd.Visible = true;
                txt_lotd_challn.Focus();
                txt_lotd_challn.SelectAll();
            }
            else
            {
                gp_lotd.Visible = false;
                // Hiding returns focus to the entry grid.
                _ = flx_Entry.Focus();
            }
        }

        private void btn_lotd_cancel_Click(object sender, global::System.EventArgs e)
        {
            ShowLOTDetails(false);
        }

        private void txt_challn_KeyPress(object sender, global::System.Windows.Forms.KeyPressEventArgs e)
        {
            // Enter (character 13) starts the lookup. The success flag is discarded because
            // LoadLOTDetails already reports problems itself.
            if (Strings.Asc(e.KeyChar) == 13)
                _ = LoadLOTDetails();
        }

        private bool LoadLOTDetails()
        {
            bool functionReturnValue = false;
            string SQL;
            var dt = new global::System.Data.DataTable();
            try
            {
                if (txt_lotd_challn.Text.Trim().Length == 0)
                {
                    _ = global::System.Windows.Forms.MessageBox.Show("Invalid Outward Challan reference.", global::millin.My.MyProject.Application.Info.Title, global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Warning);
                }
                else
                {
                    Cursor = global::System.Windows.Forms.Cursors.WaitCursor;
                    // One row per matching billmaster row. OUT_PCS and OUT_QTY add up the
                    // challan's own btrans lines. IN_ columns add up btrans lines whose
                    // OUT_BILL_ID points back at it, and IFNULL turns "none" into 0. INWARD is the
                    // id of one such inward bill, or 0 when there is none. WEAVER is the party of
                    // the challan's first btrans line.
                    SQL = "SELECT billmaster.TrnasID AS OUT_ID,accountmaster.AcName AS MILL,(SELECT btrans.PARTY FROM btrans WHERE (btrans.BILLTRANSID = OUT_ID) LIMIT 1) AS WEAVER, billmaster.lotno AS LOT,billmaster.LRNumber,ifnull((SELECT btrans.`BILLTRANSID` FROM btrans WHERE (btrans.`OUT_BILL_ID` = OUT_ID) LIMIT 1),0) AS INWARD, ifnull((SELECT SUM(btrans.PCS) FROM btrans WHERE (btrans.`BILLTRANSID` = OUT_ID)),0) AS OUT_PCS, ifnull((SELECT SUM(btrans.QTY) FROM btrans WHERE (btrans.`BILLTRANSID` = OUT_ID)),0) AS OUT_QTY, IFNULL(SUM(INWARD.`PCS`),0) AS IN_PCS,IFNULL(SUM(INWARD.`QTY`),0) AS IN_QTY, IFNULL(SUM(INWARD.`SHORT`),0) AS IN_SHORT, IFNULL(SUM(INWARD.`SHRT_PER`),0) AS IN_SHRT_PER FROM billmaster LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT JOIN `btrans` INWARD ON (INWARD.`OUT_BILL_ID` = billmaster.TrnasID) WHERE (billmaster.Bill = @bill) AND (billmaster.CoID = " + _CompanyID + ") AND (billmaster.MenuType BETWEEN 3200 AND 3299) GROUP BY billmaster.`TrnasID`;";
                    using (var Adap = new global::MySql.Data.MySqlClient.MySqlDataAdapter(SQL, conn))
                    {
                        Adap.SelectCommand.Parameters.AddWithValue("@bill", txt_lotd_challn.Text);
                        Adap.Fill(dt);
                    }
                    // Only the first row is used if several bills share the typed number.
                    if (dt.Rows.Count > 0)
                    {
                        // The challan id kept here is what UpdateLOT later reads to find the rows
                        // to change.
                        txt_lotd_challn.Tag = RuntimeHelpers.GetObjectValue(dt.Rows[0]["OUT_ID"]);
                        txt_lotd_mill.Text = Conversions.ToString(dt.Rows[0]["MILL"]);
                        TXT_LRNO.Text = Conversions.ToString(dt.Rows[0]["LRNumber"]);
                        txt_lotd_weaver.Text = Conversions.ToString(dt.Rows[0]["WEAVER"]);
                        txt_lotd_lot.Text = Conversions.ToString(dt.Rows[0]["LOT"]);
                        txt_lotd_lot.Tag = dt.Rows[0]["LOT"].ToString();
                        txt_lotd_pcs.Text = Conversions.ToString(dt.Rows[0]["IN_PCS"]);
                        txt_lotd_mtrs.Text = Conversion.Val(RuntimeHelpers.GetObjectValue(dt.Rows[0]["IN_QTY"])).ToString("0.00");
                        txt_lotd_short.Text = Conversion.Val(RuntimeHelpers.GetObjectValue(dt.Rows[0]["IN_SHORT"])).ToString("0.00");
                        // Short percent is short divided by short plus inward quantity. For
                        // example, short 5 and quantity 95 give 5 / 100 × 100 = 5.00. A zero total
                        // shows 0.00 instead of dividing by zero.
                        double inShort = Conversion.Val(RuntimeHelpers.GetObjectValue(dt.Rows[0]["IN_SHORT"]));
                        double inTotal = inShort + Conversion.Val(RuntimeHelpers.GetObjectValue(dt.Rows[0]["IN_QTY"]));
                        txt_lotd_shrt_perc.Text = (inTotal != 0d ? (inShort / inTotal) * 100d : 0d).ToString("0.00");
                        txt_lotd_outpcs.Text = Conversions.ToString(dt.Rows[0]["OUT_PCS"]);
                        txt_lotd_outmtrs.Text = Conversion.Val(RuntimeHelpers.GetObjectValue(dt.Rows[0]["OUT_QTY"])).ToString("0.00");
                        // With a lot already set and an inward present, the lot is locked and the
                        // OK button hidden, and the panel grows to show the inward list. In every
                        // other case the lot box stays editable and the list is emptied and
                        // disabled.
                        if (dt.Rows[0]["LOT"].ToString().Trim().Length > 0)
                        {
                            if (Conversion.Val(RuntimeHelpers.GetObjectValue(dt.Rows[0]["INWARD"])) > 0d)
                            {
                                btn_lotd_ok.Visible = false;
                                txt_lotd_lot.ReadOnly = true;
                                txt_lotd_lot.BackColor = global::System.Drawing.Color.White;
                                gp_lotd.Height = 291;
                                gp_lotd.Text = "Add/Show LOT Details [Press Ctrl+Enter / Double click on Inward details to load]";
                                lbl_inw.Text = "Inwards [Press Enter Key to return to Challan Input]";
                                LoadLOTInward((int)global::System.Math.Round(Conversion.Val(RuntimeHelpers.GetObjectValue(dt.Rows[0]["OUT_ID"]))));
                                flx_lotd.Enabled = true;
                                flx_lotd.Focus();
                            }
                            else
                            {
                                btn_lotd_ok.Visible = true;
                                txt_lotd_lot.ReadOnly = false;
                                txt_lotd_lot.BackColor = global::System.Drawing.Color.White;
                                gp_lotd.Height = 102;
                                gp_lotd.Text = "Add/Show LOT Details";
                                lbl_inw.Text = "Inwards";
                                flx_lotd.Rows.Count = 1;
                                flx_lotd.Enabled = false;
                                txt_lotd_lot.Focus();
                            }
                        }
                        else
                        {
                            btn_lotd_ok.Visible = true;
                            txt_lotd_lot.ReadOnly = false;
                            txt_lotd_lot.BackColor = global::System.Drawing.Color.White;
                            gp_lotd.Height = 102;
                            gp_lotd.Text = "Add/Show LOT Details";
                            lbl_inw.Text = "Inwards";
                            flx_lotd.Rows.Count = 1;
                            flx_lotd.Enabled = false;
                            txt_lotd_lot.Focus();
                        }
                        // Centres the panel again because its height may have just changed.
                        gp_lotd.Left = (int)global::System.Math.Round((Width - gp_lotd.Width) / 2d);
                        gp_lotd.Top = (int)global::System.Math.Round((Height - gp_lotd.Height) / 2d);
                        functionReturnValue = true;
                    }
                    else
                    {
                        // A Tag of 0 marks "no challan", which makes UpdateLOT refuse to save.
                        txt_lotd_challn.Tag = 0;
                        _ = global::System.Windows.Forms.MessageBox.Show("Referred challan doesn't exist. Check Mill, Challan and Company.", global::millin.My.MyProject.Application.Info.Title, global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Information);
                        txt_lotd_challn.SelectAll();
                        txt_lotd_challn.Focus();
                    }
                }
            }
            catch (global::System.Exception ex)
            {
                functionReturnValue = false;
                Exceptions(ex.Message, "LoadLOTDetails");
            }
            finally
            {
                dt.Dispose();
                Cursor = global::System.Windows.Forms.Cursors.Default;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Fills flx_lotd with every btrans line whose OUT_BILL_ID is poutid, together with its
        /// bill's voucher, number, date, EPTID and MenuType, ordered by voucher then date. Row 0
        /// stays as the header and data starts at row 1.
        /// </summary>
        private void LoadLOTInward(int poutid)
        {
            var dt = new global::System.Data.DataTable();
            string SQL;
            int mxrw = 0;
            try
            {
                Cursor = global::System.Windows.Forms.Cursors.WaitCursor;
                SQL = "SELECT `billmaster`.VoucherNo as VHNO,`billmaster`.Bill AS BNO, `billmaster`.BillDate AS BDT,btrans.PCS AS PCS,btrans.QTY AS QTY, btrans.SHORT AS SHRT,btrans.SHRT_PER AS SHRT_PRC,btrans.RATE AS RATE, btrans.AMOUNT AS AMT,`billmaster`.EPTID AS EPT,`billmaster`.MenuType AS MNUTYPE FROM btrans INNER JOIN `billmaster` ON (btrans.BILLTRANSID = `billmaster`.TrnasID) WHERE (btrans.OUT_BILL_ID = " + poutid + ") ORDER BY VHNO,BDT;";
                using (var Adap = new global::MySql.Data.MySqlClient.MySqlDataAdapter(SQL, conn))
                    Adap.Fill(dt);
                {
                    var lotGrid = flx_lotd;
                    // Turns off redraw while the rows are written so the grid paints once at the
                    // end.
                    lotGrid.Redraw = false;
                    lotGrid.Rows.Count = 1;
                    if (dt.Rows.Count > 0)
                    {
                        lotGrid.Rows.Count = dt.Rows.Count + 1;
                        foreach (global::System.Data.DataRow rw in dt.Rows)
                        {
                            checked
                            {
                                mxrw += 1;
                                // Serial numbers are zero-padded to three digits, for example 1
                                // becomes "001".
                                lotGrid[mxrw, inwCol.srno] = mxrw.ToString("000");
                                lotGrid[mxrw, inwCol.vhno] = rw["VHNO"];
                                lotGrid[mxrw, inwCol.bno] = rw["BNO"];
                                // Keeps the first 10 characters of the date's string form.
                                lotGrid[mxrw, inwCol.bdt] = Strings.Mid(Conversions.ToString(rw["BDT"]), 1, 10);
                                lotGrid[mxrw, inwCol.pcs] = rw["PCS"];
                                lotGrid[mxrw, inwCol.qty] = Conversion.Val(RuntimeHelpers.GetObjectValue(rw["QTY"])).ToString("0.00");
                                lotGrid[mxrw, inwCol.shrt] = Conversion.Val(RuntimeHelpers.GetObjectValue(rw["SHRT"])).ToString("0.00");
                                lotGrid[mxrw, inwCol.shrt_perc] = Conversion.Val(RuntimeHelpers.GetObjectValue(rw["SHRT_PRC"])).ToString("0.00");
                                lotGrid[mxrw, inwCol.rate] = Conversion.Val(RuntimeHelpers.GetObjectValue(rw["RATE"])).ToString("0.00");
                                lotGrid[mxrw, inwCol.amt] = Conversion.Val(RuntimeHelpers.GetObjectValue(rw["AMT"])).ToString("0.00");
                                // The eptid and menutype cells are what LoadInwardchaln reads to
                                // open the chosen inward.
                                lotGrid[mxrw, inwCol.eptid] = rw["EPT"];
                                lotGrid[mxrw, inwCol.menutype] = rw["MNUTYPE"];
                            }
                        }
                    }
                    lotGrid.Redraw = true;
                }
            }
            catch (global::System.Exception ex)
            {
                Exceptions(ex.Message, "LoadLOTInward");
            }
            finally
            {
                dt.Dispose();
                Cursor = global::System.Windows.Forms.Cursors.Default;
            }
        }

        private void txt_lotd_lot_KeyPress(object sender, global::System.Windows.Forms.KeyPressEventArgs e)
        {
            // Enter moves on to the next control by sending a Tab key.
            if (Strings.Asc(e.KeyChar) == 13)
                global::System.Windows.Forms.SendKeys.Send("{TAB}");
        }

        private void txt_lotd_lot_TextChanged(object sender, global::System.EventArgs e)
        {
            // The OK button is usable only while the lot box holds a non-blank value.
            btn_lotd_ok.Enabled = txt_lotd_lot.Text.Trim().Length > 0;
        }

        /// <summary>
        /// Checks run in order: a non-zero challan id, then SearchLOTNo for the account in
        /// txt_Account.Tag, the typed lot, the challan and the company. When SearchLOTNo returns
        /// true, the lot is reported as existing and nothing is written.
        /// </summary>
        private bool UpdateLOT()
        {
            bool functionReturnValue = false;
            try
            {
                if (Conversion.Val(RuntimeHelpers.GetObjectValue(txt_lotd_challn.Tag)) == 0d)
                {
                    _ = global::System.Windows.Forms.MessageBox.Show("Invalid Challan.", global::millin.My.MyProject.Application.Info.Title, global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Warning);
                    txt_lotd_challn.SelectAll();
                    txt_lotd_challn.Focus();
                }
                else if (Services.SearchLOTNo((int)global::System.Math.Round(Conversion.Val(RuntimeHelpers.GetObjectValue(txt_Account.Tag))), txt_lotd_lot.Text, (int)global::System.Math.Round(Conversion.Val(RuntimeHelpers.GetObjectValue(txt_lotd_challn.Tag))), _CompanyID, conn, false))
                {
                    _ = global::System.Windows.Forms.MessageBox.Show("Referred LOT Number " + txt_lotd_lot.Text + ", already exist.", global::millin.My.MyProject.Application.Info.Title, global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Warning);
                    txt_lotd_lot.SelectAll();
                    txt_lotd_lot.Focus();
                }
                else
                {
                    // The lot is escaped once and reused in all three updates.
                    string lotNo = global::MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_lotd_lot.Text);
                    // Writes the lot to billmaster, then the challan's btrans lines, then its
                    // takas rows. Each update runs only if the previous one succeeded, and true is
                    // returned only when all three do. An update that succeeded is not undone here
                    // when a later one fails.
                    if (Services.ExecuteQuery("UPDATE billmaster SET lotno='" + lotNo + "' WHERE (TrnasID=" + Conversion.Val(RuntimeHelpers.GetObjectValue(txt_lotd_challn.Tag)) + ");", true, conn))
                        if (Services.ExecuteQuery("UPDATE btrans SET lotno='" + lotNo + "' WHERE (BILLTRANSID=" + Conversion.Val(RuntimeHelpers.GetObjectValue(txt_lotd_challn.Tag)) + ");", true, conn))
                            if (Services.ExecuteQuery("UPDATE takas SET lotno='" + lotNo + "' WHERE (billid=" + Conversion.Val(RuntimeHelpers.GetObjectValue(txt_lotd_challn.Tag)) + ");", true, conn))
                                functionReturnValue = true;
                }
            }
            catch (global::System.Exception ex)
            {
                functionReturnValue = false;
                Exceptions(ex.Message, "UpdateLOT");
            }
            return functionReturnValue;
        }

        /// <summary>
        /// After a successful save the panel goes back to its short, editable state ready for the
        /// next challan. The lot, weaver and outward totals are cleared, while the other boxes keep
        /// their values until the next lookup.
        /// </summary>
        private void btn_lotd_ok_Click(object sender, global::System.EventArgs e)
        {
            if (UpdateLOT())
            {
                btn_lotd_ok.Visible = true;
                txt_lotd_lot.ReadOnly = false;
                txt_lotd_lot.BackColor = global::System.Drawing.Color.White;
                gp_lotd.Height = 102;
                gp_lotd.Text = "Add/Show LOT Details";
                flx_lotd.Enabled = false;
                txt_lotd_lot.Clear();
                txt_lotd_weaver.Clear();
                txt_lotd_outpcs.Text = "0";
                txt_lotd_outmtrs.Text = "0.00";
                txt_lotd_challn.Focus();
                txt_lotd_challn.SelectAll();
            }
        }

        /// <summary>
        /// Row 0 is the header, so prow must be 1 or more. Opens a new form instance with the same
        /// MDI parent, database, company, year and user, plus the row's EPTID. It then asks that
        /// form to edit the row's voucher under its menu type, passing the current lot through
        /// SetLOTLocator.
        /// </summary>
        private void LoadInwardchaln(int prow)
        {
            try
            {
                if (prow <= 0)
                    _ = global::System.Windows.Forms.MessageBox.Show("Invalid Data selection.", global::millin.My.MyProject.Application.Info.Title, global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Information);
                else
                {
                    Cursor = global::System.Windows.Forms.Cursors.WaitCursor;
                    // Conversions.ToInteger throws if the hidden cells are blank or not numeric.
                    // The catch then resets the cursor and reports the error.
                    var frm = new millinfrm(MdiParent, Services.GetConnectedDatabaseName, _CompanyID, _AcYear, _UserID, Conversions.ToInteger(flx_lotd.GetDataDisplay(prow, inwCol.eptid)));
                    frm.SetLOTLocator = txt_lotd_lot.Text;
                    frm.EditMeNow(Conversions.ToInteger(flx_lotd.GetDataDisplay(prow, inwCol.menutype)), Conversions.ToInteger(flx_lotd.GetDataDisplay(prow, inwCol.vhno)));
                    Cursor = global::System.Windows.Forms.Cursors.Default;
                }
            }
            catch (global::System.Exception ex)
            {
                Cursor = global::System.Windows.Forms.Cursors.Default;
                Exceptions(ex.Message, "LoadInwardchaln");
            }
        }

        private void flx_lotd_DoubleClick(object sender, global::System.EventArgs e)
        {
            LoadInwardchaln(flx_lotd.Row);
        }

        private void flx_lotd_KeyDown(object sender, global::System.Windows.Forms.KeyEventArgs e)
        {
            // Ctrl+Enter opens the current row, the same as a double click.
            if (e.Control & e.KeyCode == global::System.Windows.Forms.Keys.Return)
                LoadInwardchaln(flx_lotd.Row);
        }

        private void flx_lotd_KeyPress(object sender, global::System.Windows.Forms.KeyPressEventArgs e)
        {
            // Plain Enter leaves the list and returns to the challan box for another lookup.
            if (Strings.Asc(e.KeyChar) == 13)
            {
                txt_lotd_challn.Focus();
                txt_lotd_challn.SelectAll();
            }
        }

        /// <summary>
        /// Stores the entry grid's consumed pieces and quantity on the bill billid, and returns
        /// ExecuteQuery's result. A trailing commit is sent in the same statement text.
        /// </summary>
        private bool UpdateConsumeValues(int billid)
        {
            bool functionReturnValue = false;
            string SQL;
            // Both totals are read before the try block. Each getter catches its own errors and
            // gives 0 instead.
            int conpcs = GetTotalConsumePieces();
            double conqty = GetTotalConsumeQty();
            try
            {
                // Consumed totals come from the entry grid at the moment of the call, so they must
                // be computed after the grid holds its final rows. The double is formatted with
                // the invariant culture, so the SQL always gets a decimal point.
                SQL = "update billmaster set conpcs=" + conpcs + ",conqty=" + conqty.ToString(global::System.Globalization.CultureInfo.InvariantCulture) + " where (TrnasID=" + billid + "); commit;";
                functionReturnValue = Services.ExecuteQuery(SQL, true, conn);
            }
            catch (global::System.Exception ex)
            {
                functionReturnValue = false;
                Exceptions(ex.Message, "UpdateConsumeValues");
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Adds the conpcs cells of grid rows 1 onward whose itemcode parses to more than zero.
        /// Blank codes give 0 under Conversion.Val, so empty rows are skipped.
        /// </summary>
        private int GetTotalConsumePieces()
        {
            int functionReturnValue = 0;
            try
            {
                var entryGrid = flx_Entry;
                int loopTo = entryGrid.Rows.Count - 1;
                for (int i = 1; i <= loopTo; i++)
                {
                    if (Conversion.Val(entryGrid.GetDataDisplay(i, "itemcode")) > 0d)
                        functionReturnValue = (int)global::System.Math.Round(functionReturnValue + Conversion.Val(entryGrid.GetDataDisplay(i, "conpcs")));
                }
            }
            catch (global::System.Exception ex)
            {
                functionReturnValue = 0;
                Exceptions(ex.Message, "UpdateConsumeValues");
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Same row filter as the piece total, but sums conqty as a double with no rounding.
        /// Conversion.Val reads only a leading number with a period as its decimal point, so
        /// "12.5m" counts as 12.5.
        /// </summary>
        private double GetTotalConsumeQty()
        {
            double functionReturnValue = 0d;
            try
            {
                var entryGrid = flx_Entry;
                int loopTo = entryGrid.Rows.Count - 1;
                for (int i = 1; i <= loopTo; i++)
                {
                    if (Conversion.Val(entryGrid.GetDataDisplay(i, "itemcode")) > 0d)
                        functionReturnValue += Conversion.Val(entryGrid.GetDataDisplay(i, "conqty"));
                }
            }
            catch (global::System.Exception ex)
            {
                functionReturnValue = 0.0d;
                Exceptions(ex.Message, "GetTotalConsumeQty");
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Reads the default add/less description from the defaultsas options for this company and
        /// year, in upper case. Nothing is done and false is returned when it is blank or when
        /// FindAL returns true. Otherwise the result is CalculateNETAmount's after the line is
        /// filled in.
        /// </summary>
        private bool LoadStaticAL()
        {
            bool functionReturnValue = false;
            string sTxt;
            int rw;
            try
            {
                using (var hopt = new global::GARRETRA.Options.GetOption(_CompanyID, _AcYear, conn, "defaultsas"))
                {
                    sTxt = hopt.TR_MIN_DEF_AL_DESC.Trim().ToUpper();
                    if (sTxt.Length > 0)
                    {
                        rw = 0;
                        if (FindAL(sTxt) == false)
                        {
                            // With more than the header row present, the description goes into the
                            // grid's current row, and only after the user agrees. Declining leaves
                            // the grid unchanged and returns false.
                            if (flx_AddLess.Rows.Count > 1)
                            {
                                if (global::System.Windows.Forms.MessageBox.Show("Do you want to add static Add/Less Description [" + sTxt + "]?", global::millin.My.MyProject.Application.Info.Title + " - Confirm addition of Static AL", global::System.Windows.Forms.MessageBoxButtons.YesNo, global::System.Windows.Forms.MessageBoxIcon.Question, global::System.Windows.Forms.MessageBoxDefaultButton.Button1) == global::System.Windows.Forms.DialogResult.Yes)
                                {
                                    {
                                        var addLessGrid = flx_AddLess;
                                        rw = addLessGrid.Row;
                                        // recpay_id is set to 0 before SearchAddLessDescription
                                        // fills the row from the description.
                                        addLessGrid[rw, flxALCols.recpay_id] = 0;
                                    }
                                    SearchAddLessDescription(sTxt, rw, true);
                                    functionReturnValue = CalculateNETAmount(false);
                                    _ = flx_AddLess.Focus();
                                    // Focus moves to the rate/amount column so a value can be
                                    // typed straight away.
                                    flx_AddLess.Col = flxALCols.RateAmount;
                                }
                            }
                            else
                            {
                                // With only the header row, a new row is added and filled without
                                // asking.
                                var addLessGrid = flx_AddLess;
                                rw = addLessGrid.Rows.Add().Index;
                                addLessGrid[rw, flxALCols.recpay_id] = 0;
                                SearchAddLessDescription(sTxt, rw, true);
                                functionReturnValue = CalculateNETAmount(false);
                                _ = flx_AddLess.Focus();
                                flx_AddLess.Col = flxALCols.RateAmount;
                            }
                        }
                    }
                }
            }
            catch (global::System.Exception ex)
            {
                Exceptions(ex.Message, "LoadStaticAL");
            }
            return functionReturnValue;
        }
    }
}
