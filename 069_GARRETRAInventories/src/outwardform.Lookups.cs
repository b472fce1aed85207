/*
 * Fills the drop-down lists of the flx_Entry grid's columns from the menumaster, godown and
 * designmaster tables, and turns a chosen entry back into its id in a hidden cell of the same row.
 * The godown and design ids found this way are the keys that LoadSubItemData filters on when it
 * fills the flxsubItem grid with packing rows and the pieces and quantity still left on them.
 * Every method uses the form's CONN connection and sends any failure to Exceptions with its own
 * name, so nothing is thrown back to the caller. The Load methods must run before a user picks
 * from the lists they fill.
 */
using System;
using System.ComponentModel;
using System.Data;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;

namespace GARRETRA.Inventories
{
    public partial class outwardform : System.Windows.Forms.Form
    {

        private void LoadInwardMenus()
        {
            // Entries are listed in MenuType order, and SetInwardMenu later maps a chosen MenuDesc
            // back to its MenuType.
            string myQuery = "select MenuDesc from menumaster where (trans_type='INWARD') order by MenuType;";
            DataTable DT = new DataTable();
            string sValue = "";
            try
            {
                // The list is cleared first, so if the query fails the column shows an empty list
                // and not entries left over from an earlier load.
                flx_Entry.Cols["MENU_TEMP"].StyleNew.ComboList = "";
                DT = Services.ExecuteQuery(myQuery, CONN).Tables[0];
                foreach (DataRow dr in DT.Rows)
                    sValue = sValue + dr["MenuDesc"] + "|";
                flx_Entry.Cols["MENU_TEMP"].StyleNew.ComboList = sValue;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadInwardMenus");
            }
            finally
            {
                // This disposes either the table the query returned or, if the query threw before
                // the assignment, the empty table made at the start.
                DT.Dispose();
            }
        }

