<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraAllTrans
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraAllTrans))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.CMB_SUB_MNUS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CMB_MAIN_MNU = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TXT_BOOK = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_BOOK = New System.Windows.Forms.Label()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_REMARKS = New DevExpress.XtraEditors.TextEdit()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TXT_TAX_TYPE = New DevExpress.XtraEditors.TextEdit()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TXT_SIDE_DAYS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_INV_TYPE = New DevExpress.XtraEditors.TextEdit()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextEdit4 = New DevExpress.XtraEditors.TextEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextEdit5 = New DevExpress.XtraEditors.TextEdit()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextEdit6 = New DevExpress.XtraEditors.TextEdit()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TXT_BDATE = New C1.Win.C1Input.C1DateEdit()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TXT_BNO = New DevExpress.XtraEditors.TextEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TXT_VOUCHER = New DevExpress.XtraEditors.TextEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TXT_BROKER_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BROKER = New DevExpress.XtraEditors.TextEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TXT_RECD_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_RECD_AMT = New System.Windows.Forms.Label()
        Me.TXT_RECD_DT = New C1.Win.C1Input.C1DateEdit()
        Me.LBL_RECD_DT = New System.Windows.Forms.Label()
        Me.TXT_TEM_CODE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_ITEM = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_ITEM = New System.Windows.Forms.Label()
        Me.CHK_PAID = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_TDS_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_TDS_AMT = New System.Windows.Forms.Label()
        Me.TXT_TDS_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_TDS_PERC = New System.Windows.Forms.Label()
        Me.TXT_TDS_AC = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_TDS_AC = New System.Windows.Forms.Label()
        Me.TXT_AMT = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_AMT = New System.Windows.Forms.Label()
        Me.TXT_RATE = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_RATE = New System.Windows.Forms.Label()
        Me.TXT_QTY = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_QTY = New System.Windows.Forms.Label()
        Me.TXT_CUT = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_CUT = New System.Windows.Forms.Label()
        Me.TXT_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_PCS = New System.Windows.Forms.Label()
        Me.TXT_PARTY_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BOOK_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PARTY = New DevExpress.XtraEditors.TextEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUB_MNUS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MAIN_MNU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.TXT_REMARKS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TAX_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SIDE_DAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INV_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BDATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VOUCHER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROKER_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BROKER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RECD_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RECD_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TEM_CODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ITEM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PAID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TDS_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TDS_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TDS_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AMT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_RATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_QTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTY_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BOOK_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.Appearance.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.CMB_COMPANY)
        Me.GroupControl1.Controls.Add(Me.Label4)
        Me.GroupControl1.Controls.Add(Me.PBAR)
        Me.GroupControl1.Controls.Add(Me.CMB_SUB_MNUS)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Controls.Add(Me.CMB_MAIN_MNU)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(784, 86)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Transactions Menus"
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(397, 29)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Properties.Items.AddRange(New Object() {"PURCHASES", "SALES", "RECEIPT", "PAYMENT", "JOURNAL", "SALES RETURN", "PURCHASE RETURN", "GREY PURCHASE", "MILL OUTWARD", "MILL INWARD", "HANDWORK OUTWARD", "HANDWORK INWARD"})
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(379, 22)
        Me.CMB_COMPANY.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(328, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Company:"
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(331, 67)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Size = New System.Drawing.Size(445, 9)
        Me.PBAR.TabIndex = 1
        '
        'CMB_SUB_MNUS
        '
        Me.CMB_SUB_MNUS.EnterMoveNextControl = True
        Me.CMB_SUB_MNUS.Location = New System.Drawing.Point(83, 54)
        Me.CMB_SUB_MNUS.Name = "CMB_SUB_MNUS"
        Me.CMB_SUB_MNUS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUB_MNUS.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUB_MNUS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUB_MNUS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUB_MNUS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUB_MNUS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUB_MNUS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUB_MNUS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUB_MNUS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUB_MNUS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUB_MNUS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUB_MNUS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_SUB_MNUS.Size = New System.Drawing.Size(242, 22)
        Me.CMB_SUB_MNUS.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Sub Menus:"
        '
        'CMB_MAIN_MNU
        '
        Me.CMB_MAIN_MNU.EnterMoveNextControl = True
        Me.CMB_MAIN_MNU.Location = New System.Drawing.Point(83, 29)
        Me.CMB_MAIN_MNU.Name = "CMB_MAIN_MNU"
        Me.CMB_MAIN_MNU.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MAIN_MNU.Properties.Appearance.Options.UseFont = True
        Me.CMB_MAIN_MNU.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MAIN_MNU.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MAIN_MNU.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MAIN_MNU.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MAIN_MNU.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MAIN_MNU.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MAIN_MNU.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MAIN_MNU.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MAIN_MNU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MAIN_MNU.Properties.Items.AddRange(New Object() {"PURCHASES [Ready/Other]", "SALES [Default]", "RECEIPTS [Cash/Bank]", "PAYMENTS [Cash/Bank]", "JOURNALS [Default]", "SALE RETURNS [Default]", "PURCHASE RETURNS [Default]", "PURCHASE [Grey]", "MILL OUTWARD [Default]", "MILL INWARD [Default]", "HANDWORK OUTWARD [Default]", "HANDWORK INWARD [Default]"})
        Me.CMB_MAIN_MNU.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_MAIN_MNU.Size = New System.Drawing.Size(242, 22)
        Me.CMB_MAIN_MNU.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Main Menus:"
        '
        'TXT_BOOK
        '
        Me.TXT_BOOK.Location = New System.Drawing.Point(83, 59)
        Me.TXT_BOOK.Name = "TXT_BOOK"
        Me.TXT_BOOK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BOOK.Properties.Appearance.Options.UseFont = True
        Me.TXT_BOOK.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BOOK.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BOOK.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BOOK.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BOOK.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BOOK.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BOOK.Size = New System.Drawing.Size(371, 22)
        Me.TXT_BOOK.TabIndex = 3
        '
        'LBL_BOOK
        '
        Me.LBL_BOOK.AutoSize = True
        Me.LBL_BOOK.Location = New System.Drawing.Point(5, 60)
        Me.LBL_BOOK.Name = "LBL_BOOK"
        Me.LBL_BOOK.Size = New System.Drawing.Size(40, 16)
        Me.LBL_BOOK.TabIndex = 4
        Me.LBL_BOOK.Text = "Book:"
        '
        'GroupControl2
        '
        Me.GroupControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.Appearance.Options.UseFont = True
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.TXT_REMARKS)
        Me.GroupControl2.Controls.Add(Me.Label15)
        Me.GroupControl2.Controls.Add(Me.Label14)
        Me.GroupControl2.Controls.Add(Me.TXT_TAX_TYPE)
        Me.GroupControl2.Controls.Add(Me.Label13)
        Me.GroupControl2.Controls.Add(Me.TXT_SIDE_DAYS)
        Me.GroupControl2.Controls.Add(Me.TXT_INV_TYPE)
        Me.GroupControl2.Controls.Add(Me.Label12)
        Me.GroupControl2.Controls.Add(Me.TextEdit4)
        Me.GroupControl2.Controls.Add(Me.Label9)
        Me.GroupControl2.Controls.Add(Me.TextEdit5)
        Me.GroupControl2.Controls.Add(Me.Label10)
        Me.GroupControl2.Controls.Add(Me.TextEdit6)
        Me.GroupControl2.Controls.Add(Me.Label11)
        Me.GroupControl2.Controls.Add(Me.TXT_BDATE)
        Me.GroupControl2.Controls.Add(Me.Label8)
        Me.GroupControl2.Controls.Add(Me.TXT_BNO)
        Me.GroupControl2.Controls.Add(Me.Label7)
        Me.GroupControl2.Controls.Add(Me.TXT_VOUCHER)
        Me.GroupControl2.Controls.Add(Me.Label6)
        Me.GroupControl2.Controls.Add(Me.TXT_BROKER_CITY)
        Me.GroupControl2.Controls.Add(Me.TXT_BROKER)
        Me.GroupControl2.Controls.Add(Me.Label3)
        Me.GroupControl2.Controls.Add(Me.TXT_RECD_AMT)
        Me.GroupControl2.Controls.Add(Me.LBL_RECD_AMT)
        Me.GroupControl2.Controls.Add(Me.TXT_RECD_DT)
        Me.GroupControl2.Controls.Add(Me.LBL_RECD_DT)
        Me.GroupControl2.Controls.Add(Me.TXT_TEM_CODE)
        Me.GroupControl2.Controls.Add(Me.TXT_ITEM)
        Me.GroupControl2.Controls.Add(Me.LBL_ITEM)
        Me.GroupControl2.Controls.Add(Me.CHK_PAID)
        Me.GroupControl2.Controls.Add(Me.TXT_TDS_AMT)
        Me.GroupControl2.Controls.Add(Me.LBL_TDS_AMT)
        Me.GroupControl2.Controls.Add(Me.TXT_TDS_PERC)
        Me.GroupControl2.Controls.Add(Me.LBL_TDS_PERC)
        Me.GroupControl2.Controls.Add(Me.TXT_TDS_AC)
        Me.GroupControl2.Controls.Add(Me.LBL_TDS_AC)
        Me.GroupControl2.Controls.Add(Me.TXT_AMT)
        Me.GroupControl2.Controls.Add(Me.LBL_AMT)
        Me.GroupControl2.Controls.Add(Me.TXT_RATE)
        Me.GroupControl2.Controls.Add(Me.LBL_RATE)
        Me.GroupControl2.Controls.Add(Me.TXT_QTY)
        Me.GroupControl2.Controls.Add(Me.LBL_QTY)
        Me.GroupControl2.Controls.Add(Me.TXT_CUT)
        Me.GroupControl2.Controls.Add(Me.LBL_CUT)
        Me.GroupControl2.Controls.Add(Me.TXT_PCS)
        Me.GroupControl2.Controls.Add(Me.LBL_PCS)
        Me.GroupControl2.Controls.Add(Me.TXT_PARTY_CITY)
        Me.GroupControl2.Controls.Add(Me.TXT_BOOK_CITY)
        Me.GroupControl2.Controls.Add(Me.TXT_PARTY)
        Me.GroupControl2.Controls.Add(Me.Label5)
        Me.GroupControl2.Controls.Add(Me.TXT_BOOK)
        Me.GroupControl2.Controls.Add(Me.LBL_BOOK)
        Me.GroupControl2.Location = New System.Drawing.Point(4, 95)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(784, 323)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Transactions"
        '
        'TXT_REMARKS
        '
        Me.TXT_REMARKS.EnterMoveNextControl = True
        Me.TXT_REMARKS.Location = New System.Drawing.Point(83, 293)
        Me.TXT_REMARKS.Name = "TXT_REMARKS"
        Me.TXT_REMARKS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_REMARKS.Properties.Appearance.Options.UseFont = True
        Me.TXT_REMARKS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REMARKS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_REMARKS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REMARKS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_REMARKS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_REMARKS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_REMARKS.Size = New System.Drawing.Size(693, 22)
        Me.TXT_REMARKS.TabIndex = 24
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 296)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 16)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "Remarks:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(312, 241)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 16)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "Tax Type:"
        '
        'TXT_TAX_TYPE
        '
        Me.TXT_TAX_TYPE.EnterMoveNextControl = True
        Me.TXT_TAX_TYPE.Location = New System.Drawing.Point(380, 238)
        Me.TXT_TAX_TYPE.Name = "TXT_TAX_TYPE"
        Me.TXT_TAX_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TAX_TYPE.Properties.Appearance.Options.UseFont = True
        Me.TXT_TAX_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TAX_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TAX_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TAX_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TAX_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TAX_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TAX_TYPE.Size = New System.Drawing.Size(74, 22)
        Me.TXT_TAX_TYPE.TabIndex = 20
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(163, 241)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 16)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "Inv. Type:"
        '
        'TXT_SIDE_DAYS
        '
        Me.TXT_SIDE_DAYS.EditValue = "0"
        Me.TXT_SIDE_DAYS.EnterMoveNextControl = True
        Me.TXT_SIDE_DAYS.Location = New System.Drawing.Point(83, 238)
        Me.TXT_SIDE_DAYS.Name = "TXT_SIDE_DAYS"
        Me.TXT_SIDE_DAYS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SIDE_DAYS.Properties.Appearance.Options.UseFont = True
        Me.TXT_SIDE_DAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SIDE_DAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SIDE_DAYS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SIDE_DAYS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SIDE_DAYS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SIDE_DAYS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SIDE_DAYS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SIDE_DAYS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SIDE_DAYS.Properties.Mask.EditMask = "f0"
        Me.TXT_SIDE_DAYS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SIDE_DAYS.Size = New System.Drawing.Size(74, 22)
        Me.TXT_SIDE_DAYS.TabIndex = 18
        '
        'TXT_INV_TYPE
        '
        Me.TXT_INV_TYPE.EnterMoveNextControl = True
        Me.TXT_INV_TYPE.Location = New System.Drawing.Point(235, 238)
        Me.TXT_INV_TYPE.Name = "TXT_INV_TYPE"
        Me.TXT_INV_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_INV_TYPE.Properties.Appearance.Options.UseFont = True
        Me.TXT_INV_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_INV_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_INV_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_INV_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_INV_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_INV_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_INV_TYPE.Size = New System.Drawing.Size(74, 22)
        Me.TXT_INV_TYPE.TabIndex = 19
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 241)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 16)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Side Days:"
        '
        'TextEdit4
        '
        Me.TextEdit4.EditValue = "0.00"
        Me.TextEdit4.EnterMoveNextControl = True
        Me.TextEdit4.Location = New System.Drawing.Point(365, 188)
        Me.TextEdit4.Name = "TextEdit4"
        Me.TextEdit4.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEdit4.Properties.Appearance.Options.UseFont = True
        Me.TextEdit4.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEdit4.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit4.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TextEdit4.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit4.Properties.AppearanceFocused.Options.UseFont = True
        Me.TextEdit4.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit4.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TextEdit4.Properties.Mask.EditMask = "f"
        Me.TextEdit4.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEdit4.Size = New System.Drawing.Size(89, 22)
        Me.TextEdit4.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(299, 191)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 16)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "Shortage:"
        '
        'TextEdit5
        '
        Me.TextEdit5.EditValue = "0.00"
        Me.TextEdit5.EnterMoveNextControl = True
        Me.TextEdit5.Location = New System.Drawing.Point(213, 188)
        Me.TextEdit5.Name = "TextEdit5"
        Me.TextEdit5.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEdit5.Properties.Appearance.Options.UseFont = True
        Me.TextEdit5.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEdit5.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit5.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TextEdit5.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit5.Properties.AppearanceFocused.Options.UseFont = True
        Me.TextEdit5.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit5.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TextEdit5.Properties.Mask.EditMask = "f"
        Me.TextEdit5.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEdit5.Size = New System.Drawing.Size(78, 22)
        Me.TextEdit5.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(165, 191)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 16)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "M Qty.:"
        '
        'TextEdit6
        '
        Me.TextEdit6.EditValue = "0"
        Me.TextEdit6.EnterMoveNextControl = True
        Me.TextEdit6.Location = New System.Drawing.Point(83, 188)
        Me.TextEdit6.Name = "TextEdit6"
        Me.TextEdit6.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEdit6.Properties.Appearance.Options.UseFont = True
        Me.TextEdit6.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEdit6.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit6.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TextEdit6.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit6.Properties.AppearanceFocused.Options.UseFont = True
        Me.TextEdit6.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TextEdit6.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TextEdit6.Properties.Mask.EditMask = "f0"
        Me.TextEdit6.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TextEdit6.Size = New System.Drawing.Size(74, 22)
        Me.TextEdit6.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 191)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 16)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "Mill Pices:"
        '
        'TXT_BDATE
        '
        Me.TXT_BDATE.AllowSpinLoop = False
        CType(Me.TXT_BDATE, C1.Win.C1Input.C1TextBox).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_BDATE.Calendar.DayNameLength = 1
        Me.TXT_BDATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BDATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BDATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!)
        CType(Me.TXT_BDATE, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.TXT_BDATE, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.TXT_BDATE, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.TXT_BDATE, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_BDATE.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_BDATE.Location = New System.Drawing.Point(460, 33)
        Me.TXT_BDATE.Name = "TXT_BDATE"
        Me.TXT_BDATE.Size = New System.Drawing.Size(133, 21)
        Me.TXT_BDATE.TabIndex = 2
        CType(Me.TXT_BDATE, C1.Win.C1Input.C1TextBox).Tag = Nothing
        CType(Me.TXT_BDATE, System.Windows.Forms.TextBox).TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        CType(Me.TXT_BDATE, C1.Win.C1Input.C1TextBox).Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_BDATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(356, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 16)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Bill/Cheque Date:"
        '
        'TXT_BNO
        '
        Me.TXT_BNO.EnterMoveNextControl = True
        Me.TXT_BNO.Location = New System.Drawing.Point(264, 32)
        Me.TXT_BNO.Name = "TXT_BNO"
        Me.TXT_BNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_BNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BNO.Size = New System.Drawing.Size(88, 22)
        Me.TXT_BNO.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(163, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Bill/Cheque No.:"
        '
        'TXT_VOUCHER
        '
        Me.TXT_VOUCHER.EditValue = "0"
        Me.TXT_VOUCHER.EnterMoveNextControl = True
        Me.TXT_VOUCHER.Location = New System.Drawing.Point(83, 32)
        Me.TXT_VOUCHER.Name = "TXT_VOUCHER"
        Me.TXT_VOUCHER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_VOUCHER.Properties.Appearance.Options.UseFont = True
        Me.TXT_VOUCHER.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VOUCHER.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VOUCHER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VOUCHER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_VOUCHER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VOUCHER.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_VOUCHER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VOUCHER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_VOUCHER.Properties.Mask.EditMask = "f0"
        Me.TXT_VOUCHER.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_VOUCHER.Size = New System.Drawing.Size(74, 22)
        Me.TXT_VOUCHER.TabIndex = 0
        Me.TXT_VOUCHER.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 16)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Voucher:"
        '
        'TXT_BROKER_CITY
        '
        Me.TXT_BROKER_CITY.EnterMoveNextControl = True
        Me.TXT_BROKER_CITY.Location = New System.Drawing.Point(460, 110)
        Me.TXT_BROKER_CITY.Name = "TXT_BROKER_CITY"
        Me.TXT_BROKER_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROKER_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROKER_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BROKER_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BROKER_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BROKER_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BROKER_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BROKER_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BROKER_CITY.Properties.ReadOnly = True
        Me.TXT_BROKER_CITY.Size = New System.Drawing.Size(316, 22)
        Me.TXT_BROKER_CITY.TabIndex = 31
        Me.TXT_BROKER_CITY.TabStop = False
        '
        'TXT_BROKER
        '
        Me.TXT_BROKER.Location = New System.Drawing.Point(83, 110)
        Me.TXT_BROKER.Name = "TXT_BROKER"
        Me.TXT_BROKER.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BROKER.Properties.Appearance.Options.UseFont = True
        Me.TXT_BROKER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BROKER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BROKER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BROKER.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BROKER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BROKER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BROKER.Size = New System.Drawing.Size(371, 22)
        Me.TXT_BROKER.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 16)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Broker:"
        '
        'TXT_RECD_AMT
        '
        Me.TXT_RECD_AMT.EditValue = "0.00"
        Me.TXT_RECD_AMT.EnterMoveNextControl = True
        Me.TXT_RECD_AMT.Location = New System.Drawing.Point(513, 266)
        Me.TXT_RECD_AMT.Name = "TXT_RECD_AMT"
        Me.TXT_RECD_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RECD_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_RECD_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RECD_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RECD_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RECD_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RECD_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RECD_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RECD_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RECD_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RECD_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_RECD_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RECD_AMT.Size = New System.Drawing.Size(80, 22)
        Me.TXT_RECD_AMT.TabIndex = 23
        '
        'LBL_RECD_AMT
        '
        Me.LBL_RECD_AMT.AutoSize = True
        Me.LBL_RECD_AMT.Location = New System.Drawing.Point(457, 269)
        Me.LBL_RECD_AMT.Name = "LBL_RECD_AMT"
        Me.LBL_RECD_AMT.Size = New System.Drawing.Size(57, 16)
        Me.LBL_RECD_AMT.TabIndex = 29
        Me.LBL_RECD_AMT.Text = "Amount:"
        '
        'TXT_RECD_DT
        '
        Me.TXT_RECD_DT.AllowSpinLoop = False
        CType(Me.TXT_RECD_DT, C1.Win.C1Input.C1TextBox).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_RECD_DT.Calendar.DayNameLength = 1
        Me.TXT_RECD_DT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RECD_DT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RECD_DT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!)
        CType(Me.TXT_RECD_DT, C1.Win.C1Input.C1TextBox).DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.TXT_RECD_DT, C1.Win.C1Input.C1TextBox).DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        CType(Me.TXT_RECD_DT, C1.Win.C1Input.C1TextBox).EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        CType(Me.TXT_RECD_DT, C1.Win.C1Input.C1TextBox).EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_RECD_DT.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_RECD_DT.Location = New System.Drawing.Point(259, 267)
        Me.TXT_RECD_DT.Name = "TXT_RECD_DT"
        Me.TXT_RECD_DT.Size = New System.Drawing.Size(100, 21)
        Me.TXT_RECD_DT.TabIndex = 22
        CType(Me.TXT_RECD_DT, C1.Win.C1Input.C1TextBox).Tag = Nothing
        CType(Me.TXT_RECD_DT, System.Windows.Forms.TextBox).TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        CType(Me.TXT_RECD_DT, C1.Win.C1Input.C1TextBox).Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_RECD_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LBL_RECD_DT
        '
        Me.LBL_RECD_DT.AutoSize = True
        Me.LBL_RECD_DT.Location = New System.Drawing.Point(165, 269)
        Me.LBL_RECD_DT.Name = "LBL_RECD_DT"
        Me.LBL_RECD_DT.Size = New System.Drawing.Size(94, 16)
        Me.LBL_RECD_DT.TabIndex = 28
        Me.LBL_RECD_DT.Text = "Received Date:"
        '
        'TXT_TEM_CODE
        '
        Me.TXT_TEM_CODE.EnterMoveNextControl = True
        Me.TXT_TEM_CODE.Location = New System.Drawing.Point(460, 136)
        Me.TXT_TEM_CODE.Name = "TXT_TEM_CODE"
        Me.TXT_TEM_CODE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TEM_CODE.Properties.Appearance.Options.UseFont = True
        Me.TXT_TEM_CODE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TEM_CODE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TEM_CODE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TEM_CODE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TEM_CODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TEM_CODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TEM_CODE.Properties.ReadOnly = True
        Me.TXT_TEM_CODE.Size = New System.Drawing.Size(316, 22)
        Me.TXT_TEM_CODE.TabIndex = 5
        Me.TXT_TEM_CODE.TabStop = False
        '
        'TXT_ITEM
        '
        Me.TXT_ITEM.Location = New System.Drawing.Point(83, 136)
        Me.TXT_ITEM.Name = "TXT_ITEM"
        Me.TXT_ITEM.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ITEM.Properties.Appearance.Options.UseFont = True
        Me.TXT_ITEM.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ITEM.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ITEM.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ITEM.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ITEM.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ITEM.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ITEM.Size = New System.Drawing.Size(371, 22)
        Me.TXT_ITEM.TabIndex = 6
        '
        'LBL_ITEM
        '
        Me.LBL_ITEM.AutoSize = True
        Me.LBL_ITEM.Location = New System.Drawing.Point(5, 139)
        Me.LBL_ITEM.Name = "LBL_ITEM"
        Me.LBL_ITEM.Size = New System.Drawing.Size(83, 16)
        Me.LBL_ITEM.TabIndex = 27
        Me.LBL_ITEM.Text = "Item/Quality:"
        '
        'CHK_PAID
        '
        Me.CHK_PAID.EnterMoveNextControl = True
        Me.CHK_PAID.Location = New System.Drawing.Point(81, 266)
        Me.CHK_PAID.Name = "CHK_PAID"
        Me.CHK_PAID.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_PAID.Properties.Appearance.Options.UseFont = True
        Me.CHK_PAID.Properties.Caption = "&Paid Bill"
        Me.CHK_PAID.Size = New System.Drawing.Size(88, 20)
        Me.CHK_PAID.TabIndex = 21
        '
        'TXT_TDS_AMT
        '
        Me.TXT_TDS_AMT.EditValue = "0.00"
        Me.TXT_TDS_AMT.EnterMoveNextControl = True
        Me.TXT_TDS_AMT.Location = New System.Drawing.Point(687, 213)
        Me.TXT_TDS_AMT.Name = "TXT_TDS_AMT"
        Me.TXT_TDS_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TDS_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_TDS_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TDS_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TDS_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TDS_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TDS_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TDS_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_TDS_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TDS_AMT.Size = New System.Drawing.Size(89, 22)
        Me.TXT_TDS_AMT.TabIndex = 17
        '
        'LBL_TDS_AMT
        '
        Me.LBL_TDS_AMT.AutoSize = True
        Me.LBL_TDS_AMT.Location = New System.Drawing.Point(598, 216)
        Me.LBL_TDS_AMT.Name = "LBL_TDS_AMT"
        Me.LBL_TDS_AMT.Size = New System.Drawing.Size(85, 16)
        Me.LBL_TDS_AMT.TabIndex = 24
        Me.LBL_TDS_AMT.Text = "TDS Amount:"
        '
        'TXT_TDS_PERC
        '
        Me.TXT_TDS_PERC.EditValue = "0.00"
        Me.TXT_TDS_PERC.EnterMoveNextControl = True
        Me.TXT_TDS_PERC.Location = New System.Drawing.Point(513, 213)
        Me.TXT_TDS_PERC.Name = "TXT_TDS_PERC"
        Me.TXT_TDS_PERC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TDS_PERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_TDS_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TDS_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TDS_PERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_PERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TDS_PERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_PERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TDS_PERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_PERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TDS_PERC.Properties.Mask.EditMask = "f"
        Me.TXT_TDS_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_TDS_PERC.Size = New System.Drawing.Size(80, 22)
        Me.TXT_TDS_PERC.TabIndex = 16
        '
        'LBL_TDS_PERC
        '
        Me.LBL_TDS_PERC.AutoSize = True
        Me.LBL_TDS_PERC.Location = New System.Drawing.Point(457, 216)
        Me.LBL_TDS_PERC.Name = "LBL_TDS_PERC"
        Me.LBL_TDS_PERC.Size = New System.Drawing.Size(53, 16)
        Me.LBL_TDS_PERC.TabIndex = 22
        Me.LBL_TDS_PERC.Text = "TDS %:"
        '
        'TXT_TDS_AC
        '
        Me.TXT_TDS_AC.Location = New System.Drawing.Point(83, 213)
        Me.TXT_TDS_AC.Name = "TXT_TDS_AC"
        Me.TXT_TDS_AC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TDS_AC.Properties.Appearance.Options.UseFont = True
        Me.TXT_TDS_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TDS_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TDS_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TDS_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TDS_AC.Size = New System.Drawing.Size(371, 22)
        Me.TXT_TDS_AC.TabIndex = 15
        '
        'LBL_TDS_AC
        '
        Me.LBL_TDS_AC.AutoSize = True
        Me.LBL_TDS_AC.Location = New System.Drawing.Point(5, 216)
        Me.LBL_TDS_AC.Name = "LBL_TDS_AC"
        Me.LBL_TDS_AC.Size = New System.Drawing.Size(62, 16)
        Me.LBL_TDS_AC.TabIndex = 20
        Me.LBL_TDS_AC.Text = "TDS A/C:"
        '
        'TXT_AMT
        '
        Me.TXT_AMT.EditValue = "0.00"
        Me.TXT_AMT.EnterMoveNextControl = True
        Me.TXT_AMT.Location = New System.Drawing.Point(687, 162)
        Me.TXT_AMT.Name = "TXT_AMT"
        Me.TXT_AMT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_AMT.Properties.Appearance.Options.UseFont = True
        Me.TXT_AMT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_AMT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_AMT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_AMT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_AMT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_AMT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_AMT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_AMT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_AMT.Properties.Mask.EditMask = "f"
        Me.TXT_AMT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_AMT.Size = New System.Drawing.Size(89, 22)
        Me.TXT_AMT.TabIndex = 11
        '
        'LBL_AMT
        '
        Me.LBL_AMT.AutoSize = True
        Me.LBL_AMT.Location = New System.Drawing.Point(598, 165)
        Me.LBL_AMT.Name = "LBL_AMT"
        Me.LBL_AMT.Size = New System.Drawing.Size(57, 16)
        Me.LBL_AMT.TabIndex = 18
        Me.LBL_AMT.Text = "Amount:"
        '
        'TXT_RATE
        '
        Me.TXT_RATE.EditValue = "0.00"
        Me.TXT_RATE.EnterMoveNextControl = True
        Me.TXT_RATE.Location = New System.Drawing.Point(513, 162)
        Me.TXT_RATE.Name = "TXT_RATE"
        Me.TXT_RATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_RATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_RATE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_RATE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_RATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_RATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_RATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_RATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_RATE.Properties.Mask.EditMask = "f"
        Me.TXT_RATE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_RATE.Size = New System.Drawing.Size(80, 22)
        Me.TXT_RATE.TabIndex = 10
        '
        'LBL_RATE
        '
        Me.LBL_RATE.AutoSize = True
        Me.LBL_RATE.Location = New System.Drawing.Point(457, 165)
        Me.LBL_RATE.Name = "LBL_RATE"
        Me.LBL_RATE.Size = New System.Drawing.Size(39, 16)
        Me.LBL_RATE.TabIndex = 16
        Me.LBL_RATE.Text = "Rate:"
        '
        'TXT_QTY
        '
        Me.TXT_QTY.EditValue = "0.00"
        Me.TXT_QTY.EnterMoveNextControl = True
        Me.TXT_QTY.Location = New System.Drawing.Point(365, 162)
        Me.TXT_QTY.Name = "TXT_QTY"
        Me.TXT_QTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_QTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_QTY.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_QTY.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_QTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_QTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_QTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_QTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_QTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_QTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_QTY.Properties.Mask.EditMask = "f"
        Me.TXT_QTY.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_QTY.Size = New System.Drawing.Size(89, 22)
        Me.TXT_QTY.TabIndex = 9
        '
        'LBL_QTY
        '
        Me.LBL_QTY.AutoSize = True
        Me.LBL_QTY.Location = New System.Drawing.Point(299, 165)
        Me.LBL_QTY.Name = "LBL_QTY"
        Me.LBL_QTY.Size = New System.Drawing.Size(60, 16)
        Me.LBL_QTY.TabIndex = 14
        Me.LBL_QTY.Text = "Quantity:"
        '
        'TXT_CUT
        '
        Me.TXT_CUT.EditValue = "0.00"
        Me.TXT_CUT.EnterMoveNextControl = True
        Me.TXT_CUT.Location = New System.Drawing.Point(213, 162)
        Me.TXT_CUT.Name = "TXT_CUT"
        Me.TXT_CUT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CUT.Properties.Appearance.Options.UseFont = True
        Me.TXT_CUT.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_CUT.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_CUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_CUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CUT.Properties.Mask.EditMask = "f"
        Me.TXT_CUT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_CUT.Size = New System.Drawing.Size(78, 22)
        Me.TXT_CUT.TabIndex = 8
        '
        'LBL_CUT
        '
        Me.LBL_CUT.AutoSize = True
        Me.LBL_CUT.Location = New System.Drawing.Point(165, 165)
        Me.LBL_CUT.Name = "LBL_CUT"
        Me.LBL_CUT.Size = New System.Drawing.Size(32, 16)
        Me.LBL_CUT.TabIndex = 12
        Me.LBL_CUT.Text = "Cut:"
        '
        'TXT_PCS
        '
        Me.TXT_PCS.EditValue = "0"
        Me.TXT_PCS.EnterMoveNextControl = True
        Me.TXT_PCS.Location = New System.Drawing.Point(83, 162)
        Me.TXT_PCS.Name = "TXT_PCS"
        Me.TXT_PCS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PCS.Properties.Appearance.Options.UseFont = True
        Me.TXT_PCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PCS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PCS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PCS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PCS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PCS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PCS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PCS.Properties.Mask.EditMask = "f0"
        Me.TXT_PCS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PCS.Size = New System.Drawing.Size(74, 22)
        Me.TXT_PCS.TabIndex = 7
        '
        'LBL_PCS
        '
        Me.LBL_PCS.AutoSize = True
        Me.LBL_PCS.Location = New System.Drawing.Point(5, 165)
        Me.LBL_PCS.Name = "LBL_PCS"
        Me.LBL_PCS.Size = New System.Drawing.Size(42, 16)
        Me.LBL_PCS.TabIndex = 10
        Me.LBL_PCS.Text = "Pices:"
        '
        'TXT_PARTY_CITY
        '
        Me.TXT_PARTY_CITY.EnterMoveNextControl = True
        Me.TXT_PARTY_CITY.Location = New System.Drawing.Point(460, 84)
        Me.TXT_PARTY_CITY.Name = "TXT_PARTY_CITY"
        Me.TXT_PARTY_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PARTY_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARTY_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PARTY_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PARTY_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PARTY_CITY.Properties.ReadOnly = True
        Me.TXT_PARTY_CITY.Size = New System.Drawing.Size(316, 22)
        Me.TXT_PARTY_CITY.TabIndex = 3
        Me.TXT_PARTY_CITY.TabStop = False
        '
        'TXT_BOOK_CITY
        '
        Me.TXT_BOOK_CITY.EnterMoveNextControl = True
        Me.TXT_BOOK_CITY.Location = New System.Drawing.Point(460, 59)
        Me.TXT_BOOK_CITY.Name = "TXT_BOOK_CITY"
        Me.TXT_BOOK_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BOOK_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_BOOK_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BOOK_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BOOK_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BOOK_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BOOK_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BOOK_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BOOK_CITY.Properties.ReadOnly = True
        Me.TXT_BOOK_CITY.Size = New System.Drawing.Size(316, 22)
        Me.TXT_BOOK_CITY.TabIndex = 1
        Me.TXT_BOOK_CITY.TabStop = False
        '
        'TXT_PARTY
        '
        Me.TXT_PARTY.Location = New System.Drawing.Point(83, 84)
        Me.TXT_PARTY.Name = "TXT_PARTY"
        Me.TXT_PARTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PARTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PARTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PARTY.Size = New System.Drawing.Size(371, 22)
        Me.TXT_PARTY.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Party:"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(675, 424)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(113, 23)
        Me.BTN_CLOSE.TabIndex = 3
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(557, 424)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(113, 23)
        Me.BTN_SAVE.TabIndex = 2
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'xtraAllTrans
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 455)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraAllTrans"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraAllTrans"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUB_MNUS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MAIN_MNU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.TXT_REMARKS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TAX_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SIDE_DAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INV_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BDATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VOUCHER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROKER_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BROKER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RECD_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RECD_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TEM_CODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ITEM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PAID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TDS_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TDS_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TDS_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_QTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTY_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOOK_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CMB_MAIN_MNU As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CMB_SUB_MNUS As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TXT_BOOK As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_BOOK As System.Windows.Forms.Label
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TXT_PARTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TXT_BOOK_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PARTY_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PCS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_PCS As System.Windows.Forms.Label
    Friend WithEvents TXT_CUT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_CUT As System.Windows.Forms.Label
    Friend WithEvents TXT_QTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_QTY As System.Windows.Forms.Label
    Friend WithEvents TXT_RATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_RATE As System.Windows.Forms.Label
    Friend WithEvents TXT_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_AMT As System.Windows.Forms.Label
    Friend WithEvents TXT_TDS_AC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_TDS_AC As System.Windows.Forms.Label
    Friend WithEvents TXT_TDS_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_TDS_AMT As System.Windows.Forms.Label
    Friend WithEvents TXT_TDS_PERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_TDS_PERC As System.Windows.Forms.Label
    Friend WithEvents CHK_PAID As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TXT_TEM_CODE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_ITEM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_ITEM As System.Windows.Forms.Label
    Friend WithEvents LBL_RECD_DT As System.Windows.Forms.Label
    Friend WithEvents TXT_RECD_AMT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_RECD_AMT As System.Windows.Forms.Label
    Friend WithEvents TXT_RECD_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_BROKER_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BROKER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TXT_VOUCHER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BDATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextEdit4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextEdit5 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextEdit6 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TXT_TAX_TYPE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TXT_SIDE_DAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_INV_TYPE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TXT_REMARKS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
