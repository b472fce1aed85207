// The controls of the job-work outward form and their layout. The designer piece of this form
// is not in the checkout; its code names these controls (txt_MainAc, flx_AccList, flx_Misc ...).
using System.Drawing;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;

namespace jobworkouts
{
    public partial class jobworkoutfrm
    {
        /// <summary>
        /// The header group holds the mill, weaver and delivery boxes on one row and the voucher,
        /// challan, job card and date boxes on the next, each with a caption to its left.
        /// </summary>
        internal GroupBox gpBx_Head_1;
        internal TextBox txt_MainAc;
        internal TextBox txt_Account;
        internal TextBox txt_delivery;
        internal TextBox txt_VucherNo;
        /// <summary>
        /// Tag 0 marks the bill as new for SaveBill.
        /// </summary>
        internal TextBox txt_Bill;
        internal TextBox txt_job;
        internal MaskedTextBox txtmsk_Date;
        internal MonthCalendar MCalendar;
        /// <summary>
        /// Hidden until an account box opens it; ShowAccountLister then moves it under that box.
        /// </summary>
        internal C1FlexGrid flx_AccList;
        internal C1FlexGrid flx_Entry;
        internal C1FlexGrid flx_AddLess;
        internal C1FlexGrid flx_Misc;
        internal C1FlexGrid flx_Misc_Defalt;
        internal Label lbl_total;
        internal Label lbl_NetAmt;
        internal Button btn_Save;
        internal Button btn_Close;
        internal Button btn_copybill;
        internal ErrorProvider ErrProvdr;
        internal ContextMenuStrip ctxGrid;

        /// <summary>
        /// Places the caption 3 pixels below the y of the box beside it so the texts line up.
        /// </summary>
        private static Label Caption(string text, int x, int y)
        {
            return new Label { Text = text, Location = new Point(x, y + 3), AutoSize = true };
        }

        /// <summary>
        /// KeyPreview lets the form's KeyDown handler see F9, F5 and Ctrl+S before the focused
        /// control does.
        /// </summary>
        private void InitializeComponent()
        {
            gpBx_Head_1 = new GroupBox { Name = "gpBx_Head_1", Text = "Job Card", Location = new Point(8, 4), Size = new Size(960, 78) };
            txt_MainAc = new TextBox { Name = "txt_MainAc", Location = new Point(75, 18), Width = 230 };
            txt_Account = new TextBox { Name = "txt_Account", Location = new Point(385, 18), Width = 230 };
            txt_delivery = new TextBox { Name = "txt_delivery", Location = new Point(690, 18), Width = 260 };
            txt_VucherNo = new TextBox { Name = "txt_VucherNo", Location = new Point(75, 46), Width = 80 };
            txt_Bill = new TextBox { Name = "txt_Bill", Location = new Point(230, 46), Width = 100, Tag = 0 };
            txt_job = new TextBox { Name = "txt_job", Location = new Point(430, 46), Width = 120 };
            txtmsk_Date = new MaskedTextBox { Name = "txtmsk_Date", Location = new Point(610, 46), Width = 90, Mask = "00/00/0000" };
            gpBx_Head_1.Controls.AddRange(new Control[] {
                Caption("Mill:", 8, 18), txt_MainAc, Caption("Weaver:", 320, 18), txt_Account, Caption("Delivery:", 625, 18), txt_delivery,
                Caption("Voucher:", 8, 46), txt_VucherNo, Caption("Challan:", 170, 46), txt_Bill, Caption("Job Card:", 360, 46), txt_job,
                Caption("Date:", 565, 46), txtmsk_Date });
            MCalendar = new MonthCalendar { Name = "MCalendar", Location = new Point(620, 82), Visible = false };
            flx_AccList = new C1FlexGrid { Name = "flx_AccList", Location = new Point(75, 82), Size = new Size(620, 250), Visible = false };
            flx_Entry = new C1FlexGrid { Name = "flx_Entry", Location = new Point(8, 88), Size = new Size(960, 250) };
            lbl_total = new Label { Name = "lbl_total", Location = new Point(8, 342), AutoSize = true, Text = "0 Pcs" };
            flx_AddLess = new C1FlexGrid { Name = "flx_AddLess", Location = new Point(8, 362), Size = new Size(560, 110) };
            flx_Misc = new C1FlexGrid { Name = "flx_Misc", Location = new Point(8, 478), Size = new Size(960, 46) };
            flx_Misc_Defalt = new C1FlexGrid { Name = "flx_Misc_Defalt", Location = new Point(575, 362), Size = new Size(393, 110) };
            lbl_NetAmt = new Label { Name = "lbl_NetAmt", Location = new Point(8, 532), AutoSize = true, Font = new Font(Font.FontFamily, 12f, FontStyle.Bold), Text = "0.00" };
            btn_copybill = new Button { Name = "btn_copybill", Text = "Copy Bill", Location = new Point(660, 530), Width = 95 };
            btn_Save = new Button { Name = "btn_Save", Text = "Save [Ctrl+S]", Location = new Point(765, 530), Width = 95 };
            btn_Close = new Button { Name = "btn_Close", Text = "Close [F9]", Location = new Point(870, 530), Width = 95 };
            ErrProvdr = new ErrorProvider { ContainerControl = this };
            ctxGrid = new ContextMenuStrip();
            ClientSize = new Size(976, 565);
            Controls.AddRange(new Control[] { MCalendar, flx_AccList, gpBx_Head_1, flx_Entry, lbl_total, flx_AddLess, flx_Misc_Defalt, flx_Misc, lbl_NetAmt, btn_copybill, btn_Save, btn_Close });
            KeyPreview = true;
            Name = "jobworkoutfrm";
            Text = "Job Work Outward";
        }
    }
}
