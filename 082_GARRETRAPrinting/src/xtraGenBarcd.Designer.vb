' The designer part of xtraGenBarcd did not come down with the part. This creates the controls that its
' code uses: the filter editors and buttons in a panel across the top, the product and design grids
' on their tabs at the left, the preview (print control) filling the rest, and the preview bar that
' works on the print control.
Partial Public Class xtraGenBarcd

    Friend WithEvents pnlFilters As System.Windows.Forms.FlowLayoutPanel

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlFilters = New System.Windows.Forms.FlowLayoutPanel()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.rbg_option = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.rbg_filters = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grcCtrl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pBarMnger = New DevExpress.XtraPrinting.Preview.PrintBarManager(Me.components)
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
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.chkUpdMaster = New DevExpress.XtraEditors.CheckEdit()
        Me.tbCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.tpProduct = New DevExpress.XtraTab.XtraTabPage()
        Me.tpDesign = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.pntCtrl = New DevExpress.XtraPrinting.Control.PrintControl()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterItem1 = New DevExpress.XtraLayout.SplitterItem()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.cmbDesgLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grdDesgn = New DevExpress.XtraGrid.GridControl()
        Me.gvDesgn = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbCatType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.layCatType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.rbDesgOptn = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BTN_LABEL = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SuspendLayout()
        Me.pnlFilters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilters.AutoSize = True
        Me.rbg_option.Name = "rbg_option"
        Me.pnlFilters.Controls.Add(Me.rbg_option)
        Me.rbg_filters.Name = "rbg_filters"
        Me.pnlFilters.Controls.Add(Me.rbg_filters)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close"
        Me.pnlFilters.Controls.Add(Me.btnClose)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Text = "Print"
        Me.pnlFilters.Controls.Add(Me.btnPrint)
        Me.chkUpdMaster.Name = "chkUpdMaster"
        Me.pnlFilters.Controls.Add(Me.chkUpdMaster)
        Me.cmbLayout.Name = "cmbLayout"
        Me.pnlFilters.Controls.Add(Me.cmbLayout)
        Me.cmbDesgLayout.Name = "cmbDesgLayout"
        Me.pnlFilters.Controls.Add(Me.cmbDesgLayout)
        Me.cmbCatType.Name = "cmbCatType"
        Me.pnlFilters.Controls.Add(Me.cmbCatType)
        Me.rbDesgOptn.Name = "rbDesgOptn"
        Me.pnlFilters.Controls.Add(Me.rbDesgOptn)
        Me.BTN_LABEL.Name = "BTN_LABEL"
        Me.BTN_LABEL.Text = "LABEL"
        Me.pnlFilters.Controls.Add(Me.BTN_LABEL)
        Me.grcCtrl.MainView = Me.GridView1
        Me.GridView1.GridControl = Me.grcCtrl
        Me.grdDesgn.MainView = Me.gvDesgn
        Me.gvDesgn.GridControl = Me.grdDesgn
        Me.pBarMnger.Form = Me
        Me.pBarMnger.PrintControl = Me.pntCtrl
        Me.pBarMnger.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.PrintPreviewBarItem2, Me.PrintPreviewBarItem3, Me.PrintPreviewBarItem4, Me.PrintPreviewBarItem5, Me.PrintPreviewBarItem6, Me.PrintPreviewBarItem7, Me.PrintPreviewBarItem8, Me.PrintPreviewBarItem9, Me.PrintPreviewBarItem10, Me.PrintPreviewBarItem11, Me.PrintPreviewBarItem12, Me.PrintPreviewBarItem13, Me.PrintPreviewBarItem14, Me.PrintPreviewBarItem15, Me.PrintPreviewBarItem16, Me.PrintPreviewBarItem17, Me.PrintPreviewBarItem18, Me.PrintPreviewBarItem19, Me.PrintPreviewBarItem20, Me.PrintPreviewBarItem21, Me.PrintPreviewBarItem22, Me.PrintPreviewBarItem23, Me.PrintPreviewBarItem24, Me.PrintPreviewBarItem25, Me.PrintPreviewBarItem26, Me.PrintPreviewStaticItem1, Me.BarStaticItem1, Me.PrintPreviewBarItem1, Me.BarButtonItem1, Me.PrintPreviewStaticItem2, Me.PrintPreviewBarItem27, Me.PrintPreviewBarItem28, Me.PrintPreviewBarCheckItem1, Me.PrintPreviewBarCheckItem2, Me.PrintPreviewBarCheckItem3, Me.PrintPreviewBarCheckItem4, Me.PrintPreviewBarCheckItem5, Me.PrintPreviewBarCheckItem6, Me.PrintPreviewBarCheckItem7, Me.PrintPreviewBarCheckItem8, Me.PrintPreviewBarCheckItem9, Me.PrintPreviewBarCheckItem10, Me.PrintPreviewBarCheckItem11, Me.PrintPreviewBarCheckItem12, Me.PrintPreviewBarCheckItem13, Me.PrintPreviewBarCheckItem14, Me.PrintPreviewBarCheckItem15, Me.PrintPreviewBarCheckItem16, Me.PrintPreviewBarCheckItem17, Me.BarButtonItem2})
        Me.PreviewBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1))
        Me.BarButtonItem2.Caption = "Change Layout"
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2))
        Me.pBarMnger.Bars.Add(Me.PreviewBar1)
        Me.pBarMnger.DockControls.Add(Me.barDockControlTop)
        Me.pBarMnger.DockControls.Add(Me.barDockControlBottom)
        Me.pBarMnger.DockControls.Add(Me.barDockControlLeft)
        Me.pBarMnger.DockControls.Add(Me.barDockControlRight)
        Me.grcCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdDesgn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tpProduct.Text = "Products"
        Me.tpProduct.Controls.Add(Me.grcCtrl)
        Me.tpDesign.Text = "Designs"
        Me.tpDesign.Controls.Add(Me.grdDesgn)
        Me.tbCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpProduct, Me.tpDesign})
        Me.tbCtrl.Dock = System.Windows.Forms.DockStyle.Left
        Me.tbCtrl.Width = 450
        Me.pntCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 640)
        Me.Controls.Add(Me.pntCtrl)
        Me.Controls.Add(Me.tbCtrl)
        Me.Controls.Add(Me.pnlFilters)
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.Controls.Add(Me.barDockControlTop)
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Controls.Add(Me.barDockControlBottom)
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.Controls.Add(Me.barDockControlLeft)
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.Controls.Add(Me.barDockControlRight)
        Me.KeyPreview = True
        Me.Name = "xtraGenBarcd"
        Me.Text = "Barcode Generation"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
