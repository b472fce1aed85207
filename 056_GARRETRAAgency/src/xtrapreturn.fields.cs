// The declarations of the agency purchase return (xtraPReturn) that its designer and pieces use and
// that are not in the checkout: the backing fields of the controls whose properties are declared in
// xtraPReturn.Form.cs, the other controls of the designer, and the form's state.
using System;
using System.Data;
using System.Drawing;
using MySql.Data.MySqlClient;

namespace GARRETRA.Agency
{
    public partial class xtraPReturn
    {
        /// <summary>
        /// The underscore-prefixed controls are private, so code outside this class cannot reach
        /// them directly. The internal controls, from GroupControl1 on, can be read by any code in
        /// the same assembly. No control is constructed in this file, so each field holds null
        /// until something assigns it.
        /// </summary>
        private DevExpress.XtraEditors.SimpleButton _BTN_PRINT;
        private DevExpress.XtraEditors.CheckEdit _CHK_MOVE;
        private DevExpress.XtraEditors.ComboBoxEdit _CMB_CUST_COMPANY;
        private DevExpress.XtraLayout.EmptySpaceItem _EmptySpaceItem1;
        private C1.Win.C1FlexGrid.C1FlexGrid _FLXADDLESS;
        private DevExpress.XtraLayout.LayoutControlItem _LayoutControlItem2;
        private DevExpress.XtraLayout.LayoutControlItem _LayoutControlItem26;
        private DevExpress.XtraLayout.LayoutControlItem _LayoutControlItem28;
        private DevExpress.XtraLayout.LayoutControlItem _LayoutControlItem29;
        private DevExpress.XtraLayout.LayoutControlItem _LayoutControlItem30;
        private DevExpress.XtraLayout.LayoutControlItem _LayoutControlItem4;
        private DevExpress.XtraLayout.LayoutControlItem _LayoutControlItem5;
        private DevExpress.XtraLayout.LayoutControlItem _LayoutControlItem9;
        private DevExpress.XtraEditors.TextEdit _TXT_DHARA;
        private C1.Win.C1Input.C1DateEdit _TXT_DNOTE_DT;
        private DevExpress.XtraEditors.TextEdit _TXT_PURC_BILL;
        private DevExpress.XtraEditors.TextEdit _TXT_SDAYS;
        internal DevExpress.XtraEditors.GroupControl GroupControl1;
        internal DevExpress.XtraEditors.GroupControl GroupControl2;
        internal DevExpress.XtraLayout.LayoutControlItem LAYOUT_ITM_SUPP;
        internal DevExpress.XtraLayout.LayoutControl LayoutControl1;
        internal DevExpress.XtraLayout.LayoutControl LayoutControl2;
        internal DevExpress.XtraLayout.LayoutControl LayoutControl3;
        internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup1;
        internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup2;
        internal DevExpress.XtraLayout.LayoutControlGroup LayoutControlGroup3;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem1;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem10;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem11;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem12;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem13;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem14;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem15;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem16;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem17;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem18;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem19;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem20;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem21;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem22;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem23;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem24;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem25;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem27;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem3;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem6;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem7;
        internal DevExpress.XtraLayout.LayoutControlItem LayoutControlItem8;
        internal DevExpress.XtraLayout.SimpleSeparator SimpleSeparator1;
        /// <summary>
        /// TXT_BIL_DT, txtLRDt and _TXT_DNOTE_DT are the only C1DateEdit editors declared here;
        /// every other text input is a DevExpress TextEdit.
        /// </summary>
        internal DevExpress.XtraEditors.TextEdit TXT_BILNO;
        internal C1.Win.C1Input.C1DateEdit TXT_BIL_DT;
        internal DevExpress.XtraEditors.TextEdit TXT_CUSTOMER;
        internal DevExpress.XtraEditors.TextEdit TXT_NET_AMT;
        internal DevExpress.XtraEditors.TextEdit TXT_ORDER;
        internal DevExpress.XtraEditors.TextEdit TXT_SLIPNO;
        internal DevExpress.XtraEditors.TextEdit TXT_SUPPLIER;
        internal DevExpress.XtraEditors.TextEdit TXT_VHNO;
        internal DevExpress.XtraEditors.SimpleButton btnClose;
        internal DevExpress.XtraEditors.SimpleButton btnNew;
        internal DevExpress.XtraEditors.SimpleButton btnNext;
        internal DevExpress.XtraEditors.SimpleButton btnPrevious;
        internal DevExpress.XtraEditors.SimpleButton btnSave;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbItems;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbTransp;
        /// <summary>
        /// flxEntry, flxTotal and _FLXADDLESS are the three C1FlexGrid grids declared here.
        /// </summary>
        internal C1.Win.C1FlexGrid.C1FlexGrid flxEntry;
        internal C1.Win.C1FlexGrid.C1FlexGrid flxTotal;
        internal DevExpress.XtraLayout.LayoutControlItem layCtrlItm_Vhno;
        internal DevExpress.XtraLayout.LayoutControlItem loItemSlip;
        internal DevExpress.XtraEditors.TextEdit txtCases;
        internal DevExpress.XtraEditors.TextEdit txtDest;
        internal C1.Win.C1Input.C1DateEdit txtLRDt;
        internal DevExpress.XtraEditors.TextEdit txtLRNo;
        internal DevExpress.XtraEditors.TextEdit txtRemarks;
        internal DevExpress.XtraEditors.TextEdit txtTerms;

