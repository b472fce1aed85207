/*
 * Saves a bill's item and taka rows to MySQL and reads values back from the entry grids. SaveTakas
 * writes one insert_takas call per taka and runs inside an explicit transaction. It takes its rows
 * either from TAKA_TABLE or from the flx_Entry grid, and looks up rate, amount and serial number
 * in the grid through the GetTaka helpers. SaveBillTransactions writes one Insert_BillTransaction
 * call per grid item row. It builds parameters from the grid columns first, then fills every
 * remaining btrans schema column. The other helpers pull a number out of the bill text, read the
 * gross total, or test whether a taka id is in a list.
 */
using System;
using System.Collections;
using System.Data;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using MySql.Data.MySqlClient;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GARRETRA.Common;

namespace millin
{
    public partial class millinfrm
    {
        /// <summary>
        /// Deletes and reinserts the takas of bill pbillid. When pTakawiseEnabled is true, each
        /// TAKA_TABLE row is one taka; otherwise each flx_Entry row with a positive ITEMCODE is
        /// one. Any exception rolls back and is reported through Exceptions rather than rethrown,
        /// so callers get no failure signal from this method.
        /// </summary>
        void SaveTakas(bool pTakawiseEnabled, int pbillid)
        {
            // Running 1-based sequence of saved takas, shared by both branches and used as the
            // suffix of the takarow key. Rows that are skipped don't advance it.
            int z = 0;
            try
            {
                // DoEvents right after setting the wait cursor lets the form repaint before the
                // blocking database work starts.
                Cursor = Cursors.WaitCursor;
                Application.DoEvents();
                // The old takas are deleted inside the transaction, so a failed insert keeps them.
                Services.ExecuteQuery("start transaction;", true, conn);
                // Only an existing bill in EditMode has old rows to remove; a new bill goes
                // straight to the inserts.
                if (EditMode) using (MySqlCommand del = new MySqlCommand("delete from takas where billid=@billid;", conn)) { del.Parameters.AddWithValue("@billid", pbillid); del.ExecuteNonQuery(); }

                // One stored procedure command is reused for every row, so its parameters must be
                // cleared after each ExecuteNonQuery.
                using (MySqlCommand cmd = new MySqlCommand("insert_takas", conn))
                {

                    cmd.CommandType = CommandType.StoredProcedure;
                    // Reuses the connection's timeout, in seconds, for each procedure call.
                    cmd.CommandTimeout = conn.ConnectionTimeout;

                    if(pTakawiseEnabled)
                    {
                        // Every row of TAKA_TABLE is saved, with no ITEMCODE filter as the grid
                        // branch has.
                        foreach(DataRow dr in TAKA_TABLE.Rows)
                        {
                            z ++;

                            // A fresh trnasid is fetched for each row, inside the same transaction
                            // as the earlier inserts.
                            cmd.Parameters.AddWithValue("ptrnasid" ,Services.GetMaxNo("takas", "trnasid", "", conn));
                            // Key is the bill id padded to 15 digits, a dot, then z padded to 3
                            // digits. Bill 42 and third taka give 000000000000042.003. The same
                            // string is sent as puid on the next line.
                            cmd.Parameters.AddWithValue("ptakarow", Strings.Format(pbillid, Strings.Replace(Strings.Space(15), " ", "0", 1, -1, CompareMethod.Binary)) + "." + Strings.Format(z, Strings.Replace(Strings.Space(3), " ", "0", 1, -1, CompareMethod.Binary)));
                            cmd.Parameters.AddWithValue("puid", Strings.Format(pbillid, Strings.Replace(Strings.Space(15), " ", "0", 1, -1, CompareMethod.Binary)) + "." + Strings.Format(z, Strings.Replace(Strings.Space(3), " ", "0", 1, -1, CompareMethod.Binary)));
                            cmd.Parameters.AddWithValue("ptrtype", "GINW");
                            cmd.Parameters.AddWithValue("pbillid", pbillid);
                            cmd.Parameters.AddWithValue("plotno" , dr["lotno"]);
                            cmd.Parameters.AddWithValue("pdpcs", dr["pcs"]);
                            cmd.Parameters.AddWithValue("pdqty", dr["qty"]);
                            cmd.Parameters.AddWithValue("pcpcs", dr["CONPCS"]);
                            cmd.Parameters.AddWithValue("pcqty", dr["CONQTY"]);
                            // The taka's own pcs and qty are passed for the d, p and plain pcs/qty
                            // pairs, while the s pair is fixed at zero.
                            cmd.Parameters.AddWithValue("pppcs", dr["pcs"]);
                            cmd.Parameters.AddWithValue("ppqty", dr["qty"]);
                            cmd.Parameters.AddWithValue("pspcs", 0);
                            cmd.Parameters.AddWithValue("psqty", 0);
                            cmd.Parameters.AddWithValue("ppcs", dr["pcs"]);
                            cmd.Parameters.AddWithValue("pqty", dr["qty"]);
                            cmd.Parameters.AddWithValue("pSHORT", dr["SHORT"]);
                            cmd.Parameters.AddWithValue("pSHRT_PER", dr["SHRT_PER"]);
                            // The row's uid is stored as the contakarow link, not as this row's
                            // own uid.
                            cmd.Parameters.AddWithValue("pcontakarow", dr["uid"]);
                            cmd.Parameters.AddWithValue("ptaka", dr["taka"]);
                            cmd.Parameters.AddWithValue("pitemcode", dr["itemcode"]);
                            // Rate, amount and serial are not read from TAKA_TABLE; they come from
                            // the first flx_Entry row whose TAKA text matches this taka number, or
                            // 0 when none matches.
                            cmd.Parameters.AddWithValue("prate", GetTakaRate(Conversions.ToInteger(dr["taka"])));
                            cmd.Parameters.AddWithValue("pamount", GetTakaAmount(Conversions.ToInteger(dr["taka"])));
                            cmd.Parameters.AddWithValue("ptp" , 0);
                            cmd.Parameters.AddWithValue("pWEIGHT", 0);
                            cmd.Parameters.AddWithValue("pCHKMTRS" , 0);
                            cmd.Parameters.AddWithValue("pCHKKG" ,0);
                            cmd.Parameters.AddWithValue("pMTRSDIFF" , 0);
                            cmd.Parameters.AddWithValue("pKGDIFF" , 0);
                            cmd.Parameters.AddWithValue("pWASTE" , 0);
                            cmd.Parameters.AddWithValue("pubillid", dr["PUR_BILL_ID"]);
                            cmd.Parameters.AddWithValue("pTAKANO" , 0);
                            // TP_DESC is sent only when FindColumn gives a positive result, and a
                            // DBNull there becomes an empty string; otherwise the parameter is
                            // still added as empty, so the procedure always gets it.
                            if(FindColumn("TP_DESC") > 0) 
                                cmd.Parameters.AddWithValue("pTP_DESC" , Interaction.IIf(Information.IsDBNull(dr["TP_DESC"]) ,"" , dr["TP_DESC"]));
                            else
                            {
                                cmd.Parameters.AddWithValue("pTP_DESC" , "");
                            }
                            cmd.Parameters.AddWithValue("pPCHALN" ,dr["LOTNO"]);
                            cmd.Parameters.AddWithValue("pBSRNO", GetTakaSerialNo(Conversions.ToInteger(dr["taka"])));
                            cmd.ExecuteNonQuery();
                            // Clearing here is required: AddWithValue would otherwise append a
                            // second set of same-named parameters on the next row.
                            cmd.Parameters.Clear();
                    }
                    
                    }
                    else
                    {
                        // Grid branch: values come from display text, so numeric cells go through
                        // Conversion.Val, and blank or non-numeric text becomes 0.
                        C1.Win.C1FlexGrid.C1FlexGrid GridOne = flx_Entry;
                        int mx = checked(GridOne.Rows.Count - 1);
                        // Starts at row 1, so row 0 of flx_Entry is never saved.
                        for (int n = 1; n <= mx; n++)
                        {
                            // Rows whose ITEMCODE doesn't read as a positive number are skipped
                            // without advancing z.
                            if(Conversion.Val(GridOne.GetDataDisplay(n ,"ITEMCODE")) > 0)
                            {
                                z ++;
                              
                                cmd.Parameters.AddWithValue("ptrnasid", Services.GetMaxNo("takas", "trnasid", "", conn));
                                cmd.Parameters.AddWithValue("ptakarow" , Strings.Format(pbillid, Strings.Replace(Strings.Space(15), " ", "0", 1, -1, CompareMethod.Binary)) + "." + Strings.Format(z, Strings.Replace(Strings.Space(3), " ", "0", 1, -1, CompareMethod.Binary)));
                                cmd.Parameters.AddWithValue("puid", Strings.Format(pbillid, Strings.Replace(Strings.Space(15), " ", "0", 1, -1, CompareMethod.Binary)) + "." + Strings.Format(z, Strings.Replace(Strings.Space(3), " ", "0", 1, -1, CompareMethod.Binary)));
                                cmd.Parameters.AddWithValue("ptrtype" , "GINW");
                                cmd.Parameters.AddWithValue("pbillid", pbillid);
                                cmd.Parameters.AddWithValue("plotno" , GridOne.GetDataDisplay(n ,"lotno"));
                                cmd.Parameters.AddWithValue("pdpcs" , Conversion.Val(GridOne.GetDataDisplay(n ,"pcs")));
                                cmd.Parameters.AddWithValue("pdqty", Conversion.Val(GridOne.GetDataDisplay(n , "qty")));
                                cmd.Parameters.AddWithValue("pcpcs" , Conversion.Val(GridOne.GetDataDisplay(n , "CONPCS")));
                                cmd.Parameters.AddWithValue("pcqty" , Conversion.Val(GridOne.GetDataDisplay(n , "CONQTY")));
                                cmd.Parameters.AddWithValue("pppcs" , Conversion.Val(GridOne.GetDataDisplay(n , "pcs")));
                                cmd.Parameters.AddWithValue("ppqty",Conversion.Val( GridOne.GetDataDisplay(n , "qty")));
                                cmd.Parameters.AddWithValue("pspcs", 0);
                                cmd.Parameters.AddWithValue("psqty", 0);
                                cmd.Parameters.AddWithValue("ppcs" , Conversion.Val(GridOne.GetDataDisplay(n , "pcs")));
                                cmd.Parameters.AddWithValue("pqty" , Conversion.Val(GridOne.GetDataDisplay(n , "qty")));
                                cmd.Parameters.AddWithValue("pSHORT" , Conversion.Val(GridOne.GetDataDisplay(n , "SHORT")));
                                cmd.Parameters.AddWithValue("pSHRT_PER" , Conversion.Val(GridOne.GetDataDisplay(n , "SHRT_PER")));
                                cmd.Parameters.AddWithValue("pcontakarow" ,GridOne.GetDataDisplay(n , "uid"));
                                cmd.Parameters.AddWithValue("ptaka" , GridOne.GetDataDisplay(n , "TAKA"));
                                cmd.Parameters.AddWithValue("pitemcode" ,GridOne.GetDataDisplay(n , "ITEMCODE"));
                                cmd.Parameters.AddWithValue("prate",Conversion.Val( GridOne.GetDataDisplay(n , "rate")));
                                cmd.Parameters.AddWithValue("pamount" ,Conversion.Val( GridOne.GetDataDisplay(n , "Amount")));
                                cmd.Parameters.AddWithValue("ptp" , 0);
                                cmd.Parameters.AddWithValue("pWEIGHT" , 0);
                                cmd.Parameters.AddWithValue("pCHKMTRS" , 0);
                                cmd.Parameters.AddWithValue("pCHKKG" , 0);
                                cmd.Parameters.AddWithValue("pMTRSDIFF" , 0);
                                cmd.Parameters.AddWithValue("pKGDIFF" ,0);
                                cmd.Parameters.AddWithValue("pWASTE" , 0);
                                cmd.Parameters.AddWithValue("pubillid" , Conversion.Val(GridOne.GetDataDisplay(n ,"PUR_BILL_ID")));
                                cmd.Parameters.AddWithValue("pTAKANO" , 0);
                                if(FindColumn("TP_DESC") > 0) 
                                    cmd.Parameters.AddWithValue("pTP_DESC" , GridOne.GetDataDisplay(n , "TP_DESC"));
                                else
                                {
                                    cmd.Parameters.AddWithValue("pTP_DESC" , "");
                                }
                                cmd.Parameters.AddWithValue("pPCHALN" , GridOne.GetDataDisplay(n ,"LOTNO"));
                                // The TAKA display text must convert to an integer; if it doesn't,
                                // the exception goes to the catch block and the inserts are rolled
                                // back.
                                cmd.Parameters.AddWithValue("pBSRNO" , GetTakaSerialNo(Conversions.ToInteger(GridOne.GetDataDisplay(n , "TAKA"))));
                                cmd.ExecuteNonQuery();
                                cmd.Parameters.Clear();
                            }
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                ProjectData.SetProjectError(exc);
                // Rolls back the deletes and inserts made so far before the error is reported.
                Services.ExecuteQuery("rollback;", true, conn);
                Exception ex = exc;
                Exceptions(ex.Message, "SaveTakas");
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Commit is sent on both the success and the error path; after the rollback above
                // there is nothing left to commit.
                Services.ExecuteQuery("commit;" , true, conn);
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Finds the first grid row, searching from row 1, whose TAKA column fully matches pTakarow
        /// as text, ignoring case and without wrapping. Returns that row's rate, or 0 when no row
        /// matches or the lookup throws.
        /// </summary>
        double GetTakaRate(int pTakarow)
        {
            double GetTakaRate = 0;
            try
            {
                int i = flx_Entry.FindRow(pTakarow.ToString(), 1, flx_Entry.Cols["TAKA"].Index, false, true, false);
                if (!(i < 0))
                    GetTakaRate = Conversion.Val(flx_Entry.GetDataDisplay(i ,"rate"));
            }
            catch (Exception exc)
            {
                ProjectData.SetProjectError(exc);
                Exception ex = exc;
                Exceptions(ex.Message, "GetTakaRate");
                ProjectData.ClearProjectError();
            }
            return GetTakaRate;
        }

        /// <summary>
        /// Same TAKA lookup as GetTakaRate, but returns the srno column, as a double, for use as
        /// pBSRNO. Returns 0 when not found.
        /// </summary>
        double GetTakaSerialNo(int pTakarow)
        {
            double GetTakaSerialNo = 0;
            try
            {
                int i = flx_Entry.FindRow(pTakarow.ToString(), 1, flx_Entry.Cols["TAKA"].Index, false, true, false);
                if (!(i < 0))
                    GetTakaSerialNo = Conversion.Val(flx_Entry.GetDataDisplay(i ,"srno"));
            }
            catch (Exception exc)
            {
                ProjectData.SetProjectError(exc);
                Exception ex = exc;
                Exceptions(ex.Message, "GetTakaSerialNo");
                ProjectData.ClearProjectError();
            }
            return GetTakaSerialNo;
        }
        /// <summary>
        /// Same TAKA lookup as GetTakaRate, returning the Amount column, or 0 when not found.
        /// </summary>
        double GetTakaAmount(int pTakarow)
        {
            double GetTakaAmount = 0;
            try
            {
                int i = flx_Entry.FindRow(pTakarow.ToString(), 1, flx_Entry.Cols["TAKA"].Index, false, true, false);
                if (!(i < 0))
                    GetTakaAmount = Conversion.Val(flx_Entry.GetDataDisplay(i ,"Amount"));
            }
            catch (Exception exc)
            {
                ProjectData.SetProjectError(exc);
                Exception ex = exc;
                Exceptions(ex.Message, "GetTakaAmount");
                ProjectData.ClearProjectError();
            }
            return GetTakaAmount;
        }

        /// <summary>
        /// Builds an integer from the digits of the trimmed bill text. Each character that
        /// IsNumeric accepts is appended to a "0" seed, so "A-12/B3" gives "0123" and then 123.
        /// Empty or digit-free text gives 0. A parse failure, such as too many digits for an int,
        /// is reported and 0 is returned.
        /// </summary>
        int GetNumeralBillNo()
        {
            // The "0" seed keeps int.Parse from seeing an empty string when no digits are found.
            string AlphaSep = "0";
            object CharMID;
            int NumeralBillNo = 0;
            try
            {
                int slen = txt_Bill.Text.Trim().Length;
                for (int i = 1; i <= slen; i++)
                {
                    // Mid is 1-based, so i runs from 1 through the length, reading one character
                    // at a time.
                    CharMID = Strings.Mid(txt_Bill.Text.Trim(), i, 1);
                    if (Information.IsNumeric(RuntimeHelpers.GetObjectValue(CharMID))) AlphaSep = AlphaSep + Conversions.ToString(CharMID);
                }
                NumeralBillNo = int.Parse(AlphaSep);
            }
            catch (Exception exc)
            {
                ProjectData.SetProjectError(exc);
                Exception ex = exc;
                Exceptions(ex.Message, "GetNumeralBillNo");
                ProjectData.ClearProjectError();
            }
            return NumeralBillNo;
        }

        /// <summary>
        /// Returns the total in row 0 of the flx_ETotals column named amount, matched without
        /// regard to case, rounded through the "#0.00" format. A value of 1234.567 becomes 1234.57.
        /// Returns 0 when no such column exists.
        /// </summary>
        double GetGrossAmt()
        {
            double pGetgrossAmount = 0D;
            int j;
            for (j= 0; j<= flx_ETotals.Cols.Count - 1; j++)
            {
                if (string.Compare(flx_ETotals.Cols[j].Name.ToUpper(), "amount".ToUpper(), false) == 0)
                {
                    pGetgrossAmount = Conversions.ToDouble(Strings.Format(Conversion.Val(RuntimeHelpers.GetObjectValue(flx_ETotals[0, j])), "#0.00"));
                    break;
                }
            }
            return pGetgrossAmount;
        }
        /// <summary>
        /// Writes one btrans row per flx_Entry row with a positive ItemCode, after first removing
        /// the bill's existing quality items. Returns true only if every row was inserted without
        /// an exception.
        /// </summary>
        bool SaveBillTransactions( int NewBillMasterTransID)
        {
            bool SaveBillTransactions = false;
            int i= 0;
            // Copy means the pruning below removes rows from a private copy, so SchemaDataTable
            // itself keeps all its columns for later calls.
            DataRowCollection ROW = SchemaDataTable.Copy().Rows ;
            string[] TempStr = null;
            string ColumnName;
            string TrnasID= "";
            ArrayList TempAryLst = new ArrayList();
            try {
                this.Cursor = Cursors.WaitCursor;
                Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, NewBillMasterTransID, _CompanyID, conn, 0);
                // Insert_BillTransaction receives one parameter per btrans column. The name is "p"
                // plus the upper-cased column name, and the values come first from matching grid
                // columns, then from the schema list.
                MySqlCommand cmd =  new MySqlCommand("Insert_BillTransaction", conn);
                try {
                    cmd.CommandTimeout = conn.ConnectionTimeout ;
                    cmd.CommandType = CommandType.StoredProcedure;
                    int X , Y;
                    // Grid columns are the same for every row, so the schema list only has to be
                    // pruned once, on the first saved row.
                    bool Pruned = false;
                    for (X = 1; X <= flx_Entry.Rows.Count - 1; X++)
                    {
                        if(Conversion.Val( flx_Entry[X , "ItemCode"]) > 0)
                        {                    
                            for (Y = 0; Y <= flx_Entry.Cols.Count - 1; Y++) 
                            {
                                ColumnName = flx_Entry.Cols[Y].Name.Trim().ToUpper();
                                // A null or DBNull cell gets a default chosen from the btrans
                                // schema type of its column. The type is read from the second
                                // ';'-separated field of GetSchemaInfo and matched on its first
                                // three letters. Integer, double and tinyint types get 0, varchar
                                // and char get "", and date gets a fixed date. Other types add no
                                // parameter.
                                if (Information.IsDBNull(flx_Entry[X , ColumnName]) || Information.IsNothing(flx_Entry[X , ColumnName]))
                                {
                                    TempStr = Services.GetSchemaInfo("btrans" , ColumnName, conn).Split(';');
                                    string temp_switchexpr = Strings.Mid(TempStr[1], 1, 3).ToUpper();

                                    if (string.Compare(temp_switchexpr, "int".ToUpper(), false) == 0 ||
                                        string.Compare(temp_switchexpr, "dou".ToUpper(), false) == 0 ||
                                        string.Compare(temp_switchexpr, "tin".ToUpper(), false) == 0)
                                    {
                                        cmd.Parameters.AddWithValue("p" + ColumnName, 0);
                                    }
                                    else if (
                                            string.Compare(temp_switchexpr, "var".ToUpper(),false) == 0 ||
                                            string.Compare(temp_switchexpr, "cha".ToUpper(), false) == 0)
                                    {
                                        cmd.Parameters.AddWithValue("p" + ColumnName, "");
                                    }
                                    else if (
                                            string.Compare(temp_switchexpr, "dat".ToUpper(), false) == 0)
                                    {
                                        cmd.Parameters.AddWithValue("p" + ColumnName, Strings.Format(new DateTime(1979, 5, 26), "yyyy/MM/dd"));
                                    }
                                }
                                else
                                {
                                    // Text columns are cut to fit their fields: Desc1 to 80
                                    // characters, Desc2 to 90 and HSNCODE to 15.
                                    if (string.Compare(ColumnName.ToUpper() , "Desc1".ToUpper() , false) == 0)
                                    {
                                        cmd.Parameters.AddWithValue("p" + ColumnName, Strings.Mid(Conversions.ToString(flx_Entry[X , ColumnName]), 1, 80));
                                    }
                                    else if(string.Compare(ColumnName.ToUpper() , "Desc2".ToUpper(), false) == 0)
                                    {
                                        cmd.Parameters.AddWithValue("p" + ColumnName, Strings.Mid(Conversions.ToString(flx_Entry[X, ColumnName]), 1, 90));
                                    }
                                    else if(string.Compare(ColumnName , "HSNCODE" , false) == 0)
                                    {
                                        // A blank HSNCODE cell falls back to the form's
                                        // TXT_HSNCODE box, upper-cased.
                                        if(flx_Entry.GetDataDisplay(X ,ColumnName).Trim().Length == 0)
                                            cmd.Parameters.AddWithValue("p" + ColumnName, Strings.Mid(TXT_HSNCODE.Text.Trim().ToUpper() , 1 , 15));
                                        else
                                        {
                                            cmd.Parameters.AddWithValue("p" + ColumnName, Strings.Mid(Conversions.ToString(flx_Entry[X, ColumnName]), 1 , 15));
                                        }
                                    }
                                    else
                                    {
                                        cmd.Parameters.AddWithValue("p" + ColumnName, flx_Entry[X, ColumnName]);
                                    }
                                }
                            }
                            if (!Pruned)
                            {
                                Pruned = true;
                                int mx = cmd.Parameters.Count - 1;
                                for (int n = 0; n <= mx; n++)
                                {
                                    // Mid from position 2 drops the leading "p", so "pQTY" becomes
                                    // QTY for matching against the schema ColName values.
                                    string ParameterName = (Strings.Mid(cmd.Parameters[n].ParameterName , 2 , cmd.Parameters[n].ParameterName.Length)).Trim().ToUpper();
                                    i = 0;
                                    // Removing a row shifts the next one into index i, so i only
                                    // advances when nothing was removed. This way every schema
                                    // entry with a matching name is dropped.
                                    while (checked(ROW.Count - 1) >= i)
                                    {
                                        if (ROW[i]["ColName"].ToString().Trim().ToUpper() == ParameterName)
                                        {
                                            DataRow newRow = ROW[i];
                                            ROW.Remove(newRow);
                                        }
                                        else
                                        {
                                            i = checked(i + 1);
                                        }
                                    }
                                }
                            }
                            // What is left in ROW are the btrans columns that no grid column
                            // supplied; each is now given a computed or default value.
                            int NoOfParameters = checked(ROW.Count - 1);
                            for (int p = 0; p <= NoOfParameters; p++)
                            {
                                string ParameterName =ROW[p]["ColName"].ToString().Trim().ToUpper();
                                
                                if(ParameterName == "TrnasID".ToUpper())
                                {
                                    // Key is the bill master id padded to 12 digits, a dot, then
                                    // the grid row number padded to 3 digits. Id 7 on grid row 2
                                    // gives 000000000007.002. It uses the grid row index X, so
                                    // skipped rows leave gaps.
                                    TrnasID = Strings.Format(NewBillMasterTransID, Strings.Replace(Strings.Space(12), " ", "0", 1, -1, CompareMethod.Binary)) + "." + Strings.Format(X, Strings.Replace(Strings.Space(3), " ", "0", 1, -1, CompareMethod.Binary));
                                    cmd.Parameters.AddWithValue( "p" + "TrnasID",TrnasID);
                                }
                                else if(ParameterName == "BillTransID".ToUpper())
                                    cmd.Parameters.AddWithValue("p" + "BillTransID" ,NewBillMasterTransID);
                                else if(ParameterName == "CompanyID".ToUpper())
                                    cmd.Parameters.AddWithValue("p" + "CompanyID" , _CompanyID);
                                else if(ParameterName == "MENU_TYPE".ToUpper())
                                    cmd.Parameters.AddWithValue("p" + "MENU_TYPE" , _mnuType);
                                else if(ParameterName == "PQty".ToUpper())
                                    cmd.Parameters.AddWithValue("p" + "PQty" ,Conversion.Val(flx_Entry.GetDataDisplay(X ,"Qty")));
                                else if(ParameterName == "PPcs".ToUpper())
                                    cmd.Parameters.AddWithValue("p" + "PPcs" , Conversion.Val(flx_Entry.GetDataDisplay(X , "pcs")));
                                else if(ParameterName == "billDt".ToUpper())
                                    cmd.Parameters.AddWithValue("p" + "billDt" , Strings.Format(DateTime.Parse(txtmsk_Date.Text) , "yyyy/MM/dd"));
                                else
                                {
                                    // Columns not handled above get a type default from the schema
                                    // DataType, by the same three-letter rules used for null
                                    // cells.
                                    string temp_switchexpr =Strings.Mid(Conversions.ToString(ROW[p]["DataType"]) , 1 , 3) .ToString().ToUpper();

                                    if (string.Compare(temp_switchexpr, "int".ToUpper(), false) == 0 ||
                                        string.Compare(temp_switchexpr, "dou".ToUpper(), false) == 0 ||
                                        string.Compare(temp_switchexpr, "tin".ToUpper(), false) == 0)
                                    {
                                        cmd.Parameters.AddWithValue( "p" + "" + ROW[p]["ColName"] , 0);
                                    }
                                    else if (
                                            string.Compare(temp_switchexpr, "var".ToUpper(),false ) == 0 ||
                                            string.Compare(temp_switchexpr, "cha".ToUpper() , false) == 0)
                                    {
                                        cmd.Parameters.AddWithValue( "p" + "" + ROW[p]["ColName"] , "");
                                    }
                                    else if (
                                            string.Compare(temp_switchexpr, "dat".ToUpper(), false) == 0)
                                    {
                                        cmd.Parameters.AddWithValue("p" + "" + ROW[p]["ColName"], Strings.Format(new DateTime(1979, 5, 26), "yyyy/MM/dd"));
                                    }
                                }
                            }

                            cmd.ExecuteNonQuery();
                            // Parameters are cleared after each row so the next row builds its own
                            // full set.
                            cmd.Parameters.Clear();
                        }
                    }
                }
                finally
                {
                    if (cmd != null)
                        ((IDisposable)cmd).Dispose();
                }
                // Reached only when every row was inserted without throwing.
                SaveBillTransactions = true;
            }
            catch (Exception exc)
            {
                ProjectData.SetProjectError(exc);
                Exception ex = exc;
                SaveBillTransactions = false;
                Exceptions(ex.Message, "SaveBillTransactions");
                ProjectData.ClearProjectError();
            }
            finally
            {
                ROW = null;
                TempStr = null;
                this.Cursor = Cursors.Default;
            }
            return SaveBillTransactions;
        }

        private bool SearchExistedTaka(int takatransid)
        {
            bool SearchExistedTaka ;
            if(Information.IsNothing(takatransid)) return false;     
            bool functionReturnValue = false;
            string[] TempStr = flx_Entry.Tag.ToString().Split('-');
            for (int i = 0; i <= TempStr.Length - 1; i++)
            {
                if (Conversions.ToDouble(TempStr[i]) == takatransid)
                {
                    functionReturnValue = true;
                    break;
                }
            }
            TempStr = null;
            SearchExistedTaka = functionReturnValue;
            return SearchExistedTaka;
        }

        /// <summary>
        /// Linear search of the list for takaid. ConditionalCompareObjectEqual compares boxed
        /// numbers by value, so an element holding 5.0 matches 5. Returns false for an empty list.
        /// </summary>
        bool SearchUpdatedTaka(ArrayList ptakaidAryLst , int takaid)
        {
            bool SearchUpdatedTaka = false;
            for (int i = 0; i <= ptakaidAryLst.Count - 1; i++)
            {
                 if(Operators.ConditionalCompareObjectEqual(ptakaidAryLst[i] , takaid ,false))
                {
                 SearchUpdatedTaka = true ;
                break;
                }
            }
            return SearchUpdatedTaka;
        }
    }
}
