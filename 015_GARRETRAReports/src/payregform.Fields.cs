// Field declarations for the controls that payregform.Designer.cs creates in InitializeComponent.
// The designer file assigns them; their declarations were not part of it.
namespace GARRETRA.Reports
{
	public partial class payregform
	{
		/// <summary>
		/// Container for designer components; the field starts null and InitializeComponent is what
		/// would assign it.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		// The form's state, as the constructor, ShowMeNow and CloseMe in payregform.Selection.cs set it.
		private int _USERID;
		/// <summary>
		/// Database name passed to the constructor; Services is built from it, and GetTemplates
		/// switches CONN back to the database prefix followed by this name after reading templates.
		/// </summary>
		private string _DATABASENAME;
		/// <summary>
		/// The constructor sets this to an empty string.
		/// </summary>
		private string PARTY_ADDRESS;
		/// <summary>
		/// Register rows: the constructor creates an empty table, each Show replaces it with a
		/// freshly filled PAY_REGISTER table bound to flx, and CloseMe disposes whichever table is
		/// current.
		/// </summary>
		private System.Data.DataTable DTBLE_DATA;
		/// <summary>
		/// Created in the constructor and disposed in CloseMe, like DTBLE_COMPANY.
		/// </summary>
		private System.Data.DataTable DTBLE_LEDGER;
		private System.Data.DataTable DTBLE_COMPANY;
		/// <summary>
		/// Fills txt_account's lookups and the company and menu checked combos from the database
		/// through CONN.
		/// </summary>
		private GARRETRA.Common.ControlBindings common;
		/// <summary>
		/// Supplies the company's period start and end that InitializeCtrls puts into the date
		/// boxes.
		/// </summary>
		private GARRETRA.Validators.verify validator;
		/// <summary>
		/// Source of the connection string, the database prefix and the number of decimals a
		/// company uses; CloseMe sets it to null.
		/// </summary>
		private RaldaDor.Services.Fetch Services;
		/// <summary>
		/// Opened in the constructor and left open until CloseMe's finally block closes it;
		/// GetTemplates points it at another database for a moment and then switches it back.
		/// </summary>
		private MySql.Data.MySqlClient.MySqlConnection CONN;
		/// <summary>
		/// Company passed to ShowMeNow; it selects the decimals, the period dates, the company list
		/// and the account lookup.
		/// </summary>
		private int COMPANY_ID;
		/// <summary>
		/// Set to 401 by ShowMeNow; it picks the rep_master rows in GetTemplates and is passed to
		/// Settings.
		/// </summary>
		private int _REP_ID;
		private int _REP_FRM_ID;
		private string _REP_NAME;
		/// <summary>
		/// "0." followed by one zero per decimal place: for 2 decimals Space(2) gives two spaces,
		/// each is replaced by "0", and the result is "0.00".
		/// </summary>
		private string COMPANY_DESIMALS_FORMAT;
		/// <summary>
		/// Created in ShowMeNow and closed in CloseMe; GetColName and GetHAVING ask it for column
		/// names and data types by caption.
		/// </summary>
		private GARRETRA.Reports.@interface.Settings _SETTINGS;
		/// <summary>
		/// ShowMeNow fills it with 0, 1 and 2.
		/// </summary>
		private BillGridColumns bgrdcol;

