Partial Class frmCofirmac
    Inherits DevExpress.XtraEditors.XtraForm

    'The designer file of this form holds only the control declarations: this is its layout.
    'The selection controls stand on the left, the print preview with its toolbar fills the rest.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.rbGrp = New DevExpress.XtraEditors.RadioGroup()
        Me.lupAccount = New DevExpress.XtraEditors.LookUpEdit()
        Me.txtFrom = New System.Windows.Forms.MaskedTextBox()
        Me.txtTo = New System.Windows.Forms.MaskedTextBox()
        Me.cmbCompany = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbGroups = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbParties = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbLayouts = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnShow = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.pCtrl = New DevExpress.XtraPrinting.Control.PrintControl()
        Me.styleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.PrintBarManager1 = New DevExpress.XtraPrinting.Preview.PrintBarManager(Me.components)
        Me.PreviewBar1 = New DevExpress.XtraPrinting.Preview.PreviewBar()
        Me.bbCngeLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.SCMNGR = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(DevExpress.XtraWaitForm.WaitForm), True, True)
        Me.SuspendLayout()
        '
        'rbGrp: index 0 selects by account groups (and their parties), index 1 one account
        '
        Me.rbGrp.Location = New System.Drawing.Point(10, 10)
        Me.rbGrp.Size = New System.Drawing.Size(260, 50)
        Me.rbGrp.Name = "rbGrp"
        Me.rbGrp.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Group wise"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Account wise")})
        Me.rbGrp.SelectedIndex = 0
        Me.txtFrom.Location = New System.Drawing.Point(10, 68)
        Me.txtFrom.Size = New System.Drawing.Size(120, 22)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Mask = "00/00/0000"
        Me.txtTo.Location = New System.Drawing.Point(140, 68)
        Me.txtTo.Size = New System.Drawing.Size(120, 22)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Mask = "00/00/0000"
        Me.cmbCompany.Location = New System.Drawing.Point(10, 98)
        Me.cmbCompany.Size = New System.Drawing.Size(260, 22)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbGroups.Location = New System.Drawing.Point(10, 128)
        Me.cmbGroups.Size = New System.Drawing.Size(260, 22)
        Me.cmbGroups.Name = "cmbGroups"
        Me.cmbParties.Location = New System.Drawing.Point(10, 158)
        Me.cmbParties.Size = New System.Drawing.Size(260, 22)
        Me.cmbParties.Name = "cmbParties"
        Me.lupAccount.Location = New System.Drawing.Point(10, 188)
        Me.lupAccount.Size = New System.Drawing.Size(260, 22)
        Me.lupAccount.Name = "lupAccount"
        Me.cmbLayouts.Location = New System.Drawing.Point(10, 218)
        Me.cmbLayouts.Size = New System.Drawing.Size(260, 22)
        Me.cmbLayouts.Name = "cmbLayouts"
        Me.cmbLayouts.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.btnShow.Location = New System.Drawing.Point(10, 248)
        Me.btnShow.Size = New System.Drawing.Size(84, 26)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Text = "Show [F5]"
        Me.btnPrint.Location = New System.Drawing.Point(98, 248)
        Me.btnPrint.Size = New System.Drawing.Size(84, 26)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Text = "Print [Ctrl+P]"
        Me.btnClose.Location = New System.Drawing.Point(186, 248)
        Me.btnClose.Size = New System.Drawing.Size(84, 26)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close [F9]"
        '
        'pCtrl: the preview of the report, under the preview toolbar
        '
        Me.pCtrl.Location = New System.Drawing.Point(280, 30)
        Me.pCtrl.Size = New System.Drawing.Size(720, 610)
        Me.pCtrl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pCtrl.Name = "pCtrl"
        '
        'PrintBarManager1: the preview toolbar, with the button that opens the layout designer
        '
        Me.PrintBarManager1.Form = Me
        Me.PrintBarManager1.PrintControl = Me.pCtrl
        Me.PrintBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.PrintBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.PrintBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.PrintBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.PrintBarManager1.Items.Add(Me.bbCngeLayout)
        Me.PrintBarManager1.Bars.Add(Me.PreviewBar1)
        Me.PrintBarManager1.PreviewBar = Me.PreviewBar1
        Me.bbCngeLayout.Caption = "Change Layout"
        Me.bbCngeLayout.Id = 0
        Me.bbCngeLayout.Name = "bbCngeLayout"
        Me.PreviewBar1.BarName = "Toolbar"
        Me.PreviewBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.PreviewBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbCngeLayout)})
        Me.PreviewBar1.Text = "Toolbar"
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Manager = Me.PrintBarManager1
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Manager = Me.PrintBarManager1
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Manager = Me.PrintBarManager1
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Manager = Me.PrintBarManager1
        '
        'frmCofirmac
        '
        Me.ClientSize = New System.Drawing.Size(1008, 650)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbGrp, Me.lupAccount, Me.txtFrom, Me.txtTo, Me.cmbCompany, Me.cmbGroups, Me.cmbParties, Me.cmbLayouts, Me.btnShow, Me.btnPrint, Me.btnClose, Me.pCtrl})
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.KeyPreview = True
        Me.Name = "frmCofirmac"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
