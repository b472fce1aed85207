' The designer part of xtraTrialBal: its controls are declared in xtraTrialBal.vb, but the body
' that builds and places them did not come down with the part; this one builds them with the
' captions and lists the form's code reads.
Partial Public Class xtraTrialBal

    'Form overrides dispose to clean up the component list.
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
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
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
        Me.cmbLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.mskfrmDt = New System.Windows.Forms.MaskedTextBox()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.mskTodt = New System.Windows.Forms.MaskedTextBox()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbCondCols1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtCondText1 = New DevExpress.XtraEditors.TextEdit()
        Me.cmbCondType1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbSortType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbSortCols = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.cmbCondCols2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtCondText2 = New DevExpress.XtraEditors.TextEdit()
        Me.cmbCondType2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbAcGroups = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbOperator = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CMB_ACCOUNT = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_BALANCE = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CHK_GROUPWISE = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.scManger = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(DevExpress.XtraWaitForm.WaitForm), True, True)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        Me.SuspendLayout()
        Me.LayoutControlItem2.Control = Me.cmbCompany
        Me.LayoutControlItem2.Text = "Company"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Size = New System.Drawing.Size(400, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbCompany)
        Me.LayoutControlItem1.Control = Me.cmbAcGroups
        Me.LayoutControlItem1.Text = "A/c Groups"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(400, 0)
        Me.LayoutControlItem1.Size = New System.Drawing.Size(400, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbAcGroups)
        Me.LayoutControlItem10.Control = Me.CMB_CITY
        Me.LayoutControlItem10.Text = "City"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem10.Size = New System.Drawing.Size(400, 24)
        Me.LayoutControl1.Controls.Add(Me.CMB_CITY)
        Me.LayoutControlItem11.Control = Me.CMB_ACCOUNT
        Me.LayoutControlItem11.Text = "Account"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(400, 24)
        Me.LayoutControlItem11.Size = New System.Drawing.Size(400, 24)
        Me.LayoutControl1.Controls.Add(Me.CMB_ACCOUNT)
        Me.LayoutControlItem7.Control = Me.mskfrmDt
        Me.LayoutControlItem7.Text = "From"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem7.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControl1.Controls.Add(Me.mskfrmDt)
        Me.LayoutControlItem8.Control = Me.mskTodt
        Me.LayoutControlItem8.Text = "To"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(200, 48)
        Me.LayoutControlItem8.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControl1.Controls.Add(Me.mskTodt)
        Me.LayoutControlItem6.Control = Me.cmbLayout
        Me.LayoutControlItem6.Text = "Layout"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(400, 48)
        Me.LayoutControlItem6.Size = New System.Drawing.Size(400, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbLayout)
        Me.LayoutControlItem17.Control = Me.CHK_BALANCE
        Me.LayoutControlItem17.TextVisible = False
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem17.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControl1.Controls.Add(Me.CHK_BALANCE)
        Me.LayoutControlItem21.Control = Me.CHK_GROUPWISE
        Me.LayoutControlItem21.TextVisible = False
        Me.LayoutControlItem21.Location = New System.Drawing.Point(200, 72)
        Me.LayoutControlItem21.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControl1.Controls.Add(Me.CHK_GROUPWISE)
        Me.LayoutControlItem4.Control = Me.btnPreview
        Me.LayoutControlItem4.TextVisible = False
        Me.LayoutControlItem4.Location = New System.Drawing.Point(600, 72)
        Me.LayoutControlItem4.Size = New System.Drawing.Size(100, 26)
        Me.LayoutControl1.Controls.Add(Me.btnPreview)
        Me.LayoutControlItem3.Control = Me.btnClose
        Me.LayoutControlItem3.TextVisible = False
        Me.LayoutControlItem3.Location = New System.Drawing.Point(700, 72)
        Me.LayoutControlItem3.Size = New System.Drawing.Size(100, 26)
        Me.LayoutControl1.Controls.Add(Me.btnClose)
        Me.LayoutControlItem12.Control = Me.cmbCondCols1
        Me.LayoutControlItem12.Text = "Condition 1"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 122)
        Me.LayoutControlItem12.Size = New System.Drawing.Size(300, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbCondCols1)
        Me.LayoutControlItem13.Control = Me.cmbCondType1
        Me.LayoutControlItem13.TextVisible = False
        Me.LayoutControlItem13.Location = New System.Drawing.Point(300, 122)
        Me.LayoutControlItem13.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbCondType1)
        Me.LayoutControlItem14.Control = Me.txtCondText1
        Me.LayoutControlItem14.TextVisible = False
        Me.LayoutControlItem14.Location = New System.Drawing.Point(500, 122)
        Me.LayoutControlItem14.Size = New System.Drawing.Size(300, 24)
        Me.LayoutControl1.Controls.Add(Me.txtCondText1)
        Me.LayoutControlItem9.Control = Me.cmbOperator
        Me.LayoutControlItem9.TextVisible = False
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 146)
        Me.LayoutControlItem9.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbOperator)
        Me.LayoutControlItem18.Control = Me.cmbCondCols2
        Me.LayoutControlItem18.Text = "Condition 2"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(0, 170)
        Me.LayoutControlItem18.Size = New System.Drawing.Size(300, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbCondCols2)
        Me.LayoutControlItem19.Control = Me.cmbCondType2
        Me.LayoutControlItem19.TextVisible = False
        Me.LayoutControlItem19.Location = New System.Drawing.Point(300, 170)
        Me.LayoutControlItem19.Size = New System.Drawing.Size(200, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbCondType2)
        Me.LayoutControlItem20.Control = Me.txtCondText2
        Me.LayoutControlItem20.TextVisible = False
        Me.LayoutControlItem20.Location = New System.Drawing.Point(500, 170)
        Me.LayoutControlItem20.Size = New System.Drawing.Size(300, 24)
        Me.LayoutControl1.Controls.Add(Me.txtCondText2)
        Me.LayoutControlItem15.Control = Me.cmbSortCols
        Me.LayoutControlItem15.Text = "Sort on"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 194)
        Me.LayoutControlItem15.Size = New System.Drawing.Size(400, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbSortCols)
        Me.LayoutControlItem16.Control = Me.cmbSortType
        Me.LayoutControlItem16.TextVisible = False
        Me.LayoutControlItem16.Location = New System.Drawing.Point(400, 194)
        Me.LayoutControlItem16.Size = New System.Drawing.Size(400, 24)
        Me.LayoutControl1.Controls.Add(Me.cmbSortType)
        Me.CHK_BALANCE.Properties.Caption = "Show nil balances"
        Me.CHK_GROUPWISE.Properties.Caption = "Group-wise accounts"
        Me.btnPreview.Text = "&Preview"
        Me.btnClose.Text = "&Close"
        Me.mskfrmDt.Mask = "00/00/0000"
        Me.mskTodt.Mask = "00/00/0000"
        Me.cmbSortType.Properties.Items.AddRange(New Object() {"Ascending", "Descending"})
        Me.layoutFilter.Text = "Filter [Press Esc to collapse]"
        Me.layoutFilter.Location = New System.Drawing.Point(0, 98)
        Me.layoutFilter.Size = New System.Drawing.Size(800, 124)
        Me.layoutFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItem9, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem15, Me.LayoutControlItem16})
        Me.LayoutControlItem5.Control = Me.pCtrl
        Me.LayoutControlItem5.TextVisible = False
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 222)
        Me.LayoutControlItem5.Size = New System.Drawing.Size(800, 378)
        Me.LayoutControl1.Controls.Add(Me.pCtrl)
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(400, 72)
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(200, 26)
        Me.LayoutControlGroup1.TextVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem1, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem6, Me.LayoutControlItem17, Me.LayoutControlItem21, Me.LayoutControlItem4, Me.LayoutControlItem3, Me.EmptySpaceItem1, Me.layoutFilter, Me.LayoutControlItem5})
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        ' The preview bar works on the print control; its "change layout" button opens the report designer.
        Me.pBarManger.Form = Me
        Me.pBarManger.PrintControl = Me.pCtrl
        Me.BarButtonItem2.Caption = "Change Layout"
        Me.pBarManger.Items.Add(Me.BarButtonItem2)
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2))
        Me.pBarManger.Bars.Add(Me.PreviewBar1)
        Me.pBarManger.DockControls.Add(Me.barDockControlTop)
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 640)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Controls.Add(Me.barDockControlTop)
        Me.KeyPreview = True
        Me.Name = "xtraTrialBal"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
