// Bills of the mill inward form: a new bill, loading a saved one, moving between bills, the bill
// master insert and update, the add/less postings, and the roll (taka) panel, as the form's VB twin
// (071 frmTakaInward) has them.
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using MySql.Data.MySqlClient;

namespace millin
{
    public partial class millinfrm
    {
        #region New bill, moving, loading
        /// <summary>
        /// Clears the screen for a new bill: the reservations of the last one are released, the
        /// grids emptied (one blank entry row numbered 01. with taka 1) and a new voucher number
        /// reserved. With pRepeatParty the party account stays.
        /// </summary>
        private void PrepareToNewBill(bool pRepeatParty)
        {
            // The form's Tag holds the reservation of the bill on screen, set from the generated
            // voucher below or by LoadBillMaster, so both kinds of reservation are released before
            // Tag is replaced.
            try
            {
                Services.ReleaseVoucherReservation((int)V(Tag), _DSerial, conn);
                Services.ReleaseEditModeReserveations((int)V(Tag), _DSerial, _mnuType, conn);
                // Resetting EditMode and the two amounts makes the screen count as a new bill; the
                // label shows zero in the company's decimal format.
                EditMode = false;
                NET_AMOUNT = 0;
                ACTUAL_NET_AMOUNT = 0;
                lbl_NetAmount.Text = "Amount : " + 0.0.ToString(COMPANY_DESIMALS_FORMAT);
                // A bill Tag of 0 marks the bill as unsaved; NeighbourBill and RefreshExistedBills
                // read it to decide where Previous and Next lead.
                txt_Bill.Tag = 0;
                txt_Bill.Text = "";
                // Only the party account survives a repeated party; the HSN code, delivery and
                // kept rolls are cleared either way.
                if (!pRepeatParty)
                {
                    txt_Account.Clear();
                    txt_Account.Tag = 0;
                }
                TXT_HSNCODE.Clear();
                txt_delivery.Clear();
                txt_delivery.Tag = 0;
                // TAKA_TABLE holds the rolls kept with the bill, so clearing it drops every roll
                // chosen for the last one.
                TAKA_TABLE.Clear();
                // Rows.Count 1 leaves only the header row; the two totals grids keep their single
                // row, so its cells are blanked one by one.
                flx_Entry.Rows.Count = 1;
                flx_AddLess.Rows.Count = 1;
                for (int i = 0; i < flx_ETotals.Cols.Count; i++) flx_ETotals[0, i] = "";
                for (int i = 0; i < flx_AlTotal.Cols.Count; i++) flx_AlTotal[0, i] = "";
                // One blank entry row becomes row 1, its number showing "01.", the same form
                // LoadBillTransactions gives serial numbers.
                flx_Entry.Rows.Add();
                flx_Entry[1, 0] = "01.";
                if (SearchColumns("TAKA")) flx_Entry[1, "TAKA"] = 1;
                // A count of 2 gives the add/less grid one empty row, whose posting id starts at
                // 0.
                flx_AddLess.Rows.Count = 2;
                flx_AddLess[1, flxALCols.recpay_id] = 0;
                txtmsk_Date.Text = DateTime.Today.ToString("dd/MM/yyyy");
                // The party in row 4 of the defaults grid is read before ClearMiscInfo runs and
                // written back afterwards when the party repeats.
                string party = S(flx_Misc_Defalt[4, 1]);
                ClearMiscInfo();
                if (pRepeatParty) flx_Misc_Defalt[4, 1] = party;
                btn_Save.Text = "&Save [Ctrl+S]";
                btn_Print.Enabled = false;
                // The generated text is split on ';' and used only with at least three fields: the
                // first is shown as the voucher number, the second is both the bill number and
                // GeneratedBill (which PrepareToLoadExistedBill puts back), the third becomes the
                // form's Tag.
                string[] parts = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, _CompanyID, conn, 0).Split(';');
                if (parts.Length > 2)
                {
                    txt_VucherNo.Text = parts[0];
                    GeneratedBill = parts[1];
                    txt_Bill.Text = parts[1];
                    // Conversion.Val gives 0 for a third field with no leading number.
                    Tag = (int)Conversion.Val(parts[2]);
                }
                Text = "New Mill Inward Entry of " + txt_MainAc.Text + " [Voucher " + txt_VucherNo.Text + "]";
                // RefreshExistedBills runs after txt_Bill.Tag is 0, so Previous leads to the last
                // bill and Next is off.
                RefreshExistedBills();
                // With a repeated party already chosen the cursor goes straight to the bill box;
                // otherwise it starts at the account.
                if (pRepeatParty && V(txt_Account.Tag) > 0) txt_Bill.Focus(); else txt_Account.Focus();
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "PrepareToNewBill");
            }
        }

        /// <summary>The bill of this menu and company next to the one on screen (pNext: the following one), 0 when none.</summary>
        private int NeighbourBill(bool pNext)
        {
            int current = (int)V(txt_Bill.Tag);
            // Only the comparison and sort order change with pNext: the next bill is the smallest
            // larger TrnasID, the previous the largest smaller one, and LIMIT 1 keeps that single
            // id. With bills 4, 7 and 9 and bill 7 shown, next gives 9 and previous 4.
            using (var cmd = new MySqlCommand("SELECT TrnasID FROM billmaster WHERE (MenuType=@menu) AND (CoID=@co) AND " + (pNext ? "(TrnasID>@id) ORDER BY TrnasID" : "(TrnasID<@id) ORDER BY TrnasID DESC") + " LIMIT 1;", conn))
            {
                cmd.Parameters.AddWithValue("@menu", _mnuType);
                cmd.Parameters.AddWithValue("@co", _CompanyID);
                // A new bill (Tag 0) stands after the last one.
                cmd.Parameters.AddWithValue("@id", current == 0 && !pNext ? int.MaxValue : current);
                // With no matching row ExecuteScalar gives null, and a NULL id gives DBNull; both
                // come back as 0, which callers read as no bill.
                object o = cmd.ExecuteScalar();
                return o == null || o is DBNull ? 0 : Convert.ToInt32(o);
            }
        }

        /// <summary>Previous and Next are offered only when there is a bill to move to.</summary>
        private void RefreshExistedBills()
        {
            try
            {
                // Previous is offered whenever an earlier bill exists, including from a new bill,
                // where NeighbourBill looks below int.MaxValue.
                btn_Previous.Enabled = NeighbourBill(false) > 0;
                // Next needs a saved bill on screen: from a new bill the query for the next would
                // find the first bill.
                btn_Next.Enabled = V(txt_Bill.Tag) > 0 && NeighbourBill(true) > 0;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "RefreshExistedBills");
            }
        }

        /// <summary>
        /// Moves to the previous or next bill. Past the last bill, Next opens a new bill, keeping
        /// the party when REPEAT_PARTY_ACCOUNT is set; Previous at the first bill does nothing.
        /// </summary>
        private void MoveToBill(bool pNext)
        {
            int id = NeighbourBill(pNext);
            if (id == 0)
            {
                if (pNext) PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
                return;
            }
            // The old reservations go before txt_Bill.Tag changes, because LoadBillMaster puts the
            // new bill's edit reservation in the form's Tag.
            Services.ReleaseVoucherReservation((int)V(Tag), _DSerial, conn);
            Services.ReleaseEditModeReserveations((int)V(Tag), _DSerial, _mnuType, conn);
            txt_Bill.Tag = id;
            // Save turns into Update and printing is allowed only when every part of the bill
            // loaded; RefreshExistedBills runs in either case.
            if (PrepareToLoadBill())
            {
                btn_Save.Text = "&Update [Ctrl+S]";
                btn_Print.Enabled = true;
                EditMode = true;
                Text = "Mill Inward Entry Edit of Voucher [" + txt_VucherNo.Text + "]";
            }
            RefreshExistedBills();
        }

        /// <summary>
        /// Loads the voucher typed in the voucher box, unless another workstation has it open (then
        /// the user is told who and the bill box goes back to the generated number).
        /// </summary>
        private bool PrepareToLoadExistedBill()
        {
            bool loaded = false;
            try
            {
                // A row whose drvSerial is not null is treated as the bill being held on another
                // workstation; its PCName and UserName, or <UNKNOWN>, go into the warning.
                DataTable tblBill = Services.GetBillIDWithReservationStatus((int)V(txt_VucherNo.Text), _CompanyID, _mnuType, conn).Tables[0];
                if (tblBill.Rows.Count > 0)
                {
                    // Each row sets txt_Bill.Tag in turn, so with several rows the last one
                    // decides what loads.
                    foreach (DataRow rwBill in tblBill.Rows)
                    {
                        if (!(rwBill["drvSerial"] is DBNull))
                        {
                            ShowMessageIfReservered = false;
                            MessageBox.Show("The referred Bill is under editing on Computer " + (rwBill["PCName"] is DBNull ? "<UNKNOWN>" : S(rwBill["PCName"])) + Environment.NewLine +
                                            "[Reference ID: " + S(rwBill["drvSerial"]) + "] by " + (rwBill["UserName"] is DBNull ? "<UNKNOWN>" : S(rwBill["UserName"])) + "." + Environment.NewLine + Environment.NewLine +
                                            "You can not access this Bill at this time.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                            // A Tag of 0 stops the load below, and the bill box returns to the
                            // number reserved for the new bill.
                            txt_Bill.Tag = 0;
                            txt_Bill.Text = GeneratedBill;
                        }
                        else
                        {
                            txt_Bill.Tag = rwBill["TrnasID"];
                            // Clears an earlier error mark on the account box once a free bill is
                            // found.
                            ErrProvdr.SetError(txt_Account, "");
                        }
                    }
                }
                else
                {
                    ShowMessageIfReservered = false;
                    MessageBox.Show("Referred Bill does not exist.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                // Nothing loads when the voucher was not found or is held elsewhere; the method
                // then returns false.
                if (V(txt_Bill.Tag) > 0)
                {
                    loaded = PrepareToLoadBill();
                    if (loaded)
                    {
                        btn_Save.Text = "&Update [Ctrl+S]";
                        btn_Print.Enabled = true;
                        EditMode = true;
                        txt_Account.Focus();
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "PrepareToLoadExistedBill");
            }
            return loaded;
        }

        /// <summary>
        /// Loads the bill txt_Bill.Tag: the master, the kept rolls, the lines and the add/less rows,
        /// each only after the one before worked; then the lot asked for (SetLOTLocator) is marked.
        /// </summary>
        private bool PrepareToLoadBill()
        {
            bool loaded = false;
            // billid is read once here; LoadBillMaster later sets txt_Bill.Tag again from the
            // stored TrnasID.
            int billid = (int)V(txt_Bill.Tag);
            try
            {
                // The wait cursor and the progress panel are undone in finally, so they clear
                // after an exception as well.
                Cursor = Cursors.WaitCursor;
                NET_AMOUNT = 0;
                ACTUAL_NET_AMOUNT = 0;
                // The amount label starts at zero; LoadBillMaster writes the stored net amount.
                lbl_NetAmount.Text = "Amount : 0.00";
                ShowProcess(true, "Loading Bill...");
                // The else-if chain stops at the first part that fails and names it; the parts
                // after it are not loaded, and the method returns false.
                if (!LoadBillMaster(billid))
                    MessageBox.Show("Could not Load Bill Master Transactions." + Environment.NewLine + "Bill Voucher " + billid + " does not exist or invalid [LoadBillMaster].", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                else if (!LoadTakas(billid))
                    MessageBox.Show("Could not Load TAKA [LoadTakas].", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                else if (!LoadBillTransactions(billid))
                    MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                else if (!LoadBillAddLessTrasactions(billid))
                    MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                else
                {
                    // The lot is marked only when LOT_LOCATOR holds more than spaces.
                    if (LOT_LOCATOR.Trim().Length > 0) LocateLOT();
                    loaded = true;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "PrepareToLoadBillInfo");
            }
            finally
            {
                ShowProcess(false, "");
                Cursor = Cursors.Default;
            }
            return loaded;
        }

        /// <summary>
        /// Marks the first entry row whose LOTNO equals LOT_LOCATOR in full, ignoring case: the row
        /// is selected, scrolled to the top and painted red.
        /// </summary>
        private void LocateLOT()
        {
            if (!SearchColumns("LOTNO")) return;
            // FindRow starts at row 1, so the header is never matched, and returns -1 when nothing
            // matches, which the test below turns away.
            int found = flx_Entry.FindRow(LOT_LOCATOR, 1, flx_Entry.Cols["LOTNO"].Index, false, true, false);
            if (found > 0)
            {
                flx_Entry.Row = found;
                flx_Entry.TopRow = found;
                flx_Entry.GetCellRange(found, 0, found, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red;
            }
        }

        /// <summary>
        /// Copies the stored bill header into the form (voucher, main and party accounts, bill
        /// number and date, transport details in flx_Misc, the defaults grid, delivery and
        /// amounts), reserves the bill for editing, and returns true once a row was read.
        /// </summary>
        private bool LoadBillMaster(int BillTransID)
        {
            bool loaded = false;
            // The lookup runs outside the try, so an error there reaches PrepareToLoadBill, whose
            // own catch reports it.
            DataTable tblMaster = Services.LoadBillMaster(BillTransID, _mnuType, conn).Tables[0];
            try
            {
                // A bill with no master row leaves loaded false.
                foreach (DataRow rw in tblMaster.Rows)
                {
                    txt_VucherNo.Text = rw["VoucherNo"] is DBNull ? "0" : S(rw["VoucherNo"]);
                    txt_MainAc.Text = S(rw["MnuAcName"]);
                    txt_MainAc.Tag = (int)V(rw["mnuAcTransID"]);
                    // The menu account, its name and the menu type are taken from the bill, so
                    // later saves and lookups use the bill's own menu.
                    _mnuMasterAcID = (int)V(txt_MainAc.Tag);
                    _mnuAccountName = txt_MainAc.Text;
                    _mnuType = (int)V(rw["MenuType"]);
                    // The flag is true only while the party name is being set.
                    FirstRun_for_textChange_AccountList = true;
                    txt_Account.Text = S(rw["AcName"]);
                    txt_Account.Tag = (int)V(rw["AcTrnasID"]);
                    FirstRun_for_textChange_AccountList = false;
                    txt_Bill.Text = S(rw["Bill"]);
                    txt_Bill.Tag = (int)V(rw["TrnasID"]);
                    // Dates are shown as dd/MM/yyyy; a missing LR date takes the bill date already
                    // shown.
                    txtmsk_Date.Text = rw["BillDate"] is DBNull ? "" : Convert.ToDateTime(rw["BillDate"]).ToString("dd/MM/yyyy");
                    gpBx_Head_1.Tag = S(rw["accode"]);
                    flx_Misc[0, 1] = S(rw["LRNumber"]);
                    flx_Misc[0, 3] = rw["LRDate"] is DBNull ? txtmsk_Date.Text : Convert.ToDateTime(rw["LRDate"]).ToString("dd/MM/yyyy");
                    flx_Misc[0, 5] = S(rw["CaseNo"]);
                    flx_Misc[1, 5] = S(rw["NoOfCases"]);
                    flx_Misc[1, 1] = S(rw["Weight"]);
                    flx_Misc[1, 3] = S(rw["Freight"]);
                    flx_Misc[1, 7] = S(rw["Destination"]);
                    flx_Misc_Defalt[2, 1] = S(rw["Dhara"]);
                    flx_Misc_Defalt[3, 1] = (int)V(rw["PayDays"]);
                    flx_Misc_Defalt[5, 1] = S(rw["Remarks"]);
                    txt_delivery.Tag = (int)V(rw["Delivery"]);
                    // The amounts are rounded to two decimals through text, so 1250.456 becomes
                    // "1250.46" and then 1250.46.
                    NET_AMOUNT = Conversion.Val(V(rw["NetAmount"]).ToString("0.00"));
                    ACTUAL_NET_AMOUNT = Conversion.Val(V(rw["ActualNetAmount"]).ToString("0.00"));
                    lbl_NetAmount.Text = "Amount : " + NET_AMOUNT.ToString("0.00");
                    loaded = true;
                    // The edit reservation for this bill, workstation and user becomes the form's
                    // Tag, which PrepareToNewBill and MoveToBill release.
                    Tag = Services.AddEditModeResevation((int)V(txt_Bill.Tag), Environment.MachineName, _DSerial, _UserID, _mnuType, _CompanyID, conn);
                    Text = "Mill Inward Entry Edit of Voucher [" + txt_VucherNo.Text + "]";
                    // The broker comes back as ';'-separated text; only its second field is used,
                    // put in row 0 of the defaults grid, and only when there is one.
                    string[] broker = Services.GetBrokerOfABill(BillTransID, conn).Split(';');
                    if (broker.Length > 1) flx_Misc_Defalt[0, 1] = broker[1];
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadBillMaster");
            }
            return loaded;
        }

        /// <summary>
        /// Loads the rolls saved with the bill (takas GINW of the bill) into TAKA_TABLE, under the
        /// names the roll grid uses: conpcs/conqty from cpcs/cqty, uid from the outward roll
        /// (contakarow) and PUR_BILL_ID from ubillid.
        /// </summary>
        private bool LoadTakas(int pbillid)
        {
            try
            {
                // Emptied first, so a failed read leaves no rolls of another bill behind.
                TAKA_TABLE.Clear();
                var saved = new DataTable();
                using (var da = new MySqlDataAdapter("SELECT * FROM takas WHERE (billid=@billid) AND (trtype='GINW') ORDER BY takarow;", conn))
                {
                    // The bill id is bound as text.
                    da.SelectCommand.Parameters.AddWithValue("@billid", pbillid.ToString());
                    da.Fill(saved);
                }
                foreach (DataRow t in saved.Rows)
                {
                    DataRow r = TAKA_TABLE.NewRow();
                    // Each roll-grid column is filled from the saved column of the same name in
                    // lower case, after the renames below; CONPCS, for example, reads cpcs.
                    foreach (DataColumn c in TAKA_TABLE.Columns)
                    {
                        string src = c.ColumnName.ToLower();
                        switch (src)
                        {
                            case "conpcs": src = "cpcs"; break;
                            case "conqty": src = "cqty"; break;
                            case "uid": src = "contakarow"; break;
                            case "pur_bill_id": src = "ubillid"; break;
                            // Every saved roll comes back ticked; continue skips the lookup below
                            // for this column.
                            case "sel": r[c] = "True"; continue;
                        }
                        // Columns with no saved counterpart keep the new row's default.
                        if (saved.Columns.Contains(src)) r[c] = S(t[src]);
                    }
                    TAKA_TABLE.Rows.Add(r);
                }
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadTakas");
                return false;
            }
        }

        /// <summary>
        /// Returns the index of the first grid column whose name matches, ignoring case, or -1 when
        /// none does; the two loaders use it to skip data columns the grid lacks.
        /// </summary>
        private int CompareEPTColumns(C1FlexGrid FlxGrd, string ColumnName)
        {
            for (int i = 0; i < FlxGrd.Cols.Count; i++)
                if (string.Compare(ColumnName, FlxGrd.Cols[i].Name, true) == 0) return i;
            return -1;
        }

        /// <summary>
        /// Puts the bill's lines in the entry grid by column name and works out their formulas and
        /// totals. Without roll-wise entry the ids of the rolls the lines take are kept in the grid's
        /// Tag (joined with '-').
        /// </summary>
        private bool LoadBillTransactions(int BillTransID)
        {
            // The lines are fetched outside the try; a failure there reaches PrepareToLoadBill's
            // catch.
            DataTable lines = Services.LoadBillTransactions(BillTransID, conn, "").Tables[0];
            // Tag is emptied first so roll ids of an earlier bill never remain.
            flx_Entry.Tag = "";
            try
            {
                ShowProcess(true, "Loading Bill Transaction");
                // Redraw stays off while filling; finally turns it back on even after an error.
                flx_Entry.Redraw = false;
                flx_Entry.Rows.Count = 1;
                int intRow = 0;
                foreach (DataRow rw in lines.Rows)
                {
                    flx_Entry.Rows.Add();
                    intRow++;
                    foreach (DataColumn col in lines.Columns)
                    {
                        // Data columns with no grid column of the same name are skipped.
                        int intCol = CompareEPTColumns(flx_Entry, col.ColumnName);
                        if (intCol < 0) continue;
                        // Whole numbers are written without decimals and double or decimal values
                        // with three, so 12.5 shows 12.500; nulls become 0.
                        object value = rw[col];
                        // Each roll id above zero is added with a trailing '-': ids 14 and 15 give
                        // "14-15-", cut to "14-15" after the loop.
                        if (!TAKAWISE_ENTRY && col.ColumnName.ToUpper() == "TAKATRANSID" && V(value) > 0)
                            flx_Entry.Tag = S(flx_Entry.Tag) + S(value) + "-";
                        // Serial numbers get a leading zero below 10 and a trailing dot, so 7
                        // shows "07." and 12 shows "12."; a null shows "0".
                        if (col.ColumnName.ToUpper() == "SRNO")
                            flx_Entry[intRow, intCol] = value is DBNull ? "0" : (V(value) < 10 ? "0" + S(value) + "." : S(value) + ".");
                        else if (col.DataType == typeof(int))
                            flx_Entry[intRow, intCol] = Strings.Format(value is DBNull ? 0 : value, "0");
                        else if (col.DataType == typeof(double) || col.DataType == typeof(decimal))
                            flx_Entry[intRow, intCol] = Strings.Format(value is DBNull ? 0 : value, "0.000");
                        else
                            flx_Entry[intRow, intCol] = value is DBNull ? (object)0 : value;
                    }
                }
                // The trailing '-' is dropped only when at least one id was added.
                if (S(flx_Entry.Tag).Length > 0) flx_Entry.Tag = S(flx_Entry.Tag).Substring(0, S(flx_Entry.Tag).Length - 1);
                flx_Entry.Redraw = true;
                // Formulas and totals are worked out only after every row is in, row by row from
                // 1.
                for (int i = 1; i < flx_Entry.Rows.Count; i++) EvaluatateFormulaAndTotals(i, flx_Entry);
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadBillTransactions");
                return false;
            }
            finally
            {
                flx_Entry.Redraw = true;
                lines.Dispose();
            }
        }

        /// <summary>
        /// Puts the bill's add/less rows in the add/less grid: the posting check ("1" checked, "-1"
        /// none and shaded), the output and amount shaded, the amount it applies on shaded unless
        /// the formula is OnAmount, and the posting of a TDS row shaded.
        /// </summary>
        private bool LoadBillAddLessTrasactions(int BillTransID)
        {
            // The table is fetched outside the try and disposed in finally.
            DataTable tbl = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn).Tables[0];
            try
            {
                // A bill with no add/less rows keeps only the header row and still counts as
                // loaded.
                if (tbl.Rows.Count == 0)
                {
                    flx_AddLess.Rows.Count = 1;
                    return true;
                }
                flx_AddLess.Redraw = false;
                flx_AddLess.Rows.Count = 1;
                int ind = 0;
                foreach (DataRow drw in tbl.Rows)
                {
                    // The first ';' field of Expression names the formula; Split always gives at
                    // least one field, so arrVals[0] exists even for an empty expression.
                    string[] arrVals = S(drw["Expression"]).Split(';');
                    flx_AddLess.Rows.Add();
                    ind++;
                    foreach (DataColumn dcol in tbl.Columns)
                    {
                        int colIndex = CompareEPTColumns(flx_AddLess, dcol.ColumnName);
                        if (colIndex < 0) continue;
                        object value = drw[dcol];
                        switch (dcol.ColumnName.ToUpper())
                        {
                            case "SRNO":
                                // A null serial number takes the row index; either way it shows
                                // two digits, 3 becoming "03".
                                flx_AddLess[ind, colIndex] = (value is DBNull ? ind : V(value)).ToString("00");
                                break;
                            case "POSTINACCOUNT":
                                // SaveGARRETRAAddLessTransactions posts only checked rows, so rows
                                // stored as "-1" or unchecked are never posted.
                                if (S(value) == "1") flx_AddLess.SetCellCheck(ind, colIndex, CheckEnum.Checked);
                                else if (S(value) == "-1")
                                {
                                    flx_AddLess.SetCellCheck(ind, colIndex, CheckEnum.None);
                                    flx_AddLess.GetCellRange(ind, colIndex).StyleNew.BackColor = _bckColor;
                                }
                                else flx_AddLess.SetCellCheck(ind, colIndex, CheckEnum.Unchecked);
                                break;
                            case "OUTPUTAMOUNT":
                                flx_AddLess[ind, colIndex] = value is DBNull ? (object)0 : value;
                                flx_AddLess.GetCellRange(ind, colIndex).StyleNew.BackColor = _bckColor;
                                break;
                            case "BEHAVIOR":
                                flx_AddLess[ind, colIndex] = S(value);
                                // The OnAmount shading goes by the row's formula name, not by its
                                // behavior; a TDS behavior also shades the posting cell.
                                if (arrVals[0].ToUpper() != "ONAMOUNT") flx_AddLess.GetCellRange(ind, flxALCols.OnAmount).StyleNew.BackColor = _bckColor;
                                if (S(value).ToUpper() == "TDS") flx_AddLess.GetCellRange(ind, flxALCols.PostInAC).StyleNew.BackColor = _bckColor;
                                break;
                            case "AMOUNT":
                                flx_AddLess[ind, colIndex] = Strings.Format(V(value), "0.000");
                                flx_AddLess.GetCellRange(ind, colIndex).StyleNew.BackColor = _bckColor;
                                break;
                            default:
                                flx_AddLess[ind, colIndex] = value is DBNull ? (object)0 : value;
                                break;
                        }
                    }
                }
                flx_AddLess.Redraw = true;
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadBillAddLessTrasactions");
                return false;
            }
            finally
            {
                flx_AddLess.Redraw = true;
                tbl.Dispose();
            }
        }
        #endregion

        #region Bill master and postings
        /// <summary>
        /// Adds the header parameters shared by Insert_Bill_Master and Update_Bill_Master; several
        /// text fields are cut with Strings.Mid and upper-cased. It also sets _BrokerCode, which
        /// SaveGARRETRAAddLessTransactions passes with each posting.
        /// </summary>
        private void AddMasterParameters(MySqlCommand cmd)
        {
            _BrokerCode = GetBrokerID(S(flx_Misc_Defalt[0, 1]));
            cmd.Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text);
            // Bill number and challan both take the same trimmed upper-case text.
            cmd.Parameters.AddWithValue("pBill", txt_Bill.Text.Trim().ToUpper());
            cmd.Parameters.AddWithValue("pChalln", txt_Bill.Text.Trim().ToUpper());
            // Dates go to the procedures as yyyy/MM/dd text; the bill date is parsed from the date
            // box.
            cmd.Parameters.AddWithValue("pBillDate", Strings.Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
            cmd.Parameters.AddWithValue("pBrokerCode", _BrokerCode);
            cmd.Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(S(flx_Misc[0, 7]), conn));
            cmd.Parameters.AddWithValue("pHasteCode", Services.GetHasteID(S(flx_Misc_Defalt[1, 1]), conn));
            // Strings.Mid from position 1 keeps at most the given count of characters, the first
            // 20 of the LR number here, and leaves shorter text as it is.
            cmd.Parameters.AddWithValue("pLRNumber", Strings.Mid(S(flx_Misc[0, 1]), 1, 20));
            DateTime lrDate;
            // An LR date that does not parse falls back to the bill date.
            cmd.Parameters.AddWithValue("pLRDate", DateTime.TryParse(S(flx_Misc[0, 3]), out lrDate) ? lrDate.ToString("yyyy/MM/dd") : DateTime.Parse(txtmsk_Date.Text).ToString("yyyy/MM/dd"));
            cmd.Parameters.AddWithValue("pCaseNo", Strings.Mid(S(flx_Misc[0, 5]), 1, 20));
            cmd.Parameters.AddWithValue("pNoOfCases", Strings.Mid(S(flx_Misc[1, 5]), 1, 10));
            cmd.Parameters.AddWithValue("pWeight", Strings.Mid(S(flx_Misc[1, 1]), 1, 10));
            cmd.Parameters.AddWithValue("pFreight", Strings.Mid(S(flx_Misc[1, 3]), 1, 10));
            cmd.Parameters.AddWithValue("pDhara", Strings.Mid(S(flx_Misc_Defalt[2, 1]), 1, 10));
            cmd.Parameters.AddWithValue("pPayDays", (int)V(flx_Misc_Defalt[3, 1]));
            cmd.Parameters.AddWithValue("pRemarks", Strings.Mid(S(flx_Misc_Defalt[5, 1]), 1, 50).Trim().ToUpper());
            cmd.Parameters.AddWithValue("pNetAmount", NET_AMOUNT);
            cmd.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT);
            cmd.Parameters.AddWithValue("pOrderNo", 0);
            cmd.Parameters.AddWithValue("pOrderDate", Strings.Format(DateTime.Today, "yyyy/MM/dd"));
            cmd.Parameters.AddWithValue("pUpdatedUser", _UserID);
            cmd.Parameters.AddWithValue("pUpdatedOn", Strings.Format(DateTime.Today, "yyyy/MM/dd"));
            cmd.Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID);
            // The party group is looked up from the party account.
            cmd.Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID((int)V(txt_Account.Tag), conn));
            cmd.Parameters.AddWithValue("pEPTID", _EPTemplateID);
            cmd.Parameters.AddWithValue("pGAmt", GetGrossAmt());
            cmd.Parameters.AddWithValue("pDelivery", V(txt_delivery.Tag));
            cmd.Parameters.AddWithValue("pDestination", Strings.Mid(S(flx_Misc[1, 7]), 1, 50).Trim().ToUpper());
            // The due date adds the pay days to the bill date: 30 pay days put it 30 days after
            // the bill date.
            cmd.Parameters.AddWithValue("pduedate", Strings.Format(DateAndTime.DateAdd(DateInterval.Day, V(flx_Misc_Defalt[3, 1]), DateTime.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"));
            cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo());
            cmd.Parameters.AddWithValue("pchecker", "");
            cmd.Parameters.AddWithValue("pchdt", Strings.Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
            cmd.Parameters.AddWithValue("pcheckdt", "1979/05/29");
            cmd.Parameters.AddWithValue("pgodown", "");
            cmd.Parameters.AddWithValue("plotno", "");
            cmd.Parameters.AddWithValue("pterms", "");
            cmd.Parameters.AddWithValue("ptot_pcs", GetTotalPcs());
            cmd.Parameters.AddWithValue("ptot_qty", GetTotalQty());
            cmd.Parameters.AddWithValue("pEXCNG_AMT", 0);
            cmd.Parameters.AddWithValue("pEXCNG_RATE", 0);
            cmd.Parameters.AddWithValue("pTAX_TYPE", "");
            cmd.Parameters.AddWithValue("pINV_TYPE", "");
            cmd.Parameters.AddWithValue("pact_recamt", NET_AMOUNT);
        }

        /// <summary>Writes a new bill master (Insert_Bill_Master) and returns its id, 0 when it fails.</summary>
        private int SaveInBillMaster(int mAccountID, int mnuTypeAcID)
        {
            // id stays 0 unless the insert runs through; 0 is the failure value callers get.
            int id = 0;
            try
            {
                Cursor = Cursors.WaitCursor;
                ShowProcess(true, "Saving Master...");
                using (var cmd = new MySqlCommand("Insert_Bill_Master", conn))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.CommandTimeout = conn.ConnectionTimeout;
                    // The new id comes from Services.GetMaxNo on billmaster.TrnasID, is sent as
                    // pTrnasID and returned on success.
                    id = (int)Services.GetMaxNo("billmaster", "TrnasID", "", conn);
                    cmd.Parameters.AddWithValue("pTrnasID", id);
                    cmd.Parameters.AddWithValue("pCoID", _CompanyID);
                    cmd.Parameters.AddWithValue("pMenuType", _mnuType);
                    cmd.Parameters.AddWithValue("pAcTrnasID", mAccountID);
                    cmd.Parameters.AddWithValue("pRecPayAmount", 0);
                    cmd.Parameters.AddWithValue("pUserID", _UserID);
                    cmd.Parameters.AddWithValue("pCreatedOn", Strings.Format(DateTime.Today, "yyyy/MM/dd"));
                    cmd.Parameters.AddWithValue("pSlipVoucher", 0);
                    cmd.Parameters.AddWithValue("pUpd", "0");
                    // The shared header parameters are added after the insert-only ones, so the
                    // procedure receives both sets.
                    AddMasterParameters(cmd);
                    cmd.ExecuteNonQuery();
                }
            }
            catch (Exception ex)
            {
                // The id read earlier is cleared so a failed insert never reads as saved.
                id = 0;
                Exceptions(ex.Message, "SaveInBillMaster");
            }
            finally
            {
                ShowProcess(false, "");
                Cursor = Cursors.Default;
            }
            return id;
        }

        /// <summary>Sends the bill header to Update_Bill_Master, as SaveInBillMaster does for a new bill.</summary>
        private bool UpdateBillMaster(int BillMasterTransID)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                ShowProcess(true, "Updating Master...");
                using (var cmd = new MySqlCommand("Update_Bill_Master", conn))
                {
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.CommandTimeout = conn.ConnectionTimeout;
                    // Besides the shared header only the id and the party account are sent; the
                    // company, menu, creator and creation date are not.
                    cmd.Parameters.AddWithValue("pTrnasID", BillMasterTransID);
                    cmd.Parameters.AddWithValue("pAcTrnasID", (int)V(txt_Account.Tag));
                    AddMasterParameters(cmd);
                    cmd.ExecuteNonQuery();
                }
                return true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "UpdateBillMaster");
                return false;
            }
            finally
            {
                ShowProcess(false, "");
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Posts each add/less row that is marked for posting to its account: add rows on the credit
        /// side, less and TDS rows on the debit side; rows calculated with the bill carry the
        /// single-account posting. Nothing is posted when the menu doesn't post to accounts.
        /// </summary>
        private bool SaveGARRETRAAddLessTransactions(int mBillMasterID)
        {
            // ok starts true, so when posting is off or nothing qualifies the method reports
            // success.
            bool ok = true;
            try
            {
                // Posting is off only when AC_POSTING is exactly "NO".
                if (AC_POSTING == "NO") return true;
                Cursor = Cursors.WaitCursor;
                for (int i = 1; i < flx_AddLess.Rows.Count; i++)
                {
                    // A row is posted only when its add/less id is above zero and its posting box
                    // is checked.
                    if (!(V(flx_AddLess[i, flxALCols.TransID]) > 0) || flx_AddLess.GetCellCheck(i, flxALCols.PostInAC) != CheckEnum.Checked) continue;
                    string behaviour = S(flx_AddLess[i, flxALCols.Behavior]).ToUpper();
                    bool debit;
                    // Behavior picks the side: ADD posts as credit (debit false), LESS and TDS as
                    // debit, and any other behavior is not posted.
                    if (behaviour == "ADD") debit = false;
                    else if (behaviour == "LESS" || behaviour == "TDS") debit = true;
                    else continue;
                    // The CalWithBill cell counts as set unless its shown text is "0".
                    bool withBill = flx_AddLess.GetDataDisplay(i, flxALCols.CalWithBill) != "0";
                    // Each posting carries the voucher, bill, party, the row's account, date,
                    // amount, rate and on-amount, pay days, broker, template and year. Each call's
                    // result replaces ok, so the value returned is that of the last posting made.
                    // The last two arguments carry the single-account posting only when the row is
                    // with the bill and SINGLE_ACCOUNT_POSTING is on.
                    ok = Services.SaveGARRETRATransaction((int)V(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, (int)V(txt_Account.Tag),
                        (int)V(flx_AddLess[i, flxALCols.ACTransID]), _CompanyID, _mnuType, DateTime.Parse(txtmsk_Date.Text),
                        V(flx_AddLess[i, flxALCols.ALAmount]), (int)V(flx_Misc_Defalt[3, 1]), "", new DateTime(1979, 5, 26), 0,
                        0, 0, "Add/Less Entry of Bill " + txt_Bill.Text, "0", _UserID, "", new DateTime(1979, 5, 26), "0",
                        (int)V(flx_AddLess[i, flxALCols.TransID]), V(flx_AddLess[i, flxALCols.RateAmount]), V(flx_AddLess[i, flxALCols.OnAmount]),
                        _BrokerCode, _EPTemplateID, _AcYear, debit, conn, 0, withBill && SINGLE_ACCOUNT_POSTING, withBill && SINGLE_ACCOUNT_POSTING ? 1 : 0);
                }
            }
            catch (Exception ex)
            {
                ok = false;
                Exceptions(ex.Message, "SaveGARRETRAAddLessTransactions");
            }
            finally
            {
                Cursor = Cursors.Default;
            }
            return ok;
        }
        #endregion

        #region Roll (taka) panel
        /// <summary>
        /// Opens the roll panel for the entry row's taka number pTakaRow: the party's lots sent to the
        /// mill and not yet cleared are listed, and when the row already names a lot its rolls come
        /// up at once. Closing it (pShow false) only hides it.
        /// </summary>
        private void ShowTakaEntry(bool pShow, int pPurVher, int pTakaRow, string pLotNo)
        {
            try
            {
                // Hiding turns back on the two context menus that opening turned off.
                if (!pShow)
                {
                    OrderListPanel.Visible = false;
                    cntxtAddLessmnu.Enabled = true;
                    cntxtMnuSrp.Enabled = true;
                    return;
                }
                // A party account must be chosen first, since the lots are listed for it.
                if (V(txt_Account.Tag) == 0)
                {
                    MessageBox.Show("Select the Mill account first.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                Cursor = Cursors.WaitCursor;
                // Lots are asked for the party and REFERENCE_ACCOUNT_ID within this company.
                DataTable lots = Services.GetLOTs((int)V(txt_Account.Tag), REFERENCE_ACCOUNT_ID, _CompanyID, 0, conn);
                // The lot list is rebuilt from the header row each time the panel opens.
                flx_lots.Rows.Count = 1;
                foreach (DataRow r in lots.Rows)
                {
                    int n = flx_lots.Rows.Add().Index;
                    // Serials have three digits from the row index, the fifth lot showing "005";
                    // each lot row also stores pTakaRow, which SelectLOT reads back.
                    flx_lots[n, fLOT.SrNo] = n.ToString("000");
                    flx_lots[n, fLOT.SEL] = false;
                    flx_lots[n, fLOT.LOT] = r["lotno"];
                    flx_lots[n, fLOT.Voucher] = r["voucherno"];
                    flx_lots[n, fLOT.Challan] = r["bill"];
                    // Only the first ten characters of the date text are kept.
                    flx_lots[n, fLOT.chDate] = Strings.Mid(S(r["billdate"]), 1, 10);
                    flx_lots[n, fLOT.Quality] = r["desc1"];
                    flx_lots[n, fLOT.Mill] = r["acname"];
                    flx_lots[n, fLOT.outbillid] = r["outbillid"];
                    flx_lots[n, fLOT.TAKAROW] = pTakaRow;
                }
                // The roll grid stays empty until a lot is picked.
                flx_taka_Entry.Rows.Count = 1;
                // The panel's Tag keeps the taka number, which flx_lots_AfterEdit uses when a lot
                // is ticked.
                OrderListPanel.Tag = pTakaRow;
                lbl_taka.Text = "Rolls of Taka " + pTakaRow;
                // The panel is centred on the form: a form 600 high and a panel 400 high give Top
                // 100.
                OrderListPanel.Top = (Height - OrderListPanel.Height) / 2;
                OrderListPanel.Left = (Width - OrderListPanel.Width) / 2;
                cntxtAddLessmnu.Enabled = false;
                cntxtMnuSrp.Enabled = false;
                OrderListPanel.Visible = true;
                OrderListPanel.BringToFront();
                // A null lot number counts as empty. Given one, the search box shows it and its
                // rolls load at once, with the quality taken from the entry row's desc1.
                if ((pLotNo ?? "").Trim().Length > 0)
                {
                    txt_search.Text = pLotNo;
                    GetTAKAs(pTakaRow, pLotNo, flx_Entry.GetDataDisplay(flx_Entry.Row, "desc1"), false);
                }
                else
                {
                    txt_search.Clear();
                    txt_search.Focus();
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ShowTakaEntry");
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Fills the roll grid with the lot's rolls not yet received in full (rolls saved on this bill
        /// before come ticked and in red), or with roll-wise entry off, puts the lot on the entry row.
        /// </summary>
        private void GetTAKAs(int pTAKAROW, string pLotNo, string pQualityName, bool allSelect)
        {
            // The table exists before the try so finally can always dispose it.
            DataTable TAKAs = new DataTable();
            try
            {
                Cursor = Cursors.WaitCursor;
                TAKAs = Services.GetLOTTAKAs(pLotNo, (int)V(txt_Account.Tag), _CompanyID, (int)V(txt_Bill.Tag), conn, false);
                // With no rolls the user is told and the method returns; finally still disposes
                // the table and resets the cursor.
                if (TAKAs.Rows.Count == 0)
                {
                    MessageBox.Show("There is no Taka data or referred LOT Number not valid.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                // With roll-wise entry the rolls go to the panel's roll grid, one row each;
                // otherwise they are written onto the current entry row.
                if (TAKAWISE_ENTRY)
                {
                    var g = flx_taka_Entry;
                    g.Rows.Count = 1;
                    g.Redraw = false;
                    foreach (DataRow t in TAKAs.Rows)
                    {
                        int r = g.Rows.Add().Index;
                        // Rows are numbered with three digits from the row index, as in the lot
                        // list.
                        g[r, "Srno"] = r.ToString("000");
                        g[r, "desc1"] = pQualityName;
                        g[r, "lotno"] = pLotNo;
                        g[r, "dpcs"] = t["dpcs"];
                        g[r, "dqty"] = t["dqty"];
                        // cpcs and cqty land in CONPCS and CONQTY, the same names LoadTakas maps
                        // them to.
                        g[r, "CONPCS"] = t["CPCS"];
                        g[r, "CONQTY"] = t["CQTY"];
                        g[r, "pcs"] = t["pcs"];
                        g[r, "qty"] = t["qty"];
                        g[r, "SHORT"] = t["SHORT"];
                        g[r, "SHRT_PER"] = t["SHRT_PER"];
                        g[r, "ITEMCODE"] = t["itemcode"];
                        g[r, "RATE"] = t["rate"];
                        // The rate is copied to RATE and ACITEMRATE alike.
                        g[r, "ACITEMRATE"] = t["rate"];
                        g[r, "uid"] = t["uid"];
                        g[r, "PUR_BILL_ID"] = t["ubillid"];
                        g[r, "OUT_BILL_ID"] = t["billid"];
                        // jchallan is filled only when the lookup returned that column.
                        if (TAKAs.Columns.Contains("jchallan")) g[r, "jchallan"] = t["jchallan"];
                        g[r, "TAKA"] = pTAKAROW;
                        // A roll already kept on this bill under this taka number comes ticked and
                        // red; the others come unticked and black.
                        bool kept = GetExistedLOTTAKA(pLotNo, pTAKAROW, t["uid"]);
                        g.GetCellRange(r, 1, r, g.Cols.Count - 1).StyleNew.ForeColor = kept ? Color.Red : Color.Black;
                        g[r, fLOT.SEL] = kept;
                    }
                    g.Redraw = true;
                    // The totals and the OK button follow the ticks just set.
                    GetTAKATotal();
                    btn_o_ok.Enabled = ValidateTakaSel();
                }
                else
                {
                    // Every returned roll writes into the same entry row, so with several rolls
                    // the last one's values stand.
                    int mRow = flx_Entry.Row;
                    foreach (DataRow t in TAKAs.Rows)
                    {
                        foreach (DataColumn c in TAKAs.Columns)
                        {
                            // Columns FindColumn finds in the entry grid are copied by name; CPCS
                            // and CQTY without a grid column of their own fill CONPCS and CONQTY
                            // from DPCS and DQTY instead.
                            if (FindColumn(c.ColumnName) >= 0) flx_Entry[mRow, c.ColumnName] = t[c];
                            else if (c.ColumnName.ToUpper() == "CPCS") flx_Entry[mRow, "CONPCS"] = t["DPCS"];
                            else if (c.ColumnName.ToUpper() == "CQTY") flx_Entry[mRow, "CONQTY"] = t["DQTY"];
                        }
                        // Row 3 shows "003"; uid here takes takarow, while the roll grid takes the
                        // uid column.
                        flx_Entry[mRow, "SRNO"] = mRow.ToString("000");
                        flx_Entry[mRow, "TAKA"] = pTAKAROW;
                        if (SearchColumns("desc1")) flx_Entry[mRow, "desc1"] = pQualityName;
                        flx_Entry[mRow, "PUR_BILL_ID"] = t["ubillid"];
                        flx_Entry[mRow, "OUT_BILL_ID"] = t["billid"];
                        flx_Entry[mRow, "uid"] = t["takarow"];
                        // PCS and QTY start at 0 on the row.
                        if (SearchColumns("PCS")) flx_Entry[mRow, "PCS"] = 0;
                        if (SearchColumns("QTY")) flx_Entry[mRow, "QTY"] = 0;
                    }
                }
                // After a lot is picked (allSelect), the cursor goes to the qty cell of row 1 in
                // the roll grid; otherwise the roll grid gets focus on its conqty column. This
                // runs in either entry mode.
                if (allSelect && flx_taka_Entry.Rows.Count > 1)
                {
                    flx_taka_Entry.Row = 1;
                    flx_taka_Entry.Col = flx_taka_Entry.Cols["qty"].Index;
                    flx_taka_Entry.Select();
                }
                else
                {
                    flx_taka_Entry.Focus();
                    flx_taka_Entry.Col = flx_taka_Entry.Cols["conqty"].Index;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetTAKAs");
            }
            finally
            {
                TAKAs.Dispose();
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// The roll totals row: text and id columns show row 1's value, the other visible columns the
        /// sum over the ticked rolls.
        /// </summary>
        private void GetTAKATotal()
        {
            try
            {
                var g = flx_taka_Entry;
                // The ticks in the SEL column decide which rolls are summed.
                int sel = g.Cols["SEL"].Index;
                // Column 0 is left out of the totals.
                for (int c = 1; c < g.Cols.Count; c++)
                {
                    object data;
                    string name = g.Cols[c].Name.ToUpper();
                    // Hidden columns and the listed text and id columns repeat row 1's shown
                    // value, or empty text when there are no rolls.
                    if (!g.Cols[c].Visible || name == "SEL" || name == "SRNO" || name == "DESC1" || name == "LOTNO" || name == "RATE" || name == "PUR_BILL_ID" || name == "UID" || name == "OUT_BILL_ID" || name == "JCHALLAN")
                        data = g.Rows.Count > 1 ? g.GetDataDisplay(1, c) : "";
                    else
                    {
                        // Shown values of ticked rows are added: quantities 40.5 and 39.5 ticked
                        // give 80, and unticking a roll drops it from every sum.
                        double sum = 0;
                        for (int r = 1; r < g.Rows.Count; r++)
                            if (g.GetCellCheck(r, sel) == CheckEnum.Checked) sum += V(g.GetDataDisplay(r, c));
                        data = sum;
                    }
                    flx_taka_total[0, c] = data;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetTAKATotal");
            }
        }

        /// <summary>True when the bill's kept rolls hold the roll uid of lot pLotNo under taka number pTakaRow.</summary>
        private bool GetExistedLOTTAKA(string pLotNo, int pTakaRow, object pUid)
        {
            // A kept roll matches on taka number, lot (trimmed, any case) and uid compared as
            // text.
            foreach (DataRow r in TAKA_TABLE.Rows)
                if (V(r["TAKA"]) == pTakaRow && string.Compare(S(r["lotno"]).Trim(), pLotNo.Trim(), true) == 0 && S(r["uid"]) == S(pUid)) return true;
            return false;
        }

        /// <summary>
        /// Unticks every lot row except mRow; row 0 is the header, so DeselectLOT(0) unticks them
        /// all.
        /// </summary>
        private void DeselectLOT(int mRow)
        {
            for (int r = 1; r < flx_lots.Rows.Count; r++)
                if (r != mRow) flx_lots.SetCellCheck(r, fLOT.SEL, CheckEnum.Unchecked);
        }

        /// <summary>Finds the typed lot in the lot list (whole text, any case).</summary>
        private void SearchLOT()
        {
            // FindRow matches the whole text ignoring case from row 1, and gives -1 without a
            // match.
            int mRow = flx_lots.FindRow(txt_search.Text.Trim(), 1, fLOT.LOT, false, true, false);
            if (mRow > 0)
            {
                // OK is offered only while a lot is found; Row -1 clears the selection.
                btn_o_ok.Enabled = true;
                flx_lots.Row = mRow;
            }
            else
            {
                btn_o_ok.Enabled = false;
                lbl_msg.Text = "No item(s) found !";
                flx_lots.Row = -1;
            }
        }

        /// <summary>Takes the lot found after a confirmation: the other lots are unticked and its rolls come up.</summary>
        private void SelectLOT()
        {
            int mRow = flx_lots.Row;
            // Nothing happens when no lot row is selected.
            if (mRow < 1) return;
            if (MessageBox.Show("Do you want to select the referred LOT Number and its items?", My.MyProject.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) == DialogResult.Yes)
            {
                // All lots are unticked and then only this one ticked, so at most one lot is
                // ticked; the taka number is read from the lot row itself.
                DeselectLOT(0);
                flx_lots.SetCellCheck(mRow, fLOT.SEL, CheckEnum.Checked);
                GetTAKAs((int)V(flx_lots.GetDataDisplay(mRow, fLOT.TAKAROW)), flx_lots.GetDataDisplay(mRow, fLOT.LOT), flx_lots.GetDataDisplay(mRow, fLOT.Quality), true);
                btn_o_ok.Focus();
            }
            else
            {
                // On No the cursor goes to the tick column so a lot can be ticked by hand.
                flx_lots.Focus();
                flx_lots.Col = fLOT.SEL;
            }
        }

        /// <summary>
        /// Enter in the search box picks the typed lot, or with an empty box moves to the lot
        /// list's tick column; other keys pass through untouched.
        /// </summary>
        private void txt_search_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar != (char)13) return;
            if (txt_search.Text.Trim().Length > 0)
                SelectLOT();
            else
            {
                flx_lots.Focus();
                flx_lots.Col = fLOT.SEL;
            }
        }

        /// <summary>Ticking a lot unticks the others and brings up its rolls.</summary>
        private void flx_lots_AfterEdit(object sender, RowColEventArgs e)
        {
            // Only edits to the tick column of a data row count; unticking a lot leaves the roll
            // grid as it is.
            if (e.Row < 1 || e.Col != fLOT.SEL) return;
            if (flx_lots.GetCellCheck(e.Row, fLOT.SEL) == CheckEnum.Checked)
            {
                DeselectLOT(e.Row);
                // The taka number comes from the panel Tag set when the panel opened.
                GetTAKAs((int)V(OrderListPanel.Tag), flx_lots.GetDataDisplay(e.Row, fLOT.LOT), flx_lots.GetDataDisplay(e.Row, fLOT.Quality), true);
            }
        }

        /// <summary>The roll panel is moved by dragging its title.</summary>
        private void Panel_MouseDown(object sender, MouseEventArgs e)
        {
            // Dragging starts only with the left button; the press point is kept in panel
            // coordinates.
            _mousedown = e.Button == MouseButtons.Left;
            _mousepos = e.Location;
        }

        private void Panel_MouseMove(object sender, MouseEventArgs e)
        {
            // The panel shifts by the pointer's distance from the press point, and since the panel
            // moves with it the pointer stays on that point: pressing at (10,5) and moving to
            // (14,5) shifts it 4 to the right.
            if (!_mousedown) return;
            OrderListPanel.Left += e.X - _mousepos.X;
            OrderListPanel.Top += e.Y - _mousepos.Y;
        }
        #endregion
    }
}
