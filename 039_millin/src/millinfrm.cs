/*
 * Backs the taka pop-up and account lookups of an inward entry form. Edits in the taka grid
 * recompute shortage, selection and the OK button. The OK button hides the pop-up and saves the
 * selected rows into the shared TAKA_TABLE, replacing earlier rows for the same taka number, then
 * copies the pop-up totals into the current flx_Entry row and recalculates it. Three account boxes
 * open a lister on the first typed character and store the chosen account ID in their Tag.
 * SetLOTClearance returns the outward takas of a lot that still have a balance, and EditUpdate
 * writes received quantities per lot back to the database.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Data;
using System.Windows.Forms;
using System.Drawing.Printing;
using System.Drawing.Imaging;
using System.Runtime.CompilerServices;
using System.Windows.Forms.Design;
using C1.Win.C1FlexGrid;
using C1.Win.C1FlexGrid.Util;

namespace millin
{
    public partial class millinfrm : System.Windows.Forms.Form
    {
        /// <summary>
        /// Runs after each cell edit in the taka grid. It refreshes the pop-up totals, keeps SHORT,
        /// SHRT_PER and SEL in step with the quantities, and moves the cursor to the next cell to
        /// fill.
        /// </summary>
        private void flx_taka_Entry_AfterEdit(object sender, RowColEventArgs e)
        {
            GetTAKATotal();
            // Only a SEL edit rechecks the OK button here; a qty edit rechecks it further down,
            // after it has changed SEL itself.
            if (e.Col == flx_taka_Entry.Cols["SEL"].Index)
                btn_o_ok.Enabled = ValidateTakaSel();

            C1.Win.C1FlexGrid.C1FlexGrid f = flx_taka_Entry;
            // A value typed into SHORT is kept as entered. An edit in any other column recomputes
            // SHORT as conqty minus qty, so conqty 100 and qty 97.5 give 2.5.
            if (e.Col != f.Cols["SHORT"].Index)
            {
                f[e.Row, "SHORT"] = Conversion.Val(f.GetDataDisplay(e.Row, "conqty")) - Conversion.Val(f.GetDataDisplay(e.Row, "qty"));
                // The option object is created for each edit and disposed when the block ends.
                using (GARRETRA.Options.GetOption optclass = new GARRETRA.Options.GetOption(_CompanyID, _AcYear, conn, "defaultsas"))
                {
                    // The TR_MIN_SHRTG_CALC option picks the base of the percentage. "0" divides
                    // by conqty, anything else divides by qty. Example: 2.5 over 100 is 2.500, 2.5
                    // over 97.5 is 2.564. A zero base gives 0.000.
                    if (Operators.CompareString(optclass.TR_MIN_SHRTG_CALC, "0", false) == 0)
                        f[e.Row, "SHRT_PER"] = Strings.Format(Conversion.Val(f.GetDataDisplay(e.Row, "conqty")) == 0.0 ? 0.0 : Conversion.Val(f.GetDataDisplay(e.Row, "SHORT")) / Conversion.Val(f.GetDataDisplay(e.Row, "conqty")) * 100.0, "0.000");
                    else
                    {
                        f[e.Row, "SHRT_PER"] = Strings.Format(Conversion.Val(f.GetDataDisplay(e.Row, "qty")) == 0.0 ? 0.0 : Conversion.Val(f.GetDataDisplay(e.Row, "SHORT")) / Conversion.Val(f.GetDataDisplay(e.Row, "qty")) * 100.0, "0.000");
                    }
                }
                
                // Entering a qty selects the row and a zero qty deselects it. Totals and the OK
                // button are then recomputed, because SEL has just changed.
                if (e.Col == f.Cols["qty"].Index)
                {
                    if (Conversion.Val(f.GetDataDisplay(e.Row, e.Col)) == 0.0)
                        f.SetCellCheck(e.Row, f.Cols["SEL"].Index, CheckEnum.Unchecked);
                    else
                    {
                        f.SetCellCheck(e.Row, f.Cols["SEL"].Index, CheckEnum.Checked);
                    }
                    GetTAKATotal();
                    btn_o_ok.Enabled = ValidateTakaSel();
                    // When FindColumn("TP_DESC") returns zero or less, the cursor goes to the next
                    // row, one column left of qty. Otherwise it stays on this row, one column left
                    // of TP_DESC. On the last row, focus moves to the OK button.
                    if (e.Row != f.Rows.Count - 1)
                    {
                        if (FindColumn("TP_DESC") <= 0)
                        {
                            f.Row = e.Row + 1;
                            f.Col = f.Cols["qty"].Index - 1;
                        }
                        else
                            f.Col = f.Cols["TP_DESC"].Index - 1;
                    }
                    else
                        btn_o_ok.Focus();
                }
                else
                {
                    // For columns other than qty, leaving TP_DESC on any row but the last jumps to
                    // the next row, one column left of qty.
                    if (FindColumn("TP_DESC") > 0)
                    {
                        if (e.Col == f.Cols["TP_DESC"].Index && e.Row != f.Rows.Count - 1)
                        {
                            f.Row = e.Row + 1;
                            f.Col = f.Cols["qty"].Index - 1;
                        }
                    }
                }
            }
            
        }

        /// <summary>
        /// Hides the pop-up, then saves under the taka row number kept in OrderListPanel.Tag.
        /// </summary>
        private void btn_o_ok_Click(object sender, System.EventArgs e)
        {
            ShowTakaEntry(false, 0, 0, "");
            SaveTakaRows(Conversions.ToInteger(OrderListPanel.Tag));
        }

        /// <summary>
        /// Rebuilds the TAKA_TABLE rows for taka number pTakaRow from the checked grid rows. It
        /// then writes the totals into the current flx_Entry row and recalculates that row and the
        /// net amount.
        /// </summary>
        private void SaveTakaRows(int pTakaRow)
        {
            DataRow[] d = default;
            DataRow r = default;
            string pdesg = "";
            string pparty = "";
            try
            {
                d = TAKA_TABLE.Select("TAKA=" + Conversions.ToString(pTakaRow));
                C1.Win.C1FlexGrid.C1FlexGrid f = flx_taka_Entry;
                // Existing rows for this number are removed first, so saving the same taka again
                // replaces its rows instead of duplicating them.
                if (d.Length > 0)
                {
                    RemoveTakaEntries(pTakaRow);
                }
                int loopTo = f.Rows.Count - 1;
                // Row 0 is the header, so data rows start at 1.
                for (int i = 1; i <= loopTo; i++)
                {
                    if (f.GetCellCheck(i, f.Cols["SEL"].Index) == C1.Win.C1FlexGrid.CheckEnum.Checked)
                    {
                        // desg_type and party_ch are read only from grid row 1, and only when that
                        // row is checked. Otherwise both stay empty, and the empty strings are
                        // written to the entry row below.
                        if (i == 1)
                        {
                            if (_ComnFunc.IsGridColumnExist(flx_taka_Entry, "desg_type"))
                                pdesg = f.GetDataDisplay(i, f.Cols["desg_type"].Index);
                            if( _ComnFunc.IsGridColumnExist(flx_taka_Entry, "party_ch"))
                                pparty = f.GetDataDisplay(i, f.Cols["party_ch"].Index);
                        }
                        // Checked rows whose TAKA value is zero or not numeric are not stored;
                        // Conversion.Val returns 0 for text without a leading number.
                        if (Conversion.Val(f.GetDataDisplay(i, f.Cols["TAKA"].Index)) != 0.0)
                        {
                            r = TAKA_TABLE.NewRow();
                            int loopTo1 = f.Cols.Count - 1;
                            // Every grid column from index 1 is copied by name, so TAKA_TABLE
                            // needs a column of each name. A missing one throws, and the catch
                            // reports it, leaving rows already added in the table.
                            for (int s = 1; s <= loopTo1; s++)
                                r[f.Cols[s].Name] = RuntimeHelpers.GetObjectValue(Interaction.IIf(Information.IsDBNull(f.GetDataDisplay(i, f.Cols[s].Name)), "0", f.GetDataDisplay(i, f.Cols[s].Name)));
                            TAKA_TABLE.Rows.Add(r);
                        }
                    }
                }
                f = flx_taka_total;
                int loopTo2 = f.Cols.Count - 1;
                // Row 0 of the totals grid holds the values that are copied. A column is copied
                // only when FindColumn returns zero or more for its name; desg_type and party_ch
                // take the row 1 values captured above instead.
                for (int v = 1; v <= loopTo2; v++)
                {
                    if (FindColumn(f.Cols[v].Name) >= 0)
                    {
                        var colname = f.Cols[v].Name.ToLower();
                        switch (colname)
                        {
                            case "desg_type":
                                flx_Entry[flx_Entry.Row, f.Cols[v].Name] = pdesg;
                                break;
                            case "party_ch":
                                flx_Entry[flx_Entry.Row, f.Cols[v].Name] = pparty;
                                break;
                            default:
                                flx_Entry[flx_Entry.Row, f.Cols[v].Name] = f.GetDataDisplay(0, f.Cols[v].Name);
                                break;
                        }
                    }
                }
                // Formulas and totals of the changed row are evaluated before the net amount, and
                // focus then returns to the qty column.
                EvaluatateFormulaAndTotals(flx_Entry.Row, flx_Entry);
                CalculateNETAmount(true);
                flx_Entry.Focus();
                flx_Entry.Col = flx_Entry.Cols["qty"].Index;
            }
            catch (System.Exception excep)
            {
                // The error is reported under this method's name and not rethrown.
                Exceptions(excep.Message, "SaveTakaRows");
            }
            finally
            {
                d = null;
            }
        }

        /// <summary>
        /// Deletes every TAKA_TABLE row whose TAKA equals pTakaRow; nothing happens when none
        /// match.
        /// </summary>
        public void RemoveTakaEntries(int pTakaRow)
        {
            DataRow[] d = TAKA_TABLE.Select("TAKA=" + Conversions.ToString(pTakaRow));
            if (d.Length > 0)
            {
                int loopTo = d.Length - 1;
                for (int f = 0; f <= loopTo; f++)
                    TAKA_TABLE.Rows.Remove(d[f]);
            }
            d = null;
        }

        /// <summary>
        /// Returns true as soon as a data row has its sel cell equal to true. It returns false when
        /// no row is selected, when there are no data rows, or after a reported error.
        /// </summary>
        private bool ValidateTakaSel()
        {
            bool ValidateTakaSel = false;
            try
            {
                C1.Win.C1FlexGrid.C1FlexGrid f = flx_taka_Entry;
                // A grid holding only the header row skips the loop and also returns false.
                if (f.Rows.Count < 1)
                    return ValidateTakaSel;
                int loopTo = f.Rows.Count - 1;
                for (int i = 1; i <= loopTo; i++)
                {
                    if (Operators.ConditionalCompareObjectEqual(f[i, f.Cols["sel"].Index], true, false))
                    {
                        ValidateTakaSel = true;
                        break;
                    }
                }
                f = null;
            }
            catch (System.Exception excep)
            {
                Exceptions(excep.Message, "ValidateTakaSel");
            }
            return ValidateTakaSel;
        }

        /// <summary>
        /// The sender's Tag is read late-bound and converted with Val, then rounded. The checked
        /// cast throws OverflowException for values outside the int range.
        /// </summary>
        private void txt_Account_GotFocus(object sender, System.EventArgs e)
        {
            ShowAccountInf(true, checked((int)Math.Round(Conversion.Val(RuntimeHelpers.GetObjectValue(Interaction.CallByName(sender, "tag", CallType.Get))))));
        }

        private void txt_Account_LostFocus(object sender, System.EventArgs e)
        {
            // Hides the account information again when the box loses focus.
            ShowAccountInf(false, 0);
        }

        /// <summary>
        /// Looks up the party account. Clearing the box resets the stored ID, TDS percentage and
        /// _SDays to zero.
        /// </summary>
        private void txt_Account_TextChanged(object sender, EventArgs e)
        {
            accountLister.listerfrm ac = default;
            DataTable accTable = new DataTable();
            try
            {
                if (txt_Account.Text.Length == 0)
                {
                    txt_Account.Tag = 0;
                    _TDSPercentage = 0.0;
                    _SDays = 0;
                    return;
                }
                else if (txt_Account.Text.Length == 1)
                {
                    ac = new accountLister.listerfrm();
                    bool ret1 = false;
                    // Val of txt_MainAc.Tag goes to the lister as a further argument, so the main
                    // account chosen earlier is part of the lookup.
                    accTable = ac.LoadLister(this.MdiParent, accountLister.listerfrm.ListerEnum.Accounts, txt_Account.Text, "0", _CompanyID, conn, 0, Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(txt_MainAc.Tag))), accountLister.listerfrm.BillEnum.NONE, "", accountLister.listerfrm.BillStatEnum.All, ret1, false, "", false, true, false);
                    if (accTable.Rows.Count > 0)
                    {
                        // Only the first returned row is used. When no row comes back, the Tag is
                        // reset to 0.
                        txt_Account.Tag = accTable.Rows[0]["TrnasID"];
                        txt_Account.Text = Conversions.ToString(accTable.Rows[0]["Account"]);
                        _DISC_PERC = Conversion.Val(RuntimeHelpers.GetObjectValue(accTable.Rows[0]["PDISC"]));
                        if (txt_VucherNo.ReadOnly)
                            txt_Bill.Focus();
                        else
                        {
                            txt_VucherNo.Focus();
                        }
                        // For a new entry only, TDS percentage, _SDays, the default misc account,
                        // the despatch city and SetAccountMiscInfo are loaded from the chosen
                        // account. In edit mode these are left as they are.
                        if (!EditMode)
                        {
                            _TDSPercentage = Conversion.Val(RuntimeHelpers.GetObjectValue(accTable.Rows[0]["TDSPER"]));
                            _SDays = checked((int)Math.Round(Conversion.Val(RuntimeHelpers.GetObjectValue(accTable.Rows[0]["SDAYS"]))));
                            flx_Misc_Defalt[4, 1] = RuntimeHelpers.GetObjectValue(accTable.Rows[0]["Account"]);
                            if (ALLOW_DESPATCH_DETAILS)
                                flx_Misc[1, 7] = RuntimeHelpers.GetObjectValue(accTable.Rows[0]["CityName"]);
                            SetAccountMiscInfo(Conversions.ToInteger(txt_Account.Tag));
                        }
                        // Row 4 of flx_Misc_Defalt receives the account name and, in UserData, its
                        // ID in both modes.
                        flx_Misc_Defalt[4, 1] = RuntimeHelpers.GetObjectValue(accTable.Rows[0]["Account"]);
                        flx_Misc_Defalt.Rows[4].UserData = Conversion.Val(RuntimeHelpers.GetObjectValue(accTable.Rows[0]["TrnasID"]));
                    }
                    else
                    {
                        txt_Account.Tag = 0;
                    }
                }
            }
            catch (System.Exception _err)
            {
                // Lookup errors are reported under the label "FireLister".
                Exceptions(_err.Message, "FireLister");
            }
            finally
            {
                // Disposes whichever table the variable holds at the end: the one LoadLister
                // returned, or the empty one when no lookup ran.
                accTable.Dispose();
            }
        }
        /// <summary>
        /// Works like the party account lookup but passes its own Tag to the lister. It keeps
        /// REFERENCE_ACCOUNT_ID equal to the chosen ID, or 0, and sends TAB to move focus on after
        /// a pick.
        /// </summary>
        private void TXT_REF_AC_TextChanged(object sender, EventArgs e)
        {
            accountLister.listerfrm ac = default;
            DataTable accTable = new DataTable();
            try
            {
                if (TXT_REF_AC.Text.Length == 0)
                {
                    TXT_REF_AC.Tag = 0;
                    REFERENCE_ACCOUNT_ID = 0;
                    return;
                }
                else if (TXT_REF_AC.Text.Length == 1)
                {
                    ac = new accountLister.listerfrm();
                    bool ret1 = false;
                    accTable = ac.LoadLister(this.MdiParent, accountLister.listerfrm.ListerEnum.Accounts, TXT_REF_AC.Text, "0", _CompanyID, conn, 0, Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(TXT_REF_AC.Tag))), accountLister.listerfrm.BillEnum.NONE, "", accountLister.listerfrm.BillStatEnum.All, ret1, false, "", false, true, false);
                    if (accTable.Rows.Count > 0)
                    {
                        TXT_REF_AC.Tag = accTable.Rows[0]["TrnasID"];
                        TXT_REF_AC.Text = Conversions.ToString(accTable.Rows[0]["Account"]);
                        REFERENCE_ACCOUNT_ID = Conversions.ToInteger(accTable.Rows[0]["TrnasID"]);
                        SendKeys.Send("{TAB}");
                    }
                    else
                    {
                        TXT_REF_AC.Tag = 0;
                        REFERENCE_ACCOUNT_ID = 0;
                    }
                }
            }
            catch (System.Exception _err)
            {
                Exceptions(_err.Message, "FireLister");
            }
            finally
            {
                accTable.Dispose();
            }
        }
        
        /// <summary>
        /// Looks up the main account, passing txt_Account.Tag to the lister. A pick stores the ID
        /// and name in _mnuMasterAcID and _mnuAccountName, sets the window title, and moves focus
        /// to txt_Account.
        /// </summary>
        private void txt_MainAc_TextChanged(object sender, System.EventArgs e)
        {
            accountLister.listerfrm ac = default;
            DataTable accTable = new DataTable();

            try
            {
                if (txt_MainAc.Text.Length == 0)
                {
                    txt_MainAc.Tag = 0;
                    return;
                }
                else if (txt_MainAc.Text.Length == 1)
                {
                    ac = new accountLister.listerfrm();
                    bool ret1 = false;
                    accTable = ac.LoadLister(this.MdiParent, accountLister.listerfrm.ListerEnum.Accounts, txt_MainAc.Text, "0", _CompanyID, conn, 0, Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(txt_Account.Tag))), accountLister.listerfrm.BillEnum.NONE, "", accountLister.listerfrm.BillStatEnum.All, ret1, false, "", false, true, false);
                    if (accTable.Rows.Count > 0)
                    {
                        txt_MainAc.Tag = accTable.Rows[0]["TrnasID"];
                        txt_MainAc.Text = Conversions.ToString(accTable.Rows[0]["Account"]);
                        _mnuMasterAcID =Conversions.ToInteger(txt_MainAc.Tag);
                        _mnuAccountName = txt_MainAc.Text;
                        // The title names the account for a new entry, and only the voucher when
                        // editing.
                        if (!EditMode)
                            this.Text = "New Mill Inward Entry of " + txt_MainAc.Text + " [Voucher " + txt_VucherNo.Text + "]";
                        else
                        {
                            this.Text = "Mill Inward Entry Edit of Voucher [" + txt_VucherNo.Text + "]";
                        }
                        txt_Account.Focus();
                    }
                    else
                    {
                        txt_MainAc.Tag = 0;
                    }
                }
            }
            catch (System.Exception _err)
            {
                Exceptions(_err.Message, "FireLister");
            }
            finally
            {
                accTable.Dispose();
            }
        }

        /// <summary>
        /// Returns the outward (GOUT) takas of lot pLOTNO for mill account pmillid in company
        /// pcoid, with dpcs and dqty reduced by what inward takas have already taken. Example:
        /// outward dqty 100, inward cqty 60 gives dqty 40.
        /// </summary>
        public DataTable SetLOTClearance(string pLOTNO, int pmillid, int pcoid, int inwardid, MySql.Data.MySqlClient.MySqlConnection mysqlconn)
        {
            DataTable functionReturnValue = new DataTable();
            string mysqlstr = "";

            try
            {
                // Inward rows are matched through contakarow, and those belonging to bill inwardid
                // are left out, so a bill being edited does not count its own rows against the
                // balance. Results are grouped per outward takarow, and a row stays only when dpcs
                // + dqty is not zero.
                mysqlstr = "SELECT IFNULL(OUTWARD.dpcs, 0) - IFNULL(SUM(INWARD.cpcs), 0) AS dpcs" + 
                    ",IFNULL(OUTWARD.dqty, 0) - IFNULL(SUM(INWARD.cqty), 0) AS dqty" +
                    ", OUTWARD.trnasid,OUTWARD.trtype,OUTWARD.takarow,OUTWARD.ubillid,OUTWARD.uid,OUTWARD.contakarow" +
                    ",OUTWARD.taka, OUTWARD.itemcode,OUTWARD.billid,OUTWARD.lotno" +
                    ",OUTWARD.cpcs,OUTWARD.cqty,OUTWARD.ppcs,OUTWARD.pqty, OUTWARD.spcs,OUTWARD.sqty" +
                    ",OUTWARD.pcs,OUTWARD.qty,OUTWARD.SHORT,OUTWARD.SHRT_PER, OUTWARD.rate,OUTWARD.amount, OUTWARD.tp" +
                    ",OUTWARD.WEIGHT,OUTWARD.CHKMTRS,OUTWARD.CHKKG,OUTWARD.MTRSDIFF,OUTWARD.KGDIFF,OUTWARD.WASTE " +
                    "FROM billmaster INNER JOIN takas OUTWARD ON (billmaster.TrnasID = OUTWARD.billid) " +
                    "LEFT OUTER JOIN takas INWARD ON (INWARD.contakarow = OUTWARD.takarow AND INWARD.billid <>" + inwardid + ") " +
                    "WHERE (billmaster.CoID = " + pcoid + ") AND  (billmaster.AcTrnasID = " + pmillid + ") AND  (OUTWARD.lotno = @lotno" +
                    ") AND  (OUTWARD.trtype = 'GOUT')   GROUP BY OUTWARD.takarow HAVING (dpcs + dqty) <>0 ORDER BY takarow;";

                using (MySql.Data.MySqlClient.MySqlDataAdapter adp = new MySql.Data.MySqlClient.MySqlDataAdapter(mysqlstr, mysqlconn))
                {
                    // Only the lot number is bound as a parameter; the numeric IDs are placed into
                    // the SQL text.
                    adp.SelectCommand.Parameters.AddWithValue("@lotno", pLOTNO);
                    adp.Fill(functionReturnValue);
                }
            }
            catch (System.Exception excep)
            {
                // After a failure the returned table is empty or partly filled, and the error is
                // reported as "GetLOTTAKAs".
                Exceptions(excep.Message, "GetLOTTAKAs");
            }
            return functionReturnValue;
        }

        /// <summary>
        /// For each lot in the entry grid, writes the received pieces, quantity and shortage into
        /// the lot's lines on the bills of txt_Account.Tag. It then sets upd to '1' on bills that
        /// have a line fully covered.
        /// </summary>
        private void EditUpdate()
        {
            string mysqlStr = "";
            DataTable DINWARD = new DataTable();
            DataTable DAC = new DataTable();
            DataTable DOUTWARD = new DataTable();

            try
            {
                // Uses a connection of its own, opened from Services.GetConnectionString, rather
                // than the form's conn.
                using (MySql.Data.MySqlClient.MySqlConnection connection = new MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString))
                {
                    connection.Open();
                    DINWARD.Clear();
                    int loopTo = flx_Entry.Rows.Count - 1;
                    for (int i = 1; i <= loopTo; i++)
                    {
                        // Rows with a blank lot number are skipped.
                        if (flx_Entry.GetDataDisplay(i, "lotno").Trim().Length > 0)
                        {
                            // Fill appends to a table, so each lookup clears it first to keep
                            // results from piling up across lots.
                            DINWARD.Clear();
                            // Finds bills of menutype 3200–3299 for this account and company with
                            // a btrans line of this lot. A bill with several such lines is
                            // returned once per line, and the work below repeats for each.
                            mysqlStr = " select a.trnasid " +
                                " from billmaster a " +
                                " left join btrans b on a.TrnasID= b.BILLTRANSID " +
                                " where (a.actrnasid=" + Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(txt_Account.Tag))) + ") and (a.coid=" + _CompanyID + ") and (b.lotno=@lotno) and (a.menutype between 3200 and 3299);";
                            using (MySql.Data.MySqlClient.MySqlDataAdapter adp = new MySql.Data.MySqlClient.MySqlDataAdapter(mysqlStr, connection))
                            {
                                adp.SelectCommand.Parameters.AddWithValue("@lotno", flx_Entry.GetDataDisplay(i, "lotno"));
                                adp.Fill(DINWARD);
                            }                            
                            if(DINWARD.Rows.Count > 0)
                            {
                                foreach (DataRow dw in DINWARD.Rows)
                                {
                                    DOUTWARD.Clear();
                                    // Sums pcs, qty and SHORT over the lot's lines on all bills of
                                    // menutype 4101–4199 for the account. Without GROUP BY this
                                    // yields one row, and IFNULL turns empty sums into 0.
                                    mysqlStr = "select ifnull(sum(b.pcs),0) pcs, ifnull(sum(b.qty),0) qty, ifnull(sum(b.`SHORT`),0) short " +
                                        " from billmaster a " +
                                        " left join btrans b on a.trnasid=b.billtransid " +
                                        " where (a.actrnasid=" + Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(txt_Account.Tag))) + ") and " +
                                        "(a.coid=" + _CompanyID + ") and (b.lotno=@lotno) and (a.menutype between 4101 and 4199); ";

                                    using (MySql.Data.MySqlClient.MySqlDataAdapter adp = new MySql.Data.MySqlClient.MySqlDataAdapter(mysqlStr, connection))
                                    {
                                        adp.SelectCommand.Parameters.AddWithValue("@lotno", flx_Entry.GetDataDisplay(i, "lotno"));
                                        adp.Fill(DOUTWARD);
                                    }
                                    if (DOUTWARD.Rows.Count > 0)
                                    {
                                        // Writes those sums into Rpcs, rqty and RShort of this
                                        // bill's lines for the lot. The lot text is escaped with
                                        // MySqlHelper.EscapeString because it is placed into the
                                        // SQL string.
                                        Services.ExecuteQuery(
                                                "update btrans set Rpcs=" + DOUTWARD.Rows[0]["PCS"] +
                                                ",rqty=" + DOUTWARD.Rows[0]["Qty"] +
                                                ",RShort=" + DOUTWARD.Rows[0]["SHORT"] +
                                                " where (lotno='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(flx_Entry.GetDataDisplay(i, "lotno")) + "')" +
                                                " and (billtransid in (" + dw["trnasid"] + ")); commit;", true, connection);
                                        DAC.Clear();
                                        // Selects this bill's lines where qty equals rqty plus
                                        // rshort; qty 100, rqty 97.5 and rshort 2.5 match. Each
                                        // matching line then issues its own upd update of the
                                        // bill.
                                        mysqlStr = " select a.* from btrans  a " +
                                            " left join billmaster b on a.`BILLTRANSID` = b.`TrnasID` " +
                                            " where a.qty = (a.rqty + a.rshort) " +
                                            " and b.trnasid = " + dw["trnasid"] +
                                            " and b.menutype between 3200 and 3299";
                                        using (MySql.Data.MySqlClient.MySqlDataAdapter adp = new MySql.Data.MySqlClient.MySqlDataAdapter(mysqlStr, connection))
                                        {
                                            adp.Fill(DAC);
                                        }
                                        if (DAC.Rows.Count > 0) {
                                            int loopTo3 = DAC.Rows.Count - 1;
                                            for (int j = 0; j <= loopTo3; j++)
                                                Services.ExecuteQuery("update billmaster set upd ='1' where Trnasid=" + DAC.Rows[j]["BillTransid"] + "; commit;", true, connection);
                                        }
                                    }
                                    else
                                    {
                                        // When no total row comes back, the user is told that this
                                        // lot was not updated.
                                        MessageBox.Show(" LotNo " + flx_Entry.GetDataDisplay(i, "lotno") + "  is not Updated \r\n Please Contact Software Vendor", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                                    }
                                }
                            }
                        }
                    }
                    connection.Close();
                }
            }
            catch (System.Exception excep)
            {
                // Errors are shown in a message box. Statements already executed before the error
                // are not undone here.
                MessageBox.Show(excep.Message, "EditUpdate");
            }
            finally
            {
                // Releases the bill list table once all lots are done or an error ends the loop.
                DINWARD.Dispose();
            }
        }
    }
}