        private void SetInwardMenu(string sMenu, int iRow)
        {
            string myQuery = "";
            DataTable DT = new DataTable();
            try
            {
                // EscapeString escapes quote characters in the value before it goes into the SQL
                // text. A null sMenu is searched for as an empty string.
                myQuery = "select MenuType from menumaster where (MenuDesc='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(sMenu ?? "") + "');";
                DT = Services.ExecuteQuery(myQuery, CONN).Tables[0];

                // If several menus share the description, only the first row's MenuType is used.
                // If none match, a warning is shown and the cell keeps its old value.
                if (DT.Rows.Count > 0)
                    flx_Entry[iRow, "MENU_TYPE_TEMP"] = DT.Rows[0]["MenuType"];
                else
                {
                    MessageBox.Show("Couldn't find the Menu !", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }

            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetInwardMenu");
            }
            finally
            {
                DT.Dispose();
            }
        }

        private void LoadGodown()
        {
            // All columns are fetched, but only the godown name goes into the list.
            string myQuery = "select * from godown order by godown;";
            DataTable DT = new DataTable();
            string sValue = "";
            try
            {
                flx_Entry.Cols["godown"].StyleNew.ComboList = "";
                DT = Services.ExecuteQuery(myQuery, CONN).Tables[0];
                foreach (DataRow dr in DT.Rows)
                    sValue = sValue + dr["godown"] + "|";
                flx_Entry.Cols["godown"].StyleNew.ComboList = sValue;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadGodown");
            }
            finally
            {
                DT.Dispose();
            }
        }

        private void SetGodwon(string sGrodWon, int iRow)
        {
            string myQuery = "";
            DataTable DT = new DataTable();
            try
            {
                // The godown's TrnasID is stored in the row's DCD cell. LoadSubItemData's query
                // joins godown on cast(btrans.DCD as unsigned), so DCD holds this same id.
                myQuery = "select TrnasID from godown where (godown='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(sGrodWon ?? "") + "');";
                DT = Services.ExecuteQuery(myQuery, CONN).Tables[0];

                if (DT.Rows.Count > 0)
                    flx_Entry[iRow, "DCD"] = DT.Rows[0]["TrnasID"];
                else
                {
                    MessageBox.Show("Couldn't find the godown !", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }

            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SetGodwon");
            }
            finally
            {
                DT.Dispose();
            }
        }

        private void LoadDesign()
        {
            string myQuery = "select * from designmaster order by DESIGN;";
            DataTable DT = new DataTable();
            string sValue = "";
            try
            {
                flx_Entry.Cols["desg"].StyleNew.ComboList = "";
                DT = Services.ExecuteQuery(myQuery, CONN).Tables[0];
                foreach (DataRow dr in DT.Rows)
                    sValue = sValue + dr["DESIGN"] + "|";
                flx_Entry.Cols["desg"].StyleNew.ComboList = sValue;
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadDesign");
            }
            finally
            {
                DT.Dispose();
            }
        }

        /// <summary>
        /// Returns the design's id, or 0 both when no design matches and when the lookup throws, so
        /// callers cannot tell these two cases apart. On a match it also writes the id into the
        /// row's DESIGN_ID cell.
        /// </summary>
        private int SetDesign(string sDesign, int iRow)
        {
            int functionReturnValue = 0;
            string myQuery = "";
            DataTable DT = new DataTable();

            try
            {
                myQuery = "select TRNASID from designmaster where (DESIGN='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(sDesign ?? "") + "');";
                DT = Services.ExecuteQuery(myQuery, CONN).Tables[0];
                if (DT.Rows.Count > 0)
                {
                    // A null TrnasID makes ToInteger throw, which lands in the catch and returns
                    // 0.
                    functionReturnValue = Conversions.ToInteger(DT.Rows[0]["TrnasID"]);
                    flx_Entry[iRow, "DESIGN_ID"] = functionReturnValue;
                }
                else
                {
                    MessageBox.Show("Design doesn't exist.", My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }

            }
            catch (Exception ex)
            {
                functionReturnValue = 0;
                Exceptions(ex.Message, "SetDesign");
            }
            finally
            {
                DT.Dispose();
            }

            return functionReturnValue;
        }

        private void LoadSubItemData(int designid, int godownid)
        {
            string myQuery = "";
            DataTable DT = new DataTable();
            int qCount = 0;
            bool bUpdating = false;
            try
            {
                this.Cursor = Cursors.WaitCursor;
                // The query starts from the design and reaches its bill lines (btrans), their
                // godown and their packing rows (pcktrans). OUTW sums PCS and QTY over the
                // pcktrans rows whose UID points back to a row's TrnasID, and subtracts those sums
                // to give what is left. For example, PCS 10 with referencing rows summing to 4
                // gives 6. IFNULL subtracts 0 when no row refers back. The godown test in WHERE
                // drops rows that have no matching godown.
                myQuery = "SELECT godown.godown as GODOWN,btrans.DESG,pcktrans.DESC1,pcktrans.COLORCODE,accountmaster.AcName AS PARTY, pcktrans.`CUT`,(pcktrans.PCS-IFNULL(OUTW.PCS,0)) AS PCS , (pcktrans.QTY-IFNULL(OUTW.QTY,0)) AS QTY,pcktrans.TrnasID as UID,pcktrans.* FROM designmaster LEFT JOIN btrans ON (designmaster.TRNASID = btrans.DESIGN_ID) LEFT JOIN `godown` ON (godown.`TrnasID`=cast(btrans.`DCD` as unsigned)) LEFT JOIN pcktrans ON (btrans.BILLTRANSID = pcktrans.BILLTRANSID) LEFT JOIN (SELECT UID, SUM(PCS) AS PCS, SUM(QTY) AS QTY FROM pcktrans GROUP BY UID) OUTW ON (OUTW.UID = pcktrans.`TRNASID`) LEFT JOIN `billmaster` ON (btrans.BILLTRANSID = `billmaster`.TrnasID) LEFT JOIN `accountmaster` ON (`billmaster`.AcTrnasID = `accountmaster`.TrnasID) WHERE (designmaster.TRNASID =" + designid + ") and (godown.`TrnasID`=" + godownid + ");";
                DT = Services.ExecuteQuery(myQuery, CONN).Tables[0];

                C1FlexGrid withBlock = flxsubItem;
                // BeginUpdate stops the grid from redrawing for every cell write. It must be
                // paired with EndUpdate, which finally also calls if an exception occurs in between.
                withBlock.BeginUpdate();
                bUpdating = true;
                // Row 0 is the header, so the grid gets one row per result plus one, and qCount
                // starts writing at row 1.
                withBlock.Rows.Count = DT.Rows.Count + 1;

                foreach (DataRow dr in DT.Rows)
                {
                    qCount += 1;
                    foreach (DataColumn dc in DT.Columns)
                    {
                        // Only result columns for which SearchColumns returns true for flxsubItem
                        // are copied. All other columns are skipped.
                        if (SearchColumns(flxsubItem, dc.ColumnName))
                        {
                            switch (dc.ColumnName.ToUpper())
                            {
                                case "SRNO":
                                    // SRNO is padded to three digits: a value of 7 becomes "007".
                                    // Val turns text that is not numeric into 0, giving "000".
                                    withBlock[qCount, dc.ColumnName] = (Microsoft.VisualBasic.Conversion.Val(dr[dc.ColumnName])).ToString("000");
                                    break;
                                default:
                                    withBlock[qCount, dc.ColumnName] = dr[dc.ColumnName];
                                    break;
                            }

                        }
                    }
                }

                // The flag is cleared before EndUpdate so that finally does not end the update a
                // second time after a normal run.
                bUpdating = false;
                withBlock.EndUpdate();
                // Focus moves to the sub-item grid once it is filled.
                withBlock.Select();
            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "LoadSubItemData");
            }
            finally
            {
                if (bUpdating)
                    flxsubItem.EndUpdate();
                DT.Dispose();
                // The cursor is reset here so that a failed load does not leave the wait cursor
                // showing.
                this.Cursor = Cursors.Default;
            }
        }

        private void btnListCancel_Click(object sender, System.EventArgs e)
        {
            ShowItemSubList(false, 0);
        }

        private void SelectSubItemAll(bool bSelectAll)
        {
            try
            {
                C1FlexGrid withBlock = flxsubItem;
                var loopTo = withBlock.Rows.Count - 1;
                // Counting starts at 1 so the header row is skipped.
                for (int Kount = 1; Kount <= loopTo; Kount++)
                {
                    if (bSelectAll == true)
                    {
                    }
                }

            }
            catch (Exception ex)
            {
                Exceptions(ex.Message, "SelectSubItemAll");
            }
        }

        private void flxsubItem_BeforeEdit(object sender, C1.Win.C1FlexGrid.RowColEventArgs e)
        {
            // Only the conpcs and conqty columns can be edited. Edits to every other column,
            // including the ones LoadSubItemData fills, are cancelled.
            if (e.Col == flxsubItem.Cols["conpcs"].Index | e.Col == flxsubItem.Cols["conqty"].Index)
                e.Cancel = false;
            else
            {
                e.Cancel = true;
            }

        }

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

        public struct flxLOT
        {
            public int SRNO;
            public int SEL;
            public int CHDATE;
            public int VOUHCER;
            public int CHALLNNO;
            public int PATYNAME;
            public int MENU;
            public int BILL_ID;
        }
    }
}
