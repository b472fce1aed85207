#pragma warning disable CS1591
namespace packingslip
{
	public partial class packingslipfrm : System.Windows.Forms.Form
	{
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(packingslipfrm));
			this.btn_Print = new System.Windows.Forms.Button();
			this.btn_Save = new System.Windows.Forms.Button();
			this.btn_Close = new System.Windows.Forms.Button();
			this.pnl_ALGrd = new System.Windows.Forms.Panel();
			this.flx_AddLess = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.cntxtAddLessmnu = new System.Windows.Forms.ContextMenuStrip();
			this.mitm_InsertLast = new System.Windows.Forms.ToolStripMenuItem();
			this.mitm_Inserthere = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
			this.mitm_Removerow = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripMenuItem3 = new System.Windows.Forms.ToolStripSeparator();
			this.RecalculateWithDefaultvaluesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripMenuItem4 = new System.Windows.Forms.ToolStripSeparator();
			this.RefreshALDescriptionListToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.pnl_ALTotl = new System.Windows.Forms.Panel();
			this.flx_AlTotal = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.Panel2 = new System.Windows.Forms.Panel();
			this.flx_Entry = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.cntxtMnuSrp = new System.Windows.Forms.ContextMenuStrip();
			this.InsertRowAtLastToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.InsertRowAthereToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
			this.RemoveCurrentRowToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ClearCurrentCellDataToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripMenuItem2 = new System.Windows.Forms.ToolStripSeparator();
			this.CopyRowToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.PasteRowToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.ToolStripMenuItem5 = new System.Windows.Forms.ToolStripSeparator();
			this.pnl_flxTotal = new System.Windows.Forms.Panel();
			this.flx_ETotals = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.gpBx_Head_1 = new System.Windows.Forms.GroupBox();
			this.cmb_co = new System.Windows.Forms.ComboBox();
			this.lbl_co = new System.Windows.Forms.Label();
			this.cmb_team = new System.Windows.Forms.ComboBox();
			this.lbl_team = new System.Windows.Forms.Label();
			this.lnklbl_msg = new System.Windows.Forms.LinkLabel();
			this.txt_MainAc = new System.Windows.Forms.TextBox();
			this.lbl_PurcseAc = new System.Windows.Forms.Label();
			this.txt_VucherNo = new System.Windows.Forms.TextBox();
			this.txtmsk_Date = new System.Windows.Forms.MaskedTextBox();
			this.lbl_Date = new System.Windows.Forms.Label();
			this.txt_Bill = new System.Windows.Forms.TextBox();
			this.txt_Account = new System.Windows.Forms.TextBox();
			this.lbl_Voucher = new System.Windows.Forms.Label();
			this.lbl_BillNo = new System.Windows.Forms.Label();
			this.lbl_AcName = new System.Windows.Forms.Label();
			this.btn_Refresh = new System.Windows.Forms.Button();
			this.pnl_MainProcess = new System.Windows.Forms.Panel();
			this.lbl_ProText = new System.Windows.Forms.Label();
			this.PictureBox2 = new System.Windows.Forms.PictureBox();
			this.ErrProvdr = new System.Windows.Forms.ErrorProvider();
			this.hlpProvdr = new System.Windows.Forms.HelpProvider();
			this.flx_ItemList = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.flx_Misc_Defalt = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.flx_Misc = new C1.Win.C1FlexGrid.C1FlexGrid();
			this.MCalendar = new System.Windows.Forms.MonthCalendar();
			this.pnl_ItemList = new System.Windows.Forms.Panel();
			this.txt_GrdEditor = new System.Windows.Forms.TextBox();
			this.btn_Previous = new System.Windows.Forms.Button();
			this.btn_Next = new System.Windows.Forms.Button();
			this.gpBx_Entry = new System.Windows.Forms.Panel();
			this.gpBx_AddLess = new System.Windows.Forms.Panel();
			this.lbl_NetAmount = new System.Windows.Forms.Label();
			this.gbBx_Misc = new System.Windows.Forms.Panel();
			this.pnl_flxMic = new System.Windows.Forms.Panel();
			this.txt_delivery = new System.Windows.Forms.TextBox();
			this.pnl_acinfo = new System.Windows.Forms.Panel();
			this.lbl_phone = new System.Windows.Forms.Label();
			this.Label11 = new System.Windows.Forms.Label();
			this.lbl_trans = new System.Windows.Forms.Label();
			this.Label9 = new System.Windows.Forms.Label();
			this.lbl_tin = new System.Windows.Forms.Label();
			this.Label6 = new System.Windows.Forms.Label();
			this.lbl_pan = new System.Windows.Forms.Label();
			this.Label4 = new System.Windows.Forms.Label();
			this.LBL_BROKER = new System.Windows.Forms.Label();
			this.Label7 = new System.Windows.Forms.Label();
			this.LBL_CODE = new System.Windows.Forms.Label();
			this.Label5 = new System.Windows.Forms.Label();
			this.LBL_ADDRESS = new System.Windows.Forms.Label();
			this.Label3 = new System.Windows.Forms.Label();
			this.lbl_party = new System.Windows.Forms.Label();
			this.Label8 = new System.Windows.Forms.Label();
			this.pnl_ALGrd.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.flx_AddLess).BeginInit();
			this.cntxtAddLessmnu.SuspendLayout();
			this.pnl_ALTotl.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.flx_AlTotal).BeginInit();
			this.Panel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.flx_Entry).BeginInit();
			this.cntxtMnuSrp.SuspendLayout();
			this.pnl_flxTotal.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.flx_ETotals).BeginInit();
			this.gpBx_Head_1.SuspendLayout();
			this.pnl_MainProcess.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.PictureBox2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.ErrProvdr).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.flx_ItemList).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.flx_Misc_Defalt).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.flx_Misc).BeginInit();
			this.pnl_ItemList.SuspendLayout();
			this.gpBx_Entry.SuspendLayout();
			this.gpBx_AddLess.SuspendLayout();
			this.gbBx_Misc.SuspendLayout();
			this.pnl_flxMic.SuspendLayout();
			this.pnl_acinfo.SuspendLayout();
			this.SuspendLayout();
			//
			//btn_Print
			//
			this.btn_Print.Location = new System.Drawing.Point(635, 496);
			this.btn_Print.Name = "btn_Print";
			this.btn_Print.Size = new System.Drawing.Size(88, 28);
			this.btn_Print.TabIndex = 6;
			this.btn_Print.Text = "&Print [Ctrl+P]";
			this.btn_Print.UseVisualStyleBackColor = true;
			//
			//btn_Save
			//
			this.btn_Save.Location = new System.Drawing.Point(729, 498);
			this.btn_Save.Name = "btn_Save";
			this.btn_Save.Size = new System.Drawing.Size(103, 28);
			this.btn_Save.TabIndex = 5;
			this.btn_Save.Text = "&Save [Ctrl+S]";
			this.btn_Save.UseVisualStyleBackColor = true;
			//
			//btn_Close
			//
			this.hlpProvdr.SetHelpNavigator(this.btn_Close, System.Windows.Forms.HelpNavigator.Topic);
			this.hlpProvdr.SetHelpString(this.btn_Close, "Press Ctrl+Q to Close");
			this.btn_Close.Location = new System.Drawing.Point(844, 498);
			this.btn_Close.Name = "btn_Close";
			this.hlpProvdr.SetShowHelp(this.btn_Close, true);
			this.btn_Close.Size = new System.Drawing.Size(88, 28);
			this.btn_Close.TabIndex = 10;
			this.btn_Close.Text = "&Close [F9]";
			this.btn_Close.UseVisualStyleBackColor = true;
			//
			//pnl_ALGrd
			//
			this.pnl_ALGrd.Controls.Add(this.flx_AddLess);
			this.pnl_ALGrd.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnl_ALGrd.Location = new System.Drawing.Point(0, 0);
			this.pnl_ALGrd.Name = "pnl_ALGrd";
			this.pnl_ALGrd.Size = new System.Drawing.Size(200, 73);
			this.pnl_ALGrd.TabIndex = 16;
			//
			//flx_AddLess
			//
			this.flx_AddLess.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
			this.flx_AddLess.ColumnInfo = "10,1,0,0,0,100,Columns:";
			this.flx_AddLess.ContextMenuStrip = this.cntxtAddLessmnu;
			this.flx_AddLess.Dock = System.Windows.Forms.DockStyle.Fill;
			this.flx_AddLess.Font = new System.Drawing.Font("Tahoma", 8.25f);
			this.hlpProvdr.SetHelpNavigator(this.flx_AddLess, System.Windows.Forms.HelpNavigator.Topic);
			this.flx_AddLess.Location = new System.Drawing.Point(0, 0);
			this.flx_AddLess.Name = "flx_AddLess";
			this.flx_AddLess.Rows.DefaultSize = 20;
			this.hlpProvdr.SetShowHelp(this.flx_AddLess, true);
			this.flx_AddLess.Size = new System.Drawing.Size(200, 73);
			this.flx_AddLess.StyleInfo = resources.GetString("flx_AddLess.StyleInfo");
			this.flx_AddLess.TabIndex = 0;
			//
			//cntxtAddLessmnu
			//
			this.cntxtAddLessmnu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
				this.mitm_InsertLast,
				this.mitm_Inserthere,
				this.ToolStripSeparator1,
				this.mitm_Removerow,
				this.ToolStripMenuItem3,
				this.RecalculateWithDefaultvaluesToolStripMenuItem,
				this.ToolStripMenuItem4,
				this.RefreshALDescriptionListToolStripMenuItem
			});
			this.cntxtAddLessmnu.Name = "cntxtMnuSrp";
			this.cntxtAddLessmnu.Size = new System.Drawing.Size(259, 132);
			//
			//mitm_InsertLast
			//
			this.mitm_InsertLast.Image = global::packingslip.My.Resources.Resources.table_align_columns_16x16;
			this.mitm_InsertLast.Name = "mitm_InsertLast";
			this.mitm_InsertLast.ShortcutKeyDisplayString = "";
			this.mitm_InsertLast.ShortcutKeys = System.Windows.Forms.Keys.Insert;
			this.mitm_InsertLast.Size = new System.Drawing.Size(258, 22);
			this.mitm_InsertLast.Text = "Insert Row at &Last";
			this.mitm_InsertLast.ToolTipText = "Inserts a new Row as last row";
			//
			//mitm_Inserthere
			//
			this.mitm_Inserthere.Image = global::packingslip.My.Resources.Resources.table_align_rows_16x16;
			this.mitm_Inserthere.Name = "mitm_Inserthere";
			this.mitm_Inserthere.ShortcutKeys = System.Windows.Forms.Keys.LButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Space | System.Windows.Forms.Keys.Shift;
			this.mitm_Inserthere.Size = new System.Drawing.Size(258, 22);
			this.mitm_Inserthere.Text = "Insert Row at &here";
			this.mitm_Inserthere.ToolTipText = "Inserts a new Row at Current Position";
			//
			//ToolStripSeparator1
			//
			this.ToolStripSeparator1.Name = "ToolStripSeparator1";
			this.ToolStripSeparator1.Size = new System.Drawing.Size(255, 6);
			//
			//mitm_Removerow
			//
			this.mitm_Removerow.Image = global::packingslip.My.Resources.Resources.delete_16x16;
			this.mitm_Removerow.Name = "mitm_Removerow";
			this.mitm_Removerow.ShortcutKeyDisplayString = "";
			this.mitm_Removerow.ShortcutKeys = System.Windows.Forms.Keys.RButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Space | System.Windows.Forms.Keys.Shift;
			this.mitm_Removerow.Size = new System.Drawing.Size(258, 22);
			this.mitm_Removerow.Text = "&Remove selected Row(s)";
			this.mitm_Removerow.ToolTipText = "Removes selected Row(s)";
			//
			//ToolStripMenuItem3
			//
			this.ToolStripMenuItem3.Name = "ToolStripMenuItem3";
			this.ToolStripMenuItem3.Size = new System.Drawing.Size(255, 6);
			//
			//RecalculateWithDefaultvaluesToolStripMenuItem
			//
			this.RecalculateWithDefaultvaluesToolStripMenuItem.Image = global::packingslip.My.Resources.Resources.support1__edit__16x16;
			this.RecalculateWithDefaultvaluesToolStripMenuItem.Name = "RecalculateWithDefaultvaluesToolStripMenuItem";
			this.RecalculateWithDefaultvaluesToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
			this.RecalculateWithDefaultvaluesToolStripMenuItem.Text = "Re-calculate with default &values";
			this.RecalculateWithDefaultvaluesToolStripMenuItem.ToolTipText = "Recalculate Add/Less values with default";
			//
			//ToolStripMenuItem4
			//
			this.ToolStripMenuItem4.Name = "ToolStripMenuItem4";
			this.ToolStripMenuItem4.Size = new System.Drawing.Size(255, 6);
			//
			//RefreshALDescriptionListToolStripMenuItem
			//
			this.RefreshALDescriptionListToolStripMenuItem.Image = global::packingslip.My.Resources.Resources.refresh_16x16;
			this.RefreshALDescriptionListToolStripMenuItem.Name = "RefreshALDescriptionListToolStripMenuItem";
			this.RefreshALDescriptionListToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5;
			this.RefreshALDescriptionListToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
			this.RefreshALDescriptionListToolStripMenuItem.Text = "Re&fresh AL Description List";
			this.RefreshALDescriptionListToolStripMenuItem.ToolTipText = "Refreshes Add/Less Description Lister";
			//
			//pnl_ALTotl
			//
			this.pnl_ALTotl.BackColor = System.Drawing.SystemColors.Control;
			this.pnl_ALTotl.Controls.Add(this.flx_AlTotal);
			this.pnl_ALTotl.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.pnl_ALTotl.Location = new System.Drawing.Point(0, 79);
			this.pnl_ALTotl.Name = "pnl_ALTotl";
			this.pnl_ALTotl.Size = new System.Drawing.Size(200, 21);
			this.pnl_ALTotl.TabIndex = 1;
			//
			//flx_AlTotal
			//
			this.flx_AlTotal.ColumnInfo = "10,1,0,0,0,100,Columns:7{Width:134;}\t";
			this.flx_AlTotal.Dock = System.Windows.Forms.DockStyle.Fill;
			this.flx_AlTotal.Enabled = false;
			this.flx_AlTotal.Font = new System.Drawing.Font("Tahoma", 8.25f);
			this.hlpProvdr.SetHelpString(this.flx_AlTotal, "");
			this.flx_AlTotal.Location = new System.Drawing.Point(0, 0);
			this.flx_AlTotal.Name = "flx_AlTotal";
			this.flx_AlTotal.Rows.DefaultSize = 20;
			this.hlpProvdr.SetShowHelp(this.flx_AlTotal, true);
			this.flx_AlTotal.Size = new System.Drawing.Size(200, 21);
			this.flx_AlTotal.StyleInfo = resources.GetString("flx_AlTotal.StyleInfo");
			this.flx_AlTotal.TabIndex = 1;
			this.flx_AlTotal.TabStop = false;
			//
			//Panel2
			//
			this.Panel2.Controls.Add(this.flx_Entry);
			this.Panel2.Dock = System.Windows.Forms.DockStyle.Top;
			this.Panel2.Location = new System.Drawing.Point(0, 0);
			this.Panel2.Name = "Panel2";
			this.Panel2.Size = new System.Drawing.Size(711, 178);
			this.Panel2.TabIndex = 6;
			//
			//flx_Entry
			//
			this.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
			this.flx_Entry.ColumnInfo = "10,1,0,0,0,100,Columns:";
			this.flx_Entry.ContextMenuStrip = this.cntxtMnuSrp;
			this.flx_Entry.Dock = System.Windows.Forms.DockStyle.Fill;
			this.flx_Entry.Font = new System.Drawing.Font("Tahoma", 8.25f);
			this.hlpProvdr.SetHelpNavigator(this.flx_Entry, System.Windows.Forms.HelpNavigator.Topic);
			this.flx_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None;
			this.flx_Entry.Location = new System.Drawing.Point(0, 0);
			this.flx_Entry.Name = "flx_Entry";
			this.flx_Entry.Rows.DefaultSize = 20;
			this.flx_Entry.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ScrollByRowColumn;
			this.hlpProvdr.SetShowHelp(this.flx_Entry, true);
			this.flx_Entry.Size = new System.Drawing.Size(711, 178);
			this.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo");
			this.flx_Entry.TabIndex = 0;
			//
			//cntxtMnuSrp
			//
			this.cntxtMnuSrp.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
				this.InsertRowAtLastToolStripMenuItem,
				this.InsertRowAthereToolStripMenuItem,
				this.ToolStripMenuItem1,
				this.RemoveCurrentRowToolStripMenuItem,
				this.ClearCurrentCellDataToolStripMenuItem,
				this.ToolStripMenuItem2,
				this.CopyRowToolStripMenuItem,
				this.PasteRowToolStripMenuItem,
				this.ToolStripMenuItem5
			});
			this.cntxtMnuSrp.Name = "cntxtMnuSrp";
			this.cntxtMnuSrp.Size = new System.Drawing.Size(259, 154);
			//
			//InsertRowAtLastToolStripMenuItem
			//
			this.InsertRowAtLastToolStripMenuItem.Image = global::packingslip.My.Resources.Resources.table_align_columns_16x16;
			this.InsertRowAtLastToolStripMenuItem.Name = "InsertRowAtLastToolStripMenuItem";
			this.InsertRowAtLastToolStripMenuItem.ShortcutKeyDisplayString = "";
			this.InsertRowAtLastToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Insert;
			this.InsertRowAtLastToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
			this.InsertRowAtLastToolStripMenuItem.Text = "Insert Row at &Last";
			this.InsertRowAtLastToolStripMenuItem.ToolTipText = "Inserts a new Row as last row";
			//
			//InsertRowAthereToolStripMenuItem
			//
			this.InsertRowAthereToolStripMenuItem.Image = global::packingslip.My.Resources.Resources.table_align_rows_16x16;
			this.InsertRowAthereToolStripMenuItem.Name = "InsertRowAthereToolStripMenuItem";
			this.InsertRowAthereToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.LButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Space | System.Windows.Forms.Keys.Shift;
			this.InsertRowAthereToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
			this.InsertRowAthereToolStripMenuItem.Text = "Insert Row at &here";
			this.InsertRowAthereToolStripMenuItem.ToolTipText = "Inserts a new Row at Current Position";
			//
			//ToolStripMenuItem1
			//
			this.ToolStripMenuItem1.Name = "ToolStripMenuItem1";
			this.ToolStripMenuItem1.Size = new System.Drawing.Size(255, 6);
			//
			//RemoveCurrentRowToolStripMenuItem
			//
			this.RemoveCurrentRowToolStripMenuItem.Image = global::packingslip.My.Resources.Resources.delete_16x16;
			this.RemoveCurrentRowToolStripMenuItem.Name = "RemoveCurrentRowToolStripMenuItem";
			this.RemoveCurrentRowToolStripMenuItem.ShortcutKeyDisplayString = "";
			this.RemoveCurrentRowToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.RButton | System.Windows.Forms.Keys.MButton | System.Windows.Forms.Keys.Back | System.Windows.Forms.Keys.Space | System.Windows.Forms.Keys.Shift;
			this.RemoveCurrentRowToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
			this.RemoveCurrentRowToolStripMenuItem.Text = "&Remove selected Row(s)";
			this.RemoveCurrentRowToolStripMenuItem.ToolTipText = "Removes selected Row(s)";
			//
			//ClearCurrentCellDataToolStripMenuItem
			//
			this.ClearCurrentCellDataToolStripMenuItem.Image = global::packingslip.My.Resources.Resources.table_merge_cells_16x161;
			this.ClearCurrentCellDataToolStripMenuItem.Name = "ClearCurrentCellDataToolStripMenuItem";
			this.ClearCurrentCellDataToolStripMenuItem.ShortcutKeyDisplayString = "";
			this.ClearCurrentCellDataToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
			this.ClearCurrentCellDataToolStripMenuItem.Text = "Clear Current Cell &Data";
			this.ClearCurrentCellDataToolStripMenuItem.ToolTipText = "Clears current selected Cell Data";
			//
			//ToolStripMenuItem2
			//
			this.ToolStripMenuItem2.Name = "ToolStripMenuItem2";
			this.ToolStripMenuItem2.Size = new System.Drawing.Size(255, 6);
			//
			//CopyRowToolStripMenuItem
			//
			this.CopyRowToolStripMenuItem.Image = global::packingslip.My.Resources.Resources.comment1__edit__16x161;
			this.CopyRowToolStripMenuItem.Name = "CopyRowToolStripMenuItem";
			this.CopyRowToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.T | System.Windows.Forms.Keys.Control;
			this.CopyRowToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
			this.CopyRowToolStripMenuItem.Text = "&Copy Row";
			this.CopyRowToolStripMenuItem.ToolTipText = "Copies selected Row data";
			//
			//PasteRowToolStripMenuItem
			//
			this.PasteRowToolStripMenuItem.Image = global::packingslip.My.Resources.Resources.comment1__add__16x16;
			this.PasteRowToolStripMenuItem.Name = "PasteRowToolStripMenuItem";
			this.PasteRowToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.V | System.Windows.Forms.Keys.Control;
			this.PasteRowToolStripMenuItem.Size = new System.Drawing.Size(258, 22);
			this.PasteRowToolStripMenuItem.Text = "&Paste Row";
			this.PasteRowToolStripMenuItem.ToolTipText = "Pastes a copied Row data";
			//
			//ToolStripMenuItem5
			//
			this.ToolStripMenuItem5.Name = "ToolStripMenuItem5";
			this.ToolStripMenuItem5.Size = new System.Drawing.Size(255, 6);
			//
			//pnl_flxTotal
			//
			this.pnl_flxTotal.Controls.Add(this.flx_ETotals);
			this.pnl_flxTotal.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.pnl_flxTotal.Location = new System.Drawing.Point(0, 158);
			this.pnl_flxTotal.Name = "pnl_flxTotal";
			this.pnl_flxTotal.Size = new System.Drawing.Size(711, 20);
			this.pnl_flxTotal.TabIndex = 4;
			//
			//flx_ETotals
			//
			this.flx_ETotals.ColumnInfo = "10,1,0,0,0,100,Columns:";
			this.flx_ETotals.Dock = System.Windows.Forms.DockStyle.Fill;
			this.flx_ETotals.Enabled = false;
			this.flx_ETotals.Font = new System.Drawing.Font("Tahoma", 8.25f);
			this.flx_ETotals.Location = new System.Drawing.Point(0, 0);
			this.flx_ETotals.Name = "flx_ETotals";
			this.flx_ETotals.Rows.DefaultSize = 20;
			this.flx_ETotals.Size = new System.Drawing.Size(711, 20);
			this.flx_ETotals.StyleInfo = resources.GetString("flx_ETotals.StyleInfo");
			this.flx_ETotals.TabIndex = 1;
			this.flx_ETotals.TabStop = false;
			//
			//gpBx_Head_1
			//
			this.gpBx_Head_1.Controls.Add(this.cmb_co);
			this.gpBx_Head_1.Controls.Add(this.lbl_co);
			this.gpBx_Head_1.Controls.Add(this.cmb_team);
			this.gpBx_Head_1.Controls.Add(this.lbl_team);
			this.gpBx_Head_1.Controls.Add(this.lnklbl_msg);
			this.gpBx_Head_1.Controls.Add(this.txt_MainAc);
			this.gpBx_Head_1.Controls.Add(this.lbl_PurcseAc);
			this.gpBx_Head_1.Controls.Add(this.txt_VucherNo);
			this.gpBx_Head_1.Controls.Add(this.txtmsk_Date);
			this.gpBx_Head_1.Controls.Add(this.lbl_Date);
			this.gpBx_Head_1.Controls.Add(this.txt_Bill);
			this.gpBx_Head_1.Controls.Add(this.txt_Account);
			this.gpBx_Head_1.Controls.Add(this.lbl_Voucher);
			this.gpBx_Head_1.Controls.Add(this.lbl_BillNo);
			this.gpBx_Head_1.Controls.Add(this.lbl_AcName);
			this.gpBx_Head_1.Location = new System.Drawing.Point(12, 12);
			this.gpBx_Head_1.Name = "gpBx_Head_1";
			this.gpBx_Head_1.Size = new System.Drawing.Size(869, 71);
			this.gpBx_Head_1.TabIndex = 0;
			this.gpBx_Head_1.TabStop = false;
			this.gpBx_Head_1.Text = "Bill Info";
			//
			//cmb_co
			//
			this.cmb_co.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmb_co.FormattingEnabled = true;
			this.cmb_co.Items.AddRange(new object[] {
				"TEAM 1",
				"TEAM 2",
				"TEAM 3",
				"TEAM 4",
				"TEAM 5"
			});
			this.cmb_co.Location = new System.Drawing.Point(717, 42);
			this.cmb_co.Name = "cmb_co";
			this.cmb_co.Size = new System.Drawing.Size(109, 21);
			this.cmb_co.TabIndex = 6;
			//
			//lbl_co
			//
			this.lbl_co.AutoSize = true;
			this.lbl_co.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_co.ForeColor = System.Drawing.Color.Black;
			this.lbl_co.Location = new System.Drawing.Point(666, 45);
			this.lbl_co.Name = "lbl_co";
			this.lbl_co.Size = new System.Drawing.Size(31, 13);
			this.lbl_co.TabIndex = 15;
			this.lbl_co.Text = "Firm:";
			//
			//cmb_team
			//
			this.cmb_team.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmb_team.FormattingEnabled = true;
			this.cmb_team.Items.AddRange(new object[] {
				"TEAM 1",
				"TEAM 2",
				"TEAM 3",
				"TEAM 4",
				"TEAM 5"
			});
			this.cmb_team.Location = new System.Drawing.Point(576, 44);
			this.cmb_team.Name = "cmb_team";
			this.cmb_team.Size = new System.Drawing.Size(86, 21);
			this.cmb_team.TabIndex = 5;
			//
			//lbl_team
			//
			this.lbl_team.AutoSize = true;
			this.lbl_team.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_team.ForeColor = System.Drawing.Color.Black;
			this.lbl_team.Location = new System.Drawing.Point(539, 46);
			this.lbl_team.Name = "lbl_team";
			this.lbl_team.Size = new System.Drawing.Size(37, 13);
			this.lbl_team.TabIndex = 13;
			this.lbl_team.Text = "Team:";
			//
			//lnklbl_msg
			//
			this.lnklbl_msg.AutoSize = true;
			this.lnklbl_msg.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.lnklbl_msg.Location = new System.Drawing.Point(351, 46);
			this.lnklbl_msg.Name = "lnklbl_msg";
			this.lnklbl_msg.Size = new System.Drawing.Size(167, 13);
			this.lnklbl_msg.TabIndex = 12;
			this.lnklbl_msg.TabStop = true;
			this.lnklbl_msg.Text = "Press F10 to Show Order List";
			//
			//txt_MainAc
			//
			this.txt_MainAc.BackColor = System.Drawing.Color.White;
			this.txt_MainAc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
			this.hlpProvdr.SetHelpString(this.txt_MainAc, "");
			this.txt_MainAc.Location = new System.Drawing.Point(107, 20);
			this.txt_MainAc.MaxLength = 40;
			this.txt_MainAc.Name = "txt_MainAc";
			this.txt_MainAc.ReadOnly = true;
			this.hlpProvdr.SetShowHelp(this.txt_MainAc, true);
			this.txt_MainAc.Size = new System.Drawing.Size(226, 21);
			this.txt_MainAc.TabIndex = 0;
			//
			//lbl_PurcseAc
			//
			this.lbl_PurcseAc.AutoSize = true;
			this.lbl_PurcseAc.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_PurcseAc.ForeColor = System.Drawing.Color.Black;
			this.lbl_PurcseAc.Location = new System.Drawing.Point(8, 23);
			this.lbl_PurcseAc.Name = "lbl_PurcseAc";
			this.lbl_PurcseAc.Size = new System.Drawing.Size(73, 13);
			this.lbl_PurcseAc.TabIndex = 10;
			this.lbl_PurcseAc.Text = "Sale Account:";
			//
			//txt_VucherNo
			//
			this.txt_VucherNo.BackColor = System.Drawing.Color.White;
			this.txt_VucherNo.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.txt_VucherNo.ForeColor = System.Drawing.Color.Red;
			this.txt_VucherNo.Location = new System.Drawing.Point(427, 20);
			this.txt_VucherNo.MaxLength = 8;
			this.txt_VucherNo.Name = "txt_VucherNo";
			this.txt_VucherNo.Size = new System.Drawing.Size(94, 21);
			this.txt_VucherNo.TabIndex = 2;
			this.txt_VucherNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			//
			//txtmsk_Date
			//
			this.txtmsk_Date.BeepOnError = true;
			this.hlpProvdr.SetHelpNavigator(this.txtmsk_Date, System.Windows.Forms.HelpNavigator.Topic);
			this.hlpProvdr.SetHelpString(this.txtmsk_Date, "Press Ctrl+Enter to View Calendar");
			this.ErrProvdr.SetIconPadding(this.txtmsk_Date, 4);
			this.txtmsk_Date.Location = new System.Drawing.Point(717, 10);
			this.txtmsk_Date.Mask = "00/00/0000";
			this.txtmsk_Date.Name = "txtmsk_Date";
			this.txtmsk_Date.PromptChar = global::Microsoft.VisualBasic.Strings.ChrW(32);
			this.hlpProvdr.SetShowHelp(this.txtmsk_Date, true);
			this.txtmsk_Date.Size = new System.Drawing.Size(109, 21);
			this.txtmsk_Date.TabIndex = 4;
			this.txtmsk_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.txtmsk_Date.ValidatingType = typeof(System.DateTime);
			//
			//lbl_Date
			//
			this.lbl_Date.AutoSize = true;
			this.lbl_Date.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_Date.ForeColor = System.Drawing.Color.Black;
			this.lbl_Date.Location = new System.Drawing.Point(677, 13);
			this.lbl_Date.Name = "lbl_Date";
			this.lbl_Date.Size = new System.Drawing.Size(34, 13);
			this.lbl_Date.TabIndex = 8;
			this.lbl_Date.Text = "Date:";
			//
			//txt_Bill
			//
			this.txt_Bill.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
			this.txt_Bill.Location = new System.Drawing.Point(568, 15);
			this.txt_Bill.MaxLength = 10;
			this.txt_Bill.Name = "txt_Bill";
			this.txt_Bill.Size = new System.Drawing.Size(94, 21);
			this.txt_Bill.TabIndex = 3;
			this.txt_Bill.Tag = "0";
			//
			//txt_Account
			//
			this.txt_Account.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
			this.hlpProvdr.SetHelpNavigator(this.txt_Account, System.Windows.Forms.HelpNavigator.Topic);
			this.hlpProvdr.SetHelpString(this.txt_Account, "Press F5 to refresh Account List");
			this.txt_Account.Location = new System.Drawing.Point(107, 43);
			this.txt_Account.MaxLength = 40;
			this.txt_Account.Name = "txt_Account";
			this.hlpProvdr.SetShowHelp(this.txt_Account, true);
			this.txt_Account.Size = new System.Drawing.Size(226, 21);
			this.txt_Account.TabIndex = 1;
			//
			//lbl_Voucher
			//
			this.lbl_Voucher.AutoSize = true;
			this.lbl_Voucher.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_Voucher.ForeColor = System.Drawing.Color.Black;
			this.lbl_Voucher.Location = new System.Drawing.Point(351, 23);
			this.lbl_Voucher.Name = "lbl_Voucher";
			this.lbl_Voucher.Size = new System.Drawing.Size(70, 13);
			this.lbl_Voucher.TabIndex = 2;
			this.lbl_Voucher.Text = "Voucher No.:";
			//
			//lbl_BillNo
			//
			this.lbl_BillNo.AutoSize = true;
			this.lbl_BillNo.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_BillNo.ForeColor = System.Drawing.Color.Black;
			this.lbl_BillNo.Location = new System.Drawing.Point(539, 18);
			this.lbl_BillNo.Name = "lbl_BillNo";
			this.lbl_BillNo.Size = new System.Drawing.Size(40, 13);
			this.lbl_BillNo.TabIndex = 4;
			this.lbl_BillNo.Text = "P. Slip:";
			//
			//lbl_AcName
			//
			this.lbl_AcName.AutoSize = true;
			this.lbl_AcName.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_AcName.ForeColor = System.Drawing.Color.Black;
			this.lbl_AcName.Location = new System.Drawing.Point(8, 46);
			this.lbl_AcName.Name = "lbl_AcName";
			this.lbl_AcName.Size = new System.Drawing.Size(79, 13);
			this.lbl_AcName.TabIndex = 0;
			this.lbl_AcName.Text = "Party Account:";
			//
			//btn_Refresh
			//
			this.btn_Refresh.Location = new System.Drawing.Point(536, 496);
			this.btn_Refresh.Name = "btn_Refresh";
			this.btn_Refresh.Size = new System.Drawing.Size(88, 28);
			this.btn_Refresh.TabIndex = 7;
			this.btn_Refresh.TabStop = false;
			this.btn_Refresh.Text = "Re&fresh [F5]";
			this.btn_Refresh.UseVisualStyleBackColor = true;
			//
			//pnl_MainProcess
			//
			this.pnl_MainProcess.Controls.Add(this.lbl_ProText);
			this.pnl_MainProcess.Controls.Add(this.PictureBox2);
			this.pnl_MainProcess.Location = new System.Drawing.Point(4, 473);
			this.pnl_MainProcess.Name = "pnl_MainProcess";
			this.pnl_MainProcess.Size = new System.Drawing.Size(246, 34);
			this.pnl_MainProcess.TabIndex = 40;
			//
			//lbl_ProText
			//
			this.lbl_ProText.AutoSize = true;
			this.lbl_ProText.Location = new System.Drawing.Point(41, 11);
			this.lbl_ProText.Name = "lbl_ProText";
			this.lbl_ProText.Size = new System.Drawing.Size(38, 13);
			this.lbl_ProText.TabIndex = 1;
			this.lbl_ProText.Text = "Label8";
			//
			//PictureBox2
			//
			this.PictureBox2.Image = global::packingslip.My.Resources.Resources.i_animated_loading_32_2;
			this.PictureBox2.Location = new System.Drawing.Point(1, 1);
			this.PictureBox2.Name = "PictureBox2";
			this.PictureBox2.Size = new System.Drawing.Size(32, 32);
			this.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.PictureBox2.TabIndex = 0;
			this.PictureBox2.TabStop = false;
			//
			//ErrProvdr
			//
			this.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink;
			this.ErrProvdr.ContainerControl = this;
			this.ErrProvdr.RightToLeft = true;
			//
			//flx_ItemList
			//
			this.flx_ItemList.AllowEditing = false;
			this.flx_ItemList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
			this.flx_ItemList.ColumnInfo = "10,1,0,0,0,100,Columns:";
			this.flx_ItemList.Dock = System.Windows.Forms.DockStyle.Fill;
			this.flx_ItemList.Enabled = false;
			this.flx_ItemList.Font = new System.Drawing.Font("Tahoma", 8.25f);
			this.hlpProvdr.SetHelpNavigator(this.flx_ItemList, System.Windows.Forms.HelpNavigator.Topic);
			this.hlpProvdr.SetHelpString(this.flx_ItemList, "Press F3 to go Filter Row. Press Enter in Filter Row to Filter Data with Filter St" + "ring. Press Enter in a Data Row to select that Account. Press Esc to cancel.");
			this.flx_ItemList.Location = new System.Drawing.Point(0, 0);
			this.flx_ItemList.Name = "flx_ItemList";
			this.flx_ItemList.Rows.DefaultSize = 20;
			this.hlpProvdr.SetShowHelp(this.flx_ItemList, true);
			this.flx_ItemList.Size = new System.Drawing.Size(480, 112);
			this.flx_ItemList.StyleInfo = resources.GetString("flx_ItemList.StyleInfo");
			this.flx_ItemList.TabIndex = 0;
			this.flx_ItemList.TabStop = false;
			this.flx_ItemList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System;
			//
			//flx_Misc_Defalt
			//
			this.flx_Misc_Defalt.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
			this.flx_Misc_Defalt.ColumnInfo = "10,1,0,0,0,100,Columns:";
			this.flx_Misc_Defalt.ContextMenuStrip = this.cntxtAddLessmnu;
			this.flx_Misc_Defalt.Dock = System.Windows.Forms.DockStyle.Fill;
			this.flx_Misc_Defalt.Font = new System.Drawing.Font("Tahoma", 8.25f);
			this.hlpProvdr.SetHelpNavigator(this.flx_Misc_Defalt, System.Windows.Forms.HelpNavigator.Topic);
			this.flx_Misc_Defalt.Location = new System.Drawing.Point(0, 0);
			this.flx_Misc_Defalt.Name = "flx_Misc_Defalt";
			this.flx_Misc_Defalt.Rows.DefaultSize = 20;
			this.hlpProvdr.SetShowHelp(this.flx_Misc_Defalt, true);
			this.flx_Misc_Defalt.Size = new System.Drawing.Size(200, 100);
			this.flx_Misc_Defalt.StyleInfo = resources.GetString("flx_Misc_Defalt.StyleInfo");
			this.flx_Misc_Defalt.TabIndex = 0;
			//
			//flx_Misc
			//
			this.flx_Misc.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle;
			this.flx_Misc.ColumnInfo = "10,1,0,0,0,100,Columns:";
			this.flx_Misc.ContextMenuStrip = this.cntxtAddLessmnu;
			this.flx_Misc.Dock = System.Windows.Forms.DockStyle.Fill;
			this.flx_Misc.Font = new System.Drawing.Font("Tahoma", 8.25f);
			this.hlpProvdr.SetHelpNavigator(this.flx_Misc, System.Windows.Forms.HelpNavigator.Topic);
			this.flx_Misc.Location = new System.Drawing.Point(0, 0);
			this.flx_Misc.Name = "flx_Misc";
			this.flx_Misc.Rows.DefaultSize = 20;
			this.hlpProvdr.SetShowHelp(this.flx_Misc, true);
			this.flx_Misc.Size = new System.Drawing.Size(200, 100);
			this.flx_Misc.StyleInfo = resources.GetString("flx_Misc.StyleInfo");
			this.flx_Misc.TabIndex = 0;
			//
			//MCalendar
			//
			this.MCalendar.BackColor = System.Drawing.Color.NavajoWhite;
			this.MCalendar.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.MCalendar.Location = new System.Drawing.Point(373, 187);
			this.MCalendar.Name = "MCalendar";
			this.MCalendar.TabIndex = 8;
			this.MCalendar.TabStop = false;
			this.MCalendar.TitleBackColor = System.Drawing.Color.FromArgb(192, 0, 0);
			//
			//pnl_ItemList
			//
			this.pnl_ItemList.Controls.Add(this.flx_ItemList);
			this.pnl_ItemList.Location = new System.Drawing.Point(510, 354);
			this.pnl_ItemList.Name = "pnl_ItemList";
			this.pnl_ItemList.Size = new System.Drawing.Size(480, 112);
			this.pnl_ItemList.TabIndex = 42;
			this.pnl_ItemList.TabStop = true;
			//
			//txt_GrdEditor
			//
			this.txt_GrdEditor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
			this.txt_GrdEditor.Location = new System.Drawing.Point(655, 471);
			this.txt_GrdEditor.Name = "txt_GrdEditor";
			this.txt_GrdEditor.Size = new System.Drawing.Size(100, 21);
			this.txt_GrdEditor.TabIndex = 43;
			this.txt_GrdEditor.Visible = false;
			//
			//btn_Previous
			//
			this.btn_Previous.Location = new System.Drawing.Point(275, 496);
			this.btn_Previous.Name = "btn_Previous";
			this.btn_Previous.Size = new System.Drawing.Size(121, 28);
			this.btn_Previous.TabIndex = 9;
			this.btn_Previous.Text = "&Previous [Ctrl+PgDn]";
			this.btn_Previous.UseVisualStyleBackColor = true;
			//
			//btn_Next
			//
			this.btn_Next.Location = new System.Drawing.Point(409, 496);
			this.btn_Next.Name = "btn_Next";
			this.btn_Next.Size = new System.Drawing.Size(121, 28);
			this.btn_Next.TabIndex = 8;
			this.btn_Next.Text = "&Next [Ctrl+PgUp]";
			this.btn_Next.UseVisualStyleBackColor = true;
			//
			//gpBx_Entry
			//
			this.gpBx_Entry.Controls.Add(this.pnl_flxTotal);
			this.gpBx_Entry.Controls.Add(this.Panel2);
			this.gpBx_Entry.Location = new System.Drawing.Point(12, 89);
			this.gpBx_Entry.Name = "gpBx_Entry";
			this.gpBx_Entry.Size = new System.Drawing.Size(711, 178);
			this.gpBx_Entry.TabIndex = 1;
			//
			//gpBx_AddLess
			//
			this.gpBx_AddLess.Controls.Add(this.pnl_ALGrd);
			this.gpBx_AddLess.Controls.Add(this.pnl_ALTotl);
			this.gpBx_AddLess.Location = new System.Drawing.Point(12, 273);
			this.gpBx_AddLess.Name = "gpBx_AddLess";
			this.gpBx_AddLess.Size = new System.Drawing.Size(200, 100);
			this.gpBx_AddLess.TabIndex = 2;
			//
			//lbl_NetAmount
			//
			this.lbl_NetAmount.AutoSize = true;
			this.lbl_NetAmount.Font = new System.Drawing.Font("Arial", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_NetAmount.ForeColor = System.Drawing.Color.Red;
			this.lbl_NetAmount.Location = new System.Drawing.Point(76, 390);
			this.lbl_NetAmount.Name = "lbl_NetAmount";
			this.lbl_NetAmount.Size = new System.Drawing.Size(114, 19);
			this.lbl_NetAmount.TabIndex = 50;
			this.lbl_NetAmount.Text = "Amount : 0.00";
			//
			//gbBx_Misc
			//
			this.gbBx_Misc.Controls.Add(this.flx_Misc_Defalt);
			this.gbBx_Misc.Location = new System.Drawing.Point(275, 351);
			this.gbBx_Misc.Name = "gbBx_Misc";
			this.gbBx_Misc.Size = new System.Drawing.Size(200, 100);
			this.gbBx_Misc.TabIndex = 3;
			//
			//pnl_flxMic
			//
			this.pnl_flxMic.Controls.Add(this.flx_Misc);
			this.pnl_flxMic.Location = new System.Drawing.Point(638, 326);
			this.pnl_flxMic.Name = "pnl_flxMic";
			this.pnl_flxMic.Size = new System.Drawing.Size(200, 100);
			this.pnl_flxMic.TabIndex = 4;
			//
			//txt_delivery
			//
			this.txt_delivery.Location = new System.Drawing.Point(90, 430);
			this.txt_delivery.Name = "txt_delivery";
			this.txt_delivery.Size = new System.Drawing.Size(100, 21);
			this.txt_delivery.TabIndex = 53;
			this.txt_delivery.Visible = false;
			//
			//pnl_acinfo
			//
			this.pnl_acinfo.BackColor = System.Drawing.Color.Ivory;
			this.pnl_acinfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.pnl_acinfo.Controls.Add(this.lbl_phone);
			this.pnl_acinfo.Controls.Add(this.Label11);
			this.pnl_acinfo.Controls.Add(this.lbl_trans);
			this.pnl_acinfo.Controls.Add(this.Label9);
			this.pnl_acinfo.Controls.Add(this.lbl_tin);
			this.pnl_acinfo.Controls.Add(this.Label6);
			this.pnl_acinfo.Controls.Add(this.lbl_pan);
			this.pnl_acinfo.Controls.Add(this.Label4);
			this.pnl_acinfo.Controls.Add(this.LBL_BROKER);
			this.pnl_acinfo.Controls.Add(this.Label7);
			this.pnl_acinfo.Controls.Add(this.LBL_CODE);
			this.pnl_acinfo.Controls.Add(this.Label5);
			this.pnl_acinfo.Controls.Add(this.LBL_ADDRESS);
			this.pnl_acinfo.Controls.Add(this.Label3);
			this.pnl_acinfo.Controls.Add(this.lbl_party);
			this.pnl_acinfo.Controls.Add(this.Label8);
			this.pnl_acinfo.Location = new System.Drawing.Point(303, 185);
			this.pnl_acinfo.Name = "pnl_acinfo";
			this.pnl_acinfo.Size = new System.Drawing.Size(391, 167);
			this.pnl_acinfo.TabIndex = 62;
			//
			//lbl_phone
			//
			this.lbl_phone.AutoSize = true;
			this.lbl_phone.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_phone.ForeColor = System.Drawing.Color.Black;
			this.lbl_phone.Location = new System.Drawing.Point(74, 146);
			this.lbl_phone.Name = "lbl_phone";
			this.lbl_phone.Size = new System.Drawing.Size(88, 13);
			this.lbl_phone.TabIndex = 31;
			this.lbl_phone.Text = "Account Name";
			//
			//Label11
			//
			this.Label11.AutoSize = true;
			this.Label11.Location = new System.Drawing.Point(4, 146);
			this.Label11.Name = "Label11";
			this.Label11.Size = new System.Drawing.Size(41, 13);
			this.Label11.TabIndex = 30;
			this.Label11.Text = "Phone:";
			//
			//lbl_trans
			//
			this.lbl_trans.AutoSize = true;
			this.lbl_trans.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_trans.ForeColor = System.Drawing.Color.Black;
			this.lbl_trans.Location = new System.Drawing.Point(74, 127);
			this.lbl_trans.Name = "lbl_trans";
			this.lbl_trans.Size = new System.Drawing.Size(88, 13);
			this.lbl_trans.TabIndex = 29;
			this.lbl_trans.Text = "Account Name";
			//
			//Label9
			//
			this.Label9.AutoSize = true;
			this.Label9.Location = new System.Drawing.Point(4, 127);
			this.Label9.Name = "Label9";
			this.Label9.Size = new System.Drawing.Size(68, 13);
			this.Label9.TabIndex = 28;
			this.Label9.Text = "Transporter:";
			//
			//lbl_tin
			//
			this.lbl_tin.AutoSize = true;
			this.lbl_tin.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_tin.ForeColor = System.Drawing.Color.Black;
			this.lbl_tin.Location = new System.Drawing.Point(287, 92);
			this.lbl_tin.Name = "lbl_tin";
			this.lbl_tin.Size = new System.Drawing.Size(79, 13);
			this.lbl_tin.TabIndex = 27;
			this.lbl_tin.Text = "ABCDE1234F";
			//
			//Label6
			//
			this.Label6.AutoSize = true;
			this.Label6.Location = new System.Drawing.Point(260, 92);
			this.Label6.Name = "Label6";
			this.Label6.Size = new System.Drawing.Size(28, 13);
			this.Label6.TabIndex = 26;
			this.Label6.Text = "TIN:";
			//
			//lbl_pan
			//
			this.lbl_pan.AutoSize = true;
			this.lbl_pan.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_pan.ForeColor = System.Drawing.Color.Black;
			this.lbl_pan.Location = new System.Drawing.Point(175, 92);
			this.lbl_pan.Name = "lbl_pan";
			this.lbl_pan.Size = new System.Drawing.Size(79, 13);
			this.lbl_pan.TabIndex = 25;
			this.lbl_pan.Text = "ABCDE1234F";
			//
			//Label4
			//
			this.Label4.AutoSize = true;
			this.Label4.Location = new System.Drawing.Point(131, 92);
			this.Label4.Name = "Label4";
			this.Label4.Size = new System.Drawing.Size(46, 13);
			this.Label4.TabIndex = 24;
			this.Label4.Text = "PA NO.:";
			//
			//LBL_BROKER
			//
			this.LBL_BROKER.AutoSize = true;
			this.LBL_BROKER.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.LBL_BROKER.ForeColor = System.Drawing.Color.Black;
			this.LBL_BROKER.Location = new System.Drawing.Point(74, 110);
			this.LBL_BROKER.Name = "LBL_BROKER";
			this.LBL_BROKER.Size = new System.Drawing.Size(88, 13);
			this.LBL_BROKER.TabIndex = 23;
			this.LBL_BROKER.Text = "Account Name";
			//
			//Label7
			//
			this.Label7.AutoSize = true;
			this.Label7.Location = new System.Drawing.Point(4, 110);
			this.Label7.Name = "Label7";
			this.Label7.Size = new System.Drawing.Size(42, 13);
			this.Label7.TabIndex = 22;
			this.Label7.Text = "Broker:";
			//
			//LBL_CODE
			//
			this.LBL_CODE.AutoSize = true;
			this.LBL_CODE.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.LBL_CODE.ForeColor = System.Drawing.Color.Black;
			this.LBL_CODE.Location = new System.Drawing.Point(74, 92);
			this.LBL_CODE.Name = "LBL_CODE";
			this.LBL_CODE.Size = new System.Drawing.Size(51, 13);
			this.LBL_CODE.TabIndex = 21;
			this.LBL_CODE.Text = "DA0001";
			//
			//Label5
			//
			this.Label5.AutoSize = true;
			this.Label5.Location = new System.Drawing.Point(4, 92);
			this.Label5.Name = "Label5";
			this.Label5.Size = new System.Drawing.Size(36, 13);
			this.Label5.TabIndex = 20;
			this.Label5.Text = "Code:";
			//
			//LBL_ADDRESS
			//
			this.LBL_ADDRESS.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.LBL_ADDRESS.ForeColor = System.Drawing.Color.Black;
			this.LBL_ADDRESS.Location = new System.Drawing.Point(59, 24);
			this.LBL_ADDRESS.Name = "LBL_ADDRESS";
			this.LBL_ADDRESS.Size = new System.Drawing.Size(327, 61);
			this.LBL_ADDRESS.TabIndex = 19;
			this.LBL_ADDRESS.Text = "Account Name";
			//
			//Label3
			//
			this.Label3.AutoSize = true;
			this.Label3.Location = new System.Drawing.Point(4, 25);
			this.Label3.Name = "Label3";
			this.Label3.Size = new System.Drawing.Size(50, 13);
			this.Label3.TabIndex = 18;
			this.Label3.Text = "Address:";
			//
			//lbl_party
			//
			this.lbl_party.AutoSize = true;
			this.lbl_party.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
			this.lbl_party.ForeColor = System.Drawing.Color.Black;
			this.lbl_party.Location = new System.Drawing.Point(59, 4);
			this.lbl_party.Name = "lbl_party";
			this.lbl_party.Size = new System.Drawing.Size(88, 13);
			this.lbl_party.TabIndex = 17;
			this.lbl_party.Text = "Account Name";
			//
			//Label8
			//
			this.Label8.AutoSize = true;
			this.Label8.Location = new System.Drawing.Point(4, 5);
			this.Label8.Name = "Label8";
			this.Label8.Size = new System.Drawing.Size(50, 13);
			this.Label8.TabIndex = 16;
			this.Label8.Text = "Account:";
			//
			//packingslipfrm
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(997, 536);
			this.Controls.Add(this.pnl_acinfo);
			this.Controls.Add(this.txt_delivery);
			this.Controls.Add(this.pnl_flxMic);
			this.Controls.Add(this.gbBx_Misc);
			this.Controls.Add(this.gpBx_AddLess);
			this.Controls.Add(this.gpBx_Entry);
			this.Controls.Add(this.lbl_NetAmount);
			this.Controls.Add(this.txt_GrdEditor);
			this.Controls.Add(this.MCalendar);
			this.Controls.Add(this.pnl_ItemList);
			this.Controls.Add(this.btn_Next);
			this.Controls.Add(this.pnl_MainProcess);
			this.Controls.Add(this.btn_Previous);
			this.Controls.Add(this.btn_Refresh);
			this.Controls.Add(this.btn_Print);
			this.Controls.Add(this.btn_Close);
			this.Controls.Add(this.gpBx_Head_1);
			this.Controls.Add(this.btn_Save);
			this.Font = new System.Drawing.Font("Tahoma", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.HelpButton = true;
			this.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
			this.KeyPreview = true;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "packingslipfrm";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "pckingslipFrm";
			this.pnl_ALGrd.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.flx_AddLess).EndInit();
			this.cntxtAddLessmnu.ResumeLayout(false);
			this.pnl_ALTotl.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.flx_AlTotal).EndInit();
			this.Panel2.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.flx_Entry).EndInit();
			this.cntxtMnuSrp.ResumeLayout(false);
			this.pnl_flxTotal.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)this.flx_ETotals).EndInit();
			this.gpBx_Head_1.ResumeLayout(false);
			this.gpBx_Head_1.PerformLayout();
			this.pnl_MainProcess.ResumeLayout(false);
			this.pnl_MainProcess.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.PictureBox2)).EndInit();
			((System.ComponentModel.ISupportInitialize)this.ErrProvdr).EndInit();
			((System.ComponentModel.ISupportInitialize)this.flx_ItemList).EndInit();
			((System.ComponentModel.ISupportInitialize)this.flx_Misc_Defalt).EndInit();
			((System.ComponentModel.ISupportInitialize)this.flx_Misc).EndInit();
			this.pnl_ItemList.ResumeLayout(false);
			this.gpBx_Entry.ResumeLayout(false);
			this.gpBx_AddLess.ResumeLayout(false);
			this.gbBx_Misc.ResumeLayout(false);
			this.pnl_flxMic.ResumeLayout(false);
			this.pnl_acinfo.ResumeLayout(false);
			this.pnl_acinfo.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}

}
