/*
 * Handles outward bill vouchers on the entry form. It numbers new vouchers, steps between saved
 * ones, resets the entry and add/less grids for a fresh bill, deletes a bill from a key shortcut,
 * and releases reservations on close. Work runs through the shared MySQL connection CONN and the
 * scope fields COMPANY_ID, MENU_TYPE and _DSERIAL. The form's Tag holds the reservation id:
 * AutoGenerations sets it, and PrepareToNewBill and CloseMe pass it to the release calls.
 * PrepareToNewBill clears state and then calls AutoGenerations from its finally block. Most
 * routines catch errors and pass them to Exceptions with their own name instead of rethrowing.
 */
using C1.Win.C1FlexGrid;
using Infragistics.Win;
using Infragistics.Win.Misc;
using MySql.Data.MySqlClient;
using GARRETRA.Inventories;
using GARRETRA.Options;
using RaldaDor;
using System;
using System.ComponentModel;
using System.Data;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace GARRETRA.Inventories
{
    public partial class outwardform : System.Windows.Forms.Form
    {
        #region Form Functions and Routines

        /// <summary>
        /// Builds a pipe-delimited list of the distinct choices for a grid column from the btrans
        /// combo list. The list starts and ends with a pipe, so rows "A" and "B" give "|A|B|" and
        /// an empty table gives "|".
        /// </summary>
        private string GetColCmbList(string pfldName)
        {
            string functionReturnValue = "|";

            // On failure, the text built up to that point is still returned, so callers get a
            // partial list, never null.
            try
            {
                // Each row appends its value and then a pipe, which keeps the trailing pipe in
                // place for the next value.
                foreach (DataRow r in Services.GetColComboList("btrans", pfldName, CONN, MENU_TYPE).Rows)
                    functionReturnValue = Conversions.ToString(Operators.AddObject(Operators.AddObject(functionReturnValue, r[pfldName]), "|"));
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "GetColCmbList");
            }

            return functionReturnValue;
        }

        /// <summary>
        /// Only the first three letters of mDType are checked, in upper case. So "int" and
        /// "INTEGER" both map to int, but "bigint" or "decimal" fall through to string.
        /// </summary>
        private void SetGrdColDataType(C1FlexGrid flxGrd, int mCol, string mDType, int pDecimals)
        {
            var _string = Strings.Mid(mDType, 1, 3).ToUpper();
            if (Operators.CompareString(_string, "int".ToUpper(), false) == 0)
            {
                flxGrd.Cols[mCol].DataType = typeof(int);
                flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.RightCenter;
            }
            else if (Operators.CompareString(_string, "dou".ToUpper(), false) == 0)
            {
                flxGrd.Cols[mCol].DataType = typeof(double);
                // Builds a fixed-decimal format from pDecimals spaces turned into zeros, so
                // pDecimals 2 gives "0.00" and 3 gives "0.000".
                flxGrd.Cols[mCol].Format = "0." + Strings.Replace(Strings.Space(pDecimals), " ", "0", 1, -1, Constants.vbBinaryCompare);
                flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.RightCenter;
            }
            else if (Operators.CompareString(_string, "tin".ToUpper(), false) == 0)
            {
                // Types beginning with "tin" become checkbox-style bool columns, centred in the
                // cell.
                flxGrd.Cols[mCol].DataType = typeof(bool);
                flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.CenterCenter;
            }
            else
            {
                flxGrd.Cols[mCol].DataType = typeof(string);
                flxGrd.Cols[mCol].StyleNew.TextAlign = TextAlignEnum.LeftCenter;
            }
        }

        /// <summary>
        /// Appends a blank row at the bottom of the grid, makes it current and picks the column
        /// where typing starts. The choice depends on barcode mode, on which grid it is, and on
        /// whether the entry grid has a CARTON_NO column.
        /// </summary>
        private void InsertNewRowAtLast(C1FlexGrid flx)
        {
            int rowIndex = 0;
            try
            {
                rowIndex = flx.Rows.Add().Index;
                flx.Row = rowIndex;
                // In barcode mode, column choice is left entirely to FocusToColumn, but the grid
                // still receives focus below.
                if (BARCODE_ENTRY == true)
                    FocusToColumn();
                else if (Operators.CompareString(flx.Name.ToUpper(), flx_Entry.Name.ToUpper(), false) == 0)
                {
                    if (SearchColumns(flx_Entry, "CARTON_NO") == true)
                    {
                        // Row 1 is the first data row, as the serial numbering assumes, so only
                        // rows from 2 have a previous row to copy item details from. Each carton
                        // line then repeats the item of the line above.
                        if (rowIndex > 1)
                        {
                            flx_Entry[rowIndex, "DESC1"] = flx_Entry.GetDataDisplay(rowIndex - 1, "DESC1");
                            flx_Entry[rowIndex, "ITEMCODE"] = flx_Entry.GetDataDisplay(rowIndex - 1, "ITEMCODE");
                            flx_Entry[rowIndex, "UID"] = flx_Entry.GetDataDisplay(rowIndex - 1, "UID");
                            flx_Entry[rowIndex, "PUR_BILL_ID"] = flx_Entry.GetDataDisplay(rowIndex - 1, "PUR_BILL_ID");
                        }

                        // After copying, the cursor lands on CARTON_NO, so the user only has to
                        // enter the new carton.
                        flx_Entry.Col = flx_Entry.Cols["CARTON_NO"].Index;
                    }
                    else
                        flx_Entry.Col = flx_Entry.Cols["Desc1"].Index;
                }
                else
                    flx_AddLess.Col = flxALCols.Description;
                flx.Focus();
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "InsertNewRowAtLast");
            }

            finally
            {
                // Runs even if adding the row failed, so serial numbers always match the current
                // row count.
                SetGrdSrNos(flx);
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Writes each data row's position, zero-padded to at least three digits, into the "srno"
        /// column. Row 7 gets "007" and row 1234 gets "1234". A grid holding only its header row is
        /// left unchanged.
        /// </summary>
        private void SetGrdSrNos(C1FlexGrid flx)
        {
            try
            {
                int u = flx.Rows.Count - 1;
                for (int r = 1, loopTo = u; r <= loopTo; r++)
                    flx[r, "srno"] = r.ToString("000");
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetGrdSrNos");
            }
        }

        /// <summary>
        /// Voucher Generations
        /// </summary>
        private void AutoGenerations()
        {
            // The generator's reply is split on semicolons. Position 0 is the voucher number,
            // position 1 the bill number and position 2 the numeric reservation id that ends up in
            // Tag.
            string[] mRes = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.OUT_MENU, _DSERIAL, MENU_TYPE, COMPANY_ID, CONN).Split(';');
            // Fewer than three parts is treated as a failed generation, and the form fields keep
            // their old values.
            if (mRes.Length > 2)
            {
                GENERATEDBILL = mRes[1];
                txt_VucherNo.Text = mRes[0];
                txt_bill.Text = GENERATEDBILL;
                // Tag is later passed to ReleaseVoucherReservation, so it must hold the id of the
                // number reserved here.
                Tag = int.Parse(mRes[2]);
                Text = "New Outward of " + MENU_NAME + " [ Voucher " + mRes[0] + " ]";
                txt_challan.Text = Services.GenerateNewChallan(MENU_TYPE, COMPANY_ID, CONN);
                // With no challan number generated, the challan falls back to the bill number.
                if (txt_challan.Text.Trim().Length == 0)
                    txt_challan.Text = txt_bill.Text;
                // Runs after txt_VucherNo is set, because the button checks compare against that
                // text.
                ManagePreNextButns();
                // The LR date is defaulted to today in dd/MM/yyyy only when the box does not
                // already hold a valid date.
                if (Information.IsDate(txt_msk_lrdate.Text) == false)
                    txt_msk_lrdate.Text = DateAndTime.Now.Date.ToString("dd/MM/yyyy");
            }
            else
                Exceptions("Could not generate Voucher Number at this time.\r\nRestart the software and try again.", "AutoGenerations");
        }

        /// <summary>
        /// Enables Next and Previous by counting billmaster rows above and below the current
        /// voucher number, in the same company and menu type. When chkbx_moving is ticked, the
        /// count also narrows to the selected account.
        /// </summary>
        private void ManagePreNextButns()
        {
            // Conversion.Val reads the leading number of the text, so "15" gives 15 and
            // non-numeric text gives 0.
            int _TID = (int)Math.Round(Conversion.Val(txt_VucherNo.Text)), _CID = (int)Math.Round(Conversion.Val(txt_VucherNo.Text));
            string _str = "";

            try
            {
                if (chkbx_moving.Checked == true)
                    _str = "AcTrnasID=" + Conversion.Val(txt_Account.Tag) + " AND VoucherNo>" + _TID + " AND CoID=" + COMPANY_ID + " AND MenuType=" + MENU_TYPE;
                else
                    _str = "VoucherNo>" + _TID + " And CoID = " + COMPANY_ID + " And MenuType = " + MENU_TYPE;
                if (Services.EntryExist("billmaster", _str, CONN) <= 0)
                {
                    // With no later voucher, Next turns into "New" in edit mode so the user can
                    // leave the saved bill. Otherwise it is disabled. Example: with vouchers 10 to
                    // 12 and voucher 12 open for edit, Next shows New and Previous stays enabled.
                    if (EDIT_MODE == true)
                    {
                        btn_Next.Enabled = true;
                        btn_Next.Text = "&New [Ctrl+PgUp]";
                    }
                    else
                    {
                        btn_Next.Enabled = false;
                        btn_Next.Text = "&Next [Ctrl+PgUp]";
                    }
                }
                else
                {
                    btn_Next.Enabled = true;
                    btn_Next.Text = "&Next [Ctrl+PgUp]";
                }

                if (chkbx_moving.Checked == true)
                    _str = "AcTrnasID=" + Conversion.Val(txt_Account.Tag) + " AND VoucherNo<" + _CID + " AND CoID=" + COMPANY_ID + " AND MenuType=" + MENU_TYPE;
                else
                    _str = "VoucherNo<" + _CID + " And CoID = " + COMPANY_ID + " And MenuType = " + MENU_TYPE;
                if (Services.EntryExist("billmaster", _str, CONN) <= 0)
                    btn_Previous.Enabled = false;
                else
                    btn_Previous.Enabled = true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "ManagePreNextButns");
            }
        }

        /// <summary>
        /// Fetches the voucher next to the current one: the smallest higher number when nextvh is
        /// true, the largest lower one when false. It returns that bill's TrnasID.
        /// </summary>
        private int GetNextVoucherID(bool nextvh = true)
        {
            int _TID = 0;
            string _str = "";
            MySqlDataReader mdrD = null;
            try
            {
                if (nextvh == true)
                {
                    // Filters and sorts on VoucherNo, so the row returned is the nearest voucher
                    // number in the chosen direction.
                    if (chkbx_moving.Checked == true)
                        _str = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE AcTrnasID=" + Conversion.Val(txt_Account.Tag) + " AND VoucherNo>" + Conversion.Val(txt_VucherNo.Text) + " AND CoID=" + COMPANY_ID + " AND MenuType=" + MENU_TYPE + " ORDER BY VoucherNo LIMIT 1;";
                    else
                        _str = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo>" + Conversion.Val(txt_VucherNo.Text) + " AND CoID=" + COMPANY_ID + " AND MenuType=" + MENU_TYPE + " ORDER BY VoucherNo LIMIT 1;";
                }
                else if (chkbx_moving.Checked == true)
                    _str = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE  AcTrnasID=" + Conversion.Val(txt_Account.Tag) + " AND VoucherNo<" + Conversion.Val(txt_VucherNo.Text) + " AND CoID=" + COMPANY_ID + " AND MenuType=" + MENU_TYPE + " ORDER BY VoucherNo DESC LIMIT 1;";
                else
                    _str = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo<" + Conversion.Val(txt_VucherNo.Text) + " AND CoID=" + COMPANY_ID + " AND MenuType=" + MENU_TYPE + " ORDER BY VoucherNo DESC LIMIT 1;";
                // The command is disposed by using, while the reader is closed separately in the
                // finally block.
                using (var mCmd = new MySqlCommand(_str, CONN))
                {
                    mdrD = mCmd.ExecuteReader();
                    while (mdrD.Read())
                    {
                        if (mdrD.HasRows == true)
                        {
                            // Column 0 is TrnasID. A found row also overwrites txt_VucherNo, so
                            // callers see the new number as a side effect.
                            if (mdrD.IsDBNull(0) == false)
                            {
                                txt_VucherNo.Text = mdrD.GetString("VoucherNo");
                                _TID = mdrD.GetInt32("TrnasID");
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Returns 0 both on error and when no neighbouring voucher exists, and in those
                // cases txt_VucherNo keeps its old text.
                _TID = 0;
                Exceptions(ex.Message, "GetNextVoucherID");
            }
            finally
            {
                if (Information.IsNothing(mdrD) == false)
                    mdrD.Close();
            }

            return _TID;
        }

        /// <summary>
        /// Copies the party of the highest-numbered bill for this company and menu type into
        /// txt_Account. This lets a new bill repeat the last party.
        /// </summary>
        private void SetLastBillParty()
        {
            string qry = "";
            MySqlDataReader mdrD = null;
            
            try
            {
                // The subquery picks the highest VoucherNo, and the outer query repeats the
                // company and menu filters so only that scope's bill matches. The left join plus
                // IFNULL turns a bill with no account into the name " " and id 0.
                qry = "SELECT billmaster.VoucherNo AS VH_NO,IFNULL(accountmaster.AcName, SPACE(1)) AS AC_NAME, IFNULL(accountmaster.TrnasID, 0) AS AC_ID FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) WHERE (billmaster.VoucherNo = (SELECT MAX(billmaster.`VoucherNo`) FROM billmaster WHERE (billmaster.CoID =" + COMPANY_ID + ") AND (billmaster.MenuType = " + MENU_TYPE + "))) AND (billmaster.CoID =" + COMPANY_ID + ") AND (billmaster.MenuType =" + MENU_TYPE + ");";
                using (var mCmd = new MySqlCommand(qry, CONN))
                {
                    mdrD = mCmd.ExecuteReader();
                    while (mdrD.Read())
                    {
                        if (mdrD.HasRows == true)
                        {
                            // If no bill exists yet, nothing is read and txt_Account keeps its
                            // current text and Tag.
                            if (mdrD.IsDBNull(0) == false)
                            {
                                txt_Account.Text = mdrD.GetString("AC_NAME");
                                txt_Account.Tag = mdrD.GetInt32("AC_ID");
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetLastBillParty");
            }
            finally
            {
                if (Information.IsNothing(mdrD) == false)
                    mdrD.Close();
            }
        }

        /// <summary>
        /// Tears the form down: data tables are disposed, the voucher and edit reservations held
        /// under Tag and _DSERIAL are released, then references are dropped and the form is
        /// disposed.
        /// </summary>
        private void CloseMe()
        {
            try
            {
                APP_OPTIONS.Dispose();
                _EPT_DTBLE.Dispose();
                SchemaDataTable.Dispose();
                // The release calls come before Services is set to null, because they go through
                // it.
                Services.ReleaseVoucherReservation(Conversions.ToInteger(Tag), _DSERIAL, CONN);
                Services.ReleaseEditModeReserveations(Conversions.ToInteger(Tag), _DSERIAL, MENU_TYPE, CONN);
                SchemaDataTable.Dispose();
                DTBLE_ADDLESS.Dispose();
                EvaluatEv = null;
                Services = null;
                Dispose(true);
                GC.SuppressFinalize(this);
            }
            catch (Exception )
            {
            }
            finally
            {
                if (CONN.State != ConnectionState.Closed)
                    CONN.Close();
            }
        }

        private void prodcform_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            CloseMe();
        }

        /// <summary>
        /// Maps shortcut keys to form actions by checking each modifier combination explicitly. A
        /// key with the wrong modifiers does nothing.
        /// </summary>
        private void prodcform_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            if (e.Control == false & e.Shift == false & e.Alt == false & e.KeyCode == Keys.F9)
                btn_Close.PerformClick();
            if (e.Control == false & e.Shift == false & e.Alt == false & e.KeyCode == Keys.Escape)
            {
                if (gp_vhlister.Visible == true & ll_select.Enabled == true)
                    SelectVhItems();
            }

            if (e.Control == false & e.Shift == false & e.Alt == false & e.KeyCode == Keys.F3)
            {
                // F3 toggles the voucher lister only when a reference account or an outward menu
                // selection is set.
                if (REF_ACCOUNT > 0 | Conversion.Val(cmbOutMenus.Tag) > 0)
                    ShowVoucherLister((gp_vhlister.Visible == true ? false : true));
            }

            if (e.Control == false & e.Shift == false & e.Alt == false & e.KeyCode == Keys.F5)
                btn_Refresh.PerformClick();

            if (e.Control == true & e.Shift == false & e.Alt == false & e.KeyCode == Keys.S)
                btn_Save.PerformClick();

            if (e.Control == true & e.Shift == false & e.Alt == false & e.KeyCode == Keys.P)
                btn_Print.PerformClick();

            if (e.Control == true & e.Shift == false & e.Alt == false & e.KeyCode == Keys.PageUp)
                btn_Next.PerformClick();

            if (e.Control == true & e.Shift == false & e.Alt == false & e.KeyCode == Keys.PageDown)
                btn_Previous.PerformClick();

            if (e.Control == true & e.Shift == false & e.Alt == false & e.KeyCode == Keys.Insert)
                btn_copybill.PerformClick();

            // Shift+Pause saves the current width of each visible entry column that carries
            // UserData. The first pipe-separated part of UserData is the design row id passed to
            // UpdateEPTColumns.
            if (e.Control == false & e.Shift == true & e.Alt == false & e.KeyCode == Keys.Pause)
            {
                string[] mAdata = default;
                bool mUpdated = false;
                int loopTo = flx_Entry.Cols.Count - 1;
                for (int i = 1; i <= loopTo; i++)
                {
                    if (flx_Entry.Cols[i].Visible == true)
                    {
                        if (!Information.IsNothing(flx_Entry.Cols[i].UserData))
                        {
                            mAdata = flx_Entry.Cols[i].UserData.ToString().Split('|');
                            // mUpdated is overwritten for every column, so the success message
                            // depends on the last column written.
                            mUpdated = UpdateEPTColumns(Conversions.ToInteger(mAdata[0]), EPT_ID, flx_Entry.Cols[i].Width);
                        }
                    }
                }

                if (mUpdated == true)
                    MessageBox.Show("Column width  resetted successfully.", My.MyProject.Application.Info.Title + " [EPT Updation]", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }

            // Alt+Shift+Delete deletes the loaded bill. The bill master, its item rows, its
            // add/less rows and its BANK entries are removed in that order. Each step runs only if
            // the one before it succeeded, and a failure reports which step stopped.
            if (e.Alt == true & e.Shift == true & e.KeyCode == Keys.Delete)
            {
                // txt_bill.Tag holds the saved bill's TrnasID, and 0 means the bill was never
                // saved, so there is nothing to delete.
                if (Conversion.Val(txt_bill.Tag) > 0d)
                {
                    int transferRef = 0;
                    // A bill linked to a transfer voucher is left untouched, and the method
                    // returns without asking.
                    if (Services.CheckTransferVhExisted(Conversions.ToInteger(txt_bill.Tag), ref transferRef, CONN, true) == true) return;
                    // The confirmation defaults to No, so pressing Enter does not delete.
                    if (MessageBox.Show("Are you sure you want to remove the Outward Bill " + txt_bill.Text + "?", My.MyProject.Application.Info.Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
                    {
                        if (Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" + Conversions.ToString(txt_bill.Tag) + Operators.ConcatenateObject(Operators.ConcatenateObject(" AND CoID=", COMPANY_ID), Operators.ConcatenateObject(" AND MenuType=", MENU_TYPE)), true, CONN))
                        {
                            if (Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.BILL, Conversions.ToInteger(txt_bill.Tag), COMPANY_ID, CONN))
                            {
                                if (Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.GARRETRA, Conversions.ToInteger(txt_bill.Tag), COMPANY_ID, CONN))
                                {
                                    if (Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.BANK, Conversions.ToString(txt_bill.Tag), MENU_TYPE, COMPANY_ID, 0, 0, CONN))
                                    {
                                        SetVoucherClearance();
                                        if (SearchColumns(flx_Entry, "CARTON_NO") == true)
                                            ClearCartonEntry(true);
                                        MessageBox.Show("Outward Bill [" + txt_bill.Text + "] has been removed successfully.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                        // After deletion the form moves back for "MOVE_PREVIOUS"
                                        // and forward for any other value, including null. If that
                                        // direction's button is disabled, it starts a new bill
                                        // instead.
                                        switch (BILL_MOVE_SELECTED_ACTION ?? "")
                                        {
                                            case "MOVE_PREVIOUS":
                                                {
                                                    if (btn_Previous.Enabled == false)
                                                        PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
                                                    else
                                                        btn_Previous.PerformClick();
                                                    break;
                                                }
                                            default:
                                                {
                                                    if (btn_Next.Enabled == false)
                                                        PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
                                                    else
                                                        btn_Next.PerformClick();
                                                    break;
                                                }
                                        }
                                    }
                                    else
                                        Exceptions("Could not remove the Bill Entries of this bill", "GARRETRA :: BILL");
                                }
                                else
                                    Exceptions("Could not remove the AL Entries of this bill", "BILL :: AL");
                            }
                            else
                                Exceptions("Could not remove the Bill Entries of this bill", "BILL :: BILL");
                        }
                        else
                            Exceptions("Could not remove the Bill Master Entries of this bill", "BILL :: BILLMASTR");
                    }
                }
                else
                    MessageBox.Show("The Bill reference key is empty or invalid.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// Stores a column width through a stored procedure inside a transaction on the shared
        /// connection. It returns true only when the call completed.
        /// </summary>
        private bool UpdateEPTColumns(int mTransID, int mMasterTID, int NewColWidth)
        {
            bool rfunc = false;
            MySqlCommand scmd = null;
            MySqlTransaction trans = null;
            try
            {
                Cursor = Cursors.WaitCursor;
                scmd = CONN.CreateCommand();
                trans = CONN.BeginTransaction();
                scmd.CommandTimeout = CONN.ConnectionTimeout;
                scmd.CommandType = CommandType.StoredProcedure;
                scmd.CommandText = "Update_inputdesign_child_ColWidths";
                scmd.Transaction = trans;
                // pScreenW is always sent as 0 from here.
                scmd.Parameters.AddWithValue("pScreenW", 0);
                scmd.Parameters.AddWithValue("pTrnasID", mTransID);
                scmd.Parameters.AddWithValue("pMasterTransID", mMasterTID);
                scmd.Parameters.AddWithValue("pColWidth", NewColWidth);
                scmd.ExecuteNonQuery();
                rfunc = true;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "UpdateEPTColumns # Hidden Call");
            }
            finally
            {
                // Commits only when the call succeeded and rolls back otherwise; if CreateCommand
                // or BeginTransaction threw first, trans or scmd is still null and is skipped.
                if (trans != null)
                {
                    if (rfunc)
                        trans.Commit();
                    else
                        trans.Rollback();
                }
                if (scmd != null)
                    scmd.Dispose();
                Cursor = Cursors.Default;
            }
            return rfunc;
        }

        /// <summary>
        /// Clears the form for a new bill: it drops edit mode, releases the current reservations,
        /// empties grids and totals, and either clears the party fields or reloads the last bill's
        /// party.
        /// </summary>
        private void PrepareToNewBill(bool prepeatParty)
        {
            try
            {
                EDIT_MODE = false; _VOUCHERCLEARED = false;
                ARLIST_CARTONS.Clear();
                // Reservations held under the old Tag are released before AutoGenerations reserves
                // a new number and overwrites Tag.
                Services.ReleaseVoucherReservation(Conversions.ToInteger(Tag), _DSERIAL, CONN);
                Services.ReleaseEditModeReserveations(Conversions.ToInteger(Tag), _DSERIAL, MENU_TYPE, CONN);
                txt_bill.Tag = 0;
                flx_Entry.Rows.Count = 1; flx_AddLess.Rows.Count = 1;
                int loopTo = flx_ETotals.Cols.Count - 1;
                int i;
                for (i = 0; i <= loopTo; i++)
                    flx_ETotals[0, i] = "";
                int loopTo1 = flx_AlTotal.Cols.Count - 1;
                for (int j = 0; j <= loopTo1; j++)
                    flx_AlTotal[0, j] = "";
                txt_netamt.Text = 0.ToString(COMPANY_DESIMALS_FORMAT);
                txt_lrno.Clear();
                txt_case_no.Clear();
                txt_weight.Text = Conversions.ToString(0);
                txt_freight.Text = Conversions.ToString(0);
                txt_cases.Text = Conversions.ToString(0);
                txt_dhara.Text = Conversions.ToString(0);
                txt_pdays.Text = Conversions.ToString(0);
                txt_remarks.Clear();
                // When prepeatParty is true, SetLastBillParty copies only the party from the last
                // bill. Broker, transport and the other party details keep whatever is on screen.
                if (prepeatParty == false)
                {
                    txt_Account.Clear();
                    txt_Account.Tag = 0;
                    chkbx_moving.Checked = false;
                    chkbx_moving.Enabled = false;
                    txt_broker.Clear();
                    txt_broker.Tag = 0;
                    cmb_haste.Text = "";
                    cmb_haste.Tag = 0;
                    cmb_transport.Text = "";
                    cmb_transport.Tag = 0;
                    txt_delivto.Clear();
                    txt_delivto.Tag = 0;
                    txt_desti.Clear();
                }
                else
                    SetLastBillParty();
                flx_Entry.Rows.Count = 2; flx_AddLess.Rows.Count = 2;
                // The "defaultsas" option TR_PROD_MNU_EDIT decides where the cursor starts: the
                // main account when it is "1", otherwise the party account.
                using (GetOption options = new GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas"))
                {
                    if (Operators.CompareString(options.TR_PROD_MNU_EDIT, "1", false) == 0)
                        txt_MainAc.Focus();
                    else
                        txt_Account.Focus();
                }
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "PrepareToNewBill");
            }

            finally
            {
                // Runs even when the reset above fails, so a fresh voucher number is always
                // requested.
                AutoGenerations();
            }
        }

        #endregion
    }
}
