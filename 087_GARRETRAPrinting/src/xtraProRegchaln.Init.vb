''' <summary>
''' The designer part of xtraProRegchaln did not come down with the part: this creates the controls the
''' code declares and puts the filter editors, one under another with their captions, in the
''' filter group of the layout control, the buttons after them and the print control below.
''' </summary>
Partial Public Class xtraProRegchaln

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.scrnMnger = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(proForm), True, True)
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.cmbBook = New DevExpress.XtraEditors.CheckedComboBoxEdit()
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
        Me.pBarManger = New DevExpress.XtraPrinting.Preview.PrintBarManager(Me.components)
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
        Me.cmbAccounts = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_COND_FLDS1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT1 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.loutGrpFilers = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.CMB_COND_FLDS2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TXT_COND_TEXT2 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbSortCols = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbSortType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_COND_OPERATR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.TXT_REP_TITLE = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_CMB_PRODCT = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SuspendLayout()
        Me.cmbSortType.Properties.Items.AddRange(New Object() {"ASCENDING", "DESCENDING"})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.loutGrpFilers.Name = "loutGrpFilers"
        Me.loutGrpFilers.Text = "Filters"
        Me.loutGrpFilers.Expanded = True
        Me.cmbBook.Name = "cmbBook"
        Me.cmbBook.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem1.Text = "Book"
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Control = Me.cmbBook
        Me.layoutMainCtrl.Controls.Add(Me.cmbBook)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem1)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem2.Text = "Company"
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Control = Me.cmbCompany
        Me.layoutMainCtrl.Controls.Add(Me.cmbCompany)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem2)
        Me.CMB_LAY_OUT.Name = "CMB_LAY_OUT"
        Me.CMB_LAY_OUT.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem3.Text = "Lay Out"
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Control = Me.CMB_LAY_OUT
        Me.layoutMainCtrl.Controls.Add(Me.CMB_LAY_OUT)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem3)
        Me.mskfrmDt.Name = "mskfrmDt"
        Me.mskfrmDt.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem4.Text = "Frm Dt"
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Control = Me.mskfrmDt
        Me.layoutMainCtrl.Controls.Add(Me.mskfrmDt)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem4)
        Me.mskTodt.Name = "mskTodt"
        Me.mskTodt.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem5.Text = "Todt"
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Control = Me.mskTodt
        Me.layoutMainCtrl.Controls.Add(Me.mskTodt)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem5)
        Me.cmbAccounts.Name = "cmbAccounts"
        Me.cmbAccounts.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem6.Text = "Accounts"
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Control = Me.cmbAccounts
        Me.layoutMainCtrl.Controls.Add(Me.cmbAccounts)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem6)
        Me.CMB_COND_FLDS1.Name = "CMB_COND_FLDS1"
        Me.CMB_COND_FLDS1.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem7.Text = "Cond Flds1"
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Control = Me.CMB_COND_FLDS1
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS1)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem7)
        Me.TXT_COND_TEXT1.Name = "TXT_COND_TEXT1"
        Me.TXT_COND_TEXT1.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem8.Text = "Cond Text1"
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Control = Me.TXT_COND_TEXT1
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT1)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem8)
        Me.CMB_COND_TYPE1.Name = "CMB_COND_TYPE1"
        Me.CMB_COND_TYPE1.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem10.Text = "Cond Type1"
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Control = Me.CMB_COND_TYPE1
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE1)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem10)
        Me.CMB_COND_FLDS2.Name = "CMB_COND_FLDS2"
        Me.CMB_COND_FLDS2.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem12.Text = "Cond Flds2"
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Control = Me.CMB_COND_FLDS2
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS2)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem12)
        Me.TXT_COND_TEXT2.Name = "TXT_COND_TEXT2"
        Me.TXT_COND_TEXT2.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem13.Text = "Cond Text2"
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Control = Me.TXT_COND_TEXT2
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT2)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem13)
        Me.CMB_COND_TYPE2.Name = "CMB_COND_TYPE2"
        Me.CMB_COND_TYPE2.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem14.Text = "Cond Type2"
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Control = Me.CMB_COND_TYPE2
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE2)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem14)
        Me.cmbSortCols.Name = "cmbSortCols"
        Me.cmbSortCols.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem18.Text = "Sort Cols"
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Control = Me.cmbSortCols
        Me.layoutMainCtrl.Controls.Add(Me.cmbSortCols)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem18)
        Me.cmbSortType.Name = "cmbSortType"
        Me.cmbSortType.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem19.Text = "Sort Type"
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Control = Me.cmbSortType
        Me.layoutMainCtrl.Controls.Add(Me.cmbSortType)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem19)
        Me.CMB_COND_OPERATR.Name = "CMB_COND_OPERATR"
        Me.CMB_COND_OPERATR.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem20.Text = "Cond Operatr"
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Control = Me.CMB_COND_OPERATR
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_OPERATR)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem20)
        Me.TXT_REP_TITLE.Name = "TXT_REP_TITLE"
        Me.TXT_REP_TITLE.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem9.Text = "Rep Title"
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Control = Me.TXT_REP_TITLE
        Me.layoutMainCtrl.Controls.Add(Me.TXT_REP_TITLE)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem9)
        Me.CHK_CMB_PRODCT.Name = "CHK_CMB_PRODCT"
        Me.CHK_CMB_PRODCT.Size = New System.Drawing.Size(300, 22)
        Me.LayoutControlItem11.Text = "Prodct"
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Control = Me.CHK_CMB_PRODCT
        Me.layoutMainCtrl.Controls.Add(Me.CHK_CMB_PRODCT)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem11)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close"
        Me.btnClose.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem15.TextVisible = False
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Control = Me.btnClose
        Me.layoutMainCtrl.Controls.Add(Me.btnClose)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem15)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem16.TextVisible = False
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Control = Me.btnPreview
        Me.layoutMainCtrl.Controls.Add(Me.btnPreview)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem16)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Text = "Print"
        Me.btnPrint.Size = New System.Drawing.Size(120, 26)
        Me.LayoutControlItem17.TextVisible = False
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Control = Me.btnPrint
        Me.layoutMainCtrl.Controls.Add(Me.btnPrint)
        Me.loutGrpFilers.Items.Add(Me.LayoutControlItem17)
        Me.pCtrl.Name = "pCtrl"
        Me.pCtrl.Size = New System.Drawing.Size(900, 420)
        Me.LayoutControlItem21.TextVisible = False
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Control = Me.pCtrl
        Me.layoutMainCtrl.Controls.Add(Me.pCtrl)
        Me.LayoutControlGroup1.Items.Add(Me.LayoutControlItem21)
        Me.LayoutControlGroup1.Items.Insert(0, Me.loutGrpFilers)
        Me.pBarManger.PrintControl = Me.pCtrl
        Me.layoutMainCtrl.Name = "layoutMainCtrl"
        Me.layoutMainCtrl.Root = Me.LayoutControlGroup1
        Me.layoutMainCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.layoutMainCtrl)
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "xtraProRegchaln"
        Me.ResumeLayout(False)
    End Sub

End Class
