<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraStockTrnfer
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LBL_MENU = New System.Windows.Forms.Label()
        Me.CMB_MENU = New System.Windows.Forms.ComboBox()
        Me.LBL_DATE = New System.Windows.Forms.Label()
        Me.TXT_DATE = New System.Windows.Forms.DateTimePicker()
        Me.LBL_PRODUCT = New System.Windows.Forms.Label()
        Me.CMB_PRODUCT = New System.Windows.Forms.ComboBox()
        Me.LBL_FROM = New System.Windows.Forms.Label()
        Me.CMB_FROM = New System.Windows.Forms.ComboBox()
        Me.LBL_TO = New System.Windows.Forms.Label()
        Me.CMB_TO = New System.Windows.Forms.ComboBox()
        Me.LBL_STOCK = New System.Windows.Forms.Label()
        Me.LBL_PCS = New System.Windows.Forms.Label()
        Me.TXT_PCS = New System.Windows.Forms.TextBox()
        Me.LBL_QTY = New System.Windows.Forms.Label()
        Me.TXT_QTY = New System.Windows.Forms.TextBox()
        Me.LBL_REMARK = New System.Windows.Forms.Label()
        Me.TXT_REMARK = New System.Windows.Forms.TextBox()
        Me.BTN_SAVE = New System.Windows.Forms.Button()
        Me.BTN_CLOSE = New System.Windows.Forms.Button()
        Me.LBL_MSG = New System.Windows.Forms.Label()
        Me.GRD_LIST = New System.Windows.Forms.DataGridView()
        CType(Me.GRD_LIST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBL_MENU
        '
        Me.LBL_MENU.Location = New System.Drawing.Point(12, 15)
        Me.LBL_MENU.Name = "LBL_MENU"
        Me.LBL_MENU.Size = New System.Drawing.Size(90, 20)
        Me.LBL_MENU.Text = "Transfer Menu:"
        '
        'CMB_MENU
        '
        Me.CMB_MENU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_MENU.Location = New System.Drawing.Point(108, 12)
        Me.CMB_MENU.Name = "CMB_MENU"
        Me.CMB_MENU.Size = New System.Drawing.Size(220, 21)
        Me.CMB_MENU.TabIndex = 0
        '
        'LBL_DATE
        '
        Me.LBL_DATE.Location = New System.Drawing.Point(345, 15)
        Me.LBL_DATE.Name = "LBL_DATE"
        Me.LBL_DATE.Size = New System.Drawing.Size(40, 20)
        Me.LBL_DATE.Text = "Date:"
        '
        'TXT_DATE
        '
        Me.TXT_DATE.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TXT_DATE.Location = New System.Drawing.Point(390, 12)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Size = New System.Drawing.Size(110, 20)
        Me.TXT_DATE.TabIndex = 1
        '
        'LBL_PRODUCT
        '
        Me.LBL_PRODUCT.Location = New System.Drawing.Point(12, 45)
        Me.LBL_PRODUCT.Name = "LBL_PRODUCT"
        Me.LBL_PRODUCT.Size = New System.Drawing.Size(90, 20)
        Me.LBL_PRODUCT.Text = "Product:"
        '
        'CMB_PRODUCT
        '
        Me.CMB_PRODUCT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_PRODUCT.Location = New System.Drawing.Point(108, 42)
        Me.CMB_PRODUCT.Name = "CMB_PRODUCT"
        Me.CMB_PRODUCT.Size = New System.Drawing.Size(392, 21)
        Me.CMB_PRODUCT.TabIndex = 2
        '
        'LBL_FROM
        '
        Me.LBL_FROM.Location = New System.Drawing.Point(12, 75)
        Me.LBL_FROM.Name = "LBL_FROM"
        Me.LBL_FROM.Size = New System.Drawing.Size(90, 20)
        Me.LBL_FROM.Text = "From Godown:"
        '
        'CMB_FROM
        '
        Me.CMB_FROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FROM.Location = New System.Drawing.Point(108, 72)
        Me.CMB_FROM.Name = "CMB_FROM"
        Me.CMB_FROM.Size = New System.Drawing.Size(160, 21)
        Me.CMB_FROM.TabIndex = 3
        '
        'LBL_TO
        '
        Me.LBL_TO.Location = New System.Drawing.Point(280, 75)
        Me.LBL_TO.Name = "LBL_TO"
        Me.LBL_TO.Size = New System.Drawing.Size(60, 20)
        Me.LBL_TO.Text = "To Godown:"
        '
        'CMB_TO
        '
        Me.CMB_TO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TO.Location = New System.Drawing.Point(340, 72)
        Me.CMB_TO.Name = "CMB_TO"
        Me.CMB_TO.Size = New System.Drawing.Size(160, 21)
        Me.CMB_TO.TabIndex = 4
        '
        'LBL_STOCK
        '
        Me.LBL_STOCK.Location = New System.Drawing.Point(108, 98)
        Me.LBL_STOCK.Name = "LBL_STOCK"
        Me.LBL_STOCK.Size = New System.Drawing.Size(392, 18)
        Me.LBL_STOCK.Text = ""
        '
        'LBL_PCS
        '
        Me.LBL_PCS.Location = New System.Drawing.Point(12, 123)
        Me.LBL_PCS.Name = "LBL_PCS"
        Me.LBL_PCS.Size = New System.Drawing.Size(90, 20)
        Me.LBL_PCS.Text = "Pcs:"
        '
        'TXT_PCS
        '
        Me.TXT_PCS.Location = New System.Drawing.Point(108, 120)
        Me.TXT_PCS.Name = "TXT_PCS"
        Me.TXT_PCS.Size = New System.Drawing.Size(100, 20)
        Me.TXT_PCS.TabIndex = 5
        Me.TXT_PCS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LBL_QTY
        '
        Me.LBL_QTY.Location = New System.Drawing.Point(280, 123)
        Me.LBL_QTY.Name = "LBL_QTY"
        Me.LBL_QTY.Size = New System.Drawing.Size(60, 20)
        Me.LBL_QTY.Text = "Qty:"
        '
        'TXT_QTY
        '
        Me.TXT_QTY.Location = New System.Drawing.Point(340, 120)
        Me.TXT_QTY.Name = "TXT_QTY"
        Me.TXT_QTY.Size = New System.Drawing.Size(100, 20)
        Me.TXT_QTY.TabIndex = 6
        Me.TXT_QTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LBL_REMARK
        '
        Me.LBL_REMARK.Location = New System.Drawing.Point(12, 153)
        Me.LBL_REMARK.Name = "LBL_REMARK"
        Me.LBL_REMARK.Size = New System.Drawing.Size(90, 20)
        Me.LBL_REMARK.Text = "Remark:"
        '
        'TXT_REMARK
        '
        Me.TXT_REMARK.Location = New System.Drawing.Point(108, 150)
        Me.TXT_REMARK.MaxLength = 150
        Me.TXT_REMARK.Name = "TXT_REMARK"
        Me.TXT_REMARK.Size = New System.Drawing.Size(392, 20)
        Me.TXT_REMARK.TabIndex = 7
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Location = New System.Drawing.Point(340, 180)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(75, 25)
        Me.BTN_SAVE.TabIndex = 8
        Me.BTN_SAVE.Text = "&Save"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Location = New System.Drawing.Point(425, 180)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(75, 25)
        Me.BTN_CLOSE.TabIndex = 9
        Me.BTN_CLOSE.Text = "&Close"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.ForeColor = System.Drawing.Color.Maroon
        Me.LBL_MSG.Location = New System.Drawing.Point(12, 185)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(320, 18)
        Me.LBL_MSG.Text = ""
        '
        'GRD_LIST
        '
        Me.GRD_LIST.AllowUserToAddRows = False
        Me.GRD_LIST.AllowUserToDeleteRows = False
        Me.GRD_LIST.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRD_LIST.Location = New System.Drawing.Point(12, 215)
        Me.GRD_LIST.Name = "GRD_LIST"
        Me.GRD_LIST.ReadOnly = True
        Me.GRD_LIST.Size = New System.Drawing.Size(688, 235)
        Me.GRD_LIST.TabIndex = 10
        '
        'xtraStockTrnfer
        '
        Me.ClientSize = New System.Drawing.Size(712, 462)
        Me.Controls.Add(Me.GRD_LIST)
        Me.Controls.Add(Me.LBL_MSG)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.TXT_REMARK)
        Me.Controls.Add(Me.LBL_REMARK)
        Me.Controls.Add(Me.TXT_QTY)
        Me.Controls.Add(Me.LBL_QTY)
        Me.Controls.Add(Me.TXT_PCS)
        Me.Controls.Add(Me.LBL_PCS)
        Me.Controls.Add(Me.LBL_STOCK)
        Me.Controls.Add(Me.CMB_TO)
        Me.Controls.Add(Me.LBL_TO)
        Me.Controls.Add(Me.CMB_FROM)
        Me.Controls.Add(Me.LBL_FROM)
        Me.Controls.Add(Me.CMB_PRODUCT)
        Me.Controls.Add(Me.LBL_PRODUCT)
        Me.Controls.Add(Me.TXT_DATE)
        Me.Controls.Add(Me.LBL_DATE)
        Me.Controls.Add(Me.CMB_MENU)
        Me.Controls.Add(Me.LBL_MENU)
        Me.Name = "xtraStockTrnfer"
        Me.Text = "Product Stock Transfer"
        CType(Me.GRD_LIST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_MENU As System.Windows.Forms.Label
    Friend WithEvents CMB_MENU As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_DATE As System.Windows.Forms.Label
    Friend WithEvents TXT_DATE As System.Windows.Forms.DateTimePicker
    Friend WithEvents LBL_PRODUCT As System.Windows.Forms.Label
    Friend WithEvents CMB_PRODUCT As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_FROM As System.Windows.Forms.Label
    Friend WithEvents CMB_FROM As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_TO As System.Windows.Forms.Label
    Friend WithEvents CMB_TO As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_STOCK As System.Windows.Forms.Label
    Friend WithEvents LBL_PCS As System.Windows.Forms.Label
    Friend WithEvents TXT_PCS As System.Windows.Forms.TextBox
    Friend WithEvents LBL_QTY As System.Windows.Forms.Label
    Friend WithEvents TXT_QTY As System.Windows.Forms.TextBox
    Friend WithEvents LBL_REMARK As System.Windows.Forms.Label
    Friend WithEvents TXT_REMARK As System.Windows.Forms.TextBox
    Friend WithEvents BTN_SAVE As System.Windows.Forms.Button
    Friend WithEvents BTN_CLOSE As System.Windows.Forms.Button
    Friend WithEvents LBL_MSG As System.Windows.Forms.Label
    Friend WithEvents GRD_LIST As System.Windows.Forms.DataGridView
End Class
