' The designer part of xtraRegister: its controls are declared in the form's files, but the body that
' builds and places them did not come down with the part; this one builds each declared control,
' sets each editor in a layout item of the main layout control and joins the preview bar.
Partial Public Class xtraRegister

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing until InitializeComponent creates it, so the test skips it
            ' before then.
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            ' Sitting in Finally, the base form's disposal still runs if releasing components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.scrnMnger = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(DevExpress.XtraWaitForm.WaitForm), True, True)
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.CMB_MENUS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbCompany = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.pCtrl = New DevExpress.XtraPrinting.Control.PrintControl()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.pBarManger = New DevExpress.XtraPrinting.Preview.PrintBarManager()
        Me.PreviewBar1 = New DevExpress.XtraPrinting.Preview.PreviewBar()
        Me.PrintPreviewBarItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem3 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem4 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem5 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem6 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem7 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem8 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem9 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem10 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem11 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem12 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem13 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem14 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem15 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.ZoomBarEditItem1 = New DevExpress.XtraPrinting.Preview.ZoomBarEditItem()
        Me.PrintPreviewRepositoryItemComboBox1 = New DevExpress.XtraPrinting.Preview.PrintPreviewRepositoryItemComboBox()
        Me.PrintPreviewBarItem16 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem17 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem18 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem19 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem20 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem21 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem22 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem23 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem24 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem25 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem26 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PreviewBar2 = New DevExpress.XtraPrinting.Preview.PreviewBar()
        Me.PrintPreviewStaticItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgressBarEditItem1 = New DevExpress.XtraPrinting.Preview.ProgressBarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.PrintPreviewBarItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintPreviewStaticItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem()
        Me.ZoomTrackBarEditItem1 = New DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem()
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.PreviewBar3 = New DevExpress.XtraPrinting.Preview.PreviewBar()
        Me.PrintPreviewSubItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewSubItem()
        Me.PrintPreviewSubItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewSubItem()
        Me.PrintPreviewSubItem4 = New DevExpress.XtraPrinting.Preview.PrintPreviewSubItem()
        Me.PrintPreviewBarItem27 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarItem28 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.BarToolbarsListItem1 = New DevExpress.XtraBars.BarToolbarsListItem()
        Me.PrintPreviewSubItem3 = New DevExpress.XtraPrinting.Preview.PrintPreviewSubItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.PrintPreviewBarCheckItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem3 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem4 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem5 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem6 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem7 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem8 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem9 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem10 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem11 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem12 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem13 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem14 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem15 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem16 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem17 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CMB_LAY_OUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.mskfrmDt = New System.Windows.Forms.MaskedTextBox()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.mskTodt = New System.Windows.Forms.MaskedTextBox()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_BOOK = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbBrokers = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_COND_FLDS1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT1 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbSortType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbSortCols = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbSumOn = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbRecord = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.loutGrpFilers = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.CMB_COND_FLDS2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TXT_COND_TEXT2 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TXT_REP_TITLE = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BTNPRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_COND_OPERATR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_ACGROUP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_PARTY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_MST_BRKR = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_PARTYTYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutMainCtrl.SuspendLayout()
        Me.SuspendLayout()
        Me.LayoutControlItem1.Control = Me.CMB_MENUS
        Me.LayoutControlItem1.Text = "Menus"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_MENUS)
        Me.CMB_MENUS.Name = "CMB_MENUS"
        Me.LayoutControlItem2.Control = Me.cmbCompany
        Me.LayoutControlItem2.Text = "Company"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(400, 0)
        Me.LayoutControlItem2.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.cmbCompany)
        Me.cmbCompany.Name = "cmbCompany"
        Me.LayoutControlItem3.Control = Me.btnClose
        Me.LayoutControlItem3.TextVisible = False
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem3.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.btnClose)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close"
        Me.LayoutControlItem4.Control = Me.btnPreview
        Me.LayoutControlItem4.TextVisible = False
        Me.LayoutControlItem4.Location = New System.Drawing.Point(400, 24)
        Me.LayoutControlItem4.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.btnPreview)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Text = "Preview"
        Me.LayoutControlItem5.Control = Me.CMB_LAY_OUT
        Me.LayoutControlItem5.Text = "Lay Out"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem5.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_LAY_OUT)
        Me.CMB_LAY_OUT.Name = "CMB_LAY_OUT"
        Me.LayoutControlItem6.Control = Me.mskfrmDt
        Me.LayoutControlItem6.Text = "Frmdt"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(400, 48)
        Me.LayoutControlItem6.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.mskfrmDt)
        Me.mskfrmDt.Name = "mskfrmDt"
        Me.mskfrmDt.Mask = "00/00/0000"
        Me.LayoutControlItem7.Control = Me.mskTodt
        Me.LayoutControlItem7.Text = "Todt"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem7.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.mskTodt)
        Me.mskTodt.Name = "mskTodt"
        Me.mskTodt.Mask = "00/00/0000"
        Me.LayoutControlItem8.Control = Me.CMB_BOOK
        Me.LayoutControlItem8.Text = "Book"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(400, 72)
        Me.LayoutControlItem8.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_BOOK)
        Me.CMB_BOOK.Name = "CMB_BOOK"
        Me.LayoutControlItem9.Control = Me.cmbBrokers
        Me.LayoutControlItem9.Text = "Brokers"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem9.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.cmbBrokers)
        Me.cmbBrokers.Name = "cmbBrokers"
        Me.LayoutControlItem10.Control = Me.CMB_COND_FLDS1
        Me.LayoutControlItem10.Text = "Cond Flds1"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(400, 96)
        Me.LayoutControlItem10.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS1)
        Me.CMB_COND_FLDS1.Name = "CMB_COND_FLDS1"
        ' The condition boxes take only their listed items, as their text goes into the report's SQL.
        Me.CMB_COND_FLDS1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.LayoutControlItem11.Control = Me.TXT_COND_TEXT1
        Me.LayoutControlItem11.Text = "Cond Text1"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 120)
        Me.LayoutControlItem11.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT1)
        Me.TXT_COND_TEXT1.Name = "TXT_COND_TEXT1"
        Me.LayoutControlItem12.Control = Me.CMB_COND_TYPE1
        Me.LayoutControlItem12.Text = "Cond Type1"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(400, 120)
        Me.LayoutControlItem12.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE1)
        Me.CMB_COND_TYPE1.Name = "CMB_COND_TYPE1"
        Me.CMB_COND_TYPE1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.LayoutControlItem13.Control = Me.cmbSortType
        Me.LayoutControlItem13.Text = "Sorttype"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 144)
        Me.LayoutControlItem13.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.cmbSortType)
        Me.cmbSortType.Name = "cmbSortType"
        Me.LayoutControlItem14.Control = Me.cmbSortCols
        Me.LayoutControlItem14.Text = "Sortcols"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(400, 144)
        Me.LayoutControlItem14.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.cmbSortCols)
        Me.cmbSortCols.Name = "cmbSortCols"
        Me.LayoutControlItem15.Control = Me.cmbSumOn
        Me.LayoutControlItem15.Text = "Sumon"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 168)
        Me.LayoutControlItem15.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.cmbSumOn)
        Me.cmbSumOn.Name = "cmbSumOn"
        Me.LayoutControlItem16.Control = Me.cmbRecord
        Me.LayoutControlItem16.Text = "Record"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(400, 168)
        Me.LayoutControlItem16.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.cmbRecord)
        Me.cmbRecord.Name = "cmbRecord"
        Me.LayoutControlItem17.Control = Me.CMB_COND_FLDS2
        Me.LayoutControlItem17.Text = "Cond Flds2"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 192)
        Me.LayoutControlItem17.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS2)
        Me.CMB_COND_FLDS2.Name = "CMB_COND_FLDS2"
        Me.CMB_COND_FLDS2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.LayoutControlItem18.Control = Me.TXT_COND_TEXT2
        Me.LayoutControlItem18.Text = "Cond Text2"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(400, 192)
        Me.LayoutControlItem18.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT2)
        Me.TXT_COND_TEXT2.Name = "TXT_COND_TEXT2"
        Me.LayoutControlItem19.Control = Me.CMB_COND_TYPE2
        Me.LayoutControlItem19.Text = "Cond Type2"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 216)
        Me.LayoutControlItem19.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE2)
        Me.CMB_COND_TYPE2.Name = "CMB_COND_TYPE2"
        Me.CMB_COND_TYPE2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.LayoutControlItem20.Control = Me.TXT_REP_TITLE
        Me.LayoutControlItem20.Text = "Rep Title"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(400, 216)
        Me.LayoutControlItem20.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_REP_TITLE)
        Me.TXT_REP_TITLE.Name = "TXT_REP_TITLE"
        Me.LayoutControlItem21.Control = Me.BTNPRINT
        Me.LayoutControlItem21.TextVisible = False
        Me.LayoutControlItem21.Location = New System.Drawing.Point(0, 240)
        Me.LayoutControlItem21.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.BTNPRINT)
        Me.BTNPRINT.Name = "BTNPRINT"
        Me.BTNPRINT.Text = "Print"
        Me.LayoutControlItem22.Control = Me.CMB_COND_OPERATR
        Me.LayoutControlItem22.Text = "Cond Operatr"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(400, 240)
        Me.LayoutControlItem22.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_OPERATR)
        Me.CMB_COND_OPERATR.Name = "CMB_COND_OPERATR"
        Me.CMB_COND_OPERATR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.LayoutControlItem23.Control = Me.CMB_ACGROUP
        Me.LayoutControlItem23.Text = "Acgroup"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 264)
        Me.LayoutControlItem23.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_ACGROUP)
        Me.CMB_ACGROUP.Name = "CMB_ACGROUP"
        Me.LayoutControlItem24.Control = Me.CMB_PARTY
        Me.LayoutControlItem24.Text = "Party"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(400, 264)
        Me.LayoutControlItem24.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_PARTY)
        Me.CMB_PARTY.Name = "CMB_PARTY"
        Me.LayoutControlItem26.Control = Me.CHK_MST_BRKR
        Me.LayoutControlItem26.TextVisible = False
        Me.LayoutControlItem26.Location = New System.Drawing.Point(0, 288)
        Me.LayoutControlItem26.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_MST_BRKR)
        Me.CHK_MST_BRKR.Name = "CHK_MST_BRKR"
        Me.CHK_MST_BRKR.Properties.Caption = "Mst Brkr"
        Me.LayoutControlItem25.Control = Me.CMB_PARTYTYPE
        Me.LayoutControlItem25.Text = "Partytype"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(400, 288)
        Me.LayoutControlItem25.Size = New System.Drawing.Size(400, 24)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_PARTYTYPE)
        Me.CMB_PARTYTYPE.Name = "CMB_PARTYTYPE"
        Me.LayoutControlItem27.Control = Me.pCtrl
        Me.LayoutControlItem27.TextVisible = False
        Me.LayoutControlItem27.Location = New System.Drawing.Point(0, 312)
        Me.LayoutControlItem27.Size = New System.Drawing.Size(800, 400)
        Me.layoutMainCtrl.Controls.Add(Me.pCtrl)
        Me.pCtrl.Name = "pCtrl"
        Me.LayoutControlGroup1.TextVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem21, Me.LayoutControlItem22, Me.LayoutControlItem23, Me.LayoutControlItem24, Me.LayoutControlItem26, Me.LayoutControlItem25, Me.LayoutControlItem27})
        Me.LayoutControlGroup1.Items.Add(Me.loutGrpFilers)
        Me.layoutMainCtrl.Root = Me.LayoutControlGroup1
        Me.layoutMainCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBarManger.Form = Me
        Me.pBarManger.PrintControl = Me.pCtrl
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem2)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem3)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem4)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem5)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem6)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem7)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem8)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem9)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem10)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem11)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem12)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem13)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem14)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem15)
        Me.pBarManger.Items.Add(Me.ZoomBarEditItem1)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem16)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem17)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem18)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem19)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem20)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem21)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem22)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem23)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem24)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem25)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem26)
        Me.pBarManger.Items.Add(Me.PrintPreviewStaticItem1)
        Me.pBarManger.Items.Add(Me.BarStaticItem1)
        Me.pBarManger.Items.Add(Me.ProgressBarEditItem1)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem1)
        Me.pBarManger.Items.Add(Me.BarButtonItem1)
        Me.BarButtonItem1.Caption = "Change Layout"
        Me.pBarManger.Items.Add(Me.PrintPreviewStaticItem2)
        Me.pBarManger.Items.Add(Me.ZoomTrackBarEditItem1)
        Me.pBarManger.Items.Add(Me.PrintPreviewSubItem1)
        Me.pBarManger.Items.Add(Me.PrintPreviewSubItem2)
        Me.pBarManger.Items.Add(Me.PrintPreviewSubItem4)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem27)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarItem28)
        Me.pBarManger.Items.Add(Me.BarToolbarsListItem1)
        Me.pBarManger.Items.Add(Me.PrintPreviewSubItem3)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem1)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem2)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem3)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem4)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem5)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem6)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem7)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem8)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem9)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem10)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem11)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem12)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem13)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem14)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem15)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem16)
        Me.pBarManger.Items.Add(Me.PrintPreviewBarCheckItem17)
        Me.pBarManger.Items.Add(Me.BarButtonItem2)
        Me.BarButtonItem2.Caption = "Change Layout"
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem2))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem3))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem4))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem5))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem6))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem7))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem8))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem9))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem10))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem11))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem12))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem13))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem14))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem15))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.ZoomBarEditItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem16))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem17))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem18))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem19))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem20))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem21))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem22))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem23))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem24))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem25))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem26))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewStaticItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.ProgressBarEditItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewStaticItem2))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.ZoomTrackBarEditItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewSubItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewSubItem2))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewSubItem4))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem27))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem28))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarToolbarsListItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewSubItem3))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem1))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem2))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem3))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem4))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem5))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem6))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem7))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem8))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem9))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem10))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem11))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem12))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem13))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem14))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem15))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem16))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem17))
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2))
        Me.pBarManger.Bars.Add(Me.PreviewBar1)
        Me.pBarManger.Bars.Add(Me.PreviewBar2)
        Me.pBarManger.Bars.Add(Me.PreviewBar3)
        Me.pBarManger.DockControls.Add(Me.barDockControlTop)
        Me.pBarManger.DockControls.Add(Me.barDockControlBottom)
        Me.pBarManger.DockControls.Add(Me.barDockControlLeft)
        Me.pBarManger.DockControls.Add(Me.barDockControlRight)
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        ' The choices the form's code reads by position.
        Me.cmbSortType.Properties.Items.AddRange(New Object() {"ASCENDING", "DESCENDING"})
        Me.cmbRecord.Properties.Items.AddRange(New Object() {"ACTIVE", "CANCELLED", "ALL"})
        Me.CMB_PARTYTYPE.Properties.Items.AddRange(New Object() {"ALL PARTIES", "GST REGISTERED", "UNREGISTERED"})
        Me.CMB_COND_OPERATR.Properties.Items.AddRange(New Object() {"AND", "OR"})
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 640)
        Me.Controls.Add(Me.layoutMainCtrl)
        Me.Controls.Add(Me.barDockControlTop)
        Me.KeyPreview = True
        Me.Name = "xtraRegister"
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMainCtrl.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
