using System;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace millin
{
    public partial class millinfrm : System.Windows.Forms.Form
    {
        private bool ValidateEntries()
        {
            bool functionReturnValue = true;
            try
            {
                txt_MainAc_Validating(txt_MainAc, null);
                txt_MainAc_Validating(txt_Account, null);
                txt_Bill_Validating(txt_Bill, null);
                txtmsk_Date_Validating(txtmsk_Date, null);
                txt_VucherNo_Validating(txt_VucherNo, null);
                if (ErrProvdr.GetError(txt_Account) != "")
                {
                    functionReturnValue = false;
                }
                else if (ErrProvdr.GetError(txt_Bill) != "")
                {
                    functionReturnValue = false;
                }
                else if (ErrProvdr.GetError(txtmsk_Date) != "")
                {
                    functionReturnValue = false;
                }
                else if (ErrProvdr.GetError(txt_VucherNo) != "")
                {
                    functionReturnValue = false;
                }
                else if (Conversion.Val(flx_ETotals[0, "Qty"]) == 0)
                {
                    functionReturnValue = false;
                }
                else if (Services.EntryExist("billmaster", "AcTrnasID=" + Conversion.Val(txt_Account.Tag) + " AND Bill='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_Bill.Text) + "' AND (MenuType not between 3200 and 3299) and TrnasID<>" + Conversion.Val(txt_Bill.Tag)) != 0)
                {
                    System.Windows.Forms.MessageBox.Show("Duplicate bill of this party !!", My.MyProject.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                    functionReturnValue = false;
                }
                else if (Services.EntryExist("billmaster", "MenuType=" + _mnuType + " and CoID=" + _CompanyID + " and VoucherNo=" + Conversion.Val(txt_VucherNo.Text) + " AND TrnasID<>" + Conversion.Val(txt_Bill.Tag)) != 0)
                {
                    System.Windows.Forms.MessageBox.Show("Duplicate voucher !!", My.MyProject.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                    functionReturnValue = false;
                }
                else
                {
                    functionReturnValue = true;
                }
            }
            catch (System.Exception ex)
            {
                ProjectData.SetProjectError(ex);
                functionReturnValue = false;
                Exceptions(ex.Message, "ValidateEntries");
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        private void btn_Save_Click(object sender, System.EventArgs e)
        {
            try
            {
                if (_ComnFunc.IsCompanyClosed(Services.GetConnectedDatabaseName, _CompanyID, conn))
                    return;
                if (_ComnFunc.IsVoucherLocked(Conversions.ToInteger(txt_Bill.Tag), conn, _CompanyID, _AcYear, true))
                    return;
                if (_ComnFunc.IsFixedVoucher(Conversions.ToInteger(txt_Bill.Tag), _mnuType, _CompanyID, conn))
                    return;
                Cursor = Cursors.WaitCursor;
                if (!ValidateEntries())
                {
                    System.Windows.Forms.MessageBox.Show("Invalid entries found. Check the entries, including Item details.", My.MyProject.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                    return;
                }

                if (Services.TDSConfirmation(Conversions.ToInteger(Math.Round(Conversion.Val(txt_Account.Tag))), flx_AddLess, conn) == System.Windows.Forms.DialogResult.No)
                    return;
                btn_Save.Enabled = false;
                btn_Close.Enabled = false;
                {
                    int rowI;
                    rowI = CheckALRates();
                    if (rowI > 0)
                    {
                        flx_AddLess.Row = rowI;
                        flx_AddLess.Col = flxALCols.RateAmount;
                        return;
                    }
                }

                if (SchemaDataTable is object)
                {
                    System.Data.DataSet SchemaDataSet;
                    SchemaDataSet = new System.Data.DataSet();
                    SchemaDataSet = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn);
                    SchemaDataTable = SchemaDataSet.Tables[0];
                }

                if (btn_Save.Text == "&Save [Ctrl+S]")
                {
                    using (var per = new GARRETRA.Users.Privileges())
                    {
                        if (!per.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Add, conn))
                        {
                            System.Windows.Forms.MessageBox.Show("You don't have any permission to Add New Mill Inward.", My.MyProject.Application.Info.Title + " - UM", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
                            return;
                        }
                    }

                    int billTransID;
                    billTransID = SaveInBillMaster(Conversions.ToInteger(txt_Account.Tag), Conversions.ToInteger(Tag));
                    if (billTransID > 0)
                    {
                        if (SaveBillTransactions(billTransID))
                        {
                            EditUpdate();
                            UpdateConsumeValues(billTransID);
                            if (SaveBillAddLessTransactions(billTransID))
                            {
                                if (SaveGARRETRABillTransactions(billTransID))
                                {
                                    if (SaveGARRETRAAddLessTransactions(billTransID))
                                    {
                                        SaveTakas(TAKAWISE_ENTRY, billTransID);
                                        _ComnFunc.UpdateTaxValuesInBillMaster(billTransID, conn, false);
                                        _ComnFunc.SplitGSTAmountForHSN(billTransID, flx_Entry, conn, "");
                                        _ComnFunc.WriteActionLog(MdiParent, _CompanyID, _UserID, billTransID, _mnuType, GARRETRA.Common.Enumerations.LogActions.ADD, conn, "");
                                        PrintCall(billTransID, true);
                                        RefreshAllData(EumRefresh.ItemList);
                                        RefreshExistedBills();
                                        btn_Previous.Enabled = true;
                                        Services.ReleaseVoucherReservation(Conversions.ToInteger(Tag), _DSerial);
                                        PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
                                    }
                                    else
                                    {
                                        System.Windows.Forms.MessageBox.Show("Could not save Bill Add/Less Data to Accounts.", My.MyProject.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                                        Close();
                                    }
                                }
                                else
                                {
                                    System.Windows.Forms.MessageBox.Show("Could not save Bill Data to Accounts.", My.MyProject.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                                    Close();
                                }
                            }
                            else
                            {
                                Exceptions("Could not save Bill Add/Less Transactions.", "SaveBillAddLessTransactions");
                                Close();
                            }
                        }
                        else
                        {
                            Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions");
                            Close();
                        }
                    }
                    else
                    {
                        Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster");
                        Close();
                    }
                }
                else
                {
                    using (var per = new GARRETRA.Users.Privileges())
                    {
                        if (!per.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Modify, conn))
                        {
                            System.Windows.Forms.MessageBox.Show("You don't have any permission to Edit Mill Inward.", My.MyProject.Application.Info.Title + " - UM", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
                            return;
                        }
                    }

                    if (UpdateBillMaster(Conversions.ToInteger(txt_Bill.Tag)))
                    {
                        // trying to delete existing one
                        Deldata(Conversions.ToInteger(txt_Bill.Tag));
                        if (SaveBillTransactions(Conversions.ToInteger(txt_Bill.Tag)))
                        {
                            EditUpdate();
                            UpdateConsumeValues(Conversions.ToInteger(txt_Bill.Tag));
                            if (SaveBillAddLessTransactions(Conversions.ToInteger(txt_Bill.Tag)))
                            {
                                if (SaveGARRETRABillTransactions(Conversions.ToInteger(txt_Bill.Tag)))
                                {
                                    if (SaveGARRETRAAddLessTransactions(Conversions.ToInteger(txt_Bill.Tag)))
                                    {
                                        SaveTakas(TAKAWISE_ENTRY, Conversions.ToInteger(txt_Bill.Tag));
                                        _ComnFunc.UpdateTaxValuesInBillMaster(Conversions.ToInteger(txt_Bill.Tag), conn, false);
                                        _ComnFunc.SplitGSTAmountForHSN(Conversions.ToInteger(txt_Bill.Tag), flx_Entry, conn, "");
                                        _ComnFunc.WriteActionLog(MdiParent, _CompanyID, _UserID, Conversions.ToInteger(txt_Bill.Tag), _mnuType, GARRETRA.Common.Enumerations.LogActions.UPDATE, conn, "");
                                        PrintCall(Conversions.ToInteger(txt_Bill.Tag), true);
                                        RefreshAllData(EumRefresh.ItemList);
                                        RefreshExistedBills();
                                        btn_Previous.Enabled = true;
                                        Services.ReleaseVoucherReservation(Conversions.ToInteger(Tag), _DSerial);
                                        int LastVchr;
                                        LastVchr = GetLastVoucher();
                                        if (LastVchr > 0)
                                        {
                                            txt_Bill.Tag = LastVchr;
                                            PrepareToLoadBill();
                                        }
                                        else
                                        {
                                            PrepareToNewBill(REPEAT_PARTY_ACCOUNT);
                                        }
                                    }
                                    else
                                    {
                                        System.Windows.Forms.MessageBox.Show("Could not save Bill Add/Less Data to Accounts.", My.MyProject.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                                        Close();
                                    }
                                }
                                else
                                {
                                    System.Windows.Forms.MessageBox.Show("Could not save Bill Data to Accounts.", My.MyProject.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                                    Close();
                                }
                            }
                            else
                            {
                                Exceptions("Could not update Bill Add/Less Transactions.", "SaveBillAddLessTransactions");
                                Close();
                            }
                        }
                        else
                        {
                            Exceptions("Could not update Bill Transactions.", "SaveBillTransactions");
                            Close();
                        }
                    }
                    else
                    {
                        Exceptions("Could not update Bill Master.", "UpdateBillMaster");
                        Close();
                    }
                } // END IF - SAVE OR UPDATE MODE
            }
            catch (System.Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exceptions(ex.Message, "Save/UpdateCLK");
                ProjectData.ClearProjectError();
            }
            finally
            {
                btn_Save.Enabled = true;
                btn_Close.Enabled = true;
                Cursor = Cursors.Default;
            }
        }

        private void PrintCall(int pbillid, bool saving)
        {
            System.Data.DataTable PrintDt;
            PrintDt = new System.Data.DataTable();
            bool NoFormatDefined;
            NoFormatDefined = false;
            int copies;
            copies = 0;
            string frmname;
            frmname = "";
            string Print_Default;
            Print_Default = "";
            try
            {
                if (pbillid > 0)
                {
                    using (var options = new GARRETRA.Options.GetOption(_CompanyID, _AcYear, conn, "defaultsas"))
                    {
                        Print_Default = options.TR_MIN_PRN_MODE.ToUpper();
                    }

                    if (Print_Default.CompareTo("WINDOWS") == 0)
                    {
                        Cursor = Cursors.WaitCursor;
                        using (var printDialog = new GARRETRA.Printing.printddialogfrm((GARRETRA.Common.Enumerations.PRINTMODEL)8))
                        {
                            printDialog.ShowMeNow(MdiParent, _mnuType, _CompanyID, _AcYear);
                            if (!printDialog.Cancelled)
                            {
                                {
                                    var preview = new GARRETRA.Printing.frmPreview(Services.GetDBPrefix);
                                    preview.BarCodeValue = "";
                                    preview.CompanyID = _CompanyID;
                                    preview.PrintPreview = printDialog.PrintPreview;
                                    preview.TransactionID = pbillid;
                                    preview.NetAmount = NET_AMOUNT;
                                    preview.ReportLayout = printDialog.ReportLayOut;
                                    preview.Copies = printDialog.Copies;
                                    preview.InvoiceCaption = "MILL INWARD CHALLAN";
                                    preview.PrinterName = printDialog.PrinterName;
                                    preview.ChallanNumbers = "0";
                                    if (preview.get_Print(MdiParent, (GARRETRA.Common.Enumerations.PRINTMODEL)8, (GARRETRA.Common.Enumerations.PRINTOPTION)(-1), conn, null, "", 0, 0, 0, false, "btrans"))
                                    {
                                    }
                                }
                            }

                            Cursor = Cursors.Default;
                        }
                    }
                    else if (Print_Default.CompareTo("VOUCHER") == 0)
                    {
                        Cursor = Cursors.WaitCursor;
                        using (var printDialog = new GARRETRA.Printing.printddialogfrm((GARRETRA.Common.Enumerations.PRINTMODEL)8))
                        {
                            printDialog.ShowMeNow(MdiParent, _mnuType, _CompanyID, _AcYear);
                            if (!printDialog.Cancelled)
                            {
                                {
                                    var preview = new GARRETRA.Printing.frmPreview(Services.GetDBPrefix);
                                    preview.BarCodeValue = "";
                                    preview.CompanyID = _CompanyID;
                                    preview.PrintPreview = printDialog.PrintPreview;
                                    preview.TransactionID = pbillid;
                                    preview.NetAmount = NET_AMOUNT;
                                    preview.ReportLayout = printDialog.ReportLayOut;
                                    preview.Copies = printDialog.Copies;
                                    preview.InvoiceCaption = "MILL INWARD CHALLAN";
                                    preview.PrinterName = printDialog.PrinterName;
                                    preview.ChallanNumbers = "0";
                                    if (preview.get_Print(MdiParent, (GARRETRA.Common.Enumerations.PRINTMODEL)8, (GARRETRA.Common.Enumerations.PRINTOPTION)(-1), conn, null, "", 0, 0, 0, false, "btrans", true))
                                    {
                                    }
                                }
                            }

                            Cursor = Cursors.Default;
                        }
                    }
                    else if (Print_Default.CompareTo("JOBWORK") == 0)
                    {
                        Cursor = Cursors.WaitCursor;
                        using (var printDialog = new GARRETRA.Printing.printddialogfrm((GARRETRA.Common.Enumerations.PRINTMODEL)91))
                        {
                            printDialog.ShowMeNow(MdiParent, _mnuType, _CompanyID, _AcYear);
                            if (!printDialog.Cancelled)
                            {
                                {
                                    var preview = new GARRETRA.Printing.frmPreview(Services.GetDBPrefix);
                                    preview.CompanyID = _CompanyID;
                                    preview.PrintPreview = printDialog.PrintPreview;
                                    preview.TransactionID = pbillid;
                                    preview.NetAmount = NET_AMOUNT;
                                    preview.ReportLayout = printDialog.ReportLayOut;
                                    preview.Copies = printDialog.Copies;
                                    preview.PrinterName = printDialog.PrinterName;
                                    preview.ChallanNumbers = "0";
                                    if (preview.get_Print(MdiParent, (GARRETRA.Common.Enumerations.PRINTMODEL)91, (GARRETRA.Common.Enumerations.PRINTOPTION)(-1), conn, null, "", 0, 0, 0, false, "btrans"))
                                    {
                                    }
                                }
                            }

                            Cursor = Cursors.Default;
                        }
                    }
                    else if (Print_Default.CompareTo("TAKALIST") == 0)
                    {
                        Cursor = Cursors.WaitCursor;
                        using (var printDialog = new GARRETRA.Printing.printddialogfrm((GARRETRA.Common.Enumerations.PRINTMODEL)91))
                        {
                            printDialog.ShowMeNow(MdiParent, _mnuType, _CompanyID, _AcYear);
                            if (!printDialog.Cancelled)
                            {
                                {
                                    var preview = new GARRETRA.Printing.frmPreview(Services.GetDBPrefix);
                                    preview.CompanyID = _CompanyID;
                                    preview.PrintPreview = printDialog.PrintPreview;
                                    preview.TransactionID = pbillid;
                                    preview.NetAmount = NET_AMOUNT;
                                    preview.ReportLayout = printDialog.ReportLayOut;
                                    preview.Copies = printDialog.Copies;
                                    preview.PrinterName = printDialog.PrinterName;
                                    preview.ChallanNumbers = "1";
                                    if (preview.get_Print(MdiParent, (GARRETRA.Common.Enumerations.PRINTMODEL)91, (GARRETRA.Common.Enumerations.PRINTOPTION)(-1), conn, null, "", 0, 0, 0, false, "btrans"))
                                    {
                                    }
                                }
                            }

                            Cursor = Cursors.Default;
                        }
                    }
                    else if (Print_Default.CompareTo("DOS") == 0)
                    {
                        // DOS
                        using (var settingsAdapter = new MySql.Data.MySqlClient.MySqlDataAdapter(" select * from settings where menu_descr = @menu_descr  and companyId  in ( @companyId, 0 ) ", conn))
                        {
                            settingsAdapter.SelectCommand.Parameters.AddWithValue("@menu_descr", _mnuName.ToString().ToUpper());
                            settingsAdapter.SelectCommand.Parameters.AddWithValue("@companyId", _CompanyID);
                            settingsAdapter.Fill(PrintDt);
                        }
                        if (PrintDt.Rows.Count > 0)
                        {
                            using (var objdialog = new PrintDialog.dialogfrm())
                            {
                                objdialog.ShowPrintDialog(MdiParent, _mnuType, _CompanyID, PrintDt);
                                copies = objdialog.GetCopies();
                                frmname = objdialog.GetFormat();
                                if (copies > 0)
                                {
                                    if (frmname.CompareTo("") != 0)
                                    {
                                        for (int i = 1, loopTo = copies; i <= loopTo; i++)
                                        {
                                            using (var sample = new PrintSample.PrintSamples(Services.GetConnectedDatabaseName))
                                            {
                                                sample.nTransid = pbillid;
                                                if (frmname.ToString().Split('(').Length > 1)
                                                    sample.ShowMe(frmname.ToString().Split('(')[1].Substring(0, frmname.ToString().Split('(')[1].Length - 1), frmname.ToString().Split('(')[0], "", 0, 1);
                                            }
                                        }
                                    }
                                    else
                                    {
                                        NoFormatDefined = true;
                                    }
                                }
                            }
                        }
                        else
                        {
                            NoFormatDefined = true;
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exceptions(ex.Message, "PrintCall");
                ProjectData.ClearProjectError();
            }
            finally
            {
                PrintDt.Dispose();
            }
        }

        private bool SaveBillAddLessTransactions(int NewBillMasterTransID)
        {
            bool functionReturnValue = false;
            try
            {
                Cursor = Cursors.WaitCursor;
                Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _CompanyID, conn, 0);
                using (var salAdLessCmd = new MySql.Data.MySqlClient.MySqlCommand("Insert_bill_add_less_trans", conn))
                {
                    salAdLessCmd.CommandTimeout = conn.ConnectionTimeout;
                    salAdLessCmd.CommandType = CommandType.StoredProcedure;
                    var loopTo = flx_AddLess.Rows.Count - 1;
                    for (int rowA = 1; rowA <= loopTo; rowA++)
                    {
                        if (Conversion.Val(flx_AddLess[rowA, flxALCols.TransID]) > 0)
                        {
                            salAdLessCmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn));
                            salAdLessCmd.Parameters.AddWithValue("pBillTransID", NewBillMasterTransID);
                            salAdLessCmd.Parameters.AddWithValue("pSrNo", flx_AddLess[rowA, flxALCols.SrNo]);
                            salAdLessCmd.Parameters.AddWithValue("pDescription", Strings.Mid(Conversions.ToString(flx_AddLess[rowA, flxALCols.Description]), 1, 35));
                            salAdLessCmd.Parameters.AddWithValue("pRateAmount", flx_AddLess[rowA, flxALCols.RateAmount]);
                            salAdLessCmd.Parameters.AddWithValue("pOnAmount", flx_AddLess[rowA, flxALCols.OnAmount]);
                            salAdLessCmd.Parameters.AddWithValue("pAmount", flx_AddLess[rowA, flxALCols.ALAmount]);
                            salAdLessCmd.Parameters.AddWithValue("pRemark", Information.IsDBNull(flx_AddLess[rowA, flxALCols.Remarks]) ? "" : Strings.Mid(Conversions.ToString(flx_AddLess[rowA, flxALCols.Remarks]), 1, 30));
                            salAdLessCmd.Parameters.AddWithValue("pOutPutAmount", flx_AddLess[rowA, flxALCols.OutPut]);
                            salAdLessCmd.Parameters.AddWithValue("pALTransID", flx_AddLess[rowA, flxALCols.TransID]);
                            salAdLessCmd.Parameters.AddWithValue("pACTransID", flx_AddLess[rowA, flxALCols.ACTransID]);
                            salAdLessCmd.Parameters.AddWithValue("pExpression", flx_AddLess[rowA, flxALCols.Expression]);
                            salAdLessCmd.Parameters.AddWithValue("pBehavior", flx_AddLess[rowA, flxALCols.Behavior]);
                            salAdLessCmd.Parameters.AddWithValue("pCalWithBill", flx_AddLess[rowA, flxALCols.CalWithBill]);
                            salAdLessCmd.Parameters.AddWithValue("pSourceValue", flx_AddLess[rowA, flxALCols.SourceVal]);
                            salAdLessCmd.Parameters.AddWithValue("pALOutPut", flx_AddLess[rowA, flxALCols.Kind]);
                            salAdLessCmd.Parameters.AddWithValue("pCompanyID", _CompanyID);
                            switch (flx_AddLess.GetCellCheck(rowA, flxALCols.PostInAC))
                            {
                                case C1.Win.C1FlexGrid.CheckEnum.Checked:
                                    {
                                        salAdLessCmd.Parameters.AddWithValue("pPostInAccount", "1");
                                        break;
                                    }

                                case C1.Win.C1FlexGrid.CheckEnum.Unchecked:
                                    {
                                        salAdLessCmd.Parameters.AddWithValue("pPostInAccount", "0");
                                        break;
                                    }

                                default:
                                    {
                                        salAdLessCmd.Parameters.AddWithValue("pPostInAccount", "-1");
                                        break;
                                    }
                            }

                            salAdLessCmd.Parameters.AddWithValue("pTTYPE", "BILL");
                            salAdLessCmd.Parameters.AddWithValue("precpay_id", Conversion.Val(flx_AddLess.GetDataDisplay(rowA, flxALCols.recpay_id)));
                            salAdLessCmd.ExecuteNonQuery();
                            salAdLessCmd.Parameters.Clear();
                        }
                    }
                }

                functionReturnValue = true;
            }
            catch (System.Exception ex)
            {
                ProjectData.SetProjectError(ex);
                functionReturnValue = false;
                Exceptions(ex.Message, "SaveBillAddLessTransactions");
                ProjectData.ClearProjectError();
            }
            finally
            {
                Cursor = Cursors.Default;
            }

            return functionReturnValue;
        }

        private bool SaveGARRETRABillTransactions(int mBillMasterID)
        {
            bool functionReturnValue = false;
            try
            {
                Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill, Conversions.ToString(mBillMasterID), _mnuType, _CompanyID, 0, 0, conn);
                if (MILL_WRITE_OFF_ENTRY)
                {
                    // leaving this only for mill
                    functionReturnValue = true;
                }
                else if (AC_POSTING.CompareTo("NO") == 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    // ASSIGN THE CLEARING VALUES
                    var billClearingDetails = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(';');
                    Cursor = Cursors.WaitCursor;
                    string narration;
                    if (Information.IsDBNull(flx_Misc_Defalt[5, 1]) || Information.IsNothing(flx_Misc_Defalt[5, 1]) || flx_Misc_Defalt[5, 1].ToString().Trim().Length == 0)
                    {
                        narration = "";
                    }
                    else
                    {
                        narration = Strings.Mid(flx_Misc_Defalt[5, 1].ToString(), 1, 30);
                    }

                    functionReturnValue = Services.SaveGARRETRATransaction(Conversions.ToInteger(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, Conversions.ToInteger(txt_Account.Tag), _mnuMasterAcID, _CompanyID, _mnuType, DateTime.Parse(txtmsk_Date.Text), ACTUAL_NET_AMOUNT, (int)Math.Round(Conversion.Val(flx_Misc_Defalt[3, 1])), "", new DateTime(1979, 5, 26), (int)Math.Round(GetTotalPcs()), GetTotalQty(), 0, narration, billClearingDetails[2], _UserID, billClearingDetails[1], DateTime.Parse(billClearingDetails[0]), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, false, conn, 0, false, 0, false, Conversions.ToDouble(Interaction.IIf(SINGLE_ACCOUNT_POSTING, NET_AMOUNT, 0)), "", "BILL", "", "", "0", default, false, 0);
                }
            }
            catch (System.Exception ex)
            {
                ProjectData.SetProjectError(ex);
                functionReturnValue = false;
                Exceptions(ex.Message, "SaveGARRETRABillTransactions");
                ProjectData.ClearProjectError();
            }
            finally
            {
                Cursor = Cursors.Default;
            }

            return functionReturnValue;
        }
    }
}
