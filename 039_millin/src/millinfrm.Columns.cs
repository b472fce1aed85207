/*
 * Defines a form's helpers: three structs of named int fields, a refresh-target enum, a check for
 * whether an add/less description is already in flx_AddLess, an Enter-to-Tab handler for the HSN
 * code box, and a query for the next bill transaction id after txt_Bill's Tag. Both lookups report
 * any exception through Exceptions and then return false or 0.
 */
using System;
using System.Data;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using MySql.Data.MySqlClient;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GARRETRA.Common;

namespace millin
{

    public partial class millinfrm : System.Windows.Forms.Form
    {
        /// <summary>
        /// Each field is an int and starts at 0 in a new instance until it is assigned.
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

        private enum EumRefresh
        {
            /// <summary>
            /// All starts at 1, so the later members run 2 through 8 in order and none has the
            /// value 0.
            /// </summary>
            All = 1,
            EntryType,
            ItemList,
            Broker,
            Transporter,
            Haste,
            Checker,
            Godown
        }

        public struct flxLOT
        {
            public int SrNo;
            public int SEL;
            public int LOT;
            public int Voucher;
            public int Challan;
            public int chDate;
            public int Quality;
            public int Mill;
            public int outbillid;
            public int TAKAROW;
        }

        private struct inwCols
        {
            public int srno;
            public int vhno;
            public int bno;
            public int bdt;
            public int pcs;
            public int qty;
            public int shrt;
            public int shrt_perc;
            public int rate;
            public int amt;
            public int eptid;
            public int menutype;
        }

        private bool FindAL(string pALDESC)
        {
            bool functionReturnValue = false;
            int Row = -1;
            try
            {
                C1.Win.C1FlexGrid.C1FlexGrid withEventsField_flx_AddLess = flx_AddLess;
                // Searches from row 1 in the Description column for a full, case-insensitive match
                // without wrapping; FindRow gives -1 when nothing matches.
                Row = withEventsField_flx_AddLess.FindRow(pALDESC, 1, flxALCols.Description, false, true, false);
                // Only an index above 0 counts as found, so a match on row 3 gives true and -1
                // gives false.
                functionReturnValue = Row > 0 ? true : false;
                withEventsField_flx_AddLess = null;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception eX = ex;
                Exceptions(eX.Message, "FindAL");
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }

        private void TXT_HSNCODE_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            // Only a plain Enter moves focus; Enter with Shift, Ctrl or Alt is left alone.
            if (e.Shift == false & e.Control == false & e.Alt == false)
            {
                if (e.KeyCode == System.Windows.Forms.Keys.Return)
                {
                    // Enter acts like Tab and moves focus to the next control in tab order.
                    SendKeys.Send("{TAB}");
                }
            }
        }

        private int GetLastVoucher()
        {
            string strSQL = "";
            DataTable dt = new DataTable();
            int functionReturnValue = 0;

            try
            {
                // Takes the smallest trnasid above the current bill's id for the same menu type
                // and company. With Tag 15 and ids 12, 18, 21, the result is 18. Val turns an
                // empty or non-numeric Tag into 0, which yields the first such bill.
                strSQL = "select trnasid from billmaster where (trnasid>" + Conversion.Val(RuntimeHelpers.GetObjectValue(txt_Bill.Tag)) + ") and (menutype=" + _mnuType + ") and (coid=" + _CompanyID + ") order by trnasid limit 1;";

                dt = _ComnFunc.GetData(strSQL, conn, false);

                // If no later bill exists, the method returns 0.
                if (dt.Rows.Count > 0)
                {
                    functionReturnValue = Conversions.ToInteger(dt.Rows[0]["trnasid"]);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception eX = ex;
                Exceptions(eX.Message, "GetTotalConsumeQty");
                ProjectData.ClearProjectError();
            }
            finally
            {
                // The table is disposed whether the query succeeded or threw.
                if (!Information.IsNothing(dt))
                    dt.Dispose();
            }

            return functionReturnValue;
        }
    }
}
