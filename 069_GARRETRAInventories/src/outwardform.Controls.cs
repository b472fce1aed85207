// The controls of the general outward form (069 outwardform) and their layout: the form's designer
// file did not ship with the part (outwardform.Designer.cs holds code, not the designer), so the
// controls that the code names are declared and placed here, each in the group the code enables or
// disables together, and the event handlers of the code are joined to them.
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;

namespace GARRETRA.Inventories
{
    public partial class outwardform
    {
        /// <summary>
        /// Like every control here, the eight grids are null until InitializeComponent constructs
        /// them, so it has to run before any handler or method touches them.
        /// </summary>
        internal C1FlexGrid flx_Entry;
        internal C1FlexGrid flx_ETotals;
        internal C1FlexGrid flx_AddLess;
        internal C1FlexGrid flx_AlTotal;
        internal C1FlexGrid flx_inw_vhers;
        internal C1FlexGrid flx_inw_items;
        internal C1FlexGrid flxItems;
        internal C1FlexGrid flxsubItem;
        internal GroupBox gp_pro;
        internal GroupBox gp_vhr;
        internal GroupBox gp_chlan;
        internal GroupBox gp_entry;
        internal GroupBox gp_ref_vhers;
        internal GroupBox gp_ctrls;
        internal GroupBox gp_despatch;
        internal GroupBox gp_addless;
        internal GroupBox gp_trans;
        internal GroupBox gp_notes;
        internal GroupBox gp_vhlister;
        internal GroupBox GRP_SUBLIST;
        internal Button btn_copybill;
        internal Button btn_Previous;
        internal Button btn_Next;
        internal Button btn_Refresh;
        internal Button btn_Print;
        internal Button btn_Save;
        internal Button btn_Close;
        internal Button btnListCancel;
        internal TextBox txt_MainAc;
        internal TextBox txt_Account;
        internal TextBox txt_VucherNo;
        internal TextBox txt_bill;
        internal TextBox txt_challan;
        internal TextBox txt_ref_vhno;
        internal TextBox txt_broker;
        internal TextBox txt_delivto;
        internal TextBox txt_desti;
        internal TextBox txt_lrno;
        internal TextBox txt_case_no;
        internal TextBox txt_cases;
        internal TextBox txt_weight;
        internal TextBox txt_freight;
        internal TextBox txt_dhara;
        internal TextBox txt_pdays;
        internal TextBox txt_remarks;
        internal MaskedTextBox txtmsk_Date;
        internal MaskedTextBox txtmsk_chDate;
        internal MaskedTextBox txt_msk_lrdate;
        internal ComboBox cmbOutMenus;
        internal ComboBox cmbQuality;
        internal ComboBox cmb_haste;
        internal ComboBox cmb_transport;
        internal LinkLabel ll_ref_vh_lister;
        internal LinkLabel ll_select;
        internal LinkLabel ll_cancel;
        internal Label Label9;
        internal Label txt_netamt;
        internal CheckBox chkbx_moving;