		/// <summary>Column indexes of the template grid: serial number, template name, template id.</summary>
		private struct BillGridColumns
		{
			public int srno;
			public int template;
			public int id;
		}
		internal DevExpress.LookAndFeel.DefaultLookAndFeel lookfeel;
		/// <summary>
		/// Holds one "Report Templates" group: a "New" item tagged 0, then one item per rep_master
		/// row tagged with that row's TrnasID.
		/// </summary>
		internal DevExpress.XtraNavBar.NavBarControl navbar;
		internal DevExpress.XtraLayout.LayoutControl layoutControl1;
		internal DevExpress.XtraEditors.LabelControl lbl_sig;
		/// <summary>
		/// Register grid; Show binds DTBLE_DATA to it, and Print does nothing while it has only
		/// fixed rows.
		/// </summary>
		internal C1.Win.C1FlexGrid.C1FlexGrid flx;
		internal System.Windows.Forms.ContextMenuStrip cmstrip;
		internal DevExpress.XtraEditors.SimpleButton btn_next;
		/// <summary>
		/// Show writes the number of bills fetched here.
		/// </summary>
		internal DevExpress.XtraEditors.LabelControl lbl_fnd_resut;
		internal DevExpress.XtraEditors.TextEdit txt_seachtxt;
		internal DevExpress.XtraEditors.ComboBoxEdit cmb_sech_cols;
		internal DevExpress.XtraEditors.LabelControl LabelControl1;
		internal DevExpress.XtraEditors.SimpleButton btn_prev;
		internal DevExpress.XtraEditors.CheckEdit chk_colmnsumm;
		/// <summary>
		/// Value side of the single condition that GetHAVING builds from cmb_con_fields,
		/// cmb_operator and this text.
		/// </summary>
		internal DevExpress.XtraEditors.TextEdit txt_condition;
		internal DevExpress.XtraEditors.ComboBoxEdit cmb_operator;
		internal DevExpress.XtraEditors.ComboBoxEdit cmb_con_fields;
		/// <summary>
		/// The two sort choices, with "NONE" meaning none; any other caption is mapped to a column
		/// and appended to ORDER BY.
		/// </summary>
		internal DevExpress.XtraEditors.ComboBoxEdit cmb_gp2;
		internal DevExpress.XtraEditors.ComboBoxEdit cmb_gp1;
		internal DevExpress.XtraEditors.TextEdit txt_to_dt;
		internal DevExpress.XtraEditors.TextEdit txt_frm_dt;
		/// <summary>
		/// Lookup whose EditValue is the id used by GetWHERE's account filter; an invalid entry is
		/// reset to 0 on leaving.
		/// </summary>
		internal DevExpress.XtraEditors.LookUpEdit txt_account;
		/// <summary>
		/// Chooses what txt_account filters on (broker, city, account, area, party group, haste or
		/// state).
		/// </summary>
		internal DevExpress.XtraEditors.ComboBoxEdit cmb_account;
		/// <summary>
		/// Checked list of sales menus; its EditValue is placed inside MenuType IN (...).
		/// </summary>
		internal DevExpress.XtraEditors.CheckedComboBoxEdit txt_menu;
		/// <summary>
		/// Paid-state choice: Whole, Full Paid, Part Paid or Pending.
		/// </summary>
		internal DevExpress.XtraEditors.ComboBoxEdit cmb_type;
		internal DevExpress.XtraEditors.CheckEdit chk_editable;
		/// <summary>
		/// Checked company list; its EditValue is placed inside CoID IN (...).
		/// </summary>
		internal DevExpress.XtraEditors.CheckedComboBoxEdit cmb_comp;
		internal DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
		internal DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup2;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem2;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem1;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem12;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem13;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem14;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem3;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem8;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem11;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem6;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem7;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem16;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem10;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem15;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem9;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem5;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem4;
		/// <summary>
		/// Kept expanded but never visible, as ShowMeNow sets it.
		/// </summary>
		internal DevExpress.XtraLayout.LayoutControlGroup lc_find;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem30;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem31;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem32;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem35;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem36;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem33;
		internal DevExpress.XtraEditors.SimpleButton btn_show;
		internal DevExpress.XtraLayout.LayoutControl LayoutControl2;
		/// <summary>
		/// Disabled by ShowMeNow, as btn_save is.
		/// </summary>
		internal DevExpress.XtraEditors.SimpleButton btn_proper;
		internal DevExpress.XtraEditors.ProgressBarControl pbar;
		internal DevExpress.XtraEditors.SimpleButton btn_print;
		internal DevExpress.XtraEditors.SimpleButton btn_close;
		internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup3;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem19;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem20;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem18;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem17;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem34;
		internal DevExpress.XtraBars.Docking.DockManager dckmanger;
		internal DevExpress.XtraBars.Docking.DockPanel dp_property;
		internal DevExpress.XtraBars.Docking.ControlContainer DockPanel1_Container;
		internal DevExpress.XtraLayout.LayoutControl LayoutControl3;
		internal DevExpress.XtraEditors.SimpleButton btn_expre;
		internal DevExpress.XtraEditors.SimpleButton btn_save;
		internal DevExpress.XtraEditors.SimpleButton btn_fmla_save;
		internal DevExpress.XtraEditors.SimpleButton btn_fmla_cancel;
		internal DevExpress.XtraEditors.SimpleButton btn_remexps;
		internal DevExpress.XtraEditors.GroupControl GroupControl1;
		internal C1.Win.C1FlexGrid.C1FlexGrid FLX_PRO;
		internal DevExpress.XtraEditors.GroupControl GroupControl2;
		internal DevExpress.XtraEditors.CheckEdit chk_saveas;
		internal DevExpress.XtraEditors.TextEdit txt_name;
		internal DevExpress.XtraEditors.LabelControl LabelControl2;
		internal DevExpress.XtraEditors.SimpleButton btn_delete;
		internal DevExpress.XtraEditors.MemoEdit txt_fmla_edit;
		internal DevExpress.XtraEditors.ListBoxControl lst_fmla_flds;
		internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup4;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem22;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem21;
		/// <summary>
		/// Collapsed by ShowMeNow.
		/// </summary>
		internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup5;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem23;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem25;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem26;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem24;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem27;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem28;
		internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem29;
		internal DevExpress.XtraEditors.PanelControl PanelControl2;
		internal DevExpress.XtraGrid.Views.BandedGrid.GridBand GridBand2;
		internal DevExpress.XtraGrid.Views.BandedGrid.GridBand GridBand1;
		internal DevExpress.XtraEditors.TextEdit TextEdit1;
	}
}
