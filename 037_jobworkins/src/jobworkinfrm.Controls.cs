// The controls of the job-work inward form and their layout. The designer piece of this form is
// not in the checkout; its code names these controls (flx_lots, flx_taka_Entry, pnl_odr_lst ...).
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;

namespace jobworkins
{
    public partial class jobworkinfrm
    {
        internal Label lbl_Account;
        internal ComboBox txt_Account;
        internal Label lbl_Voucher;
        internal TextBox txt_VucherNo;
        internal Label lbl_Bill;
        internal TextBox txt_Bill;
        internal Label lbl_Date;
        internal MaskedTextBox txtmsk_Date;
        internal Button btn_lots;
        internal C1FlexGrid flx_Entry;
        internal Label lbl_total;
        internal TextBox txt_remarks;
        internal Button btn_Save;
        internal Button btn_Close;
        // The lot and piece chooser that opens over the entry grid.
        internal Panel pnl_odr_lst;
        internal TextBox txt_search;
        internal Label lbl_msg;
        internal C1FlexGrid flx_lots;
        internal C1FlexGrid flx_taka_Entry;
        /// <summary>
        /// Starts disabled.
        /// </summary>
        internal Button btn_o_ok;
        internal Button btn_o_cancel;

        /// <summary>
        /// Builds every control at fixed pixel positions. The chooser panel is added to Controls
        /// first, so it stays on top of the entry grid when it is made visible. KeyPreview lets the
        /// form receive key presses before the focused control does.
        /// </summary>
        private void InitializeComponent()
        {
            lbl_Account = new Label { Text = "Job Worker:", Location = new Point(10, 14), AutoSize = true };
            txt_Account = new ComboBox { Name = "txt_Account", Location = new Point(95, 10), Width = 300, DropDownStyle = ComboBoxStyle.DropDownList };
            lbl_Voucher = new Label { Text = "Voucher:", Location = new Point(410, 14), AutoSize = true };
            txt_VucherNo = new TextBox { Name = "txt_VucherNo", Location = new Point(470, 10), Width = 80 };
            lbl_Bill = new Label { Text = "Challan:", Location = new Point(560, 14), AutoSize = true };
            txt_Bill = new TextBox { Name = "txt_Bill", Location = new Point(620, 10), Width = 100 };
            lbl_Date = new Label { Text = "Date:", Location = new Point(730, 14), AutoSize = true };
            txtmsk_Date = new MaskedTextBox { Name = "txtmsk_Date", Location = new Point(770, 10), Width = 90, Mask = "00/00/0000" };
            btn_lots = new Button { Name = "btn_lots", Text = "Lots [F3]", Location = new Point(870, 8), Width = 90 };
            flx_Entry = new C1FlexGrid { Name = "flx_Entry", Location = new Point(10, 45), Size = new Size(950, 380), Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Bottom };
            lbl_total = new Label { Name = "lbl_total", Text = "0 Pcs  0.00", Location = new Point(10, 435), AutoSize = true, Anchor = AnchorStyles.Left | AnchorStyles.Bottom };
            var lbl_remarks = new Label { Text = "Remarks:", Location = new Point(190, 435), AutoSize = true, Anchor = AnchorStyles.Left | AnchorStyles.Bottom };
            txt_remarks = new TextBox { Name = "txt_remarks", Location = new Point(250, 432), Width = 450, Anchor = AnchorStyles.Left | AnchorStyles.Bottom };
            btn_Save = new Button { Name = "btn_Save", Text = "Save [Ctrl+S]", Location = new Point(760, 430), Width = 95, Anchor = AnchorStyles.Right | AnchorStyles.Bottom };
            btn_Close = new Button { Name = "btn_Close", Text = "Close [F9]", Location = new Point(865, 430), Width = 95, Anchor = AnchorStyles.Right | AnchorStyles.Bottom };

            pnl_odr_lst = new Panel { Name = "pnl_odr_lst", Location = new Point(40, 60), Size = new Size(880, 350), BorderStyle = BorderStyle.FixedSingle, Visible = false, Tag = 0 };
            txt_search = new TextBox { Name = "txt_search", Location = new Point(5, 5), Width = 250 };
            lbl_msg = new Label { Name = "lbl_msg", Location = new Point(265, 8), AutoSize = true };
            flx_lots = new C1FlexGrid { Name = "flx_lots", Location = new Point(5, 30), Size = new Size(868, 120) };
            flx_taka_Entry = new C1FlexGrid { Name = "flx_taka_Entry", Location = new Point(5, 155), Size = new Size(868, 155) };
            btn_o_ok = new Button { Name = "btn_o_ok", Text = "OK", Location = new Point(700, 318), Width = 80, Enabled = false };
            btn_o_cancel = new Button { Name = "btn_o_cancel", Text = "Cancel", Location = new Point(790, 318), Width = 80 };
            pnl_odr_lst.Controls.AddRange(new Control[] { txt_search, lbl_msg, flx_lots, flx_taka_Entry, btn_o_ok, btn_o_cancel });

            ClientSize = new Size(970, 465);
            Controls.AddRange(new Control[] { pnl_odr_lst, lbl_Account, txt_Account, lbl_Voucher, txt_VucherNo, lbl_Bill, txt_Bill, lbl_Date, txtmsk_Date,
                                              btn_lots, flx_Entry, lbl_total, lbl_remarks, txt_remarks, btn_Save, btn_Close });
            KeyPreview = true;
            Name = "jobworkinfrm";
            Text = "Job Work Inward";
        }
    }
}
