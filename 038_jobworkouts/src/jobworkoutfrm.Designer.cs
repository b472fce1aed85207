using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using jobworkouts.My;

namespace jobworkouts
{
	public partial class jobworkoutfrm : Form
	{
		private void SelectAccount(TextBox senderTextBox)
		{
			try
			{
				if (flx_AccList.Rows.Count < 1)
					return;
				switch (senderTextBox.Name ?? "")
				{
					case "txt_MainAc":
					{
						// Account list / File.
						if (Operators.ConditionalCompareObjectEqual(Conversion.Val(txt_Account.Tag), flx_AccList[flx_AccList.Row, "TrnasID"], false))
						{
							MessageBox.Show("This Account already referred as Weaver Account.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
						}
						else
						{
							txt_MainAc.Tag = flx_AccList[flx_AccList.Row, "TrnasID"];
							txt_MainAc.Text = Conversions.ToString(flx_AccList[flx_AccList.Row, "Reference"]);
							if (!EditMode)
								// New Entry
								Text = "New Jobwork Outward Entry of " + txt_MainAc.Text + " [Voucher " + txt_VucherNo.Text + "]";
							else
								// Edit Mode
								Text = "Jobwork Outward Entry Edit of Voucher [" + txt_VucherNo.Text + "]";
							_mnuMasterAcID = Conversions.ToInteger(txt_MainAc.Tag);
							_mnuAccountName = txt_MainAc.Text;
							ShowAccountLister(false, false);
							txt_Account.Focus();
						}

						break;
					}

					case "txt_Account":
					{
						// Account list / File.
						if (Operators.ConditionalCompareObjectEqual(Conversion.Val(txt_MainAc.Tag), flx_AccList[flx_AccList.Row, "TrnasID"], false))
						{
							MessageBox.Show("This Account already referred as Mill.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
						}
						else
						{
							txt_Account.Tag = flx_AccList[flx_AccList.Row, "TrnasID"];
							txt_Account.Text = Conversions.ToString(flx_AccList[flx_AccList.Row, "Reference"]);
							flx_Misc_Defalt[4, 1] = "";
							txt_delivery.Text = Conversions.ToString(flx_AccList[flx_AccList.Row, "Reference"]);
							txt_delivery.Tag = flx_AccList[flx_AccList.Row, "TrnasID"];
							gpBx_Head_1.Tag = flx_AccList[flx_AccList.Row, "Code"];
							_TDSPercentage = Conversion.Val(flx_AccList[flx_AccList.Row, "TDS"]);
							_SDays = (int)Math.Round(Conversion.Val(flx_AccList[flx_AccList.Row, "AcSDays"]));
							if (ALLOW_DESPATCH_DETAILS)
							{
								flx_Misc[1, 7] = flx_AccList[flx_AccList.Row, "city"];
							}

							ShowAccountLister(false, false);
							SetAccountMiscInfo(Conversions.ToInteger(txt_Account.Tag));
						}

						break;
					}

					case "txt_delivery":
					{
						// Account list / File.
						if (Operators.ConditionalCompareObjectEqual(Conversion.Val(txt_MainAc.Tag), flx_AccList[flx_AccList.Row, "TrnasID"], false))
						{
							MessageBox.Show("This Account already referred as Mill.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
						}
						else
						{
							txt_delivery.Tag = flx_AccList[flx_AccList.Row, "TrnasID"];
							txt_delivery.Text = Conversions.ToString(flx_AccList[flx_AccList.Row, "Reference"]);
							ShowAccountLister(false, false);
						}

						break;
					}
				}
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "SelectAccount");
			}
		}

		private void txtmsk_Date_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Return & e.Control)
			{
				if (MCalendar.Visible)
				{
					MCalendar.SendToBack();
					MCalendar.Visible = false;
					NewLateBinding.LateCall(sender, null, "Focus", new object[] { }, null, null, null, true);
				}
				else
				{
					MCalendar.BringToFront();
					MCalendar.Visible = true;
					MCalendar.Focus();
				}
			}
			else if ((e.KeyCode == Keys.Up))
			{
				SendKeys.Send("+{TAB}");
			}
			else if (e.KeyCode == Keys.Return | e.KeyCode == Keys.Down)
			{
				SendKeys.Send("{TAB}");
			}
		}

