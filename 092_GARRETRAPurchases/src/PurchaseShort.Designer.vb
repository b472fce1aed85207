Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PurchaseShort
    Inherits System.Windows.Forms.Form

#Region "---------Private Variables---------"
    Private grd As FlxCols
    Private grdDetals As flxDetls
    Private _ScreenWidth As Integer
    Private Services As Fetch
    Private conn As MySqlConnection
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _DSerial As String
    Private _AcYear As String
    Private _mnyType As Integer
    Private GeneratedBill As String
#End Region

#Region "Lookup Variables"
    Private _mnuName As String
    Dim dtbleDebtors As System.Data.DataTable
    Dim dtbleCreditors As System.Data.DataTable
    Dim dtbleCompanies As System.Data.DataTable
    Dim dtbleTransporter As System.Data.DataTable
    Dim dtbleBroker As System.Data.DataTable
#End Region

    Private _bckColor As System.Drawing.Color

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseShort))
        Me.gpBx_Entry = New System.Windows.Forms.GroupBox()
        Me.pnl_grd1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnl_acLst_Cust = New System.Windows.Forms.Panel()
        Me.flx_AccList_Cust = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gpbDetails = New System.Windows.Forms.GroupBox()
        Me.flxDetails = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.txt_GrdEd_Cust = New System.Windows.Forms.TextBox()
        Me.cmb_TransPotr = New System.Windows.Forms.ComboBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.cmb_Company = New System.Windows.Forms.ComboBox()
        Me.hlp_pvdr = New System.Windows.Forms.HelpProvider()
        Me.txt_GrdEd_Supp = New System.Windows.Forms.TextBox()
        Me.pnl_acLst_Supp = New System.Windows.Forms.Panel()
        Me.flx_AccList_Supp = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnl_MainProcess = New System.Windows.Forms.Panel()
        Me.lbl_ProText = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cmb_Broker = New System.Windows.Forms.ComboBox()
        Me.lbl_EntryDt = New System.Windows.Forms.Label()
        Me.msktxt_EDate = New System.Windows.Forms.MaskedTextBox()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.lbl_Msg = New System.Windows.Forms.Label()
        Me.tmr_msg = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_KeyNavs = New System.Windows.Forms.Label()
        Me.gpBx_Entry.SuspendLayout()
        Me.pnl_grd1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_acLst_Cust.SuspendLayout()
        CType(Me.flx_AccList_Cust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbDetails.SuspendLayout()
        CType(Me.flxDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_acLst_Supp.SuspendLayout()
        CType(Me.flx_AccList_Supp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_MainProcess.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpBx_Entry
        '
        Me.gpBx_Entry.Controls.Add(Me.pnl_grd1)
        Me.gpBx_Entry.Location = New System.Drawing.Point(3, 42)
        Me.gpBx_Entry.Name = "gpBx_Entry"
        Me.gpBx_Entry.Size = New System.Drawing.Size(921, 201)
        Me.gpBx_Entry.TabIndex = 2
        Me.gpBx_Entry.TabStop = False
        Me.gpBx_Entry.Text = "Purchase Entry"
        '
        'pnl_grd1
        '
        Me.pnl_grd1.Controls.Add(Me.Panel2)
        Me.pnl_grd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_grd1.Location = New System.Drawing.Point(3, 17)
        Me.pnl_grd1.Name = "pnl_grd1"
        Me.pnl_grd1.Size = New System.Drawing.Size(915, 181)
        Me.pnl_grd1.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.flx)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(915, 181)
        Me.Panel2.TabIndex = 6
        '
        'flx
        '
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hlp_pvdr.SetHelpNavigator(Me.flx, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlp_pvdr.SetHelpString(Me.flx, "")
        Me.flx.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx.Location = New System.Drawing.Point(0, 0)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 18
        Me.hlp_pvdr.SetShowHelp(Me.flx, True)
        Me.flx.Size = New System.Drawing.Size(915, 181)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 0
        Me.flx.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'pnl_acLst_Cust
        '
        Me.pnl_acLst_Cust.Controls.Add(Me.flx_AccList_Cust)
        Me.pnl_acLst_Cust.Location = New System.Drawing.Point(245, 236)
        Me.pnl_acLst_Cust.Name = "pnl_acLst_Cust"
        Me.pnl_acLst_Cust.Size = New System.Drawing.Size(225, 202)
        Me.pnl_acLst_Cust.TabIndex = 3
        Me.pnl_acLst_Cust.Visible = False
        '
        'flx_AccList_Cust
        '
        Me.flx_AccList_Cust.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_AccList_Cust.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_AccList_Cust.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_AccList_Cust.Location = New System.Drawing.Point(0, 0)
        Me.flx_AccList_Cust.Name = "flx_AccList_Cust"
        Me.flx_AccList_Cust.Rows.DefaultSize = 18
        Me.flx_AccList_Cust.Size = New System.Drawing.Size(225, 202)
        Me.flx_AccList_Cust.StyleInfo = resources.GetString("flx_AccList_Cust.StyleInfo")
        Me.flx_AccList_Cust.TabIndex = 0
        '
        'gpbDetails
        '
        Me.gpbDetails.Controls.Add(Me.flxDetails)
        Me.gpbDetails.Location = New System.Drawing.Point(6, 249)
        Me.gpbDetails.Name = "gpbDetails"
        Me.gpbDetails.Size = New System.Drawing.Size(918, 101)
        Me.gpbDetails.TabIndex = 3
        Me.gpbDetails.TabStop = False
        Me.gpbDetails.Text = "Details"
        '
        'flxDetails
        '
        Me.flxDetails.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flxDetails.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flxDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flxDetails.Location = New System.Drawing.Point(3, 17)
        Me.flxDetails.Name = "flxDetails"
        Me.flxDetails.Rows.DefaultSize = 18
        Me.flxDetails.Size = New System.Drawing.Size(912, 81)
        Me.flxDetails.StyleInfo = resources.GetString("flxDetails.StyleInfo")
        Me.flxDetails.TabIndex = 0
        Me.flxDetails.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'txt_GrdEd_Cust
        '
        Me.txt_GrdEd_Cust.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_GrdEd_Cust.Location = New System.Drawing.Point(486, 383)
        Me.txt_GrdEd_Cust.Name = "txt_GrdEd_Cust"
        Me.txt_GrdEd_Cust.Size = New System.Drawing.Size(100, 21)
        Me.txt_GrdEd_Cust.TabIndex = 44
        Me.txt_GrdEd_Cust.Visible = False
        '
        'cmb_TransPotr
        '
        Me.cmb_TransPotr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransPotr.FormattingEnabled = True
        Me.cmb_TransPotr.Location = New System.Drawing.Point(661, 378)
        Me.cmb_TransPotr.Name = "cmb_TransPotr"
        Me.cmb_TransPotr.Size = New System.Drawing.Size(103, 21)
        Me.cmb_TransPotr.TabIndex = 45
        Me.cmb_TransPotr.Visible = False
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(849, 402)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(82, 28)
        Me.btn_Close.TabIndex = 5
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(761, 402)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(82, 28)
        Me.btn_Save.TabIndex = 4
        Me.btn_Save.Text = "&Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'cmb_Company
        '
        Me.cmb_Company.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Company.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Company.FormattingEnabled = True
        Me.cmb_Company.Location = New System.Drawing.Point(486, 414)
        Me.cmb_Company.Name = "cmb_Company"
        Me.cmb_Company.Size = New System.Drawing.Size(200, 21)
        Me.cmb_Company.TabIndex = 48
        Me.cmb_Company.Visible = False
        '
        'txt_GrdEd_Supp
        '
        Me.txt_GrdEd_Supp.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_GrdEd_Supp.Location = New System.Drawing.Point(497, 356)
        Me.txt_GrdEd_Supp.Name = "txt_GrdEd_Supp"
        Me.txt_GrdEd_Supp.Size = New System.Drawing.Size(100, 21)
        Me.txt_GrdEd_Supp.TabIndex = 49
        Me.txt_GrdEd_Supp.Visible = False
        '
        'pnl_acLst_Supp
        '
        Me.pnl_acLst_Supp.Controls.Add(Me.flx_AccList_Supp)
        Me.pnl_acLst_Supp.Location = New System.Drawing.Point(692, 356)
        Me.pnl_acLst_Supp.Name = "pnl_acLst_Supp"
        Me.pnl_acLst_Supp.Size = New System.Drawing.Size(225, 202)
        Me.pnl_acLst_Supp.TabIndex = 50
        Me.pnl_acLst_Supp.Visible = False
        '
        'flx_AccList_Supp
        '
        Me.flx_AccList_Supp.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_AccList_Supp.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_AccList_Supp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_AccList_Supp.Location = New System.Drawing.Point(0, 0)
        Me.flx_AccList_Supp.Name = "flx_AccList_Supp"
        Me.flx_AccList_Supp.Rows.DefaultSize = 18
        Me.flx_AccList_Supp.Size = New System.Drawing.Size(225, 202)
        Me.flx_AccList_Supp.StyleInfo = resources.GetString("flx_AccList_Supp.StyleInfo")
        Me.flx_AccList_Supp.TabIndex = 0
        '
        'pnl_MainProcess
        '
        Me.pnl_MainProcess.Controls.Add(Me.lbl_ProText)
        Me.pnl_MainProcess.Controls.Add(Me.PictureBox2)
        Me.pnl_MainProcess.Location = New System.Drawing.Point(3, 355)
        Me.pnl_MainProcess.Name = "pnl_MainProcess"
        Me.pnl_MainProcess.Size = New System.Drawing.Size(236, 34)
        Me.pnl_MainProcess.TabIndex = 51
        '
        'lbl_ProText
        '
        Me.lbl_ProText.AutoSize = True
        Me.lbl_ProText.Location = New System.Drawing.Point(41, 11)
        Me.lbl_ProText.Name = "lbl_ProText"
        Me.lbl_ProText.Size = New System.Drawing.Size(38, 13)
        Me.lbl_ProText.TabIndex = 1
        Me.lbl_ProText.Text = "Label8"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.GARRETRA.Purchases.My.Resources.Resources.i_animated_loading_32_2
        Me.PictureBox2.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'cmb_Broker
        '
        Me.cmb_Broker.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Broker.FormattingEnabled = True
        Me.cmb_Broker.Location = New System.Drawing.Point(583, 358)
        Me.cmb_Broker.Name = "cmb_Broker"
        Me.cmb_Broker.Size = New System.Drawing.Size(103, 21)
        Me.cmb_Broker.TabIndex = 52
        Me.cmb_Broker.Visible = False
        '
        'lbl_EntryDt
        '
        Me.lbl_EntryDt.AutoSize = True
        Me.lbl_EntryDt.Location = New System.Drawing.Point(6, 9)
        Me.lbl_EntryDt.Name = "lbl_EntryDt"
        Me.lbl_EntryDt.Size = New System.Drawing.Size(63, 13)
        Me.lbl_EntryDt.TabIndex = 53
        Me.lbl_EntryDt.Text = "Entry Date:"
        '
        'msktxt_EDate
        '
        Me.msktxt_EDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msktxt_EDate.ForeColor = System.Drawing.Color.Blue
        Me.msktxt_EDate.Location = New System.Drawing.Point(75, 6)
        Me.msktxt_EDate.Mask = "00/00/0000"
        Me.msktxt_EDate.Name = "msktxt_EDate"
        Me.msktxt_EDate.Size = New System.Drawing.Size(88, 21)
        Me.msktxt_EDate.TabIndex = 0
        Me.msktxt_EDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Search
        '
        Me.btn_Search.Location = New System.Drawing.Point(169, 1)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(70, 28)
        Me.btn_Search.TabIndex = 1
        Me.btn_Search.Text = "&Search"
        Me.btn_Search.UseVisualStyleBackColor = True
        '
        'lbl_Msg
        '
        Me.lbl_Msg.AutoSize = True
        Me.lbl_Msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Msg.ForeColor = System.Drawing.Color.Red
        Me.lbl_Msg.Location = New System.Drawing.Point(245, 9)
        Me.lbl_Msg.Name = "lbl_Msg"
        Me.lbl_Msg.Size = New System.Drawing.Size(30, 13)
        Me.lbl_Msg.TabIndex = 54
        Me.lbl_Msg.Text = "Msg"
        '
        'tmr_msg
        '
        Me.tmr_msg.Interval = 3000
        '
        'lbl_KeyNavs
        '
        Me.lbl_KeyNavs.AutoSize = True
        Me.lbl_KeyNavs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_KeyNavs.ForeColor = System.Drawing.Color.Blue
        Me.lbl_KeyNavs.Location = New System.Drawing.Point(125, 410)
        Me.lbl_KeyNavs.Name = "lbl_KeyNavs"
        Me.lbl_KeyNavs.Size = New System.Drawing.Size(44, 13)
        Me.lbl_KeyNavs.TabIndex = 55
        Me.lbl_KeyNavs.Text = "Label1"
        '
        'PurchaseShort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 443)
        Me.Controls.Add(Me.lbl_KeyNavs)
        Me.Controls.Add(Me.lbl_Msg)
        Me.Controls.Add(Me.btn_Search)
        Me.Controls.Add(Me.msktxt_EDate)
        Me.Controls.Add(Me.lbl_EntryDt)
        Me.Controls.Add(Me.cmb_Broker)
        Me.Controls.Add(Me.pnl_MainProcess)
        Me.Controls.Add(Me.txt_GrdEd_Supp)
        Me.Controls.Add(Me.cmb_Company)
        Me.Controls.Add(Me.gpBx_Entry)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.cmb_TransPotr)
        Me.Controls.Add(Me.txt_GrdEd_Cust)
        Me.Controls.Add(Me.gpbDetails)
        Me.Controls.Add(Me.pnl_acLst_Cust)
        Me.Controls.Add(Me.pnl_acLst_Supp)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PurchaseShort"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purchase"
        Me.gpBx_Entry.ResumeLayout(False)
        Me.pnl_grd1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_acLst_Cust.ResumeLayout(False)
        CType(Me.flx_AccList_Cust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDetails.ResumeLayout(False)
        CType(Me.flxDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_acLst_Supp.ResumeLayout(False)
        CType(Me.flx_AccList_Supp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_MainProcess.ResumeLayout(False)
        Me.pnl_MainProcess.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents gpBx_Entry As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_grd1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_acLst_Cust As System.Windows.Forms.Panel
    Friend WithEvents flx_AccList_Cust As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents gpbDetails As System.Windows.Forms.GroupBox
    Friend WithEvents flxDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_GrdEd_Cust As System.Windows.Forms.TextBox
    Friend WithEvents cmb_TransPotr As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents cmb_Company As System.Windows.Forms.ComboBox
    Friend WithEvents hlp_pvdr As System.Windows.Forms.HelpProvider
    Friend WithEvents txt_GrdEd_Supp As System.Windows.Forms.TextBox
    Friend WithEvents pnl_acLst_Supp As System.Windows.Forms.Panel
    Friend WithEvents flx_AccList_Supp As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_MainProcess As System.Windows.Forms.Panel
    Friend WithEvents lbl_ProText As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmb_Broker As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_EntryDt As System.Windows.Forms.Label
    Friend WithEvents msktxt_EDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btn_Search As System.Windows.Forms.Button
    Friend WithEvents lbl_Msg As System.Windows.Forms.Label
    Friend WithEvents tmr_msg As System.Windows.Forms.Timer
    Friend WithEvents lbl_KeyNavs As System.Windows.Forms.Label
End Class
