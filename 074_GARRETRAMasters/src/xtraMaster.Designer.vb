Partial Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraMaster))
        Me.TB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_HOME = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl82 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DISP_TO = New DevExpress.XtraEditors.TextEdit()
        Me.GBOX_ACLIST = New DevExpress.XtraEditors.GroupControl()
        Me.FLX_ACLST = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl81 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.TXT_WAPMOB = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl74 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_OWNER = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_ECOMRCE = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl60 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DOS_CD = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl46 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_TRNASP_GSTIN = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COMM_ON = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl42 = New DevExpress.XtraEditors.LabelControl()
        Me.LNK_WEBRESPO = New DevExpress.XtraEditors.LabelControl()
        Me.LNK_NEW_AGENT = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.LNK_SRCH_PINCD = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.LNK_NEWGRP = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.LNK_CHKONLINE = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.TXT_NTRADE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl41 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BUS_MOD = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl40 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_ACGRP_HEAD = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl39 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_HASTE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COURIER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl37 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_DOC_BY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl36 = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_COMM_PAY = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_COMPOSITION = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_SDAYS_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl35 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_INT_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl34 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DAYS_LMIT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl33 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_RATE_LVL = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl32 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DIS_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl31 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_TDS_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl30 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CTIN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl29 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_STIN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_TAN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PAN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_AC_TYPES = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_RMK_TERMS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_STATUS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_ADHAR = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_EMAIL = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PHONE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MOBILE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_AREA = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PERSON = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_TRANSPO = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_AGENT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_ACGRP = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PINCD = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_STATE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_CITY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_DISTRCT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_LOCA = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_STREET = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ACCODE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PARTYGRP = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ACCOUNT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_REP_KEY = New DevExpress.XtraEditors.LabelControl()
        Me.PIC_PROGRS = New System.Windows.Forms.PictureBox()
        Me.TXT_GSTIN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_BUILDG = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_REF_ITEM = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TP_OTHER = New DevExpress.XtraTab.XtraTabPage()
        Me.txtExortCommRate = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl88 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl87 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbCustomerType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl86 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbBusinessType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbMsmeType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl85 = New DevExpress.XtraEditors.LabelControl()
        Me.GBOX_PCK_PERC = New DevExpress.XtraEditors.GroupControl()
        Me.LNK_PACKPERC_LIST = New System.Windows.Forms.LinkLabel()
        Me.FLX_PCK_PERC = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl83 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_RETAILCB = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GBOX_DHARA = New DevExpress.XtraEditors.GroupControl()
        Me.LNK_DHARA_LIST = New System.Windows.Forms.LinkLabel()
        Me.FLX_DHARA = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_TCS_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl80 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BOXLESS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl79 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MSME_DT = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl78 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl77 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MSME_NO = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl76 = New DevExpress.XtraEditors.LabelControl()
        Me.CmbInvLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_FLD_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl75 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SP_DISC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl73 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_RD_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl71 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl84 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl67 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ACNO02 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl66 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_IFSC02 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl65 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BANK02 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl64 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ACNO01 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl63 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_IFSC01 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl62 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BANK01 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl61 = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_LOCK_AC = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl59 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl58 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_LIMT_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_LIMT_DT = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl57 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl56 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_LIMT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl55 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_STK_AC_ALIS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl54 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_STK_CAL_MOD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl53 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_STK_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl43 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl52 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl51 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DAYS_SMS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl50 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl49 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PCK_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl48 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DHARA = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl47 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PCK_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl44 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_RG_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COMM_MOD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_COMM_GST = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl38 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CR_LIMIT = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_FORCE_SMS = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl45 = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_MAIN_ADDRESS = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_RESIDI_ADD = New DevExpress.XtraEditors.MemoEdit()
        Me.TP_BROWSE = New DevExpress.XtraTab.XtraTabPage()
        Me.BTN_TRACE_RETURNS = New DevExpress.XtraEditors.SimpleButton()
        Me.GRD_CTRL = New DevExpress.XtraGrid.GridControl()
        Me.GRD_VIEW = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BTN_EDIT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_DEL = New DevExpress.XtraEditors.SimpleButton()
        Me.TP_TRACKGST = New DevExpress.XtraTab.XtraTabPage()
        Me.FLX_TCK_RETURN = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LNK_TRACK_ONLINE = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.CMB_FYEARS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl69 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_TRK_NAME = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl72 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_TRK_LNAME = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl70 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_TRK_GSTIN = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl68 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_TRACK_BACK = New DevExpress.XtraEditors.SimpleButton()
        Me.PIC_TRACK_PROGRS = New System.Windows.Forms.PictureBox()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_BROWSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL_EDT = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TB_CTRL.SuspendLayout()
        Me.TP_HOME.SuspendLayout()
        CType(Me.TXT_DISP_TO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GBOX_ACLIST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBOX_ACLIST.SuspendLayout()
        CType(Me.FLX_ACLST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WAPMOB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OWNER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ECOMRCE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DOS_CD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TRNASP_GSTIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMM_ON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LNK_NEW_AGENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LNK_SRCH_PINCD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LNK_NEWGRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LNK_CHKONLINE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_NTRADE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BUS_MOD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_HASTE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COURIER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DOC_BY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMM_PAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMPOSITION.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SDAYS_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INT_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DAYS_LMIT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_RATE_LVL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DIS_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TDS_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CTIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TAN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PAN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_AC_TYPES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RMK_TERMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STATUS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADHAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EMAIL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PHONE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MOBILE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_AREA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PERSON.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_TRANSPO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AGENT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_ACGRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PINCD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DISTRCT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LOCA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STREET.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ACCODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTYGRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ACCOUNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_PROGRS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GSTIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_BUILDG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_REF_ITEM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_OTHER.SuspendLayout()
        CType(Me.txtExortCommRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCustomerType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBusinessType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMsmeType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GBOX_PCK_PERC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBOX_PCK_PERC.SuspendLayout()
        CType(Me.FLX_PCK_PERC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_RETAILCB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GBOX_DHARA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBOX_DHARA.SuspendLayout()
        CType(Me.FLX_DHARA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TCS_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOXLESS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MSME_DT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MSME_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MSME_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbInvLayout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FLD_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SP_DISC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RD_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ACNO02.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_IFSC02.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BANK02.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ACNO01.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_IFSC01.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BANK01.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_LOCK_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_LIMT_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_LIMT_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_LIMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STK_AC_ALIS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STK_CAL_MOD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STK_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DAYS_SMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PCK_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DHARA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PCK_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RG_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMM_MOD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_COMM_GST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CR_LIMIT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FORCE_SMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MAIN_ADDRESS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RESIDI_ADD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_BROWSE.SuspendLayout()
        CType(Me.GRD_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_VIEW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_TRACKGST.SuspendLayout()
        CType(Me.FLX_TCK_RETURN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LNK_TRACK_ONLINE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FYEARS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_TRACK_PROGRS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TB_CTRL
        '
        Me.TB_CTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TB_CTRL.Appearance.Options.UseFont = True
        Me.TB_CTRL.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TB_CTRL.AppearancePage.Header.Options.UseFont = True
        Me.TB_CTRL.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TB_CTRL.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TB_CTRL.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TB_CTRL.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TB_CTRL.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TB_CTRL.AppearancePage.HeaderHotTracked.ForeColor = System.Drawing.Color.Red
        Me.TB_CTRL.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.TB_CTRL.AppearancePage.HeaderHotTracked.Options.UseForeColor = True
        Me.TB_CTRL.AppearancePage.PageClient.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TB_CTRL.AppearancePage.PageClient.Options.UseFont = True
        Me.TB_CTRL.Location = New System.Drawing.Point(2, 2)
        Me.TB_CTRL.Name = "TB_CTRL"
        Me.TB_CTRL.SelectedTabPage = Me.TP_HOME
        Me.TB_CTRL.Size = New System.Drawing.Size(986, 501)
        Me.TB_CTRL.TabIndex = 0
        Me.TB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_HOME, Me.TP_OTHER, Me.TP_BROWSE, Me.TP_TRACKGST})
        Me.TB_CTRL.TabStop = False
        '
        'TP_HOME
        '
        Me.TP_HOME.Controls.Add(Me.LabelControl82)
        Me.TP_HOME.Controls.Add(Me.TXT_DISP_TO)
        Me.TP_HOME.Controls.Add(Me.GBOX_ACLIST)
        Me.TP_HOME.Controls.Add(Me.LabelControl81)
        Me.TP_HOME.Controls.Add(Me.PictureEdit1)
        Me.TP_HOME.Controls.Add(Me.TXT_WAPMOB)
        Me.TP_HOME.Controls.Add(Me.LabelControl74)
        Me.TP_HOME.Controls.Add(Me.TXT_OWNER)
        Me.TP_HOME.Controls.Add(Me.CHK_ECOMRCE)
        Me.TP_HOME.Controls.Add(Me.LabelControl60)
        Me.TP_HOME.Controls.Add(Me.TXT_DOS_CD)
        Me.TP_HOME.Controls.Add(Me.LabelControl46)
        Me.TP_HOME.Controls.Add(Me.TXT_TRNASP_GSTIN)
        Me.TP_HOME.Controls.Add(Me.CMB_COMM_ON)
        Me.TP_HOME.Controls.Add(Me.LabelControl42)
        Me.TP_HOME.Controls.Add(Me.LNK_WEBRESPO)
        Me.TP_HOME.Controls.Add(Me.LNK_NEW_AGENT)
        Me.TP_HOME.Controls.Add(Me.LNK_SRCH_PINCD)
        Me.TP_HOME.Controls.Add(Me.LNK_NEWGRP)
        Me.TP_HOME.Controls.Add(Me.LNK_CHKONLINE)
        Me.TP_HOME.Controls.Add(Me.TXT_NTRADE)
        Me.TP_HOME.Controls.Add(Me.LabelControl41)
        Me.TP_HOME.Controls.Add(Me.TXT_BUS_MOD)
        Me.TP_HOME.Controls.Add(Me.LabelControl40)
        Me.TP_HOME.Controls.Add(Me.LBL_ACGRP_HEAD)
        Me.TP_HOME.Controls.Add(Me.LabelControl39)
        Me.TP_HOME.Controls.Add(Me.CMB_HASTE)
        Me.TP_HOME.Controls.Add(Me.CMB_COURIER)
        Me.TP_HOME.Controls.Add(Me.LabelControl37)
        Me.TP_HOME.Controls.Add(Me.CMB_DOC_BY)
        Me.TP_HOME.Controls.Add(Me.LabelControl36)
        Me.TP_HOME.Controls.Add(Me.CHK_COMM_PAY)
        Me.TP_HOME.Controls.Add(Me.CHK_COMPOSITION)
        Me.TP_HOME.Controls.Add(Me.TXT_SDAYS_PERC)
        Me.TP_HOME.Controls.Add(Me.LabelControl35)
        Me.TP_HOME.Controls.Add(Me.TXT_INT_PERC)
        Me.TP_HOME.Controls.Add(Me.LabelControl34)
        Me.TP_HOME.Controls.Add(Me.TXT_DAYS_LMIT)
        Me.TP_HOME.Controls.Add(Me.LabelControl33)
        Me.TP_HOME.Controls.Add(Me.CMB_RATE_LVL)
        Me.TP_HOME.Controls.Add(Me.LabelControl32)
        Me.TP_HOME.Controls.Add(Me.TXT_DIS_PERC)
        Me.TP_HOME.Controls.Add(Me.LabelControl31)
        Me.TP_HOME.Controls.Add(Me.TXT_TDS_PERC)
        Me.TP_HOME.Controls.Add(Me.LabelControl30)
        Me.TP_HOME.Controls.Add(Me.TXT_CTIN)
        Me.TP_HOME.Controls.Add(Me.LabelControl29)
        Me.TP_HOME.Controls.Add(Me.TXT_STIN)
        Me.TP_HOME.Controls.Add(Me.LabelControl28)
        Me.TP_HOME.Controls.Add(Me.TXT_TAN)
        Me.TP_HOME.Controls.Add(Me.LabelControl27)
        Me.TP_HOME.Controls.Add(Me.TXT_PAN)
        Me.TP_HOME.Controls.Add(Me.LabelControl26)
        Me.TP_HOME.Controls.Add(Me.CMB_AC_TYPES)
        Me.TP_HOME.Controls.Add(Me.LabelControl25)
        Me.TP_HOME.Controls.Add(Me.TXT_RMK_TERMS)
        Me.TP_HOME.Controls.Add(Me.LabelControl24)
        Me.TP_HOME.Controls.Add(Me.LabelControl23)
        Me.TP_HOME.Controls.Add(Me.LabelControl22)
        Me.TP_HOME.Controls.Add(Me.CMB_STATUS)
        Me.TP_HOME.Controls.Add(Me.TXT_ADHAR)
        Me.TP_HOME.Controls.Add(Me.LabelControl21)
        Me.TP_HOME.Controls.Add(Me.TXT_EMAIL)
        Me.TP_HOME.Controls.Add(Me.LabelControl20)
        Me.TP_HOME.Controls.Add(Me.TXT_PHONE)
        Me.TP_HOME.Controls.Add(Me.LabelControl19)
        Me.TP_HOME.Controls.Add(Me.TXT_MOBILE)
        Me.TP_HOME.Controls.Add(Me.LabelControl18)
        Me.TP_HOME.Controls.Add(Me.CMB_AREA)
        Me.TP_HOME.Controls.Add(Me.LabelControl17)
        Me.TP_HOME.Controls.Add(Me.TXT_PERSON)
        Me.TP_HOME.Controls.Add(Me.LabelControl16)
        Me.TP_HOME.Controls.Add(Me.LabelControl15)
        Me.TP_HOME.Controls.Add(Me.CMB_COMPANY)
        Me.TP_HOME.Controls.Add(Me.LabelControl14)
        Me.TP_HOME.Controls.Add(Me.CMB_TRANSPO)
        Me.TP_HOME.Controls.Add(Me.TXT_AGENT)
        Me.TP_HOME.Controls.Add(Me.LabelControl13)
        Me.TP_HOME.Controls.Add(Me.CMB_ACGRP)
        Me.TP_HOME.Controls.Add(Me.LabelControl12)
        Me.TP_HOME.Controls.Add(Me.TXT_PINCD)
        Me.TP_HOME.Controls.Add(Me.LabelControl11)
        Me.TP_HOME.Controls.Add(Me.CMB_STATE)
        Me.TP_HOME.Controls.Add(Me.LabelControl10)
        Me.TP_HOME.Controls.Add(Me.CMB_CITY)
        Me.TP_HOME.Controls.Add(Me.LabelControl9)
        Me.TP_HOME.Controls.Add(Me.CMB_DISTRCT)
        Me.TP_HOME.Controls.Add(Me.CMB_LOCA)
        Me.TP_HOME.Controls.Add(Me.CMB_STREET)
        Me.TP_HOME.Controls.Add(Me.LabelControl8)
        Me.TP_HOME.Controls.Add(Me.LabelControl7)
        Me.TP_HOME.Controls.Add(Me.LabelControl6)
        Me.TP_HOME.Controls.Add(Me.LabelControl5)
        Me.TP_HOME.Controls.Add(Me.TXT_ACCODE)
        Me.TP_HOME.Controls.Add(Me.LabelControl4)
        Me.TP_HOME.Controls.Add(Me.TXT_PARTYGRP)
        Me.TP_HOME.Controls.Add(Me.LabelControl3)
        Me.TP_HOME.Controls.Add(Me.TXT_ACCOUNT)
        Me.TP_HOME.Controls.Add(Me.LabelControl2)
        Me.TP_HOME.Controls.Add(Me.LBL_REP_KEY)
        Me.TP_HOME.Controls.Add(Me.PIC_PROGRS)
        Me.TP_HOME.Controls.Add(Me.TXT_GSTIN)
        Me.TP_HOME.Controls.Add(Me.LabelControl1)
        Me.TP_HOME.Controls.Add(Me.CMB_BUILDG)
        Me.TP_HOME.Controls.Add(Me.CMB_REF_ITEM)
        Me.TP_HOME.Name = "TP_HOME"
        Me.TP_HOME.Size = New System.Drawing.Size(984, 472)
        Me.TP_HOME.Text = "&Home"
        '
        'LabelControl82
        '
        Me.LabelControl82.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl82.Appearance.Options.UseFont = True
        Me.LabelControl82.Appearance.Options.UseTextOptions = True
        Me.LabelControl82.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl82.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl82.Location = New System.Drawing.Point(346, 191)
        Me.LabelControl82.Name = "LabelControl82"
        Me.LabelControl82.Size = New System.Drawing.Size(74, 16)
        Me.LabelControl82.TabIndex = 135
        Me.LabelControl82.Text = "Dispatch to:"
        '
        'TXT_DISP_TO
        '
        Me.TXT_DISP_TO.EditValue = ""
        Me.TXT_DISP_TO.EnterMoveNextControl = True
        Me.TXT_DISP_TO.Location = New System.Drawing.Point(423, 188)
        Me.TXT_DISP_TO.Name = "TXT_DISP_TO"
        Me.TXT_DISP_TO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DISP_TO.Properties.Appearance.Options.UseFont = True
        Me.TXT_DISP_TO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DISP_TO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DISP_TO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DISP_TO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DISP_TO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DISP_TO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DISP_TO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DISP_TO.Properties.MaxLength = 40
        Me.TXT_DISP_TO.Size = New System.Drawing.Size(226, 24)
        Me.TXT_DISP_TO.TabIndex = 15
        '
        'GBOX_ACLIST
        '
        Me.GBOX_ACLIST.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GBOX_ACLIST.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBOX_ACLIST.Appearance.Options.UseBackColor = True
        Me.GBOX_ACLIST.Appearance.Options.UseFont = True
        Me.GBOX_ACLIST.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBOX_ACLIST.AppearanceCaption.ForeColor = System.Drawing.Color.Blue
        Me.GBOX_ACLIST.AppearanceCaption.Options.UseFont = True
        Me.GBOX_ACLIST.AppearanceCaption.Options.UseForeColor = True
        Me.GBOX_ACLIST.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.GBOX_ACLIST.Controls.Add(Me.FLX_ACLST)
        Me.GBOX_ACLIST.Location = New System.Drawing.Point(1, 266)
        Me.GBOX_ACLIST.Name = "GBOX_ACLIST"
        Me.GBOX_ACLIST.Size = New System.Drawing.Size(980, 207)
        Me.GBOX_ACLIST.TabIndex = 52
        Me.GBOX_ACLIST.TabStop = True
        Me.GBOX_ACLIST.Text = "GroupControl1"
        '
        'FLX_ACLST
        '
        Me.FLX_ACLST.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_ACLST.AutoSearchDelay = 2.0R
        Me.FLX_ACLST.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.FLX_ACLST.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_ACLST.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLX_ACLST.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_ACLST.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ACLST.Location = New System.Drawing.Point(2, 23)
        Me.FLX_ACLST.Name = "FLX_ACLST"
        Me.FLX_ACLST.Rows.DefaultSize = 22
        Me.FLX_ACLST.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_ACLST.ShowCellLabels = True
        Me.FLX_ACLST.Size = New System.Drawing.Size(976, 182)
        Me.FLX_ACLST.StyleInfo = resources.GetString("FLX_ACLST.StyleInfo")
        Me.FLX_ACLST.TabIndex = 1
        '
        'LabelControl81
        '
        Me.LabelControl81.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl81.Appearance.Options.UseFont = True
        Me.LabelControl81.Appearance.Options.UseTextOptions = True
        Me.LabelControl81.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl81.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl81.Location = New System.Drawing.Point(398, 425)
        Me.LabelControl81.Name = "LabelControl81"
        Me.LabelControl81.Size = New System.Drawing.Size(51, 16)
        Me.LabelControl81.TabIndex = 132
        Me.LabelControl81.Text = "Mobile:"
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = My.Resources.Resources.Whatsapp_icon
        Me.PictureEdit1.Location = New System.Drawing.Point(378, 421)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Size = New System.Drawing.Size(29, 26)
        Me.PictureEdit1.TabIndex = 133
        Me.PictureEdit1.TabStop = True
        '
        'TXT_WAPMOB
        '
        Me.TXT_WAPMOB.EditValue = ""
        Me.TXT_WAPMOB.EnterMoveNextControl = True
        Me.TXT_WAPMOB.Location = New System.Drawing.Point(455, 422)
        Me.TXT_WAPMOB.Name = "TXT_WAPMOB"
        Me.TXT_WAPMOB.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WAPMOB.Properties.Appearance.Options.UseFont = True
        Me.TXT_WAPMOB.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WAPMOB.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_WAPMOB.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WAPMOB.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_WAPMOB.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WAPMOB.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_WAPMOB.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_WAPMOB.Properties.Mask.EditMask = "f0"
        Me.TXT_WAPMOB.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_WAPMOB.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_WAPMOB.Properties.MaxLength = 10
        Me.TXT_WAPMOB.Size = New System.Drawing.Size(194, 24)
        Me.TXT_WAPMOB.TabIndex = 32
        '
        'LabelControl74
        '
        Me.LabelControl74.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl74.Appearance.Options.UseFont = True
        Me.LabelControl74.Appearance.Options.UseTextOptions = True
        Me.LabelControl74.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl74.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl74.Location = New System.Drawing.Point(9, 321)
        Me.LabelControl74.Name = "LabelControl74"
        Me.LabelControl74.Size = New System.Drawing.Size(93, 16)
        Me.LabelControl74.TabIndex = 130
        Me.LabelControl74.Text = "Owner Name:"
        '
        'TXT_OWNER
        '
        Me.TXT_OWNER.EditValue = ""
        Me.TXT_OWNER.EnterMoveNextControl = True
        Me.TXT_OWNER.Location = New System.Drawing.Point(108, 318)
        Me.TXT_OWNER.Name = "TXT_OWNER"
        Me.TXT_OWNER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_OWNER.Properties.Appearance.Options.UseFont = True
        Me.TXT_OWNER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_OWNER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_OWNER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_OWNER.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_OWNER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_OWNER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_OWNER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_OWNER.Properties.MaxLength = 60
        Me.TXT_OWNER.Size = New System.Drawing.Size(233, 24)
        Me.TXT_OWNER.TabIndex = 23
        '
        'CHK_ECOMRCE
        '
        Me.CHK_ECOMRCE.EnterMoveNextControl = True
        Me.CHK_ECOMRCE.Location = New System.Drawing.Point(872, 33)
        Me.CHK_ECOMRCE.Name = "CHK_ECOMRCE"
        Me.CHK_ECOMRCE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ECOMRCE.Properties.Appearance.Options.UseFont = True
        Me.CHK_ECOMRCE.Properties.Caption = "E-Commerce"
        Me.CHK_ECOMRCE.Size = New System.Drawing.Size(100, 21)
        Me.CHK_ECOMRCE.TabIndex = 34
        '
        'LabelControl60
        '
        Me.LabelControl60.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl60.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl60.Appearance.Options.UseFont = True
        Me.LabelControl60.Appearance.Options.UseForeColor = True
        Me.LabelControl60.Location = New System.Drawing.Point(6, 448)
        Me.LabelControl60.Name = "LabelControl60"
        Me.LabelControl60.Size = New System.Drawing.Size(197, 15)
        Me.LabelControl60.TabIndex = 98
        Me.LabelControl60.Text = "# Disabled by Application Config [F7]"
        '
        'TXT_DOS_CD
        '
        Me.TXT_DOS_CD.EditValue = ""
        Me.TXT_DOS_CD.EnterMoveNextControl = True
        Me.TXT_DOS_CD.Location = New System.Drawing.Point(568, 84)
        Me.TXT_DOS_CD.Name = "TXT_DOS_CD"
        Me.TXT_DOS_CD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DOS_CD.Properties.Appearance.Options.UseFont = True
        Me.TXT_DOS_CD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DOS_CD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DOS_CD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DOS_CD.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DOS_CD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DOS_CD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DOS_CD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DOS_CD.Properties.MaxLength = 5
        Me.TXT_DOS_CD.Size = New System.Drawing.Size(81, 24)
        Me.TXT_DOS_CD.TabIndex = 9
        Me.TXT_DOS_CD.TabStop = False
        '
        'LabelControl46
        '
        Me.LabelControl46.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl46.Appearance.Options.UseFont = True
        Me.LabelControl46.Appearance.Options.UseTextOptions = True
        Me.LabelControl46.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl46.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl46.Location = New System.Drawing.Point(492, 87)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
    End Sub

End Class