		private void flx_Entry_Enter(object sender, EventArgs e)
		{
			try
			{
				if (flx_Entry.Rows.Count > 1)
					flx_Entry.Col = flx_Entry.Cols["desc1"].Index;
				else
				{
					flx_Entry.Rows.Add();
					flx_Entry.Col = flx_Entry.Cols["desc1"].Index;
				}
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message + "\r\nField PUR_VOUCHER not found in the collection.", "fE # GFO");
			}
		}

		private void flx_Entry_MouseDown(object sender, MouseEventArgs e)
		{
			if (e.Button == MouseButtons.Right)
			{
				SetContextMenu(true);
			}
		}

		private void flx_AddLess_BeforeEdit(object sender, RowColEventArgs e)
		{
			try
			{
				if (!(flx_AddLess.Rows.Count > 1))
					return;
				if (e.Row == 0)
					return;
				var rngAdd = flx_AddLess.GetCellRange(e.Row, e.Col);
				if (e.Col != flxALCols.Description)
				{
					if (rngAdd.StyleDisplay.BackColor == _bckColor)
						e.Cancel = true;
					else if (Operators.ConditionalCompareObjectEqual(flx_AddLess.Cols[flxALCols.TransID][e.Row], null, false))
						e.Cancel = true;
					else if (Operators.ConditionalCompareObjectEqual(flx_AddLess.Cols[flxALCols.TransID][e.Row], 0, false))
						e.Cancel = true;
					else if (Operators.CompareString(flx_AddLess[e.Row, flxALCols.Behavior].ToString().ToUpper(), "TDS".ToUpper(), false) == 0)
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
					else
					{
						e.Cancel = false;
					}
				}
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "fAddLess # BE");
			}
			finally
			{
			}
		}

		private void flx_AddLess_Enter(object sender, EventArgs e)
		{
			try
			{
				if (flx_AddLess.Rows.Count > 1)
					flx_AddLess.Col = flxALCols.Description;
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "fAL # GFO");
			}
		}

		private void flx_AddLess_KeyDown(object sender, KeyEventArgs e)
		{
			try
			{
				if (!(flx_AddLess.Rows.Count > 1))
					return;
				switch (e.KeyCode)
				{
					case Keys.Return:
					{
						{
							var addLessGrid = flx_AddLess;
							if (addLessGrid.Col == flxALCols.PostInAC)
								addLessGrid.Col = addLessGrid.Col + 1;
							else if (addLessGrid.Col == flxALCols.OutPut)
								addLessGrid.Col = addLessGrid.Col + 1;
							else if (addLessGrid.Col == flxALCols.OnAmount)
								addLessGrid.Col = addLessGrid.Col + 1;
							else if (addLessGrid.Cols[addLessGrid.Col].StyleDisplay.BackColor == _bckColor)
								// Not Editable Cell
								if (!(addLessGrid.Col + 1 > addLessGrid.Cols.Count - 1))
								{
									addLessGrid.Col = addLessGrid.Col + 1;
								}
								else if (addLessGrid.Row < addLessGrid.Rows.Count - 1)
								{
									addLessGrid.Row = addLessGrid.Row + 1;
									addLessGrid.Col = 1;
								}
								else
								{
									addLessGrid.Rows.Add();
									addLessGrid.Row = addLessGrid.Rows.Count - 1;
									addLessGrid.Col = 1;
								}
						}

						break;
					}

					case Keys.Escape:
					{
						if (flx_AddLess.Col == flxALCols.Description)
						{
							if (Operators.ConditionalCompareObjectEqual(flx_AddLess[flx_AddLess.Row, flxALCols.Description], "", false))
							{
                                flx_Misc_Defalt.Focus();
                                flx_Misc_Defalt.Col = 1;
							}
						}

						break;
					}

					case Keys.Apps:
					{
						SetContextMenu(false);
						break;
					}

					default:
					{
						if (e.KeyCode == (e.Shift ? Keys.Insert : Keys.None))
						{
							InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row);
						}
						else if (e.KeyCode == (e.Shift ? Keys.Delete : Keys.None))
						{
							RemoveSelectedRows(flx_AddLess);
						}

						break;
					}
				}
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "fAddLess # KDn");
			}
			finally
			{
			}
		}

		private void flx_AddLess_MouseDown(object sender, MouseEventArgs e)
		{
			if (e.Button == MouseButtons.Right)
			{
				SetContextMenu(false);
			}
		}

		private void flx_AddLess_AfterEdit(object sender, RowColEventArgs e)
		{
			try
			{
				if (!(flx_AddLess.Rows.Count > 1))
					return;
				if (e.Row == 0)
					return;
				if (e.Col == flxALCols.PostInAC) // Post in A/C
					CalculateNETAmount(false);
				else if (e.Col == flxALCols.Description) // Description
				{
					if (Conversions.ToBoolean(Operators.AndObject(Operators.CompareObjectNotEqual(flx_AddLess[e.Row, e.Col], "", false), !Information.IsNothing(flx_AddLess[e.Row, e.Col]))))
					{
						SearchAddLessDescription(Conversions.ToString(flx_AddLess[e.Row, flxALCols.Description]), e.Row);
						if (!CalculateNETAmount(false))
						{
							flx_AddLess.Col = flxALCols.Description;
							return;
						}
					}
					else
					{
						Interaction.MsgBox("Invalid Add/Less Description.  Refer from listed Descriptions only.", MsgBoxStyle.Critical, MyProject.Application.Info.Title);
						flx_AddLess.Col = flxALCols.Description;
						return;
					}
				}
				else if (e.Col == flxALCols.RateAmount) // Rate/Amount
				{
					if (Operators.ConditionalCompareObjectLessEqual(flx_AddLess[e.Row, e.Col], 0, false))
					{
						Interaction.MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, MyProject.Application.Info.Title);
						flx_AddLess.Col = e.Col;
						return;
					}
					else if (Operators.CompareString(flx_AddLess[e.Row, flxALCols.Kind].ToString().ToUpper(), "Percentage".ToUpper(), false) == 0)
					{
						if (Operators.ConditionalCompareObjectGreater(flx_AddLess[e.Row, e.Col], 100, false))
						{
							flx_AddLess[e.Row, e.Col] = 0;
							Interaction.MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, MyProject.Application.Info.Title);
							flx_AddLess.Col = e.Col;
							return;
						}
						else if (!CalculateNETAmount(false))
						{
							flx_AddLess.Col = flxALCols.Description;
							return;
						}
					}
					else if (!CalculateNETAmount(false))
					{
						flx_AddLess.Col = flxALCols.Description;
						return;
					}
				}
				else if (e.Col == flxALCols.OnAmount)
				{
					if (!CalculateNETAmount(false))
					{
						flx_AddLess.Col = flxALCols.Description;
						return;
					}
				}

				if (e.Col < flx_AddLess.Cols.Count - 1)
				{
					if (flx_AddLess.Cols[e.Col + 1].Visible)
					{
						flx_AddLess.Col = e.Col + 1;
					}
					else if (e.Row < flx_AddLess.Rows.Count - 1)
					{
						flx_AddLess.Row = e.Row + 1;
						flx_AddLess.Col = 1;
					}
					else if (ValidateRow(flx_AddLess))
					{
						flx_AddLess.Rows.Add();
						flx_AddLess.Row = flx_AddLess.Rows.Count - 1;
						flx_AddLess.Col = 1;
					}
				}
				else if (e.Row < flx_AddLess.Rows.Count - 1)
				{
					flx_AddLess.Row = e.Row + 1;
					flx_AddLess.Col = 1;
				}
				else if (ValidateRow(flx_AddLess))
				{
					flx_AddLess.Rows.Add();
					flx_AddLess.Row = flx_AddLess.Rows.Count - 1;
					flx_AddLess.Col = 1;
				}
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "fAddLess # AE");
			}
			finally
			{
				SetGrdSrNos(flx_AddLess);
			}
		}

		private void flx_Misc_AfterEdit(object sender, RowColEventArgs e)
		{
			try
			{
				var miscGrid = flx_Misc;
				switch (e.Col)
				{
					case 1:
					{
						miscGrid.Col = 3;
						break;
					}

					case 3:
					{
						// LR Date
						if (e.Row == 0)
						{
							if (DateTime.Compare(DateTime.Parse(miscGrid[e.Row, e.Col].ToString()), DateTime.Parse(txtmsk_Date.Text)) < 0 | DateTime.Compare(DateTime.Parse(miscGrid[e.Row, e.Col].ToString()), MCalendar.MaxDate) > 0)
							{
								Interaction.MsgBox("Invalid LR Date." + "\r\n" + "Check the Bill date or Ending date of this Accounting Period.", MsgBoxStyle.Critical, MyProject.Application.Info.Title);
								miscGrid[e.Row, e.Col] = txtmsk_Date.Text;
								miscGrid.Col = 5;
							}
							else
							{
								miscGrid.Col = 5;
							}
						}
						else
						{
							miscGrid.Col = 5;
						}

						break;
					}

					case 5:
                        {
                            miscGrid.Col = 7;
                            break;
                        }

					case 7:
					{
						if (e.Row < miscGrid.Rows.Count - 1)
						{
							miscGrid.Row = e.Row + 1;
							miscGrid.Col = 1;
						}
						else
						{
							btn_Save.Focus();
						}

						break;
					}
				}
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "f_MiscGrd # AE");
			}
		}

		private void flx_Misc_BeforeEdit(object sender, RowColEventArgs e)
		{
			try
			{
				var miscGrid = flx_Misc;
				if (miscGrid.Cols[e.Col].StyleDisplay.BackColor == _bckColor)
				{
					e.Cancel = true;
				}
				else
				{
					e.Cancel = false;
				}
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "f_MiscGrd # BE");
			}
		}

		private void flx_Misc_KeyDown(object sender, KeyEventArgs e)
		{
			try
			{
				this.Cursor = Cursors.WaitCursor;
				if (e.KeyCode == Keys.Delete)
				{
					{
						var miscGrid = flx_Misc;
						if (miscGrid.Row == 0 & miscGrid.Col == 3)
						{
							// LR Date (Don't allow to delete)
							MessageBox.Show("LR Date can not be removed.", MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
						}
						else
						{
							miscGrid[miscGrid.Row, miscGrid.Col] = "";
						}
					}
				}
				else if (e.KeyCode == Keys.Escape)
				{
					btn_Save.Focus();
				}

			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "fMisc_KDn # F2 Force");
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		private bool RefreshAllData(EumRefresh Refreshing)
		{
			bool RefreshAllDataRet = default;
			try
			{
				switch (Refreshing)
				{
					case EumRefresh.All: // All
					{
						RefreshAccountList();
						RefreshItemList();
						LoadAddLessDescriptionsToGrd();
						LoadHasteToGrd();
						LoadTransporterToGrd();
						LoadBrokerToGrd();
						break;
					}

					case EumRefresh.Transporter: // Transporter
					{
						LoadTransporterToGrd();
						break;
					}

					case EumRefresh.Broker: // Broker
					{
						LoadBrokerToGrd();
						break;
					}

					case EumRefresh.Haste: // Haste
					{
						LoadHasteToGrd();
						break;
					}

					case EumRefresh.AccountList: // Account List
					{
						RefreshAccountList();
						break;
					}

					case EumRefresh.ItemList: // Item List
					{
						RefreshItemList();
						break;
					}

					case EumRefresh.EntryType: // Entry Type
					{
						LoadAddLessDescriptionsToGrd();
						break;
					}
				}

				RefreshAllDataRet = true;
			}
			catch (Exception ex)
			{
				Exceptions(ex.Message, "RefreshData");
			}

			finally
			{
			}

			return RefreshAllDataRet;
		}
	}
}
