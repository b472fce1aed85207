/*
 * Runs the bill side of the sales form: it clears the form for a new bill, moves between saved
 * bills, prints an invoice, lists a day's bills in a side grid, folds duplicate entry rows
 * together, seeds fixed add/less rows and reloads lookups. The current bill's id lives in
 * txtBNO.Tag. Navigation and the side grid both load a bill the same way: they write the id into
 * txtBNO.Tag and then call PrepareToLoadBill. A new bill sets that id to 0 and clears EDIT_MODE,
 * which later decides whether GetStaticAL adds its fixed rows. Each handler catches its own
 * exceptions and shows them in a message box tagged with the method name.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraLayout;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using MySql.Data.MySqlClient;
using GARRETRA.Printing;
using GARRETRA.Common;
using static GARRETRA.Common.Enumerations;
using GARRETRA.Options;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace GARRETRA.Retail
{
    public partial class Salesfrm : XtraForm
    {
        /// <summary>
        /// Groups one int column position per add/less grid column; a default instance has every
        /// field at zero, so positions must be set before any of them is used as an index.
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
            public int recpay_id;
        }
        
        #region Start
        /// <summary>
        /// Puts the form into new-bill state: totals, grids, captions and EDIT_MODE are reset, then
        /// number generation and the add/less list run before the first entry row is added. The
        /// prepeatParty argument is not read here.
        /// </summary>
        private void PrepareToNewBill(bool prepeatParty)
        {
            try
            {
                NET_AMOUNT = 0d;
                ACTUAL_NET_AMOUNT = 0d;
                btnPrint.Enabled = false;
                this.lbl_NetAmt.Text = "0.00";
                this.lueSalesMan.EditValue = -1;
                txtBNO.Tag = 0;
                // Setting Rows.Count to 1 keeps only the grid's fixed header row at index 0 and
                // drops every data row.
                flx_Entry.Rows.Count = 1;
                flx_AddLess.Rows.Count = 1;
                // Only row 0 of the totals grid is blanked, one cell per column; checked makes an
                // overflow throw instead of wrapping.
                int I = checked(flx_ETotals.Cols.Count - 1);
                for (int i = 0; i <= I; i += 1)
                    flx_ETotals[0, i] = "";
                AutoGenerations();
                RefreshAddLess();
                btnSave.Text = "Save [Ctrl+S]";
                btnClose.Text = "Close [F9]";
                // EDIT_MODE is cleared before ManagePreNextButns runs, so that call sees the
                // new-bill state.
                EDIT_MODE = false;
                ManagePreNextButns();
                // If the index actually changes, its changed handler reloads today's bills into
                // the side grid.
                rbgrp_purchases.SelectedIndex = 0;
                // After RefreshAddLess the add/less grid is cut back to the header plus one empty
                // row ready for input.
                flx_AddLess.Rows.Count = 2;
                InsertNewRowAtLast(flx_Entry);
                // In barcode entry the caret goes straight to the entry grid; otherwise the party
                // lookup gets focus in both remaining branches.
                if (BARCODE_ENTRY)
                {
                    flx_Entry.Focus();
                    FocusToColumn();
                }
                else if (DEFAULT_PARTY_ID > 0)
                    lueParty.Focus();
                else
                    lueParty.Focus();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception _ex = ex;
                XtraMessageBox.Show($"[PrepareToNewBill]{Constants.vbCrLf}{_ex.Message}", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// The Next button also serves as the New button: its caption is compared case-sensitively,
        /// and the "New [Ctrl+PgUp]" caption starts a fresh bill instead of moving.
        /// </summary>
        private void btnNext_Click(object sender, EventArgs e)
        {
            if (Operators.CompareString(btnNext.Text, "New [Ctrl+PgUp]", false) == 0)
                PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
            else
            {
                // GetNextVoucherID(true) gives the id of the next bill, or 0 or less when there is
                // none. In that case PrepareToLoadBill still runs with the id already held in
                // txtBNO.Tag.
                int billTransID = GetNextVoucherID(true);
                if (billTransID > 0)
                {
                    txtBNO.Tag = billTransID;
                    PrepareToLoadBill();
                    // Here the move action is recorded after the bill loads, whereas
                    // btnPrevious_Click records it before loading.
                    BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT";
                    btnNext.Focus();
                }
                else
                    PrepareToLoadBill();
            }
        }

        /// <summary>
        /// Moves to the previous bill only when GetNextVoucherID(false) returns a positive id;
        /// otherwise the form is left as it is.
        /// </summary>
        private void btnPrevious_Click(object sender, EventArgs e)
        {
            int billTransID = GetNextVoucherID(false);
            if (billTransID > 0)
            {
                txtBNO.Tag = billTransID;
                BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS";
                PrepareToLoadBill();
                btnPrevious.Focus();
            }
        }
        #endregion

        #region Sales

        /// <summary>
        /// Shows the print dialog for a sale invoice and, unless it is cancelled, passes that
        /// dialog's layout, copies, printer and preview choice to a preview form that prints the
        /// bill. An id of 0 returns before the cursor changes; the finally block still resets the
        /// cursor.
        /// </summary>
        private void PrintCall(int pbillid)
        {
            DataTable _TMPDT = new DataTable();
            try
            {
                bool _result = false;
                int _MODE = 0;
                string _sql = "";
                if (pbillid == 0)
                    return;
                Cursor = Cursors.WaitCursor;
                using (var _FRM = new GARRETRA.Printing.printddialogfrm(PRINTMODEL.SALE_INVOICE, ""))
                {
                    _FRM.ShowMeNow(MdiParent, _MENU_TYPE, _COMPANYID, _ACYEAR, null);
                    if (!_FRM.Cancelled)
                    {
                        var _FM = new GARRETRA.Printing.frmPreview(_Services.GetDBPrefix);
                        // The barcode joins five values with dashes: bill id, voucher text, bill
                        // text, menu type and company. For example, id 125, voucher "17", bill
                        // "5", menu type 3 and company 1 give "125-17-5-3-1".
                        _FM.BarCodeValue = pbillid + "-" + txtVHNO.Text + "-" + txtBNO.Text + "-" + _MENU_TYPE + "-" + _COMPANYID;
                        _FM.CompanyID = _COMPANYID;
                        _FM.PrintPreview = _FRM.PrintPreview;
                        _FM.TransactionID = pbillid;
                        _FM.NetAmount = NET_AMOUNT;
                        _FM.ReportLayout = _FRM.ReportLayOut;
                        _FM.Copies = _FRM.Copies;
                        _FM.InvoiceCaption = "INVOICE";
                        _FM.PrinterName = _FRM.PrinterName;
                        _FM.ChallanNumbers = "";
                        // The boolean from get_Print is not acted on; both branches are empty.
                        if (_FM.get_Print(MdiParent, PRINTMODEL.SALE_INVOICE, PRINTOPTION.INDIVIDUAL, _CONN, null, "", 0, 0, 0, false, "btrans", false))
                        { }
                    }
                    else
                    { }
                }

                Cursor = Cursors.Default;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception _ex = ex;
                XtraMessageBox.Show($"[PrintCall]{Constants.vbCrLf}{_ex.Message}", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                ProjectData.ClearProjectError();
            }
            finally
            {
                Cursor = Cursors.Default;
                _TMPDT.Dispose();
            }
        }

        /// <summary>
        /// Conversion.Val turns the tag into a number, so a tag of 0 or one that does not parse as
        /// a number becomes 0 and PrintCall returns without printing.
        /// </summary>
        private void btnBarcode_Click(object sender, EventArgs e)
        {
            PrintCall((int)Math.Round(Conversion.Val(txtBNO.Tag)));
        }

        /// <summary>
        /// Fills the side grid with this menu type's bills for one company that were created on the
        /// given date, and sums their quantity and amount into the two total labels.
        /// </summary>
        private void GetSalesBill(string pDate)
        {
            DataTable _TMPDT = new DataTable();
            string _SQLSTR = "";
            try
            {
                // The date text is parsed with the current culture and rewritten as yyyy/MM/dd for
                // the CreatedOn parameter. Text that does not parse throws and ends in the catch
                // message.
                pDate = DateTime.Parse(pDate).ToString("yyyy/MM/dd");
                // The left joins keep bills that have no party or no line items. IFNULL makes a
                // bill without BTRANS rows show QTY 0 rather than null, and GROUP BY gives one row
                // per bill.
                _SQLSTR = "SELECT " +
                            "billmaster.TrnasID AS ID ," +
                            "billmaster.VoucherNo AS VHNO ," +
                            "billmaster.Bill AS BILL, " +
                            "billmaster.BillDate AS `DATE`," +
                            "IFNULL(SUM(BTRANS.`QTY`),0) AS QTY, " +
                            "billmaster.`NetAmount` AS AMOUNT," +
                            "accountmaster.AcName AS PARTY " +
                            "FROM " +
                            "billmaster " +
                            "LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                            "LEFT OUTER JOIN BTRANS ON (BTRANS.`BILLTRANSID`=billmaster.`TrnasID`) " +
                            "WHERE (billmaster.MenuType=@MenuType) " +
                            "AND (billmaster.CoID=@CoID) AND (billmaster.`CreatedOn`=@CreatedOn) " +
                            "GROUP BY billmaster.`TrnasID` ORDER BY VHNO;";
                using (var _sqlDA = new MySqlDataAdapter(_SQLSTR, _CONN))
                {
                    _sqlDA.SelectCommand.Parameters.AddWithValue("@MenuType", _MENU_TYPE);
                    _sqlDA.SelectCommand.Parameters.AddWithValue("@CoID", _COMPANYID);
                    _sqlDA.SelectCommand.Parameters.AddWithValue("@CreatedOn", pDate);
                    _sqlDA.Fill(_TMPDT);
                }

                // Clearing DataSource first and then calling PopulateColumns rebuilds the grid
                // columns from the new table.
                grdPurchases.DataSource = null;
                grdPurchases.DataSource = _TMPDT;
                grdPurchases.MainView.PopulateColumns();
                // When no bills are found, the total labels are reset to zero.
                if (_TMPDT.Rows.Count == 0)
                {
                    lbl_totQty.Text = "0.00";
                    lbl_totAmt.Text = "0.00";
                    return;
                }
                // ID stays in the data rows even though its column is hidden;
                // LoadBillfromDockPanel reads it from the focused row.
                GridView1.Columns["ID"].Visible = false;
                GridView1.Columns["VHNO"].Visible = false;
                GridView1.Columns["DATE"].Visible = false;
                // Compute sums over every fetched row; for example, quantities 3 and 4.5 give
                // "7.50".
                lbl_totQty.Text = Conversion.Val(_TMPDT.Compute("SUM(QTY)", "")).ToString("0.00");
                lbl_totAmt.Text = Conversion.Val(_TMPDT.Compute("SUM(AMOUNT)", "")).ToString("0.00");
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception _ex = ex;
                XtraMessageBox.Show($"[GetSalesBill]{Constants.vbCrLf}{_ex.Message}", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Index 0 shows today's bills and locks the date editor; any other index unlocks it and
        /// lists bills for the date it holds.
        /// </summary>
        private void rbgrp_purchases_SelectedIndexChanged(object sender, EventArgs e)
        {
            dtEdit.Enabled = rbgrp_purchases.SelectedIndex != 0;
            if (rbgrp_purchases.SelectedIndex == 0)
            {
                GetSalesBill(DateAndTime.Now.Date.ToString());
            }
            else
            {
                GetSalesBill(Conversions.ToString(dtEdit.EditValue));
            }
        }

        private void dtEdit_EditValueChanged(object sender, EventArgs e)
        {
            // Only index 1 follows date changes, so editing the date while today's view is
            // selected does not reload the list.
            if (rbgrp_purchases.SelectedIndex == 1)
                GetSalesBill(Conversions.ToString(dtEdit.EditValue));
        }

        private void GridView1_Click(object sender, EventArgs e)
        {
            LoadBillfromDockPanel();
        }

        /// <summary>
        /// Loads the bill behind the focused side-grid row by passing its ID through txtBNO.Tag to
        /// PrepareToLoadBill.
        /// </summary>
        private void LoadBillfromDockPanel()
        {
            try
            {
                var view = GridView1;
                // When no data row is focused, nothing is loaded and the current bill stays.
                if (view.GetFocusedDataRow() == null)
                    return;
                txtBNO.Tag = RuntimeHelpers.GetObjectValue(view.GetFocusedDataRow()["ID"]);
                PrepareToLoadBill();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception _ex = ex;
                // When loading fails, the tag is reset to 0 so the form does not keep a
                // half-loaded bill id.
                txtBNO.Tag = 0;
                XtraMessageBox.Show($"[Focus]{Constants.vbCrLf}{_ex.Message}", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                ProjectData.ClearProjectError();
            }
        }

        private void txtRecdAmt_Validating(object sender, CancelEventArgs e)
        {
            try
            {
                lbl_balance.Text = Conversions.ToString(Conversions.ToDouble(txtRecdAmt.Text) - Conversion.Val(lbl_NetAmt.Text));
            }
            catch (Exception ex)
            {
                // Empty or non-numeric input ends up here: the balance is cleared and focus is
                // still allowed to leave.
                ProjectData.SetProjectError(ex);
                Exception _ex = ex;
                lbl_balance.Text = "";
                ProjectData.ClearProjectError();
            }
        }
        /// <summary>
        /// Folds the row at mRow into an earlier row for the same item and returns that row's
        /// index, or 0 when nothing matched or MERGEROW is off. Matching follows LISTERTYPE:
        /// DEFAULT compares DESC1 ignoring case and needs an equal rate, CODE LIST does the same
        /// with ITCODE, and UBAR needs only an exact uid match. For example, if row 3 holds item A
        /// with qty 2 at rate 10 and row 1 holds item A with qty 5 at rate 10, row 1 becomes qty 7,
        /// row 3 is removed and 1 is returned.
        /// </summary>
        private int MergeRows(int mRow)
        {
            string FindData = "";
            double GetData = 0;
            string GetValue = "";
            double GetQTY = 0d;
            int Row = 0;
            bool deleted = false;
            try
            {
                if (!MERGEROW)
                    return Row;
                if (Operators.CompareString(LISTERTYPE, "DEFAULT", false) == 0)
                {
                    C1.Win.C1FlexGrid.C1FlexGrid flx = flx_Entry;
                    GetValue = flx.GetDataDisplay(mRow, "DESC1");
                    GetData = Conversion.Val(flx.GetDataDisplay(mRow, "QTY"));
                    // GetQTY holds the RATE of mRow here; matches compare rates, not quantities.
                    GetQTY = Conversion.Val(flx.GetDataDisplay(mRow, "RATE"));
                    int I = checked(flx.Rows.Count - 1);
                    // The scan starts at 1 to skip the header row. Every further match also adds
                    // its quantity to the total written into the first match, but only mRow is
                    // removed.
                    for (int L = 1; L <= I; L += 1)
                    {
                        if (L != mRow)
                        {
                            if (Operators.CompareString(flx.GetDataDisplay(L, "DESC1").ToUpper(), GetValue.ToUpper(), false) == 0)
                            {
                                if (Conversion.Val(flx.GetDataDisplay(L, "RATE")) == GetQTY)
                                {
                                    GetData = GetData + Conversion.Val(flx.GetDataDisplay(L, "QTY"));
                                    if (Row == 0)
                                        Row = L;
                                    // Stock is checked against PUR_BAL_MTRS of the first matched
                                    // row. If the merged quantity exceeds it and the user answers
                                    // No, mRow is dropped without changing that row and the method
                                    // returns at once.
                                    if (Conversion.Val(flx.GetDataDisplay(Row, "PUR_BAL_MTRS")) < GetData)
                                    {
                                        if (XtraMessageBox.Show("Out of Stock. Do you want to continue?", My.MyProject.Application.Info.Title + " - Out of Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
                                            flx[Row, "qty"] = GetData;
                                        else
                                        {
                                            deleted = true;
                                            flx.Rows.Remove(mRow);
                                            return Row;
                                        }
                                    }
                                    else
                                    {
                                        flx[Row, "qty"] = GetData;
                                    }

                                    deleted = true;
                                }
                            }
                        }
                    }

                    if (deleted)
                        flx.Rows.Remove(mRow);
                    else
                    {
                        // With no match, Row may not have been set, but it is zeroed so the caller
                        // can tell that nothing was merged.
                        Row = 0;
                    }

                    flx = null;
                }
                else if (Operators.CompareString(LISTERTYPE, "CODE LIST", false) == 0)
                {
                    C1.Win.C1FlexGrid.C1FlexGrid flx = flx_Entry;
                    GetValue = flx.GetDataDisplay(mRow, "ITCODE");
                    GetData = Conversion.Val(flx.GetDataDisplay(mRow, "QTY"));
                    GetQTY = Conversion.Val(flx.GetDataDisplay(mRow, "RATE"));
                    int I = checked(flx.Rows.Count - 1);
                    for (int L = 1; L <= I; L += 1)
                    {
                        if (L != mRow)
                        {
                            if (Operators.CompareString(flx.GetDataDisplay(L, "ITCODE").ToUpper(), GetValue.ToUpper(), false) == 0)
                            {
                                if (Conversion.Val(flx.GetDataDisplay(L, "RATE")) == GetQTY)
                                {
                                    GetData = GetData + Conversion.Val(flx.GetDataDisplay(L, "QTY"));
                                    if (Row == 0)
                                        Row = L;
                                    if (Conversion.Val(flx.GetDataDisplay(Row, "PUR_BAL_MTRS")) < GetData)
                                    {
                                        if (XtraMessageBox.Show("Out of Stock. Do you want to continue?", My.MyProject.Application.Info.Title + " - Out of Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
                                            flx[Row, "qty"] = GetData;
                                        else
                                        {
                                            deleted = true;
                                            flx.Rows.Remove(mRow);
                                            return Row;
                                        }
                                    }
                                    else
                                    {
                                        flx[Row, "qty"] = GetData;
                                    }

                                    deleted = true;
                                }
                            }
                        }
                    }

                    if (deleted)
                        flx.Rows.Remove(mRow);
                    else
                    {
                        Row = 0;
                    }

                    flx = null;
                }
                else if (Operators.CompareString(LISTERTYPE, "UBAR", false) == 0)
                {
                    // In UBAR mode the rate is not compared, so rows with the same uid merge even
                    // at different rates.
                    C1.Win.C1FlexGrid.C1FlexGrid flx = flx_Entry;
                    FindData = flx.GetDataDisplay(mRow, "uid");
                    GetData = Conversion.Val(flx.GetDataDisplay(mRow, "QTY"));
                    int I = checked(flx.Rows.Count - 1);
                    for (int L = 1; L <= I; L += 1)
                    {
                        if (L != mRow)
                        {
                            if (Operators.CompareString(flx.GetDataDisplay(L, "uid"), FindData, false) == 0)
                            {
                                GetData = GetData + Conversion.Val(flx.GetDataDisplay(L, "QTY"));
                                if (Row == 0)
                                    Row = L;
                                if (Conversion.Val(flx.GetDataDisplay(Row, "PUR_BAL_MTRS")) < GetData)
                                {
                                    if (XtraMessageBox.Show("Out of Stock. Do you want to continue?", My.MyProject.Application.Info.Title + " - Out of Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
                                        flx[Row, "qty"] = GetData;
                                    else
                                    {
                                        deleted = true;
                                        flx.Rows.Remove(mRow);
                                        return Row;
                                    }
                                }
                                else
                                {
                                    flx[Row, "qty"] = GetData;
                                }

                                deleted = true;
                            }
                        }
                    }

                    if (deleted)
                        flx.Rows.Remove(mRow);
                    else
                    {
                        Row = 0;
                    }

                    flx = null;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception _ex = ex;
                XtraMessageBox.Show($"[MergeRows]{Constants.vbCrLf}{_ex.Message}", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                ProjectData.ClearProjectError();
            }
            return Row;
        }

        /// <summary>
        /// Replaces the add/less rows of a new bill with up to two fixed entries read from the
        /// company's "defaultsas" options, then looks up and calculates each one. It returns false
        /// only when an exception is caught; in edit mode, or when no options are set, it returns
        /// true and changes nothing.
        /// </summary>
        private bool GetStaticAL()
        {
            bool _returnValue = false;
            string _SAValue1 = "";
            string _SAValue2 = "";
            int Row = 0;
            try
            {
                // Only static AL in new bil
                if (EDIT_MODE)
                {
                    _returnValue = true;
                    return _returnValue;
                }

                using (var _OPT = new GetOption(_COMPANYID, _ACYEAR, _CONN, "defaultsas"))
                {
                    _SAValue1 = _OPT.RT_STATIC_AL_1;
                    _SAValue2 = _OPT.RT_STATIC_AL_2;
                }

                // The grid is cleared only when at least one option is set, so with both empty any
                // rows already entered stay as they are.
                if (_SAValue1.Trim().Length > 0 | _SAValue2.Trim().Length > 0)
                    flx_AddLess.Rows.Count = 1;
                if (_SAValue1.Trim().Length > 0)
                {
                    // Each option adds its own row, which is filled by SearchAddLessDescription
                    // before CalculateAddLessValue computes it. The grid column is then moved to
                    // OnAmount.
                    Row = flx_AddLess.Rows.Add().Index;
                    SearchAddLessDescription(_SAValue1, Row);
                    CalculateAddLessValue(Row);
                    flx_AddLess.Col = flxALCols.OnAmount;
                }

                if (_SAValue2.Trim().Length > 0)
                {
                    Row = flx_AddLess.Rows.Add().Index;
                    SearchAddLessDescription(_SAValue2, Row);
                    CalculateAddLessValue(Row);
                    flx_AddLess.Col = flxALCols.OnAmount;
                }

                _returnValue = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception _ex = ex;
                _returnValue = false;
                XtraMessageBox.Show($"[GetStaticAL]{Constants.vbCrLf}{_ex.Message}", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                ProjectData.ClearProjectError();
            }
            return _returnValue;
        }

        #endregion

        /// <summary>
        /// Reloads the add/less list and the item list, then rebuilds the lookups: cash accounts
        /// for lueAccount, all accounts for lueParty, and salesmen.
        /// </summary>
        private void btnRefresh_Click(object sender, EventArgs e)
        {
            Cursor = Cursors.WaitCursor;
            RefreshAddLess();
            RefreshItemList();
            _common.SetAccountLookUp(lueAccount, ACCOUNTTYPES.CASH, _COMPANYID, _CONN);
            _common.SetAccountLookUp(lueParty, ACCOUNTTYPES.ALL, _COMPANYID, _CONN);
            _common.SetSalesManLookUp(lueSalesMan, _CONN);
            Cursor = Cursors.Default;
        }
    }
}