        /// <summary>
        /// Flows each group's children left to right from x = 6 with a 6-pixel gap and sets the
        /// group's width to where the row ends: in gp_pro, txt_MainAc sits at 6, txt_Account at
        /// 162, and the width becomes 318. The ten visible groups are then stacked from top = 4
        /// with 2 pixels between, and the client height is the final top plus 4. The hidden lister
        /// and sub-item groups are not stacked, so they stay at the origin. They are added first,
        /// which puts them in front when shown. KeyPreview lets the form's KeyDown handler see keys
        /// before the focused control does.
        /// </summary>
        private void InitializeComponent()
        {
            SuspendLayout();
            gp_pro = new GroupBox { Name = "gp_pro", Size = new Size(300, 60) };
            gp_vhr = new GroupBox { Name = "gp_vhr", Size = new Size(300, 60) };
            gp_chlan = new GroupBox { Name = "gp_chlan", Size = new Size(300, 60) };
            gp_entry = new GroupBox { Name = "gp_entry", Size = new Size(300, 60) };
            gp_ref_vhers = new GroupBox { Name = "gp_ref_vhers", Size = new Size(300, 60) };
            gp_ctrls = new GroupBox { Name = "gp_ctrls", Size = new Size(300, 60) };
            gp_despatch = new GroupBox { Name = "gp_despatch", Size = new Size(300, 60) };
            gp_addless = new GroupBox { Name = "gp_addless", Size = new Size(300, 60) };
            gp_trans = new GroupBox { Name = "gp_trans", Size = new Size(300, 60) };
            gp_notes = new GroupBox { Name = "gp_notes", Size = new Size(300, 60) };
            gp_vhlister = new GroupBox { Name = "gp_vhlister", Size = new Size(300, 60) };
            GRP_SUBLIST = new GroupBox { Name = "GRP_SUBLIST", Size = new Size(300, 60) };
            flx_Entry = new C1FlexGrid { Name = "flx_Entry", Size = new Size(400, 150) };
            flx_ETotals = new C1FlexGrid { Name = "flx_ETotals", Size = new Size(400, 150) };
            flx_AddLess = new C1FlexGrid { Name = "flx_AddLess", Size = new Size(400, 150) };
            flx_AlTotal = new C1FlexGrid { Name = "flx_AlTotal", Size = new Size(400, 150) };
            flx_inw_vhers = new C1FlexGrid { Name = "flx_inw_vhers", Size = new Size(400, 150) };
            flx_inw_items = new C1FlexGrid { Name = "flx_inw_items", Size = new Size(400, 150) };
            flxItems = new C1FlexGrid { Name = "flxItems", Size = new Size(400, 150) };
            flxsubItem = new C1FlexGrid { Name = "flxsubItem", Size = new Size(400, 150) };
            btn_copybill = new Button { Name = "btn_copybill", Text = "Cop&y Bill", Size = new Size(110, 26) };
            btn_Previous = new Button { Name = "btn_Previous", Text = "&Previous [Ctrl+PgDn]", Size = new Size(110, 26) };
            btn_Next = new Button { Name = "btn_Next", Text = "&Next [Ctrl+PgUp]", Size = new Size(110, 26) };
            btn_Refresh = new Button { Name = "btn_Refresh", Text = "&Refresh [F5]", Size = new Size(110, 26) };
            btn_Print = new Button { Name = "btn_Print", Text = "&Print [Ctrl+P]", Size = new Size(110, 26) };
            btn_Save = new Button { Name = "btn_Save", Text = "&Save [Ctrl+S]", Size = new Size(110, 26) };
            btn_Close = new Button { Name = "btn_Close", Text = "&Close [F9]", Size = new Size(110, 26) };
            btnListCancel = new Button { Name = "btnListCancel", Text = "&Close", Size = new Size(110, 26) };
            txt_MainAc = new TextBox { Name = "txt_MainAc", Width = 150 };
            txt_Account = new TextBox { Name = "txt_Account", Width = 150 };
            txt_VucherNo = new TextBox { Name = "txt_VucherNo", Width = 150 };
            txt_bill = new TextBox { Name = "txt_bill", Width = 150 };
            txt_challan = new TextBox { Name = "txt_challan", Width = 150 };
            txt_ref_vhno = new TextBox { Name = "txt_ref_vhno", Width = 150 };
            txt_broker = new TextBox { Name = "txt_broker", Width = 150 };
            txt_delivto = new TextBox { Name = "txt_delivto", Width = 150 };
            txt_desti = new TextBox { Name = "txt_desti", Width = 150 };
            txt_lrno = new TextBox { Name = "txt_lrno", Width = 150 };
            txt_case_no = new TextBox { Name = "txt_case_no", Width = 150 };
            txt_cases = new TextBox { Name = "txt_cases", Width = 150 };
            txt_weight = new TextBox { Name = "txt_weight", Width = 150 };
            txt_freight = new TextBox { Name = "txt_freight", Width = 150 };
            txt_dhara = new TextBox { Name = "txt_dhara", Width = 150 };
            txt_pdays = new TextBox { Name = "txt_pdays", Width = 150 };
            txt_remarks = new TextBox { Name = "txt_remarks", Width = 150 };
            txtmsk_Date = new MaskedTextBox { Name = "txtmsk_Date", Mask = "00/00/0000", Width = 80 };
            txtmsk_chDate = new MaskedTextBox { Name = "txtmsk_chDate", Mask = "00/00/0000", Width = 80 };
            txt_msk_lrdate = new MaskedTextBox { Name = "txt_msk_lrdate", Mask = "00/00/0000", Width = 80 };
            cmbOutMenus = new ComboBox { Name = "cmbOutMenus", Width = 150 };
            cmbQuality = new ComboBox { Name = "cmbQuality", Width = 150 };
            cmb_haste = new ComboBox { Name = "cmb_haste", Width = 150 };
            cmb_transport = new ComboBox { Name = "cmb_transport", Width = 150 };
            ll_ref_vh_lister = new LinkLabel { Name = "ll_ref_vh_lister", Text = "Voucher Lister [F3]", AutoSize = true };
            ll_select = new LinkLabel { Name = "ll_select", Text = "Select", AutoSize = true };
            ll_cancel = new LinkLabel { Name = "ll_cancel", Text = "Cancel", AutoSize = true };
            Label9 = new Label { Name = "Label9", Text = "Items/Qualities", AutoSize = true };
            txt_netamt = new Label { Name = "txt_netamt", Text = "0.00", AutoSize = true };
            chkbx_moving = new CheckBox { Name = "chkbx_moving", Text = "Party-wise moving", AutoSize = true };
            txt_netamt.Font = new Font("Tahoma", 12f, FontStyle.Bold);
            txt_remarks.Width = 400;
            gp_vhlister.Text = "Pending Voucher Lister"; gp_vhlister.Visible = false; gp_vhlister.Size = new Size(700, 420);
            GRP_SUBLIST.Text = "Sub Items"; GRP_SUBLIST.Visible = false; GRP_SUBLIST.Size = new Size(500, 320);
            flx_inw_vhers.Location = new Point(4, 18); flx_inw_items.Location = new Point(4, 200); flxItems.Location = new Point(410, 36); flxItems.Size = new Size(200, 330);
            Label9.Location = new Point(410, 18); ll_select.Location = new Point(560, 395); ll_cancel.Location = new Point(620, 395); cmbQuality.Location = new Point(410, 370);
            flxsubItem.Location = new Point(4, 18); flxsubItem.Size = new Size(490, 260); btnListCancel.Location = new Point(380, 284);
            gp_entry.Size = new Size(900, 300); flx_Entry.Location = new Point(3, 20); flx_Entry.Size = new Size(890, 240); flx_ETotals.Location = new Point(3, 264); flx_ETotals.Size = new Size(890, 24);
            gp_addless.Size = new Size(450, 150); flx_AddLess.Location = new Point(3, 18); flx_AddLess.Size = new Size(440, 100); flx_AlTotal.Location = new Point(3, 122); flx_AlTotal.Size = new Size(440, 22);
            { int x = 6; foreach (Control c in new Control[] { txt_MainAc, txt_Account }) { c.Location = new Point(x, 20); x += c.Width + 6; gp_pro.Controls.Add(c); } gp_pro.Width = x; }
            { int x = 6; foreach (Control c in new Control[] { txt_VucherNo, cmbOutMenus }) { c.Location = new Point(x, 20); x += c.Width + 6; gp_vhr.Controls.Add(c); } gp_vhr.Width = x; }
            { int x = 6; foreach (Control c in new Control[] { txt_bill, txt_challan, txtmsk_Date, txtmsk_chDate }) { c.Location = new Point(x, 20); x += c.Width + 6; gp_chlan.Controls.Add(c); } gp_chlan.Width = x; }
            gp_entry.Controls.AddRange(new Control[] { flx_Entry, flx_ETotals });
            { int x = 6; foreach (Control c in new Control[] { txt_ref_vhno, ll_ref_vh_lister }) { c.Location = new Point(x, 20); x += c.Width + 6; gp_ref_vhers.Controls.Add(c); } gp_ref_vhers.Width = x; }
            { int x = 6; foreach (Control c in new Control[] { btn_copybill, btn_Previous, btn_Next, btn_Refresh, btn_Print, btn_Save, btn_Close, chkbx_moving }) { c.Location = new Point(x, 20); x += c.Width + 6; gp_ctrls.Controls.Add(c); } gp_ctrls.Width = x; }
            { int x = 6; foreach (Control c in new Control[] { txt_lrno, txt_msk_lrdate, txt_case_no, txt_cases, txt_weight, txt_freight }) { c.Location = new Point(x, 20); x += c.Width + 6; gp_despatch.Controls.Add(c); } gp_despatch.Width = x; }
            gp_addless.Controls.AddRange(new Control[] { flx_AddLess, flx_AlTotal });
            { int x = 6; foreach (Control c in new Control[] { txt_broker, cmb_haste, cmb_transport, txt_delivto, txt_desti, txt_dhara, txt_pdays }) { c.Location = new Point(x, 20); x += c.Width + 6; gp_trans.Controls.Add(c); } gp_trans.Width = x; }
            { int x = 6; foreach (Control c in new Control[] { txt_remarks, txt_netamt }) { c.Location = new Point(x, 20); x += c.Width + 6; gp_notes.Controls.Add(c); } gp_notes.Width = x; }
            gp_vhlister.Controls.AddRange(new Control[] { flx_inw_vhers, flx_inw_items, flxItems, Label9, ll_select, ll_cancel, cmbQuality });
            GRP_SUBLIST.Controls.AddRange(new Control[] { flxsubItem, btnListCancel });
            int top = 4;
            foreach (GroupBox g in new[] { gp_pro, gp_vhr, gp_chlan, gp_ref_vhers, gp_entry, gp_addless, gp_despatch, gp_trans, gp_notes, gp_ctrls })
            {
                g.Location = new Point(4, top); top += g.Height + 2;
            }
            Controls.AddRange(new Control[] { gp_vhlister, GRP_SUBLIST, gp_pro, gp_vhr, gp_chlan, gp_ref_vhers, gp_entry, gp_addless, gp_despatch, gp_trans, gp_notes, gp_ctrls });
            btn_Next.Click += btn_Next_Click;
            btn_Previous.Click += btn_Previous_Click;
            chkbx_moving.CheckedChanged += chkbx_moving_CheckedChanged;
            gp_vhlister.MouseDown += pnl_odr_lst_MouseDown;
            gp_vhlister.MouseMove += pnl_odr_lst_MouseMove;
            gp_vhlister.MouseUp += pnl_odr_lst_MouseUp;
            cmbOutMenus.KeyPress += cmbOutMenus_KeyPress;
            cmbOutMenus.SelectedIndexChanged += cmbOutMenus_SelectedIndexChanged;
            flx_Entry.AfterEdit += flx_Entry_AfterEdit;
            flx_AddLess.BeforeEdit += flx_AddLess_BeforeEdit;
            flx_AddLess.KeyPress += flx_AddLess_KeyPress;
            btn_copybill.Click += btn_copybill_Click;
            flx_inw_items.BeforeEdit += flx_inw_items_BeforeEdit;
            flx_inw_items.KeyDown += flx_inw_items_KeyDown;
            txt_Account.KeyPress += txt_Account_KeyPress;
            cmbQuality.Enter += cmbQuality_Enter;
            cmbQuality.Leave += cmbQuality_Leave;
            cmbQuality.SelectedIndexChanged += cmbQuality_SelectedIndexChanged;
            btnListCancel.Click += btnListCancel_Click;
            flxsubItem.BeforeEdit += flxsubItem_BeforeEdit;
            ll_ref_vh_lister.LinkClicked += ll_ref_vh_lister_LinkClicked;
            ll_cancel.LinkClicked += ll_cancel_LinkClicked;
            ll_select.LinkClicked += ll_select_LinkClicked;
            flx_inw_vhers.AfterEdit += flx_inw_vhers_AfterEdit;
            flx_inw_vhers.AfterRowColChange += flx_inw_vhers_AfterRowColChange;
            flx_inw_vhers.BeforeEdit += flx_inw_vhers_BeforeEdit;
            this.FormClosing += prodcform_FormClosing;
            this.KeyDown += prodcform_KeyDown;
            btn_Save.Click += btn_Save_Click;
            btn_Print.Click += btn_Print_Click;
            btn_Refresh.Click += btn_Refresh_Click;
            btn_Close.Click += btn_Close_Click;
            KeyPreview = true;
            ClientSize = new Size(960, top + 4);
            Name = "outwardform";
            ResumeLayout(false);
        }
    }
}
