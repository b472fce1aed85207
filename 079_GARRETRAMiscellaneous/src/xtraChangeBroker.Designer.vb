<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraChangeBroker
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraChangeBroker))
        Me.PNL_MAIN = New DevExpress.XtraEditors.PanelControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SEARCH = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CHK_OLD_BILLS = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_ACMST_UPDATE = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_ALL_COMPANIES = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_PAID_BILL = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_NEW_BROK = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_EXISTED_BROK = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CHANGE = New DevExpress.XtraEditors.SimpleButton()
        Me.PNL_CTRL = New DevExpress.XtraEditors.PanelControl()
        CType(Me.PNL_MAIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_MAIN.SuspendLayout()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_OLD_BILLS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ACMST_UPDATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ALL_COMPANIES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PAID_BILL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_NEW_BROK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EXISTED_BROK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PNL_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_CTRL.SuspendLayout()
        Me.SuspendLayout()
        '
        'PNL_MAIN
        '
        Me.PNL_MAIN.Controls.Add(Me.LBL_MSG)
        Me.PNL_MAIN.Controls.Add(Me.TXT_SEARCH)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl3)
        Me.PNL_MAIN.Controls.Add(Me.FLX)
        Me.PNL_MAIN.Controls.Add(Me.CHK_OLD_BILLS)
        Me.PNL_MAIN.Controls.Add(Me.CHK_ACMST_UPDATE)
        Me.PNL_MAIN.Controls.Add(Me.CHK_ALL_COMPANIES)
        Me.PNL_MAIN.Controls.Add(Me.CHK_PAID_BILL)
        Me.PNL_MAIN.Controls.Add(Me.TXT_NEW_BROK)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl2)
        Me.PNL_MAIN.Controls.Add(Me.TXT_EXISTED_BROK)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl1)
        Me.PNL_MAIN.Location = New System.Drawing.Point(3, 3)
        Me.PNL_MAIN.Name = "PNL_MAIN"
        Me.PNL_MAIN.Size = New System.Drawing.Size(702, 450)
        Me.PNL_MAIN.TabIndex = 0
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Location = New System.Drawing.Point(462, 8)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG.TabIndex = 18
        Me.LBL_MSG.Text = "#"
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.Location = New System.Drawing.Point(90, 5)
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        Me.TXT_SEARCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SEARCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SEARCH.Size = New System.Drawing.Size(181, 22)
        Me.TXT_SEARCH.TabIndex = 0
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 328)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(86, 16)
        Me.LabelControl3.TabIndex = 16
        Me.LabelControl3.Text = "Existed Broker:"
        '
        'FLX
        '
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(6, 31)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.Size = New System.Drawing.Size(691, 288)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 2
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'CHK_OLD_BILLS
        '
        Me.CHK_OLD_BILLS.EditValue = True
        Me.CHK_OLD_BILLS.EnterMoveNextControl = True
        Me.CHK_OLD_BILLS.Location = New System.Drawing.Point(95, 398)
        Me.CHK_OLD_BILLS.Name = "CHK_OLD_BILLS"
        Me.CHK_OLD_BILLS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_OLD_BILLS.Properties.Appearance.Options.UseFont = True
        Me.CHK_OLD_BILLS.Properties.Caption = "Include &old year bills also to change"
        Me.CHK_OLD_BILLS.Size = New System.Drawing.Size(242, 20)
        Me.CHK_OLD_BILLS.TabIndex = 6
        '
        'CHK_ACMST_UPDATE
        '
        Me.CHK_ACMST_UPDATE.EnterMoveNextControl = True
        Me.CHK_ACMST_UPDATE.Location = New System.Drawing.Point(95, 418)
        Me.CHK_ACMST_UPDATE.Name = "CHK_ACMST_UPDATE"
        Me.CHK_ACMST_UPDATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ACMST_UPDATE.Properties.Appearance.Options.UseFont = True
        Me.CHK_ACMST_UPDATE.Properties.Caption = "Change broker in account &master of party"
        Me.CHK_ACMST_UPDATE.Size = New System.Drawing.Size(273, 20)
        Me.CHK_ACMST_UPDATE.TabIndex = 7
        '
        'CHK_ALL_COMPANIES
        '
        Me.CHK_ALL_COMPANIES.EnterMoveNextControl = True
        Me.CHK_ALL_COMPANIES.Location = New System.Drawing.Point(277, 5)
        Me.CHK_ALL_COMPANIES.Name = "CHK_ALL_COMPANIES"
        Me.CHK_ALL_COMPANIES.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ALL_COMPANIES.Properties.Appearance.Options.UseFont = True
        Me.CHK_ALL_COMPANIES.Properties.Caption = "Change in all compa&nies"
        Me.CHK_ALL_COMPANIES.Size = New System.Drawing.Size(167, 20)
        Me.CHK_ALL_COMPANIES.TabIndex = 1
        '
        'CHK_PAID_BILL
        '
        Me.CHK_PAID_BILL.EditValue = True
        Me.CHK_PAID_BILL.EnterMoveNextControl = True
        Me.CHK_PAID_BILL.Location = New System.Drawing.Point(95, 379)
        Me.CHK_PAID_BILL.Name = "CHK_PAID_BILL"
        Me.CHK_PAID_BILL.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_PAID_BILL.Properties.Appearance.Options.UseFont = True
        Me.CHK_PAID_BILL.Properties.Caption = "Include pa&yment received (Part/Full) bills also to &change"
        Me.CHK_PAID_BILL.Size = New System.Drawing.Size(353, 20)
        Me.CHK_PAID_BILL.TabIndex = 5
        '
        'TXT_NEW_BROK
        '
        Me.TXT_NEW_BROK.Location = New System.Drawing.Point(97, 350)
        Me.TXT_NEW_BROK.Name = "TXT_NEW_BROK"
        Me.TXT_NEW_BROK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_NEW_BROK.Properties.Appearance.Options.UseFont = True
        Me.TXT_NEW_BROK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NEW_BROK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_NEW_BROK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NEW_BROK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_NEW_BROK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NEW_BROK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NEW_BROK.Size = New System.Drawing.Size(597, 22)
        Me.TXT_NEW_BROK.TabIndex = 4
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(6, 353)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(71, 16)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "New Broker:"
        '
        'TXT_EXISTED_BROK
        '
        Me.TXT_EXISTED_BROK.Location = New System.Drawing.Point(97, 325)
        Me.TXT_EXISTED_BROK.Name = "TXT_EXISTED_BROK"
        Me.TXT_EXISTED_BROK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EXISTED_BROK.Properties.Appearance.Options.UseFont = True
        Me.TXT_EXISTED_BROK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_EXISTED_BROK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_EXISTED_BROK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_EXISTED_BROK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_EXISTED_BROK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_EXISTED_BROK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_EXISTED_BROK.Size = New System.Drawing.Size(597, 22)
        Me.TXT_EXISTED_BROK.TabIndex = 3
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(6, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(78, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Search Party:"
        '
        'PBAR
        '
        Me.PBAR.EditValue = "40"
        Me.PBAR.Location = New System.Drawing.Point(3, 455)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(702, 8)
        Me.PBAR.TabIndex = 6
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(582, 5)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(114, 23)
        Me.BTN_CLOSE.TabIndex = 1
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_CHANGE
        '
        Me.BTN_CHANGE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CHANGE.Appearance.Options.UseFont = True
        Me.BTN_CHANGE.Location = New System.Drawing.Point(462, 5)
        Me.BTN_CHANGE.Name = "BTN_CHANGE"
        Me.BTN_CHANGE.Size = New System.Drawing.Size(114, 23)
        Me.BTN_CHANGE.TabIndex = 0
        Me.BTN_CHANGE.Text = "Change [F8]"
        '
        'PNL_CTRL
        '
        Me.PNL_CTRL.Controls.Add(Me.BTN_CHANGE)
        Me.PNL_CTRL.Controls.Add(Me.BTN_CLOSE)
        Me.PNL_CTRL.Location = New System.Drawing.Point(3, 465)
        Me.PNL_CTRL.Name = "PNL_CTRL"
        Me.PNL_CTRL.Size = New System.Drawing.Size(702, 33)
        Me.PNL_CTRL.TabIndex = 1
        '
        'xtraChangeBroker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(709, 501)
        Me.Controls.Add(Me.PNL_CTRL)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.PNL_MAIN)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraChangeBroker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraChangeBroker"
        CType(Me.PNL_MAIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_MAIN.ResumeLayout(False)
        Me.PNL_MAIN.PerformLayout()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_OLD_BILLS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ACMST_UPDATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ALL_COMPANIES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PAID_BILL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_NEW_BROK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EXISTED_BROK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_CTRL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PNL_MAIN As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TXT_NEW_BROK As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_EXISTED_BROK As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_PAID_BILL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_ALL_COMPANIES As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_ACMST_UPDATE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CHANGE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PNL_CTRL As DevExpress.XtraEditors.PanelControl
    Friend WithEvents CHK_OLD_BILLS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SEARCH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
End Class
