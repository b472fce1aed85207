''' <summary>
''' The designer part of xtraProStockDetail did not come down with the part: this creates the controls the
''' code declares and puts the filter editors, one under another with their captions, in the
''' filter group of the layout control, the buttons after them and the print control below.
''' </summary>
Partial Public Class xtraProStockDetail

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.scrnMnger = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(proForm), True, True)
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.CMB_COND_OPERATR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT2 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_FLDS2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT1 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_TO_DT = New System.Windows.Forms.MaskedTextBox()
        Me.TXT_FRM_DT = New System.Windows.Forms.MaskedTextBox()
        Me.CMB_LAY_OUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.CKD_CMB_COMP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_COND_FLDS1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_TYPE2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CKD_CMB_STKTYPE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.RB_STK_ON = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_VAL_METHOD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TXT_REP_TITLE = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.pntCtrl = New DevExpress.XtraPrinting.Control.PrintControl()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.pBarCtrl = New DevExpress.XtraPrinting.Preview.PrintBarManager(Me.components)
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
        Me.layoutGrp = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.bItemCngLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_CMB_PROGRP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_CMB_PROSIZE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_CMB_PRODUCT = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CHK_ONCCD = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SuspendLayout()
        Me.RB_STK_ON.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Quantity"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Pieces")})
        Me.RB_STK_ON.EditValue = 0
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.layoutGrp.Name = "layoutGrp"
        Me.layoutGrp.Text = "Filters"
        Me.layoutGrp.Expanded = True
        Me.CMB_COND_OPERATR.Name = "CMB_COND_OPERATR"
        Me.CMB_COND_OPERATR.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem4.Text = "Cond Operatr"
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Control = Me.CMB_COND_OPERATR
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_OPERATR)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem4)
        Me.TXT_COND_TEXT2.Name = "TXT_COND_TEXT2"
        Me.TXT_COND_TEXT2.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem3.Text = "Cond Text2"
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Control = Me.TXT_COND_TEXT2
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT2)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem3)
        Me.CMB_COND_FLDS2.Name = "CMB_COND_FLDS2"
        Me.CMB_COND_FLDS2.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem7.Text = "Cond Flds2"
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Control = Me.CMB_COND_FLDS2
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS2)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem7)
        Me.TXT_COND_TEXT1.Name = "TXT_COND_TEXT1"
        Me.TXT_COND_TEXT1.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem8.Text = "Cond Text1"
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Control = Me.TXT_COND_TEXT1
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT1)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem8)
        Me.CMB_COND_TYPE1.Name = "CMB_COND_TYPE1"
        Me.CMB_COND_TYPE1.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem2.Text = "Cond Type1"
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Control = Me.CMB_COND_TYPE1
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE1)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem2)
        Me.TXT_TO_DT.Name = "TXT_TO_DT"
        Me.TXT_TO_DT.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem13.Text = "To Dt"
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Control = Me.TXT_TO_DT
        Me.layoutMainCtrl.Controls.Add(Me.TXT_TO_DT)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem13)
        Me.TXT_FRM_DT.Name = "TXT_FRM_DT"
        Me.TXT_FRM_DT.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem14.Text = "Frm Dt"
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Control = Me.TXT_FRM_DT
        Me.layoutMainCtrl.Controls.Add(Me.TXT_FRM_DT)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem14)
        Me.CMB_LAY_OUT.Name = "CMB_LAY_OUT"
        Me.CMB_LAY_OUT.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem18.Text = "Lay Out"
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Control = Me.CMB_LAY_OUT
        Me.layoutMainCtrl.Controls.Add(Me.CMB_LAY_OUT)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem18)
        Me.CKD_CMB_COMP.Name = "CKD_CMB_COMP"
        Me.CKD_CMB_COMP.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem19.Text = "Comp"
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Control = Me.CKD_CMB_COMP
        Me.layoutMainCtrl.Controls.Add(Me.CKD_CMB_COMP)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem19)
        Me.CMB_COND_FLDS1.Name = "CMB_COND_FLDS1"
        Me.CMB_COND_FLDS1.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem12.Text = "Cond Flds1"
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Control = Me.CMB_COND_FLDS1
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS1)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem12)
        Me.CMB_COND_TYPE2.Name = "CMB_COND_TYPE2"
        Me.CMB_COND_TYPE2.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem20.Text = "Cond Type2"
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Control = Me.CMB_COND_TYPE2
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE2)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem20)
        Me.CKD_CMB_STKTYPE.Name = "CKD_CMB_STKTYPE"
        Me.CKD_CMB_STKTYPE.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem6.Text = "Stktype"
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Control = Me.CKD_CMB_STKTYPE
        Me.layoutMainCtrl.Controls.Add(Me.CKD_CMB_STKTYPE)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem6)
        Me.RB_STK_ON.Name = "RB_STK_ON"
        Me.RB_STK_ON.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem9.Text = "Stk On"
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Control = Me.RB_STK_ON
        Me.layoutMainCtrl.Controls.Add(Me.RB_STK_ON)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem9)
        Me.CMB_VAL_METHOD.Name = "CMB_VAL_METHOD"
        Me.CMB_VAL_METHOD.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem1.Text = "Val Method"
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Control = Me.CMB_VAL_METHOD
        Me.layoutMainCtrl.Controls.Add(Me.CMB_VAL_METHOD)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem1)
        Me.TXT_REP_TITLE.Name = "TXT_REP_TITLE"
        Me.TXT_REP_TITLE.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem5.Text = "Rep Title"
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Control = Me.TXT_REP_TITLE
        Me.layoutMainCtrl.Controls.Add(Me.TXT_REP_TITLE)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem5)
        Me.CHK_CMB_PROGRP.Name = "CHK_CMB_PROGRP"
        Me.CHK_CMB_PROGRP.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem10.Text = "Progrp"
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Control = Me.CHK_CMB_PROGRP
        Me.layoutMainCtrl.Controls.Add(Me.CHK_CMB_PROGRP)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem10)
        Me.CHK_CMB_PROSIZE.Name = "CHK_CMB_PROSIZE"
        Me.CHK_CMB_PROSIZE.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem16.Text = "Prosize"
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Control = Me.CHK_CMB_PROSIZE
        Me.layoutMainCtrl.Controls.Add(Me.CHK_CMB_PROSIZE)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem16)
        Me.CHK_CMB_PRODUCT.Name = "CHK_CMB_PRODUCT"
        Me.CHK_CMB_PRODUCT.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem17.Text = "Product"
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Control = Me.CHK_CMB_PRODUCT
        Me.layoutMainCtrl.Controls.Add(Me.CHK_CMB_PRODUCT)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem17)
        Me.CHK_ONCCD.Name = "CHK_ONCCD"
        Me.CHK_ONCCD.Size = New System.Drawing.Size(80, 22)
        Me.LayoutControlItem15.Text = "Onccd"
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Control = Me.CHK_ONCCD
        Me.layoutMainCtrl.Controls.Add(Me.CHK_ONCCD)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem15)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem11.TextVisible = False
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Control = Me.btnPreview
        Me.layoutMainCtrl.Controls.Add(Me.btnPreview)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem11)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close"
        Me.btnClose.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem21.TextVisible = False
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Control = Me.btnClose
        Me.layoutMainCtrl.Controls.Add(Me.btnClose)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem21)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Text = "Print"
        Me.btnPrint.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem22.TextVisible = False
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Control = Me.btnPrint
        Me.layoutMainCtrl.Controls.Add(Me.btnPrint)
        Me.layoutGrp.Items.Add(Me.LayoutControlItem22)
        Me.pntCtrl.Name = "pntCtrl"
        Me.pntCtrl.Size = New System.Drawing.Size(900, 420)
        Me.LayoutControlItem23.TextVisible = False
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Control = Me.pntCtrl
        Me.layoutMainCtrl.Controls.Add(Me.pntCtrl)
        Me.LayoutControlGroup1.Items.Add(Me.LayoutControlItem23)
        Me.LayoutControlGroup1.Items.Insert(0, Me.layoutGrp)
        Me.pBarCtrl.PrintControl = Me.pntCtrl
        Me.layoutMainCtrl.Name = "layoutMainCtrl"
        Me.layoutMainCtrl.Root = Me.LayoutControlGroup1
        Me.layoutMainCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.layoutMainCtrl)
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "xtraProStockDetail"
        Me.ResumeLayout(False)
    End Sub

End Class
