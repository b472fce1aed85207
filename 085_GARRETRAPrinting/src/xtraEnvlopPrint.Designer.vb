' The designer half of xtraEnvlopPrint did not come down with the part (xtraEnvlopPrint.vb holds
' its field declarations only). This builds the controls the code reads: the filter panel (type,
' party, address, city, state, group, company, menu and date filters), the layout list, the
' buttons and the preview.
Partial Public Class xtraEnvlopPrint

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.layoutGrp = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TabbedControlGroup1 = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.CMB_LAY_OUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.RB_GRP = New DevExpress.XtraEditors.RadioGroup()
        Me.CKD_CMB_PARTY = New DevExpress.XtraEditors.LookUpEdit()
        Me.CHK_CMB_PARTY_v2v = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CKD_CMB_MENU = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_STATE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_AC_GRP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_ADD1 = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_ADD2 = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_ADD3 = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PIN = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_STATE = New DevExpress.XtraEditors.TextEdit()
        Me.CHK_ENTRYDT = New DevExpress.XtraEditors.CheckEdit()
        Me.mskfrmDt = New System.Windows.Forms.MaskedTextBox()
        Me.mskToDt = New System.Windows.Forms.MaskedTextBox()
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.pntCtrl = New DevExpress.XtraPrinting.Control.PrintControl()
        Me.pBarCtrl = New DevExpress.XtraPrinting.Preview.PrintBarManager()
        Me.PrintPreviewBarItem8 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.bItemCngLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.scrnMnger = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, Nothing, True, True)

        ' Type 0 prints the parties picked (with the typed address), type 1 the billed parties;
        ' the two tab pages hold their filters.
        Me.CMB_TYPE.Properties.Items.AddRange(New Object() {"Selected Parties", "Billed Parties"})
        Me.TabbedControlGroup1.AddTabPage("Selected Parties")
        Me.TabbedControlGroup1.AddTabPage("Billed Parties")
        ' Group 0 filters billed parties by bills (menus, dates), group 1 by the account master
        ' (city, state, account group, company).
        Me.RB_GRP.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {
            New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Bills"),
            New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Account Master")})
        Me.CHK_ENTRYDT.Text = "Entry Date"
        Me.mskfrmDt.Mask = "00/00/0000"
        Me.mskToDt.Mask = "00/00/0000"
        Me.btnPreview.Text = "Preview [F5]"
        Me.btnPrint.Text = "Print"
        Me.btnClose.Text = "Close [F9]"
        Me.PrintPreviewBarItem8.Caption = "Print"
        Me.PrintPreviewBarItem8.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Print
        Me.pBarCtrl.Items.Add(Me.PrintPreviewBarItem8)
        Me.pBarCtrl.Items.Add(Me.bItemCngLayout)
        Me.bItemCngLayout.Caption = "Change Layout"
        Me.pBarCtrl.PrintControl = Me.pntCtrl
        Me.pBarCtrl.Form = Me

        Dim filters As Control() = {Me.CMB_TYPE, Me.CKD_CMB_PARTY, Me.TXT_ADD1, Me.TXT_ADD2, Me.TXT_ADD3, Me.TXT_CITY, Me.TXT_PIN, Me.TXT_STATE,
                                    Me.RB_GRP, Me.CKD_CMB_MENU, Me.CHK_CMB_PARTY_v2v, Me.CHK_ENTRYDT, Me.mskfrmDt, Me.mskToDt,
                                    Me.CMB_CITY, Me.CMB_STATE, Me.CMB_AC_GRP, Me.CMB_COMPANY, Me.CMB_LAY_OUT, Me.btnPreview, Me.btnPrint, Me.btnClose}
        Dim y As Integer = 4
        For Each c As Control In filters
            c.SetBounds(4, y, 280, 22)
            Me.layoutMainCtrl.Controls.Add(c)
            y += 26
        Next
        Me.layoutMainCtrl.Dock = DockStyle.Left
        Me.layoutMainCtrl.Width = 290
        Me.pntCtrl.Dock = DockStyle.Fill
        Me.Controls.Add(Me.pntCtrl)
        Me.Controls.Add(Me.layoutMainCtrl)
        Me.ClientSize = New System.Drawing.Size(1000, 640)
        Me.KeyPreview = True
        Me.Name = "xtraEnvlopPrint"
        Me.Text = "Envelope Print"
    End Sub

End Class