        /// <summary>
        /// The service, connection, config, saver, function, validator and expression objects are
        /// only declared here. Each stays null until assigned, so calling a member on one before
        /// that throws a NullReferenceException.
        /// </summary>
        private RaldaDor.Services.Fetch _Services;
        /// <summary>
        /// Because the connection is an instance field, every method of this partial class works
        /// with the same MySqlConnection object. Whether it is open at a given moment depends on
        /// the code that creates and opens it, not on this declaration.
        /// </summary>
        private MySqlConnection _CONN;
        private GARRETRA.Core.ConfigReader _CONFIG;
        private GARRETRA.Common.DataSaver _COMN_SAVER;
        private GARRETRA.Common.comfunc _COMNFUNC;
        private GARRETRA.Validators.verify _Validator;
        private ExpressionEv.ComputeExpressions EvaluatEv;
        /// <summary>The company the return is numbered and saved under (the customer's company when numbering is company-wise); _CURRENT_COMPANY is the logged-in one.</summary>
        private int _COMPANYID, _CURRENT_COMPANY, _USERID, _MENUTYPE, _EPTID, _TOTDAYS;
        /// <summary>
        /// _ACYEAR and the strings after it start as empty strings rather than null, so calling
        /// string members on them before assignment does not throw. The ints declared above all
        /// start at 0.
        /// </summary>
        private string _ACYEAR = "";
        private string _DSERIAL = "";
        private string GENERATEDBILL = "";
        private string BILL_MOVE_SELECTED_ACTION = "";
        /// <summary>WINDOWS prints through the report layouts; any other value through the stored text formats.</summary>
        private string PRINTMODE = "WINDOWS";
        /// <summary>
        /// Read as a .NET custom numeric format, 0.00 gives exactly two decimals: 12.5 formats as
        /// 12.50 and 3.456 as 3.46.
        /// </summary>
        private string COMPANY_DESIMALS_FORMAT = "0.00";
        /// <summary>
        /// Both amounts start at 0.0. Being binary doubles, a sum such as 0.1 + 0.2 holds
        /// 0.30000000000000004 and shows as 0.30 only once rounded or formatted.
        /// </summary>
        private double NET_AMOUNT, ACTUAL_NET_AMOUNT;
        /// <summary>
        /// Every flag here starts false, so a check such as if (_EDITMODE) takes the false branch
        /// on a fresh instance until code sets it.
        /// </summary>
        private bool _EDITMODE, ROUNDOFF_NET_AMT, REPEAT_PARTY_ACCOUNT, AUTO_ADD_LESS, _POST_IN_AC;
        /// <summary>
        /// _DUEDT starts as DateTime.MinValue, because a DateTime field cannot be null.
        /// </summary>
        private DateTime _DUEDT;
        private Color _BCKCOLOR = Color.LightSkyBlue;
        /// <summary>
        /// DTBLE_ADDLESS is created empty, with no columns and no rows, so Rows.Count is 0 rather
        /// than the field being null. Columns have to be added, or the table replaced, before rows
        /// can carry values.
        /// </summary>
        private DataTable DTBLE_ADDLESS = new DataTable();
        /// <summary>
        /// _PARTYWISE_ITEMS holds the enum's zero value until assigned.
        /// </summary>
        private GARRETRA.Common.Enumerations.ProductManageMode _PARTYWISE_ITEMS;
        /// <summary>
        /// flxALCols is not constructed here and stays null until assigned.
        /// </summary>
        private AddLessCols flxALCols;
    }
}
