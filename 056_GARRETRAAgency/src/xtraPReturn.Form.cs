/*
 * Builds and opens a detail form for entering or reloading an agency purchase return. Control
 * properties rewire their event handlers whenever a new control is assigned. The constructor
 * builds helper objects, creates the data service from the database name and opens one MySQL
 * connection that the form keeps using. xShow stores the company, user and menu context, reads
 * config values, runs SetCtrls and then SetEntryPad. SetEntryPad decides whether the form is shown
 * for a new entry, loaded with an existing bill, or closed. CloseMe releases reservations,
 * disposes helpers and the form, and always closes the connection.
 */
using DevExpress.XtraEditors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using sysmanage;
using RaldaDor.Services;
using System;
using System.Data;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace GARRETRA.Agency
{
    public partial class xtraPReturn : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// The setter detaches the same four handlers from the previous grid before attaching them
        /// to the new one. Reassigning the grid therefore never leaves handlers on the old grid or
        /// subscribes them twice; null detaches them all. Its KeyDown handler is flxEntry_KeyDown.
        /// </summary>
        internal virtual C1.Win.C1FlexGrid.C1FlexGrid FLXADDLESS
        {
            get
            {
                return _FLXADDLESS;
            }

            // Synchronized locks on the form instance for the setter only, so concurrent
            // assignments run one at a time while the getter takes no lock.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                KeyEventHandler eventHandler = flxEntry_KeyDown;
                C1.Win.C1FlexGrid.RowColEventHandler eventHandler1 = flxAddLess_AfterEdit;
                C1.Win.C1FlexGrid.RowColEventHandler eventHandler2 = flxAddLess_BeforeEdit;
                KeyPressEventHandler eventHandler3 = flxAddLess_KeyPress;
                if (_FLXADDLESS != null)
                {
                    _FLXADDLESS.KeyDown -= eventHandler;
                    _FLXADDLESS.AfterEdit -= eventHandler1;
                    _FLXADDLESS.BeforeEdit -= eventHandler2;
                    _FLXADDLESS.KeyPress -= eventHandler3;
                }

                _FLXADDLESS = value;
                if (_FLXADDLESS != null)
                {
                    _FLXADDLESS.KeyDown += eventHandler;
                    _FLXADDLESS.AfterEdit += eventHandler1;
                    _FLXADDLESS.BeforeEdit += eventHandler2;
                    _FLXADDLESS.KeyPress += eventHandler3;
                }
            }
        }

        /// <summary>
        /// Layout items and plain text boxes only store the value, because no events are wired for
        /// them.
        /// </summary>
        internal virtual DevExpress.XtraLayout.LayoutControlItem LayoutControlItem26
        {
            get
            {
                return _LayoutControlItem26;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LayoutControlItem26 = value;
            }
        }

        internal virtual DevExpress.XtraLayout.EmptySpaceItem EmptySpaceItem1
        {
            get
            {
                return _EmptySpaceItem1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _EmptySpaceItem1 = value;
            }
        }

        /// <summary>
        /// Only CheckedChanged is wired, and it follows the checkbox across reassignment in the
        /// same detach-then-attach way.
        /// </summary>
        internal virtual CheckEdit CHK_MOVE
        {
            get
            {
                return _CHK_MOVE;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = CHK_MOVE_CheckedChanged;
                if (_CHK_MOVE != null)
                {
                    _CHK_MOVE.CheckedChanged -= eventHandler;
                }

                _CHK_MOVE = value;
                if (_CHK_MOVE != null)
                {
                    _CHK_MOVE.CheckedChanged += eventHandler;
                }
            }
        }

        internal virtual DevExpress.XtraLayout.LayoutControlItem LayoutControlItem2
        {
            get
            {
                return _LayoutControlItem2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LayoutControlItem2 = value;
            }
        }

        /// <summary>
        /// Whether this box and TXT_SDAYS can be edited is decided in SetCtrls from a config flag.
        /// </summary>
        internal virtual TextEdit TXT_DHARA
        {
            get
            {
                return _TXT_DHARA;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TXT_DHARA = value;
            }
        }

        internal virtual DevExpress.XtraLayout.LayoutControlItem LayoutControlItem4
        {
            get
            {
                return _LayoutControlItem4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LayoutControlItem4 = value;
            }
        }

        internal virtual TextEdit TXT_SDAYS
        {
            get
            {
                return _TXT_SDAYS;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TXT_SDAYS = value;
            }
        }

        internal virtual DevExpress.XtraLayout.LayoutControlItem LayoutControlItem5
        {
            get
            {
                return _LayoutControlItem5;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LayoutControlItem5 = value;
            }
        }

        internal virtual SimpleButton BTN_PRINT
        {
            get
            {
                return _BTN_PRINT;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = BTN_PRINT_Click;
                if (_BTN_PRINT != null)
                {
                    _BTN_PRINT.Click -= eventHandler;
                }

                _BTN_PRINT = value;
                if (_BTN_PRINT != null)
                {
                    _BTN_PRINT.Click += eventHandler;
                }
            }
        }

        internal virtual DevExpress.XtraLayout.LayoutControlItem LayoutControlItem9
        {
            get
            {
                return _LayoutControlItem9;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LayoutControlItem9 = value;
            }
        }

        internal virtual TextEdit TXT_PURC_BILL
        {
            get
            {
                return _TXT_PURC_BILL;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // Two handlers are moved together, so the key filter and the text-change reaction
                // always sit on the same text box.
                KeyPressEventHandler eventHandler = TXT_PURC_BILL_KeyPress;
                EventHandler eventHandler1 = TXT_PURC_BILL_TextChanged;
                if (_TXT_PURC_BILL != null)
                {
                    _TXT_PURC_BILL.KeyPress -= eventHandler;
                    _TXT_PURC_BILL.TextChanged -= eventHandler1;
                }

                _TXT_PURC_BILL = value;
                if (_TXT_PURC_BILL != null)
                {
                    _TXT_PURC_BILL.KeyPress += eventHandler;
                    _TXT_PURC_BILL.TextChanged += eventHandler1;
                }
            }
        }

        internal virtual DevExpress.XtraLayout.LayoutControlItem LayoutControlItem28
        {
            get
            {
                return _LayoutControlItem28;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LayoutControlItem28 = value;
            }
        }

        internal virtual DevExpress.XtraEditors.ComboBoxEdit CMB_CUST_COMPANY
        {
            get
            {
                return _CMB_CUST_COMPANY;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = CMB_CUST_COMPANY_SelectedIndexChanged;
                if (_CMB_CUST_COMPANY != null)
                {
                    _CMB_CUST_COMPANY.SelectedIndexChanged -= eventHandler;
                }

                _CMB_CUST_COMPANY = value;
                if (_CMB_CUST_COMPANY != null)
                {
                    _CMB_CUST_COMPANY.SelectedIndexChanged += eventHandler;
                }
            }
        }

        internal virtual DevExpress.XtraLayout.LayoutControlItem LayoutControlItem29
        {
            get
            {
                return _LayoutControlItem29;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LayoutControlItem29 = value;
            }
        }

        /// <summary>
        /// The date editor shares the txtBillDate_KeyPress handler. SetCtrls sets its value to
        /// today as a dd/MM/yyyy string.
        /// </summary>
        internal virtual C1.Win.C1Input.C1DateEdit TXT_DNOTE_DT
        {
            get
            {
                return _TXT_DNOTE_DT;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                KeyPressEventHandler eventHandler = txtBillDate_KeyPress;
                if (_TXT_DNOTE_DT != null)
                {
                    _TXT_DNOTE_DT.KeyPress -= eventHandler;
                }

                _TXT_DNOTE_DT = value;
                if (_TXT_DNOTE_DT != null)
                {
                    _TXT_DNOTE_DT.KeyPress += eventHandler;
                }
            }
        }

        internal virtual DevExpress.XtraLayout.LayoutControlItem LayoutControlItem30
        {
            get
            {
                return _LayoutControlItem30;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LayoutControlItem30 = value;
            }
        }

        public xtraPReturn(string databaseName)
        {
            // Form-level closing, key and resize handlers are attached here in code, before
            // InitializeComponent runs.
            FormClosing += xtraPurchdetails_FormClosing;
            KeyDown += xtraPurchdetails_KeyDown;
            Resize += xtraPurchdetails_Resize;
            this.InitializeComponent();
            // Defaults that xShow and SetCtrls depend on: no party-wise product mode, Windows
            // print mode, no account posting, and a due date of today.
            _PARTYWISE_ITEMS = GARRETRA.Common.Enumerations.ProductManageMode.NONE;
            BILL_MOVE_SELECTED_ACTION = "";
            PRINTMODE = "WINDOWS";
            _POST_IN_AC = false;
            _DUEDT = DateAndTime.Now.Date;
            _CONFIG = new GARRETRA.Core.ConfigReader();
            _COMN_SAVER = new GARRETRA.Common.DataSaver();
            _COMNFUNC = new GARRETRA.Common.comfunc();
            EvaluatEv = new ExpressionEv.ComputeExpressions();
            _Validator = new GARRETRA.Validators.verify();
            // The service is bound to the given database and supplies the connection string for
            // the single connection the form keeps open.
            _Services = new Fetch(databaseName);
            _CONN = new MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString);
            try
            {
                // If the open fails, the error is shown with a "[New]" prefix and CloseMe disposes
                // the form, yet the constructor still returns the object to its caller.
                _CONN.Open();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                XtraMessageBox.Show("[New]" + ex.Message, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                CloseMe();
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Reservations are released first because they need the still-open connection. After that
        /// the add/less table, the service and the form itself are disposed.
        /// </summary>
        private void CloseMe()
        {
            try
            {
                // Any exception here is swallowed. A failing step skips every step after it, but
                // the finally block below still runs.
                try
                {
                    _CONFIG = null;
                    // Both releases are keyed by the form's Tag converted to an integer and by the
                    // drive serial that SetCtrls reads. The edit-mode release also uses the menu
                    // type.
                    _Services.ReleaseVoucherReservation(Conversions.ToInteger(Tag), _DSERIAL, _CONN);
                    _Services.ReleaseEditModeReserveations(Conversions.ToInteger(Tag), _DSERIAL, _MENUTYPE, _CONN);
                    _COMN_SAVER = null;
                    // DTBLE_ADDLESS is created in SetCtrls, so it is disposed only when SetCtrls
                    // has already run.
                    if (DTBLE_ADDLESS != null)
                        DTBLE_ADDLESS.Dispose();
                    _Services.Dispose();
                    _Validator = null;
                    _Services = null;
                    // Disposes the form itself and suppresses finalization, since cleanup has
                    // already been done.
                    Dispose(true);
                    GC.SuppressFinalize(this);
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }
            }
            finally
            {
                // Runs whatever happened above. It closes the connection only when it exists and
                // is not already closed, so a second call does nothing.
                if (!Information.IsNothing(_CONN) && _CONN.State != ConnectionState.Closed)
                    _CONN.Close();
            }
        }

        /// <summary>
        /// Order matters: context fields are set before SetCtrls, which uses _COMPANYID and the
        /// connection. SetEntryPad then decides whether the form is shown or closed. A billid of 0
        /// means a new entry; any other value loads that bill.
        /// </summary>
        public void xShow(Form parant, int companyid, int userid, int menutype, string acyear, int billid = 0)
        {
            MdiParent = parant;
            _COMPANYID = companyid;
            _CURRENT_COMPANY = _COMPANYID;
            _USERID = userid;
            _MENUTYPE = menutype;
            _ACYEAR = acyear;
            NET_AMOUNT = 0.0;
            ACTUAL_NET_AMOUNT = 0.0;
            // Placeholder format that SetCtrls replaces with one based on the company's decimal
            // count.
            COMPANY_DESIMALS_FORMAT = "0.00";
            // Val takes the leading number of the config value, and a non-numeric value gives 0.
            // The result is rounded to even and cast with overflow checking. For example, "30"
            // gives 30, "12.6" gives 13 and "12.5" gives 12, while a value beyond the int range
            // throws OverflowException.
            _EPTID = checked((int)Math.Round(Conversion.Val(RuntimeHelpers.GetObjectValue(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.EPARTYID, _CONN, 0)))));
            _TOTDAYS = checked((int)Math.Round(Conversion.Val(RuntimeHelpers.GetObjectValue(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.DUEDAYS, _CONN, 0)))));
            Text = "Agency Purchase Return - Detail";
            SetCtrls();
            if (SetEntryPad())
            {
                // For a new entry the form is shown first and numbers are generated afterwards.
                // For an existing bill the id is kept in TXT_BILNO.Tag and the bill is loaded
                // before the form becomes visible.
                if (billid == 0)
                {
                    Show();
                    AutoGenerations();
                    // SetCtrls resets this flag to false, so the last bill's party is filled in
                    // only if something after SetCtrls sets it.
                    if (REPEAT_PARTY_ACCOUNT)
                        SetLastBillParty();
                }
                else
                {
                    TXT_BILNO.Tag = billid;
                    PrepareToLoadBill();
                    Show();
                }

                AlignGrdCols();
                TXT_CUSTOMER.Select();
                TXT_CUSTOMER.Focus();

            }
            else
            {
                // When SetEntryPad refuses, the form is disposed without ever being shown.
                CloseMe();
            }
        }

        /// <summary>
        /// Resets entry state and applies config-driven enabling, then loads the lists the entry
        /// controls need. Any exception shows a "[SetCtrls]" message and skips the remaining steps,
        /// yet xShow still goes on to SetEntryPad.
        /// </summary>
        private void SetCtrls()
        {
            try
            {
                TXT_SLIPNO.Text = "0";
                btnNew.Enabled = false;
                REPEAT_PARTY_ACCOUNT = false;
                // The C: drive serial identifies this machine in the reservations that CloseMe
                // releases.
                _DSERIAL = DriveInformation.GetDriveSerialNumber('C');
                GENERATEDBILL = "";
                // Created here, which is why CloseMe checks it for null before disposing.
                DTBLE_ADDLESS = new DataTable();
                _BCKCOLOR = Color.LightSkyBlue;
                _EDITMODE = false;
                ROUNDOFF_NET_AMT = false;
                // The company's decimal count becomes a .NET number format. For example, 3 gives
                // Space(3) = "   ", which becomes "000" and then "0.000", while 0 gives "0.".
                COMPANY_DESIMALS_FORMAT = "0." + Strings.Replace(Strings.Space(_Services.GetCoDesimalsUsed(_COMPANYID, _CONN)), " ", "0");
                // Zero tags mark that no supplier or customer has been chosen yet.
                TXT_SUPPLIER.Tag = 0;
                LAYOUT_ITM_SUPP.Tag = 0;
                TXT_CUSTOMER.Tag = 0;

                TXT_BIL_DT.Value = DateAndTime.Now.Date.ToString("dd/MM/yyyy");
                TXT_DNOTE_DT.Value = DateAndTime.Now.Date.ToString("dd/MM/yyyy");
                txtLRDt.Value = DateAndTime.Now.Date.ToString("dd/MM/yyyy");

                // Each optional field is enabled from its own config tag. A value that cannot be
                // converted to Boolean throws and ends setup in the catch below.
                txtLRNo.Enabled = Conversions.ToBoolean(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.LRNO, _CONN, 0));
                txtLRDt.Enabled = Conversions.ToBoolean(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.LRDATE, _CONN, 0));
                cmbTransp.Enabled = Conversions.ToBoolean(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.TRANSPORT, _CONN, 0));
                txtCases.Enabled = Conversions.ToBoolean(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.IDCASES, _CONN, 0));
                cmbItems.Enabled = Conversions.ToBoolean(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.ITEMNUMBER, _CONN, 0));
                txtDest.Enabled = Conversions.ToBoolean(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.DESTINATION, _CONN, 0));
                txtTerms.Enabled = Conversions.ToBoolean(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.TERMSCONDITIONS, _CONN, 0));
                txtRemarks.Enabled = Conversions.ToBoolean(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.REMARKS, _CONN, 0));

                // The due-days fields are enabled only when the config value equals 1. Any other
                // value, including a missing one, disables both.
                if (Operators.ConditionalCompareObjectEqual(_CONFIG.get_GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.MANDATORYDUEDAYSST, _CONN, 0), 1, false))
                {
                    TXT_DHARA.Enabled = true;
                    TXT_SDAYS.Enabled = true;
                }
                else
                {
                    TXT_DHARA.Enabled = false;
                    TXT_SDAYS.Enabled = false;
                }

                // These load only after the company format and flags are set. Any earlier failure
                // leaves the lists empty.
                LoadCustomerCompanyList(_COMPANYID);
                InitializeObjects();
                LoadAddLess();
                LoadTransport();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                XtraMessageBox.Show("[SetCtrls]\r\n" + ex.Message, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                ProjectData.ClearProjectError();
            }
        }
    }
}
