// The controls that Salesfrm's InitializeComponent creates: the designer piece of the checkout
// builds and lays them out but their declarations were not in it.
namespace GARRETRA.Retail
{
    public partial class Salesfrm
    {
        private System.ComponentModel.IContainer components = null;
        internal DevExpress.XtraEditors.StyleController styCtrls;
        internal DevExpress.XtraLayout.LayoutControl LayoutControl1;
        internal DevExpress.XtraEditors.SimpleButton btnRefresh;
        internal DevExpress.XtraEditors.RadioGroup rb_pymodes;
        /// <summary>
        /// The amount the customer hands over; when it is validated, the net amount is subtracted
        /// from it and the result goes to lbl_balance, or the balance is cleared if the text is not
        /// a number.
        /// </summary>
        internal DevExpress.XtraEditors.TextEdit txtRecdAmt;
        /// <summary>
        /// Disabled each time a new bill is prepared.
        /// </summary>
        internal DevExpress.XtraEditors.SimpleButton btnPrint;
        /// <summary>
        /// Item lines of the bill below a fixed header row 0; MergeRows reads its DESC1, ITCODE,
        /// uid, QTY, RATE and PUR_BAL_MTRS columns by name and may remove rows while merging.
        /// </summary>
        internal C1.Win.C1FlexGrid.C1FlexGrid flx_Entry;
        /// <summary>
        /// Reset to an EditValue of -1 for each new bill.
        /// </summary>
        internal DevExpress.XtraEditors.LookUpEdit lueSalesMan;
        internal DevExpress.XtraEditors.TextEdit txtRemarks;
        internal DevExpress.XtraEditors.CheckEdit chkbxSelMve;
        internal DevExpress.XtraEditors.SimpleButton btnPrevious;
        /// <summary>
        /// Its caption selects the action: exactly "New [Ctrl+PgUp]" starts a new bill, and any
        /// other caption moves to the next saved bill.
        /// </summary>
        internal DevExpress.XtraEditors.SimpleButton btnNext;
        internal DevExpress.XtraEditors.SimpleButton btnSave;
        internal DevExpress.XtraEditors.SimpleButton btnClose;
        /// <summary>
        /// Every cell of its row 0 is blanked when a new bill is prepared.
        /// </summary>
        internal C1.Win.C1FlexGrid.C1FlexGrid flx_ETotals;
        /// <summary>
        /// Add/less lines below the header row; a new bill leaves one blank line, and GetStaticAL
        /// may replace them with up to two configured lines.
        /// </summary>
        internal C1.Win.C1FlexGrid.C1FlexGrid flx_AddLess;
        internal DevExpress.XtraEditors.LookUpEdit lueParty;
        internal DevExpress.XtraEditors.LookUpEdit lueAccount;
        internal System.Windows.Forms.MaskedTextBox txtBDT;
        /// <summary>
        /// Its text is the second dash-separated part of the printed barcode value.
        /// </summary>
        internal DevExpress.XtraEditors.TextEdit txtVHNO;
        /// <summary>
        /// Tag holds the id of the loaded bill, or 0 when none is loaded; navigation, the bill list
        /// and printing all read or set it.
        /// </summary>
        internal DevExpress.XtraEditors.TextEdit txtBNO;
        internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup1;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem12;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem13;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem15;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem16;
        internal DevExpress.XtraLayout.SimpleSeparator SimpleSeparator5;
        internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup3;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem6;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem8;
        internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup4;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem2;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem1;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem3;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem4;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem5;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem20;
        internal DevExpress.XtraLayout.EmptySpaceItem EmptySpaceItem2;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem19;
        internal DevExpress.XtraLayout.LayoutControlGroup ADDLESS_GRP;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem7;
        internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup5;
        /// <summary>
        /// Shows 0.00 on a new bill and must hold a plain number, since the balance reads it with
        /// Val.
        /// </summary>
        internal DevExpress.XtraLayout.SimpleLabelItem lbl_NetAmt;
        internal DevExpress.XtraLayout.SimpleLabelItem SimpleLabelItem3;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem18;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem9;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem11;
        internal DevExpress.XtraLayout.SimpleLabelItem lbl_balance;
        internal DevExpress.XtraLayout.SimpleLabelItem SimpleLabelItem2;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem17;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem14;
        internal DevExpress.XtraLayout.EmptySpaceItem EmptySpaceItem4;
        internal C1.Win.C1FlexGrid.C1FlexGrid flx_ItemList;
        internal System.Windows.Forms.TextBox txt_GrdEditor;
        internal DevExpress.XtraBars.Docking.DockManager dckMnger;
        internal DevExpress.XtraBars.Docking.DockPanel dckPanel;
        internal DevExpress.XtraBars.Docking.ControlContainer DockPanel1_Container;
        internal DevExpress.XtraLayout.LayoutControl LayoutControl2;
        internal System.Windows.Forms.PictureBox PictureBox1;
        /// <summary>
        /// Rebound to each new query result from GetSalesBill, after which the ID, VHNO and DATE
        /// columns are hidden.
        /// </summary>
        internal DevExpress.XtraGrid.GridControl grdPurchases;
        /// <summary>
        /// A click loads the bill named by the focused row's ID column.
        /// </summary>
        internal DevExpress.XtraGrid.Views.Grid.GridView GridView1;
        /// <summary>
        /// Enabled only while a chosen day is listed; its changes reload the list only when index 1
        /// is selected.
        /// </summary>
        internal DevExpress.XtraEditors.DateEdit dtEdit;
        /// <summary>
        /// Index 0 lists bills created today and any other index those created on dtEdit's date;
        /// each change reloads grdPurchases.
        /// </summary>
        internal DevExpress.XtraEditors.RadioGroup rbgrp_purchases;
        internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup2;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem21;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem22;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem23;
        internal DevExpress.XtraLayout.SimpleLabelItem SimpleLabelItem1;
        internal DevExpress.XtraLayout.SimpleLabelItem SimpleLabelItem4;
        /// <summary>
        /// These two labels sum QTY and AMOUNT over the listed bills, and both show 0.00 when no
        /// bills are found.
        /// </summary>
        internal DevExpress.XtraLayout.SimpleLabelItem lbl_totQty;
        internal DevExpress.XtraLayout.SimpleLabelItem lbl_totAmt;
        internal DevExpress.XtraLayout.EmptySpaceItem EmptySpaceItem1;
        internal DevExpress.XtraLayout.SimpleSeparator SimpleSeparator1;
        internal DevExpress.XtraLayout.EmptySpaceItem EmptySpaceItem5;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem10;
    }
}
