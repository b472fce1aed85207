/*
 * Handles the printing, look-up and carton-booking side of an outward entry form. PrintCall prints
 * a saved transaction in one of two ways, picked by PRINTMODE. LoadMenus and the combo handlers
 * fill and react to the outward-menu and quality lists, and the grid handlers limit editing and
 * key moves. SetCartonList, CheckCartonSelected, FillCartonData and ClearCartonEntry share the
 * productionmst upd flag and the CARTON_NO column of flx_Entry: SetCartonList offers only cartons
 * flagged '0', ClearCartonEntry flips the flags, and the other two check and copy the picked
 * carton's data. GetCost sums amounts already posted against an inward bill.
 */
using System;
using System.Data;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using PrintDialog;
using PrintSample;
using GARRETRA.Common;

namespace GARRETRA.Inventories
{
    public partial class outwardform : System.Windows.Forms.Form
    {
        /// <summary>
        /// Prints transaction pbillid in the way PRINTMODE names, "DOS" or "WINDOWS". A null or any
        /// other mode falls through the switch and prints nothing, with no message.
        /// </summary>
        private void PrintCall(int pbillid, bool saving = false)
        {
            // Holds the settings rows read in DOS mode. The finally block disposes it on every
            // path, including the early return.
            DataTable printData = new DataTable();
            bool useDialog = false;
            int pcopy = 0;
            string pformat = "";
            try
            {
                // An id of zero means nothing is saved to print. The early return still runs the
                // finally block, which disposes printData and resets the cursor.
                if (pbillid == 0)
                {
                    return;
                }
                Cursor = Cursors.WaitCursor;
                switch (PRINTMODE ?? "")
                {
                    case "DOS":
                        {
                            // Reads settings rows for the current menu, for either this company or
                            // companyId 0, so rows stored under 0 are offered to every company.
                            using (var settingsCommand = new MySql.Data.MySqlClient.MySqlCommand(" select * from settings where menu_descr = @menuName  and companyId  in ( @companyId, 0 ) ", CONN))
                            {
                                settingsCommand.Parameters.AddWithValue("@menuName", MENU_NAME ?? "");
                                settingsCommand.Parameters.AddWithValue("@companyId", COMPANY_ID);
                                using (var dsAdapter = new MySql.Data.MySqlClient.MySqlDataAdapter(settingsCommand))
                                    dsAdapter.Fill(printData);
                            }
                            // With no matching settings rows, no dialog is shown and the "not
                            // valid" message appears through useDialog.
                            if (printData.Rows.Count > 0)
                            {
                                // show the printdialog
                                using (var f1 = new PrintDialog.dialogfrm())
                                {
                                    var _withBlock = f1;
                                    _withBlock.ShowPrintDialog(MdiParent, MENU_TYPE, COMPANY_ID, printData);
                                    pcopy = _withBlock.GetCopies();
                                    pformat = _withBlock.GetFormat();
                                    // A copy count of zero ends the job silently: no print and no
                                    // message.
                                    if (pcopy > 0)
                                    {
                                        if (pformat != "")
                                        {
                                            // print the job                                        
                                            int cnt = 1;
                                            cnt = pcopy;
                                            // Builds one PrintSamples form per copy and calls
                                            // ShowMe on each, so three copies give three separate
                                            // ShowMe calls.
                                            for (int i = 1, loopTo = cnt; i <= loopTo; i++)
                                            {
                                                using (var frmp = new PrintSamples(Services.GetConnectedDatabaseName))
                                                {
                                                    frmp.nTransid = pbillid;
                                                    // The format is split at '('. For a made-up value
                                                    // "Invoice(inv01)", the second argument is "Invoice"
                                                    // and the first is "inv01", with the last character
                                                    // ")" cut off. A format with no '(' prints nothing
                                                    // and shows no message.
                                                    if (pformat.ToString().Split('(').Length > 1)
                                                        frmp.ShowMe(pformat.ToString().Split('(')[1].Substring(0, pformat.ToString().Split('(')[1].Length - 1), pformat.ToString().Split('(')[0], "", 0, 1, true);
                                                }
                                            }
                                        }
                                        else
                                        {
                                            // A copy count above zero with an empty format shows
                                            // the message below instead of printing.
                                            useDialog = true;
                                        }
                                    }
                                }
                            }
                            else
                            {
                                useDialog = true;
                            }

                            if (useDialog == true)
                                _ = MessageBox.Show("Print format not valid or not specified.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                            break;
                        }

                    case "WINDOWS":
                        {
                            // Windows mode takes layout, printer, copies and the preview choice
                            // from a fixed-report print dialog. A cancelled dialog prints nothing.
                            using (var _dlgPrint = new GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.FIXEDREPORT, ""))
                            {
                                _dlgPrint.ShowMeNow(MdiParent, MENU_TYPE, COMPANY_ID, AC_YEAR, null);
                                if (!_dlgPrint.Cancelled)
                                {
                                    // When option CO_PRNT_SHW_BAR_COD is "1", the barcode joins
                                    // id, voucher text, bill text, menu type and company with
                                    // dashes. For example, 15, "V7", "B3", 7105 and 2 give
                                    // "15-V7-B3-7105-2". Any other value leaves it empty.
                                    var f1 = new GARRETRA.Printing.frmPreview(Services.GetDBPrefix)
                                    {
                                        BarCodeValue = APP_OPTIONS.CO_PRNT_SHW_BAR_COD == "1" ? pbillid + "-" + txt_VucherNo.Text + "-" + txt_bill.Text + "-" + MENU_TYPE + "-" + COMPANY_ID : "",
                                        CompanyID = COMPANY_ID,
                                        PrintPreview = _dlgPrint.PrintPreview,
                                        TransactionID = pbillid,
                                        NetAmount = NET_AMOUNT,
                                        ReportLayout = _dlgPrint.ReportLayOut,
                                        ChallanNumbers = "",
                                        Copies = _dlgPrint.Copies,
                                        InvoiceCaption = "JOB OUTWARD CHALLAN",
                                        PrinterName = _dlgPrint.PrinterName
                                    };

                                    // The print runs against the "btrans" table using the shared
                                    // connection. Its boolean result is not acted on, so the empty
                                    // block does nothing either way.
                                    if (f1.get_Print(MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.FIXEDREPORT, GARRETRA.Common.Enumerations.PRINTOPTION.PRINT, CONN, null, "", 0, 0, 0, false, "btrans", false))
                                    {
                                    }
                                }
                            }

                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                // Any failure in either mode goes to Exceptions with this method's name, and the
                // finally block still restores the cursor.
                Exceptions(ex.Message, "PrintCall");
            }
            finally
            {
                printData.Dispose();
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Fills cmbOutMenus with two fixed entries, NONE (-1) and ALL (0), followed by every
        /// menumaster row whose MenuType is between 7101 and 7199, sorted by description.
        /// </summary>
        private void LoadMenus()
        {
            var _DT = new DataTable();
            string SQLSTR = "";
            try
            {
                SQLSTR = "SELECT menumaster.MenuType,menumaster.MenuDesc FROM menumaster WHERE (menumaster.MenuType BETWEEN 7101 AND 7199) ORDER BY MenuDesc;";
                _DT = Services.ExecuteQuery(SQLSTR, CONN).Tables[0];
                var cbo = cmbOutMenus;
                // Items are cleared before BeginUpdate, so a reload never keeps entries from an
                // earlier fill.
                cbo.Items.Clear();
                cbo.BeginUpdate();
                cbo.Items.Add(new ItemData2("NONE", -1));
                cbo.Items.Add(new ItemData2("ALL", 0));
                if (_DT.Rows.Count > 0)
                {
                    foreach (DataRow _DR in _DT.Rows)
                        cbo.Items.Add(new ItemData2(Conversions.ToString(_DR["MenuDesc"]), Conversions.ToInteger(_DR["MenuType"])));
                    cbo.Enabled = true;
                }
                else
                {
                    // When no menus are found, the combo is disabled but still holds NONE and ALL.
                    cbo.Enabled = false;
                }

                cbo.EndUpdate();
                // Selecting index 0 picks NONE. If this changes the index, the handler runs with
                // tag -1, which is below zero, so the voucher lister is not toggled.
                cbo.SelectedIndex = 0;

                cbo = null;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadMenus");
            }
            finally
            {
                // The table is disposed even when the query throws, since _DT starts as an empty
                // table.
                _DT.Dispose();
            }
        }

        private void cmbOutMenus_KeyPress(object sender, KeyPressEventArgs e)
        {
            // The Enter key, char code 13, moves focus from the menu combo to the voucher number
            // box.
            if (Strings.Asc(e.KeyChar) == 13)
                txt_VucherNo.Focus();
        }

        private void cmbOutMenus_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The selected item's b value is stored in the combo Tag. ALL (0) or any real menu
            // type flips the lister's visibility, while NONE (-1) leaves it unchanged.
            var ccbo = (ItemData2)cmbOutMenus.Items[cmbOutMenus.SelectedIndex];
            cmbOutMenus.Tag = ccbo.b;
            if (Conversion.Val(cmbOutMenus.Tag) >= 0d)
                ShowVoucherLister(!gp_vhlister.Visible, 0);
        }

        private bool ColumnExistInEPT(string pcolName)
        {
            bool colExist = false;
            try
            {
                // Looks for a row in _EPT_DTBLE whose ColDBField equals the name. A thrown filter
                // error is reported, and the method then returns false.
                colExist = _EPT_DTBLE.Select("ColDBField='" + pcolName + "'").Length > 0;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ColumnExistInEPT");
            }

            return colExist;
        }

        private void flx_AddLess_BeforeEdit(object sender, RowColEventArgs e)
        {
            // Rows with an empty Behavior cell are skipped entirely.
            if (!Information.IsNothing(flx_AddLess[e.Row, flxALCols.Behavior]))
            {
                // For a TDS row, compared without regard to case, the PostInAC cell is locked and
                // every other cell in that row stays editable. Rows with other behaviors keep
                // e.Cancel as the grid set it.
                if (Operators.CompareString(flx_AddLess[e.Row, flxALCols.Behavior].ToString().ToUpper(), "TDS".ToUpper(), false) == 0)
                {
                    if (e.Col == flxALCols.PostInAC)
                    {
                        e.Cancel = true;
                    }
                    else
                    {
                        e.Cancel = false;
                    }
                }
            }
        }

        private void flx_AddLess_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (Strings.Asc(e.KeyChar) == 13)
            {
                // Pressing Enter while on PostInAC steps one column to the right, moving past the
                // cell the TDS rule may lock.
                if (flx_AddLess.Col == flxALCols.PostInAC)
                    flx_AddLess.Col += 1;
            }
        }

        private void btn_copybill_Click(object sender, EventArgs e)
        {
            // A bill must be saved first, meaning its Tag is above zero. Otherwise only the
            // message is shown.
            if (Conversion.Val(txt_bill.Tag) > 0d)
            {
                Cursor = Cursors.WaitCursor;
                // The amount comes from row 0 of flx_ETotals, column "Amount".
                double _Amount = Conversion.Val(flx_ETotals[0, "Amount"]);
                int _CID = 0;
                var x = new GARRETRA.Inventories.xtraOutProcess(Services.GetConnectedDatabaseName);
                // XShow receives the bill, account, challan, broker and grid data, and returns a
                // new id. An id above zero is written to billmaster.CATID, the voucher is marked
                // cleared, and _VOUCHERCLEARED is set. Zero or less clears the flag.
                _CID = x.XShow(MdiParent, CONN, (int)Math.Round(Conversion.Val(txt_bill.Tag)), COMPANY_ID, txtmsk_Date.Text, txt_Account.Text, (int)Math.Round(Conversion.Val(txt_Account.Tag)), flx_Entry, txt_challan.Text, txtmsk_chDate.Text, _Amount, NET_AMOUNT, USER_ID, (int)Math.Round(Conversion.Val(txt_broker.Tag)), MENU_TYPE, _EPT_DTBLE);
                if (_CID > 0)
                {
                    Services.ExecuteQuery("UPDATE billmaster SET CATID=" + Conversions.ToString(_CID) + " WHERE (TrnasID=" + Conversions.ToString(Conversion.Val(txt_bill.Tag)) + ");", true, CONN);
                    SetVoucherClearance((int)Math.Round(Conversion.Val(txt_bill.Tag)));
                    _VOUCHERCLEARED = true;
                }
                else
                {
                    _VOUCHERCLEARED = false;
                }

                Cursor = Cursors.Default;
            }
            else
            {
                _ = MessageBox.Show("Save this outward first.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        private void flx_inw_items_BeforeEdit(object sender, RowColEventArgs e)
        {
        }

        private void flx_inw_items_KeyDown(object sender, KeyEventArgs e)
        {
            // Only Ctrl+A with neither Shift nor Alt toggles selection. A checked header cell in
            // row 0 clears every row, and otherwise every row is checked.
            if (e.Control & !e.Shift & !e.Alt)
            {
                if (e.KeyCode == Keys.A)
                {
                    if (flx_inw_items.GetCellCheck(0, flx_inw_items.Cols["SEL"].Index) == CheckEnum.Checked)
                    {
                        SelectAll(false);
                    }
                    else
                    {
                        SelectAll(true);
                    }
                }
            }
        }

        /// <summary>
        /// Sets the SEL check on every data row from row 1 down, and on header row 0, to the same
        /// state. It then enables ll_select from IsItemSelected.
        /// </summary>
        private void SelectAll(bool sel)
        {
            try
            {
                var gr = flx_inw_items;

                int mr;
                var loopTo = gr.Rows.Count - 1;
                for (mr = 1; mr <= loopTo; mr++)
                {
                    if (sel)
                    {
                        gr.SetCellCheck(mr, gr.Cols["SEL"].Index, CheckEnum.Checked);
                        // The header cell is set inside the loop, so with no data rows it keeps
                        // its earlier state.
                        gr.SetCellCheck(0, gr.Cols["SEL"].Index, CheckEnum.Checked);
                    }
                    else
                    {
                        gr.SetCellCheck(mr, gr.Cols["SEL"].Index, CheckEnum.Unchecked);
                        gr.SetCellCheck(0, gr.Cols["SEL"].Index, CheckEnum.Unchecked);
                    }
                }

                ll_select.Enabled = IsItemSelected();
                gr = null;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SelectAll");
            }
        }

        private void txt_Account_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Enter tabs to the next control only once an account is chosen, meaning its Tag is
            // above zero.
            if (Strings.Asc(e.KeyChar) == 13)
            {
                if (Conversion.Val(txt_Account.Tag) > 0d)
                    SendKeys.Send("{TAB}");
            }
        }

        private void cmbQuality_Enter(object sender, EventArgs e)
        {
        }

        private void cmbQuality_Leave(object sender, EventArgs e)
        {
        }

        private void cmbQuality_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Stores the chosen quality id in the Tag and reloads reference vouchers filtered by
            // that id.
            var ccbo = (ItemData1)cmbQuality.Items[cmbQuality.SelectedIndex];
            cmbQuality.Tag = ccbo.ItemDataID;
            GetRefVouchers(0, Conversions.ToInteger(cmbQuality.Tag));
        }

        private void ShowItemSubList(bool bShow, int iRow)
        {
            try
            {
                // Loads sub-items for the row's DESIGN_ID and DCD cells, then centres the panel on
                // the form. For example, a form 800 wide with a panel 400 wide gives Left = 200.
                if (bShow)
                {
                    int _ItemID = Conversions.ToInteger(flx_Entry.GetDataDisplay(iRow, "DESIGN_ID"));
                    int _DCD = (int)Math.Round(Conversion.Val(flx_Entry.GetDataDisplay(iRow, "DCD")));
                    LoadSubItemData(_ItemID, _DCD);
                    GRP_SUBLIST.Left = (int)Math.Round((Width - GRP_SUBLIST.Width) / 2d);
                    GRP_SUBLIST.Top = (int)Math.Round((Height - GRP_SUBLIST.Height) / 2d);
                    GRP_SUBLIST.Visible = true;
                    GRP_SUBLIST.BringToFront();
                }
                else
                {
                    GRP_SUBLIST.Visible = false;
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ShowItemSubList");
            }
        }

        private void SetCartonList(int mCol, int itemid)
        {
            string strCartons = "";
            DataTable myData = new DataTable();
            string fieldList = "";
            try
            {
                // Clears the column's combo list first, so a failed query leaves it empty. The
                // query then lists BoxNo values for the item that are still flagged upd='0'. Boxes
                // A1 and A2 give "A1|A2|", which is reshaped to "|A1|A2". No rows leave the list
                // empty.
                Cursor = Cursors.WaitCursor;
                ((RowCol)flx_Entry.Cols[mCol]).ComboList = fieldList;
                strCartons = "select BoxNo from productionmst where (upd='0') and (ItemId=" + Conversions.ToString(itemid) + ");";
                using (var dsAdapter = new MySql.Data.MySqlClient.MySqlDataAdapter(strCartons, CONN))
                    dsAdapter.Fill(myData);
                foreach (DataRow row in myData.Rows)
                    fieldList = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(fieldList, row["BoxNo"]), "|"));
                if (fieldList.Contains("|"))
                    fieldList = "|" + Strings.Mid(fieldList, 1, fieldList.Length - 1);
                ((RowCol)flx_Entry.Cols[mCol]).ComboList = fieldList;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetCartonList");
            }
            finally
            {
                myData.Dispose();
                Cursor = Cursors.Default;
            }
        }

        private bool CheckCartonSelected(int mRow)
        {
            bool retValue = false;
            int row;
            try
            {
                var gr = flx_Entry;
                // Returns true when the row's carton must be refused. That happens when its text
                // is missing from the column's combo list, or when another row holds the same
                // carton number after trimming, compared without regard to case.
                if (!((RowCol)gr.Cols["CARTON_NO"]).ComboList.Contains(gr.GetDataDisplay(mRow, "CARTON_NO")))
                {
                    retValue = true;
                    _ = MessageBox.Show("Carton already issued.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                else
                {
                    var loopTo = gr.Rows.Count - 1;
                    // Checks every other data row and stops at the first duplicate, so only one
                    // warning appears.
                    for (row = 1; row <= loopTo; row++)
                    {
                        if (row != mRow)
                        {
                            if (Operators.CompareString(gr.GetDataDisplay(row, "CARTON_NO").Trim().ToUpper(), gr.GetDataDisplay(mRow, "CARTON_NO").Trim().ToUpper(), false) == 0)
                            {
                                _ = MessageBox.Show("Carton Number already selected.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                                retValue = true;
                                break;
                            }
                        }
                    }
                }

                gr = null;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "CheckCartonSelected");
            }

            return retValue;
        }

        private bool FillCartonData(string cartonno, int mRow)
        {
            bool retValue = false;
            // Loads the carton by a parameterised BoxNo and joins the item name, using a single
            // space when no item matches. The first row returned is the only one used.
            string strCartons = "select ifnull(itemmaster.ITEMNAME,space(1)) as ITEMNAME ,productionmst.* from productionmst left join itemmaster on (productionmst.ItemId=itemmaster.TRNASID) where productionmst.BoxNo=@boxNo;";
            DataTable myData = new DataTable();
            try
            {
                Cursor = Cursors.WaitCursor;
                using (var cartonCommand = new MySql.Data.MySqlClient.MySqlCommand(strCartons, CONN))
                {
                    cartonCommand.Parameters.AddWithValue("@boxNo", cartonno ?? "");
                    using (var dsAdapter = new MySql.Data.MySqlClient.MySqlDataAdapter(cartonCommand))
                        dsAdapter.Fill(myData);
                }
                // When no carton is found, nothing is filled and false is returned without a
                // message.
                if (myData.Rows.Count > 0)
                {
                    // After the first row, the carton's ItemId must equal the previous row's
                    // itemcode. Row 1 is instead checked against its own itemcode.
                    if (mRow > 1)
                    {
                        // Detect Denier(ID) & Colour(Colorno) Number mismatch if lot is issued
                        if (Conversion.Val(flx_Entry.GetDataDisplay(mRow - 1, "itemcode")) == Conversion.Val(myData.Rows[0]["ItemId"]))
                        {
                            var gr = flx_Entry;
                            gr[mRow, "Cut"] = myData.Rows[0]["units"];
                            gr[mRow, "Weight"] = myData.Rows[0]["netwt"];
                            gr[mRow, "qty"] = myData.Rows[0]["netwt"];
                            // CONQTY is copied from netwt only when the entry table has no CONQTY
                            // column.
                            if (!ColumnExistInEPT("CONQTY"))
                                gr[mRow, "CONQTY"] = myData.Rows[0]["netwt"];
                            gr[mRow, "lotno"] = myData.Rows[0]["lotno"];
                            gr[mRow, "ColorCode"] = myData.Rows[0]["Colour"];
                            gr[mRow, "COLORNO"] = myData.Rows[0]["colorno"];
                            // Rate and amount are both set to 1 for carton rows. Weight, qty and
                            // CONQTY all take the carton's netwt.
                            gr[mRow, "rate"] = 1;
                            gr[mRow, "amount"] = 1;
                            gr = null;
                            retValue = true;
                        }
                        else
                        {
                            // A mismatch after row 1 shows the error and returns false.
                            _ = MessageBox.Show("Denier/Colour Number duplication not allowed.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        }
                    }
                    else
                    {
                        // Detect Denier Number mismatch if lot is issued
                        var gr = flx_Entry;
                        if (Conversion.Val(flx_Entry.GetDataDisplay(mRow, "itemcode")) == Conversion.Val(myData.Rows[0]["ItemId"]))
                        {
                            gr[mRow, "Cut"] = myData.Rows[0]["units"];
                            gr[mRow, "Weight"] = myData.Rows[0]["netwt"];
                            gr[mRow, "qty"] = myData.Rows[0]["netwt"];
                            if (!ColumnExistInEPT("CONQTY"))
                                gr[mRow, "CONQTY"] = myData.Rows[0]["netwt"];
                            gr[mRow, "lotno"] = myData.Rows[0]["lotno"];
                            gr[mRow, "ColorCode"] = myData.Rows[0]["Colour"];
                            gr[mRow, "COLORNO"] = myData.Rows[0]["colorno"];
                            gr[mRow, "rate"] = 1;
                            gr[mRow, "amount"] = 1;
                        }
                        else
                        {
                            // A mismatch on row 1 shows the error but still reaches the true
                            // result below, as a match does.
                            _ = MessageBox.Show("This carton not contains the danier, " + gr[mRow, "desc1"] + ".", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        }

                        gr = null;
                        retValue = true;
                    }
                }
            }
            catch (Exception ex)
            {
                retValue = false;
                Exceptions(ex.Message, "FillCartonData");
            }
            finally
            {
                myData.Dispose();
                Cursor = Cursors.Default;
            }

            return retValue;
        }

        /// <summary>
        /// Releases every carton in ARLIST_CARTONS by setting upd='0'. Each number is escaped and
        /// quoted, so A1 and A2 become 'A1','A2' once the trailing comma is cut.
        /// </summary>
        private void ClearCartonEntry(bool delete = false)
        {
            string cartonlist = "";
            try
            {
                // First Clear The Bookings
                if (ARLIST_CARTONS.Count > 0)
                {
                    var loopTo = ARLIST_CARTONS.Count - 1;
                    for (int i = 0, loopTo1 = loopTo; i <= loopTo1; i++)
                        cartonlist = cartonlist + "'" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(ARLIST_CARTONS[i].ToString()) + "',";
                    if (cartonlist.Contains(","))
                    {
                        cartonlist = Strings.Mid(cartonlist, 1, cartonlist.Length - 1);
                        Services.ExecuteQuery("update productionmst set upd='0' where BoxNo in (" + cartonlist + ");", true, CONN);
                    }
                }

                cartonlist = "";
                // Without a CARTON_NO column, only the release above happens.
                int cartonCol = FindColumn("CARTON_NO");
                if (cartonCol < 0)
                    return;
                // With delete set, cartons are released but none are re-marked.
                if (delete)
                    return;
                var gr = flx_Entry;
                var loopTo2 = gr.Rows.Count - 1;
                // Collects each non-blank CARTON_NO on the grid and sets upd='1', which removes
                // those boxes from the list SetCartonList builds.
                for (int mrow = 1; mrow <= loopTo2; mrow++)
                {
                    // Collect Batches for Mark Unuse
                    if (gr.GetDataDisplay(mrow, "CARTON_NO").Trim().Length > 0)
                        cartonlist = cartonlist + "'" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(gr.GetDataDisplay(mrow, "CARTON_NO")) + "',";
                }

                if (cartonlist.Contains(","))
                {
                    cartonlist = Strings.Mid(cartonlist, 1, cartonlist.Length - 1);
                    Services.ExecuteQuery("update productionmst set upd='1' where BoxNo in (" + cartonlist + ");", true, CONN);
                }

                gr = null;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ClearCartonEntry");
            }
        }

        /// <summary>
        /// Sums btrans amounts for menu types 7101 to 7199 in this company with the same inward
        /// bill and item code. Rows of the current bill, taken from txt_bill.Tag, are left out.
        /// </summary>
        private double GetCost(int MasterID, int ItemCode, double currentamt)
        {
            double retValue = 0d;
            string strsql = "";
            int _LTNO = (int)Math.Round(Conversion.Val(txt_bill.Tag));
            var myData = new DataTable();
            try
            {
                Cursor = Cursors.WaitCursor;
                // GROUP BY ITEMCODE gives at most one row, because the item code is already fixed
                // by the WHERE clause.
                strsql = "select sum(amount) as amt from btrans where (MENU_TYPE between 7101 and 7199) and (COMPANYID=" + Conversions.ToString(COMPANY_ID) + ") and (IN_BILL_ID=" + Conversions.ToString(MasterID) + ") and (ITEMCODE=" + Conversions.ToString(ItemCode) + ") and (BILLTRANSID<>" + Conversions.ToString(_LTNO) + ") GROUP BY ITEMCODE;";
                myData = Services.ExecuteQuery(strsql, CONN).Tables[0];
                if (myData.Rows.Count > 0)
                {
                    retValue = Conversion.Val(myData.Rows[0]["amt"]);
                }
                else
                {
                    // No earlier postings means the caller's current amount is returned unchanged.
                    // For example, GetCost(12, 5, 250) with nothing posted returns 250.
                    retValue = currentamt;
                }
            }
            catch (Exception ex)
            {
                // Any query failure returns 0 after the error is reported.
                retValue = 0d;
                Exceptions(ex.Message, "GetCost");
            }
            finally
            {
                myData.Dispose();
                Cursor = Cursors.Default;
            }

            return retValue;
        }
    }
}
