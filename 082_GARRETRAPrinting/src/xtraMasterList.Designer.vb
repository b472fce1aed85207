' The designer part of xtraMasterList did not come down with the part. This creates the controls that its
' code uses: the filter editors and buttons in a panel across the top, the preview (print control
' or grid) filling the rest, and the preview bar that works on the print control.
Partial Public Class xtraMasterList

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
        Me.scrnMnger = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(DevExpress.XtraWaitForm.WaitForm), True, True)
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.cmbBroker = New DevExpress.XtraEditors.CheckedComboBoxEdit()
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
        Me.cmbLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbACGrp = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbCondCols1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtCondText1 = New DevExpress.XtraEditors.TextEdit()
        Me.cmbCondType1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.cmbCondCols2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtCondText2 = New DevExpress.XtraEditors.TextEdit()
        Me.cmbCondType2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbOperator = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_CMB_PARTY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_STATE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_AREA = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_GROUP = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_ITEM = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_COMM_MODE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_COMM_PAYMENT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_DOC_BY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_FILTERS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_TRNITM = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_NO_MOBLE = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TXT_FROMDT = New DevExpress.XtraEditors.DateEdit()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CHK_REGPARTY = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SuspendLayout()
        Me.pnlFilters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilters.AutoSize = True
        Me.cmbBroker.Name = "cmbBroker"
        Me.pnlFilters.Controls.Add(Me.cmbBroker)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close"
        Me.pnlFilters.Controls.Add(Me.btnClose)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Text = "Preview"
        Me.pnlFilters.Controls.Add(Me.btnPreview)
        Me.cmbLayout.Name = "cmbLayout"
        Me.pnlFilters.Controls.Add(Me.cmbLayout)
        Me.cmbACGrp.Name = "cmbACGrp"
        Me.pnlFilters.Controls.Add(Me.cmbACGrp)
        Me.cmbCondCols1.Name = "cmbCondCols1"
        Me.pnlFilters.Controls.Add(Me.cmbCondCols1)
        Me.txtCondText1.Name = "txtCondText1"
        Me.pnlFilters.Controls.Add(Me.txtCondText1)
        Me.cmbCondType1.Name = "cmbCondType1"
        Me.pnlFilters.Controls.Add(Me.cmbCondType1)
        Me.cmbCondCols2.Name = "cmbCondCols2"
        Me.pnlFilters.Controls.Add(Me.cmbCondCols2)
        Me.txtCondText2.Name = "txtCondText2"
        Me.pnlFilters.Controls.Add(Me.txtCondText2)
        Me.cmbCondType2.Name = "cmbCondType2"
        Me.pnlFilters.Controls.Add(Me.cmbCondType2)
        Me.cmbOperator.Name = "cmbOperator"
        Me.pnlFilters.Controls.Add(Me.cmbOperator)
        Me.CHK_CMB_PARTY.Name = "CHK_CMB_PARTY"
        Me.pnlFilters.Controls.Add(Me.CHK_CMB_PARTY)
        Me.CMB_STATE.Name = "CMB_STATE"
        Me.pnlFilters.Controls.Add(Me.CMB_STATE)
        Me.CMB_CITY.Name = "CMB_CITY"
        Me.pnlFilters.Controls.Add(Me.CMB_CITY)
        Me.CMB_AREA.Name = "CMB_AREA"
        Me.pnlFilters.Controls.Add(Me.CMB_AREA)
        Me.CHK_GROUP.Name = "CHK_GROUP"
        Me.pnlFilters.Controls.Add(Me.CHK_GROUP)
        Me.CMB_ITEM.Name = "CMB_ITEM"
        Me.pnlFilters.Controls.Add(Me.CMB_ITEM)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.pnlFilters.Controls.Add(Me.CMB_COMPANY)
        Me.CMB_COMM_MODE.Name = "CMB_COMM_MODE"
        Me.pnlFilters.Controls.Add(Me.CMB_COMM_MODE)
        Me.CMB_COMM_PAYMENT.Name = "CMB_COMM_PAYMENT"
        Me.pnlFilters.Controls.Add(Me.CMB_COMM_PAYMENT)
        Me.CMB_DOC_BY.Name = "CMB_DOC_BY"
        Me.pnlFilters.Controls.Add(Me.CMB_DOC_BY)
        Me.CMB_FILTERS.Name = "CMB_FILTERS"
        Me.pnlFilters.Controls.Add(Me.CMB_FILTERS)
        Me.CHK_TRNITM.Name = "CHK_TRNITM"
        Me.pnlFilters.Controls.Add(Me.CHK_TRNITM)
        Me.CHK_NO_MOBLE.Name = "CHK_NO_MOBLE"
        Me.pnlFilters.Controls.Add(Me.CHK_NO_MOBLE)
        Me.TXT_FROMDT.Name = "TXT_FROMDT"
        Me.pnlFilters.Controls.Add(Me.TXT_FROMDT)
        Me.CHK_REGPARTY.Name = "CHK_REGPARTY"
        Me.pnlFilters.Controls.Add(Me.CHK_REGPARTY)
        Me.pBarManger.Form = Me
        Me.pBarManger.PrintControl = Me.pCtrl
        Me.pBarManger.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.PrintPreviewBarItem2, Me.PrintPreviewBarItem3, Me.PrintPreviewBarItem4, Me.PrintPreviewBarItem5, Me.PrintPreviewBarItem6, Me.PrintPreviewBarItem7, Me.PrintPreviewBarItem8, Me.PrintPreviewBarItem9, Me.PrintPreviewBarItem10, Me.PrintPreviewBarItem11, Me.PrintPreviewBarItem12, Me.PrintPreviewBarItem13, Me.PrintPreviewBarItem14, Me.PrintPreviewBarItem15, Me.PrintPreviewBarItem16, Me.PrintPreviewBarItem17, Me.PrintPreviewBarItem18, Me.PrintPreviewBarItem19, Me.PrintPreviewBarItem20, Me.PrintPreviewBarItem21, Me.PrintPreviewBarItem22, Me.PrintPreviewBarItem23, Me.PrintPreviewBarItem24, Me.PrintPreviewBarItem25, Me.PrintPreviewBarItem26, Me.PrintPreviewStaticItem1, Me.BarStaticItem1, Me.PrintPreviewBarItem1, Me.BarButtonItem1, Me.PrintPreviewStaticItem2, Me.PrintPreviewBarItem27, Me.PrintPreviewBarItem28, Me.PrintPreviewBarCheckItem1, Me.PrintPreviewBarCheckItem2, Me.PrintPreviewBarCheckItem3, Me.PrintPreviewBarCheckItem4, Me.PrintPreviewBarCheckItem5, Me.PrintPreviewBarCheckItem6, Me.PrintPreviewBarCheckItem7, Me.PrintPreviewBarCheckItem8, Me.PrintPreviewBarCheckItem9, Me.PrintPreviewBarCheckItem10, Me.PrintPreviewBarCheckItem11, Me.PrintPreviewBarCheckItem12, Me.PrintPreviewBarCheckItem13, Me.PrintPreviewBarCheckItem14, Me.PrintPreviewBarCheckItem15, Me.PrintPreviewBarCheckItem16, Me.PrintPreviewBarCheckItem17, Me.BarButtonItem2})
        Me.PreviewBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1))
        Me.BarButtonItem2.Caption = "Change Layout"
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2))
        Me.pBarManger.Bars.Add(Me.PreviewBar1)
        Me.pBarManger.DockControls.Add(Me.barDockControlTop)
        Me.pBarManger.DockControls.Add(Me.barDockControlBottom)
        Me.pBarManger.DockControls.Add(Me.barDockControlLeft)
        Me.pBarManger.DockControls.Add(Me.barDockControlRight)
        Me.pCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 640)
        Me.Controls.Add(Me.pCtrl)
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
        Me.Name = "xtraMasterList"
        Me.Text = "Master List"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
