/*
 * Saves, totals, resets and prints a packing slip (challan) on this form. SaveBillTransactions
 * turns each filled row of the flx_Entry grid into one call of the Insert_ctrans stored procedure.
 * UpdateBillMaster sends the header fields to Update_Bill_Master, and its piece and quantity
 * totals come from GetTotalPcs and GetTotalQty. PrepareToNewBill clears the grids and amounts and
 * reloads lists for the next bill. PrintCall opens the print dialog and then the preview for a
 * bill that has already been saved. Most methods share the form's MySQL connection conn, the
 * flx_Entry grid and fields such as NET_AMOUNT, reporting failures through Exceptions instead of
 * throwing.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Data;
using C1.Win.C1FlexGrid;
using GARRETRA.Common;
using MySql.Data.MySqlClient;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using System.Runtime.CompilerServices;
using GARRETRA.Printing;


namespace packingslip
{
    public partial class packingslipfrm : Form
    {
        /// <summary>
        /// Returns true when every qualifying row was inserted, false after the first exception. An
        /// empty grid also returns true, because nothing sets the flag to false except the catch.
        /// </summary>
        private bool SaveBillTransactions(int NewBillMasterTransID)
        {
            bool tmpSaveBillTransactions = true;
            int j = 0;
            // This is the SchemaDataTable's own row collection, not a copy, so rows removed below
            // disappear from SchemaDataTable itself.
            DataRowCollection tmpdatarow = SchemaDataTable.Rows;
            string[] SchemaInfo;
            string tmpstrCol, tmpColName;
            string tmpID = "";
            bool schemaTrimmed = false;

            try
            {
                // Called once for this bill id before any row is inserted, so saving an edited
                // bill does not add its lines on top of the old ones.
                Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan, NewBillMasterTransID, _CompanyID, conn, 0);

                this.Cursor = Cursors.WaitCursor;
                using (var cmd = new MySqlCommand("Insert_ctrans", conn))
                {
                    cmd.CommandType = CommandType.StoredProcedure;

                    // Row 0 is the grid's header row, so data rows run from 1 to Rows.Count - 1.
                    int k = flx_Entry.Rows.Count - 1;
                    for (int i = 1; i <= k; i++)
                    {
                        // Only rows whose ItemCode reads as a positive number are saved.
                        // Conversion.Val gives 0 for a blank or non-numeric code, so those rows
                        // are skipped.
                        if (Conversion.Val(flx_Entry[i, "ItemCode"]) > 0)
                        {
                            int count = flx_Entry.Cols.Count - 1;
                            for (int col = 0; col <= count; col++)
                            {
                                tmpstrCol = flx_Entry.Cols[col].Name.Trim().ToUpper();
                                // An empty cell gets a typed default instead of a null. Each grid
                                // column name becomes a parameter "p" plus the upper-case column
                                // name.
                                if (Information.IsDBNull(flx_Entry[i, tmpstrCol]) | Information.IsNothing(flx_Entry[i, tmpstrCol]))
                                {
                                    // The second ';'-separated field is taken as the column's
                                    // type, and its first three letters choose the default. For
                                    // example, a type beginning "varchar" gives "VAR" and so the
                                    // empty string. A type matching none of the listed prefixes
                                    // adds no parameter for that column.
                                    SchemaInfo = Services.GetSchemaInfo(DATA_SAVING_TABLE, tmpstrCol, conn).Split(';');
                                    string dataType = Strings.Mid(SchemaInfo[1], 1, 3).ToUpper();
                                    if (string.Compare(dataType, "int".ToUpper()) == 0 | string.Compare(dataType, "dou".ToUpper()) == 0 | string.Compare(dataType, "tin".ToUpper()) == 0)
                                        cmd.Parameters.AddWithValue("p" + tmpstrCol, 0);
                                    else if (string.Compare(dataType, "var".ToUpper()) == 0 | string.Compare(dataType, "cha".ToUpper()) == 0)
                                        cmd.Parameters.AddWithValue("p" + tmpstrCol, "");
                                    else if (string.Compare(dataType, "dat".ToUpper()) == 0)
                                        cmd.Parameters.AddWithValue("p" + tmpstrCol, Strings.Format(new DateTime(1979, 5, 26), "yyyy/MM/dd"));
                                }
                                else
                                {
                                    // Desc1 is cut to its first 30 characters and Desc2 to its
                                    // first 90 before being sent. Strings.Mid returns the whole
                                    // text when it is shorter.
                                    if (string.Compare(tmpstrCol.ToUpper(), "Desc1".ToUpper()) == 0)
                                        cmd.Parameters.AddWithValue("p" + tmpstrCol, Strings.Mid(Conversions.ToString(flx_Entry[i, tmpstrCol]), 1, 30));
                                    else if (string.Compare(tmpstrCol.ToUpper(), "Desc2".ToUpper()) == 0)
                                        cmd.Parameters.AddWithValue("p" + tmpstrCol, Strings.Mid(Conversions.ToString(flx_Entry[i, tmpstrCol]), 1, 90));
                                    else
                                    {
                                        // Any other filled cell is passed as the raw cell object,
                                        // so its type is whatever the grid holds.
                                        cmd.Parameters.AddWithValue("p" + tmpstrCol, flx_Entry[i, tmpstrCol]);
                                    }
                                }
                            }
                            // Runs only for the first saved row. It strips from the schema every
                            // column the grid already supplied, which leaves only the columns the
                            // grid lacks for the loop below.
                            if (!schemaTrimmed)
                            {
                                schemaTrimmed = true;
                                int count1 = cmd.Parameters.Count - 1;
                                for (int u = 0; u <= count1; u++)
                                {
                                    // Drops the leading "p" to recover the column name that is
                                    // compared with ColName.
                                    tmpColName = Strings.Mid(cmd.Parameters[u].ParameterName, 2, cmd.Parameters[u].ParameterName.Length).Trim().ToUpper();
                                    j = 0;
                                    // j advances only when nothing is removed, because Remove
                                    // shifts the next row into position j. Duplicate ColName
                                    // entries are all removed this way.
                                    while (!(tmpdatarow.Count - 1 < j))
                                    {
                                        if (string.Compare(tmpdatarow[j]["ColName"].ToString().Trim().ToUpper(), tmpColName) == 0)
                                        {
                                            var tmp = tmpdatarow[j];
                                            tmpdatarow.Remove(tmp);
                                        }
                                        else
                                        {
                                            j = j + 1;
                                        }
                                    }
                                }
                            }

                            // Each remaining schema column gets a value computed from the form
                            // instead of from the grid.
                            int count2 = tmpdatarow.Count - 1;
                            for (int u = 0; u <= count2; u++)
                            {
                                tmpstrCol = tmpdatarow[u]["ColName"].ToString().Trim().ToUpper();
                                if (string.Compare(tmpstrCol, "TrnasID".ToUpper()) == 0)
                                {
                                    // The id is the bill id padded to 12 digits, a dot, and the
                                    // grid row index padded to 3 digits. For example, bill 45 at
                                    // row 3 gives "000000000045.003". Because i is the grid row,
                                    // skipped rows leave gaps in the suffix.
                                    tmpID = Strings.Format(NewBillMasterTransID, Strings.Replace(Strings.Space(12), " ", "0", 1, -1, CompareMethod.Binary)) + "." + Strings.Format(i, Strings.Replace(Strings.Space(3), " ", "0", 1, -1, CompareMethod.Binary));
                                    cmd.Parameters.AddWithValue("p" + "TrnasID", tmpID);
                                }
                                else if (string.Compare(tmpstrCol, "BillTransID".ToUpper()) == 0)
                                    cmd.Parameters.AddWithValue("p" + "BillTransID", NewBillMasterTransID);
                                else if (string.Compare(tmpstrCol, "MENU_TYPE".ToUpper()) == 0)
                                    cmd.Parameters.AddWithValue("p" + "MENU_TYPE", _mnuType);
                                else if (string.Compare(tmpstrCol, "CompanyID".ToUpper()) == 0)
                                    cmd.Parameters.AddWithValue("p" + "CompanyID", Conversion.Val(cmb_co.Tag));
                                else if (string.Compare(tmpstrCol, "SQty".ToUpper()) == 0)
                                {
                                    // Quantity is read from the grid's displayed text of the Qty
                                    // column when SearchColumns("qty") returns true. Otherwise 0
                                    // is sent.
                                    if (SearchColumns("qty"))
                                        cmd.Parameters.AddWithValue("p" + "SQty", Conversion.Val(flx_Entry.GetDataDisplay(i, "Qty")));
                                    else
                                    {
                                        cmd.Parameters.AddWithValue("p" + "SQty", 0);
                                    }
                                }
                                else if (string.Compare(tmpstrCol, "SPcs".ToUpper()) == 0)
                                {
                                    if (SearchColumns("pcs"))
                                        cmd.Parameters.AddWithValue("p" + "SPcs", Conversion.Val(flx_Entry.GetDataDisplay(i, "pcs")));
                                    else
                                    {
                                        cmd.Parameters.AddWithValue("p" + "SPcs", 0);
                                    }
                                }
                                else if (string.Compare(tmpstrCol, "billDt".ToUpper()) == 0)
                                    cmd.Parameters.AddWithValue("p" + "billDt", Strings.Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
                                else
                                {
                                    // Schema columns not handled above get the same type-prefix
                                    // defaults as empty grid cells, including the fixed date
                                    // 1979/05/26. A billDt that does not parse as a date throws
                                    // here and ends the save through the catch.
                                    string dataType = Strings.Mid(Conversions.ToString(tmpdatarow[u]["DataType"]), 1, 3).ToString().ToUpper();
                                    if (string.Compare(dataType, "int".ToUpper()) == 0 | string.Compare(dataType, "dou".ToUpper()) == 0 | string.Compare(dataType, "tin".ToUpper()) == 0)
                                        cmd.Parameters.AddWithValue("p" + tmpdatarow[u]["ColName"], 0);
                                    else if (string.Compare(dataType, "var".ToUpper()) == 0 | string.Compare(dataType, "cha".ToUpper()) == 0)
                                        cmd.Parameters.AddWithValue("p" + tmpdatarow[u]["ColName"], "");
                                    else if (string.Compare(dataType, "dat".ToUpper()) == 0)
                                        cmd.Parameters.AddWithValue("p" + tmpdatarow[u]["ColName"], Strings.Format(new DateTime(1979, 5, 26), "yyyy/MM/dd"));
                                }
                            }
                            // One stored-procedure call runs per qualifying grid row.
                            cmd.ExecuteNonQuery(); tmpSaveBillTransactions = true;
                            // The same command object is reused, so the parameters are cleared and
                            // rebuilt for the next row.
                            cmd.Parameters.Clear();
                        }
                    }
                }
                return tmpSaveBillTransactions;
            }
            catch (Exception ex)
            {
                // Rows executed before the exception have already been sent to the database, and
                // this method does not undo them.
                tmpSaveBillTransactions = false;
                Exceptions(ex.Message, "SaveBillTransactions [" + DATA_SAVING_TABLE + "]");
                return tmpSaveBillTransactions;
            }
            finally
            {
                // The finally block also puts the cursor back to normal on every exit, including
                // the early catch path.
                tmpdatarow = null;
                SchemaInfo = null;
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Sums the pcs column over rows whose DESC1 text is not blank. It returns 0 when the grid
        /// has no pcs column. For example, rows with pcs "5", "3" and a row with a blank
        /// description give 8.
        /// </summary>
        private double GetTotalPcs()
        {
            double tGTQty = 0;
            try
            {
                if (FindColumn("pcs") >= 0)
                {
                    var entryGrid = flx_Entry;
                    int count = entryGrid.Rows.Count - 1;
                    for (int i = 1; i <= count; i++)
                    {
                        if (entryGrid.GetDataDisplay(i, "DESC1").Trim().Length > 0)
                        {
                            // Non-numeric display text counts as 0 through Conversion.Val.
                            tGTQty = tGTQty + Conversion.Val(entryGrid.GetDataDisplay(i, "pcs"));
                        }
                    }
                }
                return tGTQty;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetTotalPcs");
                return tGTQty;
            }
        }

        /// <summary>
        /// Works like GetTotalPcs but sums the qty column. It returns 0 when no column named qty
        /// exists.
        /// </summary>
        private double GetTotalQty()
        {
            double tGTQty = 0;
            try
            {
                // Row selection uses the DESC1 text here too, not ItemCode as the save does, so a
                // row counted here may be skipped when saving.
                if (FindColumn("qty") >= 0)
                {
                    var entryGrid = flx_Entry;
                    int count = entryGrid.Rows.Count - 1;
                    for (int i = 1; i <= count; i++)
                    {
                        if (entryGrid.GetDataDisplay(i, "DESC1").Trim().Length > 0)
                        {
                            tGTQty = tGTQty + Conversion.Val(entryGrid.GetDataDisplay(i, "qty"));
                        }
                    }
                }
                return tGTQty;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetTotalQty");
                return tGTQty;
            }
        }

        /// <summary>
        /// Returns the index of the first column whose name matches sColName ignoring case, or -1
        /// when none matches or an error occurs.
        /// </summary>
        private int FindColumn(string sColName)
        {
            int renum = -1;
            try
            {
                var entryGrid = flx_Entry;
                int count = entryGrid.Cols.Count - 1;
                for (int i = 0; i <= count; i++)
                {
                    if (string.Compare(entryGrid.Cols[i].Name.ToUpper(), sColName.ToUpper()) == 0)
                    {

                        renum = i;
                        break;
                    }
                }

                return renum;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "FindColumn");
                return renum;
            }
        }

        /// <summary>
        /// Resets the form for entering a new bill. When prepeatParty is true the selected account
        /// is kept so the next bill can go to the same party.
        /// </summary>
        private void PrepareToNewBill(bool prepeatParty)
        {
            try
            {
                NET_AMOUNT = 0;
                ACTUAL_NET_AMOUNT = 0;
                lbl_NetAmount.Text = "Amount : 0.00";

                if (!prepeatParty)
                {
                    txt_Account.Clear();
                    txt_Account.Tag = 0;
                }
                // A bill Tag of 0 marks the bill as unsaved. PrintCall returns without printing
                // for an id of 0 or less.
                txt_Bill.Tag = 0;
                // Setting Rows.Count to 1 keeps only the header row and so drops every entered
                // line. A blank entry row is added back at the end, after the lists have been
                // reloaded.
                flx_Entry.Rows.Count = 1;
                flx_AddLess.Rows.Count = 1;

                {
                    var totalsGrid = flx_ETotals;
                    int count = totalsGrid.Cols.Count - 1;
                    for (int i = 0; i <= count; i++)
                    {
                        totalsGrid[0, i] = "";
                    }
                }
                {
                    var addLessTotalGrid = flx_AlTotal;
                    int count = addLessTotalGrid.Cols.Count - 1;
                    for (int i = 0; i <= count; i++)
                    {
                        addLessTotalGrid[0, i] = "";
                    }
                }
                {
                    // Column 1 of rows 0 to 5 holds the default fields. UpdateBillMaster reads row
                    // 0 as the broker, row 1 as haste, row 2 as dhara, row 3 as pay days and row 5
                    // as remarks.
                    var miscDefaultGrid = flx_Misc_Defalt;


                    miscDefaultGrid[0, 1] = "";
                    miscDefaultGrid[1, 1] = "";
                    // Rows 2 and 3 are reset to 0 rather than "". Pay days in row 3 go through
                    // Conversion.Val into DateAdd when the due date is computed.
                    miscDefaultGrid[2, 1] = 0;
                    miscDefaultGrid[3, 1] = 0;
                    miscDefaultGrid[4, 1] = "";
                    miscDefaultGrid[5, 1] = "";
                    txt_delivery.Tag = 0;
                }

                SetMiscInfoGrd();
                AutoGenerations();

                RefreshAllData(EumRefresh.ItemList);
                RefreshExistedBills();

                ShowCurrentBalances(_mnuMasterAcID, false);

                btn_Save.Text = "&Save [Ctrl+S]";
                btn_Close.Text = "&Close [F9]";
                // EditMode false together with the button captions puts the form back into
                // new-bill mode.
                EditMode = false;
                FirstRun_for_textChange_AccountList = false;
                // After the reset both grids have one header row and one empty row ready for
                // input.
                flx_Entry.Rows.Count = 2;
                flx_AddLess.Rows.Count = 2;
                txt_Account.Focus();
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "PrepareToNewBill");
            }
        }

        /// <summary>
        /// Returns true only when Update_Bill_Master executes without an exception. Any failure,
        /// including an unparsable date in txtmsk_Date, is reported and returns false.
        /// </summary>
        private bool UpdateBillMaster(int BillMasterTransID)
        {
            bool tmpUpdateBillMaster = false;
            try
            {
                this.Cursor = Cursors.WaitCursor;
                using (MySqlCommand cmd = new MySqlCommand("Update_Bill_Master", conn))
                {
                    cmd.CommandType = CommandType.StoredProcedure;

                    // The broker id is looked up from the name in the default grid and also kept
                    // in the _BrokerCode field.
                    _BrokerCode = GetBrokerID(Conversions.ToString(flx_Misc_Defalt[0, 1]));
                    cmd.Parameters.AddWithValue("pTrnasID", BillMasterTransID);
                    cmd.Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text);
                    cmd.Parameters.AddWithValue("pCoID", Conversion.Val(cmb_co.Tag));
                    cmd.Parameters.AddWithValue("pAcTrnasID", txt_Account.Tag);
                    // pBill and pChalln are both sent the upper-cased text of txt_Bill.
                    cmd.Parameters.AddWithValue("pBill", txt_Bill.Text.ToUpper());
                    cmd.Parameters.AddWithValue("pChalln", txt_Bill.Text.ToUpper());
                    cmd.Parameters.AddWithValue("pBillDate", Strings.Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
                    cmd.Parameters.AddWithValue("pBrokerCode", _BrokerCode);
                    cmd.Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(Conversions.ToString(flx_Misc[0, 7]), conn));
                    cmd.Parameters.AddWithValue("pHasteCode", Services.GetHasteID(Conversions.ToString(flx_Misc_Defalt[1, 1]), conn));
                    // Free-text fields are cut with Strings.Mid to 20, 10 or 50 characters before
                    // sending, and the remarks are also trimmed.
                    cmd.Parameters.AddWithValue("pLRNumber", Strings.Mid(Conversions.ToString(flx_Misc[0, 1]), 1, 20));
                    cmd.Parameters.AddWithValue("pLRDate", Strings.Format(flx_Misc[0, 3], "yyyy/MM/dd"));
                    cmd.Parameters.AddWithValue("pCaseNo", Strings.Mid(Conversions.ToString(flx_Misc[0, 5]), 1, 20));
                    cmd.Parameters.AddWithValue("pNoOfCases", Strings.Mid(Conversions.ToString(flx_Misc[1, 5]), 1, 10));
                    cmd.Parameters.AddWithValue("pWeight", Strings.Mid(Conversions.ToString(flx_Misc[1, 1]), 1, 10));
                    cmd.Parameters.AddWithValue("pFreight", Strings.Mid(Conversions.ToString(flx_Misc[1, 3]), 1, 10));
                    cmd.Parameters.AddWithValue("pDhara", Strings.Mid(Conversions.ToString(flx_Misc_Defalt[2, 1]), 1, 10));
                    cmd.Parameters.AddWithValue("pPayDays", flx_Misc_Defalt[3, 1]);
                    cmd.Parameters.AddWithValue("pRemarks", Strings.Mid(Conversions.ToString(flx_Misc_Defalt[5, 1]), 1, 50).Trim());
                    cmd.Parameters.AddWithValue("pNetAmount", NET_AMOUNT);
                    cmd.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT);
                    cmd.Parameters.AddWithValue("pOrderNo", 0);
                    cmd.Parameters.AddWithValue("pOrderDate", Strings.Format(DateAndTime.Now.Date, "yyyy/MM/dd"));
                    cmd.Parameters.AddWithValue("pUpdatedUser", _UserID);
                    cmd.Parameters.AddWithValue("pUpdatedOn", Strings.Format(DateAndTime.Now.Date, "yyyy/MM/dd"));
                    cmd.Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID);
                    // The party group id is looked up from the account id held in txt_Account.Tag.
                    cmd.Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Conversions.ToInteger(txt_Account.Tag), conn));
                    cmd.Parameters.AddWithValue("pEPTID", _EPTemplateID);
                    cmd.Parameters.AddWithValue("pGAmt", GetGrossAmt());
                    cmd.Parameters.AddWithValue("pDelivery", Conversion.Val(txt_delivery.Tag));
                    cmd.Parameters.AddWithValue("pDestination", Strings.Mid(Conversions.ToString(Interaction.IIf(Information.IsNothing(flx_Misc[1, 7]), "", flx_Misc[1, 7])), 1, 50).Trim().ToUpper());
                    // The due date is the bill date plus the pay days. For example, a pay-days
                    // value of 30 gives a due date 30 days after the bill date, and an empty value
                    // adds 0 days.
                    cmd.Parameters.AddWithValue("pduedate", Strings.Format(DateAndTime.DateAdd(DateInterval.Day, Conversion.Val(flx_Misc_Defalt[3, 1]), DateTime.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"));
                    cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo());
                    cmd.Parameters.AddWithValue("pchecker", "");
                    cmd.Parameters.AddWithValue("pchdt", Strings.Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
                    cmd.Parameters.AddWithValue("pcheckdt", Strings.Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"));
                    cmd.Parameters.AddWithValue("pgodown", "");
                    cmd.Parameters.AddWithValue("plotno", cmb_team.Text.ToUpper());
                    cmd.Parameters.AddWithValue("pterms", "");
                    // The totals are recomputed from the grid at save time, not taken from stored
                    // fields.
                    cmd.Parameters.AddWithValue("ptot_pcs", GetTotalPcs());
                    cmd.Parameters.AddWithValue("ptot_qty", GetTotalQty());
                    cmd.Parameters.AddWithValue("pEXCNG_AMT", 0);
                    cmd.Parameters.AddWithValue("pEXCNG_RATE", 0);
                    cmd.Parameters.AddWithValue("pTAX_TYPE", "");
                    cmd.Parameters.AddWithValue("pINV_TYPE", "");
                    cmd.Parameters.AddWithValue("pact_recamt", 0);

                    cmd.ExecuteNonQuery(); tmpUpdateBillMaster = true;

                }
            }
            catch (Exception ex)
            {
                tmpUpdateBillMaster = false;
                Exceptions(ex.Message, "UpdateBillMaster");
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
            return tmpUpdateBillMaster;
        }

        private void AddNewItemQualityToolStripMenuItem_Click(System.Object sender, System.EventArgs e)
        {
            // Passes the grid's current row so the new item can be linked to that line.
            CreateNewItem(flx_Entry.Row);
        }

        /// <summary>
        /// In the desc1 column, pressing Enter or Space sends an Enter keystroke instead.
        /// </summary>
        private void flx_Entry_KeyPress(System.Object sender, System.Windows.Forms.KeyPressEventArgs e)
        {
            var entryGrid = flx_Entry;
            if (entryGrid.Col == entryGrid.Cols["desc1"].Index)
            {
                // 13 is the carriage-return code and 32 the space code. Space therefore behaves
                // like Enter in this column.
                if (Strings.Asc(e.KeyChar) == 13 | Strings.Asc(e.KeyChar) == 32)
                    SendKeys.Send("{ENTER}");
            }
        }

        private void RefreshItemQualityListToolStripMenuItem_Click(object sender, EventArgs e)
        {
            RefreshAllData(EumRefresh.ItemList);
        }

        private void btn_Print_Click(System.Object sender, System.EventArgs e)
        {
            // After PrepareToNewBill the Tag is 0, so nothing is printed until a saved bill id is
            // set.
            PrintCall(Conversions.ToInteger(txt_Bill.Tag), false);
        }

        /// <summary>
        /// Shows the print dialog, then prints or previews the challan for pbillid. The saving
        /// parameter is not read anywhere in this method.
        /// </summary>
        private void PrintCall(int pbillid, bool saving)
        {
            DataTable dt = new DataTable();
            bool rowExists = false;
            int _AmtDecimalPlaces = 0;
            string SQLStr = "";
            try
            {

                // An id of zero or less means the bill has not been saved. The finally block still
                // runs on this early return.
                if (pbillid <= 0)
                    return;

                // The cursor is reset inside the using block and again in the finally block, so
                // an exception after the wait cursor is set still restores it.
                this.Cursor = Cursors.WaitCursor;
                using (printddialogfrm obj = new printddialogfrm(Enumerations.PRINTMODEL.SALECHALLAN, ""))
                {
                    // Cancelled, PrintPreview, ReportLayOut, Copies and PrinterName are read from
                    // the dialog after ShowMeNow returns.
                    obj.ShowMeNow(MdiParent, _mnuType, _CompanyID, _AcYear, null);
                    if (!obj.Cancelled)
                    {
                        var preview = new frmPreview(Services.GetDBPrefix);
                        // The barcode text joins the bill id, voucher number, bill text, menu type
                        // and company id with hyphens. For example, id 45, voucher "12", bill
                        // "A7", menu type 3 and company 1 give "45-12-A7-3-1".
                        preview.BarCodeValue = pbillid + "-" + txt_VucherNo.Text + "-" + txt_Bill.Text + "-" + _mnuType + "-" + _CompanyID;
                        preview.CompanyID = _CompanyID;
                        if (obj.PrintPreview == true)
                        {
                            preview.PrintPreview = true;
                        }
                        else
                        {
                            preview.PrintPreview = false;
                        }
                        preview.TransactionID = pbillid;
                        // The preview receives the form's current NET_AMOUNT, not a value read
                        // back from the saved bill.
                        preview.NetAmount = NET_AMOUNT;
                        preview.ReportLayout = obj.ReportLayOut;
                        preview.Copies = obj.Copies;
                        preview.InvoiceCaption = "";
                        preview.PrinterName = obj.PrinterName;
                        if (preview.get_Print(MdiParent, Enumerations.PRINTMODEL.SALECHALLAN, Enumerations.PRINTOPTION.NONE, conn, null, "", 0, 0, 0, false, "btrans", false) == true)
                        {

                        }
                    }
                    else
                    {

                    }

                    this.Cursor = Cursors.Default;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "PrintCall");
            }
            finally
            {
                this.Cursor = Cursors.Default;
                dt.Dispose();
            }
        }
    }
}
